''' <summary>
''' Laid over the whole form while it connects and while a task runs: a big title, a status line,
''' and a Cancel button that shows only for a cancellable task.
''' </summary>
Public Class ProgressPane
    Private _cancelaction As Action

    Public Sub SetBigStatus(ByVal text As String)
        lblBigStatus.Text = text
        Application.DoEvents()
    End Sub

    Public Sub SetStatus(ByVal text As String)
        lblStatus.Text = text
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Nothing hides the Cancel button. Otherwise the button shows and calls cancelaction once.
    ''' </summary>
    Public Sub SetCancel(ByVal cancelaction As Action)
        _cancelaction = cancelaction
        btnCancel.Visible = cancelaction IsNot Nothing
        btnCancel.Enabled = True
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        btnCancel.Enabled = False
        _cancelaction()
    End Sub
End Class
