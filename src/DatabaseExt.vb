' Wraps the backend's server database record so data-bound UI can track changes. Status is kept in
' a local field, while TransactionBacklog and ActiveUsers override base properties. Each setter
' stores through the base or field, then raises PropertyChanged with that property's name.
Imports ServiceStack.ServiceInterface.ServiceModel
Imports System.ComponentModel

Public Class DatabaseExt
    Inherits BackendServiceClient.ServerDatabase
    Implements INotifyPropertyChanged
    Private _status As String = ""

    Public Property Status() As String
        Get
            Return _status
        End Get
        Set(ByVal value As String)
            _status = value
            ' Raised on every assignment, even when the value is unchanged.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Status"))
        End Set
    End Property
    Public Event PropertyChanged As PropertyChangedEventHandler _
Implements INotifyPropertyChanged.PropertyChanged


    Public Overrides Property TransactionBacklog() As System.Nullable(Of Integer)
        Get
            Return MyBase.TransactionBacklog
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            MyBase.TransactionBacklog = value
            ' The name string must match the property name exactly, or bound controls will not
            ' refresh.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("TransactionBacklog"))
        End Set
    End Property

    Public Overrides Property ActiveUsers() As System.Nullable(Of Integer)
        Get
            Return MyBase.ActiveUsers
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            MyBase.ActiveUsers = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ActiveUsers"))
        End Set
    End Property
End Class
