' Finds a serial port by opening COM1, COM2 and upward until the user accepts one, then enables
' Timer1 to poll it. Each tick turns two waiting bytes into one reading, high byte first, and
' shows it on HScrollBar1 and the label. Clicking the label flips the shared ADC01 channel between
' 0 and 1 and sends it as one byte, so later readings carry the new AD prefix.
Imports System.IO.Ports
Public Class Form1
    Dim ADC01 As Byte = 0
    Private Sub Form1_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim portChosen As Boolean
        Dim portNumber As Integer = 1
search_COM:
        Try
            SerialPort1.PortName = "COM" & portNumber
            SerialPort1.Open()
            If (MessageBox.Show("已找到可用的COM" & portNumber & " RS232介面" & vbCrLf & "是否要使用?", "搜尋RS232介面", MessageBoxButtons.OKCancel) = Windows.Forms.DialogResult.OK) Then
                portChosen = True
                Me.Text = Me.Text & "(使用COM" & portNumber & ")"
                SerialPort1.ReadExisting()
                SerialPort1.ReadExisting()
            Else
                SerialPort1.Close()
            End If
        Catch ex As Exception
            ' Ports that fail to open land here, and past COM50 the search gives up and ends the
            ' program.
            If (portNumber > 50) Then
                MessageBox.Show("已找不到可用的RS232介面", "搜尋RS232介面", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End
            End If
        End Try
        portNumber = portNumber + 1
        If portChosen = False Then GoTo search_COM

        Timer1.Enabled = True
        MCP3202_ADC_01.Size = New Size(Me.Size.Width - 16, MCP3202_ADC_01.Size.Height)
    End Sub


    Private Sub Form1_FormClosing(sender As Object, e As System.EventArgs) Handles MyBase.FormClosing
        SerialPort1.Close()
    End Sub

    Private Sub Form1_Resize(sender As Object, e As System.EventArgs) Handles MyBase.Resize
        MCP3202_ADC_01.Size = New Size(Me.Size.Width - 16, MCP3202_ADC_01.Size.Height)
    End Sub


    Private Sub Timer1_Tick(sender As Object, e As System.EventArgs) Handles Timer1.Tick
        Dim highByte As Byte
        ' One sample, two bytes, must be waiting.
        If SerialPort1.BytesToRead >= 2 Then
            Try
                highByte = SerialPort1.ReadByte
                ' For example, bytes 15 then 255 give 15*256+255 = 4095; a value outside the
                ' scroll bar's range throws, and the catch discards whatever is buffered.
                HScrollBar1.Value = highByte * 256 + SerialPort1.ReadByte
                If ADC01 = 0 Then MCP3202_ADC_01.Text = "MCP3202 AD0:" & HScrollBar1.Value
                If ADC01 = 1 Then MCP3202_ADC_01.Text = "MCP3202 AD1:" & HScrollBar1.Value
            Catch ex As Exception
                SerialPort1.ReadExisting()
            End Try
        End If

    End Sub

    Private Sub MCP3202_ADC_01_Click(sender As System.Object, e As System.EventArgs) Handles MCP3202_ADC_01.Click
        Dim buffer(0) As Byte
        ' The label text holds the current channel, so AD0 switches to 1 and any other text
        ' switches to 0.
        If InStr(MCP3202_ADC_01.Text, "AD0") > 0 Then ADC01 = 1 Else ADC01 = 0
        buffer(0) = ADC01
        SerialPort1.Write(buffer, 0, 1)
        System.Threading.Thread.Sleep(2)
    End Sub
End Class
