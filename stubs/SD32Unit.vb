' Stand-in for the SD32 field unit, which is not here: a Modbus RTU slave that takes the program's
' CRC-checked RTU frames over TCP on 127.0.0.1, with no Modbus TCP header. It holds 65536 16-bit
' registers and answers function 3 (read) and function 16 (write) from them.
'   mono SD32Unit.exe PORT [MODBUSID] [REG=VALUE ...]
Imports System.IO
Imports System.Net
Imports System.Net.Sockets

Public Class Unit
    Public ReadOnly Registers(65535) As UShort
    Private ReadOnly mModbusID As Byte
    Private ReadOnly mListener As TcpListener

    Public Sub New(ByVal port As Integer, ByVal modbusID As Byte)
        mModbusID = modbusID
        mListener = New TcpListener(IPAddress.Loopback, port)
        mListener.Start()
    End Sub

    Public ReadOnly Property Port As Integer
        Get
            Return CType(mListener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    'Serves one connection after another until the process ends
    Public Sub Serve()
        Do
            Using client As TcpClient = mListener.AcceptTcpClient()
                Dim stream As NetworkStream = client.GetStream()
                Try
                    Do
                        Dim frame() As Byte = ReadFrame(stream)
                        Dim reply() As Byte = Answer(frame)
                        If reply IsNot Nothing Then stream.Write(reply, 0, reply.Length)
                    Loop
                Catch ex As Exception
                    'The program closed the connection, or sent a frame beyond the registers
                End Try
            End Using
        Loop
    End Sub

    'A request is ID, function, then 4 bytes for function 3, or 5 bytes and the byte count of
    'values they end with for function 16, and the 2 CRC bytes
    Private Function ReadFrame(ByVal stream As Stream) As Byte()
        Dim frame() As Byte = ReadBytes(stream, 2)
        Dim rest As Integer = 6
        If frame(1) = 16 Then
            frame = Join(frame, ReadBytes(stream, 5))
            rest = frame(6) + 2
        End If
        Return Join(frame, ReadBytes(stream, rest))
    End Function

    Private Function ReadBytes(ByVal stream As Stream, ByVal count As Integer) As Byte()
        Dim buf(count - 1) As Byte
        Dim got As Integer
        Do While got < count
            Dim n As Integer = stream.Read(buf, got, count - got)
            If n = 0 Then Throw New IOException("closed")
            got += n
        Loop
        Return buf
    End Function

    Private Shared Function Join(ByVal a() As Byte, ByVal b() As Byte) As Byte()
        Dim all(a.Length + b.Length - 1) As Byte
        a.CopyTo(all, 0)
        b.CopyTo(all, a.Length)
        Return all
    End Function

    'The reply to a request for this unit with a good CRC, or Nothing
    Public Function Answer(ByVal frame() As Byte) As Byte()
        If frame(0) <> mModbusID OrElse Crc(frame, frame.Length) <> 0 Then Return Nothing
        Dim start As Integer = frame(2) * 256 + frame(3)
        Dim count As Integer = frame(4) * 256 + frame(5)
        Dim reply() As Byte
        Select Case frame(1)
            Case 3
                ReDim reply(2 * count + 4)
                reply(2) = CByte(2 * count)
                For i As Integer = 0 To count - 1
                    reply(3 + 2 * i) = CByte(Registers(start + i) >> 8)
                    reply(4 + 2 * i) = CByte(Registers(start + i) And 255)
                Next
                Console.WriteLine("read  {0} x{1}: {2}", start, count, String.Join(" ", Registers.Skip(start).Take(count)))
            Case 16
                For i As Integer = 0 To count - 1
                    Registers(start + i) = CUShort(frame(7 + 2 * i) * 256 + frame(8 + 2 * i))
                Next
                reply = frame.Take(8).ToArray()
                Console.WriteLine("write {0} x{1}: {2}", start, count, String.Join(" ", Registers.Skip(start).Take(count)))
            Case Else
                Return Nothing
        End Select
        reply(0) = frame(0)
        reply(1) = frame(1)
        Dim c As Integer = Crc(reply, reply.Length - 2)
        reply(reply.Length - 2) = CByte(c And 255)
        reply(reply.Length - 1) = CByte(c >> 8)
        Return reply
    End Function

    'Modbus CRC-16 of the first length bytes; over a whole frame with its CRC it is 0
    Private Shared Function Crc(ByVal data() As Byte, ByVal length As Integer) As Integer
        Dim c As Integer = &HFFFF
        For i As Integer = 0 To length - 1
            c = c Xor data(i)
            For bit As Integer = 1 To 8
                If (c And 1) = 1 Then c = (c >> 1) Xor &HA001 Else c = c >> 1
            Next
        Next
        Return c
    End Function
End Class

Module Program
    Sub Main(ByVal args() As String)
        Dim unit As New Unit(CInt(args(0)), If(args.Length > 1 AndAlso Not args(1).Contains("="), CByte(args(1)), CByte(170)))
        For Each arg As String In args.Where(Function(a) a.Contains("="))
            Dim parts() As String = arg.Split("="c)
            unit.Registers(CInt(parts(0))) = CUShort(parts(1))
        Next
        Console.WriteLine("SD32 stand-in unit listening on 127.0.0.1:{0}", unit.Port)
        unit.Serve()
    End Sub
End Module
