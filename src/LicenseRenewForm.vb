''' <summary>
''' Dialog for renewing a license, with two routes that share the backend client _bc, which the
''' caller sets before showing. On Shown it displays _requestcode and, if a network is available,
''' tries an internet renewal at once. Otherwise the user enters a license code and btnRenew submits
''' it. Either route closes the form on success and shows the server's message on failure.
''' </summary>
Public Class LicenseRenewForm
    Public Property _bc As BackendServiceClient.BackendClient
    Public Property _requestcode As String

    Private Sub btnRenew_Click(sender As System.Object, e As System.EventArgs) Handles btnRenew.Click
        ' An empty code is rejected before any backend call, but whitespace-only input still goes
        ' through.
        If String.IsNullOrEmpty(fLicenseCode.Text) Then
            msgboxerror("License Code Required")
            Return
        End If
        Dim licensecode As String = fLicenseCode.Text
        Try
            Dim response As BackendServiceClient.ServerLicense = _bc.NewLicenseKey(licensecode)
            If response.Valid Then
                MsgBox("Valid", , "si ")
                Me.Close()
            Else
                msgboxerror(response.Status)
            End If
        Catch ex As Exception
            msgboxerror(ex)
        End Try
    End Sub

    Private Sub LicenseRenewForm_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        tRequestCode.Text = _requestcode
        'Try to renew from internet
        If My.Computer.Network.IsAvailable Then
            btnRequestFromWeb_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub btnRequestFromWeb_Click(sender As System.Object, e As System.EventArgs) Handles btnRequestFromWeb.Click
        Try
            Me.btnRequestFromWeb.Enabled = False
            ' DoEvents lets the disabled button repaint before the blocking call, and the Finally
            ' re-enables it even after an exception.
            Application.DoEvents()
            Dim resp As BackendServiceClient.GenericResponse = _bc.RenewLicenseViaInternet()
            If resp.Success Then
                MsgBox(resp.Response, MsgBoxStyle.Information, "SI")
                Me.Close()
            Else
                MsgBox(resp.Response, MsgBoxStyle.Exclamation, "SI")
            End If
        Catch ex As Exception
            msgboxerror(ex)
        Finally
            Me.btnRequestFromWeb.Enabled = True
            Application.DoEvents()
        End Try
    End Sub
End Class
