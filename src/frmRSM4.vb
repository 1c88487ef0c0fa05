''' <summary>
''' Edits the configuration of a serial-connected device with four ports and a four-by-four routing
''' matrix stored in ten presets, and keeps that configuration in step with the device and with a
''' file. PortData and PresetData hold the working copy: the Display methods fill the controls from
''' them, the Store methods write the controls back, and bLoading stops the change handlers while
''' code is filling controls. While connected, each edit is sent at once as a CR-terminated command
''' (UDP, UDI, UDM or PST). Connecting either pushes every table to the device or queries the device
''' with PRT?, MSW?, PTV? and PST?. Serial1_DataReceived splits incoming bytes into buffer slots and
''' queues each finished slot, and Timer1_Tick drains that queue, decodes replies into the tables
''' and controls, and dims the activity labels after a countdown. LoadData and SaveData read and
''' write the same tables as a fixed 76-byte file.
''' </summary>
Public Class frmRSM4
    ''' <summary>
    ''' Serial settings for one device port. Parity holds "None", "Odd" or "Even", and the senders
    ''' and SaveData map these to codes 0, 1 and 2. Interval is in milliseconds but travels as tens
    ''' of milliseconds in one byte, so it must stay at most 2550.
    ''' </summary>
    Public Structure strPortData
        Dim Baud As Integer
        Dim Parity As String
        Dim nData As Byte
        Dim nStop As Byte
        Dim Interval As Integer
    End Structure
    ''' <summary>
    ''' One routing preset. rxN(j) mirrors checkbox chk{N}{j+1}, and each array is packed into one
    ''' byte, with element 0 as bit 0, when it is sent or saved.
    ''' </summary>
    Public Structure strPresetData
        Dim rx1() As Boolean
        Dim rx2() As Boolean
        Dim rx3() As Boolean
        Dim rx4() As Boolean
    End Structure
    ''' <summary>
    ''' Four entries, indexed 0 to 3 the same way as cboPort.SelectedIndex and the port byte in UDP
    ''' messages.
    ''' </summary>
    Private PortData(3) As strPortData
    ''' <summary>
    ''' Ten presets, indexed like cboPreset.SelectedIndex. The inner Boolean arrays exist only after
    ''' frmRSM4_Load has run ReDim on them.
    ''' </summary>
    Private PresetData(9) As strPresetData
    ''' <summary>
    ''' The entry that the shared port and matrix controls currently show. The selection handlers
    ''' store the controls into the old entry before moving this index.
    ''' </summary>
    Private CurrentPort As Integer = 0
    Private CurrentPreset As Integer = 0
    Private bConnected As Boolean = False
    ''' <summary>
    ''' Starts True so that change events raised while controls are set up before the form is shown
    ''' neither store nor send; frmRSM4_Shown clears it.
    ''' </summary>
    Private bLoading As Boolean = True
    ''' <summary>
    ''' Receive slots, each collecting one reply up to its ending CR. The write index wraps to 0
    ''' when it reaches 99.
    ''' </summary>
    Private RxBuffer(99) As List(Of Byte)
    Private RxBufferIndex As Integer
    ''' <summary>
    ''' Indices of finished slots. Serial1_DataReceived adds them and Timer1_Tick removes them, and
    ''' both do so under SyncLock on this list.
    ''' </summary>
    Private RxIndexToProcess As New List(Of Byte)
    ''' <summary>
    ''' Per-port countdowns, in timer ticks, that keep the Rx and Tx labels red; a value of 0 means
    ''' the label is idle.
    ''' </summary>
    Private RxTimeout(3) As Byte
    Private TxTimeout(3) As Byte
    Private DisplayTimeoutValue As Byte = 5
    ''' <summary>
    ''' Empty until a file is loaded or saved. It decides the title, whether DoSave asks for a name,
    ''' and whether connecting uploads from the device.
    ''' </summary>
    Private RSM4Filename As String = ""
    ''' <summary>
    ''' Set by edits and cleared by loading, saving or pushing the tables on connect. FormClosing
    ''' offers to save while it is set.
    ''' </summary>
    Private bChanges As Boolean
    ''' <summary>
    ''' Set when the device reports a preset, so the resulting cboPreset change is not sent back as
    ''' PST. Either that handler or the next timer tick clears it.
    ''' </summary>
    Private bRemotePresetChange As Boolean = False

    ''' <summary>
    ''' Offers to save only when bChanges is set, and the form closes either way. Errors from
    ''' closing the port are ignored so the form can still close.
    ''' </summary>
    Private Sub frmRSM4_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'Check for changes
        If bChanges Then
            If MsgBox("You have unsaved data, would you like to save it now?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DoSave()
            End If
        End If
        Try
            If Serial1.IsOpen Then
                Serial1.Close()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Builds default tables: every route cleared in all ten presets, and every port at 9600 baud,
    ''' no parity, 8 data bits, 1 stop bit and a 100 ms interval. It then allocates the receive
    ''' slots that Serial1_DataReceived appends to.
    ''' </summary>
    Private Sub frmRSM4_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        'Setup preset table structure
        For i = 0 To 9
            ReDim PresetData(i).rx1(3)
            ReDim PresetData(i).rx2(3)
            ReDim PresetData(i).rx3(3)
            ReDim PresetData(i).rx4(3)
            For j = 0 To 3
                PresetData(i).rx1(j) = False
                PresetData(i).rx2(j) = False
                PresetData(i).rx3(j) = False
                PresetData(i).rx4(j) = False
            Next j
        Next i
        'Setup port table structure
        For i = 0 To 3
            PortData(i).Baud = 9600
            PortData(i).Parity = "None"
            PortData(i).nData = 8
            PortData(i).nStop = 1
            PortData(i).Interval = 100
        Next i

        'Setup the receive buffer
        For i = 0 To 99
            RxBuffer(i) = New List(Of Byte)
        Next i

        'Form control configurations
        bChanges = False
        If RSM4Filename = "" Then
            Me.Text = "Untitled"
        Else
            ' The title is the text after the last backslash. With no backslash, InStrRev returns
            ' 0 and Mid returns the whole name.
            Me.Text = Mid(RSM4Filename, InStrRev(RSM4Filename, "\") + 1)
        End If
    End Sub
    ''' <summary>
    ''' Copies one preset into the sixteen checkboxes and ignores numbers outside 0 to 9. Because
    ''' bLoading is raised, each CheckedChanged to UpdateMatrix call stops at StorePreset and before
    ''' sending. bLoading is left False on return, whatever it was before the call.
    ''' </summary>
    Public Sub DisplayPreset(PresetNumber As Integer)
        If PresetNumber < 0 Then
            Exit Sub
        End If
        If PresetNumber > 9 Then
            Exit Sub
        End If
        bLoading = True
        chk11.Checked = PresetData(PresetNumber).rx1(0)
        chk12.Checked = PresetData(PresetNumber).rx1(1)
        chk13.Checked = PresetData(PresetNumber).rx1(2)
        chk14.Checked = PresetData(PresetNumber).rx1(3)
        chk21.Checked = PresetData(PresetNumber).rx2(0)
        chk22.Checked = PresetData(PresetNumber).rx2(1)
        chk23.Checked = PresetData(PresetNumber).rx2(2)
        chk24.Checked = PresetData(PresetNumber).rx2(3)
        chk31.Checked = PresetData(PresetNumber).rx3(0)
        chk32.Checked = PresetData(PresetNumber).rx3(1)
        chk33.Checked = PresetData(PresetNumber).rx3(2)
        chk34.Checked = PresetData(PresetNumber).rx3(3)
        chk41.Checked = PresetData(PresetNumber).rx4(0)
        chk42.Checked = PresetData(PresetNumber).rx4(1)
        chk43.Checked = PresetData(PresetNumber).rx4(2)
        chk44.Checked = PresetData(PresetNumber).rx4(3)

        bLoading = False
    End Sub
    ''' <summary>
    ''' PortNumber is not range-checked and must be 0 to 3. Assigning Text may raise
    ''' SelectedIndexChanged, and bLoading keeps those events from reaching UpdatePortSetting.
    ''' </summary>
    Public Sub DisplayPortData(PortNumber As Integer)
        bLoading = True
        cboBaud.Text = PortData(PortNumber).Baud
        cboParity.Text = PortData(PortNumber).Parity
        cboNdata.Text = PortData(PortNumber).nData
        cboNstop.Text = PortData(PortNumber).nStop
        bLoading = False
    End Sub
    ''' <summary>
    ''' Holding bLoading keeps StorePortInterval from reading all four combos and sending them while
    ''' only some have been updated.
    ''' </summary>
    Public Sub DisplayPortInterval()
        bLoading = True
        cboInterval1.Text = PortData(0).Interval
        cboInterval2.Text = PortData(1).Interval
        cboInterval3.Text = PortData(2).Interval
        cboInterval4.Text = PortData(3).Interval
        bLoading = False
    End Sub
    ''' <summary>
    ''' The reverse of DisplayPreset. It does nothing while bLoading, so a preset being displayed is
    ''' not written back over itself. It also marks unsaved changes.
    ''' </summary>
    Public Sub StorePreset(PresetNumber As Integer)
        If bLoading Then
            Exit Sub
        End If
        bChanges = True
        PresetData(PresetNumber).rx1(0) = chk11.Checked
        PresetData(PresetNumber).rx1(1) = chk12.Checked
        PresetData(PresetNumber).rx1(2) = chk13.Checked
        PresetData(PresetNumber).rx1(3) = chk14.Checked
        PresetData(PresetNumber).rx2(0) = chk21.Checked
        PresetData(PresetNumber).rx2(1) = chk22.Checked
        PresetData(PresetNumber).rx2(2) = chk23.Checked
        PresetData(PresetNumber).rx2(3) = chk24.Checked
        PresetData(PresetNumber).rx3(0) = chk31.Checked
        PresetData(PresetNumber).rx3(1) = chk32.Checked
        PresetData(PresetNumber).rx3(2) = chk33.Checked
        PresetData(PresetNumber).rx3(3) = chk34.Checked
        PresetData(PresetNumber).rx4(0) = chk41.Checked
        PresetData(PresetNumber).rx4(1) = chk42.Checked
        PresetData(PresetNumber).rx4(2) = chk43.Checked
        PresetData(PresetNumber).rx4(3) = chk44.Checked
    End Sub

    ''' <summary>
    ''' CInt and CByte throw on text that is not a number in range. This method does not set
    ''' bChanges; UpdatePortSetting does.
    ''' </summary>
    Public Sub StorePortData(PortNumber As Integer)
        If bLoading Then
            Exit Sub
        End If
        PortData(PortNumber).Baud = CInt(cboBaud.Text)
        PortData(PortNumber).Parity = cboParity.Text
        PortData(PortNumber).nData = CByte(cboNdata.Text)
        PortData(PortNumber).nStop = CByte(cboNstop.Text)
        ' While connected, this resends the interval table. The port's own settings go out from
        ' UpdatePortSetting.
        If bConnected Then
            UpdatePortIntervals()
        End If
    End Sub
    ''' <summary>
    ''' Reads all four interval combos together, so any one of the four handlers stores and sends
    ''' the full set.
    ''' </summary>
    Public Sub StorePortInterval()
        If bLoading Then
            Exit Sub
        End If
        bChanges = True
        PortData(0).Interval = CInt(cboInterval1.Text)
        PortData(1).Interval = CInt(cboInterval2.Text)
        PortData(2).Interval = CInt(cboInterval3.Text)
        PortData(3).Interval = CInt(cboInterval4.Text)
        UpdatePortIntervals()
    End Sub

    ''' <summary>
    ''' The values on screen belong to the old CurrentPort, so they are stored before the index
    ''' moves and then the new port is displayed. A SelectedIndex of -1 means no selection and is
    ''' ignored.
    ''' </summary>
    Private Sub cboPort_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboPort.SelectedIndexChanged
        If bLoading Then
            Exit Sub
        End If
        If cboPort.SelectedIndex = -1 Then
            Exit Sub
        End If
        StorePortData(CurrentPort)
        CurrentPort = cboPort.SelectedIndex
        DisplayPortData(CurrentPort)
    End Sub

    Private Sub cboPreset_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboPreset.SelectedIndexChanged
        If bLoading Then
            Exit Sub
        End If
        ' The same order as the port selector: store into the old preset, switch, then display.
        ' This runs even while disconnected.
        StorePreset(CurrentPreset)
        CurrentPreset = cboPreset.SelectedIndex
        DisplayPreset(CurrentPreset)
        If bConnected = False Then
            Exit Sub
        End If
        If bRemotePresetChange Then
            bRemotePresetChange = False
            Exit Sub
        End If
        ' PST sends the one-based preset number as two ASCII digits followed by a CR.
        ' SelectedIndex 2 sends "PST03". SelectedIndex 9 takes the Else branch, where 9 - 9 + "0"
        ' gives "PST10".
        Dim buff(5) As Byte
        buff(0) = AscW("P")
        buff(1) = AscW("S")
        buff(2) = AscW("T")
        If cboPreset.SelectedIndex < 9 Then
            buff(3) = AscW("0")
            buff(4) = CByte(cboPreset.SelectedIndex + 1 + AscW("0"))
        Else
            buff(3) = AscW("1")
            buff(4) = CByte(cboPreset.SelectedIndex - 9 + AscW("0"))
        End If
        buff(5) = 13    'CR
        SendData(buff, 6)
    End Sub

    ''' <summary>
    ''' Each interval combo calls StorePortInterval, which stores and sends all four values.
    ''' </summary>
    Private Sub cboInterval1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboInterval1.SelectedIndexChanged
        StorePortInterval()
    End Sub

    Private Sub cboInterval2_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboInterval2.SelectedIndexChanged
        StorePortInterval()
    End Sub
    Private Sub cboInterval3_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboInterval3.SelectedIndexChanged
        StorePortInterval()
    End Sub

    Private Sub cboInterval4_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboInterval4.SelectedIndexChanged
        StorePortInterval()
    End Sub

    Private Sub btnConnect_Click(sender As System.Object, e As System.EventArgs) Handles btnConnect.Click
        If bConnected Then
            'Disconnect Device
            bConnected = False
            grpConnection.Text = "Status - Disconnected"
            btnConnect.Text = "Connect"
            btnProgram.Visible = False
            Try
                If Serial1.IsOpen Then
                    Serial1.Close()
                End If
            Catch ex As Exception

            End Try
        Else
            Dim Index As Integer
            ' When no entry has ProductCode 101, the loop ends with Index equal to Count. That
            ' includes an empty list, where Index stays 0, which equals Count. The next check
            ' treats this as not found.
            For Index = 0 To Communications.SerialDevices.Count - 1
                If Communications.SerialDevices(Index).ProductCode = 101 Then
                    Exit For
                End If
            Next Index
            If Index = Communications.SerialDevices.Count Then
                MsgBox("Unable to find device, make sure it is connected and try again.")
                Exit Sub
            End If

            'Connect to device
            Try
                Serial1.PortName = Communications.SerialDevices(Index).ComPort
                Serial1.Open()
            Catch ex As Exception
                MsgBox("Unable to connect to device.")
                ' If Open failed after the port had opened, the port is closed so the next attempt
                ' starts from a closed state.
                If Serial1.IsOpen Then
                    Serial1.Close()
                End If
                Exit Sub
            End Try

            'Determine upload data from device - only on first connection
            Dim bUpload = False
            ' Configuration is uploaded from the device only when no file is loaded: silently if
            ' nothing was edited, otherwise after asking, because the replies replace the tables
            ' in memory. With a file loaded, the file's tables are pushed to the device instead.
            If RSM4Filename = "" Then
                If bChanges = False Then
                    bUpload = True
                Else
                    If MsgBox("Would you like to upload configuration data from the device?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        bUpload = False
                    Else
                        bUpload = True
                    End If
                End If
            Else
                bUpload = False
            End If

            Cursor = Cursors.WaitCursor
            'Notify the application it is ok to send data
            bConnected = True

            ' bConnected is set before this point because UpdatePortIntervals and UpdateMatrix
            ' send nothing while it is False.
            If bUpload Then
                'send commands to request information
                SendString("PRT?")
                ' The queries go out 100 ms apart on the UI thread. Their replies are parsed later
                ' by Timer1_Tick, so the tables change after this method returns.
                Threading.Thread.Sleep(100)
                SendString("MSW?")
                Threading.Thread.Sleep(100)
                SendString("PTV?")
                Threading.Thread.Sleep(100)
                SendString("PST?")
            Else
                'Update device
                UpdateAllPorts()
                UpdatePortIntervals()
                UpdateMatrix()
                ' bChanges is cleared only on the push path; the upload path leaves it unchanged.
                bChanges = False
            End If
            Cursor = Cursors.Default
            grpConnection.Text = "Status - Connected"
            btnConnect.Text = "Disconnect"
            btnProgram.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' From here on, control changes are treated as user edits.
    ''' </summary>
    Private Sub frmRSM4_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        bLoading = False
    End Sub

    ''' <summary>
    ''' All four port-setting combos call UpdatePortSetting, which stores and sends the full
    ''' settings of the port on screen.
    ''' </summary>
    Private Sub cboBaud_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboBaud.SelectedIndexChanged
        Call UpdatePortSetting()
    End Sub

    Private Sub cboParity_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboParity.SelectedIndexChanged
        Call UpdatePortSetting()
    End Sub

    Private Sub cboNdata_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboNdata.SelectedIndexChanged
        Call UpdatePortSetting()
    End Sub

    Private Sub cboNstop_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboNstop.SelectedIndexChanged
        Call UpdatePortSetting()
    End Sub

    ''' <summary>
    ''' All sixteen matrix checkboxes call UpdateMatrix, which stores the current preset and sends
    ''' it whole.
    ''' </summary>
    Private Sub chk11_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk11.CheckedChanged
        UpdateMatrix()
    End Sub

    Private Sub chk12_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk12.CheckedChanged
        UpdateMatrix()
    End Sub

    Private Sub chk13_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk13.CheckedChanged
        UpdateMatrix()
    End Sub

    Private Sub chk14_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk14.CheckedChanged
        UpdateMatrix()
    End Sub

    Private Sub chk21_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk21.CheckedChanged
        UpdateMatrix()
    End Sub
    Private Sub chk22_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk22.CheckedChanged
        UpdateMatrix()
    End Sub
    Private Sub chk23_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk23.CheckedChanged
        UpdateMatrix()
    End Sub
    Private Sub chk24_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk24.CheckedChanged
        UpdateMatrix()
    End Sub

    Private Sub chk31_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk31.CheckedChanged
        UpdateMatrix()
    End Sub

    Private Sub chk32_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk32.CheckedChanged
        UpdateMatrix()
    End Sub

    Private Sub chk33_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk33.CheckedChanged
        UpdateMatrix()
    End Sub

    Private Sub chk34_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk34.CheckedChanged
        UpdateMatrix()
    End Sub

    Private Sub chk41_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk41.CheckedChanged
        UpdateMatrix()
    End Sub

    Private Sub chk42_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk42.CheckedChanged
        UpdateMatrix()
    End Sub

    Private Sub chk43_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk43.CheckedChanged
        UpdateMatrix()
    End Sub

    Private Sub chk44_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk44.CheckedChanged
        UpdateMatrix()
    End Sub

    Public Sub UpdateMatrix()
        ' Storing comes before the loading and connection checks, so edits are kept while
        ' disconnected.
        StorePreset(CurrentPreset)
        'Do not send commands while loading or not connected
        If bLoading Then
            Exit Sub
        End If
        If bConnected = False Then
            Exit Sub
        End If
        'Process pending window messages so the GUI is not blocked by a send on slower connections
        Application.DoEvents()

        'Send RS232 Master Data
        Dim buffer(8) As Byte
        buffer(0) = AscW("U")
        buffer(1) = AscW("D")
        buffer(2) = AscW("M")
        ' The preset number is the zero-based index as a raw byte, unlike the one-based ASCII
        ' digits sent by PST.
        buffer(3) = CByte(CurrentPreset)

        Dim o1 As Integer = 0
        Dim o2 As Integer = 0
        Dim o3 As Integer = 0
        Dim o4 As Integer = 0
        ' Each bitmask shifts left and then adds element 3 - j, so element 0 ends up in bit 0. For
        ' rx1 = {True, False, True, False} the steps give 0, 1, 2, 5, so the byte is 5 (binary
        ' 0101). Masks range from 0 to 15.
        For j = 0 To 3
            o1 = o1 * 2
            o2 = o2 * 2
            o3 = o3 * 2
            o4 = o4 * 2
            If PresetData(CurrentPreset).rx1(3 - j) Then
                o1 += 1
            End If
            If PresetData(CurrentPreset).rx2(3 - j) Then
                o2 += 1
            End If
            If PresetData(CurrentPreset).rx3(3 - j) Then
                o3 += 1
            End If
            If PresetData(CurrentPreset).rx4(3 - j) Then
                o4 += 1
            End If
        Next j
        buffer(4) = CByte(o1)
        buffer(5) = CByte(o2)
        buffer(6) = CByte(o3)
        buffer(7) = CByte(o4)
        buffer(8) = 13  'CR
        SendData(buffer, 9)
    End Sub

    ''' <summary>
    ''' Marks changes and stores the combos into CurrentPort even while disconnected. The UDP
    ''' message below is built from the combo text, not from PortData.
    ''' </summary>
    Public Sub UpdatePortSetting()
        If bLoading Then
            Exit Sub
        End If
        bChanges = True
        StorePortData(CurrentPort)

        If bConnected = False Then
            Exit Sub
        End If


        Dim buffer(10) As Byte
        buffer(0) = AscW("U")
        buffer(1) = AscW("D")
        buffer(2) = AscW("P")
        buffer(3) = CByte(CurrentPort)
        Dim n As Integer
        ' The baud rate goes out as three big-endian bytes. For 115200, Fix(115200 / 65536) = 1
        ' leaves 49664, and Fix(49664 / 256) = 194 leaves 0, giving 1, 194, 0. Rates of 16777216
        ' or more overflow CByte.
        n = CInt(cboBaud.Text)
        buffer(4) = CByte(Fix(n / &H10000))
        n = n - buffer(4) * &H10000
        buffer(5) = CByte(Fix(n / &H100))
        buffer(6) = CByte(n - (buffer(5) * &H100))
        ' Parity text other than the three names leaves buffer(7) at its initial 0.
        If cboParity.Text = "None" Then
            buffer(7) = 0
        End If
        If cboParity.Text = "Odd" Then
            buffer(7) = 1
        End If
        If cboParity.Text = "Even" Then
            buffer(7) = 2
        End If
        buffer(8) = CByte(cboNdata.Text)
        buffer(9) = CByte(cboNstop.Text)
        buffer(10) = 13
        SendData(buffer, 11)
    End Sub

    ''' <summary>
    ''' Sends one UDP message per port from PortData, pausing 100 ms between them. It has no loading
    ''' or connection check, and SendData drops everything when the port is closed. The buffer is
    ''' reused across ports, so any byte that is not rewritten keeps the previous port's value.
    ''' </summary>
    Public Sub UpdateAllPorts()
        Dim buffer(10) As Byte
        buffer(0) = AscW("U")
        buffer(1) = AscW("D")
        buffer(2) = AscW("P")
        For i = 0 To 3
            buffer(3) = CByte(i)
            Dim n As Integer

            n = PortData(i).Baud
            buffer(4) = CByte(Fix(n / &H10000))
            n = n - buffer(4) * &H10000
            buffer(5) = CByte(Fix(n / &H100))
            buffer(6) = CByte(n - (buffer(5) * &H100))
            If PortData(i).Parity = "None" Then
                buffer(7) = 0
            End If
            If PortData(i).Parity = "Odd" Then
                buffer(7) = 1
            End If
            If PortData(i).Parity = "Even" Then
                buffer(7) = 2
            End If
            buffer(8) = PortData(i).nData
            buffer(9) = PortData(i).nStop
            buffer(10) = 13
            SendData(buffer, 11)
            Threading.Thread.Sleep(100)
        Next i
    End Sub

    ''' <summary>
    ''' UDI sends all four intervals in tens of milliseconds, one byte each, so 100 ms goes out as
    ''' 10. The division is floating point and CByte rounds the quotient.
    ''' </summary>
    Public Sub UpdatePortIntervals()
        If bLoading Then
            Exit Sub
        End If

        If bConnected = False Then
            Exit Sub
        End If

        Dim buffer(7) As Byte
        buffer(0) = AscW("U")
        buffer(1) = AscW("D")
        buffer(2) = AscW("I")
        buffer(3) = CByte(PortData(0).Interval / 10)
        buffer(4) = CByte(PortData(1).Interval / 10)
        buffer(5) = CByte(PortData(2).Interval / 10)
        buffer(6) = CByte(PortData(3).Interval / 10)
        buffer(7) = 13
        SendData(buffer, 8)
    End Sub

    ''' <summary>
    ''' The only place that writes to the port. It returns silently when the port is closed. A
    ''' failed write shows a message and calls btnConnect_Click, which, while bConnected is True,
    ''' takes the disconnect branch and closes the port.
    ''' </summary>
    Public Sub SendData(ByRef data() As Byte, count As Integer)
        If Serial1.IsOpen = False Then
            Exit Sub
        End If
        Try
            Dim last_index As Integer = RxBufferIndex
            Serial1.Write(data, 0, count)
        Catch ex As Exception
            MsgBox("Unable to program device.")
            Call btnConnect_Click(Me, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Appends the CR terminator that every command ends with. str.Length equals the byte count
    ''' because ASCII encoding yields one byte per character.
    ''' </summary>
    Public Sub SendString(ByVal str As String)
        str += Chr(13)
        Dim buffer() As Byte
        buffer = System.Text.Encoding.ASCII.GetBytes(str)
        SendData(buffer, str.Length)
    End Sub

    ''' <summary>
    ''' SerialPort raises this event on a secondary thread, so it only fills slots and queues
    ''' indices; all parsing and control updates happen in Timer1_Tick. A reply may arrive across
    ''' several events, so a partly filled slot simply carries on at the next call.
    ''' </summary>
    Private Sub Serial1_DataReceived(sender As Object, e As System.IO.Ports.SerialDataReceivedEventArgs) Handles Serial1.DataReceived
        'Check if there is data to read
        Dim count As Integer = Serial1.BytesToRead
        If count = 0 Then
            Exit Sub
        End If

        'Read data and fill the buffer until the CR that ends a message is received.
        For i = 1 To count
            Dim b As Byte
            b = CByte(Serial1.ReadByte())
            RxBuffer(RxBufferIndex).Add(b)
            ' A byte of 13 ends the slot only when IsMessageEnd agrees, because binary replies can
            ' contain 13 in the middle. The next slot is cleared before reuse because it may still
            ' hold an older reply.
            If b = 13 AndAlso IsMessageEnd(RxBufferIndex) Then
                'Add index to be processed in the timer
                SyncLock RxIndexToProcess
                    RxIndexToProcess.Add(CByte(RxBufferIndex))
                End SyncLock
                'Increment the buffer index
                RxBufferIndex = RxBufferIndex + 1
                If RxBufferIndex = 99 Then
                    RxBufferIndex = 0
                End If
                RxBuffer(RxBufferIndex).Clear()
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Each tick first counts down the activity lights, then handles the queued slots oldest first,
    ''' decoding each one by its three-letter command.
    ''' </summary>
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        'Manage control display timeouts
        For i = 0 To 3
            ' A label turns black on the tick its countdown reaches 0. With DisplayTimeoutValue at
            ' 5, that is the fifth tick after the last RXD or TXD for that port.
            If RxTimeout(i) > 0 Then
                RxTimeout(i) -= 1
                If RxTimeout(i) = 0 Then
                    Select Case i
                        Case 0
                            lblRx1.ForeColor = Color.Black
                        Case 1
                            lblRx2.ForeColor = Color.Black
                        Case 2
                            lblRx3.ForeColor = Color.Black
                        Case 3
                            lblRx4.ForeColor = Color.Black
                    End Select
                End If
            End If
            If TxTimeout(i) > 0 Then
                TxTimeout(i) -= 1
                If TxTimeout(i) = 0 Then
                    Select Case i
                        Case 0
                            lblTx1.ForeColor = Color.Black
                        Case 1
                            lblTx2.ForeColor = Color.Black
                        Case 2
                            lblTx3.ForeColor = Color.Black
                        Case 3
                            lblTx4.ForeColor = Color.Black
                    End Select
                End If
            End If

        Next i

        ' Cleared on every tick before new replies are handled, so a preset report that did not
        ' change the selection cannot block a later user change from being sent.
        bRemotePresetChange = False
        'If there is no data to process then exit
        If RxIndexToProcess.Count = 0 Then
            Exit Sub
        End If

        While RxIndexToProcess.Count > 0
            ' The index is read here but removed under the lock only after its slot has been
            ' handled.
            Dim index As Byte = RxIndexToProcess(0)
            Select Case GetCommandIndex(index)
                Case 1 'RxD
                    ' RXD and TXD carry the port as an ASCII digit at offset 3. For "RXD2", "2" -
                    ' "1" = 1 selects the countdown and "2" - "0" = 2 selects the label. A digit
                    ' outside 1 to 4 falls outside the countdown array.
                    RxTimeout(RxBuffer(index)(3) - AscW("1")) = DisplayTimeoutValue
                    Select Case RxBuffer(index)(3) - AscW("0")
                        Case 1
                            lblRx1.ForeColor = Color.Red
                        Case 2
                            lblRx2.ForeColor = Color.Red
                        Case 3
                            lblRx3.ForeColor = Color.Red
                        Case 4
                            lblRx4.ForeColor = Color.Red
                    End Select
                Case 2  'TxD
                    TxTimeout(RxBuffer(index)(3) - AscW("1")) = DisplayTimeoutValue
                    Select Case RxBuffer(index)(3) - AscW("0")
                        Case 1
                            lblTx1.ForeColor = Color.Red
                        Case 2
                            lblTx2.ForeColor = Color.Red
                        Case 3
                            lblTx3.ForeColor = Color.Red
                        Case 4
                            lblTx4.ForeColor = Color.Red
                    End Select
                Case 3
                    Console.WriteLine("Preset")
                    bRemotePresetChange = True
                    Dim p As Byte
                    ' The byte at offset 3 is used directly as the zero-based index, and values
                    ' above 9 select preset 0. Setting SelectedIndex raises
                    ' cboPreset_SelectedIndexChanged when the index changes; that handler stores,
                    ' switches and displays, and the flag set above stops it from sending PST
                    ' back.
                    p = RxBuffer(index)(3)
                    If p > 9 Then
                        p = 0
                    End If
                    cboPreset.SelectedIndex = p
                    DisplayPreset(CurrentPreset)
                Case 4 'Port Settings
                    Console.WriteLine("Port Settings")
                    For i = 0 To 3
                        ' PRT reply: six bytes per port from offset 3, holding the big-endian baud
                        ' rate, then parity, data bits and stop bits. Port 2 (i = 1) uses offsets
                        ' 9 to 14, and the whole reply with its CR is 28 bytes. A parity code
                        ' outside 0 to 2 keeps the previous string.
                        PortData(i).Baud = RxBuffer(index)(3 + i * 6) * &H10000 + RxBuffer(index)(4 + i * 6) * &H100 + RxBuffer(index)(5 + i * 6)
                        Dim n As Byte
                        n = RxBuffer(index)(6 + i * 6)
                        If n = 0 Then
                            PortData(i).Parity = "None"
                        End If
                        If n = 1 Then
                            PortData(i).Parity = "Odd"
                        End If
                        If n = 2 Then
                            PortData(i).Parity = "Even"
                        End If
                        PortData(i).nData = RxBuffer(index)(7 + i * 6)
                        PortData(i).nStop = RxBuffer(index)(8 + i * 6)
                    Next i
                    DisplayPortData(CurrentPort)
                Case 5 'PTV1
                    Console.WriteLine("Intervals")
                    For i = 0 To 3
                        ' PTV reply: one byte per port at offsets 3 to 6, in tens of milliseconds.
                        PortData(i).Interval = RxBuffer(index)(3 + i) * 10
                    Next i
                    DisplayPortInterval()
                Case 6 'MSW1
                    Console.WriteLine("Matrix Settings")
                    For i = 0 To 9
                        Dim rx1, rx2, rx3, rx4 As Byte
                        ' MSW reply: four bitmask bytes per preset from offset 3, covering all ten
                        ' presets.
                        rx1 = RxBuffer(index)(3 + i * 4)
                        rx2 = RxBuffer(index)(4 + i * 4)
                        rx3 = RxBuffer(index)(5 + i * 4)
                        rx4 = RxBuffer(index)(6 + i * 4)
                        ' Unpacks bit j into element j by testing the low bit and then halving,
                        ' the reverse of the packing in UpdateMatrix. A byte of 5 gives True,
                        ' False, True, False.
                        For j = 0 To 3
                            PresetData(i).rx1(j) = False
                            If rx1 Mod 2 <> 0 Then
                                PresetData(i).rx1(j) = True
                            End If
                            PresetData(i).rx2(j) = False
                            If rx2 Mod 2 <> 0 Then
                                PresetData(i).rx2(j) = True
                            End If
                            PresetData(i).rx3(j) = False
                            If rx3 Mod 2 <> 0 Then
                                PresetData(i).rx3(j) = True
                            End If
                            PresetData(i).rx4(j) = False
                            If rx4 Mod 2 <> 0 Then
                                PresetData(i).rx4(j) = True
                            End If
                            rx1 = CByte(Fix(rx1 / 2))
                            rx2 = CByte(Fix(rx2 / 2))
                            rx3 = CByte(Fix(rx3 / 2))
                            rx4 = CByte(Fix(rx4 / 2))
                        Next j
                    Next i
                    ' Only the preset on screen is redrawn; the others show their new values when
                    ' they are selected.
                    DisplayPreset(CurrentPreset)
            End Select
            SyncLock RxIndexToProcess
                RxIndexToProcess.RemoveAt(0)
            End SyncLock
        End While

    End Sub

    ''' <summary>
    ''' Whether a CR ends the message in a slot. PRT, PTV and MSW replies carry binary bytes that
    ''' can be 13, so only a CR at their full length (28, 8 and 44 bytes, CR included) ends them.
    ''' </summary>
    Private Function IsMessageEnd(index As Integer) As Boolean
        ' A CR within the first three bytes ends the message because the command name is not yet
        ' complete. GetCommandIndex also needs three bytes to read.
        If RxBuffer(index).Count < 3 Then
            Return True
        End If
        Select Case GetCommandIndex(index)
            Case 4
                Return RxBuffer(index).Count >= 28
            Case 5
                Return RxBuffer(index).Count >= 8
            Case 6
                Return RxBuffer(index).Count >= 44
        End Select
        ' Every other command, known or not, ends at its first CR.
        Return True
    End Function

    ''' <summary>
    ''' Maps the first three bytes of a slot to 1 (RXD), 2 (TXD), 3 (PST), 4 (PRT), 5 (PTV) or 6
    ''' (MSW). Any other text, lowercase included, gives 0, which has no case in Timer1_Tick. With
    ''' no As clause, the result is an Object holding the Integer code.
    ''' </summary>
    Public Function GetCommandIndex(index As Integer)
        Dim cmd As String = ""
        For i = 0 To 2
            cmd = cmd & Chr(RxBuffer(index)(i))
        Next i
        If cmd = "RXD" Then
            Return 1
        End If
        If cmd = "TXD" Then
            Return 2
        End If
        If cmd = "PST" Then
            Return 3
        End If
        If cmd = "PRT" Then
            Return 4
        End If
        If cmd = "PTV" Then
            Return 5
        End If
        If cmd = "MSW" Then
            Return 6
        End If
        Return 0
    End Function


    ''' <summary>
    ''' Reads the 76-byte layout that SaveData writes. First comes an 8-byte header, which is read
    ''' but not checked. Then each port has three big-endian baud bytes, a parity code, data bits,
    ''' stop bits and the interval in tens of milliseconds. Last come four bitmask bytes per preset.
    ''' An empty or missing file name returns with nothing changed.
    ''' </summary>
    Public Sub LoadData(filename As String)
        If filename = "" Then
            Exit Sub
        End If
        If My.Computer.FileSystem.FileExists(filename) = False Then
            Exit Sub
        End If
        ' The timer is stopped so queued device replies cannot rewrite the tables while the file
        ' is read; it restarts at the end.
        Timer1.Enabled = False

        Dim buffer() As Byte
        Dim fp As IO.FileStream
        fp = IO.File.OpenRead(filename)
        bLoading = True

        ReDim buffer(8)
        fp.Read(buffer, 0, 8)

        Dim nValue As Integer

        For i = 0 To 3
            nValue = 0
            nValue = fp.ReadByte
            nValue *= &H100
            nValue += fp.ReadByte
            nValue *= &H100
            nValue += fp.ReadByte
            PortData(i).Baud = nValue
            Dim nByte As Byte
            nByte = CByte(fp.ReadByte)
            ' Unknown parity codes fall back to "None", whereas PRT decoding in Timer1_Tick keeps
            ' the old string.
            If nByte = 0 Then
                PortData(i).Parity = "None"
            Else
                If nByte = 1 Then
                    PortData(i).Parity = "Odd"
                Else
                    If nByte = 2 Then
                        PortData(i).Parity = "Even"
                    Else
                        PortData(i).Parity = "None"
                    End If
                End If
            End If
            PortData(i).nData = CByte(fp.ReadByte)
            PortData(i).nStop = CByte(fp.ReadByte)
            ' The file keeps the interval in 10 ms units as one byte, as the serial link does.
            PortData(i).Interval = fp.ReadByte * 10
        Next i

        For i = 0 To 9
            'rx1..rx4
            Dim rx1 As Byte = CByte(fp.ReadByte)
            Dim rx2 As Byte = CByte(fp.ReadByte)
            Dim rx3 As Byte = CByte(fp.ReadByte)
            Dim rx4 As Byte = CByte(fp.ReadByte)
            For j = 0 To 3
                PresetData(i).rx1(j) = False
                ' The remainder is used as the If condition, so any non-zero value counts as True.
                ' The bits unpack the same way as in the MSW case of Timer1_Tick.
                If rx1 Mod 2 Then
                    PresetData(i).rx1(j) = True
                End If
                PresetData(i).rx2(j) = False
                If rx2 Mod 2 Then
                    PresetData(i).rx2(j) = True
                End If
                PresetData(i).rx3(j) = False
                If rx3 Mod 2 Then
                    PresetData(i).rx3(j) = True
                End If
                PresetData(i).rx4(j) = False
                If rx4 Mod 2 Then
                    PresetData(i).rx4(j) = True
                End If
                rx1 = CByte(Fix(rx1 / 2))
                rx2 = CByte(Fix(rx2 / 2))
                rx3 = CByte(Fix(rx3 / 2))
                rx4 = CByte(Fix(rx4 / 2))
            Next j
        Next i

        fp.Close()

        ' The controls are refreshed only after every table has been read. Each Display call
        ' leaves bLoading False on return.
        DisplayPortData(CurrentPort)
        DisplayPreset(CurrentPreset)
        DisplayPortInterval()
        'Form control configurations
        Me.Text = Mid(filename, InStrRev(filename, "\") + 1)
        RSM4Filename = filename
        bLoading = False
        bChanges = False
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Without a file name yet it goes through DoSaveAs; otherwise it overwrites the current file.
    ''' </summary>
    Public Sub DoSave()
        If RSM4Filename = "" Then
            Call DoSaveAs()
        Else
            SaveData(RSM4Filename)
        End If
    End Sub
    ''' <summary>
    ''' Writes the layout that LoadData reads. RSM4Filename is set before writing, and the timer is
    ''' stopped so device replies cannot change the tables mid-write.
    ''' </summary>
    Public Sub SaveData(filename As String)
        If filename = "" Then
            Exit Sub
        End If
        RSM4Filename = filename
        Timer1.Enabled = False
        ' File.OpenWrite does not truncate an existing file, so the file is deleted first;
        ' otherwise a longer old file would keep its trailing bytes.
        If My.Computer.FileSystem.FileExists(filename) Then
            My.Computer.FileSystem.DeleteFile(filename)
        End If
        Dim fp As IO.FileStream
        fp = IO.File.OpenWrite(filename)

        'Write device ID (101)
        fp.WriteByte(0)
        fp.WriteByte(8)
        fp.WriteByte(0)
        fp.WriteByte(0)
        fp.WriteByte(0)
        fp.WriteByte(&H65)
        fp.WriteByte(0)
        fp.WriteByte(0)

        Dim nValue As Integer
        Dim [sByte] As Byte
        For i = 0 To 3
            nValue = PortData(i).Baud
            ' The same three-byte big-endian split as UDP. 9600 is written as 0, 37, 128.
            [sByte] = CByte(Fix(nValue / &H10000))
            fp.WriteByte([sByte])
            nValue = nValue - ([sByte] * &H10000)
            [sByte] = CByte(Fix(nValue / &H100))
            fp.WriteByte([sByte])
            nValue = nValue - ([sByte] * &H100)
            fp.WriteByte(CByte(nValue))
            If PortData(i).Parity = "None" Then
                fp.WriteByte(0)
            Else
                If PortData(i).Parity = "Odd" Then
                    fp.WriteByte(1)
                Else
                    If PortData(i).Parity = "Even" Then
                        fp.WriteByte(2)
                    Else
                        fp.WriteByte(0)
                    End If
                End If
            End If
            fp.WriteByte(PortData(i).nData)
            fp.WriteByte(PortData(i).nStop)
            ' Integer division truncates, so 105 ms is stored as 10 and reloads as 100 ms.
            fp.WriteByte(CByte(PortData(i).Interval \ 10))
        Next i

        'Presets
        For i = 0 To 9
            ' The same packing as UpdateMatrix, with element 0 in bit 0, applied to every preset.
            Dim o1 As Integer = 0
            Dim o2 As Integer = 0
            Dim o3 As Integer = 0
            Dim o4 As Integer = 0
            For j = 0 To 3
                o1 = o1 * 2
                o2 = o2 * 2
                o3 = o3 * 2
                o4 = o4 * 2
                If PresetData(i).rx1(3 - j) Then
                    o1 += 1
                End If
                If PresetData(i).rx2(3 - j) Then
                    o2 += 1
                End If
                If PresetData(i).rx3(3 - j) Then
                    o3 += 1
                End If
                If PresetData(i).rx4(3 - j) Then
                    o4 += 1
                End If
            Next j
            fp.WriteByte(CByte(o1))
            fp.WriteByte(CByte(o2))
            fp.WriteByte(CByte(o3))
            fp.WriteByte(CByte(o4))
        Next i

        fp.Close()
        bChanges = False
        'Form control configurations
        Me.Text = Mid(filename, InStrRev(filename, "\") + 1)
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' FileName is reset before the dialog opens, so cancelling leaves it empty and SaveData
    ''' returns without writing.
    ''' </summary>
    Public Sub DoSaveAs()
        SaveFileDialog1.InitialDirectory = My.Settings.ProjectFilePath
        SaveFileDialog1.Filter = "Device Suite Files|*.dsf"
        SaveFileDialog1.FileName = ""

        SaveFileDialog1.ShowDialog()
        SaveData(SaveFileDialog1.FileName)
    End Sub

    ''' <summary>
    ''' Sends SAV and reports success immediately without waiting for a reply. The button is visible
    ''' only while connected.
    ''' </summary>
    Private Sub btnProgram_Click(sender As Object, e As EventArgs) Handles btnProgram.Click
        SendString("SAV")
        MsgBox("Saved to device.")
    End Sub
End Class
