''' <summary>
''' Lets the user edit a credential name, key and site id, which are loaded from SI into the text
''' boxes when the form is built and written back to SI on OK. OK needs all three fields to be
''' non-blank after trimming. It then saves them, shows FrMWKeyed modally, and closes
''' FrMerchantWarehouseInfo and this form. The remove button blanks the three sysinfo columns and
''' closes with Abort.
''' </summary>
Public Class FrMWEditCredentials
    Sub New()

        ' Required by the Windows Form Designer
        InitializeComponent()
        FormNew()
    End Sub
    Private Sub FormNew()
        Call LoadData()
    End Sub
    ''' <summary>
    ''' SI.LoadData runs before its properties are read, so the boxes show the values it has just
    ''' loaded.
    ''' </summary>
    Private Sub LoadData()
        SI.LoadData()
        txtName.Text = SI.CredentialName
        txtKey.Text = SI.CredentialKey
        txtSiteId.Text = SI.SiteId

    End Sub
    Private Sub SaveData()
        SI.CredentialName = txtName.Text
        SI.CredentialKey = txtKey.Text
        SI.SiteId = txtSiteId.Text
        ' The properties are assigned first so that SaveCredentials works with the edited values.
        SI.SaveCredentials()

    End Sub
    ''' <summary>
    ''' Fields are checked in the order name, site id, key, and only the first blank one gets a
    ''' message and focus; for example, "  " trims to length 0 and fails.
    ''' </summary>
    Protected Overrides Function IsValid() As Boolean
        If txtName.Text.Trim.Length = 0 Then
            MsgBox("Name Field cannot be empty")
            txtName.Focus()
            Return False
        End If

        If txtSiteId.Text.Trim.Length = 0 Then
            MsgBox("SiteId Field cannot be empty")
            txtSiteId.Focus()
            Return False
        End If

        If txtKey.Text.Trim.Length = 0 Then
            MsgBox("Key Field cannot be empty")
            txtKey.Focus()
            Return False
        End If


        Return True

    End Function
    Private Sub BtCancel_Click(sender As Object, e As EventArgs) Handles BtCancel.Click
        Me.Close()
    End Sub

    Private Sub BtOK_Click(sender As Object, e As EventArgs) Handles BtOK.Click
        ' This repeats IsValid's blank test without messages, so a blank field makes OK do
        ' nothing.
        If txtName.Text.Trim.Length > 0 And txtSiteId.Text.Trim.Length > 0 And txtKey.Text.Trim.Length > 0 Then
            SaveData()
            ' ShowDialog blocks, so FrMerchantWarehouseInfo closes only after FrMWKeyed is
            ' dismissed.
            FrMWKeyed.ShowDialog()
            FrMerchantWarehouseInfo.Close()
            Me.Close()
        End If
    End Sub

    Private Sub BtZentevel1_Click(sender As Object, e As EventArgs) Handles BtRemoveCreds.Click
        DM.Execute("update sysinfo set SITEID ='', CREDNAME = '', CREDKEY = ''")
        ' Setting DialogResult before Close makes a ShowDialog caller receive Abort.
        Me.DialogResult = Windows.Forms.DialogResult.Abort
        Me.Close()
    End Sub
End Class
