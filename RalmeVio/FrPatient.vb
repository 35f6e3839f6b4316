''' <summary>
''' Searches patients: the search box, provider combo and two checkboxes are turned by SetFilter
''' into SQL fragments in PatsFilter, which LoadData appends to one of two large queries and binds
''' to Grid1 as dvPatient1. Control changes pass through a 400 ms timer into PerformSearch, whose
''' flags keep searches from overlapping. A Notes column drawn by NotesActionColumn previews notes
''' on hover and hands an edit form to Main.RF.Run on click. Window bounds and column widths are
''' read from USERSET at construction and written back on closing. Button icons come from a
''' Resources folder, as PNG files or as SVG drawn through WPF.
''' </summary>
Public Class FrPatient
  ''' <summary>
  ''' Current result set, which LoadData replaces on every search. The hover, notes and selection
  ''' helpers read grid row i as dvPatient1(i), so its order must match what the grid shows.
  ''' </summary>
  Dim dvPatient1 As DataView
  ''' <summary>
  ''' Rebuilt from scratch by SetFilter before each query. Every fragment starts with " AND" because
  ''' LoadData appends it straight after the user's provider condition.
  ''' </summary>
  Public PatsFilter As String = ""
  Dim searchTimer As Timer
  Dim NotesToolTip As ToolTip
  ''' <summary>
  ''' Row whose notes text is currently in NotesToolTip, or -1 when the tooltip text is cleared. It
  ''' lets MouseMove fetch notes once per row entered rather than on every mouse move.
  ''' </summary>
  Dim LastNotesToolTipRow As Integer = -1
  ''' <summary>
  ''' Row whose Notes cell NotesActionColumn.Paint draws underlined; -1 means none.
  ''' </summary>
  Dim HoveredNotesActionRow As Integer = -1
  ''' <summary>
  ''' True while LoadData runs. Any PerformSearch call made in that time only sets IsSearchQueued,
  ''' and several such calls collapse into one rerun.
  ''' </summary>
  Dim IsSearchRunning As Boolean = False
  Dim IsSearchQueued As Boolean = False
  ''' <summary>
  ''' True while TxPAN shows the hint text instead of user input. SetFilter and TextChanged ignore
  ''' the box's text while it is set.
  ''' </summary>
  Dim IsSearchPlaceholderActive As Boolean = False
  ''' <summary>
  ''' Widths read from PATFINDCOLS in the form "MAPPINGNAME=width|...". They are applied by GridInit
  ''' and again at the end of ReLoadData, so they survive column rebuilds.
  ''' </summary>
  Dim SavedPatientFinderGridColumns As String = ""
  ''' <summary>
  ''' Set only around SetBounds in LoadPatientFinderLayout, so the Resize handler skips its layout
  ''' pass then.
  ''' </summary>
  Dim IsApplyingPatientFinderLayout As Boolean = False
  Dim IsAddButton As Boolean = True
  Dim IsDeleteButton As Boolean = True
  Dim IsEditButton As Boolean = True
  ''' <summary>
  ''' Shared by every instance of the form. Once the five USERSET columns have been confirmed, the
  ''' SHOW COLUMNS checks are not repeated for the rest of the process.
  ''' </summary>
  Private Shared _patientFinderUserSetColumnsEnsured As Boolean = False
  '**********************************************************************
  Public Sub New()
    ' This call is required by the Windows Form Designer.
    InitializeComponent()
    ' Add any initialization after the InitializeComponent() call
    IsRunOneInstance = True

    ' All setup, including the first query, runs inside the constructor, so the grid is filled
    ' before the form is first shown.
    FormNew()

  End Sub
  '**********************************************************************
  Private Sub FormNew()

    ' The wait cursor stays on until FormShown resets it.
    Me.Cursor = Cursors.WaitCursor

    ' The same tooltip later serves both the notes preview and the workflow tip icon, so they
    ' share these delays.
    NotesToolTip = New ToolTip()
    NotesToolTip.AutomaticDelay = 250
    NotesToolTip.ReshowDelay = 100
    NotesToolTip.AutoPopDelay = 10000

    ' Layout stays suspended through all of setup. ResumeLayout(False) at the end skips an
    ' immediate layout pass and leaves FormShown's AdjustPatientFinderLayout to settle sizes.
    Me.SuspendLayout()
    Me.Text = "Patients Data"

    Me.Left = Me.Left + Main.GetRandPos
    Me.Top = Me.Top + Main.GetRandPos

    IsUseDataPatients = True

    ' The combo lists are reloaded before their Value is set below, so the assigned IDs can be
    ' found in them.
    CmProvider.ReloadData()

    CmInsPrimary.ReloadData()
    CmInsSecondary.ReloadData()
    CmInsTertiary.ReloadData()
    CmInsDependent.ReloadData()

    CmProvider.Value = Main.C_ID_ALLPROVIDERS
    CmInsPrimary.Value = Main.C_ID_EMPTY
    CmInsDependent.Value = Main.C_ID_EMPTY

    ' Cleared so that ApplySearchPlaceholder below sees an empty box and puts the hint text in.
    TxPAN.Text = ""

    ' Must run first. It sets the saved bounds before the layout methods measure ClientSize, and
    ' it fills SavedPatientFinderGridColumns before GridInit applies the widths.
    LoadPatientFinderLayout()
    ConfigureHybridSearchLayout()
    ApplyModernVisualStyle()
    ApplySearchPlaceholder()
    ' A TextChanged from the cleared box or a combo change above may already have created and
    ' started the timer through ScheduleSearch. InitializeSearchTimer then does nothing, and the
    ' Stop drops that pending tick, since PerformSearch runs directly below anyway.
    InitializeSearchTimer()
    searchTimer.Stop()

    ' GridInit defines the columns while dvPatient1 is still Nothing; the first PerformSearch then
    ' binds real data.
    GridInit()
    ConfigurePatientFinderWorkflowTips()
    SetControls()

    ' The first search goes through PerformSearch, so LoadData runs as a live search and calls
    ' neither WaitShow nor WaitDelete itself.
    PerformSearch()


    Main.WaitDelete()
    Me.ResumeLayout(False)
  End Sub

  Private Sub FormShown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
    Me.Cursor = Cursors.Default
    ' Recomputed once the form has its final client size, because the sizes set during
    ' construction used fixed numbers.
    AdjustPatientFinderLayout()
    ' Mono raises no Enter for this first focus, so the placeholder is cleared as TxPAN_Enter would.
    If TxPAN.Focus() Then ClearSearchPlaceholder()
  End Sub

  ''' <summary>
  ''' Lays out the search panel from Panel2's current client width. ApplyModernVisualStyle and every
  ''' AdjustPatientFinderLayout call it again, so each step must give the same result when repeated.
  ''' For a client width of 816, TxPAN is Max(240, 816 - 17 - 121 - 12 - 16) = 650 wide and BtFind
  ''' starts at 17 + 650 + 12 = 679, which leaves 16 px to the right of the 121 px button.
  ''' </summary>
  Private Sub ConfigureHybridSearchLayout()
    Panel2.SuspendLayout()

    ' Built in code on the first call only; the Nothing check keeps later layout passes from
    ' adding a second checkbox.
    If ChWorkersCompOnly Is Nothing Then
      ChWorkersCompOnly = New CheckBox()
      ChWorkersCompOnly.AutoSize = True
      ChWorkersCompOnly.Font = New Font("Segoe UI", 9.75!, FontStyle.Regular)
      ChWorkersCompOnly.Name = "ChWorkersCompOnly"
      ChWorkersCompOnly.Text = "Workers' Comp Only"
      Panel2.Controls.Add(ChWorkersCompOnly)
    End If

    Label4.Visible = False
    Dim nLeft As Integer = 17
    Dim nGap As Integer = 12
    Dim nButtonWidth As Integer = 121
    Dim nClientWidth As Integer = Panel2.ClientSize.Width
    ' The checkbox row is as tall as the taller checkbox, and the provider row starts 8 px below
    ' it.
    Dim nCheckHeight As Integer = System.Math.Max(ChWorkersCompOnly.Height, ChIncludeRetire.Height)
    Dim nCheckTop As Integer = 62
    Dim nProviderTop As Integer = nCheckTop + nCheckHeight + 8


    TxPAN.Location = New Point(nLeft, 18)
    TxPAN.Size = New Size(System.Math.Max(240, nClientWidth - nLeft - nButtonWidth - nGap - 16), 31)
    TxPAN.TabIndex = 0
    BtFind.Location = New Point(TxPAN.Right + nGap, 16)
    BtFind.Size = New Size(nButtonWidth, 35)
    BtFind.TabIndex = 1
    ChWorkersCompOnly.Location = New Point(nLeft, nCheckTop)
    ChWorkersCompOnly.TabIndex = 2
    ChIncludeRetire.Text = "Include inactive"
    ' Right-aligned against the panel edge with the same 17 px margin as the left side.
    ChIncludeRetire.Location = New Point(nClientWidth - ChIncludeRetire.Width - nLeft, nCheckTop)
    ChIncludeRetire.TabIndex = 4

    ' The label is sized to its own text plus 6 px. The provider combo therefore starts 8 px after
    ' the label whatever its caption, and takes the remaining width, never less than 220.
    Dim nProviderLabelWidth As Integer = System.Windows.Forms.TextRenderer.MeasureText(Label3.Text, Label3.Font).Width + 6
    Label3.Location = New Point(nLeft, nProviderTop + 4)
    Label3.Size = New Size(nProviderLabelWidth, System.Math.Max(Label3.Height, nCheckHeight))
    CmProvider.Location = New Point(Label3.Right + 8, nProviderTop)
    CmProvider.Size = New Size(System.Math.Max(220, nClientWidth - Label3.Right - nLeft - 8), 30)
    CmProvider.TabIndex = 3

    ' These inputs are hidden rather than removed. SetFilter reads none of them, so the search
    ' box, provider combo and two checkboxes are the only filters.
    For Each LegacyControl As Control In New Control() {TxLastName, TxFirstName, TxSSN, TxDOB, TxDate, CmInsPrimary, CmInsSecondary, CmInsTertiary, CmInsDependent, Label1, Label2, Label5, Label6, Label7, Label8, Label10, Label11, Label12}
      LegacyControl.Visible = False
    Next

    ' The panel grows to hold the provider row with 8 px below it, and is never shorter than 126.
    Panel2.Height = System.Math.Max(126, CmProvider.Bottom + 8)

    Panel2.ResumeLayout(False)
    ' PerformLayout applies the deferred layout now, since ResumeLayout(False) did not.
    Panel2.PerformLayout()
  End Sub

  ''' <summary>
  ''' Sets colours and fixed positions (an 816 px panel, buttons at y 666). It then calls
  ''' AdjustPatientFinderLayout, which replaces those sizes and positions with ones taken from the
  ''' real client area.
  ''' </summary>
  Private Sub ApplyModernVisualStyle()
    Me.BackColor = Color.FromArgb(236, 241, 247)
    Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable

    Panel1.BackColor = Color.FromArgb(45, 104, 176)
    Panel1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
    Panel1.Size = New Size(Me.ClientSize.Width, 56)
    Label9.ForeColor = Color.White
    Label9.Text = "Patient Finder"
    Label9.Location = New Point(18, 14)

    Panel2.BackColor = Color.White
    Panel2.BorderStyle = BorderStyle.FixedSingle
    Panel2.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
    Panel2.Location = New Point(12, 56)
    Panel2.Size = New Size(816, 126)
    ' Run again now that Panel2 is 816 wide, and before GroupBox1 is placed, because GroupBox1's
    ' top comes from Panel2.Bottom and so depends on the height set there.
    ConfigureHybridSearchLayout()

    GroupBox1.BackColor = Color.White
    GroupBox1.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
    GroupBox1.Location = New Point(12, Panel2.Bottom + 8)
    ' If Panel2 stays 126 high at top 56, GroupBox1.Top is 56 + 126 + 8 = 190 and its height is
    ' Max(420, 660 - 190) = 470.
    GroupBox1.Size = New Size(816, System.Math.Max(420, 660 - GroupBox1.Top))
    GroupBox1.Text = "RESULTS"

    Grid1.BackgroundColor = Color.White
    Grid1.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
    AdjustPatientFinderLayout()

    ' Used as the buttons' top coordinate; the final AdjustPatientFinderLayout call moves them to
    ' 40 px above the client bottom.
    Dim nBottomMargin As Integer = 666

    ' Left edges step by 110 px, the same positions AdjustPatientFinderLayout uses.
    ConfigureActionButton(BtEdit, 12, nBottomMargin)
    ConfigureActionButton(BtAdd, 122, nBottomMargin)
    ConfigureActionButton(BtDelete, 232, nBottomMargin)
    ConfigureActionButton(BtCopy, 342, nBottomMargin)
    ConfigureActionButton(BtClose, 706, nBottomMargin)

    BtEdit.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
    BtAdd.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
    BtDelete.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
    BtCopy.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
    BtClose.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right

    ' With .png names, ResolveButtonImagePath finds the PNG itself and LoadSvgButtonImage returns
    ' it. RenderSvgButtonImage is reached only for a name whose resolved file has no PNG beside
    ' it.
    ApplySvgButtonIcon(BtEdit, "edit.png")
    ApplySvgButtonIcon(BtAdd, "add.png")
    ApplySvgButtonIcon(BtDelete, "delete.png")
    ApplySvgButtonIcon(BtCopy, "copy.png")
    ApplySvgButtonIcon(BtClose, "close.png")

    ' BtFind gets its own flat style here instead of going through ConfigureActionButton. Its
    ' Image is cleared first, so nothing old remains if find.png cannot be found.
    BtFind.BackColor = ColorTranslator.FromHtml("#E6F0FA")
    BtFind.ForeColor = ColorTranslator.FromHtml("#2B6CB0")
    BtFind.FlatStyle = FlatStyle.Flat
    BtFind.FlatAppearance.BorderSize = 1
    BtFind.FlatAppearance.BorderColor = ColorTranslator.FromHtml("#B6D4F0")
    BtFind.FlatAppearance.MouseOverBackColor = ColorTranslator.FromHtml("#D6E8F9")
    BtFind.FlatAppearance.MouseDownBackColor = ColorTranslator.FromHtml("#C6DFF7")
    BtFind.Font = New Font("Segoe UI", 9.75!, FontStyle.Bold)
    BtFind.Image = Nothing
    BtFind.ImageAlign = ContentAlignment.MiddleLeft
    BtFind.TextImageRelation = TextImageRelation.ImageBeforeText
    BtFind.Padding = New Padding(10, 0, 10, 0)
    ApplySvgButtonIcon(BtFind, "find.png")

    ' Run last so the action buttons, just placed at y 666 by ConfigureActionButton, move to the
    ' bottom of the actual client area.
    AdjustPatientFinderLayout()
  End Sub

  ''' <summary>
  ''' Repositions everything from the current client size. The early exit skips a zero-sized client
  ''' area, such as a minimized window.
  ''' </summary>
  Private Sub AdjustPatientFinderLayout()
    If Me.ClientSize.Width <= 0 OrElse Me.ClientSize.Height <= 0 Then Exit Sub

    Dim nLeft As Integer = 12
    Dim nBottomMargin As Integer = 40
    Dim nButtonTop As Integer = Me.ClientSize.Height - nBottomMargin
    ' Example: a client area 840 wide gives panels 816 wide; anything narrower than 665 keeps them
    ' at 641.
    Dim nCommonWidth As Integer = System.Math.Max(641, Me.ClientSize.Width - (nLeft * 2))
    ' Example: a client height of 700 puts the buttons at 660. With GroupBox1 at top 190, the
    ' group is Max(300, 660 - 190 - 8) = 462 high.
    Dim nGridHeight As Integer = System.Math.Max(300, nButtonTop - GroupBox1.Top - 8)

    Panel1.Size = New Size(Me.ClientSize.Width, 56)
    Panel2.Size = New Size(nCommonWidth, Panel2.Height)
    ' Panel2 is widened before ConfigureHybridSearchLayout, so the search box is sized to the new
    ' width.
    ConfigureHybridSearchLayout()
    GroupBox1.Size = New Size(nCommonWidth, nGridHeight)
    Grid1.Location = New Point(3, 16)
    ' The grid sits 3 px in and 16 px down inside the group box, below its caption, and is never
    ' smaller than 200 by 200.
    Grid1.Size = New Size(System.Math.Max(200, GroupBox1.ClientSize.Width - 6), System.Math.Max(200, GroupBox1.ClientSize.Height - 19))

    BtEdit.Location = New Point(12, nButtonTop)
    BtAdd.Location = New Point(122, nButtonTop)
    BtDelete.Location = New Point(232, nButtonTop)
    BtCopy.Location = New Point(342, nButtonTop)
    ' Close stays 12 px from the right edge but never moves left of x 531.
    BtClose.Location = New Point(System.Math.Max(531, Me.ClientSize.Width - BtClose.Width - 12), nButtonTop)
  End Sub

  Private Sub ConfigurePatientFinderWorkflowTips()
    ' The tip icon is placed 28 px from Panel1's right edge as it stands at this call. It shares
    ' NotesToolTip with the notes preview.
    WorkflowTipHelper.AddTipIcon(Panel1, "TipPatientFinder", New Point(Panel1.Width - 28, 18), "• Click any column header to sort the patient list." & vbCrLf & "• Hover over Notes to preview patient notes without opening the patient chart." & vbCrLf & "• Click the Notes preview to open the Patient Database directly to the Notes tab.", NotesToolTip)
  End Sub

  ''' <summary>
  ''' Works through reflection on a plain Control, so it sets FlatStyle, TextAlign, ImageAlign,
  ''' TextImageRelation and FlatAppearance on any control that exposes them and skips any property
  ''' that is missing or read-only. The width leaves 48 px beyond the text for the icon and padding,
  ''' with a minimum of 102: text 40 px wide gives 102, and text 80 px wide gives 128.
  ''' </summary>
  Private Sub ConfigureActionButton(bt As Control, x As Integer, y As Integer)
    bt.Font = New Font("Segoe UI", 9.0!, FontStyle.Regular)
    Dim nWidth As Integer = System.Math.Max(102, TextRenderer.MeasureText(bt.Text, bt.Font).Width + 48)
    bt.Location = New Point(x, y)
    bt.Size = New Size(nWidth, 34)
    bt.BackColor = Color.White
    bt.ForeColor = Color.FromArgb(74, 85, 104)

    Dim pi As System.Reflection.PropertyInfo
    pi = bt.GetType().GetProperty("FlatStyle")
    If Not pi Is Nothing AndAlso pi.CanWrite Then pi.SetValue(bt, FlatStyle.Flat, Nothing)

    pi = bt.GetType().GetProperty("TextAlign")
    If Not pi Is Nothing AndAlso pi.CanWrite Then pi.SetValue(bt, ContentAlignment.MiddleCenter, Nothing)

    pi = bt.GetType().GetProperty("ImageAlign")
    If Not pi Is Nothing AndAlso pi.CanWrite Then pi.SetValue(bt, ContentAlignment.MiddleLeft, Nothing)

    pi = bt.GetType().GetProperty("TextImageRelation")
    If Not pi Is Nothing AndAlso pi.CanWrite Then pi.SetValue(bt, TextImageRelation.ImageBeforeText, Nothing)

    ' FlatAppearance is read as an object, and its BorderColor and BorderSize are then set on that
    ' object.
    pi = bt.GetType().GetProperty("FlatAppearance")
    If Not pi Is Nothing Then
      Dim pio As Object = pi.GetValue(bt, Nothing)
      If Not pio Is Nothing Then
        Dim pc As System.Reflection.PropertyInfo = pio.GetType().GetProperty("BorderColor")
        If Not pc Is Nothing AndAlso pc.CanWrite Then pc.SetValue(pio, Color.FromArgb(205, 214, 226), Nothing)
        Dim ps As System.Reflection.PropertyInfo = pio.GetType().GetProperty("BorderSize")
        If Not ps Is Nothing AndAlso ps.CanWrite Then ps.SetValue(pio, 1, Nothing)
      End If
    End If
  End Sub

  ''' <summary>
  ''' Only controls with a writable Image property get an icon. When no image can be loaded, the
  ''' control's current image is left as it is.
  ''' </summary>
  Private Sub ApplySvgButtonIcon(bt As Control, fileName As String, Optional overrideColor As Color? = Nothing)
    Dim pi As System.Reflection.PropertyInfo = bt.GetType().GetProperty("Image")
    If pi Is Nothing OrElse Not pi.CanWrite Then Exit Sub

    Dim buttonImage As Image = LoadSvgButtonImage(fileName, 16, overrideColor)
    If Not buttonImage Is Nothing Then pi.SetValue(bt, buttonImage, Nothing)
  End Sub

  Private Function LoadSvgButtonImage(fileName As String, iconSize As Integer, Optional overrideColor As Color? = Nothing) As Image
    Dim filePath As String = ResolveButtonImagePath(fileName)
    If filePath = "" Then Return Nothing

    ' ChangeExtension points at a PNG beside the resolved file; for a .png name that is the
    ' resolved file itself.
    Dim pngPath As String = System.IO.Path.ChangeExtension(filePath, ".png")
    If System.IO.File.Exists(pngPath) Then
      ' The image is copied into a new Bitmap so that the file opened by Image.FromFile is
      ' released when the Using block disposes it.
      Using pngFile As Image = Image.FromFile(pngPath)
        Return New Bitmap(pngFile)
      End Using
    End If

    ' Reached only when no PNG exists beside the resolved file.
    If Not System.IO.File.Exists(filePath) Then Return Nothing

    Return RenderSvgButtonImage(filePath, iconSize, overrideColor)
  End Function

  ''' <summary>
  ''' Draws the SVG through WPF. Kept out of LoadSvgButtonImage so the PNG path above never loads
  ''' WPF, which is only compiled in when this runs.
  ''' </summary>
  Private Function RenderSvgButtonImage(filePath As String, iconSize As Integer, overrideColor As Color?) As Image
    ' Loaded as plain XML; only the viewBox and the path elements are used.
    Dim document As New Xml.XmlDocument()
    document.Load(filePath)

    Dim svgRoot As Xml.XmlElement = document.DocumentElement
    If svgRoot Is Nothing Then Return Nothing

    ' A missing or malformed viewBox gives a zero-size rectangle, and the icon is then skipped by
    ' returning Nothing.
    Dim viewBox As RectangleF = ParseSvgViewBox(svgRoot.GetAttribute("viewBox"))
    If viewBox.Width <= 0 OrElse viewBox.Height <= 0 Then Return Nothing

    ' Paths are taken from under the element with id SVGRepo_iconCarrier when the file has one,
    ' and from the whole document otherwise.
    Dim iconCarrier As Xml.XmlNode = document.SelectSingleNode("//*[@id='SVGRepo_iconCarrier']")
    If iconCarrier Is Nothing Then iconCarrier = svgRoot

    Dim drawingVisual As New System.Windows.Media.DrawingVisual()
    Using drawingContext As System.Windows.Media.DrawingContext = drawingVisual.RenderOpen()
      ' Maps viewBox units onto the icon: a 0 0 24 24 viewBox drawn at 16 px scales by 16 / 24,
      ' about 0.667, on each axis.
      Dim scaleX As Double = CDbl(iconSize) / CDbl(viewBox.Width)
      Dim scaleY As Double = CDbl(iconSize) / CDbl(viewBox.Height)

      drawingContext.PushTransform(New System.Windows.Media.ScaleTransform(scaleX, scaleY))
      ' The translate is pushed last, so it applies to the geometry first: a point (x, y) becomes
      ' ((x - viewBox.X) * scaleX, (y - viewBox.Y) * scaleY).
      drawingContext.PushTransform(New System.Windows.Media.TranslateTransform(-viewBox.X, -viewBox.Y))

      ' local-name() matches path elements whatever their namespace; a plain "path" step would not
      ' match elements in the SVG default namespace.
      For Each pathNode As Xml.XmlNode In iconCarrier.SelectNodes(".//*[local-name()='path']")
        Dim pathElement As Xml.XmlElement = TryCast(pathNode, Xml.XmlElement)
        If pathElement Is Nothing Then Continue For

        Dim pathData As String = pathElement.GetAttribute("d").Trim()
        If pathData = "" Then Continue For

        Dim geometry As System.Windows.Media.Geometry = System.Windows.Media.Geometry.Parse(pathData)
        ' A missing or "none" fill gives no brush, so such a path is drawn only by its stroke, if
        ' it has one.
        Dim fillBrush As System.Windows.Media.Brush = GetSvgBrush(pathElement.GetAttribute("fill"), overrideColor)
        Dim strokeBrush As System.Windows.Media.Brush = GetSvgBrush(pathElement.GetAttribute("stroke"), overrideColor)
        Dim strokePen As System.Windows.Media.Pen = Nothing

        ' A pen is built only when there is a stroke brush. The stroke width defaults to 1 viewBox
        ' unit and is scaled by the pushed transforms like the geometry.
        If Not strokeBrush Is Nothing Then
          Dim strokeWidth As Double = ParseSvgDouble(pathElement.GetAttribute("stroke-width"), 1.0)
          strokePen = New System.Windows.Media.Pen(strokeBrush, strokeWidth)
          ' The same stroke-linecap value sets both ends of the line.
          strokePen.StartLineCap = ParseSvgLineCap(pathElement.GetAttribute("stroke-linecap"))
          strokePen.EndLineCap = ParseSvgLineCap(pathElement.GetAttribute("stroke-linecap"))
          strokePen.LineJoin = ParseSvgLineJoin(pathElement.GetAttribute("stroke-linejoin"))
        End If

        drawingContext.DrawGeometry(fillBrush, strokePen, geometry)
      Next

      ' The two Pops match the two PushTransform calls.
      drawingContext.Pop()
      drawingContext.Pop()
    End Using

    ' At 96 DPI one device-independent unit is one pixel, so the bitmap is exactly iconSize pixels
    ' square.
    Dim renderTarget As New System.Windows.Media.Imaging.RenderTargetBitmap(iconSize, iconSize, 96, 96, System.Windows.Media.PixelFormats.Pbgra32)
    renderTarget.Render(drawingVisual)

    ' The WPF bitmap is encoded to PNG in memory and read back as a GDI+ Image. It is copied into
    ' a new Bitmap because an Image loaded from a stream needs that stream for its lifetime, and
    ' this stream is disposed on leaving the block.
    Using pngStream As New System.IO.MemoryStream()
      Dim encoder As New System.Windows.Media.Imaging.PngBitmapEncoder()
      encoder.Frames.Add(System.Windows.Media.Imaging.BitmapFrame.Create(renderTarget))
      encoder.Save(pngStream)
      pngStream.Position = 0

      Using pngImage As Image = Image.FromStream(pngStream)
        Return New Bitmap(pngImage)
      End Using
    End Using
  End Function

  ''' <summary>
  ''' Walks up from the startup folder and checks a Resources subfolder at each level. From
  ''' ...\app\bin\Debug it tries bin\Debug\Resources, then bin\Resources, then app\Resources, and so
  ''' on up to the drive root. It returns "" when the root has been checked without a match.
  ''' </summary>
  Private Function ResolveButtonImagePath(fileName As String) As String
    Dim directoryPath As String = Application.StartupPath

    While directoryPath <> ""
      Dim candidatePath As String = System.IO.Path.Combine(directoryPath, "Resources", fileName)
      If System.IO.File.Exists(candidatePath) Then Return candidatePath

      Dim parentDirectory As System.IO.DirectoryInfo = System.IO.Directory.GetParent(directoryPath)
      If parentDirectory Is Nothing Then Exit While
      directoryPath = parentDirectory.FullName
    End While

    Return ""
  End Function

  ''' <summary>
  ''' Accepts spaces, commas or both between four numbers, so "0 0 24 24" and "0,0,24,24" both give
  ''' X 0, Y 0, width 24, height 24. Any other count of numbers returns an empty rectangle.
  ''' </summary>
  Private Function ParseSvgViewBox(viewBox As String) As RectangleF
    If viewBox Is Nothing Then Return RectangleF.Empty

    Dim parts() As String = viewBox.Trim().Split({" "c, ","c}, StringSplitOptions.RemoveEmptyEntries)
    If parts.Length <> 4 Then Return RectangleF.Empty

    ' An unparsable number becomes 0, so a bad width or height makes the caller reject the
    ' viewBox.
    Return New RectangleF(CSng(ParseSvgDouble(parts(0), 0)), CSng(ParseSvgDouble(parts(1), 0)), CSng(ParseSvgDouble(parts(2), 0)), CSng(ParseSvgDouble(parts(3), 0)))
  End Function

  Private Function ParseSvgDouble(value As String, defaultValue As Double) As Double
    Dim parsedValue As Double
    ' The invariant culture keeps "1.5" meaning one and a half on machines whose decimal separator
    ' is a comma.
    If Double.TryParse(value, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, parsedValue) Then Return parsedValue
    Return defaultValue
  End Function

  ''' <summary>
  ''' An override colour, when given, replaces every fill and stroke, including ones marked "none".
  ''' Without an override, a blank or "none" value gives no brush, and any other value goes through
  ''' ColorTranslator.FromHtml.
  ''' </summary>
  Private Function GetSvgBrush(svgColor As String, overrideColor As Color?) As System.Windows.Media.Brush
    If overrideColor.HasValue Then Return New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromArgb(overrideColor.Value.A, overrideColor.Value.R, overrideColor.Value.G, overrideColor.Value.B))
    If String.IsNullOrWhiteSpace(svgColor) OrElse String.Equals(svgColor.Trim(), "none", StringComparison.OrdinalIgnoreCase) Then Return Nothing

    Dim parsedColor As Color = ColorTranslator.FromHtml(svgColor.Trim())
    Return New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromArgb(parsedColor.A, parsedColor.R, parsedColor.G, parsedColor.B))
  End Function

  Private Function ParseSvgLineCap(lineCap As String) As System.Windows.Media.PenLineCap
    ' GetAttribute returns an empty string for a missing attribute, so an absent stroke-linecap
    ' falls through to Flat.
    Select Case lineCap.Trim().ToLowerInvariant()
      Case "round"
        Return System.Windows.Media.PenLineCap.Round
      Case "square"
        Return System.Windows.Media.PenLineCap.Square
      Case Else
        Return System.Windows.Media.PenLineCap.Flat
    End Select
  End Function

  Private Function ParseSvgLineJoin(lineJoin As String) As System.Windows.Media.PenLineJoin
    ' Likewise, an absent stroke-linejoin falls through to Miter.
    Select Case lineJoin.Trim().ToLowerInvariant()
      Case "round"
        Return System.Windows.Media.PenLineJoin.Round
      Case "bevel"
        Return System.Windows.Media.PenLineJoin.Bevel
      Case Else
        Return System.Windows.Media.PenLineJoin.Miter
    End Select
  End Function

  ''' <summary>
  ''' The hint is real text in the box. The flag is set before the text, so the TextChanged raised
  ''' by that assignment sees it and schedules no search.
  ''' </summary>
  Private Sub ApplySearchPlaceholder()
    If TxPAN.Text.Trim() = "" Then
      IsSearchPlaceholderActive = True
      TxPAN.ForeColor = Color.FromArgb(130, 142, 155)
      TxPAN.Text = "Search patients..."
    End If
  End Sub

  ''' <summary>
  ''' The text is cleared while the flag is still True, so that TextChanged also schedules nothing;
  ''' only then is the flag reset.
  ''' </summary>
  Private Sub ClearSearchPlaceholder()
    If IsSearchPlaceholderActive Then
      TxPAN.Text = ""
      IsSearchPlaceholderActive = False
      TxPAN.ForeColor = Color.FromArgb(44, 62, 80)
    End If
  End Sub

  ''' <summary>
  ''' Creates the 400 ms debounce timer once. The handler is attached only on creation, so repeated
  ''' calls never add a second handler.
  ''' </summary>
  Private Sub InitializeSearchTimer()
    If searchTimer Is Nothing Then
      searchTimer = New Timer()
      searchTimer.Interval = 400
      AddHandler searchTimer.Tick, AddressOf SearchTimer_Tick
    End If
  End Sub

  ''' <summary>
  ''' Each call restarts the countdown, so typing five letters 100 ms apart runs a single search 400
  ''' ms after the last one. With isImmediate, the pending tick is dropped and the search runs at
  ''' once.
  ''' </summary>
  Private Sub ScheduleSearch(Optional isImmediate As Boolean = False)
    If searchTimer Is Nothing Then InitializeSearchTimer()
    searchTimer.Stop()

    If isImmediate Then
      PerformSearch()
      Exit Sub
    End If

    searchTimer.Start()
  End Sub

  Private Sub SearchTimer_Tick(sender As Object, e As EventArgs)
    ' Stopped first so that each schedule produces one search rather than one every 400 ms.
    searchTimer.Stop()
    PerformSearch()
  End Sub

  ''' <summary>
  ''' A request that arrives while LoadData is running is only recorded, and one rerun follows
  ''' afterwards with the filters as they are then. The Finally resets the running flag even when
  ''' LoadData throws; the exception then leaves this method before any queued rerun.
  ''' </summary>
  Private Sub PerformSearch()
    If IsSearchRunning Then
      IsSearchQueued = True
      Exit Sub
    End If

    ' Drops any pending debounced tick, since this search already uses the current control values.
    If Not searchTimer Is Nothing Then searchTimer.Stop()
    IsSearchRunning = True

    Try
      LoadData(True)
    Finally
      IsSearchRunning = False
    End Try

    If IsSearchQueued Then
      IsSearchQueued = False
      PerformSearch()
    End If
  End Sub

  ''' <summary>
  ''' Column 0 is the hidden ID column that GridInit adds first; 0 means no selection.
  ''' </summary>
  Private Function GetSelectedPatientId() As Integer
    If Grid1 Is Nothing OrElse Grid1.RowCount <= 0 OrElse Grid1.CurrentRowIndex < 0 Then Return 0
    Return CInt(Grid1(Grid1.CurrentRowIndex, 0))
  End Function

  ''' <summary>
  ''' The patient selected before a reload is found by ID in the new view and selected again. When
  ''' it is gone, or none was selected, the first row is selected instead. Row i of dvPatient1 is
  ''' grid row i because the grid is bound to this view.
  ''' </summary>
  Private Sub RestoreGridSelection(nSelectedPatientId As Integer)
    If dvPatient1 Is Nothing OrElse dvPatient1.Count = 0 Then Exit Sub

    If nSelectedPatientId > 0 Then
      For i As Integer = 0 To dvPatient1.Count - 1
        If CInt(dvPatient1(i)("ID")) = nSelectedPatientId Then
          Grid1.SelectRow(i)
          Exit Sub
        End If
      Next
    End If

    Grid1.SelectRow(0)
  End Sub

  Private Sub SetControls()
    Try
      ' Any error while reading rights leaves the buttons in their designer state. Without the
      ' edit right, BtEdit reads "View" but still calls EditItem.
      If Not Main.SC.GetRight("ENPATIENT").CanEdit Then BtEdit.Text = "&View"

      BtAdd.Enabled = Main.SC.GetRight("ENPATIENT").CanEdit
      BtCopy.Enabled = Main.SC.GetRight("ENPATIENT").CanEdit
      BtDelete.Enabled = Main.SC.GetRight("ENPATIENT").CanDelete
    Catch ex As Exception
    End Try


    ' In demo mode, a view with 50 or more rows disables adding and copying.
    If Main.IsDemoMode Then
      If Not dvPatient1 Is Nothing Then
        If dvPatient1.Count > 49 Then
          BtAdd.Enabled = False
          BtCopy.Enabled = False
        End If
      End If
    End If


  End Sub

  Private Sub BtCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtCopy.Click
    ' Copying reads both parts of the selected patient by ID and creates a FrPatientEdit in C_NEW
    ' mode from that ID. For an ID of 0 or less nothing is created, but WaitDelete and the cursor
    ' reset still run.
    If Grid1.CurrentRowIndex >= 0 Then
      Dim nId As Integer
      Dim frpatEdit As FrPatientEdit

      Main.WaitShow()
      Me.Cursor = Cursors.WaitCursor

      nId = CInt(Grid1(Grid1.CurrentRowIndex, 0))

      If nId > 0 Then

        Main.DM.Patient.GetRowById1(nId)
        Main.DM.Patient.GetRowById2(nId)
        frpatEdit = New FrPatientEdit(Main.C_NEW, nId, True)
        Main.RF.Run(frpatEdit)
      End If

      Main.WaitDelete()
      Me.Cursor = Cursors.Default
    End If
  End Sub

  Private Sub BtFind_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtFind.Click
    ' Runs at once, skipping the 400 ms delay; PerformSearch also stops any pending tick.
    PerformSearch()
  End Sub

  Public Sub EditItem()
    ' Called by double-click, by Enter and by the Edit button. It reads the ID from column 0 of
    ' the current row and does nothing for an ID of 0 or less. Focus returns to the grid after the
    ' edit form is handed to Main.RF.Run.
    If Grid1.RowCount <= 0 Then Exit Sub

    Dim nId As Integer
    Dim nRowIndex As Integer
    Dim frMain As FrPatientEdit

    nId = CInt(Grid1(Grid1.CurrentRowIndex, 0))
    nRowIndex = Grid1.CurrentRowIndex

    If nId > 0 Then

      frMain = New FrPatientEdit(Main.C_EDIT, nId)

      Main.RF.Run(frMain)
      Grid1.Focus()
    End If
  End Sub
  '**********************************************************************
  Public Sub AddItem()

    ' A new patient is started with ID 0 in C_NEW mode.
    Dim frMain As FrPatientEdit

    frMain = New FrPatientEdit(Main.C_NEW, 0)

    Main.RF.Run(frMain)
    Grid1.Focus()

  End Sub
  '**********************************************************************
  Private Sub OpenNotesTabForCurrentPatient()
    ' TabPage3 is selected before the form is handed to Main.RF.Run, so the form opens on that
    ' tab.
    If Grid1.CurrentRowIndex < 0 Then Exit Sub

    Dim nId As Integer = CInt(Grid1(Grid1.CurrentRowIndex, 0))
    If nId <= 0 Then Exit Sub

    Dim frMain As FrPatientEdit = New FrPatientEdit(Main.C_EDIT, nId)
    frMain.TabControl1.SelectedTab = frMain.TabPage3

    Main.RF.Run(frMain)
    Grid1.Focus()
  End Sub

  ''' <summary>
  ''' A missing view or an out-of-range row, including -1, gives False, so hit tests past the last
  ''' row do nothing.
  ''' </summary>
  Private Function HasNotesAtGridRow(rowIndex As Integer) As Boolean
    If dvPatient1 Is Nothing OrElse rowIndex < 0 OrElse rowIndex >= dvPatient1.Count Then Return False
    Return CBool(dvPatient1(rowIndex)("ISNOTE"))
  End Function

  Private Function GetPatientIdAtGridRow(rowIndex As Integer) As Integer
    If dvPatient1 Is Nothing OrElse rowIndex < 0 OrElse rowIndex >= dvPatient1.Count Then Return 0
    Return CInt(dvPatient1(rowIndex)("ID"))
  End Function

  Private Function GetNotesPreviewText(rowIndex As Integer) As String
    ' Notes are fetched by patient ID each time this runs; MouseMove limits that to once per row
    ' entered.
    Dim sNotes As String = Main.DM.GetPatientNotes(GetPatientIdAtGridRow(rowIndex)).Trim()
    If sNotes = "" Then Return ""

    ' CR-LF is replaced before the single CR and LF, so a Windows line break becomes one space,
    ' not two.
    sNotes = sNotes.Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " ").Trim()
    ' Example: a 100-character note keeps its first 70 characters, with trailing spaces trimmed,
    ' plus "...", for at most 73 characters.
    If sNotes.Length > 70 Then
      sNotes = sNotes.Substring(0, 70).TrimEnd() & "..."
    End If

    Return sNotes
  End Function

  ''' <summary>
  ''' Repaints the grid only when the hovered row actually changes, so the underline moves without a
  ''' repaint on every mouse move.
  ''' </summary>
  Private Sub SetHoveredNotesActionRow(rowIndex As Integer)
    If HoveredNotesActionRow = rowIndex Then Exit Sub
    HoveredNotesActionRow = rowIndex
    Grid1.Invalidate()
  End Sub

  ''' <summary>
  ''' Adds _NOTESACTION to the underlying table rather than the view, because the grid column of
  ''' that name needs a data source. Each row gets "Notes" when ISNOTE is true and "" otherwise.
  ''' </summary>
  Private Sub SyncNotesActionColumn()
    If dvPatient1 Is Nothing Then Exit Sub
    If Not dvPatient1.Table.Columns.Contains("_NOTESACTION") Then dvPatient1.Table.Columns.Add("_NOTESACTION")

    For Each drPatient As DataRow In dvPatient1.Table.Rows
      drPatient("_NOTESACTION") = If(CBool(drPatient("ISNOTE")), "Notes", "")
    Next
  End Sub

  ''' <summary>
  ''' Draws the Notes cell itself: the background first, then the text 3 px in and 2 px down without
  ''' wrapping, underlined while the mouse is over that row. As a nested class it can read the
  ''' form's private HoveredNotesActionRow.
  ''' </summary>
  Private Class NotesActionColumn
    Inherits bsDataGrid.bsTextColumn

    Private ReadOnly OwnerForm As FrPatient

    Public Sub New(owner As FrPatient)
      OwnerForm = owner
    End Sub

    Protected Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As Brush, ByVal foreBrush As Brush, ByVal alignToRight As Boolean)
      Dim sValue As String = ""
      Dim rect As Rectangle = bounds
      Dim f As Font = Me.DataGridTableStyle.DataGrid.Font
      Dim fu As Font = Nothing
      Dim o As Object = Me.GetColumnValueAtRow(source, rowNum)

      If Not o Is Nothing AndAlso Not IsDBNull(o) Then sValue = CStr(o)

      ' Rows without notes get only the background, so the cell looks empty.
      g.FillRectangle(backBrush, rect)

      If sValue <> "" Then
        rect.Offset(0, 2)
        rect.Height -= 2

        If rowNum = OwnerForm.HoveredNotesActionRow Then
          fu = New Font(f, f.Style Or FontStyle.Underline)
          f = fu
        End If

        g.DrawString(sValue, f, foreBrush, RectangleF.FromLTRB(rect.X + 3, rect.Y, rect.Right, rect.Bottom), New StringFormat(StringFormatFlags.NoWrap))

        ' Only the underline font created here is disposed; the grid's own font is left alone.
        If Not fu Is Nothing Then fu.Dispose()
      End If
    End Sub
  End Class

  ''' <summary>
  ''' Adds whichever of the five layout columns USERSET lacks, with defaults so existing rows read 0
  ''' or ''. Any failure returns False without setting the shared flag, so the next form opened
  ''' tries again. Success is recorded only after all five columns are confirmed present.
  ''' </summary>
  Private Function EnsurePatientFinderUserSetColumns() As Boolean
    If _patientFinderUserSetColumnsEnsured Then Return True

    Try
      If Not PatientFinderUserSetColumnExists("PATFINDWIDTH") Then Main.DM.Execute("ALTER TABLE USERSET ADD COLUMN PATFINDWIDTH INT NOT NULL DEFAULT 0")
      If Not PatientFinderUserSetColumnExists("PATFINDHEIGHT") Then Main.DM.Execute("ALTER TABLE USERSET ADD COLUMN PATFINDHEIGHT INT NOT NULL DEFAULT 0")
      If Not PatientFinderUserSetColumnExists("PATFINDLEFT") Then Main.DM.Execute("ALTER TABLE USERSET ADD COLUMN PATFINDLEFT INT NOT NULL DEFAULT 0")
      If Not PatientFinderUserSetColumnExists("PATFINDTOP") Then Main.DM.Execute("ALTER TABLE USERSET ADD COLUMN PATFINDTOP INT NOT NULL DEFAULT 0")
      If Not PatientFinderUserSetColumnExists("PATFINDCOLS") Then Main.DM.Execute("ALTER TABLE USERSET ADD COLUMN PATFINDCOLS VARCHAR(1000) NOT NULL DEFAULT ''")
    Catch
      Return False
    End Try

    _patientFinderUserSetColumnsEnsured = ArePatientFinderUserSetColumnsReady()
    Return _patientFinderUserSetColumnsEnsured
  End Function

  Private Function ArePatientFinderUserSetColumnsReady() As Boolean
    Return PatientFinderUserSetColumnExists("PATFINDWIDTH") AndAlso PatientFinderUserSetColumnExists("PATFINDHEIGHT") AndAlso PatientFinderUserSetColumnExists("PATFINDLEFT") AndAlso PatientFinderUserSetColumnExists("PATFINDTOP") AndAlso PatientFinderUserSetColumnExists("PATFINDCOLS")
  End Function

  Private Function PatientFinderUserSetColumnExists(columnName As String) As Boolean
    Try
      ' SHOW COLUMNS ... LIKE treats % and _ as wildcards, and the five names used here contain
      ' neither. A failed query counts as the column being absent.
      Dim dv As DataView = Main.DM.GetData("SHOW COLUMNS FROM USERSET LIKE '" & SqlText(columnName) & "'")
      Return Not dv Is Nothing AndAlso dv.Count > 0
    Catch
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Produces entries such as "ID=0|PAN=65|LASTNAME=65", one for each column with a mapping name,
  ''' in column order.
  ''' </summary>
  Private Function GetPatientFinderGridColumnWidths() As String
    Dim lsColumns As List(Of String) = New List(Of String)

    If Grid1.TableStyles.Count = 0 Then Return ""

    For Each dgCol As DataGridColumnStyle In Grid1.TableStyles(0).GridColumnStyles
      If dgCol.MappingName.Trim() <> "" Then
        lsColumns.Add(dgCol.MappingName.Trim() & "=" & dgCol.Width.ToString())
      End If
    Next

    Return String.Join("|", lsColumns.ToArray())
  End Function

  ''' <summary>
  ''' Entries without "=", or starting with it, are skipped. Widths go through Val, so "80px" reads
  ''' as 80 and plain text reads as 0, negative widths become 0, and names the grid lacks are
  ''' ignored. Any exception stops the loop and leaves the remaining widths unchanged.
  ''' </summary>
  Private Sub ApplyPatientFinderGridColumnWidths()
    If SavedPatientFinderGridColumns.Trim() = "" OrElse Grid1.TableStyles.Count = 0 Then Exit Sub

    Try
      Dim larColumns() As String = SavedPatientFinderGridColumns.Split("|"c)
      Dim sColumn As String
      Dim nIndexSep As Integer
      Dim sMappingName As String
      Dim nWidth As Integer

      For Each sColumn In larColumns
        nIndexSep = sColumn.IndexOf("="c)
        If nIndexSep > 0 Then
          sMappingName = sColumn.Substring(0, nIndexSep)
          nWidth = CInt(Val(sColumn.Substring(nIndexSep + 1)))

          If Grid1.TableStyles(0).GridColumnStyles.Contains(sMappingName) Then
            Grid1.TableStyles(0).GridColumnStyles(sMappingName).Width = System.Math.Max(0, nWidth)
          End If
        End If
      Next
    Catch
    End Try
  End Sub

  ''' <summary>
  ''' Doubles single quotes so a value can sit inside a '...' SQL literal: it's becomes it''s.
  ''' </summary>
  Private Function SqlText(value As String) As String
    Return value.Replace("'", "''")
  End Function

  Private Sub TxPAN_TextChanged(sender As Object, e As EventArgs) Handles TxPAN.TextChanged
    ' Setting or clearing the hint text also raises TextChanged; the flag keeps those changes from
    ' starting a search.
    If Not IsSearchPlaceholderActive Then ScheduleSearch(False)
  End Sub

  Private Sub TxPAN_Enter(sender As Object, e As EventArgs) Handles TxPAN.Enter
    ClearSearchPlaceholder()
  End Sub

  Private Sub TxPAN_Leave(sender As Object, e As EventArgs) Handles TxPAN.Leave
    ' The hint returns only when the box is left empty.
    If TxPAN.Text.Trim() = "" Then ApplySearchPlaceholder()
  End Sub

  Private Sub CmProvider_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmProvider.SelectedIndexChanged
    ' Provider and checkbox changes go through the same 400 ms delay as typing.
    ScheduleSearch(False)
  End Sub

  Private Sub CmInsPrimary_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmInsPrimary.SelectedIndexChanged
    ' These combos are hidden and SetFilter does not read them, so a change here reruns the same
    ' filter.
    ScheduleSearch(False)
  End Sub

  Private Sub CmInsDependent_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmInsDependent.SelectedIndexChanged
    ScheduleSearch(False)
  End Sub

  Private Sub ChIncludeRetire_CheckedChanged(sender As Object, e As EventArgs) Handles ChIncludeRetire.CheckedChanged
    ScheduleSearch(False)
  End Sub

  Private Sub ChWorkersCompOnly_CheckedChanged(sender As Object, e As EventArgs) Handles ChWorkersCompOnly.CheckedChanged
    ScheduleSearch(False)
  End Sub

  Private Sub Grid1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid1.KeyPress
    ' Enter in the grid opens the current patient, as a double-click does.
    If e.KeyChar = ChrW(Keys.Return) Then
      EditItem()
    End If
  End Sub

  Private Sub FrPatient_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
    ' Skipped while LoadPatientFinderLayout applies the saved bounds; FormNew lays everything out
    ' afterwards.
    If IsApplyingPatientFinderLayout Then Exit Sub
    AdjustPatientFinderLayout()
  End Sub

  Private Sub FrPatient_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
    ' The layout is saved on every close, whatever the reason for closing.
    SavePatientFinderLayout()
  End Sub

  Private Sub LoadPatientFinderLayout()
    Try
      ' Needs the USERSET table and the five layout columns. Without them, the form keeps its
      ' designer size and gets no saved widths.
      If Not Main.DS.CheckIfTableExists("USERSET", False) Then Exit Sub
      If Not EnsurePatientFinderUserSetColumns() Then Exit Sub

      Dim dv As DataView = Main.DM.GetData("select PATFINDWIDTH,PATFINDHEIGHT,PATFINDLEFT,PATFINDTOP,PATFINDCOLS from USERSET where IDUSER=" & Main.US.IdUser.ToString)

      If dv Is Nothing OrElse dv.Count = 0 Then Exit Sub

      Dim drV As DataRowView = dv(0)
      ' Val(CStr(...)) reads the value whatever the column's type and gives 0 for anything
      ' non-numeric.
      Dim lW As Integer = CInt(Val(CStr(drV("PATFINDWIDTH"))))
      Dim lH As Integer = CInt(Val(CStr(drV("PATFINDHEIGHT"))))
      Dim lX As Integer = CInt(Val(CStr(drV("PATFINDLEFT"))))
      Dim lY As Integer = CInt(Val(CStr(drV("PATFINDTOP"))))

      ' The column widths are kept even when the saved bounds are rejected below.
      SavedPatientFinderGridColumns = CStr(drV("PATFINDCOLS")).Trim()

      ' Saved bounds are applied only when both width and height are at least MinimumSize, and
      ' position and size are applied together.
      If lW >= MinimumSize.Width AndAlso lH >= MinimumSize.Height Then
        IsApplyingPatientFinderLayout = True
        Me.SetBounds(lX, lY, lW, lH)
        IsApplyingPatientFinderLayout = False
      End If
    Catch
      ' Resets the flag in case SetBounds threw while it was set.
      IsApplyingPatientFinderLayout = False
    End Try
  End Sub

  Private Sub SavePatientFinderLayout()
    Try
      If Not Main.DS.CheckIfTableExists("USERSET", False) Then Exit Sub
      If Not EnsurePatientFinderUserSetColumns() Then Exit Sub

      ' Only an existing USERSET row for the current user is updated; without one, nothing is
      ' saved. Any error is swallowed, so closing is never blocked.
      Dim dv As DataView = Main.DM.GetData("select ID from USERSET where IDUSER=" & Main.US.IdUser.ToString)

      If dv Is Nothing OrElse dv.Count = 0 Then Exit Sub

      Dim sGridColumns As String = GetPatientFinderGridColumnWidths()

      ' Saves the form's outer Width and Height, which LoadPatientFinderLayout later passes back
      ' to SetBounds.
      Main.DM.Execute("update USERSET set PATFINDWIDTH=" & Me.Width.ToString & ", PATFINDHEIGHT=" & Me.Height.ToString & ", PATFINDLEFT=" & Me.Left.ToString & ", PATFINDTOP=" & Me.Top.ToString & ", PATFINDCOLS='" & SqlText(sGridColumns) & "' where IDUSER=" & Main.US.IdUser.ToString())
    Catch
    End Try
  End Sub

  Private Sub FormHandleDestroyed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.HandleDestroyed
    ' Recreating the handle also raises HandleDestroyed, so cleanup runs only when the handle is
    ' really going away. The grid is unbound before Main.RF.Close.
    Dim bIsRecreating As Boolean = Me.RecreatingHandle

    If Not bIsRecreating Then
      Main.FI.Hide()
      Grid1.DataSource = Nothing
      Main.RF.Close(Me)
    End If
  End Sub

  ''' <summary>
  ''' Rebuilds the grid columns. The table style's MappingName must equal "PATIENT1", the table name
  ''' LoadData gives dvPatient1's table, for the style to apply. Column order matters because other
  ''' methods read column 0 as the ID, 1 as PAN, 2 as last name and 3 as first name.
  ''' </summary>
  Private Sub GridInit()        'инициализация грида

    Grid1.TableStyles(0).MappingName = "PATIENT1"

    Grid1.TableStyles(0).GridColumnStyles.Clear()
    ' Width 0 hides the ID column while it still holds the ID that other methods read.
    Grid1.AddTextColumn("ID", "Id", 0)
    ' PAN is wider and right-aligned unless Main.SI.IsPAN2 is set.
    If Main.SI.IsPAN2 Then
      Grid1.AddTextColumn("PAN", "PAN", 40)
    Else
      Grid1.AddTextColumn("PAN", "PAN", 65)
      Grid1.TableStyles(0).GridColumnStyles("PAN").Alignment = HorizontalAlignment.Right
    End If

    Grid1.AddTextColumn("LASTNAME", "Last Name", 65, 1000)
    Grid1.AddTextColumn("FIRSTNAME", "First Name", 60, 1000)
    Grid1.AddTextColumn("DOBDISPLAY", "DOB", 75)
    Grid1.AddTextColumn("PCODE", "Provider", 80)

    Grid1.AddTextColumn("DISPLAYINSURANCE", "Insurance", 110, 1000)
    Grid1.AddTextColumn("DISPLAYSECONDARY", "Secondary", 110, 1000)
    Grid1.AddTextColumn("WCSOURCE", "WC Source", 85)
    Grid1.AddTextColumn("STATUS", "Status", 65)

    ' The Notes column is a NotesActionColumn bound to _NOTESACTION, read-only and between 52 and
    ' 120 px wide.
    Dim dgNotesColumn As NotesActionColumn = New NotesActionColumn(Me)
    Dim dgNotes As DataGridColumnStyle = dgNotesColumn

    With dgNotesColumn
      .MappingName = "_NOTESACTION"
      .HeaderText = "Notes"
      .Width = 52
      .MinWidth = 52
      .MaxWidth = 120
      .ReadOnly = True
    End With

    Grid1.AddColumn(dgNotes)

    Grid1.DataSource = dvPatient1
    Grid1.SelectRow(0)
    ' The saved widths are applied after the columns exist, since they are matched by mapping
    ' name.
    ApplyPatientFinderGridColumnWidths()

  End Sub

  ''' <summary>
  ''' Captures the selected patient ID, builds the filter and runs one of two queries, then rebinds
  ''' the grid and restores selection and focus. A live search calls neither WaitShow nor WaitDelete
  ''' and keeps the caret in TxPAN when it had focus. A non-live call, as from ReLoadData, calls
  ''' both. Returns False without rebinding when the query gives Nothing.
  ''' </summary>
  Private Function LoadData(Optional ByVal IsLiveSearch As Boolean = False) As Boolean

    If Not IsLiveSearch Then Main.WaitShow()

    ' Read before dvPatient1 is replaced, because it comes from the current grid row.
    Dim lnSelectedPatientId As Integer = GetSelectedPatientId()
    Dim lbRestoreTextFocus As Boolean = IsLiveSearch AndAlso TxPAN.Focused

    SetFilter()

    ' The checkbox chooses between two queries that differ only in the ISRETIRE = 0 condition and
    ' the ISINACTIVE column.
    If ChIncludeRetire.Checked Then

      ' DISPLAYINSURANCE shows a Workers' Comp primary insurer first, then a Workers' Comp
      ' independent one, and otherwise the first non-blank name or code in the order primary,
      ' secondary, tertiary, independent. A primary with a blank name and code "ABC" shows "ABC".
      ' The WHERE clause puts Main.SC.GetUserFilterIn() directly after PATIENT2.IDPHYSPROV and
      ' PatsFilter after that. PatsFilter uses the PI, SI, TI and II aliases, so those join
      ' aliases must stay. At most 1000 rows come back.
      dvPatient1 = Main.DM.GetData("select PATIENT1.*, PATIENT1.PAN as PANNUM, PATIENT2.SSN, PATIENT2.ISNOTE, " &
                             "ifnull(PI.CODE,'" & Space(8) & "') AS _PRIMARY, " &
                             "ifnull(SI.CODE,'" & Space(8) & "') AS _SECONDARY, " &
                             "ifnull(TI.CODE,'" & Space(8) & "') AS _TERTIARY, " &
                             "ifnull(II.CODE,'" & Space(8) & "') AS _INDEPENDENT, " &
                             "case " &
                             "when ifnull(PI.IDINSTYPE,0) = " & Main.DM.InsTypePB33.IdWorkersComp.ToString() & " then " &
                             "if(trim(ifnull(PI.NAME,''))<>'', PI.NAME, ifnull(PI.CODE,'')) " &
                             "when ifnull(II.IDINSTYPE,0) = " & Main.DM.InsTypePB33.IdWorkersComp.ToString() & " then " &
                             "if(trim(ifnull(II.NAME,''))<>'', II.NAME, ifnull(II.CODE,'')) " &
                             "when trim(ifnull(PI.NAME,''))<>'' then PI.NAME " &
                             "when trim(ifnull(PI.CODE,''))<>'' then PI.CODE " &
                             "when trim(ifnull(SI.NAME,''))<>'' then SI.NAME " &
                             "when trim(ifnull(SI.CODE,''))<>'' then SI.CODE " &
                             "when trim(ifnull(TI.NAME,''))<>'' then TI.NAME " &
                             "when trim(ifnull(TI.CODE,''))<>'' then TI.CODE " &
                             "when trim(ifnull(II.NAME,''))<>'' then II.NAME " &
                             "else ifnull(II.CODE,'') " &
                             "end as DISPLAYINSURANCE, " &
                             "case " &
                             "when trim(ifnull(SI.NAME,''))<>'' then SI.NAME " &
                             "when trim(ifnull(SI.CODE,''))<>'' then SI.CODE " &
                             "else '' " &
                             "end as DISPLAYSECONDARY, " &
                             "case " &
                             "when ifnull(PI.IDINSTYPE,0) = " & Main.DM.InsTypePB33.IdWorkersComp.ToString() & " then 'WC-Primary' " &
                             "when ifnull(II.IDINSTYPE,0) = " & Main.DM.InsTypePB33.IdWorkersComp.ToString() & " then 'WC-Independent' " &
                             "else '' " &
                             "end as WCSOURCE, " &
                             "ifnull(PINS.IDNO,'') AS PIIDNO, " &
                             "ifnull(PINS.GROUPNO,'') AS PIGROUPNO, " &
                             "ifnull(SINS.IDNO,'') AS SIIDNO, " &
                             "ifnull(SINS.GROUPNO,'') AS SIGROUPNO ," &
                             "ISRETIRE as ISINACTIVE, " &
                             "if(ISRETIRE,'Inactive','Active') as STATUS, " &
                             "PATIENT2.DOB, " &
                             "if(PATIENT2.DOB is null or PATIENT2.DOB='1899-12-30','',DATE_FORMAT(PATIENT2.DOB,'%m/%d/%Y')) AS DOBDISPLAY, " &
                             "ifnull( P.CODE, '') AS PCODE " &
                             "from PATIENT1 " &
                             "JOIN PATIENT2 ON PATIENT1.ID=PATIENT2.ID " &
                             "LEFT JOIN PHYS P ON P.ID = PATIENT2.IDPHYSPROV " &
                             "left join INSURDETAILS PINS on PATIENT1.ID=PINS.IDPATIENT and PINS.INSTYPE='Primary' and PINS.ISACTIVE " &
                             "left join INSURDETAILS SINS on PATIENT1.ID=SINS.IDPATIENT and SINS.INSTYPE='Secondary' and SINS.ISACTIVE " &
                             "left join INSURDETAILS TINS on PATIENT1.ID=TINS.IDPATIENT and TINS.INSTYPE='Tertiary' and TINS.ISACTIVE " &
                             "left join INSURDETAILS IINS on PATIENT1.ID=IINS.IDPATIENT and IINS.INSTYPE='Independent' and IINS.ISACTIVE " &
                             "left join INSUR PI on PINS.IDINSUR=PI.ID " &
                             "left join INSUR SI on SINS.IDINSUR=SI.ID " &
                             "left join INSUR TI on TINS.IDINSUR=TI.ID " &
                             "left join INSUR II on IINS.IDINSUR=II.ID " &
                             "where PATIENT2.IDPHYSPROV" & Main.SC.GetUserFilterIn() & PatsFilter &
                             " order by PATIENT1.LASTNAME, FIRSTNAME, MIDDLENAME limit 1000 ")
    Else

      ' The same query as above plus ISRETIRE = 0, so only active patients come back.
      dvPatient1 = Main.DM.GetData("select PATIENT1.*, PATIENT1.PAN as PANNUM, PATIENT2.SSN, PATIENT2.ISNOTE, " &
                             "ifnull(PI.CODE,'" & Space(8) & "') AS _PRIMARY, " &
                             "ifnull(SI.CODE,'" & Space(8) & "') AS _SECONDARY, " &
                             "ifnull(TI.CODE,'" & Space(8) & "') AS _TERTIARY, " &
                             "ifnull(II.CODE,'" & Space(8) & "') AS _INDEPENDENT, " &
                             "case " &
                             "when ifnull(PI.IDINSTYPE,0) = " & Main.DM.InsTypePB33.IdWorkersComp.ToString() & " then " &
                             "if(trim(ifnull(PI.NAME,''))<>'', PI.NAME, ifnull(PI.CODE,'')) " &
                             "when ifnull(II.IDINSTYPE,0) = " & Main.DM.InsTypePB33.IdWorkersComp.ToString() & " then " &
                             "if(trim(ifnull(II.NAME,''))<>'', II.NAME, ifnull(II.CODE,'')) " &
                             "when trim(ifnull(PI.NAME,''))<>'' then PI.NAME " &
                             "when trim(ifnull(PI.CODE,''))<>'' then PI.CODE " &
                             "when trim(ifnull(SI.NAME,''))<>'' then SI.NAME " &
                             "when trim(ifnull(SI.CODE,''))<>'' then SI.CODE " &
                             "when trim(ifnull(TI.NAME,''))<>'' then TI.NAME " &
                             "when trim(ifnull(TI.CODE,''))<>'' then TI.CODE " &
                             "when trim(ifnull(II.NAME,''))<>'' then II.NAME " &
                             "else ifnull(II.CODE,'') " &
                             "end as DISPLAYINSURANCE, " &
                             "case " &
                             "when trim(ifnull(SI.NAME,''))<>'' then SI.NAME " &
                             "when trim(ifnull(SI.CODE,''))<>'' then SI.CODE " &
                             "else '' " &
                             "end as DISPLAYSECONDARY, " &
                             "case " &
                             "when ifnull(PI.IDINSTYPE,0) = " & Main.DM.InsTypePB33.IdWorkersComp.ToString() & " then 'WC-Primary' " &
                             "when ifnull(II.IDINSTYPE,0) = " & Main.DM.InsTypePB33.IdWorkersComp.ToString() & " then 'WC-Independent' " &
                             "else '' " &
                             "end as WCSOURCE, " &
                             "ifnull(PINS.IDNO,'') AS PIIDNO, " &
                             "ifnull(PINS.GROUPNO,'') AS PIGROUPNO, " &
                             "ifnull(SINS.IDNO,'') AS SIIDNO, " &
                             "ifnull(SINS.GROUPNO,'') AS SIGROUPNO , " &
                             "PATIENT2.DOB, " &
                             "if(PATIENT2.DOB is null or PATIENT2.DOB='1899-12-30','',DATE_FORMAT(PATIENT2.DOB,'%m/%d/%Y')) AS DOBDISPLAY, " &
                             "if(ISRETIRE,'Inactive','Active') as STATUS, " &
                             "ifnull( P.CODE, '') as PCODE " &
                             "from PATIENT1 " &
                             "JOIN PATIENT2 ON PATIENT1.ID=PATIENT2.ID " &
                             "LEFT JOIN PHYS P ON P.ID = PATIENT2.IDPHYSPROV " &
                             "left join INSURDETAILS PINS on PATIENT1.ID=PINS.IDPATIENT and PINS.INSTYPE='Primary' and PINS.ISACTIVE " &
                             "left join INSURDETAILS SINS on PATIENT1.ID=SINS.IDPATIENT and SINS.INSTYPE='Secondary' and SINS.ISACTIVE " &
                             "left join INSURDETAILS TINS on PATIENT1.ID=TINS.IDPATIENT and TINS.INSTYPE='Tertiary' and TINS.ISACTIVE " &
                             "left join INSURDETAILS IINS on PATIENT1.ID=IINS.IDPATIENT and IINS.INSTYPE='Independent' and IINS.ISACTIVE " &
                             "left join INSUR PI on PINS.IDINSUR=PI.ID " &
                             "left join INSUR SI on SINS.IDINSUR=SI.ID " &
                             "left join INSUR TI on TINS.IDINSUR=TI.ID " &
                             "left join INSUR II on IINS.IDINSUR=II.ID " &
                             "where ISRETIRE = 0 and " &
                             " PATIENT2.IDPHYSPROV" & Main.SC.GetUserFilterIn() & PatsFilter &
                             " order by PATIENT1.LASTNAME, FIRSTNAME, MIDDLENAME limit 1000")


    End If

    ' When the query gives Nothing, the grid keeps its previous data source.
    If dvPatient1 Is Nothing Then

      If Not IsLiveSearch Then Main.WaitDelete()
      Return False
    End If

    ' Naming the table PATIENT1 lets the grid's table style, mapped to that name, apply to the new
    ' view.
    dvPatient1.Table.TableName = "PATIENT1"
    ' _NOTESACTION is filled before binding, so the Notes column has values on its first paint.
    SyncNotesActionColumn()
    ' The grid follows this sort on LASTNAME, and the row-index helpers read dvPatient1 in the
    ' same order.
    dvPatient1.Sort = "[LASTNAME]"
    Grid1.SuspendLayout()
    Grid1.DataSource = dvPatient1
    ' Selection is restored after binding and before focus moves.
    RestoreGridSelection(lnSelectedPatientId)

    ' During live typing the caret goes back to the end of the search text so typing can continue;
    ' otherwise the grid takes focus.
    If lbRestoreTextFocus Then
      TxPAN.Focus()
      TxPAN.SelectionStart = TxPAN.Text.Length
      TxPAN.SelectionLength = 0
    Else
      Grid1.Focus()
    End If

    Grid1.ResumeLayout()
    If Not IsLiveSearch Then Main.WaitDelete()

    Return True

  End Function 'LoadData

  ''' <summary>
  ''' Builds the AND fragments that LoadData appends: a text match, a provider match and an optional
  ''' Workers' Comp match.
  ''' </summary>
  Private Sub SetFilter()

    PatsFilter = ""

    If Not IsSearchPlaceholderActive AndAlso TxPAN.Text.Trim <> "" Then
      ' The text is upper-cased and escaped for a MySQL string literal, with backslashes doubled
      ' and then single quotes doubled. It is matched as a substring of the last name, first name,
      ' PAN and each insurer's code and name, or through a date-of-birth match.
      Dim sSearchValue As String = TxPAN.Text.Trim().ToUpper().Replace("\", "\\").Replace("'", "''")
      Dim sDateSearch As String = GetDigitsOnlySearchText(TxPAN.Text)
      ' Built from the digits alone, so "03/15/1980" and "03151980" search for the same birth
      ' date, while the same text can still match names through the OR.
      Dim sDateCondition As String = GetDobSearchCondition(sDateSearch)

      PatsFilter &= String.Format(" AND (trim(upper(patient1.lastname)) like '%{0}%' OR trim(upper(patient1.firstname)) like '%{0}%' OR trim(upper(patient1.pan)) like '%{0}%' OR trim(upper(ifnull(PI.CODE,''))) like '%{0}%' OR trim(upper(ifnull(PI.NAME,''))) like '%{0}%' OR trim(upper(ifnull(SI.CODE,''))) like '%{0}%' OR trim(upper(ifnull(SI.NAME,''))) like '%{0}%' OR trim(upper(ifnull(TI.CODE,''))) like '%{0}%' OR trim(upper(ifnull(TI.NAME,''))) like '%{0}%' OR trim(upper(ifnull(II.CODE,''))) like '%{0}%' OR trim(upper(ifnull(II.NAME,''))) like '%{0}%' OR {1}) ", sSearchValue, sDateCondition)
    End If

    ' Index 0 adds a comparison that every provider ID above -999999 passes, so only the user's
    ' provider condition limits the results. Any other selection restricts results to that
    ' provider's ID.
    If CmProvider.SelectedIndex = 0 Then
      PatsFilter &= " AND PATIENT2.IDPHYSPROV>-999999 "
    Else
      PatsFilter &= String.Format(" AND patient2.IDPHYSPROV = {0} ", CmProvider.Value)
    End If

    ' Checked for Nothing because the checkbox is created in code. The condition mirrors the
    ' query's WCSOURCE and keeps patients whose primary or independent insurer has the Workers'
    ' Comp type.
    If ChWorkersCompOnly IsNot Nothing AndAlso ChWorkersCompOnly.Checked Then
      PatsFilter &= String.Format(" AND (IFNULL(PI.IDINSTYPE,0) = {0} OR IFNULL(II.IDINSTYPE,0) = {0}) ", Main.DM.InsTypePB33.IdWorkersComp)
    End If

  End Sub

  ''' <summary>
  ''' Keeps only the digit characters, in order: "3/15/80" gives "31580".
  ''' </summary>
  Private Function GetDigitsOnlySearchText(ByVal searchText As String) As String
    Dim digitsText As String = ""

    For Each c As Char In searchText
      If Char.IsDigit(c) Then digitsText &= c
    Next

    Return digitsText.Replace("'", "''")
  End Function

  ''' <summary>
  ''' Picks DATE_FORMAT patterns by digit count; %m and %d are zero-padded, while %c and %e are not.
  ''' "315" (3 digits) matches March 15 by %c%e, "0315" (4) by %m%d, "31580" (5) by %c%e%y and
  ''' "03151980" (8) by %m%d%Y. Counts outside 3 to 8 give FALSE, so only the text terms can match.
  ''' </summary>
  Private Function GetDobSearchCondition(ByVal sDateSearch As String) As String
    Select Case sDateSearch.Length
      Case 3
        Return String.Format("DATE_FORMAT(PATIENT2.DOB,'%c%e') = '{0}'", sDateSearch)
      Case 4
        Return String.Format("(DATE_FORMAT(PATIENT2.DOB,'%m%d') = '{0}' OR DATE_FORMAT(PATIENT2.DOB,'%c%e') = '{0}')", sDateSearch)
      Case 5
        Return String.Format("DATE_FORMAT(PATIENT2.DOB,'%c%e%y') = '{0}'", sDateSearch)
      Case 6
        Return String.Format("(DATE_FORMAT(PATIENT2.DOB,'%m%d%y') = '{0}' OR DATE_FORMAT(PATIENT2.DOB,'%c%e%y') = '{0}')", sDateSearch)
      Case 7
        Return String.Format("DATE_FORMAT(PATIENT2.DOB,'%c%e%Y') = '{0}'", sDateSearch)
      Case 8
        Return String.Format("(DATE_FORMAT(PATIENT2.DOB,'%m%d%Y') = '{0}' OR DATE_FORMAT(PATIENT2.DOB,'%c%e%Y') = '{0}')", sDateSearch)
      Case Else
        Return "FALSE"
    End Select
  End Function

  Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles Grid1.DoubleClick
    ' A double-click with no current row does nothing.
    If Grid1.CurrentRowIndex = -1 Then Exit Sub

    Me.Cursor = Cursors.WaitCursor
    EditItem()
    Me.Cursor = Cursors.Default
  End Sub

  Private Sub Grid1_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Grid1.MouseMove
    ' Shows the notes preview only over a Notes cell, found by its mapping name, in a row that has
    ' notes. The tooltip text is fetched only when the row changes, and moving off such a cell
    ' clears both the tooltip text and the underline.
    Dim hti As DataGrid.HitTestInfo = Grid1.HitTest(e.X, e.Y)

    If hti.Type = DataGrid.HitTestType.Cell AndAlso hti.Row >= 0 AndAlso hti.Column >= 0 AndAlso Grid1.TableStyles.Count > 0 AndAlso hti.Column < Grid1.TableStyles(0).GridColumnStyles.Count AndAlso Grid1.TableStyles(0).GridColumnStyles(hti.Column).MappingName = "_NOTESACTION" AndAlso HasNotesAtGridRow(hti.Row) Then
      If LastNotesToolTipRow <> hti.Row Then
        NotesToolTip.SetToolTip(Grid1, GetNotesPreviewText(hti.Row))
        LastNotesToolTipRow = hti.Row
      End If

      SetHoveredNotesActionRow(hti.Row)
      Grid1.Cursor = Cursors.Hand
    Else
      ' Cleared only when set, which avoids a SetToolTip call on every move elsewhere in the grid.
      If Not LastNotesToolTipRow = -1 Then
        NotesToolTip.SetToolTip(Grid1, "")
        LastNotesToolTipRow = -1
      End If

      SetHoveredNotesActionRow(-1)
      Grid1.Cursor = Cursors.Default
    End If
  End Sub

  Private Sub Grid1_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles Grid1.MouseLeave
    ' Also clears when the mouse leaves the grid, since MouseMove no longer fires then.
    If Not LastNotesToolTipRow = -1 Then
      NotesToolTip.SetToolTip(Grid1, "")
      LastNotesToolTipRow = -1
    End If

    SetHoveredNotesActionRow(-1)
    Grid1.Cursor = Cursors.Default
  End Sub

  Private Sub Grid1_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Grid1.MouseUp
    ' Uses the same hit test as MouseMove. The row is selected first because
    ' OpenNotesTabForCurrentPatient reads the current row.
    Dim hti As DataGrid.HitTestInfo = Grid1.HitTest(e.X, e.Y)

    If hti.Type = DataGrid.HitTestType.Cell AndAlso hti.Row >= 0 AndAlso hti.Column >= 0 AndAlso Grid1.TableStyles.Count <> 0 AndAlso hti.Column < Grid1.TableStyles(0).GridColumnStyles.Count AndAlso Grid1.TableStyles(0).GridColumnStyles(hti.Column).MappingName = "_NOTESACTION" AndAlso HasNotesAtGridRow(hti.Row) Then
      Grid1.SelectRow(hti.Row)
      Me.Cursor = Cursors.WaitCursor
      OpenNotesTabForCurrentPatient()
      Me.Cursor = Cursors.Default
    End If
  End Sub

  '**********************************************************************

  Public Overrides Sub ReLoadData()

    ' Reloads the data and rebuilds the columns. It looks for Main.IdAddedPatient in the current
    ' view to choose the row to select, and rowSel stays 0 when no row matches. The data loads in
    ' non-live mode, and GridInit then rebinds the columns.
    Dim rowSel As Integer

    If dvPatient1 Is Nothing Then
      rowSel = 0
    Else

      With dvPatient1.Sort

        Dim x As Integer
        For x = 0 To dvPatient1.Count - 1
          If CInt(dvPatient1(x).Item("ID")) = Main.IdAddedPatient Then
            rowSel = x
            Exit For
          End If
        Next

      End With

    End If

    Grid1.DataSource = Nothing
    LoadData()

    ' Unbound again: Mono paints nothing when GridInit binds the view LoadData bound.
    Grid1.DataSource = Nothing
    Grid1.Clear()
    GridInit()
    Grid1.SelectRow(rowSel)

    Grid1.Refresh()

    ' The saved widths are reapplied after ResizeColumns, so the user's widths take precedence.
    Grid1.ResizeColumns()
    ApplyPatientFinderGridColumnWidths()

  End Sub

  '**********************************************************************
  Public Sub DeleteItem()       'удаление позиции

    ' Refuses deletion while CLAIMS, PAYNADJ, TRANSACT or PRIORAUT still reference the patient's
    ' ID. After RecordLock and confirmation, it deletes the patient and its INSURDETAILS rows.
    ' Answering No releases the lock.
    Dim nKey As Integer = 0
    Dim sKey As String

    Dim nId As Integer

    ' nKey holds a numeric PAN from column 1 when Main.SI.IsPAN2 is not set, and stays 0
    ' otherwise.
    If Not Main.SI.IsPAN2 And IsNumeric(Grid1(Grid1.CurrentRowIndex, 1)) Then nKey = CInt(Grid1(Grid1.CurrentRowIndex, 1))

    ' The confirmation label joins columns 1, 3 and 2: PAN, first name, last name.
    sKey = Main.ItemsToOneString(Grid1(Grid1.CurrentRowIndex, 1), Grid1(Grid1.CurrentRowIndex, 3), Grid1(Grid1.CurrentRowIndex, 2)).Trim

    nId = CInt(Grid1(Grid1.CurrentRowIndex, 0))

    If nId > 0 Then
      If Main.DM.IsIdInUse(nId, "CLAIMS", "IDPATIENT") Or Main.DM.IsIdInUse(nId, "PAYNADJ", "IDPATIENT") Or Main.DM.IsIdInUse(nId, "TRANSACT", "IDPATIENT") Or Main.DM.IsIdInUse(nId, "PRIORAUT", "IDPATIENT") Then
        MsgBox("Cannot delete " & sKey & " , data in use.", Main.CStl(16 + 32), "Delete Patient")
        Exit Sub
      End If


      If Main.DM.RecordLock(nId, 1) Then
        If MsgBox("Delete Patient " & sKey.Trim & " ?", Main.CStl(292), "Delete Patient") = Main.C_MB_YES Then
          Main.WaitShow()
          Main.DM.Patient.DeleteRowById(nId)
          Main.DM.Execute("DELETE FROM INSURDETAILS WHERE IDPATIENT=" & nId.ToString)

          Main.RF.RefreshData(Main.RF.C_Patients, -1)
          ' When P_KEY in the first PAN_KEY row is one past the deleted PAN, it is stepped back by
          ' one: deleting PAN 1500 while P_KEY is 1501 sets P_KEY to 1500.
          If Not Main.SI.IsPAN2 AndAlso IsNumeric(nKey) AndAlso CInt(Main.DM.GetFirstRow("PAN_KEY order by ID")("P_KEY")) = nKey + 1 Then
            Try
              Main.DM.Execute("update PAN_KEY set P_KEY=" & nKey.ToString)
            Catch ex As Exception
              MsgBox("Error, update PAN_KEY value", Main.CStl(MsgBoxStyle.Exclamation), "Add New Patient")
            End Try
          End If

          Main.WaitDelete()
        Else
          Main.DM.RecordUnLock(nId, 1)
        End If
      End If
    End If
    Grid1.Focus()
  End Sub
  '**********************************************************************

  Private Sub BtClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtClose.Click
    Me.Close()
  End Sub
  '**********************************************************************
  Private Sub BtAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtAdd.Click
    Me.Cursor = Cursors.WaitCursor
    AddItem()
    Me.Cursor = Cursors.Default
  End Sub
  Private Sub BtEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtEdit.Click
    ' Edit and Delete do nothing when there is no current row.
    If Not Grid1.CurrentRowIndex = -1 Then
      Me.Cursor = Cursors.WaitCursor
      EditItem()
      Me.Cursor = Cursors.Default
    End If
  End Sub
  '**********************************************************************
  Private Sub BtDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtDelete.Click
    If Not Grid1.CurrentRowIndex = -1 Then
      Me.Cursor = Cursors.WaitCursor
      DeleteItem()
      Me.Cursor = Cursors.Default
    End If
  End Sub


End Class
