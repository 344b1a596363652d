' Each test drives the real Form1 with the board stand-in, stubs/fpga_board.py, at the other end of the port.
Public Class Form1Tests

    Private Shared Function StartBoard(port As String, ad0 As Integer, ad1 As Integer) As Process
        ' The script is found beside the test assembly and gets the port name and the two readings
        ' as arguments, which the tests later expect to see as AD0 and AD1.
        Dim board = Process.Start(New ProcessStartInfo("python3", String.Join(" ", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "fpga_board.py"), port, ad0, ad1)) With {.UseShellExecute = False})
        ' A file named after the port shows that the board is up; WaitFor gives it five seconds,
        ' so a failed launch fails the test instead of leaving Form1 to search an empty port.
        Assert.True(WaitFor(Function() File.Exists(port)), "no board on " & port)
        Return board
    End Function

    Private Shared Sub StopBoard(board As Process)
        ' Waiting for the exit lets the next test start a board on the same port name.
        Process.Start("kill", board.Id.ToString()).WaitForExit()
        board.WaitForExit()
    End Sub

    ' Shows a new Form1 and answers the search's boxes in turn with the buttons named; the last answer
    ' repeats, so that a box no test expects ends the run instead of waiting forever.
    Private Shared Function ShowForm(ParamArray answers As String()) As Form1
        Dim form As New Form1
        Dim answered As Integer = 0
        ' This is a Forms timer, so it ticks on the UI thread while the boxes raised during Load
        ' are on screen.
        Dim clicker As New Timer With {.Interval = 50}
        AddHandler clicker.Tick, Sub()
                                     ' A copy: the click closes the box, and an exception here lands in Load's Catch.
                                     Dim boxes = Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot form AndAlso f.Visible).ToArray()
                                     If boxes.Length > 0 Then
                                         ' With answers "Cancel", "OK", the first box gets Cancel,
                                         ' the second OK, and a third would get
                                         ' answers(Math.Min(2, 1)), which is OK again.
                                         boxes(0).Controls.OfType(Of Button)().First(Function(b) b.Text = answers(Math.Min(answered, answers.Length - 1))).PerformClick()
                                         answered += 1
                                     End If
                                 End Sub
        clicker.Start()
        form.Show()
        ' Show returns only after Load has finished, so no more boxes are expected and the
        ' clicking stops here.
        clicker.Dispose()
        Return form
    End Function

    ' Runs a test on a Form1 that found the board on COM3 and was answered OK.
    Private Shared Sub WithBoard(ad0 As Integer, ad1 As Integer, test As Action(Of Form1))
        Dim board = StartBoard("COM3", ad0, ad1)
        Try
            ' The form is disposed inside the Try, so it lets go of the port before the board is
            ' stopped, even when an assertion fails.
            Using form = ShowForm("OK")
                test(form)
            End Using
        Finally
            StopBoard(board)
        End Try
    End Sub

    Private Shared Function WaitFor(condition As Func(Of Boolean), Optional seconds As Double = 5) As Boolean
        ' The condition is checked before the deadline, so it is always evaluated at least once.
        Dim deadline = Date.Now.AddSeconds(seconds)
        Do Until condition()
            If Date.Now > deadline Then Return False
            ' Pumping messages lets Form1's own timers and events run between checks on this same
            ' thread.
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return True
    End Function

    <Fact>
    Public Sub Start_UsesThePortAnsweredOK()
        ' The title can only name COM4 if the box for COM2 is answered before the one for COM4.
        Dim declined = StartBoard("COM2", 1, 2), chosen = StartBoard("COM4", 1, 2)
        Try
            Using form = ShowForm("Cancel", "OK")
                Assert.EndsWith("(使用COM4)", form.Text)
            End Using
        Finally
            StopBoard(declined)
            StopBoard(chosen)
        End Try
    End Sub

    <Fact>
    Public Sub Reading_ShowsAD0AndDropsAValueAboveTheMaximum()
        WithBoard(1234, 5000, Sub(form)
                                  Assert.True(WaitFor(Function() form.MCP3202_ADC_01.Text = "MCP3202 AD0:1234"), form.MCP3202_ADC_01.Text)
                                  Assert.Equal(1234, form.HScrollBar1.Value)
                                  form.MCP3202_ADC_01.PerformClick()
                                  ' This passes only if, for a whole second, the text keeps ending
                                  ' in ":1234" and the scroll bar stays at 1234, so the reading of
                                  ' 5000 changes neither.
                                  Assert.False(WaitFor(Function() Not form.MCP3202_ADC_01.Text.EndsWith(":1234") OrElse form.HScrollBar1.Value <> 1234, 1), form.MCP3202_ADC_01.Text)
                              End Sub)
    End Sub

    <Fact>
    Public Sub Channel_EachClickSwitchesAD0AndAD1()
        WithBoard(1234, 3000, Sub(form)
                                  Assert.True(WaitFor(Function() form.MCP3202_ADC_01.Text = "MCP3202 AD0:1234"), form.MCP3202_ADC_01.Text)
                                  form.MCP3202_ADC_01.PerformClick()
                                  Assert.True(WaitFor(Function() form.MCP3202_ADC_01.Text = "MCP3202 AD1:3000" AndAlso form.HScrollBar1.Value = 3000), form.MCP3202_ADC_01.Text)
                                  form.MCP3202_ADC_01.PerformClick()
                                  Assert.True(WaitFor(Function() form.MCP3202_ADC_01.Text = "MCP3202 AD0:1234"), form.MCP3202_ADC_01.Text)
                              End Sub)
    End Sub

    <Fact>
    Public Sub Resize_ButtonSpansTheWindowLess16()
        WithBoard(1, 2, Sub(form)
                            form.Width = 500
                            ' 500 minus 16 is 484.
                            Assert.Equal(484, form.MCP3202_ADC_01.Width)
                        End Sub)
    End Sub

    <Fact>
    Public Sub Close_ClosesThePort()
        WithBoard(1, 2, Sub(form)
                            ' It starts True, so the assertion also fails if FormClosed is never
                            ' raised.
                            Dim openWhenClosed As Boolean = True
                            Assert.True(form.SerialPort1.IsOpen)
                            AddHandler form.FormClosed, Sub() openWhenClosed = form.SerialPort1.IsOpen
                            form.Close()
                            Assert.False(openWhenClosed)
                        End Sub)
    End Sub
End Class
