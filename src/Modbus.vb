Namespace Modbus_S
    ' Modbus RTU master over a serial port: function 3 (read holding registers).
    Public Class Modbus
        Public modbusStatus As String
        Public Event MessageRecived(b() As Byte)
        Private SPort As New IO.Ports.SerialPort
        Private Waiting As Boolean

        Public Sub Connect(portName As String, baudRate As Integer, dataBits As Integer, parity As Integer, stopBits As Integer)
            Try
                SPort.PortName = portName
                SPort.BaudRate = baudRate
                SPort.DataBits = dataBits
                SPort.Parity = parity
                SPort.StopBits = stopBits
                SPort.ReadTimeout = 400 ' a reply not come by then is given up before Timer1 polls again
                SPort.Open()
                modbusStatus = portName & " opened successfully"
            Catch err As Exception
                modbusStatus = "Error opening " & portName & ": " & err.Message
            End Try
        End Sub

        Public Sub Close()
            SPort.Close()
            modbusStatus = SPort.PortName & " closed successfully"
        End Sub

        ' True while the port is open; a caller waiting to send stops waiting when it is shut.
        Public ReadOnly Property IsOpen As Boolean
            Get
                Return SPort.IsOpen
            End Get
        End Property

        ' Writes the request and returns True; False while the port is shut or a reply is awaited.
        Public Function SendFc3(slave As Byte, start As UInt16, count As UInt16) As Boolean
            If Not SPort.IsOpen OrElse Waiting Then Return False
            Dim frame() As Byte = {slave, 3, start >> 8, start And 255, count >> 8, count And 255, 0, 0}
            Dim c As Integer = Crc(frame, 6)
            frame(6) = c And 255
            frame(7) = c >> 8
            SPort.DiscardInBuffer()
            SPort.Write(frame, 0, 8)
            Waiting = True
            Dim reader As New Threading.Thread(AddressOf ReadReply)
            reader.IsBackground = True
            reader.Start()
            Return True
        End Function

        ' Mono never raises SerialPort.DataReceived, so the reply is read here, on a thread of its own.
        Private Sub ReadReply()
            Dim b(259) As Byte, n As Integer = 0, length As Integer = 5
            Try
                While n < length
                    n += SPort.Read(b, n, length - n)
                    If n >= 3 AndAlso b(1) < 128 Then length = b(2) + 5
                End While
                ReDim Preserve b(length - 1)
                If Crc(b, length - 2) <> (b(length - 2) Or b(length - 1) * 256) Then
                    modbusStatus = "CRC error in the reply"
                ElseIf b(1) >= 128 Then
                    modbusStatus = "Exception reply, code " & b(2)
                Else
                    modbusStatus = "Read successful"
                    RaiseEvent MessageRecived(b)
                End If
            Catch err As Exception
                modbusStatus = "Error reading the reply: " & err.Message
            Finally
                Waiting = False
            End Try
        End Sub

        ' CRC-16/Modbus of the first n bytes.
        Friend Shared Function Crc(b() As Byte, n As Integer) As Integer
            Dim c As Integer = &HFFFF
            For i As Integer = 0 To n - 1
                c = c Xor b(i)
                For j As Integer = 1 To 8
                    If (c And 1) = 1 Then c = (c >> 1) Xor &HA001 Else c = c >> 1
                Next
            Next
            Return c
        End Function
    End Class
End Namespace
