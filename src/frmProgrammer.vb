' Shows the devices held in the shared SerialDevices list and runs serial jobs on the selected
' one: writing a project image, reading device memory back into a file, renaming, firmware updates
' over two different command sets, a memory viewer, a self test and a button colour command, plus
' turning a hex file into a headered bin file. Each device node's Name is its index in
' SerialDevices, and the handlers turn that back into an index, so DisplayDevices must rebuild the
' tree whenever the list changes. Timer1 does that rebuild and is switched off while a transfer
' runs. Most jobs open serial1 themselves, do nothing if it is already open, and close it before
' returning.
Imports System.IO
Public Class frmProgrammer
    ''' <summary>
    ''' Path picked in btnSelectFile; when empty, btnProgram compiles the open keypad project
    ''' instead of reading a file. It is reassigned from the dialog on every pick, so cancelling the
    ''' dialog leaves it empty.
    ''' </summary>
    Dim filename As String = ""
    Private ActiveFrmName As String
    Private ActiveFrm As Form
    ''' <summary>
    ''' COM port of the selected device. DisplayDevices uses it to reselect the same device after a
    ''' rebuild, because indexes in node Names can shift when SerialDevices changes.
    ''' </summary>
    Private SelectedPort As String = ""

    ''' <summary>
    ''' Undoes the menu item disabling done in Load, so the menu cannot open this window again while
    ''' it is open.
    ''' </summary>
    Private Sub frmProgrammer_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        frmMain.NetworkProgrammerToolStripMenuItem.Enabled = True
    End Sub

    Private Sub frmProgrammer_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        frmMain.ProgrammerOpen = False
    End Sub

    ''' <summary>
    ''' SuperUser reveals the hex conversion and colour controls; DevMode only widens the window,
    ''' exposing controls placed beyond the normal width.
    ''' </summary>
    Private Sub frmProgrammer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        frmMain.NetworkProgrammerToolStripMenuItem.Enabled = False
        If DevMode = True Then
            Width = 700
        End If
        If SuperUser Then
            Label6.Visible = True
            btnConvertHexFile.Enabled = True
            btnSetColour.Visible = True
            nudRed.Visible = True
            nudGreen.Visible = True
            nudBlue.Visible = True
            nudButton.Visible = True
        End If
        ' The active child is captured here, but btnProgram re-reads frmMain.OpenForm before use,
        ' so this value only matters until the first program run.
        If IsNothing(frmMain.ActiveMdiChild) Then
            ActiveFrmName = ""
            lblFilename.Text = ""
        Else
            ActiveFrmName = frmMain.ActiveMdiChild.Name
            ActiveFrm = frmMain.ActiveMdiChild
        End If
    End Sub

    ''' <summary>
    ''' Number of device nodes drawn by the last DisplayDevices; Timer1_Tick compares it with a
    ''' fresh count to detect devices that appeared or vanished.
    ''' </summary>
    Private CurrentNodeCount As Integer

    ''' <summary>
    ''' Rebuilds the tree: a single "EMPTY" placeholder node when no device qualifies, otherwise a
    ''' "USB" root with one child per qualifying device. The previous selection is restored by COM
    ''' port, and a lone device is selected automatically, which fires AfterSelect and fills in the
    ''' device details.
    ''' </summary>
    Public Sub DisplayDevices()
        tvwDevices.Nodes.Clear()
        tvwDevices.SelectedNode = Nothing
        CurrentNodeCount = 0
        Dim YesNoNot As Boolean
        Dim x, y As Integer
        Dim tn As New TreeNode
        'Detect any connected serial devices and display them in the list
        YesNoNot = True
        If SerialDevices.Count = 0 Then
            YesNoNot = True
        Else
            For x = 0 To SerialDevices.Count - 1
                ' A device is listed only when its product code is positive and Products allows
                ' it. The same test is repeated in the listing loop and in Timer1_Tick; if they
                ' ever differ, the counts never match and the tree is rebuilt on every tick.
                If SerialDevices(x).ProductCode > 0 And Products.DisplayProductInProgrammerList(SerialDevices(x).ProductCode) Then
                    YesNoNot = False
                    Exit For
                End If
            Next
        End If
        If YesNoNot Then
            tn.Text = "No Devices Found"
            tn.Name = "EMPTY"
            tvwDevices.Nodes.Add(tn)
        Else
            tn.Text = "USB"
            tn.Name = "USB"
            tvwDevices.Nodes.Add(tn)
            For y = 0 To SerialDevices.Count - 1
                If SerialDevices(y).ProductCode > 0 And Products.DisplayProductInProgrammerList(SerialDevices(y).ProductCode) Then
                    tn = New TreeNode
                    tn.Text = SerialDevices(y).ProductName
                    ' The node Name holds the SerialDevices index as text, e.g. the third entry
                    ' gets Name "2". Handlers convert it back with an implicit Integer conversion,
                    ' so the root and placeholder names must never reach that conversion.
                    tn.Name = y
                    tvwDevices.Nodes.Item(0).Nodes.Add(tn)
                    CurrentNodeCount = CurrentNodeCount + 1
                    ' Assigning SelectedNode raises AfterSelect, which clears SelectedPort and
                    ' then sets it again from this device.
                    If SerialDevices(y).ComPort = SelectedPort Then tvwDevices.SelectedNode = tn
                End If
            Next
        End If
        tvwDevices.ExpandAll()
        ' Nothing matched the remembered port, so stale device details and enabled buttons from
        ' the old selection are cleared.
        If IsNothing(tvwDevices.SelectedNode) Then
            ClearSelectedDevice()
        End If
        ' Node 0 always exists at this point, either the placeholder or the USB root, so this
        ' indexing cannot fail.
        If tvwDevices.Nodes.Item(0).Name = "USB" And tvwDevices.Nodes.Item(0).Nodes.Count = 1 Then
            tvwDevices.SelectedNode = tvwDevices.Nodes.Item(0).Nodes.Item(0)
        End If
    End Sub

    ''' <summary>
    ''' Only the device buttons and labels are reset; btnSelectFile and btnClose keep their state.
    ''' </summary>
    Public Sub ClearSelectedDevice()
        btnUpdate.Enabled = False
        btnEditName.Enabled = False
        btnUpload.Enabled = False
        btnProgram.Enabled = False
        lblDeviceName.Text = ""
        lblDevice.Text = ""
        lblDeviceFirmware.Text = ""
        lblFirmwareUpdateReady.Visible = False
    End Sub

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        ' The port scan runs first so that DisplayDevices draws from an up-to-date SerialDevices.
        RefreshComPorts()
        DisplayDevices()
    End Sub

    Private Sub frmProgrammer_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        DisplayDevices()
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Close()
    End Sub

    ''' <summary>
    ''' Sends a text command and waits up to timeoutms for a reply. ReturnData stays "" when the
    ''' port is closed, on timeout, or when the write throws, because the exception is swallowed and
    ''' ReturnData is only set on success.
    ''' </summary>
    Public Sub DoCom(ByRef sp As IO.Ports.SerialPort, SendData As String, ByRef ReturnData As String, timeoutms As Integer)
        ReturnData = ""
        Dim PrevNum As Integer = 0
        If sp.IsOpen = False Then
            Exit Sub
        End If
        'Flush read buffer
        If sp.BytesToRead <> 0 Then
            ' Stale bytes are read and discarded so that a leftover reply from an earlier command
            ' is not taken as the answer to this one.
            Dim x As String = sp.ReadExisting
        End If
        'Send Data and listen for response
        Try
            sp.Write(SendData)
            ' Create new stopwatch
            Dim stopwatch As Stopwatch = Stopwatch.StartNew()
            'Receive Data
            While stopwatch.ElapsedMilliseconds < timeoutms
                ' The loop has no sleep; DoEvents keeps the window responsive while it polls.
                Application.DoEvents()
                If sp.BytesToRead > 0 Then
                    'Wait till all data is in buffer
                    If sp.BytesToRead = PrevNum Then
                        ' The reply counts as complete once two polls in a row see the same byte
                        ' count. For example, 2 bytes then 3 then 3 returns all 3 bytes.
                        ReturnData = sp.ReadExisting
                        Exit While
                    Else
                        PrevNum = sp.BytesToRead
                    End If
                End If
            End While
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Enables only the actions the product's attributes allow and shows its name, firmware and
    ''' label. A product that is not a valid device keeps whatever button state it had before.
    ''' </summary>
    Private Sub tvwDevices_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvwDevices.AfterSelect
        Dim x As Integer
        Dim Pattrib As ProductAttributes
        btnClose.Enabled = True
        SelectedPort = ""
        ' The root and placeholder nodes have non-numeric Names, so they must leave here before
        ' the Name is converted to an index.
        If tvwDevices.SelectedNode.Name = "USB" Or tvwDevices.SelectedNode.Name = "EMPTY" Then
            ClearSelectedDevice()
            Exit Sub
        End If
        ' Attributes are looked up by the displayed product name, not by product code.
        Pattrib = GetProductAttributes(tvwDevices.SelectedNode.Text)
        x = tvwDevices.SelectedNode.Name
        If Pattrib.ValidDevice Then
            btnUpdate.Enabled = Pattrib.CanUpdateFirmware
            btnEditName.Enabled = Pattrib.CanUpdateName
            btnUpload.Enabled = Pattrib.CanUploadData
            btnProgram.Enabled = Pattrib.CanDownloadData
            ' File selection follows the program button, since a chosen file is only used for
            ' programming.
            btnSelectFile.Enabled = btnProgram.Enabled
            If Pattrib.NameOverride Then
                lblDevice.Text = Pattrib.Name
            Else
                lblDevice.Text = SerialDevices(x).ProductName
            End If
            ' A bootloader device is shown as firmware "v0.00"; SendFWData treats that value as
            ' "no firmware present" and goes straight to a full install.
            If InStr(lblDevice.Text, "Bootloader", CompareMethod.Text) <> 0 Then
                lblDeviceFirmware.Text = "v0.00"
                lblDeviceName.Text = ""
            Else
                lblDeviceFirmware.Text = "v" & SerialDevices(x).FirmwareVersion
                lblDeviceName.Text = SerialDevices(x).DeviceLabel
            End If
        End If
        lblFirmwareUpdateReady.Visible = False
        ' The upgrade check runs only for products that allow firmware updates.
        If btnUpdate.Enabled Then CheckForFirmwareUpgrade(x)
        ' The port is recorded whether or not the device was valid, so a rebuild reselects it.
        SelectedPort = SerialDevices(x).ComPort
    End Sub

    ''' <summary>
    ''' Shows "x Is Available" when FWDownload holds a newer firmware for this product. Versions are
    ''' compared as strings, which orders them correctly only while they share the same digit
    ''' layout, e.g. "1.10" &gt; "1.09".
    ''' </summary>
    Public Sub CheckForFirmwareUpgrade(index As Integer)
        Dim ProdName As String
        Dim SD As structSerialDevices
        Try
            ProdName = SerialDevices(index).ProductName
            ' All names beginning "KP" share one firmware family entry.
            If Mid(ProdName, 1, 2) = "KP" Then ProdName = "KPxx"
            ' A family device reporting 0.00 is recorded as 1.09 in SerialDevices, so it is then
            ' matched against the "KPxx2" entry by the next test.
            If ProdName = "KPxx" And SerialDevices(index).FirmwareVersion = "0.00" Then
                SD = SerialDevices(index)
                SD.FirmwareVersion = "1.09"
                SerialDevices(index) = SD
            End If
            ' From 1.09 up, the family uses the "KPxx2" download entry instead of "KPxx".
            If ProdName = "KPxx" And SerialDevices(index).FirmwareVersion > "1.08" Then ProdName = "KPxx2"
            For i = 0 To FWDownload.Length - 1
                If FWDownload(i).Product = ProdName Then
                    ' Mid(..., 2) drops the first character of the download version before
                    ' comparing. Only the first newer entry is reported.
                    If Mid(FWDownload(i).FW, 2) > SerialDevices(index).FirmwareVersion Then
                        lblFirmwareUpdateReady.Text = Mid(FWDownload(i).FW, 2) & " Is Available"
                        lblFirmwareUpdateReady.Visible = True
                        Exit Sub
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Writes a project image to the selected device. It reads the chosen file or compiles the open
    ''' keypad project, checks the product code in byte 5, pads the image, then streams it in one of
    ''' two block formats depending on how the device answers "PDL".
    ''' </summary>
    Private Sub btnProgram_Click(sender As Object, e As EventArgs) Handles btnProgram.Click
        Dim x As Integer
        Dim ReturnData As String
        Dim ComPort As IO.Ports.SerialPort
        Dim y As Byte() = {&H0}
        Dim fw As String = ""
        Dim fs As FileStream
        ' With no selection, a lone device under the root is picked automatically; with several,
        ' the user must choose.
        If IsNothing(tvwDevices.SelectedNode) Then
            If tvwDevices.Nodes.Count > 0 Then
                If tvwDevices.Nodes.Item(0).Nodes.Count = 1 Then
                    tvwDevices.SelectedNode = tvwDevices.Nodes.Item(0).Nodes.Item(0)
                Else
                    MsgBox("No device selected, select the device you wish to program then try again.")
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        End If
        x = tvwDevices.SelectedNode.Name
        Dim NewData As Boolean = False
        ' The timer stays off for the whole transfer so the tree is not rebuilt under it; every
        ' exit path turns it back on.
        Timer1.Enabled = False
        ActiveFrmName = frmMain.OpenFormName
        ActiveFrm = frmMain.OpenForm
        frmTransfer.ProgressBar1.Value = 0
        frmTransfer.lblPercent.Text = "Waiting to begin transfer."
        ' With no file selected, the open keypad form compiles its project into y.
        ' TestKeypadFWValid is given the device firmware label, and a non-empty fw afterwards
        ' aborts the run with that text shown.
        If filename = "" Then
            If ActiveFrmName = "frmKeypad" Then
                CType(ActiveFrm, frmKeypad).compile(y)
                lblFilename.Text = "Current Project"
                CType(ActiveFrm, frmKeypad).TestKeypadFWValid(lblDeviceFirmware.Text, fw)
            ElseIf frmMain.OpenFormName = "frmKeypad" Then
                CType(frmMain.OpenForm, frmKeypad).compile(y)
                lblFilename.Text = "Current Project"
                CType(frmMain.OpenForm, frmKeypad).TestKeypadFWValid(lblDeviceFirmware.Text, fw)
            Else
                MsgBox("Nothing to program.")
                Timer1.Enabled = True
                Exit Sub
            End If
        Else
            ' The whole file is read into y in one call. The image must hold at least six bytes,
            ' because byte 5 is read as its product code below.
            fs = File.OpenRead(filename)
            ReDim y(CInt(fs.Length - 1))
            fs.Read(y, 0, fs.Length)
            fs.Close()
        End If
        If fw <> "" Then
            MsgBox(fw)
            Timer1.Enabled = True
            Exit Sub
        End If
        Dim i As Integer
        Dim Data As Byte()
        Dim dilocation As Integer 'location in the device memory
        Dim w As Integer
        Dim CurrentByte As Integer

        'Check that the device matches the file
        If SerialDevices(x).ProductCode <> y(5) Then
            ' On a product code mismatch, the user may override only when both the file's product
            ' and the device are "KP" products; anything but Yes cancels.
            If InStr(GetProductText(y(5)), "KP") <> 0 And SerialDevices(x).ProductName.Contains("KP") Then
                If MsgBox("This is not a " & SerialDevices(x).ProductName & " program file, continue anyway?", vbYesNoCancel) <> vbYes Then
                    Timer1.Enabled = True
                    Exit Sub
                End If
            Else
                MsgBox("This is not a " & SerialDevices(x).ProductName & " program file.")
                Timer1.Enabled = True
                Exit Sub
            End If
        End If
        'Padd the end of the file for RST mode
        ReDim Preserve y(y.Length + 15)
        ' Sixteen 0xFF bytes end up on the image tail. For example, a 100-byte image becomes 116
        ' bytes, with bytes 100 to 115 set to 0xFF.
        For i = 1 To 16
            y(y.Length - i) = &HFF
        Next

        '  Open comms to device and program the data
        ComPort = OpenSerialPort(SerialDevices(x).ComPort)
        ' The port never opened, so the jump to NoComms skips CloseSerialPort.
        If IsNothing(ComPort) Then
            MsgBox("Unable to open communications port.")
            GoTo NoComms
        End If
        'Attempt to use the new PDL method, if the unit responds incorrectly will use the RST method
        NewData = 0 '.False
        ' A "READY" reply keeps NewData False and selects the 20-byte addressed block format. A
        ' reply of "ACK", with any CR removed, sets NewData and selects the ERM/WRM/RST format.
        ' Any other reply, or none within 2 s, aborts.
        SendSerial(ComPort, "PDL")
        ReturnData = ""
        If Not ReceiveSerial(ComPort, ReturnData, 2000) Or ReturnData <> "READY" Then
            If ReturnData.Replace(vbCr, "") <> "ACK" Then GoTo Error_transferring_data
            NewData = True
        End If

        'Do the actual data transfer
        frmTransfer.ProgressBar1.Maximum = y.Length - 1
        ' The transfer window is parented to the same MDI host as this form.
        frmTransfer.MdiParent = Me.MdiParent
        frmTransfer.StartPosition = FormStartPosition.CenterScreen
        frmTransfer.Show()
        ' Each block is 3 address bytes (high, middle, low), 16 data bytes and a checksum, 20
        ' bytes in all, and each block must be answered "ACK" within 2 s.
        If Not NewData Then
            ReDim Data(20)
            CurrentByte = 0
            dilocation = 0
            w = 0
            While w < y.Length
                ' The running address is split into three bytes. For example, 70000 gives 1, then
                ' Fix(4464 / 256) = 17, then 4464 - 4352 = 112, since 65536 + 17*256 + 112 =
                ' 70000.
                Data(0) = Fix(dilocation / 65536)
                Data(1) = Fix((dilocation - (Data(0) * 65536)) / 256)
                Data(2) = dilocation - (Data(0) * 65536) - (Data(1) * 256)
                CurrentByte = 0
                For i = 0 To 15
                    ' Positions past the data are filled with 0xFF, so the last block is always
                    ' full length.
                    If (w + i) < (y.Length - 1) Then
                        Data(i + 3) = y(w + i)
                    Else
                        Data(i + 3) = &HFF
                    End If
                    ' The checksum is the sum of the 16 data bytes modulo 256, kept in range by
                    ' subtracting 256 whenever it passes 255. For example, 16 bytes of 0xFF give
                    ' 4080 mod 256 = 240.
                    CurrentByte = CurrentByte + Data(i + 3)
                    If CurrentByte > 255 Then CurrentByte = CurrentByte - 256
                Next i
                Data(19) = CurrentByte
                w = w + 16
                ' The bar is clamped to its maximum on the last block, since w can run past the
                ' image length.
                If w < frmTransfer.ProgressBar1.Maximum Then
                    frmTransfer.ProgressBar1.Value = w
                    frmTransfer.lblPercent.Text = Fix((w / (y.Length - 1)) * 100) & "%"
                Else
                    frmTransfer.ProgressBar1.Value = y.Length - 1
                    frmTransfer.lblPercent.Text = "100%"
                End If
                Application.DoEvents()
                ' Only 20 of the 21 bytes in Data are sent.
                SendSerial(ComPort, Data, 0, 20)
                If Not ReceiveSerial(ComPort, ReturnData, 2000) Or ReturnData <> "ACK" Then GoTo Error_transferring_data
                dilocation = dilocation + 16
            End While
        Else
            ' WRM buffer layout: "WRM:" at 0-3, a 3-byte address at 4-6, a space at 7, then 32
            ' data bytes at 8-39, 40 bytes in all.
            Dim DataAddressString As Byte() = ASCII2ByteArray("WRM:                                    ")
            ' ERM buffer layout: "ERM:" followed by a 3-byte address, 7 bytes in all.
            Dim EraseAddressString As Byte() = ASCII2ByteArray("ERM:   ")
            Dim ResetString As Byte() = ASCII2ByteArray("RST:")
            Dim dila As Integer = 0 'location in the device memory
            w = 0
            DataAddressString(7) = &H20
            While w < y.Length
                ' An erase is sent before the first write in each 4096-byte region, i.e. at
                ' addresses 0, 4096, 8192 and so on, every 128th block of 32 bytes.
                If (dila Mod 4096) = 0 Then
                    EraseAddressString(4) = Fix(dila / 65536)
                    EraseAddressString(5) = Fix((dila - (EraseAddressString(4) * 65536)) / 256)
                    EraseAddressString(6) = dila - (EraseAddressString(4) * 65536) - (EraseAddressString(5) * 256)
                    SendSerial(ComPort, EraseAddressString, 0, 7)
                    If Not ReceiveSerial(ComPort, ReturnData, 2000) Or ReturnData <> "ACK" Then GoTo Error_transferring_data
                End If
                DataAddressString(4) = Fix(dila / 65536)
                DataAddressString(5) = Fix((dila - (DataAddressString(4) * 65536)) / 256)
                DataAddressString(6) = dila - (DataAddressString(4) * 65536) - (DataAddressString(5) * 256)
                ' As in the other format, unused tail positions are filled with 0xFF.
                For i = 0 To 31
                    If (w + i) < (y.Length - 1) Then
                        DataAddressString(i + 8) = y(w + i)
                    Else
                        DataAddressString(i + 8) = &HFF
                    End If
                Next
                w = w + 32
                If w < frmTransfer.ProgressBar1.Maximum Then
                    frmTransfer.ProgressBar1.Value = w
                    frmTransfer.lblPercent.Text = Fix((w / (y.Length - 1)) * 100) & "%"
                Else
                    frmTransfer.ProgressBar1.Value = y.Length - 1
                    frmTransfer.lblPercent.Text = "100%"
                End If
                Application.DoEvents()
                SendSerial(ComPort, DataAddressString, 0, 40)
                If Not ReceiveSerial(ComPort, ReturnData, 2000) Or ReturnData <> "ACK" Then GoTo Error_transferring_data
                dila = dila + 32
            End While
            ' The reset reply is read but not checked, so the run reports completion whatever the
            ' device answers.
            SendSerial(ComPort, ResetString, 0, 4)
            ReceiveSerial(ComPort, ReturnData, 1000)
        End If
        ' Reached only after every block was acknowledged.
        CloseSerialPort(ComPort)
        Timer1.Enabled = True
        MsgBox("Download Complete.")
        frmTransfer.Close()
        Exit Sub

' Entered on any missing or wrong reply; the port is open at this point and is closed before the
' message.
Error_transferring_data:
        CloseSerialPort(ComPort)
        MsgBox("Error transferring data, makes sure USB cable is connected and try again.")
' Shared cleanup for both failure paths; Timer1 is always turned back on.
NoComms:
        frmTransfer.Close()
        Timer1.Enabled = True

    End Sub

    ''' <summary>
    ''' Byte-array variant of DoCom: it polls every 10 ms for about timeoutms / 10 rounds.
    ''' ReturnData is left unchanged when nothing arrives, so callers set it to "" first, and the
    ''' read buffer is not flushed before sending.
    ''' </summary>
    Public Sub SendByte(ByRef sp As IO.Ports.SerialPort, SendData As Byte(), dlen As Integer, ByRef ReturnData As String, timeoutms As Integer)
        'Send Data and listen for response
        sp.Write(SendData, 0, dlen)
        Dim PrevNum As Integer = 0
        'Get Data
        For i = 1 To (timeoutms / 10)
            ' The same stable-count rule as DoCom applies: the read happens once two polls see an
            ' equal non-zero count.
            If sp.BytesToRead > 0 Then
                'Wait till all data is in buffer
                If sp.BytesToRead = PrevNum Then
                    ReturnData = sp.ReadExisting
                    Exit For
                Else
                    PrevNum = sp.BytesToRead
                End If
            End If
            Threading.Thread.Sleep(10)
        Next i
    End Sub

    ''' <summary>
    ''' Reads device memory 16 bytes at a time with "RDM:" plus a 3-byte address, stops at the first
    ''' block that is all 0xFF, trims trailing 0xFF bytes, saves the result as a .dsf file and opens
    ''' it in the main form.
    ''' </summary>
    Private Sub btnUpload_Click(sender As Object, e As EventArgs) Handles btnUpload.Click
        Dim x As Integer = tvwDevices.SelectedNode.Name
        Dim i As Integer
        Dim sdata() As Byte 'data read back
        Dim Done As Boolean
        ' The three zeros are replaced by the read address before each request.
        Dim sRead() As Byte = {Asc("R"), Asc("D"), Asc("M"), Asc(":"), 0, 0, 0}
        Dim TmpAdr As Integer
        Dim dila() As Byte
        Dim pos As Integer
        Dim Upload() As Byte
        Timer1.Enabled = False


        ' If serial1 is already open, nothing happens at all.
        If serial1.IsOpen Then
        Else
            serial1.PortName = SerialDevices(x).ComPort
            serial1.Open()
            frmTransfer.lblPercent.Text = "Uploading Data..."
            frmTransfer.ProgressBar1.Value = 0
            frmTransfer.MdiParent = Me.MdiParent
            frmTransfer.Show()
            frmTransfer.Cursor = Cursors.WaitCursor
            ' sdata holds 17 bytes, enough for a 16-byte reply; GetByte reads everything pending
            ' into it.
            ReDim sdata(16)
            ReDim Upload(0)
            pos = 0
            Done = 0 ' .False

            TmpAdr = 0
            Do
                ' BitConverter gives the address bytes low byte first on the little-endian
                ' machines this runs on, so indexes 2, 1 and 0 put the address in high-to-low
                ' order. For example, 0x012340 is sent as 01 23 40.
                dila = BitConverter.GetBytes(TmpAdr)
                sRead(4) = dila(2)
                sRead(5) = dila(1)
                sRead(6) = dila(0)
                ' GetByte returns False on timeout, and that compares equal to 0.
                If GetByte(serial1, sRead, 7, sdata, 1000) = 0 Then
                    frmTransfer.Cursor = Cursors.Arrow
                    MsgBox("Error uploading data.")
                    frmTransfer.Close()
                    If serial1.IsOpen Then
                        Try
                            serial1.Close()
                        Catch ex As Exception

                        End Try
                        Exit Sub
                    End If
                End If
                ' Done is cleared by any byte that is not 0xFF, so only a completely erased block
                ' ends the read.
                Done = 1 '.True
                'add to the end of the file if data has been received
                ReDim Preserve Upload(pos + 15)
                ' The final all-0xFF block is appended too; the trim loop below removes it.
                For i = 0 To 15
                    Upload(pos) = sdata(i)
                    pos = pos + 1
                    If sdata(i) <> &HFF Then Done = 0
                Next i
                If Done Then Exit Do
                TmpAdr = TmpAdr + 16 'next address
            Loop
            ' Everything after the last byte that is not 0xFF is cut off. For example, 32 bytes
            ' whose last non-FF byte is at index 17 become 18 bytes. If no byte differs from 0xFF,
            ' the array keeps its full length.
            For i = Upload.Length - 1 To 0 Step -1
                If Upload(i) <> &HFF Then
                    ReDim Preserve Upload(i)
                    Exit For
                End If
            Next
            If serial1.IsOpen Then serial1.Close()
            frmTransfer.ProgressBar1.Value = 100
            frmTransfer.Cursor = Cursors.Arrow
            MsgBox("Upload Complete, click ok to save file.")
            frmTransfer.Close()
            'Ask the user for a filename
            sfd1.Filter = "Device Suite Files|*.dsf"
            ' Cancelling the save dialog leaves the file name empty and discards the uploaded
            ' data.
            sfd1.InitialDirectory = My.Settings.ProjectFilePath
            sfd1.FileName = ""
            sfd1.ShowDialog()
            If sfd1.FileName = "" Then
            Else
                Dim UploadFilename As String = sfd1.FileName
                ' An existing file is deleted first because OpenWrite does not shorten a longer
                ' file.
                If My.Computer.FileSystem.FileExists(UploadFilename) Then My.Computer.FileSystem.DeleteFile(UploadFilename)
                'open the file
                Dim fs As FileStream
                fs = File.OpenWrite(UploadFilename)
                'write data
                fs.Write(Upload, 0, Upload.Length)
                fs.Close()
                Timer1.Enabled = True
                ' The saved file is opened through the main form's normal file handler and this
                ' window then closes.
                frmMain.FileOpenHandler(UploadFilename)
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends dlen bytes and waits until the reply byte count is stable, then copies all pending
    ''' bytes into ReturnData, which must be large enough to hold them. Returns True on a reply, or
    ''' False when timeoutms passes with nothing.
    ''' </summary>
    Public Function GetByte(ByRef sp As IO.Ports.SerialPort, SendData As Byte(), dlen As Integer, ByRef ReturnData As Byte(), timeoutms As Integer) As Boolean
        'Send Data and listen for response
        sp.Write(SendData, 0, dlen)
        Dim PrevNum As Integer = 0
        'Get Data
        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        While stopwatch.ElapsedMilliseconds < timeoutms
            Application.DoEvents()
            If sp.BytesToRead > 0 Then
                'Wait till all data is in buffer
                If sp.BytesToRead = PrevNum Then
                    sp.Read(ReturnData, 0, sp.BytesToRead)
                    Return 1
                Else
                    PrevNum = sp.BytesToRead
                End If
            End If
        End While
        Return 0
    End Function

    ''' <summary>
    ''' Redraws the tree when the shared change flag is set or the number of listable devices
    ''' differs from what was last drawn.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Dim currentCount As Integer = 0
        Dim x As Integer
        If SerialDevices.Count > 0 Then
            For x = 0 To SerialDevices.Count - 1
                If SerialDevices(x).ProductCode > 0 And Products.DisplayProductInProgrammerList(SerialDevices(x).ProductCode) Then currentCount = currentCount + 1
            Next
        End If
        If SerialDevicesChanged = True Or CurrentNodeCount <> currentCount Then
            DisplayDevices()
            SerialDevicesChanged = False
        End If
    End Sub

    ''' <summary>
    ''' Picks a .dsf file for btnProgram. On cancel the label and program button are restored from
    ''' their earlier values.
    ''' </summary>
    Private Sub btnSelectFile_Click(sender As Object, e As EventArgs) Handles btnSelectFile.Click
        Dim tmpstr As String = lblFilename.Text
        Dim en As Boolean = btnProgram.Enabled
        ofd1.Filter = "Device Suite Files|*.dsf"
        ofd1.InitialDirectory = My.Settings.ProjectFilePath
        ofd1.FileName = ""
        ofd1.ShowDialog()

        filename = ofd1.FileName
        If filename = "" Then
            lblFilename.Text = tmpstr
            btnProgram.Enabled = en
        Else
            ' Only the part after the last backslash is shown.
            lblFilename.Text = Mid(filename, InStrRev(filename, "\") + 1)
            btnProgram.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Sends "PDN:" plus a name of at most 16 characters and, on "ACK", updates both the label and
    ''' the device's entry in SerialDevices.
    ''' </summary>
    Private Sub btnEditName_Click(sender As Object, e As EventArgs) Handles btnEditName.Click
        Dim x As Integer
        Dim ReturnData As String
        Dim SD As structSerialDevices
        Dim SentData As String = InputBox("Enter new device name (max 16 characters).")
        If SentData = "" Then Exit Sub
        ' Longer input is cut to its first 16 characters rather than refused.
        If SentData.Length > 16 Then SentData = Mid(SentData, 1, 16)
        x = tvwDevices.SelectedNode.Name
        If serial1.IsOpen Then
        Else
            serial1.PortName = SerialDevices(x).ComPort
            serial1.Open()
            SentData = "PDN:" & SentData
            ReturnData = ""
            DoCom(serial1, SentData, ReturnData, 1000)
            If ReturnData <> "ACK" Then
                MsgBox("Error prograaming device name.")
                If serial1.IsOpen Then serial1.Close()
                Exit Sub
            Else
                ' Mid(..., 5) strips the "PDN:" prefix added above.
                lblDeviceName.Text = Mid(SentData, 5)
                SD = SerialDevices(x)
                SD.DeviceLabel = lblDeviceName.Text
                SerialDevices(x) = SD
                If serial1.IsOpen Then serial1.Close()
            End If
        End If
    End Sub

    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        ' Flag 0 selects the normal update path, as opposed to the factory image sent by
        ' btnProgramFactoryImage.
        SendFWData(0)
    End Sub

    ''' <summary>
    ''' Checks a .bin firmware file against the selected device, then either hands it to
    ''' DoFirmwareInstall or writes it itself with ERM, PGM and a final sync packet. Flag 1 uses the
    ''' other base address and skips the restart command.
    ''' </summary>
    Public Sub SendFWData(flag As Byte)
        'flag = 1 = factory install, flag <> 1 = FW update
        Dim e, w, i As Integer
        Dim FileOk As Boolean
        Dim ReadChar As Byte
        Dim fs As FileStream
        Dim FWtext As String
        Dim DeviceText As String
        Dim Newfirmware As Boolean
        Dim x As Integer
        Dim Rtnstr As String
        Dim Bcmd() As Byte

        ' With no tree, or only the placeholder, there is no device to update.
        If tvwDevices.Nodes.Count = 0 Then Exit Sub
        If tvwDevices.Nodes.Count = 1 Then
            If tvwDevices.Nodes(0).Name = "EMPTY" Then Exit Sub
        End If
        If tvwDevices.SelectedNode.Name = "" Then Exit Sub

        ofd1.Filter = "bin files|*.bin"
        ofd1.FileName = ""
        ofd1.InitialDirectory = My.Settings.FirmwareFilePath
        ' Cancelling the dialog ends the update before any button is disabled.
        If ofd1.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        'Check if the file exists
        If Dir(ofd1.FileName, FileAttribute.Normal) = "" Then Exit Sub
        If ofd1.FileName = "" Then Exit Sub

        ' From here the device buttons stay disabled; the exits below re-enable only some of them,
        ' and a later device selection restores the rest.
        ProgrammerDisable()
        'Do the special FW update for the ARM processor
        If lblDevice.Text = "TS43" Then
            ' A "TS43" device is handled entirely by frmARMProgrammer, given the port, device name
            ' and file.
            Dim ARMFirmware As New frmARMProgrammer
            ARMFirmware.MdiParent = Me.MdiParent
            ARMFirmware.StartPosition = FormStartPosition.CenterScreen
            ARMFirmware.Show()
            Newfirmware = ARMFirmware.ProgramDeviceFrimwareViaSerial(SerialDevices(tvwDevices.SelectedNode.Name).ComPort, lblDevice.Text, ofd1.FileName)
            ARMFirmware.Close()
            btnRefresh.Enabled = True
            Exit Sub
        Else
            ' A file whose name contains "KPEM" is refused here.
            If InStr(ofd1.FileName, "KPEM") <> 0 Then
                MsgBox("You must use the network programmer to perform this update.")
                btnRefresh.Enabled = True
                Exit Sub
            End If
        End If
        ' The stream is not rewound after the header is read, so the header text and its CR are
        ' never sent to the device.
        fs = File.OpenRead(ofd1.FileName)
        FWtext = ""
        FileOk = 0 '.False
        'Read first 32 bytes of file to check if its a valid file before transfering the whole file.
        While (fs.Position < 32)
            'Read text
            ReadChar = fs.ReadByte()
            ' The header is the product name ended by a CR (byte 13), as btnConvertHexFile writes
            ' it; without a CR in the first 32 bytes the file is refused.
            If ReadChar <> 13 Then
                FWtext = FWtext & Chr(ReadChar)
            Else
                FileOk = 1 '.True 'we have reached the end of the string
                Exit While
            End If
        End While
        If Not FileOk Then
            MsgBox("Error in firmware file.")
            fs.Close()
            Exit Sub
        End If

        'Ok we have the firmware text, whats the device
        If GetProductID(FWtext) = -1 Then
            MsgBox("Unknown firmware file.")
            fs.Close()
            Exit Sub
        End If

        'Check that the firmware maches the selcted device.
        DeviceText = tvwDevices.SelectedNode.Text
        Newfirmware = 1 '.True
        ' Only the "MPx" pairing is checked at this step; other mismatches are caught by the later
        ' tests.
        If DeviceText = "MPx" And FWtext <> "MPx" Then Newfirmware = 0 '.False
        If Not Newfirmware Then
            fs.Close()
            MsgBox("Selected firmware file is not for this device.")
            Exit Sub
        End If

        'Firmware selected is for this device and we are good to go.
        If (lblDevice.Text = "None") Or (lblDeviceFirmware.Text = "v0.00") Then
            'If no firmware present auto select firmware(works for both MPx/KPxx devices).
            fs.Close()
            ' With no firmware on the device, the file goes straight to DoFirmwareInstall,
            ' skipping the name and version rules below. The stream is closed first because the
            ' install reopens the file by name.
            DoFirmwareInstall(ofd1.FileName, tvwDevices.SelectedNode.Name)
            Exit Sub
        Else
            ' Files that are not "KP" files need only share their first two letters with the
            ' device name.
            If InStr(FWtext, "KP") = 0 Then
                If Mid(FWtext, 1, 2) <> Mid(lblDevice.Text, 1, 2) Then
                    MsgBox("Firmware file is not for this device.")
                    fs.Close()
                    tvwDevices.SelectedNode = Nothing
                    btnRefresh.Enabled = True
                    Exit Sub
                Else
                    'Transfer the used data into whatever device is current in use.
                    DoFirmwareInstall(ofd1.FileName, tvwDevices.SelectedNode.Name)
                    Exit Sub
                End If
            Else
                ' A "KPxx2" file installs only over firmware 1.08 or later; the versions are
                ' compared as strings after removing the "v".
                If FWtext = "KPxx2" Then 'KPxx FW v1.08 or later
                    'FW version is v1.08 or later
                    If lblDeviceFirmware.Text.Replace("v", "") < "1.08" Then
                        MsgBox("You must upgrade to v1.08 before upgrading any further.")
                        fs.Close()
                        btnUpdate.Enabled = 1 '.True
                        btnRefresh.Enabled = 1 '.True
                        Exit Sub
                    Else
                        If lblDevice.Text = "KPxx" Then
                            fs.Close()
                            DoFirmwareInstall(ofd1.FileName, tvwDevices.SelectedNode.Name)
                            Exit Sub
                        ElseIf Mid(lblDevice.Text, 1, 2) = "KP" Or lblDevice.Text = "RC1" Then
                            fs.Close()
                            DoFirmwareInstall(ofd1.FileName, tvwDevices.SelectedNode.Name)
                            Exit Sub
                        End If
                    End If
                End If

                ' A "KPxx" file is refused once the device runs anything above "1.07", and so is
                ' any file sent to a device shown as "KPxx".
                If (lblDevice.Text = "KPxx" Or FWtext = "KPxx") And lblDeviceFirmware.Text.Replace("v", "") > "1.07" Then
                    MsgBox("The system cannot be downgraded to this level.")
                    fs.Close()
                    tvwDevices.SelectedNode = Nothing
                    btnRefresh.Enabled = 1 '.True
                    Exit Sub
                End If
                If FWtext = "KPxx" Then
                    If Mid(lblDevice.Text, 1, 2) = "KP" Then
                        If lblFirmwareUpdateReady.Text = "1.08 Is Available" Then
                            MsgBox("v1.08 will install a patch onto the keypad, you will need to upgrade it again afterwards before it can be used.")
                        End If
                        ' A generic "KPxx" file is accepted for any "KP" device by adopting the
                        ' device name, so the final name check passes.
                        FWtext = lblDevice.Text

                    End If
                End If
            End If
        End If
        ' Every path that reaches this line still needs an exact match between header and device
        ' name.
        If FWtext <> lblDevice.Text Then
            MsgBox("Firmware file is not for this device.")
            fs.Close()
            tvwDevices.SelectedNode = Nothing
            btnRefresh.Enabled = 1
            Exit Sub
        End If

        'Do the firmware transfer
        Timer1.Enabled = 0 '.False

        ' The index is taken again from the node because x is reused as a checksum below.
        x = tvwDevices.SelectedNode.Name
        If serial1.IsOpen Then
            Exit Sub
        Else
            serial1.PortName = SerialDevices(x).ComPort
            serial1.Open()
        End If
        'Clear program page and enter programming mode
        Rtnstr = ""
        ' "ERM:" is sent four times, with byte 4 rising by one each time. For example, 0x18 gives
        ' 18, 19, 1A and 1B, or 1C to 1F when flag is 1.
        Bcmd = {Asc("E"), Asc("R"), Asc("M"), Asc(":"), &H18, 0, 0}
        If flag = 1 Then Bcmd(4) = &H1C
        For i = 1 To 4
            Rtnstr = ""
            SendByte(serial1, Bcmd, 7, Rtnstr, 1000) ' Send command
            If Rtnstr <> "ACK" Then GoTo Problem_uploading_firmware
            Bcmd(4) = Bcmd(4) + 1
        Next i

        'Program the pages
        ReDim Bcmd(23)
        ' PGM packets start 16 bytes above the base address; the sync packet below uses the base
        ' address itself.
        e = &H180010 : If flag = 1 Then e = &H1C0010
        x = 0
        Bcmd(0) = Asc("P") : Bcmd(1) = Asc("G") : Bcmd(2) = Asc("M") : Bcmd(3) = Asc(":")

        frmTransfer.MdiParent = Me.MdiParent
        ' The bar's scale is the whole file length, header included, to match fs.Position.
        frmTransfer.ProgressBar1.Maximum = CInt(fs.Length)
        frmTransfer.Show()
        'Read the file
        While (fs.Position < fs.Length)
            ' Int2Byte is given the address, the packet, start index 4 and length 3.
            Int2Byte(e, Bcmd, 4, 3)
            x = 0
            For i = 1 To 16
                If fs.Position < fs.Length Then
                    ' A short final chunk is padded with 255 so every packet carries 16 data
                    ' bytes.
                    Bcmd(6 + i) = fs.ReadByte()
                Else
                    Bcmd(6 + i) = 255
                End If
                ' The checksum is the sum of the 16 data bytes modulo 256, as in btnProgram.
                x = x + Bcmd(6 + i)
                If x > 255 Then x = x - 256
            Next i
            Bcmd(23) = x
            Rtnstr = ""
            ' Each 24-byte packet must be answered "ACK" within about 500 ms.
            SendByte(serial1, Bcmd, 24, Rtnstr, 500) 'send to MPx
            If Rtnstr <> "ACK" Then GoTo Problem_uploading_firmware
            e = e + 16
            'Show the transfer status and do events.
            frmTransfer.ProgressBar1.Value = CInt(fs.Position)
            frmTransfer.lblPercent.Text = Fix((fs.Position / fs.Length) * 100) & "%"
            Application.DoEvents()
        End While

        'Send the sync command
        e = &H180000 : If flag = 1 Then e = &H1C0000
        ' The sync packet carries the base address, 0xAA at byte 7 and the file length in bytes
        ' 8-10. Its checksum covers bytes 7 to 10 only, and bytes 11 to 22 are zeroed so no data
        ' from the last PGM packet is sent.
        Int2Byte(e, Bcmd, 4, 3)
        Bcmd(7) = &HAA
        ' The length is the full file length, including the header bytes that were not sent.
        Int2Byte(CInt(fs.Length), Bcmd, 8, 3)
        fs.Close()
        x = 0
        For w = 7 To 10      'Calculate FW transfer checksum
            x = x + Bcmd(w)
            If x > 255 Then x = x - 256
        Next w
        For w = 11 To 22
            Bcmd(w) = 0
        Next w
        Bcmd(23) = x
        Rtnstr = ""
        SendByte(serial1, Bcmd, 24, Rtnstr, 1000)
        If Rtnstr <> "ACK" Then GoTo Problem_uploading_firmware
        GoTo TransferComplete

' Any missing "ACK" lands here; the stream is closed again even if it was already closed before
' the sync packet.
Problem_uploading_firmware:
        fs.Close()
        MsgBox("Error uploading firmware.")
        frmTransfer.Close()
        Timer1.Enabled = True
        Try
            If serial1.IsOpen Then serial1.Close()
        Catch ex As Exception

        End Try
        Exit Sub
TransferComplete:
        ' Only a normal update asks the device to restart; a failed restart is reported as flag 2
        ' below.
        If flag = 0 Then
            MsgBox("Transfer complete, device needs to restart to install the new firmware, click ok to continue.")
            DoCom(serial1, "RST", Rtnstr, 1000)
            If Rtnstr <> "ACK" Then flag = 2
        End If
        frmTransfer.Close()
        lblFirmwareUpdateReady.Visible = False
        Try
            If serial1.IsOpen Then serial1.Close()
        Catch ex As Exception

        End Try
        ' Setting the shared flag makes the next Timer1 tick rebuild the tree so the new firmware
        ' version is shown.
        SerialDevicesChanged = 1
        Timer1.Enabled = True
        If flag = 1 Then
            MsgBox("Transfer complete.")
        ElseIf flag = 2 Then
            MsgBox("Error sending restart command, please reset power connection.")
        End If

    End Sub

    ''' <summary>
    ''' Called before a firmware job so no second job can start on the same port meanwhile.
    ''' </summary>
    Public Sub ProgrammerDisable()
        btnRefresh.Enabled = False
        btnProgram.Enabled = False
        btnUpdate.Enabled = False
        btnEditName.Enabled = False
        btnUpload.Enabled = False
    End Sub

    ''' <summary>
    ''' Converts an Intel hex file into a .bin file made of the product name, a CR, and the
    ''' converted data.
    ''' </summary>
    Private Sub btnConvertHexFile_Click(sender As Object, e As EventArgs) Handles btnConvertHexFile.Click
        Dim filename As String = ""
        ofd1.Filter = "hex files|*.hex"
        ofd1.InitialDirectory = "D:\Firmware\PIC Firmware\KPxx - FW-020001-01 - vx.xx\Project.X\dist\default\production"
        ofd1.FileName = ""
        ofd1.ShowDialog()
        If ofd1.FileName = "" Then Exit Sub
        filename = ofd1.FileName

        Dim data(,) As Byte = {{0}}
        ' ConvertHexToBinaryFile fills data and returns the count used by the write loop below.
        Dim BinFileLen As Integer = ConvertHexToBinaryFile(filename, data)

        Dim Product As String
        'Have the file name
        'OK get the product name and check its valid
        Do
            ' Asks again until GetProductID recognises the name; an empty answer cancels the
            ' conversion.
            Product = InputBox("Enter product name.")
            If Product = "" Then Exit Sub
        Loop Until GetProductID(Product) <> -1

        'Ok now save the bin file
        sfd1.Filter = "bin files|*.bin"
        sfd1.FileName = ""
        sfd1.InitialDirectory = My.Settings.FirmwareFilePath
        sfd1.ShowDialog()

        If sfd1.FileName = "" Then Exit Sub
        ' The old file is deleted first because OpenWrite would leave bytes past the new end.
        If File.Exists(sfd1.FileName) Then
            File.Delete(sfd1.FileName)
        End If

        'Save the Firmware File
        Try
            Dim fs As FileStream
            fs = File.OpenWrite(sfd1.FileName)
            'Write the Product Name
            Dim objUTF8 As System.Text.UTF8Encoding = New System.Text.UTF8Encoding()
            Dim wText() As Byte
            wText = objUTF8.GetBytes(Product)
            fs.Write(wText, 0, wText.Length)
            ' The CR written here ends the header that SendFWData reads back.
            fs.WriteByte(&HD)
            Dim x As Integer = 0
            ' Each pass writes three bytes, both columns of one row and column 0 of the next,
            ' advances two rows and lowers the count by 2. For example, a count of 4 writes 6
            ' bytes from rows 0 to 3.
            While BinFileLen > 0

                fs.WriteByte(data(x, 0))
                fs.WriteByte(data(x, 1))
                x = x + 1
                fs.WriteByte(data(x, 0))
                x = x + 1
                BinFileLen = BinFileLen - 2
            End While

            fs.Close()
        Catch ex As Exception
            MsgBox("Unable to complete operation.")

        End Try
    End Sub

    Private Sub btnProgramFactoryImage_Click(sender As Object, e As EventArgs) Handles btnProgramFactoryImage.Click
        ' Flag 1 sends the file to the factory address range and skips the restart command.
        SendFWData(1)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Displays 128 bytes starting at the address typed in txtadr.
        ReadMem()
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' These buttons only set a preset start address; Button1 performs the read.
        txtadr.Text = &H140000
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        txtadr.Text = &H180000
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        txtadr.Text = &H1C0000
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' Moves the window back by 128 bytes, stopping at 0; the Integer conversion of txtadr
        ' throws on text that is not numeric.
        Dim x As Integer = txtadr.Text
        If x > 128 Then
            x = x - 128
        Else
            x = 0
        End If
        txtadr.Text = x
        ReadMem()
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim x As Integer = txtadr.Text
        ' Moves forward by 128 bytes, never past the start address &H1FFF80.
        If x < &H1FFF80 Then
            x = x + 128
        Else
            x = &H1FFF80
        End If
        txtadr.Text = x
        ReadMem()
    End Sub

    ''' <summary>
    ''' Reads 8 blocks of 16 bytes with "RDM:" and lists each block as two lines of 8 two-digit hex
    ''' bytes, each line headed by its own address.
    ''' </summary>
    Public Sub ReadMem()
        Dim x As Integer = tvwDevices.SelectedNode.Name
        Dim i, tmpadr As Integer
        Dim sRead() As Byte = {Asc("R"), Asc("D"), Asc("M"), Asc(":"), 0, 0, 0}
        Dim dila() As Byte
        Dim tmptxt1, tmptxt2 As String
        Dim sdata(16) As Byte
        If serial1.IsOpen Then
        Else
            serial1.PortName = SerialDevices(x).ComPort
            serial1.Open()
            ' The address is read only after the port opens, so an open port leaves the list
            ' unchanged.
            tmpadr = CInt(txtadr.Text)
            lstMemory.Items.Clear()
            For i = 1 To 8
                ' The address bytes are ordered high to low as in btnUpload.
                dila = BitConverter.GetBytes(tmpadr)
                sRead(4) = dila(2)
                sRead(5) = dila(1)
                sRead(6) = dila(0)
                ' When no reply arrives, sdata keeps the bytes from the previous block and those
                ' are listed.
                GetByte(serial1, sRead, 7, sdata, 1000)
                tmptxt1 = Hex(tmpadr) & " - "
                tmptxt2 = Hex(tmpadr + 8) & " - "
                ' x, the device index, is reused as the column counter; it is no longer needed
                ' once the port is open.
                For x = 1 To 8
                    If sdata(x - 1) < 16 Then tmptxt1 = tmptxt1 & "0"
                    tmptxt1 = tmptxt1 & Hex(sdata(x - 1)) & " "
                    If sdata(x + 8 - 1) < 16 Then tmptxt2 = tmptxt2 & "0"
                    tmptxt2 = tmptxt2 & Hex(sdata(x + 8 - 1)) & " "
                Next
                lstMemory.Items.Add(tmptxt1)
                lstMemory.Items.Add(tmptxt2)
                tmpadr = tmpadr + 16
            Next i
            Try
                serial1.Close()
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Sends "BST" and lists the device's test results until it answers "ACK". It prompts for the
    ''' reset button after about 1 s of silence and gives up after about 50 s.
    ''' </summary>
    Private Sub btnSelfTest_Click(sender As Object, e As EventArgs) Handles btnSelfTest.Click
        lstMemory.Items.Clear()
        Dim x As Integer
        Try
            ' The node Name is not numeric on the root or placeholder, and reading it with no
            ' selection throws, so both cases are reported as no device selected.
            x = tvwDevices.SelectedNode.Name
        Catch ex As Exception
            MsgBox("No device selected.")
            Exit Sub
        End Try
        Dim cmd As String
        Dim i As Integer
        Dim err As Boolean = 0 '.False

        If serial1.IsOpen Then
        Else
            serial1.PortName = SerialDevices(x).ComPort
            Try
                serial1.Open()

                'Flush the buffer just in case its got some junk in it
                cmd = ""
                ' Pending bytes are discarded so old data is not read as a test result.
                If serial1.BytesToRead > 0 Then cmd = serial1.ReadExisting

                'Send the command
                cmd = "BST"
                serial1.Write(cmd)

                'Read the response
                cmd = ""
                i = 0
                While (1)
                    ' Each ReadExisting chunk is matched as a whole, so two messages arriving
                    ' together match no entry.
                    If serial1.BytesToRead > 0 Then
                        i = 0
                        cmd = serial1.ReadExisting
                        ' "ACK" ends the test, and the overall result depends on whether any "ER"
                        ' message was seen.
                        If cmd = "ACK" Then
                            lstMemory.Items.Add("Self Test Complete.")
                            serial1.Close()
                            If err Then
                                MsgBox("Self test failed.")
                            Else
                                MsgBox("Self test passed.")
                            End If
                            Exit While
                        End If
                        If cmd = "OK IO" Then lstMemory.Items.Add("IO Port test - Passed")
                        If cmd = "ERIO1" Then lstMemory.Items.Add("IO Port 1 - Failed")
                        If cmd = "ERIO2" Then lstMemory.Items.Add("IO Port 2 - Failed")
                        If cmd = "ERIO3" Then lstMemory.Items.Add("IO Port 3 - Failed")
                        If cmd = "ERIO4" Then lstMemory.Items.Add("IO Port 4 - Failed")

                        If cmd = "ER P1" Then lstMemory.Items.Add("Com Port 1 - Failed")
                        If cmd = "ER P2" Then lstMemory.Items.Add("Com Port 2 - Failed")
                        If cmd = "ER P3" Then lstMemory.Items.Add("Com Port 3 - Failed")
                        If cmd = "ER P4" Then lstMemory.Items.Add("Com Port 4 - Failed")

                        If cmd = "OK P1" Then lstMemory.Items.Add("Com Port 1 - Passed")
                        If cmd = "OK P2" Then lstMemory.Items.Add("Com Port 2 - Passed")
                        If cmd = "OK P3" Then lstMemory.Items.Add("Com Port 3 - Passed")
                        If cmd = "OK P4" Then lstMemory.Items.Add("Com Port 4 - Passed")
                        ' Any message starting with "ER" marks the test as failed, listed or not.
                        If Mid(cmd, 1, 2) = "ER" Then err = 1
                    End If
                    Threading.Thread.Sleep(50)
                    i = i + 1
                    ' i counts quiet 50 ms rounds and resets whenever data arrives, so the prompt
                    ' appears after each quiet second.
                    If i = 20 Then
                        lstMemory.Items.Add("Press Reset Button")
                    End If
                    ' 1000 quiet rounds of 50 ms is roughly 50 seconds.
                    If i = 1000 Then
                        serial1.Close()
                        MsgBox("Self test timed out.")
                        Exit While
                    End If
                    Application.DoEvents()
                End While
            Catch ex As Exception
                Try
                    If serial1.IsOpen Then serial1.Close()
                Catch ex2 As Exception

                End Try
                MsgBox("Self test could not be completed.")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Sends an 8-byte "#BC:" command with the button number and red, green and blue values, then
    ''' waits up to about 5 s for "ACK".
    ''' </summary>
    Private Sub btnSetColour_Click(sender As Object, e As EventArgs) Handles btnSetColour.Click
        Dim i As Integer
        Dim x As Integer

        Dim Cmd() As Byte
        Dim c As String
        Dim Err As Boolean = 0 ' .False
        Try
            x = tvwDevices.SelectedNode.Name
        Catch ex As Exception
            MsgBox("No device selected.")
            Exit Sub
        End Try

        If serial1.IsOpen Then
        Else
            serial1.PortName = SerialDevices(x).ComPort
            Try
                serial1.Open()
                ReDim Cmd(7)
                ' Each numeric box value is converted to one byte.
                Cmd(0) = Asc("#") : Cmd(1) = Asc("B") : Cmd(2) = Asc("C") : Cmd(3) = Asc(":")
                Cmd(4) = nudButton.Value
                Cmd(5) = nudRed.Value : Cmd(6) = nudGreen.Value : Cmd(7) = nudBlue.Value
                'Send the command
                serial1.Write(Cmd, 0, 8)

                'Read the response
                i = 0
                While (1)
                    ' Fifty empty polls 100 ms apart end the wait with "Failed".
                    If serial1.BytesToRead = 0 Then
                        i = i + 1
                        If i = 50 Then
                            MsgBox("Failed")
                            Exit While
                        End If
                        Threading.Thread.Sleep(100)
                    Else
                        c = serial1.ReadExisting
                        If c <> "ACK" Then
                            MsgBox("Error")
                            Exit While
                        End If
                        Exit While
                    End If
                End While
                serial1.Close()
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub serial1_DataReceived(sender As Object, e As IO.Ports.SerialDataReceivedEventArgs) Handles serial1.DataReceived

    End Sub

    ''' <summary>
    ''' Installs a full firmware image. It loads the file into Data, sends "FWU", erases a large
    ''' area and then 50 pages, writes the image in blocks of four 52-byte rows, and finally sends
    ''' the six saved info bytes with "PJP" and a restart.
    ''' </summary>
    Public Sub DoFirmwareInstall(fn As String, port As Integer)
        Dim res As Integer = 0
        Dim ret As Integer
        Dim w, i As Integer
        Dim AAcmdbuf As Byte()
        Dim EraseAreaCmd As Byte()
        Dim Bcmdbuf As Byte()
        Dim VidInfo As Byte() 'VID Info to save
        Dim wbytes As Byte()
        Dim x As Integer
        Dim Sector As Integer
        Dim FWStartIndex As Integer
        Dim BytesRead As Integer
        Const StartAddress As Integer = 0
        ' Sector runs from 0 to 49 inclusive, so 50 erase commands are sent.
        Const EraseSectors As Integer = 49
        ' Every command here is tried at most this many times before the timeout result.
        Const RecMaxRetries As Integer = 5
        Dim ExpectedData As Integer
        Dim skip As Integer
        Dim Bcmd() As Byte
        Dim Data(,) As Byte
        Dim GetFWInfo() As Byte

        ' The main form's port detection is paused for the whole install and resumed in the
        ' cleanup.
        frmMain.ComPortDetect.Enabled = 0 '.False
        ' Data is sized for 5121 rows of 52 bytes each.
        ReDim Data(5 * 1024, 51)
        ReDim GetFWInfo(5)
        'Binary file transfer
        'Open Bin file
        x = LoadFirmwareFile(fn, Data)
        ' x is the returned count; -1 marks a file that could not be loaded and leads to result 4.
        If x <> -1 Then
            ' Bytes 4 to 9 of row 0 are kept aside and blanked to 0xFF before the write, and are
            ' sent last with "PJP".
            For w = 0 To 5
                GetFWInfo(w) = Data(0, 4 + w)
                Data(0, 4 + w) = &HFF
            Next w

            Timer1.Enabled = 0 '.False
            Try
                ' Any earlier open state of serial1 is dropped so the port can be switched to this
                ' device.
                If serial1.IsOpen Then serial1.Close()
                serial1.PortName = SerialDevices(port).ComPort
                serial1.Open()
            Catch ex As Exception
                MsgBox("Unable to open communications port.")
                ' An open failure jumps to the cleanup with res still 0, so no result message
                ' follows this one.
                GoTo 1
            End Try

            'Erase the memory
            frmTransfer.lblPercent.Text = "Erasing Memory"
            frmTransfer.MdiParent = Me.MdiParent
            frmTransfer.Show()
            ReDim Bcmd(64)
            ' "FWU" is tried up to five times.
            AAcmdbuf = {Asc("F"), Asc("W"), Asc("U")}
            For i = 0 To 4
                Try
                    serial1.Write(AAcmdbuf, 0, 3)
                Catch ex As Exception
                    GoTo FirmwareProgramError
                End Try

                ' GetSerialString treats any three reply bytes as "ACK", so only the arrival of a
                ' reply is checked here, not its content.
                If GetSerialString(3, Bcmd, 500) = "ACK" Then GoTo GemEraseOk
            Next
            i = 0
            GoTo GemEraseError
' The large-area erase below is also tried up to five times.
GemEraseOk:
            'Erase FLASH pages
            AAcmdbuf = {Asc("E"), Asc("R"), Asc("M"), 0, 0, 0}
            'Write Page Alignement address, for the first pages erased, erase a large area
            EraseAreaCmd = {Asc("E"), Asc("R"), Asc("M"), 2, &HA4, 0}
            For i = 0 To 4
                Try
                    serial1.Write(EraseAreaCmd, 0, 6)
                Catch ex As Exception
                    GoTo FirmwareProgramError
                End Try
                If GetSerialString(3, Bcmd, 500) = "ACK" Then GoTo GemEraseMemoryOk
            Next i
            i = 0
            GoTo GemEraseError
GemEraseMemoryOk:

            'Erase the pages
            frmTransfer.ProgressBar1.Maximum = EraseSectors
            ' Progress counts erased sectors; the maximum of 49 equals the last Sector value.
            For Sector = 0 To EraseSectors
                i = 0
Retry_Erase_Page:
                frmTransfer.ProgressBar1.Value = Sector
                Try
                    serial1.Write(AAcmdbuf, 0, 6)
                Catch ex As Exception
                    MsgBox(ex.Message)
                    GoTo FirmwareProgramError
                End Try
                If GetSerialString(3, Bcmd, 500) <> "ACK" Then
                    i = i + 1
                    ' The retry counter is reset for each sector, so each page gets its own five
                    ' tries.
                    If i < (RecMaxRetries) Then GoTo Retry_Erase_Page
                    GoTo GemEraseError
                End If
                ' The erase address is stepped by 4 in byte 4, with a carry into byte 3 after 252.
                ' For example, 00 F8 becomes 00 FC and then 01 00. The step happens after the
                ' reply is read.
                If AAcmdbuf(4) = 252 Then
                    AAcmdbuf(4) = 0
                    AAcmdbuf(3) = AAcmdbuf(3) + 1
                Else
                    AAcmdbuf(4) = AAcmdbuf(4) + 4
                End If
            Next Sector

            'Program Blocks
            frmTransfer.ProgressBar1.Value = 0
            ' x here is the count from LoadFirmwareFile, so the bar tracks rows written.
            frmTransfer.ProgressBar1.Maximum = x
            frmTransfer.lblPercent.Text = "Transferring Program"

            AAcmdbuf = {Asc("W"), Asc("R"), Asc("A"), 0, 0, 0}
            FWStartIndex = 0

            ' The upper bound is inclusive. For example, x = 10 runs BytesRead 0, 4 and 8, which
            ' writes rows 0 to 11.
            For BytesRead = StartAddress To x Step 4
                frmTransfer.ProgressBar1.Value = BytesRead
                ret = 0

' A retry resends the whole block from "WRA", including rows already acknowledged.
Retry_Block_Write:
                'Get Block write Command
                Try
                    serial1.Write(AAcmdbuf, 0, 6)
                Catch ex As Exception
                    GoTo FirmwareProgramError
                End Try
                ' ret is reset once per block and shared by every step in it, so a block gets five
                ' failures in total.
                If GetSerialString(3, Bcmd, 500) <> "ACK" Then
                    ret = ret + 1
                    If ret < (RecMaxRetries) Then GoTo Retry_Block_Write
                    GoTo GemEraseError
                End If
                For skip = 1 To 4
                    ReDim wbytes(51)
                    For w = 0 To 51
                        ' Row BytesRead + skip - 1 is sent, giving four consecutive rows per
                        ' block.
                        wbytes(w) = Data((BytesRead + (skip - 1)), w)
                    Next w
                    Try
                        serial1.Write(wbytes, 0, 52)
                    Catch ex As Exception
                        GoTo FirmwareProgramError
                    End Try
                    If GetSerialString(3, Bcmd, 500) <> "ACK" Then
                        ret = ret + 1
                        If ret < (RecMaxRetries) Then GoTo Retry_Block_Write 'go back up too block write if hasn't timed out.
                        GoTo GemEraseError 'timeout
                    End If
                Next skip
                ' "WRE" closes the block after its four rows.
                Bcmdbuf = {Asc("W"), Asc("R"), Asc("E")}
                Try
                    serial1.Write(Bcmdbuf, 0, 3)
                Catch ex As Exception
                    GoTo FirmwareProgramError
                End Try
                If GetSerialString(3, Bcmd, 500) <> "ACK" Then
                    ret = ret + 1
                    If ret < (RecMaxRetries) Then GoTo Retry_Block_Write
                    GoTo GemEraseError
                End If

                ' The 3-byte write address rises by 0x80 per block: byte 5 toggles between 0 and
                ' 0x80, and on its wrap byte 4 goes up with a carry into byte 3. For example, 00
                ' 00 00 becomes 00 00 80, then 00 01 00; 00 FF 80 becomes 01 00 00.
                If AAcmdbuf(5) = 0 Then AAcmdbuf(5) = &H80 Else AAcmdbuf(5) = 0 : If AAcmdbuf(4) < &HFF Then AAcmdbuf(4) = AAcmdbuf(4) + 1 Else AAcmdbuf(4) = 0 : AAcmdbuf(3) = AAcmdbuf(3) + 1

            Next BytesRead

            'Send Vector Address
            ReDim VidInfo(8)
            ' "PJP" carries the six info bytes saved from row 0 and is sent only after every block
            ' is written.
            VidInfo(0) = Asc("P") : VidInfo(1) = Asc("J") : VidInfo(2) = Asc("P")
            VidInfo(3) = 0 : VidInfo(4) = 0 : VidInfo(5) = 0 : VidInfo(6) = 0 : VidInfo(7) = 0 : VidInfo(8) = 0

            For ExpectedData = 0 To 5
                VidInfo(3 + ExpectedData) = GetFWInfo(ExpectedData)
            Next
            ' ret is not reset before the restart command, so "PJP" and "RST" share the same five
            ' attempts.
            ret = 0
RetryInfoCommand:
            Try
                serial1.Write(VidInfo, 0, 9)
            Catch ex As Exception
                GoTo FirmwareProgramError
            End Try
            If GetSerialString(3, Bcmd, 500) <> "ACK" Then
                ret = ret + 1
                If ret < (RecMaxRetries) Then GoTo RetryInfoCommand
                GoTo GemEraseError
            End If
            Bcmdbuf = {Asc("R"), Asc("S"), Asc("T")}
Retry_Reset_Command:
            Try
                serial1.Write(Bcmdbuf, 0, 3)
            Catch ex As Exception
                GoTo FirmwareProgramError
            End Try 'RST
            If GetSerialString(3, Bcmd, 500) <> "ACK" Then
                ret = ret + 1
                If ret < (RecMaxRetries) Then GoTo Retry_Reset_Command
                GoTo GemEraseError
            End If

            Try
                serial1.Close()
            Catch ex As Exception
            End Try
            ' Result codes: 1 success, 2 a write threw, 3 a command was not answered, 4 the file
            ' did not load.
            res = 1 '.True
            GoTo FirmwareComplete
' Reached when a serial write throws; it then falls through to FirmwareComplete and the cleanup.
FirmwareProgramError:
            res = 2

FirmwareComplete:
            GoTo 1
' Reached after the last retry fails; it falls through to the cleanup at label 1.
GemEraseError:
            res = 3
        Else
            res = 4 'File error
        End If


1:
        'Do cleanup before next screen
        frmTransfer.Close()
        ' The cleanup runs on every outcome and closes the port if it is still open.
        If IsNothing(serial1) Then
        Else
            If serial1.IsOpen Then
                Try
                    serial1.Close()
                Catch ex As Exception

                End Try
            End If
        End If
        'ENABLE THE USER DIALOGS AGAIN
        Timer1.Enabled = 1 '.True
        ' The refresh button was disabled by ProgrammerDisable in SendFWData; the other device
        ' buttons return when a device is next selected.
        frmMain.ComPortDetect.Enabled = 1 '.True
        btnRefresh.Enabled = 1 '.True
        'Display results
        If res = 1 Then
            MsgBox("Firmware Transfer Complete.")
        ElseIf res = 2 Then
            MsgBox("Communications Error.")
        ElseIf res = 3 Then
            MsgBox("Communication timed out.")
        ElseIf res = 4 Then
            MsgBox("Error in binary file, operation aborted.")
        End If

    End Sub

    ''' <summary>
    ''' Shows bytes as two-digit hex values separated by spaces, e.g. {1, 171} gives "01 AB ".
    ''' </summary>
    Public Sub ShowData(ByRef da As Byte())
        Dim i As Integer
        Dim s As String = ""
        For i = 0 To da.Length - 1
            s = s & Hex(da(i)).PadLeft(2, "0") & " "
        Next
        MsgBox(s)
    End Sub

    ''' <summary>
    ''' Waits up to TimeoutMS for a reply on serial1, not on a passed port. It returns "ACK" as soon
    ''' as enough bytes have arrived, whatever they contain, or "TIMEOUT"; buffer must hold the
    ''' bytes read.
    ''' </summary>
    Public Function GetSerialString(ExpCnt As Integer, ByRef buffer As Byte(), TimeoutMS As Integer)
        Dim stopwatch As New Stopwatch()
        stopwatch.Start()
        While stopwatch.ElapsedMilliseconds < TimeoutMS
            Application.DoEvents()
            ' With a positive ExpCnt exactly that many bytes are read and any extra stay queued
            ' for the next call; otherwise everything pending is read.
            If ExpCnt > 0 Then
                If serial1.BytesToRead >= ExpCnt Then
                    serial1.Read(buffer, 0, ExpCnt)
                    Return "ACK"
                End If
            Else
                If serial1.BytesToRead > 0 Then
                    serial1.Read(buffer, 0, serial1.BytesToRead)
                    Return "ACK"
                End If
            End If
        End While
        Return "TIMEOUT"
    End Function

End Class
