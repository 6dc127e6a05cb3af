' Stand-in for Microsoft SQL Server, which cannot be had on these machines.
' It speaks as much TDS 7.4 as System.Data.SqlClient uses (no encryption, SQL login only) on localhost
' and runs each batch on SQLite: one database file per database name in the data folder.
' Options: --port N (default 1433), --data FOLDER (default ./mssql-data).
Option Strict On
Module MsSqlStandIn

    Private m_strDataPath As String = "mssql-data"

    Sub Main(ByVal args() As String)
        Dim intPort As Integer = 1433
        For i As Integer = 0 To args.Length - 2
            If args(i) = "--port" Then intPort = CInt(args(i + 1))
            If args(i) = "--data" Then m_strDataPath = args(i + 1)
        Next
        Directory.CreateDirectory(m_strDataPath)
        Dim listener As New TcpListener(IPAddress.Loopback, intPort)
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on localhost:" & intPort)
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Task.Run(Sub() msub_Serve(client))
        Loop
    End Sub

    ' One client connection: PRELOGIN, LOGIN7, then SQL batches until the client closes.
    Private Sub msub_Serve(ByVal client As TcpClient)
        Dim conn As SqliteConnection = Nothing
        Dim intPacketSize As Integer = 4096
        Try
            Dim stream As NetworkStream = client.GetStream()
            Do
                Dim bytType As Byte
                Dim msg() As Byte = mfnc_ReadMessage(stream, bytType)
                Dim ms As New MemoryStream
                Dim w As New BinaryWriter(ms, Encoding.Unicode)
                Select Case bytType
                    Case &H12 ' PRELOGIN: VERSION 11.0, ENCRYPTION not supported, INSTOPT, THREADID, MARS off
                        w.Write(New Byte() {0, 0, 26, 0, 6, 1, 0, 32, 0, 1, 2, 0, 33, 0, 1, 3, 0, 34, 0, 4, 4, 0, 38, 0, 1, &HFF,
                                            11, 0, 0, 0, 0, 0, 2, 0, 0, 0, 0, 0, 0})
                    Case &H10 ' LOGIN7
                        Dim strUser As String = mfnc_LoginField(msg, 40)
                        Dim strDatabase As String = mfnc_LoginField(msg, 68)
                        If strDatabase = "" Then strDatabase = "master"
                        If strUser = "" Then
                            msub_WriteError(w, 18456, 14, "Login failed for user ''.")
                            msub_WriteDone(w, 2, 0)
                            msub_Send(stream, ms.ToArray(), intPacketSize)
                            Exit Do
                        End If
                        ' Any database name logs on, because SQLite creates a missing file on
                        ' open, whereas SQL Server refuses a login to a database that does not
                        ' exist. The LOGIN7 password is never read, so any password is accepted,
                        ' unlike SQL Server, which checks it.
                        conn = New SqliteConnection("Data Source=" & Path.Combine(m_strDataPath, strDatabase & ".db"))
                        conn.Open()
                        Dim intAsked As Integer = BitConverter.ToInt32(msg, 8)
                        msub_WriteEnvChange(w, 1, strDatabase, "master")
                        msub_WriteEnvChange(w, 4, intAsked.ToString(), intPacketSize.ToString())
                        intPacketSize = intAsked
                        Dim strProgram As String = "Microsoft SQL Server"
                        w.Write(CByte(&HAD))
                        w.Write(CUShort(10 + 2 * strProgram.Length))
                        w.Write(New Byte() {1, &H74, 0, 0, 4})
                        msub_WriteBVarChar(w, strProgram)
                        w.Write(New Byte() {11, 0, 0, 0})
                        msub_WriteDone(w, 0, 0)
                    Case &H1 ' SQL batch: ALL_HEADERS, then the text in UTF-16
                        Dim intHeaders As Integer = BitConverter.ToInt32(msg, 0)
                        ' The batch text runs as SQLite SQL rather than T-SQL, so statements that
                        ' only SQL Server accepts fail here.
                        msub_RunBatch(conn, Encoding.Unicode.GetString(msg, intHeaders, msg.Length - intHeaders), w)
                    Case &H6 ' ATTENTION
                        msub_WriteDone(w, &H20, 0)
                    Case Else
                        msub_WriteError(w, 50000, 16, "This request type is not supported by the SQL Server stand-in.")
                        msub_WriteDone(w, 2, 0)
                End Select
                msub_Send(stream, ms.ToArray(), intPacketSize)
            Loop
        Catch ex As EndOfStreamException
        Catch ex As IOException
        Finally
            If conn IsNot Nothing Then conn.Dispose()
            client.Close()
        End Try
    End Sub

    ' Runs one batch and writes its result set or count, or SQLite's error.
    Private Sub msub_RunBatch(ByVal conn As SqliteConnection, ByVal strSQL As String, ByVal w As BinaryWriter)
        Try
            ' Rows changed by this batch alone: SQLite's per-statement count goes stale after DDL.
            Dim intChangesBefore As Integer = SQLitePCL.raw.sqlite3_total_changes(conn.Handle)
            Using cmd As SqliteCommand = conn.CreateCommand()
                cmd.CommandText = strSQL
                Using reader As SqliteDataReader = cmd.ExecuteReader()
                    If reader.FieldCount = 0 Then
                        msub_WriteDone(w, &H10, SQLitePCL.raw.sqlite3_total_changes(conn.Handle) - intChangesBefore)
                        Exit Sub
                    End If
                    Dim rows As New List(Of Object())
                    While reader.Read()
                        Dim values(reader.FieldCount - 1) As Object
                        reader.GetValues(values)
                        rows.Add(values)
                    End While
                    ' Column types: I bigint, F float, S nvarchar; from the values, else from the declared type.
                    Dim strKinds As String = ""
                    For i As Integer = 0 To reader.FieldCount - 1
                        Dim col As Integer = i
                        Dim values As List(Of Object) = rows.Select(Function(r) r(col)).Where(Function(v) Not TypeOf v Is DBNull).ToList()
                        Dim strDeclared As String = If(values.Count = 0, reader.GetDataTypeName(i).ToUpperInvariant(), "")
                        If If(values.Count = 0, strDeclared.Contains("INT"), values.All(Function(v) TypeOf v Is Long)) Then
                            strKinds &= "I"
                        ElseIf If(values.Count = 0, strDeclared.Contains("REAL") OrElse strDeclared.Contains("FLOA") OrElse strDeclared.Contains("DOUB"),
                                  values.All(Function(v) TypeOf v Is Long OrElse TypeOf v Is Double)) Then
                            strKinds &= "F"
                        Else
                            strKinds &= "S"
                        End If
                    Next
                    ' Every column is described as bigint, float or nvarchar, chosen from its
                    ' values, whereas SQL Server reports each column's own declared type.
                    w.Write(CByte(&H81))
                    w.Write(CUShort(strKinds.Length))
                    For i As Integer = 0 To strKinds.Length - 1
                        w.Write(0UI)
                        w.Write(CUShort(1))
                        Select Case strKinds(i)
                            Case "I"c : w.Write(New Byte() {&H26, 8})
                            Case "F"c : w.Write(New Byte() {&H6D, 8})
                            Case Else : w.Write(New Byte() {&HE7, &H40, &H1F, 9, 4, &HD0, 0, &H34})
                        End Select
                        msub_WriteBVarChar(w, reader.GetName(i))
                    Next
                    For Each values As Object() In rows
                        w.Write(CByte(&HD1))
                        For i As Integer = 0 To strKinds.Length - 1
                            If TypeOf values(i) Is DBNull Then
                                If strKinds(i) = "S"c Then w.Write(&HFFFFUS) Else w.Write(CByte(0))
                            ElseIf strKinds(i) = "I"c Then
                                w.Write(CByte(8))
                                w.Write(Convert.ToInt64(values(i)))
                            ElseIf strKinds(i) = "F"c Then
                                w.Write(CByte(8))
                                w.Write(Convert.ToDouble(values(i)))
                            Else
                                Dim bytText() As Byte = Encoding.Unicode.GetBytes(Convert.ToString(values(i)))
                                w.Write(CUShort(bytText.Length))
                                w.Write(bytText)
                            End If
                        Next
                    Next
                    msub_WriteDone(w, &H10, rows.Count)
                End Using
            End Using
        Catch ex As SqliteException
            w.BaseStream.SetLength(0)
            ' The error number is SQLite's error code, not a SQL Server error number as a real
            ' server would send.
            msub_WriteError(w, ex.SqliteErrorCode, 16, ex.Message)
            msub_WriteDone(w, 2, 0)
        End Try
    End Sub

    ' Reads the packets of one message up to the one marked end of message.
    Private Function mfnc_ReadMessage(ByVal stream As Stream, ByRef bytType As Byte) As Byte()
        Dim ms As New MemoryStream
        Dim header(7) As Byte
        Do
            stream.ReadExactly(header, 0, 8)
            bytType = header(0)
            Dim body(header(2) * 256 + header(3) - 9) As Byte
            stream.ReadExactly(body, 0, body.Length)
            ms.Write(body, 0, body.Length)
        Loop Until (header(1) And 1) = 1
        Return ms.ToArray()
    End Function

    ' Sends a tabular result in packets of the agreed size.
    Private Sub msub_Send(ByVal stream As Stream, ByVal data() As Byte, ByVal intPacketSize As Integer)
        Dim intPos As Integer = 0
        Dim intPacket As Integer = 1
        Do
            Dim intLength As Integer = Math.Min(intPacketSize - 8, data.Length - intPos)
            Dim blnLast As Boolean = intPos + intLength >= data.Length
            stream.Write(New Byte() {4, CByte(If(blnLast, 1, 0)), CByte((intLength + 8) >> 8), CByte((intLength + 8) And &HFF), 0, 0, CByte(intPacket And &HFF), 0}, 0, 8)
            stream.Write(data, intPos, intLength)
            intPos += intLength
            intPacket += 1
        Loop Until intPos >= data.Length
    End Sub

    ' A LOGIN7 variable field: offset and length in characters at intPos.
    Private Function mfnc_LoginField(ByVal msg() As Byte, ByVal intPos As Integer) As String
        Return Encoding.Unicode.GetString(msg, BitConverter.ToUInt16(msg, intPos), 2 * BitConverter.ToUInt16(msg, intPos + 2))
    End Function

    Private Sub msub_WriteBVarChar(ByVal w As BinaryWriter, ByVal strValue As String)
        w.Write(CByte(strValue.Length))
        w.Write(Encoding.Unicode.GetBytes(strValue))
    End Sub

    Private Sub msub_WriteEnvChange(ByVal w As BinaryWriter, ByVal bytType As Byte, ByVal strNew As String, ByVal strOld As String)
        w.Write(CByte(&HE3))
        w.Write(CUShort(3 + 2 * (strNew.Length + strOld.Length)))
        w.Write(bytType)
        msub_WriteBVarChar(w, strNew)
        msub_WriteBVarChar(w, strOld)
    End Sub

    Private Sub msub_WriteError(ByVal w As BinaryWriter, ByVal intNumber As Integer, ByVal bytClass As Byte, ByVal strMessage As String)
        Dim strServer As String = "localhost"
        w.Write(CByte(&HAA))
        w.Write(CUShort(14 + 2 * (strMessage.Length + strServer.Length)))
        w.Write(intNumber)
        w.Write(New Byte() {1, bytClass})
        w.Write(CUShort(strMessage.Length))
        w.Write(Encoding.Unicode.GetBytes(strMessage))
        msub_WriteBVarChar(w, strServer)
        msub_WriteBVarChar(w, "")
        w.Write(0)
    End Sub

    ' DONE: status 0x10 the count is valid, 0x02 error, 0x20 attention acknowledged.
    Private Sub msub_WriteDone(ByVal w As BinaryWriter, ByVal intStatus As Integer, ByVal lngCount As Long)
        w.Write(CByte(&HFD))
        w.Write(CUShort(intStatus))
        w.Write(CUShort(0))
        w.Write(lngCount)
    End Sub
End Module
