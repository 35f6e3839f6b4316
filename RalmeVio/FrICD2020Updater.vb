' Loads the ICD sheet of an Excel workbook that the user picks and adds to the diagnos table each
' code it does not already hold. The sheet is read with the ACE OLE DB provider into a DataSet.
' Each row's code is looked up in a sorted view of the existing codes with their dots removed. A
' missing code gets a dot inserted and is saved as a new row through DM.Diagnos2, with its status
' and name taken from the row. The progress bar and the window title show progress.
Imports System.Data.OleDb
Public Class FrICD2020Updater

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim opd As New OpenFileDialog

        If opd.ShowDialog = Windows.Forms.DialogResult.OK Then

            Dim sCon As String =
                    String.Format("Provider=Microsoft.ACE.OLEDB.12.0;Data Source={0};Extended Properties=" & "'Excel 12.0 Xml;HDR=NO;'", opd.FileName.ToString)
            ' HDR=NO makes the first sheet row data, so columns are read by index: 1 is the code,
            ' 2 the status flag, 3 the name.
            Dim cmd As New OleDbDataAdapter("select * from [ICD$]", sCon)

            Dim dsdata = New DataSet

            Dim objCommand As New OleDbCommand

            Text = "Please wait..."

            cmd.Fill(dsdata)

            objCommand.Dispose()
            sCon.Remove(0, sCon.Length)


            sCon = Nothing
            cmd.Dispose()

            opd.Dispose()


            'Here we add new codes
            Dim dd As DataView = DM.GetData("select REPLACE(code,'.','') as CODE from diagnos")
            ' DataView.Find searches on the Sort key, so this must be set before the loop;
            ' stripping dots lets "A00.1" in the table match "A001" from the sheet.
            dd.Sort = "CODE"

            ProgressBar1.Minimum = 0
            ' The bar steps once for every sheet row, found or not, so it ends exactly at the row
            ' count.
            ProgressBar1.Maximum = dsdata.Tables(0).Rows.Count
            ProgressBar1.Value = 0

            Dim nrows As Integer = 0

            For I = 0 To dsdata.Tables(0).Rows.Count - 1

                Dim sCorrect As String
                Dim lStatus As Boolean = False

                sCorrect = dsdata.Tables(0).Rows(I).Item(1).ToString

                ' Only a cell equal to the string "1" gives status "C"; any other value gives "I".
                lStatus = dsdata.Tables(0).Rows(I).Item(2).Equals("1")
                If dd.Find(sCorrect) = -1 Then

                    Dim nr = DM.Diagnos2.GetNewRow

                    'We should add this code
                    'First trick insert decimal in the right place
                    If sCorrect.Length > 3 Then
                        ' For example, "A001" becomes "A00.1", while a three-character code such
                        ' as "A00" is left unchanged.
                        sCorrect = sCorrect.Insert(3, ".") ' add a point after 3 digits
                    End If


                    If lStatus Then
                        nr("CSTATUS") = "C"
                    Else
                        nr("CSTATUS") = "I"
                    End If

                    nr("CODE") = sCorrect

                    nr("INFORMAL") = 0

                    nr("NAME") = dsdata.Tables(0).Rows(I).Item(3).ToString

                    nr("VER") = "10"

                    DM.Diagnos2.SaveRow(nr)
                    nrows += 1
                End If
                ProgressBar1.Value += 1
                Text = $"{nrows.ToString} code(s) imported"

            Next
            MsgBox("All done")

        End If
    End Sub

End Class
