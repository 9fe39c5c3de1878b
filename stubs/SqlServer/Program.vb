' Stand-in for SQL Server (it can't be had on these machines): a TDS 7.4 listener on localhost that
' speaks the part of the protocol SqlClient uses and hands every statement on to PostgreSQL, which
' does the real work. A SQL Server database is the PostgreSQL database of the same name, case
' folded; the login's user and password are checked by PostgreSQL.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Program
    Public PgPort As Integer = 54329

    ''' <summary>Arguments: --port N (1433 unless given), --pg-port N (54329 unless given).</summary>
    Sub Main(args As String())
        Dim port = 1433
        For i = 0 To args.Length - 2
            If args(i) = "--port" Then port = CInt(args(i + 1))
            If args(i) = "--pg-port" Then PgPort = CInt(args(i + 1))
        Next
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & port & ", PostgreSQL on port " & PgPort)
        Do
            Dim client = listener.AcceptTcpClient()
            Dim session As New Session(client)
            Dim worker As New Thread(AddressOf session.Run) With {.IsBackground = True}
            worker.Start()
        Loop
    End Sub
End Module

''' <summary>TDS packets: a message read whole from its packets, and written cut in packets.</summary>
Public Class TdsPackets
    Private ReadOnly Stream As Stream
    Public PacketSize As Integer = 4096

    Public Sub New(stream As Stream)
        Me.Stream = stream
    End Sub

    ''' <summary>Reads one message; Nothing at the end of the stream. reset tells whether the client
    ''' asked for a pooled connection's reset.</summary>
    Public Function Read(ByRef type As Byte, ByRef reset As Boolean) As Byte()
        Dim body As New MemoryStream
        Dim header(7) As Byte
        Dim first = True
        Do
            If Not Fill(header) Then Return Nothing
            Dim part((header(2) * 256 + header(3)) - 9) As Byte
            If Not Fill(part) Then Return Nothing
            body.Write(part, 0, part.Length)
            If first Then
                type = header(0)
                reset = (header(1) And &H8) <> 0
                first = False
            End If
        Loop While (header(1) And 1) = 0
        Return body.ToArray()
    End Function

    Private Function Fill(buffer As Byte()) As Boolean
        Dim got = 0
        While got < buffer.Length
            Dim n = Stream.Read(buffer, got, buffer.Length - got)
            If n = 0 Then Return False
            got += n
        End While
        Return True
    End Function

    Public Sub Write(type As Byte, data As Byte())
        Dim offset = 0
        Dim id = 1
        Do
            Dim n = Math.Min(PacketSize - 8, data.Length - offset)
            Dim last = offset + n >= data.Length
            Dim header As Byte() = {type, CByte(If(last, 1, 0)), CByte((n + 8) >> 8), CByte((n + 8) And 255), 0, 0, CByte(id And 255), 0}
            Stream.Write(header, 0, 8)
            Stream.Write(data, offset, n)
            offset += n
            id += 1
            If last Then Exit Do
        Loop
        Stream.Flush()
    End Sub
End Class
