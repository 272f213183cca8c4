' SqlServerStandIn: a stand-in for SQL Server, for running and testing the order search dialog where no SQL
' Server can be had. It listens on 127.0.0.1 at the port given first on its command line and speaks the part of
' TDS (Microsoft's open specification [MS-TDS]) that SqlClient uses: PRELOGIN without encryption, LOGIN7 and
' sp_executesql. Each statement runs on an in-memory SQLite database, which the .sql files named
' after the port fill at start, in order. ISNULL, a keyword in SQLite, is handed to it as IFNULL.
Module SqlServerStandIn

    Private ReadOnly Db As New SqliteConnection("Data Source=:memory:")
    Private ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    ' PRELOGIN answer: VERSION 11.0, ENCRYPTION not supported.
    Private ReadOnly PreloginAnswer As Byte() = {0, 0, 11, 0, 6, 1, 0, 17, 0, 1, &HFF, 11, 0, 0, 0, 0, 0, 2}

    Sub Main(ByVal args As String())
        Db.Open()
        For Each file In args.Skip(1)
            Using cmd As New SqliteCommand(IO.File.ReadAllText(file), Db)
                cmd.ExecuteNonQuery()
            End Using
        Next
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Do
            Dim client = listener.AcceptTcpClient()
            Call New Threading.Thread(Sub() Serve(client)).Start()
        Loop
    End Sub

    ' Answers one connection's messages until the client closes it.
    Private Sub Serve(ByVal client As TcpClient)
        Using client
            Dim s = client.GetStream()
            Dim input As New BinaryReader(s)
            Dim type As Byte
            Dim msg = ReadMessage(input, type)
            Do Until msg Is Nothing
                Dim r As New BinaryReader(New MemoryStream(msg))
                Dim o As New MemoryStream
                Dim w As New BinaryWriter(o)
                Select Case type
                    Case &H12                                           'PRELOGIN
                        w.Write(PreloginAnswer)
                    Case &H10                                           'LOGIN7: LOGINACK, ENVCHANGE of the collation
                        w.Write(New Byte() {&HAD, 42, 0, 1, &H74, 0, 0, 4})
                        BVarChar(w, "SqlServerStandIn")
                        w.Write(New Byte() {11, 0, 0, 0, &HE3, 8, 0, 7, 5})
                        w.Write(Collation)
                        w.Write(CByte(0))
                        Done(w, &HFD, 0, 0)
                    Case &H3                                            'RPC sp_executesql
                        r.BaseStream.Position = r.ReadInt32()
                        r.ReadBytes(6)                                  'sp_executesql by its ProcID, option flags
                        Dim sql As String = Nothing
                        Dim ps As New List(Of SqliteParameter)
                        Dim k = 0
                        Do While r.BaseStream.Position < msg.Length
                            Dim name = Text.Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2))
                            r.ReadByte()
                            Dim value = ReadValue(r)
                            If k = 0 Then sql = value
                            If k >= 2 Then ps.Add(New SqliteParameter(name, value))
                            k += 1
                        Loop
                        Run(w, sql, ps)
                End Select
                Send(s, o.ToArray())
                msg = ReadMessage(input, type)
            Loop
        End Using
    End Sub

    ' Runs a statement: COLMETADATA and a ROW each, or its row count, then DONE. When it fails, the rows
    ' written before stay and ERROR follows them.
    Private Sub Run(ByVal w As BinaryWriter, ByVal sql As String, ByVal ps As List(Of SqliteParameter))
        Dim count As Long = 0
        Dim kept As Long = w.BaseStream.Length
        SyncLock Db
            Try
                Using cmd As New SqliteCommand(Text.RegularExpressions.Regex.Replace(sql, "\bISNULL\s*\(", "IFNULL(", Text.RegularExpressions.RegexOptions.IgnoreCase), Db)
                    cmd.Parameters.AddRange(ps.ToArray())
                    Using rd = cmd.ExecuteReader()
                        Dim types(rd.FieldCount - 1) As Byte
                        If rd.FieldCount = 0 Then
                            count = rd.RecordsAffected
                        Else
                            w.Write(CByte(&H81))
                            w.Write(CUShort(rd.FieldCount))
                            For i = 0 To rd.FieldCount - 1
                                types(i) = TdsType(rd.GetDataTypeName(i))
                                w.Write(0)
                                w.Write(CUShort(1))                     'nullable
                                w.Write(types(i))
                                If types(i) = &HE7 Then
                                    w.Write(CUShort(8000))
                                    w.Write(Collation)
                                Else
                                    w.Write(CByte(If(types(i) = &H26, 4, 8)))
                                End If
                                BVarChar(w, rd.GetName(i))
                            Next
                            kept = w.BaseStream.Length
                            Do While rd.Read()
                                w.Write(CByte(&HD1))
                                For i = 0 To rd.FieldCount - 1
                                    WriteValue(w, types(i), rd.GetValue(i))
                                Next
                                count += 1
                                kept = w.BaseStream.Length
                            Loop
                        End If
                    End Using
                End Using
                Done(w, &HFE, &H10, count)
            Catch ex As Exception
                w.BaseStream.SetLength(kept)
                Dim message = ex.Message
                w.Write(CByte(&HAA))
                w.Write(CUShort(14 + message.Length * 2))
                w.Write(50000)
                w.Write(New Byte() {1, 16})                             'state, class
                w.Write(CUShort(message.Length))
                w.Write(Text.Encoding.Unicode.GetBytes(message))
                w.Write(New Byte() {0, 0, 1, 0, 0, 0})                  'no server or procedure name, line 1
                Done(w, &HFE, &H2, 0)
            End Try
        End SyncLock
    End Sub

    ' The TDS type of a column from its declared type: INTN, MONEYN, else NVARCHAR.
    Private Function TdsType(ByVal declared As String) As Byte
        declared = declared.ToUpperInvariant()
        If declared.Contains("MONEY") Then Return &H6E
        If declared.Contains("INT") Then Return &H26
        Return &HE7
    End Function

    Private Sub WriteValue(ByVal w As BinaryWriter, ByVal type As Byte, ByVal value As Object)
        If type = &HE7 Then
            If IsDBNull(value) Then
                w.Write(CUShort(&HFFFF))
            Else
                Dim b = Text.Encoding.Unicode.GetBytes(Convert.ToString(value))
                w.Write(CUShort(b.Length))
                w.Write(b)
            End If
        ElseIf IsDBNull(value) Then
            w.Write(CByte(0))
        ElseIf type = &H26 Then
            Dim i = Convert.ToInt32(value)
            w.Write(CByte(4))
            w.Write(i)
        Else
            Dim m = CLng(Convert.ToDecimal(value) * 10000)             'money: the high 4 bytes first
            w.Write(CByte(8))
            w.Write(CInt(m >> 32))
            w.Write(CUInt(m And &HFFFFFFFFL))
        End If
    End Sub

    ' A parameter's value by its TYPE_INFO: NVARCHAR, INTN or FLTN.
    Private Function ReadValue(ByVal r As BinaryReader) As Object
        Select Case r.ReadByte()
            Case &HE7
                r.ReadBytes(7)                                          'maximum length, collation
                Dim n = r.ReadUInt16()
                Return If(n = &HFFFF, DBNull.Value, CObj(Text.Encoding.Unicode.GetString(r.ReadBytes(n))))
            Case &H26
                r.ReadByte()
                Return If(r.ReadByte() = 0, DBNull.Value, CObj(r.ReadInt32()))
            Case &H6D
                r.ReadByte()
                Return If(r.ReadByte() = 0, DBNull.Value, CObj(r.ReadDouble()))
        End Select
        Throw New NotSupportedException("parameter type")
    End Function

    Private Sub BVarChar(ByVal w As BinaryWriter, ByVal s As String)
        w.Write(CByte(s.Length))
        w.Write(Text.Encoding.Unicode.GetBytes(s))
    End Sub

    Private Sub Done(ByVal w As BinaryWriter, ByVal token As Byte, ByVal status As Integer, ByVal count As Long)
        w.Write(token)
        w.Write(CUShort(status))
        w.Write(CUShort(0))
        w.Write(count)
    End Sub

    ' Reads one message: the packets up to the one marked last. Nothing when the client has gone.
    Private Function ReadMessage(ByVal r As BinaryReader, ByRef type As Byte) As Byte()
        Dim msg As New MemoryStream
        Dim h As Byte()
        Do
            h = r.ReadBytes(8)
            If h.Length < 8 Then Return Nothing
            type = h(0)
            Dim body = r.ReadBytes(h(2) * 256 + h(3) - 8)
            msg.Write(body, 0, body.Length)
        Loop Until (h(1) And 1) = 1
        Return msg.ToArray()
    End Function

    ' Sends a tabular result in packets of at most 4096 bytes.
    Private Sub Send(ByVal s As Stream, ByVal data As Byte())
        Dim at = 0
        Do
            Dim n = Math.Min(4088, data.Length - at)
            s.Write(New Byte() {4, If(at + n = data.Length, 1, 0), (n + 8) >> 8, (n + 8) And 255, 0, 0, 1, 0}, 0, 8)
            s.Write(data, at, n)
            at += n
        Loop Until at = data.Length
    End Sub

End Module
