''' <summary>
''' The work forms that are open. Run shows a form (an MDI child of FrMain when there is one),
''' RefreshData asks every open form that uses a kind of data (its IsUseData* flag) to reload it.
''' </summary>
Friend Class RunnedForms

    ' Kinds of data for RefreshData; each matches the IsUseData* flag of bsFormRf named beside it.
    Friend Const C_AutoCompletes As Integer = 1   ' IsUseDataAutoComplates
    Friend Const C_Checks As Integer = 2          ' IsUseDataChecks
    Friend Const C_Claims As Integer = 3          ' IsUseDataClaims
    Friend Const C_DiagCodes As Integer = 4       ' IsUseDataDiagCodes
    Friend Const C_Facility As Integer = 5        ' IsUseDataFacility
    Friend Const C_Files As Integer = 6           ' IsUseDataFiles
    Friend Const C_Holidays As Integer = 7        ' IsUseDataHoliday
    Friend Const C_InsIdTypes As Integer = 8      ' IsUseDataInsIdTypes
    Friend Const C_Insur As Integer = 9           ' IsUseDataInsur
    Friend Const C_Medicare As Integer = 10       ' IsUseDataMedicare
    Friend Const C_Notes As Integer = 11          ' IsUseDataNotes
    Friend Const C_Patients As Integer = 12       ' IsUseDataPatients
    Friend Const C_PaynAdj As Integer = 13        ' IsUseDataPaynAdj
    Friend Const C_PriorAut As Integer = 14       ' IsUseDataPriorAut
    Friend Const C_Providers As Integer = 15      ' IsUseDataProviders
    Friend Const C_Schedules As Integer = 16      ' IsUseDataSchedules
    Friend Const C_States As Integer = 17         ' no form keeps states
    Friend Const C_UBCodes As Integer = 18        ' IsUseDataUBCodes
    Friend Const C_UBRevs As Integer = 19         ' IsUseDataUBRevs
    Friend Const C_Users As Integer = 20          ' IsUseDataUsers

    Private ReadOnly aForms As New List(Of Form)

    ''' <summary>
    ''' Shows the form without waiting. A bsFormRf with IsRunOneInstance that is open already is
    ''' brought forward instead, and the new one is disposed. IsMdiChild False shows it as a window
    ''' of its own (e.g. from a dialog).
    ''' </summary>
    Friend Sub Run(ByVal oForm As Form, Optional ByVal IsMdiChild As Boolean = True)
        Dim oRf As bsFormRf = TryCast(oForm, bsFormRf)
        If oRf IsNot Nothing AndAlso oRf.IsRunOneInstance Then
            For Each oOpen As Form In aForms
                If oOpen IsNot oForm AndAlso oOpen.GetType() Is oForm.GetType() AndAlso Not oOpen.IsDisposed Then
                    oForm.Dispose()
                    If oOpen.WindowState = FormWindowState.Minimized Then oOpen.WindowState = FormWindowState.Normal
                    oOpen.BringToFront()
                    oOpen.Activate()
                    Main.WaitDelete()
                    Exit Sub
                End If
            Next
        End If
        If Not aForms.Contains(oForm) Then
            aForms.Add(oForm)
            AddHandler oForm.FormClosed, AddressOf FormClosed
            AddHandler oForm.Disposed, AddressOf FormClosed
        End If
        If IsMdiChild AndAlso Main.oFrMain IsNot Nothing AndAlso Main.oFrMain.IsMdiContainer AndAlso Not Main.oFrMain.IsDisposed Then
            oForm.MdiParent = Main.oFrMain
        End If
        oForm.Show()
        Main.WaitDelete()
    End Sub

    ''' <summary>
    ''' Shows the form as a dialog and returns its result; the caller disposes it.
    ''' </summary>
    Friend Function RunModal(ByVal oForm As Form) As DialogResult
        Main.WaitDelete()
        Return oForm.ShowDialog()
    End Function

    Friend Sub Close(ByVal oForm As Form)
        ' A form already gone from the list, or being disposed, is closing or closed (its
        ' HandleDestroyed calls here; under Mono an MDI child is disposed before FormClosed).
        If aForms.Remove(oForm) AndAlso Not oForm.Disposing Then oForm.Close()
    End Sub

    Private Sub FormClosed(ByVal sender As Object, ByVal e As EventArgs)
        aForms.Remove(CType(sender, Form))
    End Sub

    ''' <summary>
    ''' After FrMain's client area changed: forms filled to the screen fill it again.
    ''' </summary>
    Friend Sub RePosFilledForms()
        For Each oForm As Form In aForms.ToArray()
            Dim oRf As bsFormRf = TryCast(oForm, bsFormRf)
            If oRf IsNot Nothing AndAlso oRf.IsFilledToScreen AndAlso Not oRf.IsDisposed Then
                oRf.FillToScreen()
                oRf.RePos()
            End If
        Next
    End Sub

    ''' <summary>
    ''' The data of kind nData changed (nMode: 1 added, 0 changed, -1 deleted): every open form that
    ''' uses it reloads.
    ''' </summary>
    Friend Sub RefreshData(ByVal nData As Integer, Optional ByVal nMode As Integer = 0)
        For Each oForm As Form In aForms.ToArray()
            Dim oRf As bsFormRf = TryCast(oForm, bsFormRf)
            If oRf Is Nothing OrElse oRf.IsDisposed Then Continue For
            If IsUsing(oRf, nData) Then oRf.ReLoadData()
        Next
    End Sub

    Private Function IsUsing(ByVal oRf As bsFormRf, ByVal nData As Integer) As Boolean
        Select Case nData
            Case C_AutoCompletes : Return oRf.IsUseDataAutoComplates
            Case C_Checks : Return oRf.IsUseDataChecks
            Case C_Claims : Return oRf.IsUseDataClaims
            Case C_DiagCodes : Return oRf.IsUseDataDiagCodes
            Case C_Facility : Return oRf.IsUseDataFacility
            Case C_Files : Return oRf.IsUseDataFiles
            Case C_Holidays : Return oRf.IsUseDataHoliday
            Case C_InsIdTypes : Return oRf.IsUseDataInsIdTypes
            Case C_Insur : Return oRf.IsUseDataInsur
            Case C_Medicare : Return oRf.IsUseDataMedicare
            Case C_Notes : Return oRf.IsUseDataNotes
            Case C_Patients : Return oRf.IsUseDataPatients
            Case C_PaynAdj : Return oRf.IsUseDataPaynAdj
            Case C_PriorAut : Return oRf.IsUseDataPriorAut
            Case C_Providers : Return oRf.IsUseDataProviders
            Case C_Schedules : Return oRf.IsUseDataSchedules
            Case C_UBCodes : Return oRf.IsUseDataUBCodes
            Case C_UBRevs : Return oRf.IsUseDataUBRevs
            Case C_Users : Return oRf.IsUseDataUsers
        End Select
        Return False
    End Function

End Class
