Option Explicit On

Partial Public Class bsFormRf


	''' <summary>
	''' Only a flag; nothing in this class reads it, so the closing rule lives in whatever code
	''' checks it.
	''' </summary>
	Public IsNeedClose As Boolean = False	' Это условное как бы разрешение закрыть форму крестиком. Т.к. по крестику формы непредвиденно закрывались при нажатии ESC.

	Public IsCenterOnScreen As Boolean = True	' Сразу центрировать форму на FrMain. используется в форме загрузки.

	Public IsSaveButtonOnly As Boolean = False
	Public IsRunOneInstance As Boolean = False

#Region "контроля единственности формы"
	Public IsUseDataAutoComplates As Boolean
	Public IsUseDataChecks As Boolean
	Public IsUseDataClaims As Boolean
	Public IsUseDataDiagCodes As Boolean
	Public IsUseDataFacility As Boolean
	Public IsUseDataFee As Boolean
	Public IsUseDataFiles As Boolean
	Public IsUseDataHoliday As Boolean
	Public IsUseDataInsIdTypes As Boolean
	Public IsUseDataInsur As Boolean
	Public IsUseDataMedicare As Boolean
	Public IsUseDataModifiers As Boolean
	Public IsUseDataNotes As Boolean
	Public IsUseDataPatients As Boolean
	Public IsUseDataPatGroup As Boolean
	Public IsUseDataPaynAdj As Boolean
	Public IsUseDataPayType As Boolean
	Public IsUseDataPriorAut As Boolean
	Public IsUseDataProcedure As Boolean
	Public IsUseDataProviders As Boolean
	Public IsUseDataReffering As Boolean
	Public IsUseDataSchedules As Boolean
	Public IsUseDataTransactions As Boolean
	Public IsUseDataUBCodes As Boolean
	Public IsUseDataUBRevs As Boolean
	Public IsUseDataUBCodesQualifier As Boolean
	Public IsUseDataValueCodes As Boolean
	Public IsUseDataUsers As Boolean
    Public IsUseDataAdmTypes As Boolean

    Public IsFilledToScreen As Boolean

    Public IsLoaded As Boolean


#End Region


	Public Sub New()
		MyBase.New()
		' Runs before InitializeComponent, so the style is already off while the designer settings
		' are applied.
		Me.SetStyle(ControlStyles.SupportsTransparentBackColor, False)
		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
	End Sub


	''' <summary>
	''' CenterOnFrMain does nothing when the main window or its MDI client is missing, which leaves
	''' the designer's CenterScreen start position.
	''' </summary>
	Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		If IsCenterOnScreen Then
			Me.CenterOnFrMain()
		Else
			' Инициализации расположения формы вне видимой пользователю зоны экрана.
			Me.Left += Main.GetRandPos
			Me.Top += Main.GetRandPos
		End If
	End Sub

	Public Sub SetSize(ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal nWidthMin As Integer, ByVal nHeightMin As Integer)
		Me.Width = nWidth
		Me.Height = nHeight
		Me.MinimumSize = New System.Drawing.Size(nWidthMin, nHeightMin)
	End Sub

	''' <summary>
	''' Resets both limits, so a minimum or maximum set by an earlier SetSize or SetSizeVertOnly
	''' call does not block the new size.
	''' </summary>
	Public Sub SetSize(ByVal nWidth As Integer, ByVal nHeight As Integer)
		Me.Width = nWidth
		Me.Height = nHeight
		Me.MinimumSize = New Size(0, 0)
		Me.MaximumSize = New Size(9999, 9999)
	End Sub

	''' <summary>
	''' Minimum and maximum width are both nWidth, which fixes the width; only the height can
	''' change, and it cannot go below nHeightMin.
	''' </summary>
	Public Sub SetSizeVertOnly(ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal nHeightMin As Integer)
		Me.SuspendLayout()
		Me.Width = nWidth
		Me.Height = nHeight
		Me.MinimumSize = New Size(nWidth, nHeightMin)
		Me.MaximumSize = New Size(nWidth, 999999)
		Me.ResumeLayout()
	End Sub


	''' <summary>
	''' Positions the form inside the main window's MDI client area, with no scroll bars counted in.
	''' </summary>
	Public Sub CenterOnFrMain()
		If Not Main.oFrMain Is Nothing Then
			Dim posX As Integer
			Dim posY As Integer

			' Основная задача MDIClient - это вычислить клиентскую область MDI
			' окна от края до края без всяких "MDI-полос прокрутки", используя уже
			' этот факт можно определить координаты дочернего MDI окна.
			Dim client As MdiClient = Nothing
			For Each ctl As Control In Main.oFrMain.Controls
				' Находим MDIClient перебором всех внутренних объектов формы...
				If TypeOf ctl Is MdiClient Then
					client = DirectCast(ctl, MdiClient)
					Exit For
				End If
			Next
			If Not client Is Nothing Then
				If Me.MdiParent Is Main.oFrMain Then
					' для дочерних MDI окон относительная координата центрирования
					posX = (client.ClientSize.Width - Me.Width) / 2
					posY = (client.ClientSize.Height - Me.Height) / 2
					posX = Math.Max(0, Math.Min(posX, client.ClientSize.Width - Me.Width))
					posY = Math.Max(0, Math.Min(posY, client.ClientSize.Height - Me.Height))
				Else
					' для диалоговых окон абсолютная координата центрирования
					Dim tmp As Rectangle = client.RectangleToScreen(client.ClientRectangle)
					' A form that is not an MDI child of the main window is placed in screen
					' coordinates, clamped to the client rectangle's edges in the same way.
					posX = tmp.Left + (CInt((tmp.Width - Me.Width) / 2))
					posY = tmp.Top + (CInt((tmp.Height - Me.Height) / 2))
					posX = Math.Max(tmp.Left, Math.Min(posX, tmp.Right - Me.Width))
					posY = Math.Max(tmp.Top, Math.Min(posY, tmp.Bottom - Me.Height))
				End If
				Me.Left = posX
				Me.Top = posY
			End If
		End If
	End Sub

    ''' <summary>
    ''' Left and Top of 0 are relative to the MDI client only when the form is an MDI child.
    ''' </summary>
    Public Sub FillToScreen()
        IsFilledToScreen = True
        Me.Left = 0
        Me.Top = 0
        Me.Height = Main.oFrMain.GetClientHeight()
        Me.Width = Main.oFrMain.GetClientWidth()
    End Sub


    ''' <summary>
    ''' Empty hook for derived forms to override.
    ''' </summary>
    Public Overridable Sub RePos()

    End Sub

	Public Overridable Sub ReLoadData()

	End Sub

	Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
		' Поддержка F12 для получения информации по Левому, Верхнему, Ширине и Высоте формы
		If Main.IsDev AndAlso keyData = Keys.F12 Then
			Main.ms("Active form: " + Me.Name + _
					vbCr + "Left: " + Me.Left.ToString + _
					vbCr + "Top: " + Me.Top.ToString + _
					vbCr + "Width: " + Me.Width.ToString + _
					vbCr + "Height: " + Me.Height.ToString)
			Return True
		End If

		Return MyBase.ProcessCmdKey(msg, keyData)
	End Function


End Class
