''' <summary>
''' The program's settings as a tree of plain values. Each leaf is kept in the registry through
''' Common.Settings under its dotted path, e.g. "Main.Form.Width". Every field starts at its
''' default; Load replaces it with the stored value, Save stores every value.
''' </summary>
Public Class Setting

    Private Shared Store As Common.Settings

    Public Shared Main As MainGroup
    Public Shared Options As OptionsGroup
    Public Shared Database As DatabaseGroup
    Public Shared Queue As QueueGroup
    Public Shared SelectByIcon As SelectByIconGroup
    Public Shared Test As TestGroup
    Public Shared Unpack As UnpackGroup

    Shared Sub New()
        Load()
    End Sub

    ''' <summary>
    ''' Starts from the defaults and reads every value the registry holds, as at a new start.
    ''' </summary>
    Public Shared Sub Load()
        Store = New Common.Settings
        Main = New MainGroup
        Options = New OptionsGroup
        Database = New DatabaseGroup
        Queue = New QueueGroup
        SelectByIcon = New SelectByIconGroup
        Test = New TestGroup
        Unpack = New UnpackGroup
        Walk(Nothing, GetType(Setting), False)
    End Sub

    Public Shared Sub Save()
        Walk(Nothing, GetType(Setting), True)
    End Sub

    ''' <summary>
    ''' Visits every public field of a group: nested groups are walked, values are read or written.
    ''' </summary>
    Private Shared Sub Walk(ByVal Group As Object, ByVal Type As Type, ByVal Write As Boolean)
        Dim Flags As Reflection.BindingFlags = If(Group Is Nothing, Reflection.BindingFlags.Static, Reflection.BindingFlags.Instance)
        For Each Field As Reflection.FieldInfo In Type.GetFields(Flags Or Reflection.BindingFlags.Public)
            Dim Value As Object = Field.GetValue(Group)
            If Field.FieldType.Name.EndsWith("Group") Then
                Walk(Value, Field.FieldType, Write)
            ElseIf Write Then
                Store.Write(Key(Field), Value)
            Else
                Field.SetValue(Group, Store.Read(Key(Field), Value))
            End If
        Next
    End Sub

    ''' <summary>
    ''' The dotted path of a value, e.g. "Options.Appearance.Colors.NormalItems".
    ''' </summary>
    Private Shared Function Key(ByVal Field As Reflection.FieldInfo) As String
        Key = Field.Name
        Dim Type As Type = Field.DeclaringType
        Do While Type IsNot GetType(Setting)
            Key = Type.Name.Substring(0, Type.Name.Length - 5) & "." & Key
            Type = Type.DeclaringType
        Loop
    End Function

#Region " Groups "
    Public Class MainGroup
        Public Form As New FormGroup
        Public Layout As New LayoutGroup
        Public Browser As New BrowserGroup
        Public List As New ListGroup
        Public Other As New OtherGroup
        Public Search As New SearchGroup

        Public Class FormGroup
            Public Width As Integer = 900
            Public Height As Integer = 650
            Public Left As Integer = 40
            Public Top As Integer = 40
            Public WindowState As FormWindowState = FormWindowState.Normal
        End Class

        Public Class LayoutGroup
            Public View As Integer
            Public Split As Integer
            Public SplitSpeedBar As Integer = 344
            Public SplitHelpBar As Integer = 484
            Public SplitBrowser As Integer = 147
            Public ToolBarVisible As Boolean = True
            Public WindowBarVisible As Boolean = True
            Public SpeedBarVisible As Boolean = True
            Public HelpVisible As Boolean = False
        End Class

        Public Class BrowserGroup
            Public AutoFit As Integer
            Public Zoom As Single = 1.0F
            Public Ratio As Integer
        End Class

        ''' <summary>
        ''' All and Criteria hold one entry per list, indexed by the Lists value.
        ''' </summary>
        Public Class ListGroup
            Public GroupBy As Integer
            Public All As Boolean() = New Boolean(11) {}
            Public Criteria As String() = New String(11) {}
            Public ThumbsVisible As Boolean
        End Class

        Public Class OtherGroup
            Public DeleteNzb As Boolean
            Public OpenNzbPath As String = Documents
            Public AddLibraryPath As String = Documents
            Public AddLibrarySubdirs As Boolean = True
            Public FileCopyMovePath As String = Documents
            Public FileCopyMoveOption As Boolean
            Public Pause As Boolean
            Public Threads As Integer = 2
            Public ManagerPath As String = Documents
        End Class

        ''' <summary>
        ''' Source 0 is the local database, higher values are web providers (Source - 1).
        ''' </summary>
        Public Class SearchGroup
            Public Source As Integer
            Public Newsgroup As String = ""
            Public Age As Integer = 30
            Public Maximum As Integer = 250
            Public Author As String = ""
            Public SizeMode As Integer
            Public Size As Integer
        End Class
    End Class

    Public Class OptionsGroup
        Public Behavior As New BehaviorGroup
        Public Appearance As New AppearanceGroup

        Public Class BehaviorGroup
            Public NoConfirmArtDel As Boolean
            Public DownloadFolder As String = Documents
        End Class

        Public Class AppearanceGroup
            Public Colors As New ColorsGroup

            Public Class ColorsGroup
                Public NormalItems As Color = Color.Black
                Public ProcessItems As Color = Color.Blue
                Public DisabledItems As Color = Color.Gray
                Public ProgressBarDone As Color = Color.LimeGreen
                Public ProgressBarPending As Color = Color.Orange
            End Class
        End Class
    End Class

    ''' <summary>
    ''' Retention is the number of days the servers keep an article.
    ''' </summary>
    Public Class DatabaseGroup
        Public KeepUnreadArticles As Boolean
        Public Retention As Integer = 30
    End Class

    Public Class QueueGroup
        Public Path As String = Documents
    End Class

    Public Class SelectByIconGroup
        Public LastUsedIndex As Integer
    End Class

    Public Class TestGroup
        Public Host As String = ""
        Public Account As String = ""
    End Class

    Public Class UnpackGroup
        Public ColumnWidths As Integer() = New Integer() {}
        Public Password As String = ""
        Public IncludingSubfolders As Boolean
        Public DeleteSources As Boolean
        Public FollowCurrentRow As Boolean = True
        Public SortColumn As Integer
        Public SortOrder As SortOrder = SortOrder.Ascending
    End Class
#End Region

    Private Shared ReadOnly Property Documents() As String
        Get
            Return Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        End Get
    End Property

End Class
