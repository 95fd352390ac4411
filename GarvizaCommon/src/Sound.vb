Option Compare Text
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports System.IO

''' <summary>A class to handle simple sound playback.</summary>
Public Class Sound
    Private Const SND_SYNC = 0
    Private Const SND_ASYNC = 1
    Private Const SND_MEMORY = 4
    Private Const SND_ALIAS = 65536
    Private Const SND_NODEFAULT = 2
    Private Const SND_FILENAME = 131072
    Private Const SND_RESOURCE = 262148
    ' The wave that plays asynchronously from memory, pinned so that it stays where it is read.
    Private Shared Pinned As GCHandle

    Private Declare Auto Function PlaySound Lib "winmm.dll" (ByVal name As String, ByVal hmod As Integer, ByVal flags As Integer) As Integer
    Private Declare Auto Function PlaySound Lib "winmm.dll" (ByVal name() As Byte, ByVal hmod As Integer, ByVal flags As Integer) As Integer
    ''' <summary>Plays back a wave file from disk.</summary>
    ''' <param name="fileWaveFullPath">The full path to the file.</param>
    Public Shared Sub PlayFile(ByVal fileWaveFullPath As String)
        PlaySound(fileWaveFullPath, 0, SND_FILENAME)
    End Sub
    ''' <summary>Plays back a resoure wave file.</summary>
    ''' <param name="WaveResourceName">The resource name of the wave.</param>
    Public Shared Sub PlayResource(ByVal WaveResourceName As String)
        Dim [NameSpace] As String = Assembly.GetExecutingAssembly().GetName().Name.ToString()

        Dim Stream As Stream = Assembly.GetExecutingAssembly().GetManifestResourceStream( _
                 [NameSpace] + "." + WaveResourceName)
        If Stream Is Nothing Then Return

        Dim SoundData As Byte() = New Byte(CInt(Stream.Length)) {}
        'Reads sound into memory 
        Stream.Read(SoundData, 0, CInt(Stream.Length))
        Stream.Close()
        'Play sound asynchronous; the wave before is stopped before its buffer is let go
        If Pinned.IsAllocated Then PlaySound(CStr(Nothing), 0, 0) : Pinned.Free()
        Pinned = GCHandle.Alloc(SoundData, GCHandleType.Pinned)
        PlaySound(SoundData, 0, SND_MEMORY Or SND_ASYNC)
    End Sub

    ''' <summary>Playes back a system sound.</summary>
    ''' <param name="SystemSound">The system sound to play.</param>
    Public Shared Sub PlaySystem(ByVal SystemSound As SystemSounds)
        Dim WaveName As String = SystemSound.ToString
        If WaveName = "Default" Then WaveName = ".Default"
        PlaySound(WaveName, 0, SND_ALIAS Or SND_NODEFAULT Or SND_ASYNC)
    End Sub
    ''' <summary>Playbacks back a system sound.</summary>
    ''' <param name="SystemWaveName">The system wave name, use .Default for default sound.</param>
    Public Shared Sub PlaySystem(ByVal SystemWaveName As String)
        PlaySound(SystemWaveName, 0, SND_ALIAS Or SND_NODEFAULT Or SND_ASYNC)
    End Sub

    ''' <summary>A list of system sounds.</summary>
    Public Enum SystemSounds
        [Default]
        SystemQuestion
        SystemExclamation
        SystemHand
        Maximize
        MenuCommand
        MenuPopup
        Minimize
        MailBeep
        Open
        Close
        AppGPFault
        SystemAsterisk
        RestoreUp
        RestoreDown
        SystemExit
        SystemStart
        DeviceConnect
        DeviceDisconnect
    End Enum
End Class
