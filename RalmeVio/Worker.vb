' Wraps a BackgroundWorker that supports progress and cancellation, so a subclass only has to
' implement Work. Start runs Work on a background thread. The inner worker's completed and
' progress events are re-raised through overridable hooks with this object as the sender.
' Subclasses report progress through the protected worker field, and their Work must poll its
' CancellationPending itself.
Imports System.ComponentModel
Public MustInherit Class Worker
    Protected WithEvents worker As BackgroundWorker
    Public Sub New()
        worker = New BackgroundWorker
        worker.WorkerReportsProgress = True
        worker.WorkerSupportsCancellation = True
    End Sub

    ''' <summary>
    ''' Ignored while a run is active or a cancel is still pending, so a second call never overlaps
    ''' a run.
    ''' </summary>
    Public Sub Start()
        If worker.IsBusy = False AndAlso
            worker.CancellationPending = False Then
            worker.RunWorkerAsync()
        End If
    End Sub

    Public Sub Cancel()
        If worker.IsBusy = True AndAlso
            worker.CancellationPending = False Then
            worker.CancelAsync()
        End If
    End Sub

    Private Sub OnDoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles worker.DoWork
        Work()
        ' Sets Cancel after Work returns, so subscribers see Cancelled as true whenever a cancel
        ' was requested during the run.
        If worker.CancellationPending Then
            e.Cancel = True
        End If
    End Sub

    Protected MustOverride Sub Work()

    Public Event WorkCompleted As RunWorkerCompletedEventHandler


    Private Sub OnRunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles worker.RunWorkerCompleted
        OnRunWorkerCompleted(e) 'To raise event worker completed
    End Sub

    Protected Overridable Sub OnRunWorkerCompleted(e As System.ComponentModel.RunWorkerCompletedEventArgs)
        RaiseEvent WorkCompleted(Me, e)
    End Sub

    Public Event ProgressChanged As ProgressChangedEventHandler


    Private Sub OnProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles worker.ProgressChanged
        OnProgressChanged(e) 'To raise event progress changed
    End Sub

    Protected Overridable Sub OnProgressChanged(e As System.ComponentModel.ProgressChangedEventArgs)
        RaiseEvent ProgressChanged(Me, e)
    End Sub

End Class
