' Stand-in for the Modbus RTU slave device (no such device here). Arguments: slave ID, first register
' number, then one float a two registers. Reads function 3 requests on standard input and writes the
' replies on standard output; socat joins it to a pty that the program opens as its port.
Module ModbusSlave
    Sub Main(args() As String)
        Dim regs As New List(Of Byte)
        For Each v In args.Skip(2)
            regs.AddRange(BitConverter.GetBytes(CSng(Val(v))).Reverse())
        Next
        Dim input = Console.OpenStandardInput(), output = Console.OpenStandardOutput()
        Dim q(7) As Byte, n As Integer = 0, r As Integer
        Do
            r = input.Read(q, n, 8 - n)
            n += r
            If n < 8 Then Continue Do
            n = 0
            If q(0) <> CByte(args(0)) OrElse q(1) <> 3 OrElse Modbus_S.Modbus.Crc(q, 6) <> q(6) + q(7) * 256 Then Continue Do
            Dim first As Integer = (q(2) * 256 + q(3) - (CInt(args(1)) - 40001)) * 2, count As Integer = (q(4) * 256 + q(5)) * 2
            Dim reply As New List(Of Byte) From {q(0), 3, count}
            If first < 0 OrElse first + count > regs.Count Then
                reply = New List(Of Byte) From {q(0), &H83, 2}
            Else
                reply.AddRange(regs.GetRange(first, count))
            End If
            Dim c As Integer = Modbus_S.Modbus.Crc(reply.ToArray(), reply.Count)
            reply.AddRange({c And 255, c >> 8})
            output.Write(reply.ToArray(), 0, reply.Count)
            output.Flush()
        Loop Until r = 0
    End Sub
End Module
