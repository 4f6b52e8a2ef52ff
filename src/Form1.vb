' Drives a CAN interface from a Windows form: it lists attached devices, opens the chosen one at a
' bit timing taken from a table, sends frames typed into the form, and shows received frames and
' status replies. Reception goes through one unmanaged block allocated at load, which holds a ring
' of frame slots followed by a read/write control record. CANdoReceive is handed the block, and
' Timer1_Tick drains it. Button3 must open the device before the run controls and Timer1 are
' enabled, and Button5 or closing the form undoes this. Status, date and bus-load replies arrive
' through the same receive call and are told apart by CANdoStatus.NewFlag.
Imports System.Runtime.InteropServices
Imports System.Text

Public Class Form1

    ''' <summary>
    ''' Set to the array capacity before CANdoGetDevices and read back afterwards as the count
    ''' found. It stays zero after a DLL load failure, so Button3 then does nothing.
    ''' </summary>
    Private NoOfDevices As UInt32
    ''' <summary>
    ''' Counts Timer1 ticks between bus-load requests. It is reset to 0 on open and whenever a
    ''' request is sent.
    ''' </summary>
    Private BusLoadTimer As UInt32
    ''' <summary>
    ''' Filled by CANdoGetDevices. ComboBox1's item order matches this array, so
    ''' ComboBox1.SelectedIndex is used directly as an index into it.
    ''' </summary>
    Private CANdoDevices(MAX_NO_OF_DEVICES - 1) As CANdoImport.TCANdoDevice
    Private CANdoUSB As CANdoImport.TCANdoUSB
    Private CANdoStatus As CANdoImport.TCANdoStatus
    Private CANDataType As Type
    Private CANBufferControlType As Type
    Private CANDataSize As Integer
    Private CANBufferControlSize As Integer
    Private CANBufferSize As Integer
    ''' <summary>
    ''' Start of the unmanaged block. Slot n begins at n * CANDataSize, and the control record
    ''' follows the last slot.
    ''' </summary>
    Private CANBufferPointer As IntPtr
    Private CANDataPointer As IntPtr
    ''' <summary>
    ''' Points just past the last frame slot. With a frame size of s bytes, this is CANBufferPointer
    ''' + 2048 * s.
    ''' </summary>
    Private CANBufferControlPointer As IntPtr
    Private CANData As CANdoImport.TCANdoCAN
    ''' <summary>
    ''' Its Length sets how many frame slots the unmanaged ring has, and where Timer1_Tick wraps.
    ''' </summary>
    Private CANDataBuffer(2047) As CANdoImport.TCANdoCAN
    ''' <summary>
    ''' Managed copy of the control record. It is reloaded from unmanaged memory on each tick, and
    ''' it must be written back after every change so the receive side sees the freed slots.
    ''' </summary>
    Private CANBufferControl As CANdoImport.TCANdoCANBufferControl

    ''' <summary>
    ''' Column indices into BAUD_RATE.
    ''' </summary>
    Public Enum REG As Integer
        BRP = 0
        PROPSEG = 1
        PHSEG1 = 2
        PHSEG2 = 3
    End Enum

    ''' <summary>
    ''' Sizes CANdoDevices, and through it the capacity passed to CANdoGetDevices.
    ''' </summary>
    Public Const MAX_NO_OF_DEVICES As Integer = 6
    ''' <summary>
    ''' Measured in Timer1 ticks rather than time units. The bus-load request goes out when the
    ''' counter reaches this value, so once every 101 ticks.
    ''' </summary>
    Public Const BUS_LOAD_REQUEST_TIME As UInt32 = 100
    'Baud Rate Config Bytes (BRP, PROPSEG, PHSEG1, PHSEG2)
    Public ReadOnly BAUD_RATE(,) As Byte = {{6, 6, 8, 5}, _
                                            {5, 5, 8, 6}, _
                                            {4, 5, 8, 6}, _
                                            {2, 5, 8, 6}, _
                                            {1, 5, 8, 6}, _
                                            {1, 2, 4, 3}}

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CANdoUSB.OpenFlag = 0
        CANDataType = GetType(CANdoImport.TCANdoCAN)
        ' Sizes are taken from the marshalled layouts rather than the managed ones, because the
        ' offsets below are byte offsets into unmanaged memory.
        CANDataSize = Marshal.SizeOf(CANDataType)
        CANBufferControlType = GetType(CANdoImport.TCANdoCANBufferControl)
        CANBufferControlSize = Marshal.SizeOf(CANBufferControlType)
        ' The ring holds one slot per element of CANDataBuffer plus one control record. Resizing
        ' that array changes both the allocation and the wrap point in Timer1_Tick.
        CANBufferSize = (CANDataBuffer.Length * CANDataSize) + CANBufferControlSize
        CANBufferPointer = Marshal.AllocHGlobal(CANBufferSize)
        CANBufferControlPointer = CANBufferPointer + (CANDataBuffer.Length * CANDataSize)
        ' The indices start equal with FullFlag 0, which Timer1_Tick reads as an empty ring. The
        ' record is written into the block before any receive call can use it.
        CANBufferControl.WriteIndex = 0
        CANBufferControl.ReadIndex = 0
        CANBufferControl.FullFlag = 0
        Marshal.StructureToPtr(CANBufferControl, CANBufferControlPointer, True)
        ' Preselects row 3 of BAUD_RATE, because Button3 indexes the table by this combo's
        ' position.
        ComboBox2.SelectedIndex = 3
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            ' Passes the capacity in; the call is expected to replace it with the number of
            ' devices found.
            NoOfDevices = CANdoDevices.Length
            Dim CANdoError As Integer = CANdoImport.CANdoGetDevices(CANdoDevices, NoOfDevices)
            If (CANdoError = 0) And (NoOfDevices > 0) Then
                ComboBox1.Items.Clear()
                ' NoOfDevices is known to be above zero here, so NoOfDevices - 1 cannot wrap
                ' around as an unsigned value.
                For i As UInt32 = 0 To NoOfDevices - 1
                    If CANdoDevices(i).HardwareType = 1 Then
                        ' Format pads the serial number to four digits, so 42 shows as "0042".
                        ComboBox1.Items.Add("CANdo S/N " & Format(CANdoDevices(i).SerialNo, "0000"))
                    ElseIf CANdoDevices(i).HardwareType = 2 Then
                        ComboBox1.Items.Add("CANdoISO S/N " & Format(CANdoDevices(i).SerialNo, "0000"))
                    ElseIf CANdoDevices(i).HardwareType = 3 Then
                        ComboBox1.Items.Add("CANdo AUTO S/N " & Format(CANdoDevices(i).SerialNo, "0000"))
                    Else
                        ComboBox1.Items.Add("?")
                    End If
                Next
                ' Selecting the first entry guarantees Button3 and Timer1_Tick a valid index into
                ' CANdoDevices.
                ComboBox1.SelectedIndex = 0
                Button3.Enabled = True
            ElseIf CANdoError = 1 Then
                Label1.Text = "CANdo USB DLL not found"
            ElseIf CANdoError = 2 Then
                Label1.Text = "CANdo driver not found"
            Else
                Label1.Text = "CANdo not found"
            End If
        Catch ex As DllNotFoundException
            NoOfDevices = 0
            Label1.Text = "CANdo API DLL not found"
        Catch ex As EntryPointNotFoundException
            NoOfDevices = 0
            Label1.Text = "CANdo API DLL incorrect version"
        End Try
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Does nothing unless devices were found and nothing is already open.
        If (NoOfDevices > 0) And (CANdoUSB.OpenFlag = 0) Then
            If CANdoImport.CANdoOpenDevice(CANdoUSB, CANdoDevices(ComboBox1.SelectedIndex)) = 0 Then
                ' Each table value is stored one higher and decremented here. The arguments are
                ' passed in the order BRP, PHSEG1, PHSEG2, PROPSEG, which differs from the table's
                ' column order.
                If CANdoImport.CANdoSetBaudRate(CANdoUSB, 0, _
                                                BAUD_RATE(ComboBox2.SelectedIndex, REG.BRP) - 1, _
                                                BAUD_RATE(ComboBox2.SelectedIndex, REG.PHSEG1) - 1, _
                                                BAUD_RATE(ComboBox2.SelectedIndex, REG.PHSEG2) - 1, _
                                                BAUD_RATE(ComboBox2.SelectedIndex, REG.PROPSEG) - 1, _
                                                0) = 0 Then
                    ' Each setup step runs only if the previous one returned 0. Any failure after
                    ' the open closes the device again, so a later Button3 click can retry.
                    System.Threading.Thread.Sleep(100)
                    If CANdoImport.CANdoSetMode(CANdoUSB, 0) = 0 Then
                        System.Threading.Thread.Sleep(10)
                        If CANdoImport.CANdoSetFilters(CANdoUSB, 0, 1, 0, 0, 0, 0, 1, 0, 0, 0, 1, 0, 0, 0) = 0 Then
                            System.Threading.Thread.Sleep(10)
                            If CANdoImport.CANdoFlushBuffers(CANdoUSB) = 0 Then
                                If CANdoImport.CANdoSetState(CANdoUSB, 1) = 0 Then
                                    TextBox1.Clear()
                                    TextBox1.AppendText("IDE   ID   RTR D1 D2 D3 D4 D5 D6 D7 D8 Timestamp" & Environment.NewLine)
                                    TextBox1.AppendText("------------------------------------------------" & Environment.NewLine)
                                    ' Takes the baud combo text up to its first space, so an item
                                    ' "X Baud" shows as "X".
                                    Label1.Text = CANdoUSB.Description & " S/N " & CANdoUSB.SerialNo.ToString & " @ " & ComboBox2.Items(ComboBox2.SelectedIndex).ToString.Substring(0, ComboBox2.Items(ComboBox2.SelectedIndex).ToString.IndexOf(" ")) & " Baud"
                                    SetRunControlsState(True)
                                    Label19.Text = ""
                                    BusLoadTimer = 0
                                    ' Counter and label are reset before the timer starts, so the
                                    ' first bus-load request comes a full interval after opening.
                                    Timer1.Enabled = True
                                Else
                                    Label1.Text = "Unable to set state"
                                    CANdoImport.CANdoClose(CANdoUSB)
                                End If
                            Else
                                Label1.Text = "Unable to flush buffers"
                                CANdoImport.CANdoClose(CANdoUSB)
                            End If
                        Else
                            Label1.Text = "Unable to set filters"
                            CANdoImport.CANdoClose(CANdoUSB)
                        End If
                    Else
                        Label1.Text = "Unable to set mode"
                        CANdoImport.CANdoClose(CANdoUSB)
                    End If
                Else
                    Label1.Text = "Unable to set baud rate"
                    CANdoImport.CANdoClose(CANdoUSB)
                End If
            Else
                Label1.Text = "Device unavailable"
            End If
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If CANdoImport.CANdoRequestStatus(CANdoUSB) = 0 Then
            ' When Timer1 is running, the reply is left for Timer1_Tick to collect. Otherwise it
            ' waits 5 ms and receives here.
            If Timer1.Enabled = False Then
                System.Threading.Thread.Sleep(5)
                If CANdoImport.CANdoReceive(CANdoUSB, CANBufferPointer, CANdoStatus) = 0 Then
                    If CANdoStatus.NewFlag = 1 Then
                        Label2.Text = "Status : " & CANdoStatus.Status.ToString & "   Bus State : " & CANdoStatus.BusState.ToString & "   Timestamp : " & CANdoStatus.TimeStamp.ToString
                        CANdoStatus.NewFlag = 0
                    End If
                End If
            End If
        Else
            Label2.Text = "Error requesting status"
        End If
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim APIDLLVer, USBDLLVer, DriverVer As UInt32
        CANdoImport.CANdoGetVersion(APIDLLVer, USBDLLVer, DriverVer)
        ' Each version number is reported in tenths, so a value of 21 displays as "2.1".
        Label16.Text = "API DLL v" & FormatNumber(APIDLLVer / 10, 1) & "   USB DLL v" & FormatNumber(USBDLLVer / 10, 1) & "   Driver v" & FormatNumber(DriverVer / 10, 1)
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If CANdoUSB.OpenFlag = 1 Then
            If CANdoImport.CANdoClearStatus(CANdoUSB) <> 0 Then
                Label18.Text = "Error clearing CANdo status"
            End If
        End If
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Dim PID As New StringBuilder(256)
        Label3.Text = ""
        If CANdoUSB.OpenFlag = 1 Then
            If CANdoImport.CANdoGetPID(CANdoUSB.No, PID) = 0 Then
                Label3.Text = "USB PID : " & PID.ToString.ToUpper
            Else
                Label3.Text = "Error requesting date status"
            End If
        End If
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Label17.Text = ""
        ' Only sends the request. The reply is shown by Timer1_Tick when NewFlag is 2.
        If CANdoImport.CANdoRequestDateStatus(CANdoUSB) <> 0 Then
            Label17.Text = "Error requesting status"
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim MsgType As Byte
        Dim Remote As Byte
        Dim MsgID As UInt32
        Dim Data(8) As Byte
        Try
            ' Empty or non-hex text is reported, and nothing sends.
            MsgID = UInt32.Parse(TextBox2.Text, Globalization.NumberStyles.HexNumber)
            Data(0) = Byte.Parse(TextBox3.Text, Globalization.NumberStyles.HexNumber)
            Data(1) = Byte.Parse(TextBox4.Text, Globalization.NumberStyles.HexNumber)
            Data(2) = Byte.Parse(TextBox5.Text, Globalization.NumberStyles.HexNumber)
            Data(3) = Byte.Parse(TextBox6.Text, Globalization.NumberStyles.HexNumber)
            Data(4) = Byte.Parse(TextBox7.Text, Globalization.NumberStyles.HexNumber)
            Data(5) = Byte.Parse(TextBox8.Text, Globalization.NumberStyles.HexNumber)
            Data(6) = Byte.Parse(TextBox9.Text, Globalization.NumberStyles.HexNumber)
            Data(7) = Byte.Parse(TextBox10.Text, Globalization.NumberStyles.HexNumber)
        Catch ex As FormatException
            Label4.Text = "Invalid ID or data"
            Exit Sub
        Catch ex As OverflowException
            Label4.Text = "Invalid ID or data"
            Exit Sub
        End Try
        ' Checkbox states map to 1 or 0 flags. Fields disabled for a remote frame are still parsed
        ' above and passed along.
        If CheckBox1.Checked = True Then
            MsgType = 1
        Else
            MsgType = 0
        End If
        If CheckBox2.Checked = True Then
            Remote = 1
        Else
            Remote = 0
        End If
        ' The data length comes from NumericUpDown1, independent of how many data fields were
        ' filled in.
        If CANdoImport.CANdoTransmit(CANdoUSB, MsgType, MsgID, Remote, CByte(NumericUpDown1.Value), Data, 0, 0) = 0 Then
            Label4.Text = "Message sent"
        Else
            Label4.Text = "Error sending message"
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' The timer, controls and close are handled only if the device is taken off the bus
        ' successfully; otherwise the form stays in its running state.
        If CANdoImport.CANdoSetState(CANdoUSB, 0) = 0 Then
            Timer1.Enabled = False
            SetRunControlsState(False)
            Label19.Text = ""
            If CANdoImport.CANdoClose(CANdoUSB) = 0 Then
                Label1.Text = CANdoUSB.Description & " S/N " & CANdoUSB.SerialNo.ToString & " closed"
            Else
                Label1.Text = "Unable to close CANdo"
            End If
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Me.Close()
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If CANdoUSB.OpenFlag = 1 Then
            CANdoImport.CANdoSetState(CANdoUSB, 0)
            CANdoImport.CANdoClose(CANdoUSB)
        End If
        ' The block is released last, after the device is stopped and closed. The pointer is then
        ' zeroed.
        Marshal.FreeHGlobal(CANBufferPointer)
        CANBufferPointer = IntPtr.Zero
    End Sub

    Private Sub SetRunControlsState(ByVal State As Boolean)
        ' True is the opened state: every run control is enabled and Button3 (open) is disabled.
        ' False is the reverse and also clears the status label.
        If State = True Then
            Button2.Enabled = True
            Button3.Enabled = False
            Button4.Enabled = True
            Button5.Enabled = True
            Button8.Enabled = True
            Button9.Enabled = True
            Button10.Enabled = True
            CheckBox1.Enabled = True
            CheckBox2.Enabled = True
            TextBox1.Enabled = True
            TextBox2.Enabled = True
            TextBox3.Enabled = True
            TextBox4.Enabled = True
            TextBox5.Enabled = True
            TextBox6.Enabled = True
            TextBox7.Enabled = True
            TextBox8.Enabled = True
            TextBox9.Enabled = True
            TextBox10.Enabled = True
            NumericUpDown1.Enabled = True
            Label2.Enabled = True
            Label4.Enabled = True
            Label5.Enabled = True
            Label6.Enabled = True
            Label7.Enabled = True
            Label8.Enabled = True
            Label9.Enabled = True
            Label10.Enabled = True
            Label11.Enabled = True
            Label12.Enabled = True
            Label13.Enabled = True
            Label14.Enabled = True
            Label15.Enabled = True
        Else
            Button2.Enabled = False
            Button3.Enabled = True
            Button4.Enabled = False
            Button5.Enabled = False
            Button8.Enabled = False
            Button9.Enabled = False
            Button10.Enabled = False
            CheckBox1.Enabled = False
            CheckBox2.Enabled = False
            TextBox1.Enabled = False
            TextBox2.Enabled = False
            TextBox3.Enabled = False
            TextBox4.Enabled = False
            TextBox5.Enabled = False
            TextBox6.Enabled = False
            TextBox7.Enabled = False
            TextBox8.Enabled = False
            TextBox9.Enabled = False
            TextBox10.Enabled = False
            NumericUpDown1.Enabled = False
            Label2.Enabled = False
            Label2.Text = ""
            Label4.Enabled = False
            Label5.Enabled = False
            Label6.Enabled = False
            Label7.Enabled = False
            Label8.Enabled = False
            Label9.Enabled = False
            Label10.Enabled = False
            Label11.Enabled = False
            Label12.Enabled = False
            Label13.Enabled = False
            Label14.Enabled = False
            Label15.Enabled = False
        End If
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        Dim State As Boolean
        If CheckBox2.Checked = True Then
            State = False
        Else
            State = True
        End If
        For Each ctrl As Control In GroupBox1.Controls
            ' A remote frame carries no data, so checking CheckBox2 disables every text box in the
            ' group except the ID box.
            If TypeOf ctrl Is TextBox And ctrl.Name <> "TextBox2" Then
                ctrl.Enabled = State
            End If
        Next
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim Mssg As String
        Dim i As Byte
        ' A failed receive is logged, but the ring is still drained, because frames already in it
        ' remain valid.
        If CANdoImport.CANdoReceive(CANdoUSB, CANBufferPointer, CANdoStatus) <> 0 Then
            TextBox1.AppendText("Error receiving CAN messages." & Environment.NewLine)
        End If
        CANBufferControl = Marshal.PtrToStructure(CANBufferControlPointer, CANBufferControlType)
        ' Equal indices mean either empty or full; FullFlag distinguishes them. When the ring is
        ' full, this still drains all 2048 slots.
        While (CANBufferControl.ReadIndex <> CANBufferControl.WriteIndex) Or (CANBufferControl.FullFlag = 1)
            CANDataPointer = CANBufferPointer + (CANBufferControl.ReadIndex * CANDataSize)
            CANData = Marshal.PtrToStructure(CANDataPointer, CANDataType)
            Mssg = " " & CANData.IDE.ToString & String.Format(" {0, 8:X} ", CANData.ID) & CANData.RTR.ToString & "  "
            ' Prints DLC bytes, then pads with three spaces per missing byte up to 8, so the
            ' timestamps line up. With DLC 0, only the padding runs.
            For i = 1 To CANData.DLC
                Mssg = Mssg & String.Format("{0, 2:X} ", CANData.Data(i - 1))
            Next
            For i = (CANData.DLC + 1) To 8
                Mssg = Mssg & "   "
            Next
            Mssg = Mssg & CANData.TimeStamp.ToString & Environment.NewLine
            TextBox1.AppendText(Mssg)
            ' Wraps after the last slot.
            If (CANBufferControl.ReadIndex + 1) < CANDataBuffer.Length Then
                CANBufferControl.ReadIndex += 1
            Else
                CANBufferControl.ReadIndex = 0
            End If
            ' After one slot is consumed, the ring can no longer be full. The record is written
            ' back after each frame, not once after the loop.
            CANBufferControl.FullFlag = 0
            Marshal.StructureToPtr(CANBufferControl, CANBufferControlPointer, True)
        End While
        If CANdoStatus.NewFlag = 1 Then
            Label2.Text = "Status : " & CANdoStatus.Status.ToString & "   Bus State : " & CANdoStatus.BusState.ToString & "   Timestamp : " & CANdoStatus.TimeStamp.ToString
            CANdoStatus.NewFlag = 0
        ElseIf CANdoStatus.NewFlag = 2 Then
            ' For a date reply, SoftwareVersion, Status and BusState are reused as the three
            ' two-digit date parts.
            Label17.Text = "Date Of Manufacture : " & CANdoStatus.SoftwareVersion.ToString("00") & "/" & CANdoStatus.Status.ToString("00") & "/" & CANdoStatus.BusState.ToString("00")
            CANdoStatus.NewFlag = 0
        ElseIf CANdoStatus.NewFlag = 3 Then
            ' Combines the two fields as tenths of a percent: HardwareVersion 4 and
            ' SoftwareVersion 7 give (40 + 7) / 10 = 4.7, shown as "4.7%".
            Label19.Text = String.Format("CAN Bus Load {0:0.0}%", ((CANdoStatus.HardwareVersion * 10 + CANdoStatus.SoftwareVersion) / 10))
            CANdoStatus.NewFlag = 0
        End If
        ' Bus load is polled only for hardware type 2, which Button1 lists as CANdoISO.
        If CANdoDevices(ComboBox1.SelectedIndex).HardwareType = 2 Then
            If BusLoadTimer >= BUS_LOAD_REQUEST_TIME Then
                BusLoadTimer = 0
                CANdoImport.CANdoRequestBusLoadStatus(CANdoUSB)
            Else
                BusLoadTimer += 1
            End If
        End If
    End Sub

End Class
