' Constructors for a patient edit form: each sets its fields first, then calls
' InitializeComponent, ConfigureToolbarButtons and FormNew in that order. The two parameterised
' constructors also set Main.DM.IsActiveDiagnosisOnly to True, which is shared state outside this
' form. The rest of the file declares form-level state that starts at defaults.
Imports MySql.Data.Types
Imports MySql.Data.MySqlClient
Imports System.Security.Cryptography
Imports System.Runtime.Serialization.Formatters.Binary

Imports Ionic.Zip
Imports System.Web


Imports System.Data.DataTable
Imports RalmeVio.Claim
Imports RalmeVio.Claim.Entry
Imports RalmeVio.Reporting
Imports System.Drawing.Printing

Partial Public Class FrPatientEdit
    Inherits bsFormRf

    Public Sub New()
        InitializeComponent()
        ConfigureToolbarButtons()
        FormNew()
    End Sub

    ''' <summary>
    ''' IdPatient and FormMode are assigned before InitializeComponent, so they already hold the
    ''' caller's values when ConfigureToolbarButtons and FormNew run.
    ''' </summary>
    Public Sub New(ByVal nFormMode As Integer, ByVal nIdPatient As Integer)

        IdPatient = nIdPatient
        FormMode = nFormMode

        Main.DM.IsActiveDiagnosisOnly = True

        InitializeComponent()
        ConfigureToolbarButtons()
        FormNew()
    End Sub

    ''' <summary>
    ''' Copy variant: IdOriginalPatient keeps the source patient's id, and IsInsuranceChanged starts
    ''' True instead of False.
    ''' </summary>
    Public Sub New(ByVal nFormMode As Integer, ByVal nIdPatient As Integer, ByVal IsCopy As Boolean)

        IdPatient = nIdPatient
        IdOriginalPatient = nIdPatient
        FormMode = nFormMode

        Main.DM.IsActiveDiagnosisOnly = True

        lCopy = IsCopy
        Me.IsInsuranceChanged = True

        InitializeComponent()
        ConfigureToolbarButtons()
        FormNew()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False, components is left alone and only the base class cleans up.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Dim IsDataChanged2 As Boolean = False
    Dim arDeletedIdInsurDetails As New ArrayList
    Dim lNewPan As Boolean = False
    Dim IsLoadedTabSummary As Boolean = False
    Dim ToolTip As New ToolTip

    ''' <summary>
    ''' Each of these four dates starts at the OLE Automation zero date.
    ''' </summary>
    Dim RecallDate As DateTime = #12/30/1899#    'Recall Date
    Dim LocDate As DateTime = #12/30/1899#       'Location Date
    Dim LastSeen As DateTime = #12/30/1899#      'Last Seen
    Dim CurIllness As DateTime = #12/30/1899#    'Current Illness Date


    Dim IsInsTableChanged As Boolean = False
    Dim IsPatSave As Boolean = False
    Dim IsInsuranceChanged As Boolean = False

    Dim WorkspaceSummaryPanels As New List(Of Panel)
    Dim WorkspaceSummaryValueLabels As New List(Of Label)
    Dim WorkspaceNavButtons As New List(Of Button)
    Dim WorkspaceWorkflowButtons As New List(Of Button)
    Dim WorkspaceBottomToolButtons As New List(Of Button)
    Dim WorkspaceBottomActionButtons As New List(Of Button)
    Dim IsWorkspaceShellConfigured As Boolean = False
    Dim IsDemographicWorkspaceConfigured As Boolean = False
    Dim IsFilesWorkspaceConfigured As Boolean = False
    Dim IsInsuranceWorkspaceConfigured As Boolean = False
    Dim IsDefaultsWorkspaceConfigured As Boolean = False
    Dim sErrorMessage As String = ""

End Class
