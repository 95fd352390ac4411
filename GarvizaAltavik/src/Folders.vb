''' <summary>
''' Setting Application builds the Database, Temp and Upload paths by appending to the given root,
''' and creates any that do not exist. CreateDirectory also creates missing parent folders, so the
''' root itself may be new. The other properties only return the stored paths, so they are Nothing
''' until Application has been set.
''' </summary>
Public Class Folders

    Private Shared _Application, _Database, _Temporary, _Upload As String

    Public Shared Property Application As String
        Get
            Return _Application
        End Get
        Set(value As String)
            _Application = value
            _Database = value & "\Database"
            _Temporary = value & "\Temp"
            _Upload = value & "\Upload"
            EnsureFolderExists(_Database)
            EnsureFolderExists(_Temporary)
            EnsureFolderExists(_Upload)
        End Set
    End Property

    Public Shared ReadOnly Property Database As String
        Get
            Return _Database
        End Get
    End Property

    Public Shared ReadOnly Property Temporary As String
        Get
            Return _Temporary
        End Get
    End Property

    Public Shared ReadOnly Property Upload As String
        Get
            Return _Upload
        End Get
    End Property

    Private Shared Sub EnsureFolderExists(Path As String)
        If Not IO.Directory.Exists(Path) Then IO.Directory.CreateDirectory(Path)
    End Sub

End Class
