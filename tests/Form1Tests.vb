''' <summary>
''' Drives the real Form1 under X (Xvfb) against the stand-in for CANdo.dll in stubs/.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    Private form As Form1

    ''' <summary>
    ''' The CANDO_DEVICES variable is set before the form is created and holds comma-separated
    ''' type:serial pairs, so "2:1234" is one adapter of type 2 with serial 1234, and "" means none
    ''' are attached.
    ''' </summary>
    Private Sub Show(Optional devices As String = "2:1234")
        Environment.SetEnvironmentVariable("CANDO_DEVICES", devices)
        form = New Form1()
        form.Show()
    End Sub

    ''' <summary>
    ''' The adapters must be listed with Button1 before Button3 can start one, because Button3 stays
    ''' disabled until devices are found. Row 3 is the 250k bit rate that the form selects on its
    ''' own, and row 0 is 83.33k.
    ''' </summary>
    Private Sub Start(Optional devices As String = "2:1234", Optional row As Integer = 3)
        Show(devices)
        form.ComboBox2.SelectedIndex = row
        form.Button1.PerformClick()
        form.Button3.PerformClick()
    End Sub

    ''' <summary>Pumps the message loop, so Timer1 ticks, until the condition holds.</summary>
    Private Function PumpUntil(condition As Func(Of Boolean), Optional seconds As Double = 5) As Boolean
        ' Timer1 ticks only when this thread processes messages, so DoEvents is called in a loop,
        ' with a 2 ms sleep between passes to avoid spinning.
        Dim watch = Stopwatch.StartNew()
        While Not condition() AndAlso watch.Elapsed.TotalSeconds < seconds
            Application.DoEvents()
            Threading.Thread.Sleep(2)
        End While
        ' The condition is checked once more after the timeout, so a tick that lands in the final
        ' pass still counts.
        Return condition()
    End Function

    Private Function ReceivedLines() As String()
        ' Drops the first two lines, where the column heading begins the box, and skips blank
        ' lines, so each element left is one received frame.
        Return form.TextBox1.Lines.Skip(2).Where(Function(l) l <> "").ToArray()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The form may already be closed, since Exit disposes it, so it is closed here only if
        ' still open.
        If form IsNot Nothing AndAlso Not form.IsDisposed Then form.Close()
    End Sub

    <Fact>
    Public Sub StartSelects250k()
        Show()
        Assert.StartsWith("250k Baud", form.ComboBox2.Text)
    End Sub

    <Fact>
    Public Sub GetDevicesListsEachAdapterByType()
        Show("2:1234,1:456,3:0789,9:0001")
        form.Button1.PerformClick()
        ' The list pads serials to four digits, so 456 becomes "0456", while the label at 153
        ' shows "456" unpadded. The unknown type 9 is listed as "?".
        Assert.Equal({"CANdoISO S/N 1234", "CANdo S/N 0456", "CANdo AUTO S/N 0789", "?"}, form.ComboBox1.Items.Cast(Of String)())
        Assert.Equal(0, form.ComboBox1.SelectedIndex)
        Assert.True(form.Button3.Enabled)
    End Sub

    <Fact>
    Public Sub GetDevicesWithNoneAttachedSaysNotFound()
        Show("")
        form.Button1.PerformClick()
        Assert.Equal("CANdo not found", form.Label1.Text)
        Assert.False(form.Button3.Enabled)
    End Sub

    <Fact>
    Public Sub StartOpensTheSelectedAdapter()
        Start("1:456,2:1234")
        Assert.Equal("CANdo S/N 456 @ 250k Baud", form.Label1.Text)
        Assert.StartsWith("IDE   ID   RTR", form.TextBox1.Text)
        Assert.True(form.Button4.Enabled)
        Assert.True(form.Timer1.Enabled)
    End Sub

    <Fact>
    Public Sub TransmitSendsTheFrame()
        Start()
        form.Button4.PerformClick()
        Assert.Equal("Message sent", form.Label4.Text)
        ' An empty ID box cannot be parsed, so the send is refused.
        form.TextBox2.Text = ""
        form.Button4.PerformClick()
        Assert.Equal("Invalid ID or data", form.Label4.Text)
    End Sub

    <Fact>
    Public Sub ReceivedFrameIsShown()
        Start()
        form.Button4.PerformClick()
        Assert.True(PumpUntil(Function() ReceivedLines().Length = 1))
        ' The frame sent with the default fields comes back as one line, and the last column holds
        ' a timestamp of any value.
        Assert.Matches("^ 1  CEA0020 0   0 EE  0 {16}\d+$", ReceivedLines()(0))
    End Sub

    <Fact>
    Public Sub RemoteFrameLeavesOnlyTheIDBoxAndIsSentWithoutData()
        Start()
        form.CheckBox2.Checked = True
        Assert.True(form.TextBox2.Enabled)
        Assert.False({form.TextBox3, form.TextBox4, form.TextBox5, form.TextBox6, form.TextBox7, form.TextBox8, form.TextBox9, form.TextBox10}.Any(Function(t) t.Enabled))
        form.CheckBox1.Checked = False
        form.TextBox2.Text = "7FF"
        form.Button4.PerformClick()
        Assert.True(PumpUntil(Function() ReceivedLines().Length = 1))
        ' A remote frame with the standard ID 7FF shows IDE 0, RTR 1 and no data bytes.
        Assert.Matches("^ 0      7FF 1   0  0  0 {16}\d+$", ReceivedLines()(0))
    End Sub

    <Fact>
    Public Sub RequestStatusShowsTheReply()
        Start()
        form.Button2.PerformClick()
        Assert.True(PumpUntil(Function() form.Label2.Text <> ""))
        Assert.Matches("^Status : 0   Bus State : 0   Timestamp : \d+$", form.Label2.Text)
    End Sub

    ''' <summary>
    ''' One frame more than the ring has slots arrives before a tick: the ring fills, is drained
    ''' whole, and the lost frame shows in Status until Clear Status.
    ''' </summary>
    <Fact>
    Public Sub FullRingIsDrainedAndTheLostFrameShowsUntilClearStatus()
        Start()
        ' The loop runs from 0 to 2048, which is 2049 sends, one more than the 2048 lines expected
        ' from a full ring.
        For i As Integer = 0 To 2048
            form.Button4.PerformClick()
        Next
        Assert.True(PumpUntil(Function() ReceivedLines().Length >= 2048, 60))
        ' If no 2049th line appears within 0.2 s, the extra frame was dropped rather than
        ' delivered late.
        Assert.False(PumpUntil(Function() ReceivedLines().Length > 2048, 0.2))
        form.Button2.PerformClick()
        Assert.True(PumpUntil(Function() form.Label2.Text.StartsWith("Status : 1 ")))
        form.Button8.PerformClick()
        ' The label is blanked so the next wait matches only the new reply, not the overflow reply
        ' still shown.
        form.Label2.Text = ""
        form.Button2.PerformClick()
        Assert.True(PumpUntil(Function() form.Label2.Text.StartsWith("Status : 0 ")))
        Assert.Equal("", form.Label18.Text)
    End Sub

    <Fact>
    Public Sub GetPIDShowsItInUpperCase()
        Start()
        form.Button9.PerformClick()
        Assert.Equal("USB PID : CD02", form.Label3.Text)
    End Sub

    <Fact>
    Public Sub GetDateShowsTheDateOfManufacture()
        Start()
        form.Button10.PerformClick()
        Assert.True(PumpUntil(Function() form.Label17.Text <> ""))
        Assert.Equal("Date Of Manufacture : 01/12/26", form.Label17.Text)
    End Sub

    ''' <summary>
    ''' 50 extended frames of 3 bytes, 91 bits each, at the 83.33k row: the load the adapter reports
    ''' lies between that over the test's own time and that over the 101 ticks before the request.
    ''' </summary>
    <Fact>
    Public Sub BusLoadOfACANdoISOFollowsTheChosenBitRate()
        ' The watch starts before the adapter opens, so the elapsed time bounds the span the
        ' frames were sent in.
        Dim watch = Stopwatch.StartNew()
        Start(row:=0)
        Assert.Equal("CANdoISO S/N 1234 @ 83.33k Baud", form.Label1.Text)
        For i As Integer = 1 To 50
            form.Button4.PerformClick()
        Next
        Assert.True(PumpUntil(Function() form.Label19.Text <> ""))
        Dim load = Double.Parse(form.Label19.Text.Replace("CAN Bus Load ", "").TrimEnd("%"c))
        ' 50 frames of 91 bits make 4550 bits. At 83,333 bit/s, dividing by seconds times 833.33
        ' gives a percentage. The upper bound over 1.01 s is about 5.41%. If the test takes 2 s,
        ' the lower bound is about 2.73 - 0.1 = 2.63, where 0.1 allows for rounding.
        Assert.InRange(load, 50 * 91 / (watch.Elapsed.TotalSeconds * 833.33) - 0.1, 50 * 91 / (1.01 * 833.33))
    End Sub

    <Fact>
    Public Sub BusLoadIsNotRequestedFromOtherAdapters()
        Start("1:0456")
        ' For a type-1 adapter, no bus-load text should appear within 3 s.
        Assert.False(PumpUntil(Function() form.Label19.Text <> "", 3))
    End Sub

    <Fact>
    Public Sub GetVersionShowsTheThreeVersions()
        Show()
        form.Button7.PerformClick()
        Assert.Equal("API DLL v1.2   USB DLL v1.1   Driver v1.0", form.Label16.Text)
    End Sub

    <Fact>
    Public Sub StopClosesTheAdapter()
        Start()
        form.Button5.PerformClick()
        Assert.Equal("CANdoISO S/N 1234 closed", form.Label1.Text)
        ' Stop halts Timer1, so no further receives are polled.
        Assert.False(form.Timer1.Enabled)
        Assert.False(form.Button4.Enabled)
    End Sub

    <Fact>
    Public Sub ExitClosesAnOpenAdapter()
        Start()
        form.Button6.PerformClick()
        Assert.True(form.IsDisposed)
        ' A new form can open the same adapter again after Exit and show the open label.
        Start()
        Assert.Equal("CANdoISO S/N 1234 @ 250k Baud", form.Label1.Text)
    End Sub

End Class
