' Stand-in (stubs/) for the back office's SQL Server. A console program that answers Mono's
' SqlClient over TDS on 127.0.0.1 and runs each SQL batch in SQLite, one database file per Initial
' Catalog in FOLDER, with the back office's tables V02 and J35 made when missing. Any login is
' taken. Columns go back as nvarchar; a failing batch goes back as an error. The catalogs named on
' the command line are made at once, so that their tables can be filled before any login.
'   usage: TdsServer.exe PORT FOLDER [CATALOG...]
Module TdsServer

    Public Folder As String

    Function Main(ByVal args As String()) As Integer
        If args.Length < 2 Then
            Console.Error.WriteLine("usage: TdsServer.exe PORT FOLDER [CATALOG...]")
            Return 2
        End If
        Folder = args(1)
        Directory.CreateDirectory(Folder)
        For Each catalog As String In args.Skip(2)
            OpenCatalog(catalog).Close()
        Next
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Console.WriteLine("TdsServer listening on 127.0.0.1," & args(0) & ", databases in " & Folder)
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim worker As New Threading.Thread(Sub() Call New Session(client).Run()) With {.IsBackground = True}
            worker.Start()
        Loop
    End Function

    ''' <summary>The catalog's database, with V02 and J35 made when missing.</summary>
    Function OpenCatalog(ByVal catalog As String) As SqliteConnection
        Dim db As New SqliteConnection("Data Source=" & Path.Combine(Folder, catalog & ".db") & ";Default Timeout=10")
        db.Open()
        Using cmd As New SqliteCommand("CREATE TABLE IF NOT EXISTS V02 (V02_00A nvarchar(1), V02_01 nvarchar(8), V02_02 nvarchar(10), V02_03 nvarchar(12), V02_12 nvarchar(8));" & _
                                       "CREATE TABLE IF NOT EXISTS J35 (J35_01 nvarchar(8), J35_02 datetime, J35_03 nvarchar(20), J35_06 nvarchar(8), J35_09 nvarchar(30), J35_50 int, J35_52 decimal(9,0), J35_96 nvarchar(8), J35_97 datetime)", db)
            cmd.ExecuteNonQuery()
        End Using
        Return db
    End Function

End Module

''' <summary>One client connection: pre-login, login, then SQL batches until it closes.</summary>
Class Session
    Private Const PacketSize As Integer = 4096
    Private ReadOnly Client As TcpClient
    Private ReadOnly Net As NetworkStream
    Private Db As SqliteConnection
    ''' <summary>The client's TDS version, as LOGIN7 gives it; 7.2 and later widen some fields.</summary>
    Private Version As UInteger = &H71000001UI

    Public Sub New(ByVal client As TcpClient)
        Me.Client = client
        Net = client.GetStream()
    End Sub

    Public Sub Run()
        Try
            Do
                Dim type As Byte
                Dim message As Byte() = ReadMessage(type)
                If message Is Nothing Then Exit Do
                Select Case type
                    Case &H12 : Send(PreLoginAnswer())
                    Case &H10 : Send(Login(message))
                    Case &H1 : Send(Batch(message))
                    Case &H6 : Send(Done(&H20, 0))
                    Case Else : Send(Failure("unsupported TDS message type " & type))
                End Select
            Loop
        Catch ex As IOException
        Finally
            If Db IsNot Nothing Then Db.Close()
            Client.Close()
        End Try
    End Sub

    Private ReadOnly Property Wide As Boolean
        Get
            Return Version >= &H72000000UI
        End Get
    End Property

    ''' <summary>A whole message: the payloads of its packets up to the one marked last.</summary>
    Private Function ReadMessage(ByRef type As Byte) As Byte()
        Dim message As New MemoryStream
        Do
            Dim header As Byte() = ReadBytes(8)
            If header Is Nothing Then Return Nothing
            type = header(0)
            message.Write(ReadBytes(header(2) * 256 + header(3) - 8), 0, header(2) * 256 + header(3) - 8)
            If (header(1) And 1) = 1 Then Return message.ToArray()
        Loop
    End Function

    Private Function ReadBytes(ByVal count As Integer) As Byte()
        Dim data(count - 1) As Byte
        Dim got As Integer = 0
        While got < count
            Dim n As Integer = Net.Read(data, got, count - got)
            If n = 0 Then Return Nothing
            got += n
        End While
        Return data
    End Function

    ''' <summary>Sends a tabular result, cut into packets.</summary>
    Private Sub Send(ByVal data As Byte())
        Dim offset As Integer = 0
        Do
            Dim size As Integer = Math.Min(PacketSize - 8, data.Length - offset)
            Dim last As Boolean = offset + size = data.Length
            Dim header As Byte() = {4, CByte(If(last, 1, 0)), CByte((size + 8) \ 256), CByte((size + 8) Mod 256), 0, 0, 1, 0}
            Net.Write(header, 0, 8)
            Net.Write(data, offset, size)
            offset += size
            If last Then Exit Do
        Loop
    End Sub

    ''' <summary>Server version 9.0, no encryption.</summary>
    Private Shared Function PreLoginAnswer() As Byte()
        Return New Byte() {0, 0, 11, 0, 6, 1, 0, 17, 0, 1, &HFF, 9, 0, 0, 0, 0, 0, 2}
    End Function

    ''' <summary>Takes any login and opens the database of its Initial Catalog.</summary>
    Private Function Login(ByVal m As Byte()) As Byte()
        Version = BitConverter.ToUInt32(m, 4)
        Dim catalog As String = Encoding.Unicode.GetString(m, BitConverter.ToUInt16(m, 68), BitConverter.ToUInt16(m, 70) * 2)
        If catalog = "" Then catalog = "master"
        Db = TdsServer.OpenCatalog(catalog)
        Dim w As New TokenWriter
        w.EnvChange(1, catalog, "master")
        w.EnvChange(4, PacketSize.ToString(), "4096")
        Dim ack As New TokenWriter
        ack.Byte1(1)
        ack.Bytes(BitConverter.GetBytes(Version).Reverse().ToArray())
        ack.BVarChar("TdsServer")
        ack.Bytes(New Byte() {9, 0, 0, 0})
        w.Token(&HAD, ack)
        w.Bytes(Done(0, 0))
        Return w.ToArray()
    End Function

    ''' <summary>Runs the batch in SQLite and answers with its rows, or its row count.</summary>
    Private Function Batch(ByVal m As Byte()) As Byte()
        Dim skip As Integer = If(Wide, BitConverter.ToInt32(m, 0), 0)
        Dim sql As String = TSql.ToSqlite(Encoding.Unicode.GetString(m, skip, m.Length - skip))
        Try
            Dim w As New TokenWriter
            Using cmd As New SqliteCommand(sql, Db)
                Using r As SqliteDataReader = cmd.ExecuteReader()
                    If r.FieldCount = 0 Then
                        w.Bytes(Done(&H10, Math.Max(r.RecordsAffected, 0)))
                        Return w.ToArray()
                    End If
                    w.Byte1(&H81)
                    w.UShort2(r.FieldCount)
                    For i As Integer = 0 To r.FieldCount - 1
                        If Wide Then w.UInt4(0) Else w.UShort2(0)
                        w.UShort2(1)
                        w.Byte1(&HE7)
                        w.UShort2(8000)
                        w.Bytes(New Byte() {9, 4, &HD0, 0, &H34})
                        w.BVarChar(r.GetName(i))
                    Next
                    Dim rows As Integer = 0
                    While r.Read()
                        w.Byte1(&HD1)
                        For i As Integer = 0 To r.FieldCount - 1
                            If r.IsDBNull(i) Then
                                w.UShort2(&HFFFF)
                            Else
                                Dim text As Byte() = Encoding.Unicode.GetBytes(Convert.ToString(r.GetValue(i), Globalization.CultureInfo.InvariantCulture))
                                w.UShort2(text.Length)
                                w.Bytes(text)
                            End If
                        Next
                        rows += 1
                    End While
                    w.Bytes(Done(&H10, rows))
                End Using
            End Using
            Return w.ToArray()
        Catch ex As Exception
            Return Failure(ex.Message)
        End Try
    End Function

    Private Function Failure(ByVal message As String) As Byte()
        Dim e As New TokenWriter
        e.UInt4(50000)
        e.Byte1(1)
        e.Byte1(16)
        e.UShort2(message.Length)
        e.Bytes(Encoding.Unicode.GetBytes(message))
        e.BVarChar("TdsServer")
        e.BVarChar("")
        If Wide Then e.UInt4(1) Else e.UShort2(1)
        Dim w As New TokenWriter
        w.Token(&HAA, e)
        w.Bytes(Done(&H2, 0))
        Return w.ToArray()
    End Function

    Private Function Done(ByVal status As Integer, ByVal rows As Integer) As Byte()
        Dim w As New TokenWriter
        w.Byte1(&HFD)
        w.UShort2(status)
        w.UShort2(0)
        w.UInt4(rows)
        If Wide Then w.UInt4(0)
        Return w.ToArray()
    End Function
End Class

''' <summary>Little-endian token bytes, as TDS writes them.</summary>
Class TokenWriter
    Private ReadOnly Data As New MemoryStream

    Public Sub Byte1(ByVal b As Integer)
        Data.WriteByte(CByte(b))
    End Sub

    Public Sub UShort2(ByVal v As Integer)
        Bytes(BitConverter.GetBytes(CUShort(v And &HFFFF)))
    End Sub

    Public Sub UInt4(ByVal v As Integer)
        Bytes(BitConverter.GetBytes(v))
    End Sub

    Public Sub Bytes(ByVal b As Byte())
        Data.Write(b, 0, b.Length)
    End Sub

    ''' <summary>A string with its length in characters in one byte.</summary>
    Public Sub BVarChar(ByVal s As String)
        Byte1(s.Length)
        Bytes(Encoding.Unicode.GetBytes(s))
    End Sub

    ''' <summary>A token with a two-byte length.</summary>
    Public Sub Token(ByVal type As Integer, ByVal body As TokenWriter)
        Byte1(type)
        UShort2(CInt(body.Data.Length))
        Bytes(body.ToArray())
    End Sub

    Public Sub EnvChange(ByVal type As Integer, ByVal newValue As String, ByVal oldValue As String)
        Dim e As New TokenWriter
        e.Byte1(type)
        e.BVarChar(newValue)
        e.BVarChar(oldValue)
        Token(&HE3, e)
    End Sub

    Public Function ToArray() As Byte()
        Return Data.ToArray()
    End Function
End Class
