' Stand-in for the maker's client library of the backend service: the records that the
' service and the control panel exchange as JSON.
Namespace BackendServiceClient

    Public Class ServerInfo
        Public Property databases As New List(Of ServerDatabase)
        Public Property License As ServerLicense
        Public Property update_available As Boolean
        Public Property update_available_date As Date
        ' The address this info was read from; the client talks to the same service.
        <Newtonsoft.Json.JsonIgnore()> Friend Property Url As String
    End Class

    Public Class ServerDatabase
        Public Property ID As String
        Public Property DatabaseName As String
        Public Property Description As String
        Public Property DatabasePath As String
        Public Property Status As String
        Public Overridable Property TransactionBacklog As Integer?
        Public Overridable Property ActiveUsers As Integer?
    End Class

    Public Class ServerLicense
        Public Property Valid As Boolean
        Public Property Status As String
        Public Property VariantStr As String
        Public Property Computers As Integer
        Public Property Companies As Integer
        Public Property Expires As Date
        Public Property IsTrial As Boolean
        Public Property IsRetailVersion As Boolean
        Public Property LicenseRequestCode As String
    End Class

    Public Class ServerSettings
        Public Property DefaultDatabaseFolder As String
        Public Property AppFolder As String
        Public Property FileFolder As String
    End Class

    Public Class ServerBackupSettings
        Public Property backuptime1_local As Date
        Public Property backuptime2_local As Date
        Public Property backups2keep As Integer
        Public Property lastbackup As Date?
        Public Property Locations As New List(Of ServerBackupLocation)
        Public Property DefaultBackupLocation As ServerBackupLocation
    End Class

    Public Class ServerBackupLocation
        Public Property Path As String
        Public Property WithImages As Boolean
        Public Property Compress As Boolean
        Public Property NewestOnly As Boolean
    End Class

    Public Class BackupOneRequest
        Public Property Database As ServerDatabase
        Public Property BackupLocation As ServerBackupLocation
    End Class

    Public Class ServerTaskProgress
        Public Property current As String
        Public Property status As String
        Public Property failure As Boolean
        Public Property complete As Boolean
    End Class

    Public Class GenericResponse
        Public Property Success As Boolean
        Public Property Response As String
    End Class

    ''' <summary>The service's running task (Nothing when none), the count of progress reports
    ''' so far, and those after the count the client asked with.</summary>
    Public Class ServerTaskState
        Public Property Name As String
        Public Property Version As Integer
        Public Property Progress As List(Of ServerTaskProgress)
    End Class
End Namespace
