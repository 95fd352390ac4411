' Holds the main window's state: one instance each of the manager, file processor, NZB search,
' thumbnail and updater components, the view lists, and the newsgroup, search results and row text
' now shown, then releases its component container on disposal.
Imports System.Threading, System.ComponentModel, System.Runtime.Serialization.Formatters.Binary
Imports System.Windows.Forms
Imports System.Drawing
Imports System.IO
Imports Microsoft.Win32

Partial Public Class MainForm
    Inherits MyForm

    Private components As System.ComponentModel.IContainer

#Region "Private Properties"

#Region "Components"
    Public WithEvents Manager As New Manager

#Region "Commandline File Processor"
    Public WithEvents FileProcessor As New FileProcessor
#End Region

    Public WithEvents NzbSearch As New Nzb.Search

    Private WithEvents Thumbs As New Thumbnails

    ' Allow program updating directly from website
    Private WithEvents Updater As New Common.Updater("http://updates.example/altavik.exe")
#End Region

#Region "Lists"
    ''' <summary>
    ''' VB array bounds are inclusive, so this holds eight Lists, indices 0 to 7.
    ''' </summary>
    Private ViewList(7) As Lists
#End Region

#Region "Currently Displayed Info"

    Private CurrentNewsgroup As String = String.Empty
    Private Search As New ArticleList
    ''' <summary>
    ''' Twelve entries, indices 0 to 11.
    ''' </summary>
    Private CurrentRowText(11) As String

#End Region

#End Region

#Region "Public Properties"


#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on an explicit dispose and only when it exists; the base
        ' dispose always runs.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
