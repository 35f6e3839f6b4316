Namespace My
    ' The shortest start: the application shows FrMigrate as its main form.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.MELVENIAMigrate.FrMigrate
        End Sub
    End Class
End Namespace
