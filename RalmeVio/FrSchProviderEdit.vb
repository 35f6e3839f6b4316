Imports System.Drawing

Partial Public Class FrSchProviderEdit : Inherits RalmeVio.bsFormRf
#Region "Variables"
    ''' <summary>
    ''' The field has the same name as its type, yet SchProvDay.Cell, as in the Cell field
    ''' below, still names the nested type.
    ''' </summary>
    Public SchProvDay As SchProvDay
    Public SelIndex As Integer
    ''' <summary>
    ''' Because the field is WithEvents, assigning a new calendar moves its Handles bindings to
    ''' the new instance and drops them from the old one.
    ''' </summary>
    Public WithEvents oCalendar As MonthCalendar
    Public CalendarExpanded As Boolean = False
    Private Mode As Integer
    Private Cell As SchProvDay.Cell
    Private IdPatient As Integer
    Private HasBeenShown As Boolean = False
    Private MonthCur As Integer = 0

    ' Professional header panel
    Private PnHeader As Panel
    Private PnHeaderIcon As Panel
    Private LbHeaderIconTop As Label
    Private LbHeaderIconDay As Label
    Private LbHeaderTitle As Label
    Private LbHeaderSubTitle As Label
    Private WithEvents BtHeaderClose As Button

    ' Footer bar
    Private PnFooterBar As Panel
    Private LbPatientType As Label
    Private LbVisitDetails As Label
    Private LbSearchPrompt As Label

    ' Date card (2026)
    Private PnDateCard As Panel

    ' Action rail
    Private PnActionRail As Panel
    Private LbActionRailHeader As Label

    ' Patient summary strip (replaces identity bar + summary card)
    Private PnPatientStrip As Panel
    Private LbPatientStripName As Label
    Private LbPatientStripDetails As Label

#End Region

    Friend WithEvents BsTabControl1 As bsTabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents TxDetails As bsRichTextBox
    Dim dDate As DateTime
    Dim AppointmentDate As Date
    Friend WithEvents BtToDoList As bsBtToDoList
    Friend WithEvents LbPatNotes As BsLabel
    Friend WithEvents BsGroupBox2 As BsGroupBox
    Friend WithEvents BsLabel1 As BsLabel
    Friend WithEvents BsGroupBox1 As BsGroupBox
    Friend WithEvents TxDOB As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents LbDOB As BsLabel
    Friend WithEvents BsLabel15 As BsLabel
    Friend WithEvents TxDeductible As bsTextbox
    Friend WithEvents BtCopayCollect As bsBtCopy
    Friend WithEvents BtAddNewPatient As bsBtAdd
    Private FDateCalender As String
    Private _btCms1500 As Button
    Private _btWorkersComp As Button
    Private _btUb04 As Button
    Private _pnRailDivider As Panel
    Private _lbActionsHeader As Label

    ' ── Deferred financial summary ────────────────────────────
    ' Tracks the patient ID whose financial data needs to load.
    ' Timer waits for checkbox state to settle before calling DB.
    Private _deferredFinancialPatientId As Integer = Main.C_ID_EMPTY
    Private _isFinancialSummaryDeferred As Boolean = False
    ''' <summary>
    ''' Also WithEvents, so replacing the timer instance moves its Handles bindings to the new
    ''' timer.
    ''' </summary>
    Private WithEvents _financialSummaryTimer As Timer

    ' Patient summary strip (replaces old identity bar + PnSummaryCard)
    Private PnIdentityBar As Panel
    Private PnAvatarCircle As Panel
    Private LbAvatarInitials As Label
    Private LbPatNameHeader As Label
    Private LbPatSubHeader As Label
    Private PnSeeNotesBadge As Panel
    Private LbSeeNotesBadge As Label
    Private PnBalanceBadge As Panel
    Private LbBalanceBadge As Label
    Private BtChangePatientBar As Button

    ' Patient Summary Section (2026 redesign — financial data)
    Private _pnPatSum As Panel
    Private _lbSumLine1 As Label
    Private _lbSumLine2 As Label
    Private _pnSumDivLine As Panel
    Private _lbSumLine3L As Label
    Private _lbSumLine3R As Label
    Private _lbSumAuth As Label
    Private _lbSumBalance As Label
    Private _lastSumPatId As Integer = -1

    ' Segmented patient type control (New / Existing)
    Private PnPatientTypeBar As Panel
    Private BtSegExisting As Button
    Private BtSegNew As Button
    ' Visit type card (3-button card + left accent strip)
    Private PnDateCardNew As Panel
    Private LbDateDisplay As Label
    ' Visit-type row: 4 button-style choosers (styled like GtSch)
    Private PnVisitTypeRow As Panel
    Private BtTypeOffice As Button
    Private BtTypeFollowUp As Button
    Private BtTypeNewAppt As Button
    Private BtTypeProcedure As Button

    Private LbTelehealthVisitType As Label
    Private CmTelehealthVisitType As ComboBox

    Private LbMeetingLink As Label
    Private TxMeetingLink As TextBox
    Private WithEvents BtOpenMeetingLink As Button

    ' Color swatch picker
    Private PnColorSwatches As Panel            ' wrapper panel for all swatches
    ''' <summary>
    ''' Field initializers run right after MyBase.New and before the rest of either constructor,
    ''' so this list already exists when FormNew runs.
    ''' </summary>
    Private _swatchButtons As New List(Of Button)
    Private _selectedSwatchIndex As Integer = 0
    Private _selectedSwatchColorId As Integer = 0
    Private _colorSwatchToolTip As ToolTip
    Private _patientHasDbNotes As Boolean = False    ' true when DB notes exist for this visit (triggers badge update on save)

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' This overload leaves Mode and SelIndex at 0 and Cell and SchProvDay as Nothing, so code
    ''' that relies on them needs the other constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Agregado por el diseñador de Windows Forms
        Call _New()

    End Sub

    Public Sub New(ByVal nMode As Integer, ByVal oCell As SchProvDay.Cell, ByVal lSchProvDay As SchProvDay, ByVal nIndex As Integer)
        MyBase.New()

        ' Mode, Cell, SchProvDay and SelIndex are assigned before _New, so InitializeComponent
        ' and FormNew run with them in place; calling _New first would run that setup with
        ' Cell still Nothing.
        Mode = nMode

        Cell = oCell
        ' Cell must not be Nothing: ProvName is read here, so a Nothing cell throws before the
        ' form is built.
        Text = "Edit " & Cell.ProvName & " schedule"
        SchProvDay = lSchProvDay
        SelIndex = nIndex
        ' Both are set to the cell's day before _New runs, so whatever FormNew reads from them
        ' is already this cell's day.
        Main.SH.FirstDate = Cell.DayDate
        Main.SH.AppointmentDate = Cell.DayDate

        Call _New()
    End Sub

    ''' <summary>
    ''' Shared by both constructors. InitializeComponent creates the designer controls, so
    ''' FormNew has to come after it.
    ''' </summary>
    Private Sub _New()
        'Llamada necesaria para el diseñador.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()
        FormNew()

    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'Se puede modificar usando el Diseñador de Windows Forms.
    'No lo modifique con el editor de código.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container is released only when disposing is True, so the finalizer
        ' path skips it, while MyBase.Dispose runs on both paths.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents BtPrevDay As BtZentevel
    Friend WithEvents BtNextDay As BtZentevel
    Friend WithEvents BtNotes As bsBtTbNotes
    Friend WithEvents CmColor As spCmbColor
    Friend WithEvents Label2 As System.Windows.Forms.Label
#End Region

    Private Const COLOR_SWATCHES_PER_ROW As Integer = 8
    Private Const COLOR_SWATCH_GAP As Integer = 4
End Class
