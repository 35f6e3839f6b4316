' Lets the user pick a printer and paper size, choose one of three report types, and add, edit or
' delete saved settings sets for that report type; on close it stores the printer choice.
' Construction fills the printer, report and saved-settings lists, sets button states, and then
' puts a single "Default" entry in the paper list. The printer's real paper sizes are read only
' when the paper dropdown opens, and PaperLoaded records whether that has happened. The selected
' report type decides which editor form opens and which calibration page prints.
Imports System.Data.SqlClient
Imports System.Drawing.Printing

Public Class FrReportsSetup : Inherits bsFormRf
  Private rw As DataRowView
  ''' <summary>
  ''' When False, the next check change of ChDefPrinter does not restore the stored printer name.
  ''' CmPrinter_SelectedIndexChanged clears it before unchecking the box, and
  ''' ChDefPrinter_CheckedChanged always sets it back to True.
  ''' </summary>
  Private PrinterGetDef As Boolean = True
  ''' <summary>
  ''' True once LoadCmPaper has filled CmPaper with the printer's paper sizes.
  ''' </summary>
  Private PaperLoaded As Boolean = False

Public Sub New()
  ' This call is required by the designer.
  InitializeComponent()
  FormNew()
End Sub
Private Sub FormNew() 
   Cursor = Cursors.WaitCursor
   Me.Text = "Reports Setup" 
   LoadCmPrinter()
   LoadCmReport()
   LoadCmSavedSettings()
   SetControls
   ' IsLoaded must be set only after the lists are filled, because LoadCmPaper returns early until
   ' it is True.
   IsLoaded = True
   LoadCmPaperDefault
  Main.WaitDelete()
End Sub
Private Sub Form_Shown(sender As Object, e As EventArgs) Handles Me.Shown
   Cursor = Cursors.Default
   CmPrinter.Focus()
End Sub
''' <summary>
''' Edit and Delete need SelectedRow above 1. LoadCmSavedSettings puts the "Default" entry first and
''' selects row 1 after every reload, so that entry can never be edited or deleted. Only the billing
''' forms get a calibration page, and unknown report types disable the whole saved-settings area.
''' </summary>
Private Sub SetControls()
  Select Case CmReport.TextId
    Case "1500FORM"
     If CmSavedSettings.SelectedRow > 1 
       BtSmDelete.Enabled = True
       BtSmEdit.Enabled = True
     Else
       BtSmDelete.Enabled = False
       BtSmEdit.Enabled=False
     End If
     BtSmAdd.Enabled = True
     CmSavedSettings.Enable()
     BtPrintCalPage.Enabled= True

    Case "UB04"
     If CmSavedSettings.SelectedRow > 1 
       BtSmDelete.Enabled = True
       BtSmEdit.Enabled = True
     Else
       BtSmDelete.Enabled = False
       BtSmEdit.Enabled=False
     End If
     BtSmAdd.Enabled = True
     CmSavedSettings.Enable()
     BtPrintCalPage.Enabled= True


    Case "STATEMENTS"
     If CmSavedSettings.SelectedRow > 1 
       BtSmDelete.Enabled = True
       BtSmEdit.Enabled = True
     Else
       BtSmDelete.Enabled = False
       BtSmEdit.Enabled=False
     End If
     BtSmAdd.Enabled = True
     CmSavedSettings.Enable()
     BtPrintCalPage.Enabled= False

     Case Else
       BtSmAdd.Enabled = False
       BtSmDelete.Enabled = False
       BtSmEdit.Enabled = False
       CmSavedSettings.Disable()
       BtPrintCalPage.Enabled = False
      End Select
End Sub
Private Sub BtClose_Click(sender As Object, e As EventArgs) Handles BtClose.Click
   Dim FileIni1 As FileIni = New FileIni
   ' If the dropdown was never opened, index 0 only points at the "Default" placeholder, so the
   ' stored page is kept. For example, stored page 3 and an unopened dropdown give WPage 3.
   Dim WPage As Integer = CmPaper.SelectedIndex
   If Not PaperLoaded Then WPage = Main.SI.DefPrinterPage
   If ChDefPrinter.Checked 
     FileIni1.LoadINI(Main.IniFilePath & Main.IniFile)
     FileIni1.SetValue("DEFPRINT", Me.CmPrinter.Text)
     FileIni1.SetValue("PAGPRINT", WPage.ToString)
     FileIni1.SaveINI(Main.IniFilePath & Main.IniFile)
     ApplicationDm.setPrinterName(CmPrinter.Text)
     ApplicationDm.setPrinterPage(WPage.ToString)
   Else
     FileIni1.LoadINI(Main.IniFilePath & Main.IniFile)
     FileIni1.SetValue("DEFPRINT", "")
     FileIni1.SetValue("PAGPRINT", "")
     FileIni1.SaveINI(Main.IniFilePath & Main.IniFile)
     ApplicationDm.setPrinterName("")
     ApplicationDm.setPrinterPage("")
   End If
   ' Main.SI changes only when a printer name and a paper entry exist, but SaveData runs either
   ' way.
   If CmPrinter.Text.Trim.Length>0 And CmPaper.SelectedIndex>-1
     Main.SI.DefPrinterName = CmPrinter.Text
     Main.SI.DefPrinterPage = WPage
   End If

   Main.SI.SaveData()
   Me.Close()
End Sub
Private Sub CmReport_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmReport.SelectedIndexChanged
  LoadCmSavedSettings()
  SetControls()
End Sub
Private Sub CmSavedSettings_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmSavedSettings.SelectedIndexChanged
   SetControls 
End Sub
Private Sub BtRepAdd_Click(sender As Object, e As EventArgs) Handles BtSmAdd.Click
  ' Id 0 makes the editor create a new record. A CurID above 0 afterwards means a record was
  ' saved, so the list is reloaded and the new row selected. UB04 shares the 1500 editor, and
  ' WName tells the two apart.
  Dim WId As Integer = 0
  Dim WName As String = CmReport.TextId
   Select Case CmReport.TextId
     Case "1500FORM"
        Dim Frm As FrReportSetupEdit1500Form = New FrReportSetupEdit1500Form(WId,WName) 
        Frm.ShowDialog()
        WId=Frm.CurID
        Frm.Dispose()
      Case "UB04"
        Dim Frm As FrReportSetupEdit1500Form = New FrReportSetupEdit1500Form(WId,WName) 
        Frm.ShowDialog()
        WId=Frm.CurID
        Frm.Dispose()

     Case "STATEMENTS"
        Dim Frm As FrRepSetEditStatements = New FrRepSetEditStatements(WId,WName) 
        Frm.ShowDialog()
        WId = Frm.CurID
        Frm.Dispose()
  End Select
  If WId>0
    LoadCmSavedSettings
    CmSavedSettings.SelectRowById(WId)
  End If
End Sub
Private Sub BtRepDel_Click(sender As Object, e As EventArgs) Handles BtSmDelete.Click
   Dim wName As String = CmSavedSettings.Text.Trim 
   Dim WId As Integer = CmSavedSettings.Value
   ' The "Default" entry carries id -1, so this guard stops it from being deleted.
   If  WId> 0 
       If  MsgBox("Delete Report: " & wName & " ?", Main.CStl(292), "Delete Settings") = Main.C_MB_YES
            Main.DM.RepSet.DeleteRowById(wId)
            LoadCmSavedSettings
            CmSavedSettings.SelectRow(1)
       End If
   End If
End Sub
Private Sub BtRepEdit_Click(sender As Object, e As EventArgs) Handles BtSmEdit.Click
  ' The current saved set's id is passed so the editor opens that record. The reload afterwards
  ' picks up a renamed entry, which may move because the list is sorted by NAME.
  Dim WId As Integer = CmSavedSettings.Value
   Dim WName As String = CmReport.TextId
   Select Case CmReport.TextId
     Case "1500FORM"
        Dim Frm As FrReportSetupEdit1500Form = New FrReportSetupEdit1500Form(WId,WName) 
        Frm.ShowDialog()
        WId=Frm.CurID
        Frm.Dispose()

     Case "UB04"
        Dim Frm As FrReportSetupEdit1500Form = New FrReportSetupEdit1500Form(WId,WName) 
        Frm.ShowDialog()
        WId=Frm.CurID
        Frm.Dispose()

     Case "STATEMENTS"
        Dim Frm As FrRepSetEditStatements = New FrRepSetEditStatements(WId,WName) 
        Frm.ShowDialog()
        WId=Frm.CurID
        Frm.Dispose()
   End Select
   If WId > 0  
     LoadCmSavedSettings
     CmSavedSettings.SelectRowById(WId)
   End If
End Sub
Private Sub BtPrintCalPage_Click(sender As Object, e As EventArgs) Handles BtPrintCalPage.Click
  Select Case CmReport.TextId
    Case "1500FORM"
         ' The chosen printer is stored in Main.SI before printing. The page index is stored only
         ' when real paper sizes are listed, so the placeholder index 0 never overwrites it.
         If CmPrinter.Text.Trim.Length>0 And CmPaper.SelectedIndex>-1
          Main.SI.DefPrinterName = CmPrinter.Text
          If PaperLoaded Then Main.SI.DefPrinterPage = CmPaper.SelectedIndex
        End If
        Dim CProgF As PrintCalibrationPage = New PrintCalibrationPage(1008)
        CProgF.Print
    Case "UB04"
         If CmPrinter.Text.Trim.Length>0 And CmPaper.SelectedIndex>-1
          Main.SI.DefPrinterName = CmPrinter.Text
          If PaperLoaded Then Main.SI.DefPrinterPage = CmPaper.SelectedIndex
        End If
        Dim CProgF As PrintCalibrationPage = New PrintCalibrationPage(1024)
        CProgF.Print
     Case Else
      Main.mse("")
  End Select

End Sub
Private Sub CmPrinter_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmPrinter.SelectedIndexChanged
  ' Paper sizes differ between printers, so the paper list falls back to the placeholder until the
  ' dropdown is opened again.
  LoadCmPaperDefault
  If Me.CmPrinter.Text = ApplicationDm.cPrinterName
    ChDefPrinter.Checked = True
  Else
    ' Clearing PrinterGetDef first stops the unchecking below from resetting CmPrinter.Text to the
    ' stored printer.
    PrinterGetDef = False
    ChDefPrinter.Checked = False
  End If
End Sub
Private Sub ChDefPrinter_CheckedChanged(sender As Object, e As EventArgs) Handles ChDefPrinter.CheckedChanged
  ' Only an uncheck that the user makes reverts the printer text. The text becomes DEFPRN from the
  ' first SysInfo row, or empty when the table has no rows.
  If PrinterGetDef 
     If Not ChDefPrinter.Checked
       Dim WV As  DataView = Nothing
       Dim WStr As String = ""
       WV = Main.DM.SysInfo.GetDataView
      If Not WV.Table.Rows.Count = 0
        rw = WV.Item(0)
        WStr = CStr(rw.Item("DEFPRN")).Trim()
      End If
      Me.CmPrinter.Text = WStr
     End If
  End If
  PrinterGetDef = True
End Sub 
Private Sub CmPaper_DropDown(sender As Object, e As EventArgs) Handles CmPaper.DropDown
  ' The list is rebuilt from the printer on every opening of the dropdown.
  LoadCmPaper() 
End Sub
''' <summary>
''' Printer names are trimmed, and each entry's id is its position in the installed-printer list.
''' The stored default printer is selected when one is set; otherwise the first printer is selected.
''' </summary>
Private Sub LoadCmPrinter()
   Dim X As Integer
   Dim N As Integer
   Dim NamePrinter As String
   CmPrinter.Clear() 
   Dim PS As System.Drawing.Printing.PrinterSettings = New System.Drawing.Printing.PrinterSettings
   Dim ALstPrints As List(Of String) = New List(Of String)
   For Each NamePrinter In System.Drawing.Printing.PrinterSettings.InstalledPrinters
     ALstPrints.Add(NamePrinter.Trim)
   Next
   N = ALstPrints.Count
   Dim Aa As Integer = N-1
   For X= 0 To Aa
     CmPrinter.Add(X,ALstPrints(X),"")
   Next
   If Main.SI.DefPrinterName.Trim.Length > 0 
     CmPrinter.SelectRow(Main.SI.DefPrinterName)
   Else
     If N > 0 Then CmPrinter.SelectedIndex = 0
   End If
   If ApplicationDm.cPrinterName = "" 
     ChDefPrinter.Checked = False
   End if
End Sub 
Private Sub LoadCmPaperDefault()
  CmPaper.Clear() 
  CmPaper.Add(0,"Default","")
  CmPaper.SelectedIndex = 0 
  PaperLoaded = False
End Sub
Private Sub LoadCmPaper()
   If  Not IsLoaded Then Exit Sub 
   Cursor = Cursors.WaitCursor
   CmPaper.Clear() 
   Dim PS As System.Drawing.Printing.PrinterSettings = New System.Drawing.Printing.PrinterSettings
   PS.PrinterName = CmPrinter.Text
   Dim X As Integer
   ' The stored page index is reused when it fits the list. For example, with 5 sizes and a stored
   ' page of 7, the selection falls back to index 0. PaperLoaded becomes True even when the
   ' printer reports no sizes.
   Dim N As Integer  = PS.DefaultPageSettings.PrinterSettings.PaperSizes.Count
   Dim Aa As Integer = N-1
   For X = 0 To Aa 
      CmPaper.Add(X,PS.DefaultPageSettings.PrinterSettings.PaperSizes(X).PaperName,"")
   Next
   If N>0 
     IF CmPaper.Count>Main.SI.DefPrinterPage  
        CmPaper.SelectedIndex = Main.SI.DefPrinterPage 
     Else
       If CmPaper.Count> 0 Then CmPaper.SelectedIndex = 0 
     End If
   End If
   PaperLoaded = True
   Cursor = Cursors.Default
End Sub
Private Sub LoadCmReport()
     CmReport.Clear() 
     CmReport.Add(1,"Paper Billing","1500FORM")
     CmReport.Add(2,"Statements","STATEMENTS")
     CmReport.Add(3,"UB-04 form","UB04")
     CmReport.SelectRow(1)
End Sub 
Private Sub LoadCmSavedSettings()
  Dim I As Integer
  Dim WV As DataView
  ' Only saved rows whose trimmed TYPE equals the selected report id are listed. They follow a
  ' "Default" entry with id -1, ordered by NAME, and the selection returns to that first entry.
  WV = Main.DM.GetData("select * from REPSET where trim(TYPE)='" & CmReport.TextId & "' order by NAME" )
  CmSavedSettings.Clear() 
  CmSavedSettings.Add(-1,"Default","")
  For I = 0 To  WV.Table.Rows.Count - 1  
     CmSavedSettings.Add(CInt(WV.Table.Rows(I)("ID")), CStr(WV.Table.Rows(I)("NAME")),"")
  Next
  CmSavedSettings.SelectRow(1)
End Sub 
Public overrides Sub RePos() 
End Sub
End Class
