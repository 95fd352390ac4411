Option Compare Text

''' <summary>
''' A class wrapping a global 'System' hotkey.
''' This will still work if the main window isnt focused as the hotkey in handled by the system not the application.
''' </summary>
Public Class Hotkey
    Implements IDisposable
    Private WithEvents Window As MyWindow
    Public Event Pressed()
    Sub New(ByVal Key As Keys)
        Window = New MyWindow(Me, Key)
    End Sub
    ''' <summary>Closes the hidden window, which unregisters the hotkey and deletes its atom.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Window.Close()
    End Sub
    Private Sub Window_Pressed() Handles Window.Pressed
        RaiseEvent Pressed()
    End Sub

    Private mRegistered As Boolean
    ''' <summary>Returns wether the hotkey is registered by the system or not.</summary>
    ''' <returns>This value determined if the hotkey is registered</returns>
    Public ReadOnly Property Registered() As Boolean
        Get
            Return mRegistered
        End Get
    End Property

    ''' <summary>
    ''' A private class that handles window messeages.
    ''' </summary>
    Private Class MyWindow
        Inherits Form
        Private _Id As Short
        Public Sub New(ByVal Parent As Hotkey, ByVal Key As Keys)
            Dim Name As String = "Hotkey" + Key.ToString
            _Id = GlobalAddAtom(Name)
            If Not _Id = 0 Then
                Dim vk As Integer = Key And 255 ' isolate key code
                Dim fsModifiers As Integer
                If (Key And Keys.Alt) Then fsModifiers += 1 ' alt found
                If (Key And Keys.Control) Then fsModifiers += 2 ' ctrl found
                If (Key And Keys.Shift) Then fsModifiers += 4 ' shift found
                If RegisterHotKey(Me.Handle, _Id, fsModifiers, vk) Then ' register hotkey
                    Parent.mRegistered = True
                End If
            End If
        End Sub
        Private Declare Function RegisterHotKey Lib "user32" (ByVal hwnd As IntPtr, ByVal id As Integer, ByVal fsModifiers As Integer, ByVal vk As Integer) As Integer
        Private Declare Function UnregisterHotKey Lib "user32" (ByVal hwnd As IntPtr, ByVal id As Integer) As Integer
        Private Declare Function GlobalAddAtom Lib "kernel32" Alias "GlobalAddAtomA" (ByVal lpString As String) As Short
        Private Declare Function GlobalDeleteAtom Lib "kernel32" (ByVal nAtom As Short) As Short
        Private Sub SystemHotkeyFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
            If Not _Id = 0 Then
                UnregisterHotKey(Me.Handle, _Id)
                GlobalDeleteAtom(_Id)
                _Id = 0
            End If
        End Sub
        Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
            MyBase.WndProc(m)
            If m.Msg = &H312 Then RaiseEvent Pressed()
        End Sub
        Public Event Pressed()
    End Class
End Class
