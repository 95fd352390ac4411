Option Compare Text

''' <summary>
''' Asks for one file or folder, with an optional check box. Filename and OptionChecked change
''' only when OK is clicked.
''' </summary>
Public Class FileselectForm

    ''' <summary>
    ''' File mode offers an open-file dialog and checks for a file; Folder mode relabels the box,
    ''' offers a folder browser and checks for a directory.
    ''' </summary>
    Public Enum Modes
        File
        Folder
    End Enum

    Public Mode As Modes = Modes.File
    ''' <summary>
    ''' Extension of the files offered by "..." in File mode, such as ".nzb".
    ''' </summary>
    Public Extension As String
    ''' <summary>
    ''' In File mode this also sets CheckFileExists on the browse dialog, and on OK the typed name
    ''' must exist as a file or folder, according to Mode.
    ''' </summary>
    Public MustExist As Boolean
    ''' <summary>
    ''' Text of the check box; without one the box is hidden.
    ''' </summary>
    Public OptionText As String

    Private _Filename As String
    Private _OptionChecked As Boolean

    Public Property Filename() As String
        Get
            Return _Filename
        End Get
        Set(ByVal value As String)
            _Filename = value
        End Set
    End Property

    Public Property OptionChecked() As Boolean
        Get
            Return _OptionChecked
        End Get
        Set(ByVal value As Boolean)
            _OptionChecked = value
        End Set
    End Property

    Private Sub FileselectForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Only Folder mode relabels the box; File mode keeps the label it already has.
        If Mode = Modes.Folder Then labFilename.Text = Translate("&Folder")
        typFilename.Value = _Filename
        ' With OptionText Nothing or empty, the box is hidden and OptionChecked keeps its preset
        ' value when OK is clicked.
        chkOption.Visible = Not String.IsNullOrEmpty(OptionText)
        chkOption.Text = Translate(OptionText)
        chkOption.Checked = _OptionChecked
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        If Mode = Modes.Folder Then
            Using Dialog As New FolderBrowserDialog
                ' The browser starts in the typed folder only when that folder exists; otherwise
                ' it opens at its own default.
                If IO.Directory.Exists(typFilename.Text) Then Dialog.SelectedPath = typFilename.Text
                If Dialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then typFilename.Value = Dialog.SelectedPath
            End Using
        Else
            Using Dialog As New OpenFileDialog
                Dialog.CheckFileExists = MustExist
                If Not String.IsNullOrEmpty(Extension) Then
                    ' Extension ".nzb" gives "*.nzb|*.nzb|All files|*.*" (with the translated
                    ' label): two filter entries, and the extension entry is shown first.
                    Dialog.Filter = String.Format("*{0}|*{0}|{1}|*.*", Extension, Translate("All files"))
                End If
                If typFilename.Text <> "" Then
                    ' Typed "D:\a\b.nzb" opens the dialog in "D:\a" with "b.nzb" preselected.
                    Dialog.InitialDirectory = IO.Path.GetDirectoryName(typFilename.Text)
                    Dialog.FileName = IO.Path.GetFileName(typFilename.Text)
                End If
                If Dialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then typFilename.Value = Dialog.FileName
            End Using
        End If
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' The required box refuses to be left empty; Validate asks it.
        If Not ValidateChildren() Then Return

        Dim Name As String = CStr(typFilename.Value)
        If MustExist Then
            Dim Exists As Boolean = If(Mode = Modes.Folder, IO.Directory.Exists(Name), IO.File.Exists(Name))
            If Not Exists Then
                MessageForm.Open(String.Format(Translate("{0} does not exist."), Name), "OK", MessageForm.Images.Warning, Me)
                typFilename.Focus()
                ' Returning without setting DialogResult keeps the dialog open and leaves Filename
                ' and OptionChecked unchanged.
                Return
            End If
        End If

        _Filename = Name
        _OptionChecked = chkOption.Checked
        ' Setting DialogResult closes the modal form, and ShowDialog returns OK.
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

End Class
