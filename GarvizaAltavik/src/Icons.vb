' Supplies 17-pixel icons from the embedded resources in two ways: a shared ImageList built on
' first use, with slots named by the Type enum, and one shared function per icon that returns a
' cached Image. Controls that take an ImageList index can use Type values. Code that assigns an
' Image directly calls the functions instead. Both ways read the same resources but build their
' own objects, so a list entry and a function's result for the same icon are separate images. Some
' functions, such as Action or Split, have no slot in the list.
Option Compare Text
Public Class Icons
    ''' <summary>
    ''' The list is created on the first read and the same instance is returned on every later read,
    ''' because the Static local keeps its value for the life of the process.
    ''' </summary>
    Public Shared ReadOnly Property ImageList() As System.Windows.Forms.ImageList
        Get
            Static imgList As System.Windows.Forms.ImageList
            ' The local is Nothing only until the first call has built the list.
            If imgList Is Nothing Then
                imgList = New System.Windows.Forms.ImageList
                ' Every added image is stored at this size, so a resource of another size is
                ' scaled to 17 by 17 pixels.
                imgList.ImageSize = New Size(17, 17)
                ' Positions follow insertion order, so the trailing numbers are the indices and
                ' must match the Type enum. Inserting a line in the middle shifts every later
                ' index, so a new icon belongs at the end, together with a matching enum member.
                With imgList.Images
                    .Add(My.Resources.Set17) '0
                    .Add(My.Resources.Server17) '1
                    .Add(My.Resources.ServerFailed17) '2
                    .Add(My.Resources.Account17) '3
                    .Add(My.Resources.AccountFailed17) '4
                    .Add(My.Resources.Newsgroup17) '5
                    .Add(My.Resources.NewsgroupNew17) '6
                    .Add(My.Resources.Message17) '7
                    .Add(My.Resources.Queue17) '8
                    .Add(My.Resources.Image17) '9
                    .Add(My.Resources.Audio17) '10
                    .Add(My.Resources.Video17) '11
                    .Add(My.Resources.Archive17) '12
                    .Add(My.Resources.Drive17) '13
                    .Add(My.Resources.Statistic17) '14
                    .Add(My.Resources.Options17) '15
                    .Add(My.Resources.Info17) '16
                    .Add(My.Resources.Replace17) '17
                    .Add(My.Resources.Renumber17) '18
                    .Add(My.Resources.Speed17) '19
                    .Add(My.Resources.Part17) '20
                    .Add(My.Resources.References17) '21
                    .Add(My.Resources.Find17) '22
                    .Add(My.Resources.German17) '23
                    .Add(My.Resources.World17) '24
                End With
            End If
            Return imgList
        End Get
    End Property
    ''' <summary>
    ''' Each value is the ImageList position of the resource added at that index. For example,
    ''' Picture = 9 selects Image17, the tenth Add call. The member names follow this enum, not the
    ''' resource names.
    ''' </summary>
    Enum Type
        [Set] = 0
        [Server] = 1
        [ServerFailed] = 2
        [Account] = 3
        [AccountFailed] = 4
        [Newsgroup] = 5
        [NewsgroupNew] = 6
        [Message] = 7
        [Queue] = 8
        [Picture] = 9
        [Audio] = 10
        [Video] = 11
        [Archive] = 12
        [Drive] = 13
        [Statistic] = 14
        [Options] = 15
        [Info] = 16
        [Replace] = 17
        [Renumber] = 18
        [Speed] = 19
        [Part] = 20
        [References] = 21
        [Find] = 22
        [German] = 23
        [World] = 24
    End Enum
    ''' <summary>
    ''' Each function keeps its image in a Static local whose initializer runs only once per
    ''' function. The resource is read on the first call, and every later call returns that same
    ''' Image instance. A caller that disposes or draws on the returned image therefore changes it
    ''' for every other user.
    ''' </summary>
    Public Shared Function Account() As System.Drawing.Image
        Static img As Image = My.Resources.Account17
        Return img
    End Function
    Public Shared Function AccountFailed() As System.Drawing.Image
        Static img As Image = My.Resources.AccountFailed17
        Return img
    End Function
    Public Shared Function Action() As System.Drawing.Image
        Static img As Image = My.Resources.Action17
        Return img
    End Function
    ''' <summary>
    ''' The brackets around And, Date, Error, If, Not and Or escape Visual Basic keywords so they
    ''' can be used as function names.
    ''' </summary>
    Public Shared Function [And]() As System.Drawing.Image
        Static img As Image = My.Resources.And17
        Return img
    End Function
    Public Shared Function Audio() As System.Drawing.Image
        Static img As Image = My.Resources.Audio17
        Return img
    End Function
    Public Shared Function Archive() As System.Drawing.Image
        Static img As Image = My.Resources.Archive17
        Return img
    End Function
    ''' <summary>
    ''' The function name and the resource differ here: Date returns GroupDate17.
    ''' </summary>
    Public Shared Function [Date]() As System.Drawing.Image
        Static img As Image = My.Resources.GroupDate17
        Return img
    End Function
    Public Shared Function Drive() As System.Drawing.Image
        Static img As Image = My.Resources.Drive17
        Return img
    End Function
    Public Shared Function [Error]() As System.Drawing.Image
        Static img As Image = My.Resources.Error17
        Return img
    End Function
    Public Shared Function Folder() As System.Drawing.Image
        Static img As Image = My.Resources.Folder17
        Return img
    End Function
    Public Shared Function Highlight() As System.Drawing.Image
        Static img As Image = My.Resources.Highlight17
        Return img
    End Function
    Public Shared Function [If]() As System.Drawing.Image
        Static img As Image = My.Resources.If17
        Return img
    End Function
    Public Shared Function Library() As System.Drawing.Image
        Static img As Image = My.Resources.Library17
        Return img
    End Function
    Public Shared Function Message() As System.Drawing.Image
        Static img As Image = My.Resources.Message17
        Return img
    End Function
    Public Shared Function Newsgroup() As System.Drawing.Image
        Static img As Image = My.Resources.Newsgroup17
        Return img
    End Function
    Public Shared Function NewsgroupNew() As System.Drawing.Image
        Static img As Image = My.Resources.NewsgroupNew17
        Return img
    End Function
    Public Shared Function [Not]() As System.Drawing.Image
        Static img As Image = My.Resources.Not17
        Return img
    End Function
    Public Shared Function NZB() As System.Drawing.Image
        Static img As Image = My.Resources.Nzb17
        Return img
    End Function
    Public Shared Function [Or]() As System.Drawing.Image
        Static img As Image = My.Resources.Or17
        Return img
    End Function
    Public Shared Function Ok() As System.Drawing.Image
        Static img As Image = My.Resources.Ok17
        Return img
    End Function
    Public Shared Function Queue() As System.Drawing.Image
        Static img As Image = My.Resources.Queue17
        Return img
    End Function
    ''' <summary>
    ''' QueuePost through QueueArticle exist only as functions. The list holds only the plain
    ''' Queue17, at index 8.
    ''' </summary>
    Public Shared Function QueuePost() As System.Drawing.Image
        Static img As Image = My.Resources.QueuePost17
        Return img
    End Function
    Public Shared Function QueueOk() As System.Drawing.Image
        Static img As Image = My.Resources.QueueOk17
        Return img
    End Function
    Public Shared Function QueueFailed() As System.Drawing.Image
        Static img As Image = My.Resources.QueueFailed17
        Return img
    End Function
    Public Shared Function QueueList() As System.Drawing.Image
        Static img As Image = My.Resources.QueueList17
        Return img
    End Function
    Public Shared Function QueueGroup() As System.Drawing.Image
        Static img As Image = My.Resources.QueueGroup17
        Return img
    End Function
    Public Shared Function QueueXover() As System.Drawing.Image
        Static img As Image = My.Resources.QueueXover17
        Return img
    End Function
    Public Shared Function QueueXpat() As System.Drawing.Image
        Static img As Image = My.Resources.QueueXpat17
        Return img
    End Function
    Public Shared Function QueueArticle() As System.Drawing.Image
        Static img As Image = My.Resources.QueueArticle17
        Return img
    End Function
    ''' <summary>
    ''' This returns the same resource as Type.Picture in the list, Image17, but as a separate
    ''' object from the list's copy.
    ''' </summary>
    Public Shared Function Picture() As System.Drawing.Image
        Static img As Image = My.Resources.Image17
        Return img
    End Function
    Public Shared Function References() As System.Drawing.Image
        Static img As Image = My.Resources.References17
        Return img
    End Function
    Public Shared Function Repair() As System.Drawing.Image
        Static img As Image = My.Resources.Repair17
        Return img
    End Function
    Public Shared Function Save() As System.Drawing.Image
        Static img As Image = My.Resources.Save17
        Return img
    End Function
    Public Shared Function Server() As System.Drawing.Image
        Static img As Image = My.Resources.Server17
        Return img
    End Function
    Public Shared Function ServerFailed() As System.Drawing.Image
        Static img As Image = My.Resources.ServerFailed17
        Return img
    End Function
    Public Shared Function Speed() As System.Drawing.Image
        Static img As Image = My.Resources.Speed17
        Return img
    End Function
    Public Shared Function Split() As System.Drawing.Image
        Static img As Image = My.Resources.Split17
        Return img
    End Function
    ''' <summary>
    ''' The name and the resource differ here: Time returns Scheduled17.
    ''' </summary>
    Public Shared Function Time() As System.Drawing.Image
        Static img As Image = My.Resources.Scheduled17
        Return img
    End Function
    Public Shared Function Video() As System.Drawing.Image
        Static img As Image = My.Resources.Video17
        Return img
    End Function
End Class
