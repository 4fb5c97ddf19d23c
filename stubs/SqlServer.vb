' Stand-in for SQL Server: listens on 127.0.0.1:1433, speaks just the TDS that the program's SqlClient uses,
' and hands each query as given to a SQLite database of the connection's own, made from the catalog's script.
Module SqlServer
    Dim Script As String

    Sub Main(args As String())
        Script = File.ReadAllText(If(args.Length > 0, args(0), "stubs/Northwind.sql"))
        Dim listener As New TcpListener(IPAddress.Loopback, 1433)
        listener.Start()
        Do
            Dim client = listener.AcceptTcpClient()
            Threading.Tasks.Task.Run(Sub() Serve(client))
        Loop
    End Sub

    Sub Serve(client As TcpClient)
        Using db As New SqliteConnection("Data Source=:memory:"), s = client.GetStream()
            db.Open()
            Call New SqliteCommand(Script, db).ExecuteNonQuery()
            Dim header(7) As Byte, message As New MemoryStream
            Do While s.ReadAtLeast(header, 8, False) = 8
                Dim data(header(2) * 256 + header(3) - 9) As Byte
                s.ReadExactly(data)
                message.Write(data)
                If (header(1) And 1) = 0 Then Continue Do
                Dim m As New MemoryStream, w As New BinaryWriter(m), request = message.ToArray()
                message.SetLength(0)
                Select Case header(0)
                    Case &H12 ' PRELOGIN: VERSION, then ENCRYPTION = 2, not supported
                        w.Write(New Byte() {0, 0, 11, 0, 6, 1, 0, 17, 0, 1, &HFF, 16, 0, 0, 0, 0, 0, 2})
                    Case &H10 ' LOGIN7: the sign-in token is taken as it comes
                        w.Write(New Byte() {&HAD, 18, 0, 1, &H74, 0, 0, 4, 4})
                        w.Write(Encoding.Unicode.GetBytes("Stub"))
                        w.Write(New Byte() {16, 0, 0, 0})
                        Done(w, 0, 0)
                    Case 1 ' SQL batch: ALL_HEADERS, then the query in UTF-16LE
                        Dim skip = BitConverter.ToInt32(request, 0)
                        Query(w, db, Encoding.Unicode.GetString(request, skip, request.Length - skip))
                End Select
                Send(s, m.ToArray())
            Loop
        End Using
    End Sub

    Sub Query(w As BinaryWriter, db As SqliteConnection, sql As String)
        Dim rows = 0L
        Using r = New SqliteCommand(sql, db).ExecuteReader()
            w.Write(CByte(&H81))
            w.Write(CUShort(r.FieldCount))
            For i = 0 To r.FieldCount - 1 ' user type, flags (nullable), NVARCHAR(4000) with its collation, name
                w.Write(0)
                w.Write(CUShort(1))
                w.Write(New Byte() {&HE7, &H40, &H1F, 9, 4, &HD0, 0, &H34, r.GetName(i).Length})
                w.Write(Encoding.Unicode.GetBytes(r.GetName(i)))
            Next
            Do While r.Read()
                w.Write(CByte(&HD1))
                For i = 0 To r.FieldCount - 1
                    If r.IsDBNull(i) Then
                        w.Write(UShort.MaxValue)
                    Else
                        Dim text = Encoding.Unicode.GetBytes(r.GetString(i))
                        w.Write(CUShort(text.Length))
                        w.Write(text)
                    End If
                Next
                rows += 1
            Loop
        End Using
        Done(w, &H10, rows)
    End Sub

    Sub Done(w As BinaryWriter, status As UShort, rows As Long)
        w.Write(CByte(&HFD))
        w.Write(status)
        w.Write(CUShort(0))
        w.Write(rows)
    End Sub

    ' Answers in packets of type 4 of at most 4096 bytes, the client's packet size.
    Sub Send(s As Stream, data As Byte())
        Dim sent = 0
        Do
            Dim n = Math.Min(4088, data.Length - sent)
            s.Write(New Byte() {4, If(sent + n = data.Length, 1, 0), (n + 8) >> 8, (n + 8) And 255, 0, 0, 1, 0})
            s.Write(data, sent, n)
            sent += n
        Loop Until sent = data.Length
    End Sub
End Module
