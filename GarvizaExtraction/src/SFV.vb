Option Compare Text
Option Strict On
Option Explicit On
''' <summary>Checks files against the CRC32 values of an .sfv file</summary>
Public Class SFV
    ''' <summary>One file listed in the .sfv file</summary>
    Public Class Item
        Public Enum Results
            ''' <summary>
            ''' Ok is the zero value, so an item reads Ok until Verify sets its result.
            ''' </summary>
            Ok
            Failed
        End Enum
        ''' <summary>
        ''' Filename already uses the platform separator, and Crc is the value parsed from the .sfv
        ''' line.
        ''' </summary>
        Friend Filename As String, Crc As UInteger
        Private _Result As Results
        Friend Sub New(ByVal Filename As String, ByVal Crc As UInteger)
            Me.Filename = Filename : Me.Crc = Crc
        End Sub
        ''' <summary>Failed when the file is missing, unreadable or its CRC32 differs</summary>
        Public Property Result() As Results
            Get
                Return _Result
            End Get
            Friend Set(ByVal value As Results)
                _Result = value
            End Set
        End Property
    End Class
    Public Event Verified(ByVal sender As SFV, ByVal e As Generic.List(Of Item))
    ''' <summary>
    ''' Read appends to this list, so a second Read adds to the items of the first. Verify checks
    ''' them all, and Verified hands over this same list.
    ''' </summary>
    Private Items As New Generic.List(Of Item)
    Private Context As Threading.SynchronizationContext = Threading.SynchronizationContext.Current
    ''' <summary>
    ''' The table is built once for the type and shared by every Crc32 call.
    ''' </summary>
    Private Shared ReadOnly Table As UInteger() = MakeTable()
    ''' <summary>Reads the "name CRC32" lines of an .sfv file; lines starting with ";" are comments</summary>
    Public Sub Read(ByVal SfvFile As String)
        For Each Line As String In IO.File.ReadAllLines(SfvFile)
            Line = Line.Trim
            ' The last space splits the name from the value, so "my file.bin 1A2B3C4D" keeps the
            ' name "my file.bin". Space > 0 requires a name before it.
            Dim Space As Integer = Line.LastIndexOf(" "c)
            Dim Crc As UInteger
            If Not Line.StartsWith(";") AndAlso Space > 0 AndAlso _
                        UInteger.TryParse(Line.Substring(Space + 1), Globalization.NumberStyles.HexNumber, Nothing, Crc) Then
                Items.Add(New Item(Line.Substring(0, Space).Trim.Replace("\"c, IO.Path.DirectorySeparatorChar), Crc))
            End If
        Next
    End Sub
    ''' <summary>Checks the files in the folder; Verified follows</summary>
    Public Sub Verify(ByVal Folder As String)
        Common.Background(Sub()
                              For Each It As Item In Items
                                  Try
                                      ' A missing file or folder throws an IOException, which
                                      ' marks the item Failed instead of stopping the loop.
                                      It.Result = If(Crc32(IO.Path.Combine(Folder, It.Filename)) = It.Crc, Item.Results.Ok, Item.Results.Failed)
                                  Catch ex As IO.IOException
                                      It.Result = Item.Results.Failed
                                  Catch ex As UnauthorizedAccessException
                                      It.Result = Item.Results.Failed
                                  End Try
                              Next
                              ' The event is posted once, after every item has been checked.
                              Common.Post(Context, Sub() RaiseEvent Verified(Me, Items))
                          End Sub)
    End Sub
    Private Shared Function Crc32(ByVal File As String) As UInteger
        Dim c As UInteger = &HFFFFFFFFUI
        Using fs As New IO.FileStream(File, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
            Dim Buffer(65535) As Byte, n As Integer
            ' Each byte picks a table entry by the low byte of c Xor that byte, and the loop reads
            ' until Read returns 0. An empty file leaves c at all ones, so its CRC32 is 0.
            Do
                n = fs.Read(Buffer, 0, Buffer.Length)
                For i As Integer = 0 To n - 1
                    c = Table(CInt((c Xor Buffer(i)) And &HFFUI)) Xor (c >> 8)
                Next
            Loop While n > 0
        End Using
        Return Not c
    End Function
    Private Shared Function MakeTable() As UInteger()
        Dim t(255) As UInteger
        For n As Integer = 0 To 255
            Dim c As UInteger = CUInt(n)
            For k As Integer = 1 To 8
                ' Eight shifts per byte value, with the xor applied wherever the low bit was set,
                ' give the table entry for that value.
                c = If((c And 1UI) <> 0, &HEDB88320UI Xor (c >> 1), c >> 1)
            Next
            t(n) = c
        Next
        Return t
    End Function
End Class
