Option Compare Text
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.ApplicationServices

Public Class Register
    Dim Extension As String
    Dim Type As String
    ''' <summary>
    ''' Creates a new Registry class.
    ''' </summary>
    Public Sub New(ByVal Extension As String, ByVal Type As String)
        Me.Extension = Extension : Me.Type = Type
    End Sub

    ''' <summary>Determins or sets the class registration status.</summary>
    Public Property Registered() As Boolean
        Get
            'Gets Command strings (%1 should be in both)
            Dim eKey As RegistryKey = Registry.ClassesRoot.OpenSubKey(Extension)
            If eKey IsNot Nothing Then
                Dim lType As String = eKey.GetValue("")
                If lType IsNot Nothing Then
                    Dim TypeKey As RegistryKey = Registry.ClassesRoot.OpenSubKey(lType)
                    If TypeKey IsNot Nothing Then
                        Dim Type As String = TypeKey.GetValue("")
                        If Type IsNot Nothing Then
                            Dim KeyOpen As RegistryKey = TypeKey.OpenSubKey("shell\open\command")
                            If KeyOpen IsNot Nothing Then
                                Dim Command As String = KeyOpen.GetValue("")
                                If Command IsNot Nothing Then
                                    Registered = Command = MyCommandString()
                                End If
                                KeyOpen.Close()
                            End If
                        End If
                        TypeKey.Close()
                    End If
                End If
                eKey.Close()
            End If
        End Get
        Set(ByVal value As Boolean)
            If value Then
                If Not Registered Then RegisterClass()
                Return
            End If
            If Registered Then Unregister()
        End Set
    End Property

    ''' <summary>Determins wether the user currently has enough rights to edit the registry.</summary>
    ReadOnly Property Enabled() As Boolean
        Get
            If Not My.User.IsInRole(BuiltInRole.Administrator) _
            AndAlso Not My.User.IsInRole(BuiltInRole.PowerUser) Then Return False
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Registers the class to be handled by the currently running program.
    ''' </summary>
    Private Sub RegisterClass()
        Dim DefaultIcon As RegistryKey
        Dim KeyOpen As RegistryKey

        'Open classes Key
        Dim ExtensionKey As RegistryKey = Registry.ClassesRoot.OpenSubKey(Extension, True)
        If ExtensionKey Is Nothing _
        Then ExtensionKey = Registry.ClassesRoot.CreateSubKey(Extension)
        ExtensionKey.SetValue("", Type)
        ExtensionKey.Close()

        Dim TypeKey As RegistryKey = Registry.ClassesRoot.OpenSubKey(Type, True)
        If TypeKey Is Nothing _
        Then TypeKey = Registry.ClassesRoot.CreateSubKey(Type)
        TypeKey.SetValue("", Type)

        KeyOpen = TypeKey.OpenSubKey("shell\open\command", True)
        If KeyOpen Is Nothing _
        Then KeyOpen = TypeKey.CreateSubKey("shell\open\command")
        KeyOpen.SetValue("", MyCommandString())
        KeyOpen.Close()

        DefaultIcon = TypeKey.OpenSubKey("DefaultIcon", True)
        If DefaultIcon Is Nothing _
        Then DefaultIcon = TypeKey.CreateSubKey("DefaultIcon")
        DefaultIcon.SetValue("", MyExeString() + ",0")
        DefaultIcon.Close()
        TypeKey.Close()
    End Sub
    ''' <summary>Unregisters the class from being handled by the currently running program.</summary>
    Private Sub Unregister()
        Dim ExtensionKey As RegistryKey = Registry.ClassesRoot.OpenSubKey(Extension, True)
        If ExtensionKey IsNot Nothing Then
            Dim Type As String = ExtensionKey.GetValue("")
            ExtensionKey.Close()
            If Type IsNot Nothing Then
                Dim TypeKey As RegistryKey = Registry.ClassesRoot.OpenSubKey(Type, True)
                If TypeKey IsNot Nothing Then TypeKey.Close() : Registry.ClassesRoot.DeleteSubKeyTree(Type)
            End If
            Registry.ClassesRoot.DeleteSubKeyTree(Extension)
        End If
    End Sub
    ''' <summary>Formats the executable string if the currently running program.</summary>
    ''' <returns>The executable string.</returns>
    Private Function MyExeString() As String
        Dim Info As AssemblyInfo = My.Application.Info
        Return Info.DirectoryPath + "\" + Info.AssemblyName + ".exe"
    End Function
    ''' <summary>Formats the command line string if the currently running program.</summary>
    ''' <returns>The command line string.</returns>
    Private Function MyCommandString() As String
        ' Quoted, so a path or a file name with spaces stays one argument.
        Return """" + MyExeString() + """ ""%1"""
    End Function
End Class
