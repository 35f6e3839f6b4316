''' <summary>
''' Edits the procedure codes that belong to one group through six CmProcCode selectors, where 0
''' means an empty slot. The constructor that takes a group ID fills the selectors from that group's
''' stored items. The close button then replaces the stored set: it deletes all of the group's rows
''' and inserts one row for each non-zero selector. The form then reports OK.
''' </summary>
Public Class FrSelectPushProcs
    ''' <summary>
    ''' Group whose items are loaded and saved. With the parameterless constructor it stays 0,
    ''' FormNew never runs, and the selectors keep their designer values.
    ''' </summary>
    Dim IdPush As Integer = 0
    Private dvProcedures As DataView
    Public Sub New()
        ' Этот вызов является обязательным для дизайнера.
        InitializeComponent()
    End Sub
    Public Sub New(PushId As Integer)
        ' Этот вызов является обязательным для дизайнера.
        IdPush = PushId
        Main.DM.IsContainPushGroup = False
        InitializeComponent()
        ' Must follow InitializeComponent because FormNew sets values on the CmProcCode controls,
        ' which do not exist before that call.
        FormNew()
    End Sub
    Private Sub FormNew()
        ' Paired with WaitDelete at the end of this method.
        Main.WaitShow()
        SetSize(216, 300, 216, 300)
        ' Добавьте все инициализирующие действия после вызова InitializeComponent().
        CmProcCode1.Value = 0
        CmProcCode2.Value = 0
        CmProcCode3.Value = 0
        CmProcCode4.Value = 0
        CmProcCode5.Value = 0
        CmProcCode6.Value = 0
        LoadData()
        Main.WaitDelete()
    End Sub
    Private Sub LoadData()
        ' The join skips items whose procedure code is missing from PROCCODE. Ordering by item ID
        ' decides which selector each code lands in. Rows after the sixth are ignored.
        dvProcedures = Main.DM.GetData("select PROCGRPITEMS.ID, PROCGRPITEMS.IDPROCCODE from PROCCODE JOIN PROCGRPITEMS ON PROCCODE.ID = PROCGRPITEMS.IDPROCCODE WHERE IDPROCGRP=" + IdPush.ToString + " ORDER BY PROCGRPITEMS.ID")
        If dvProcedures IsNot Nothing Then
            If dvProcedures.Count > 0 Then
                CmProcCode1.Value = CInt(dvProcedures(0).Item("IDPROCCODE"))
                If dvProcedures.Count > 1 Then
                    CmProcCode2.Value = CInt(dvProcedures(1).Item("IDPROCCODE"))
                    If dvProcedures.Count > 2 Then
                        CmProcCode3.Value = CInt(dvProcedures(2).Item("IDPROCCODE"))
                        If dvProcedures.Count > 3 Then
                            CmProcCode4.Value = CInt(dvProcedures(3).Item("IDPROCCODE"))
                            If dvProcedures.Count > 4 Then
                                CmProcCode5.Value = CInt(dvProcedures(4).Item("IDPROCCODE"))
                                If dvProcedures.Count > 5 Then
                                    CmProcCode6.Value = CInt(dvProcedures(5).Item("IDPROCCODE"))
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub SaveData()
        Dim sSQL As String
        ' The delete comes first so the inserts below make up the whole new set.
        sSQL = "DELETE FROM PROCGRPITEMS WHERE IDPROCGRP=" + IdPush.ToString
        Main.DM.Execute(sSQL)
        If CmProcCode1.Value <> 0 Then
            ' Each row gets a fresh ID from Main.PK.GetNewId. Cleared slots therefore close up on
            ' the next load: selectors holding 5, 0, 9 save as two rows, and 9 reloads into
            ' selector 2.
            sSQL = "INSERT INTO PROCGRPITEMS (ID,IDPROCCODE,IDPROCGRP) VALUES(" + Main.PK.GetNewId.ToString + "," + CStr(CmProcCode1.Value) + "," + IdPush.ToString + ")"
            Main.DM.Execute(sSQL)
        End If
        If CmProcCode2.Value <> 0 Then
            sSQL = "INSERT INTO PROCGRPITEMS (ID,IDPROCCODE,IDPROCGRP) VALUES(" + Main.PK.GetNewId.ToString + "," + CStr(CmProcCode2.Value) + "," + IdPush.ToString + ")"
            Main.DM.Execute(sSQL)
        End If
        If CmProcCode3.Value <> 0 Then
            sSQL = "INSERT INTO PROCGRPITEMS (ID,IDPROCCODE,IDPROCGRP) VALUES(" + Main.PK.GetNewId.ToString + "," + CStr(CmProcCode3.Value) + "," + IdPush.ToString + ")"
            Main.DM.Execute(sSQL)
        End If
        If CmProcCode4.Value <> 0 Then
            sSQL = "INSERT INTO PROCGRPITEMS (ID,IDPROCCODE,IDPROCGRP) VALUES(" + Main.PK.GetNewId.ToString + "," + CStr(CmProcCode4.Value) + "," + IdPush.ToString + ")"
            Main.DM.Execute(sSQL)
        End If
        If CmProcCode5.Value <> 0 Then
            sSQL = "INSERT INTO PROCGRPITEMS (ID,IDPROCCODE,IDPROCGRP) VALUES(" + Main.PK.GetNewId.ToString + "," + CStr(CmProcCode5.Value) + "," + IdPush.ToString + ")"
            Main.DM.Execute(sSQL)
        End If
        If CmProcCode6.Value <> 0 Then
            sSQL = "INSERT INTO PROCGRPITEMS (ID,IDPROCCODE,IDPROCGRP) VALUES(" + Main.PK.GetNewId.ToString + "," + CStr(CmProcCode6.Value) + "," + IdPush.ToString + ")"
            Main.DM.Execute(sSQL)
        End If
        ' Setting DialogResult closes a modally shown form and hands OK to its caller.
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub BtClose_Click(sender As System.Object, e As System.EventArgs) Handles BtClose.Click
        Main.WaitShow()
        ' Closing through this button always saves.
        SaveData()
        Main.WaitDelete()
    End Sub
End Class
