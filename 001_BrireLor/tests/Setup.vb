Imports System.IO.Pipes
Imports System.Threading

''' <summary>
''' All classes marked with this collection share one Setup, made before the first of them runs and
''' disposed after the last; xUnit runs their tests one at a time.
''' </summary>
<CollectionDefinition("BrireLor")>
Public Class BrireLorCollection
    Implements ICollectionFixture(Of Setup)
End Class

''' <summary>
''' Starts BrireLor's tables as InitializeBrireLor does, on the installed reference databases, and
''' its pipe server on a thread; Pipe sends one request as a client does. Q ends the server.
''' </summary>
Public Class Setup
    Implements IDisposable

    Friend Shared Server As Global.BrireLor.BrireLor

    Public Sub New()
        Initialization.Info = New SupplierInfo()
        Initialization.Options = New Settings
        Initialization.Options.Load()
        Initialization.StoreSortPatterns()
        ' ReadFonts fills AllFonts, and LoadFontCodes builds its lookup and code tables from it,
        ' so the two must stay in this order.
        Assert.True(Initialization.ReadFonts())
        FontFunctions.LoadFontCodes()
        Initialization.SyllablePattern = New Text.RegularExpressions.Regex(CStr(LaoStrings.BuildSyllablePattern()))
        Romanization.ReadRomanTable(0)
        LaoDictionary.Read()
        ThaiDictionary.Initialize()
        Server = New Global.BrireLor.BrireLor
        ' A background thread cannot keep the test process alive.
        Dim t As New Thread(AddressOf Server.WaitForRequest) With {.IsBackground = True}
        t.Start()
    End Sub

    Friend Shared Function Send(ByVal data() As Byte) As String
        Using client As New NamedPipeClientStream("BrireLor")
            client.Connect(5000)
            client.Write(data, 0, data.Length)
            client.Flush()
            ' The reply starts with a two-byte little-endian length: bytes 10 and 0 give 10 bytes,
            ' or five UTF-16 characters. At a closed pipe ReadByte returns -1, so n comes out
            ' negative.
            Dim n As Integer = client.ReadByte() + 256 * client.ReadByte()
            If n < 0 Then Return Nothing
            Dim reply(n - 1) As Byte
            Dim got As Integer = 0
            ' Read can return fewer bytes than asked, so it is repeated until all n have arrived.
            While got < n
                got += client.Read(reply, got, n - got)
            End While
            Return System.Text.Encoding.Unicode.GetString(reply)
        End Using
    End Function

    Friend Shared Function Pipe(ByVal request As Char, ByVal opt As Byte, ByVal text As String) As String
        ' A request is the letter's byte, the option byte and the text in UTF-16LE with no length,
        ' so Pipe("F"c, 0, "Arial") sends 12 bytes.
        Dim data As New List(Of Byte) From {CByte(AscW(request)), opt}
        data.AddRange(System.Text.Encoding.Unicode.GetBytes(text))
        Return Send(data.ToArray)
    End Function

    ''' <summary>
    ''' Runs SQL with ? values on the Thai-Lao database, through the program's OleDb classes.
    ''' </summary>
    Friend Shared Sub ThaiLaoSql(ByVal sql As String, ByVal ParamArray values() As Object)
        Using connect = Initialization.ConnectCyteNexDatabase(True)
            connect.Open()
            Dim command As Object = Activator.CreateInstance(connect.GetType().Assembly.GetType("System.Data.OleDb.OleDbCommand"), sql, connect)
            ' OleDb binds ? parameters by position, so the values must come in the order of the ?s
            ' in sql.
            For Each value As Object In values
                command.Parameters.AddWithValue("?", value)
            Next
            command.ExecuteNonQuery()
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Pipe("Q"c, 0, "")
    End Sub
End Class
