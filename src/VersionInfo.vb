''' <summary>
''' The program's own build date, read from the built program file, and the text shown for it.
''' </summary>
Module VersionInfo
    Public ReadOnly Property BuildDate() As Date
        Get
            Return IO.File.GetLastWriteTime(Reflection.Assembly.GetExecutingAssembly().Location)
        End Get
    End Property

    Public ReadOnly Property BuildString() As String
        Get
            Return String.Format("Version {0:dd MMM yyyy HH:mm}", BuildDate)
        End Get
    End Property
End Module
