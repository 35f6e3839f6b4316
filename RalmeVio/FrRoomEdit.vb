''' <summary>
''' Adds or renames a room: a PHYS row with ROOM set, shown by its code and name. The form works
''' on the drRoom it is given and saves it through DM.Rooms.
''' </summary>
Partial Public Class FrRoomEdit
    Inherits bsFormRf

    Dim Room As arRooms.drRoom

    Public Sub New(ByVal oRoom As arRooms.drRoom)
        Room = oRoom
        InitializeComponent()
        FormNew()
    End Sub

    Private Sub FormNew()
        If Room.Id = CommonConst.EmptyNewId Then
            Text = "New Room"
        Else
            Text = "Edit Room"
        End If
        TxCode.Text = Room.Code
        TxName.Text = Room.Name
    End Sub

    Private Function isValid() As Boolean
        If TxCode.Text.Trim.Length = 0 Then
            MsgBox("Code Field Cannot be empty")
            TxCode.Focus()
            Return False
        End If
        If TxName.Text.Trim.Length = 0 Then
            MsgBox("Name Field Cannot be empty")
            TxName.Focus()
            Return False
        End If
        Return True
    End Function

    Private Sub btCancel_Click(sender As Object, e As EventArgs) Handles btCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BtSave_Click(sender As Object, e As EventArgs) Handles BtSave.Click
        If Not isValid() Then Exit Sub

        Room.Code = TxCode.Text.Trim
        Room.Name = TxName.Text.Trim
        Room.IsRoom = True
        Main.DM.Rooms.SaveRoom(Room)
        Main.RF.RefreshData(Main.RF.C_Providers, 0)

        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
