' SqlServerStandIn: a small stand-in for Microsoft SQL Server, for running and testing PriteDex where
' no SQL Server can be had. It is not SQL Server. It answers the part of TDS 7.4 that the program's
' System.Data.SqlClient calls use (pre-login without encryption, login 7, SQL batch, RPC
' sp_executesql, transaction-manager begin, commit and rollback) and hands every statement to
' SQLite: database X is the file X.db in the data folder.
' Start: mono SqlServerStandIn.exe <port> <data folder>
Module SqlServerStandIn
    Sub Main(args As String())
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Do
            Dim session As New TdsSession(listener.AcceptTcpClient(), args(1))
            Dim worker As New Thread(AddressOf session.Run) With {.IsBackground = True}
            worker.Start()
        Loop
    End Sub
End Module

Public Class TdsSession
    ' Latin1_General_CI_AS: LCID 1033 (code page 1252), sort id 0.
    Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H0}
    Private ReadOnly stream As NetworkStream
    Private ReadOnly dataFolder As String
    Private ReadOnly reply As New MemoryStream
    Private ReadOnly w As New BinaryWriter(reply)
    Private db As SqliteConnection
    Private packetSize As Integer = 4096
    Private inTransaction As Boolean

    Public Sub New(client As TcpClient, dataFolder As String)
        stream = client.GetStream()
        Me.dataFolder = dataFolder
    End Sub

    Public Sub Run()
        Dim type As Byte, reset As Boolean
        Try
            Dim msg = ReadMessage(type, reset)
            Do While msg IsNot Nothing
                ' A pooled connection's reuse: the session is reset, so a transaction left open ends.
                If reset AndAlso inTransaction Then Execute("ROLLBACK") : inTransaction = False
                Try
                    Select Case type
                        Case &H12 : PreLogin()
                        Case &H10 : Login(msg)
                        Case &H1 : Query(Encoding.Unicode.GetString(msg, BitConverter.ToInt32(msg, 0), msg.Length - BitConverter.ToInt32(msg, 0)), {}, &HFD)
                        Case &H3 : Rpc(msg)
                        Case &HE : Transaction(msg)
                        Case Else : Throw New NotSupportedException("The stand-in does not take TDS message type " & type & ".")
                    End Select
                Catch ex As Exception
                    reply.SetLength(0)
                    ' Every failure is sent as error 50000 at severity 16 carrying the exception's
                    ' own message (for a SQLite error, SQLite's text), unlike SQL Server, which
                    ' gives each error its own number and severity.
                    ErrorToken(50000, 16, ex.Message)
                    Done(If(type = &H3, &HFE, &HFD), 2, 0, 0)
                End Try
                Send()
                If type = &H10 Then
                    If db Is Nothing Then Exit Do
                    packetSize = BitConverter.ToInt32(msg, 8)
                End If
                msg = ReadMessage(type, reset)
            Loop
        Catch ex As IOException
        Finally
            stream.Close()
            If db IsNot Nothing Then db.Close()
        End Try
    End Sub

    ' Reads one message, which may come in several packets; Nothing when the client has gone.
    Private Function ReadMessage(ByRef type As Byte, ByRef reset As Boolean) As Byte()
        Dim message As New MemoryStream
        Dim header(7) As Byte
        reset = False
        Do
            If Not ReadFully(header) Then Return Nothing
            type = header(0)
            reset = reset Or (header(1) And &H8) <> 0
            Dim body(header(2) * 256 + header(3) - 9) As Byte
            If Not ReadFully(body) Then Return Nothing
            message.Write(body, 0, body.Length)
        Loop Until (header(1) And 1) = 1
        Return message.ToArray()
    End Function

    Private Function ReadFully(buffer As Byte()) As Boolean
        Dim count = 0
        Do While count < buffer.Length
            Dim n = stream.Read(buffer, count, buffer.Length - count)
            If n = 0 Then Return False
            count += n
        Loop
        Return True
    End Function

    ' Sends the reply built so far as tabular-result packets of the negotiated size.
    Private Sub Send()
        Dim data = reply.ToArray()
        reply.SetLength(0)
        Dim offset = 0, packetId = 1, last As Boolean
        Do
            Dim size = Math.Min(packetSize - 8, data.Length - offset)
            last = offset + size = data.Length
            Dim header As Byte() = {4, If(last, 1, 0), (size + 8) >> 8, (size + 8) And 255, 0, 51, packetId And 255, 0}
            stream.Write(header, 0, 8)
            stream.Write(data, offset, size)
            offset += size
            packetId += 1
        Loop Until last
    End Sub

    ' Joins numbers (little-endian, at their own width), byte arrays and UCS-2 strings.
    Private Shared Function Bytes(ParamArray parts As Object()) As Byte()
        Dim m As New MemoryStream, b As New BinaryWriter(m)
        For Each part In parts
            If TypeOf part Is String Then b.Write(Encoding.Unicode.GetBytes(part)) Else b.Write(part)
        Next
        Return m.ToArray()
    End Function

    Private Shared Function BVarChar(text As String) As Byte()
        Return Bytes(CByte(text.Length), text)
    End Function

    Private Sub Token(type As Byte, ParamArray parts As Object())
        Dim body = Bytes(parts)
        w.Write(type)
        w.Write(CUShort(body.Length))
        w.Write(body)
    End Sub

    Private Sub Done(type As Byte, status As Integer, command As Integer, count As Long)
        w.Write(type)
        w.Write(CUShort(status))
        w.Write(CUShort(command))
        w.Write(count)
    End Sub

    Private Sub ErrorToken(number As Integer, severity As Byte, text As String)
        Token(&HAA, number, CByte(1), severity, CUShort(text.Length), text, BVarChar("SQLSTANDIN"), BVarChar(""), 1)
    End Sub

    Private Sub PreLogin()
        ' Version, encryption 2 (not supported), instance 0 (found), MARS 0 (off); then their data.
        w.Write(New Byte() {0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF,
                            15, 0, 7, &HD0, 0, 0, 2, 0, 0})
    End Sub

    ' A login 7 field: its offset and length in characters stand at the given place.
    Private Shared Function LoginField(msg As Byte(), at As Integer) As String
        Return Encoding.Unicode.GetString(msg, BitConverter.ToUInt16(msg, at), BitConverter.ToUInt16(msg, at + 2) * 2)
    End Function

    Private Sub Login(msg As Byte())
        Dim database = LoginField(msg, 68)
        Dim file = Path.Combine(dataFolder, database & ".db")
        ' The password is never checked and the user name only appears in the error text; a login
        ' succeeds whenever the named database file exists, unlike SQL Server, which rejects
        ' credentials that do not match.
        If database = "" OrElse Not IO.File.Exists(file) Then
            ErrorToken(4060, 11, String.Format("Cannot open database ""{0}"" requested by the login. The login failed.", database))
            ErrorToken(18456, 14, String.Format("Login failed for user '{0}'.", LoginField(msg, 40)))
            Done(&HFD, 2, 0, 0)
            Return
        End If
        db = New SqliteConnection("Data Source=" & file)
        db.Open()
        Token(&HE3, CByte(1), BVarChar(database), BVarChar("master"))
        Token(&HE3, CByte(7), CByte(5), Collation, CByte(0))
        Token(&HE3, CByte(4), BVarChar(BitConverter.ToInt32(msg, 8).ToString()), BVarChar(packetSize.ToString()))
        Token(&HAD, CByte(1), New Byte() {&H74, 0, 0, 4}, BVarChar("SQL Server stand-in"), New Byte() {15, 0, 7, &HD0})
        Done(&HFD, 0, 0, 0)
    End Sub

    ' Runs the SQL on SQLite and answers each result set as NVARCHAR columns, then the row count.
    Private Sub Query(sql As String, parameters As IEnumerable(Of SqliteParameter), doneType As Byte)
        Using cmd As New SqliteCommand(sql, db)
            For Each p In parameters
                cmd.Parameters.Add(p)
            Next
            Using r = cmd.ExecuteReader()
                Do
                    If r.FieldCount > 0 Then
                        w.Write(CByte(&H81))
                        w.Write(CUShort(r.FieldCount))
                        For i = 0 To r.FieldCount - 1
                            ' User type, flags (nullable), NVARCHAR(4000) in the collation, the name.
                            w.Write(Bytes(0, CUShort(1), CByte(&HE7), CUShort(8000), Collation, BVarChar(r.GetName(i))))
                        Next
                        Dim rows = 0L
                        Do While r.Read()
                            w.Write(CByte(&HD1))
                            For i = 0 To r.FieldCount - 1
                                If r.IsDBNull(i) Then
                                    w.Write(UShort.MaxValue)
                                Else
                                    Dim text = Encoding.Unicode.GetBytes(Convert.ToString(r.GetValue(i), CultureInfo.InvariantCulture))
                                    w.Write(CUShort(text.Length))
                                    w.Write(text)
                                End If
                            Next
                            rows += 1
                        Loop
                        Done(If(doneType = &HFE, &HFF, &HFD), &H11, &HC1, rows)
                    End If
                Loop While r.NextResult()
                Done(doneType, If(r.RecordsAffected < 0, 0, &H10), 0, Math.Max(r.RecordsAffected, 0))
            End Using
        End Using
    End Sub

    ' sp_executesql: the statement, the parameter list, then the parameters, bound by name.
    Private Sub Rpc(msg As Byte())
        Dim pos = BitConverter.ToInt32(msg, 0)
        ' Only sp_executesql is run; SQL Server runs any procedure called by RPC.
        If BitConverter.ToUInt16(msg, pos) <> &HFFFF OrElse BitConverter.ToUInt16(msg, pos + 2) <> 10 Then
            Throw New NotSupportedException("The stand-in runs sp_executesql only.")
        End If
        pos += 6
        Dim values As New List(Of SqliteParameter)
        Do While pos < msg.Length
            Dim name = Encoding.Unicode.GetString(msg, pos + 1, msg(pos) * 2)
            pos += 2 + msg(pos) * 2
            Dim type = msg(pos)
            Dim unicode = type = &HE7 OrElse type = &HEF
            If Not (unicode OrElse type = &HA7 OrElse type = &HAF) OrElse BitConverter.ToUInt16(msg, pos + 1) = &HFFFF Then
                Throw New NotSupportedException("The stand-in takes parameters of up to 8000 bytes of text only.")
            End If
            Dim codePage = New CultureInfo(BitConverter.ToInt32(msg, pos + 3) And &HFFFFF).TextInfo.ANSICodePage
            Dim length = BitConverter.ToUInt16(msg, pos + 8)
            pos += 10
            Dim value As Object = DBNull.Value
            If length <> &HFFFF Then
                value = If(unicode, Encoding.Unicode, Encoding.GetEncoding(codePage)).GetString(msg, pos, length)
                pos += length
            End If
            values.Add(New SqliteParameter(name, value))
        Loop
        Query(values(0).Value, values.Skip(2), &HFE)
    End Sub

    Private Sub Execute(sql As String)
        Using cmd As New SqliteCommand(sql, db)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ' Transaction-manager begin (5), commit (7) and rollback (8) of the session's one transaction.
    Private Sub Transaction(msg As Byte())
        Dim request = BitConverter.ToUInt16(msg, BitConverter.ToInt32(msg, 0))
        ' The descriptor is always the same value and only one open transaction per session is
        ' tracked, unlike SQL Server, which gives each transaction its own descriptor.
        Dim descriptor = Bytes(CByte(8), 1L)
        Select Case request
            Case 5
                Execute("BEGIN")
                Token(&HE3, CByte(8), descriptor, CByte(0))
            Case 7
                Execute("COMMIT")
                Token(&HE3, CByte(9), CByte(0), descriptor)
            Case 8
                Execute("ROLLBACK")
                Token(&HE3, CByte(10), CByte(0), descriptor)
            Case Else
                Throw New NotSupportedException("The stand-in does not take transaction request " & request & ".")
        End Select
        inTransaction = request = 5
        Done(&HFD, 0, 0, 0)
    End Sub
End Class
