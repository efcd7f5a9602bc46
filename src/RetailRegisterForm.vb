Public Class RetailRegisterForm
    ''' <summary>
    ''' Must be set before the form is shown.
    ''' </summary>
    Public Property _bc As BackendServiceClient.BackendClient

    ''' <summary>
    ''' An empty code is refused before any call. Otherwise the code goes to the service as a new
    ''' licence key, and its answer is shown.
    ''' </summary>
    Private Sub btnActivate_Click(sender As System.Object, e As System.EventArgs) Handles btnActivate.Click
        If String.IsNullOrEmpty(fActivationCode.Text) Then
            msgboxerror("Activation Code Required")
            Return
        End If
        Try
            Dim response As BackendServiceClient.ServerLicense = _bc.NewLicenseKey(fActivationCode.Text)
            If Not response.Valid Then
                msgboxerror(response.Status)
                Return
            End If
            MsgBox("Activated", MsgBoxStyle.Information, "SI")
            Me.Close()
        Catch ex As Exception
            msgboxerror(ex)
        End Try
    End Sub
End Class
