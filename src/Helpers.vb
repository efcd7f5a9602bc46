Imports System.Reflection

''' <summary>
''' The message boxes and the record copy that the forms call without a class.
''' </summary>
Module Helpers
    Public Sub msgboxerror(ByVal message As String)
        MsgBox(message, MsgBoxStyle.Critical, "SI")
    End Sub

    Public Sub msgboxerror(ByVal ex As Exception)
        msgboxerror(ex.Message)
    End Sub

    ''' <summary>
    ''' A Yes/No question. True only on Yes.
    ''' </summary>
    Public Function ConfirmSerious(ByVal question As String) As Boolean
        Return MsgBox(question, MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, "SI") = MsgBoxResult.Yes
    End Function

    ''' <summary>
    ''' Copies each readable property of source onto the writable property of the same name on
    ''' target. Where target shadows or overrides one (DatabaseExt's Status, TransactionBacklog and
    ''' ActiveUsers), its most derived declaration is the one set, so bindings on it are notified.
    ''' </summary>
    Public Sub PropertyTransfer(ByVal source As Object, ByVal target As Object)
        For Each sp In source.GetType().GetProperties()
            Dim tp As PropertyInfo = Nothing
            Dim t = target.GetType()
            While tp Is Nothing AndAlso t IsNot Nothing
                tp = t.GetProperty(sp.Name, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly)
                t = t.BaseType
            End While
            If tp IsNot Nothing AndAlso tp.CanWrite AndAlso sp.CanRead Then
                tp.SetValue(target, sp.GetValue(source, Nothing), Nothing)
            End If
        Next
    End Sub
End Module
