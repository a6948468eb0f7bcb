' Polls a Modbus device over a serial port with function 3 reads and decodes each pair of returned
' registers as a 32-bit float into the grid. It then writes the grid's first row to a text file.
' Loading the form connects to the port and builds the rows. Reads come from the read button or
' Timer1. Timer2 shows a timeout until a reply arrives, and the reply event is passed to the
' form's thread before decoding.
Imports System.IO
Imports System.IO.Ports

Public Class Form1
    Public Port_Com As String
    Public Port_Baudrate As String
    Public Port_Parity As String
    Public ADDR As New List(Of String)
    Private WithEvents MBus As New Modbus_S.Modbus
    Private SPort As New SerialPort

    Private Sub btConeck_Click() Handles btConeck.Click
        Port_Com = txtCom.Text
        Port_Baudrate = Convert.ToInt32(txtBaudRate.Text)
        Dim BitParity As Integer = 0
        Dim BitStop As String = 1
        MBus.Connect(Port_Com, Port_Baudrate, 8, BitParity, BitStop)
        Label1.Text = MBus.modbusStatus
    End Sub
    Private Sub btBaca_Click(sender As Object, e As EventArgs) Handles btBaca.Click
        Timer2.Enabled = True
        Dim M As Integer = 0
        Dim JumlahData As String
        ' The grid holds register numbers, so subtracting 40001 gives the zero-based offset; 40003
        ' becomes 2.
        Dim Addres As Long = Val(dgTags.Rows(M).Cells(1).Value)
        Dim ID_M As Integer = Val(ID.Text)
        JumlahData = txtADDRL.Text
        ' Resends until SendFc3 returns True or the port closes, pumping events so the form keeps
        ' responding.
        While (MBus.SendFc3(CByte(ID_M), CType(Addres - 40001, UInt16), CType(JumlahData, UInt16)) = False) AndAlso MBus.IsOpen
            Application.DoEvents()
        End While
    End Sub
    Sub MsgReceived(ByVal b As Byte())
        ' b(2) is the byte count and data starts at index 3; with i += 3 plus the loop step, each
        ' pass takes 4 bytes. The reversed copy turns the big-endian bytes into BitConverter's
        ' order. For rows, i=3 gives -0.25, rounding to row 0, and i=7 gives 0.75, rounding to row
        ' 1.
        For i As Integer = 3 To b(2) + 2
            Dim temp(3) As Byte
            temp(0) = b(i + 3)
            temp(1) = b(i + 2)
            temp(2) = b(i + 1)
            temp(3) = b(i)
            dgTags.Rows(CType(((i / 4) - 1), Integer)).Cells(2).Value = BitConverter.ToSingle(temp, 0)
            i = i + 3
        Next
        ' Stopping Timer2 keeps a received reply from being reported as a timeout.
        Timer2.Enabled = False
        statPolling.Text = "Polling: OK"
        Call Button1_Click()
    End Sub
    Public Delegate Sub MsgReceive(ByVal b() As Byte)
    Private Sub MBus_MessageRecived(b() As Byte) Handles MBus.MessageRecived
        ' Invoke runs the decoding on the form's thread, since it updates controls.
        Invoke(New MsgReceive(AddressOf MsgReceived), New Object() {b})

    End Sub
    Private Sub btDisconeck_Click(sender As Object, e As EventArgs) Handles btDisconeck.Click
        MBus.Close()
        Label1.Text = MBus.modbusStatus
    End Sub
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer2.Enabled = True
        Dim StartAddr As Long
        Dim ID_Modul As Integer
        Dim Jumlah As String

        StartAddr = Val(txtADDR.Text)
        ID_Modul = Val(ID.Text)
        Jumlah = txtADDRL.Text
        While (MBus.SendFc3(CByte(ID_Modul), CType((StartAddr - 40001), UInt16), CType(Jumlah, UInt16)) = False) AndAlso MBus.IsOpen
            Application.DoEvents()
        End While
        Call Button1_Click()
    End Sub


    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dgTags.Rows.Clear()
        Call btConeck_Click()
        ' Makes one row per two registers: a count of 10 gives 5 rows, addressed start, start+2,
        ' and so on.
        For l As Integer = 0 To CType(txtADDRL.Text, Double) / 2 - 1
            dgTags.Rows.Add()
            dgTags.Rows(l).Cells(1).Value = CType(txtADDR.Text, Double) + (l * 2)
        Next


    End Sub


    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        statPolling.Text = "Time Out...."
    End Sub


    Private Sub Button1_Click() Handles Button1.Click

        Dim sw As StreamWriter
        ' CreateText replaces the file on each call, so it only ever holds the latest first-row
        ' value.
        sw = File.CreateText("C:\wamp/www/SIDP_MELRAVIK/RTU/M2.txt")
        sw.WriteLine(dgTags.Rows(0).Cells(1).Value & "," & dgTags.Rows(0).Cells(2).Value)

        sw.Close()
    End Sub
End Class
