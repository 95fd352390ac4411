Option Compare Text
Imports Microsoft.Win32
Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>A class to handle common settings.</summary>
Public Class Settings
    Private Key As RegistryKey
    Private Bin As New BinaryFormatter
    Private Cache As New Dictionary(Of String, Object)
    Public Sub New()
        Dim Path As String = _
            "Software\Garviza\" + My.Application.Info.AssemblyName
        Key = Registry.CurrentUser.OpenSubKey(Path, True)
        If Key Is Nothing _
        Then Key = Registry.CurrentUser.CreateSubKey(Path)
    End Sub
    ''' <summary>Writes a setting to the registry.</summary>
    ''' <param name="Name">The name of the setting.</param>
    ''' <param name="Value">The value of the setting. Any serializable object.</param>
    Public Sub Write(ByVal Name As String, ByVal Value As Object)
        If Value Is Nothing Then
            Key.SetValue(Name, "{Nothing}")
        Else
            Dim Data As Byte()

            Dim MemoryStream As New System.IO.MemoryStream
            Bin.Serialize(MemoryStream, Value)
            Data = MemoryStream.ToArray

            Key.SetValue(Name, Data)
        End If
        If Cache.ContainsKey(Name) Then
            Cache.Item(Name) = Value
        Else
            Cache.Add(Name, Value)
        End If
    End Sub
    ''' <summary>Reads a setting from the registry.</summary>
    ''' <param name="Name">The name of the setting.</param>
    ''' <param name="Default">The default value of the setting if the value currently doesn't exist in the registry.</param>
    ''' <returns>The read value or the default one.</returns>
    Public Function Read(ByVal Name As String, ByVal [Default] As Object) As Object
        Dim Value As Object
        If Cache.TryGetValue(Name, Value) Then Return Value
        Try
            Dim Data As Object = Key.GetValue(Name)
            If Data Is Nothing Then Return [Default]
            If TypeOf Data Is String _
            AndAlso Data = "{Nothing}" Then Return Nothing
            Dim MemoryStream As New System.IO.MemoryStream(CType(Data, Byte()))
            Value = Bin.Deserialize(MemoryStream)
            ' A default of Nothing takes any stored type.
            If [Default] IsNot Nothing AndAlso Not Value.GetType Is [Default].GetType Then Value = [Default]
        Catch
            Value = [Default]
        End Try
        Cache.Add(Name, Value)
        Return Value
    End Function
End Class
