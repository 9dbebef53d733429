' The wire side of the SQL Server stand-in: TDS 7.4 over TCP on 127.0.0.1 only, enough for the
' managed SqlClient to log in without encryption and send SQL batches and sp_executesql RPCs.
Public Class TdsServer
    Private ReadOnly stub As SqlServerStub
    Private ReadOnly listener As TcpListener
    Public ReadOnly Port As Integer

    Public Sub New(ByVal stub As SqlServerStub, ByVal port As Integer)
        Me.stub = stub
        listener = New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Me.Port = CType(listener.LocalEndpoint, IPEndPoint).Port
        Call New Thread(AddressOf Accept) With {.IsBackground = True}.Start()
    End Sub

    Private Sub Accept()
        Do
            Dim client = listener.AcceptTcpClient()
            Call New Thread(Sub() Serve(client)) With {.IsBackground = True}.Start()
        Loop
    End Sub

    ' One connection: each request message gets one reply message, until the client hangs up.
    Private Sub Serve(ByVal client As TcpClient)
        Using client
            Dim s = client.GetStream()
            Try
                Do
                    Dim type As Byte
                    Dim data = ReadMessage(s, type)
                    Select Case type
                        Case &H12 ' PRELOGIN: version 10.0, ENCRYPTION 2 (not supported), so login goes in clear
                            Send(s, {0, 0, 11, 0, 6, 1, 0, 17, 0, 1, &HFF, 10, 0, 0, 0, 0, 0, 2})
                        Case &H10 ' LOGIN7
                            Send(s, LoginReply())
                        Case &H1, &H3 ' SQL batch, RPC
                            Send(s, Reply(data, type = &H3))
                    End Select
                Loop
            Catch ex As Exception ' the client hung up or sent what this stand-in can't read
            End Try
        End Using
    End Sub

    Private Shared Function ReadMessage(ByVal s As Stream, ByRef type As Byte) As Byte()
        Dim message As New MemoryStream
        Dim head(7) As Byte
        Do
            ReadFull(s, head)
            type = head(0)
            Dim body(head(2) * 256 + head(3) - 9) As Byte
            ReadFull(s, body)
            message.Write(body, 0, body.Length)
            If (head(1) And 1) = 1 Then Return message.ToArray() ' end of message
        Loop
    End Function

    Private Shared Sub ReadFull(ByVal s As Stream, ByVal buffer() As Byte)
        Dim got = 0
        While got < buffer.Length
            Dim n = s.Read(buffer, got, buffer.Length - got)
            If n = 0 Then Throw New EndOfStreamException()
            got += n
        End While
    End Sub

    ' Replies are one packet of type 4 (tabular result); they stay far below the packet size.
    Private Shared Sub Send(ByVal s As Stream, ByVal data() As Byte)
        Dim n = data.Length + 8
        s.Write({4, 1, CByte(n >> 8), CByte(n And 255), 0, 0, 1, 0}, 0, 8)
        s.Write(data, 0, data.Length)
    End Sub

    Private Shared Function Build(ByVal write As Action(Of BinaryWriter)) As Byte()
        Using ms As New MemoryStream, w As New BinaryWriter(ms, Encoding.Unicode)
            write(w)
            w.Flush()
            Return ms.ToArray()
        End Using
    End Function

    ' A token whose body follows its 2-byte length.
    Private Shared Sub Token(ByVal w As BinaryWriter, ByVal id As Byte, ByVal body As Action(Of BinaryWriter))
        Dim bytes = Build(body)
        w.Write(id)
        w.Write(CUShort(bytes.Length))
        w.Write(bytes)
    End Sub

    Private Shared Sub BVarChar(ByVal w As BinaryWriter, ByVal text As String)
        w.Write(CByte(text.Length))
        w.Write(text.ToCharArray())
    End Sub

    Private Shared Sub Done(ByVal w As BinaryWriter, ByVal id As Byte, ByVal status As UShort, ByVal rows As Long)
        w.Write(id)
        w.Write(status)
        w.Write(CUShort(0))
        w.Write(rows)
    End Sub

    Private Shared Function LoginReply() As Byte()
        Return Build(Sub(w)
                         Token(w, &HE3, Sub(b) ' ENVCHANGE database
                                            b.Write(CByte(1))
                                            BVarChar(b, "master")
                                            BVarChar(b, "")
                                        End Sub)
                         Token(w, &HE3, Sub(b) b.Write({7, 5, 9, 4, &HD0, 0, &H34, 0})) ' ENVCHANGE collation
                         Token(w, &HAD, Sub(b) ' LOGINACK, TDS 7.4
                                            b.Write({1, &H74, 0, 0, 4})
                                            BVarChar(b, "SqlServerStub")
                                            b.Write({10, 0, 0, 0})
                                        End Sub)
                         Done(w, &HFD, 0, 0)
                     End Sub)
    End Function

    ''' <summary>
    ''' Runs a SQL batch (ALL_HEADERS, then the text) or an sp_executesql RPC (ALL_HEADERS, proc id,
    ''' options, then the statement, its declarations and the values, all nvarchar).
    ''' </summary>
    Private Function Reply(ByVal data() As Byte, ByVal rpc As Boolean) As Byte()
        Return Build(Sub(w)
                         Try
                             Dim pos = BitConverter.ToInt32(data, 0)
                             If Not rpc Then
                                 Done(w, &HFD, &H10, stub.Execute(Encoding.Unicode.GetString(data, pos, data.Length - pos), Nothing))
                                 Return
                             End If
                             pos += If(BitConverter.ToUInt16(data, pos) = &HFFFF, 4, 2 + 2 * BitConverter.ToUInt16(data, pos)) + 2
                             Dim values As New List(Of String)
                             Dim params As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                             While pos < data.Length
                                 Dim name = Encoding.Unicode.GetString(data, pos + 1, 2 * data(pos))
                                 pos += 2 + 2 * data(pos)
                                 If data(pos) <> &HE7 Then Throw New Exception("The SQL Server stand-in takes only nvarchar parameters.")
                                 Dim length = BitConverter.ToUInt16(data, pos + 8)
                                 pos += 10
                                 Dim value = If(length = &HFFFF, Nothing, Encoding.Unicode.GetString(data, pos, length))
                                 If length <> &HFFFF Then pos += length
                                 values.Add(value)
                                 params(name) = value
                             End While
                             Done(w, &HFF, &H10, stub.Execute(values(0), params)) ' DONEINPROC
                             w.Write(CByte(&H79)) ' RETURNSTATUS
                             w.Write(0)
                             Done(w, &HFE, 0, 0) ' DONEPROC
                         Catch ex As Exception
                             Token(w, &HAA, Sub(b) ' ERROR: number, state, class 16, message, server, procedure, line
                                                b.Write(50000)
                                                b.Write({1, 16})
                                                b.Write(CUShort(ex.Message.Length))
                                                b.Write(ex.Message.ToCharArray())
                                                BVarChar(b, "SqlServerStub")
                                                BVarChar(b, "")
                                                b.Write(1)
                                            End Sub)
                             Done(w, If(rpc, &HFE, &HFD), 2, 0)
                         End Try
                     End Sub)
    End Function
End Class
