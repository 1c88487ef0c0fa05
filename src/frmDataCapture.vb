' Captures data sent to and from ports in three modes: a plain serial port, a port on a listed USB
' controller, or a TCP connection. RefreshList fills the tree from SerialDevices. Node names carry
' the target: "SP-<port>" for a serial port and "DP-<port>-<n>" for controller port n. btnTx_Click
' reads the selected node name, opens the serial port, converts the hex text box to bytes and
' sends them, then shows any reply in lstRx. In Ethernet mode, a connect button opens a TcpClient,
' sends go straight to its stream, and a timer polls the stream for replies.
Imports System.IO.Ports
Imports System.Net.Sockets


Public Class frmDataCapture
    ''' <summary>
    ''' The TCP client and its stream are shared by OpenConnection, CloseConnection, SendIPData, the
    ''' tmrIPReturn poll and FormClosing, and they are Nothing until the first successful connect.
    ''' </summary>
    Dim MySktTCP As TcpClient
    Dim MySktUDP As UdpClient
    Dim MyStream As NetworkStream

    ''' <summary>
    ''' Rebuilding the tree drops the selected node, so Tx is turned off in the serial and IR modes
    ''' until a port is selected again.
    ''' </summary>
    Private Sub btnRefresh_Click(sender As System.Object, e As System.EventArgs) Handles btnRefresh.Click
        If rbnEthernet.Checked = False Then btnTx.Enabled = False
        RefreshList()
    End Sub

    ''' <summary>
    ''' Rebuilds the device tree from SerialDevices. btnTx_Click and tvwDevices_AfterSelect depend
    ''' on its node names and on root order: index 0 is "Serial Ports" and index 1 is "USB".
    ''' </summary>
    Public Sub RefreshList()
        Dim devicedevicenode As TreeNode
        Dim parentnode As TreeNode
        Dim attr As ControllerAttributes

        Me.Cursor = Cursors.WaitCursor
        btnRefresh.Enabled = False
        tvwDevices.Nodes.Clear()

        ' When SerialDevices is Nothing, the tree holds only a "NOPORTS" placeholder, whose name
        ' matches neither the "SP" nor the "DP" prefix.
        If IsNothing(SerialDevices) Then
            devicedevicenode = New TreeNode
            With devicedevicenode
                .Text = "No ports found."
                .Name = "NOPORTS"
            End With
            tvwDevices.Nodes.Add(devicedevicenode)
        Else
            parentnode = New TreeNode
            With parentnode
                .Text = "Serial Ports"
                .Name = "SERIALPORTS"
            End With
            tvwDevices.Nodes.Add(parentnode)

            For i As Integer = 0 To SerialDevices.Count - 1
                With SerialDevices(i)
                    ' A ProductCode of -1 marks a plain port, listed by its COM name under the
                    ' first root, for example "SP-COM3".
                    If .ProductCode = -1 Then
                        parentnode = New TreeNode
                        parentnode.Text = SerialDevices(i).ComPort
                        parentnode.Name = "SP-" & SerialDevices(i).ComPort
                        tvwDevices.Nodes(0).Nodes.Add(parentnode)
                    End If
                End With
            Next

            parentnode = New TreeNode
            parentnode.Text = "USB"
            parentnode.Name = "USB"
            tvwDevices.Nodes.Add(parentnode)

            For i As Integer = 0 To SerialDevices.Count - 1
                With SerialDevices(i)
                    ' Only product codes 1 to 99 that have a COM port become controller nodes
                    ' under the USB root; any other entry is left out of the tree.
                    If .ProductCode > 0 And SerialDevices(i).ProductCode < 100 And SerialDevices(i).ComPort <> "" Then
                        devicedevicenode = New TreeNode
                        devicedevicenode.Text = SerialDevices(i).ProductName
                        devicedevicenode.Name = "D-" & SerialDevices(i).ComPort
                        tvwDevices.Nodes(1).Nodes.Add(devicedevicenode)

                        Dim dpindex As Integer
                        ' The index of the device node just added is kept so that its port
                        ' children can be attached under it through Nodes(1).
                        dpindex = devicedevicenode.Index

                        attr = GetControllerAttributes(SerialDevices(i).ProductCode)
                        ' Adds one child per controller port, numbered from 1, for example
                        ' "DP-COM5-1" and "DP-COM5-2" when PortCount is 2.
                        For j As Integer = 1 To attr.PortCount
                            devicedevicenode = New TreeNode
                            devicedevicenode.Text = "Port " & j
                            devicedevicenode.Name = "DP-" & SerialDevices(i).ComPort & "-" & j
                            tvwDevices.Nodes(1).Nodes(dpindex).Nodes.Add(devicedevicenode)
                        Next
                    End If
                End With
            Next
        End If

        Me.Cursor = Cursors.Arrow

        tvwDevices.ExpandAll()
        btnRefresh.Enabled = True
    End Sub

    Private Sub rbnIR_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbnIR.CheckedChanged
        ' IR mode turns off the serial, Ethernet and receive groups and the interval field;
        ' unchecking IR turns back on only the interval controls.
        If rbnIR.Checked = True Then
            grpSerial.Enabled = False
            grpEthernet.Enabled = False
            grpRx.Enabled = False
            cboTxInterval.Enabled = False
            lblTxInterval.Enabled = False
        Else
            cboTxInterval.Enabled = True
            lblTxInterval.Enabled = True
        End If
    End Sub

    Private Sub rbnSerial_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbnSerial.CheckedChanged
        ' Serial mode shows the serial settings group in place of the Ethernet group and turns
        ' receiving back on.
        If rbnSerial.Checked Then
            grpSerial.Visible = True
            grpEthernet.Visible = False
            grpSerial.Enabled = True
            grpRx.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Sends the hex text once to the target picked in the tree. A plain port gets the raw bytes
    ''' with the chosen line settings. A controller port gets the data in 40-byte frames, each of
    ''' which must be answered with "ACK", then a header telling it how to replay the data.
    ''' </summary>
    Private Sub btnTx_Click(sender As System.Object, e As System.EventArgs) Handles btnTx.Click

        Dim val() As Byte
        Dim DevPort As String
        Dim port As Integer
        Dim SelectedPort As String
        Dim length As Integer
        Dim SelectedName As String
        Dim sp As SerialPort
        Dim tcpstr As String

        If txtTx.Text = "" Then Exit Sub

        ' Spaces are removed so that "0A 1B" and "0A1B" give the same bytes.
        tcpstr = Replace(txtTx.Text, " ", "")

        ' Ethernet mode skips the tree entirely and writes to the open TCP stream.
        If rbnEthernet.Checked Then
            SendIPData(tcpstr, CInt(cboTxCount.Text), CInt(cboTxInterval.Text))
            Exit Sub
        End If

        DevPort = ""
        SelectedName = ""

        If IsNothing(tvwDevices.SelectedNode) Then
            MsgBox("Select port first.")
            Exit Sub
        End If

        If IsNothing(tvwDevices.SelectedNode.Name) Then
            MsgBox("Select port first.")
            Exit Sub
        End If

        ' The first two characters of the node name pick the path: "SP", "DP", or anything else,
        ' which is rejected.
        SelectedName = Mid$(tvwDevices.SelectedNode.Name, 1, 2)

        If SelectedName = "SP" Then
            ' Everything from the fourth character is the port name, so "SP-COM3" opens "COM3".
            SelectedPort = Mid$(tvwDevices.SelectedNode.Name, 4)
            sp = OpenSerialPort(SelectedPort)
            If IsNothing(sp) Then
                MsgBox("Unable to open serial port.")
                Exit Sub
            End If
            With sp
                .BaudRate = CInt(cboBaud.Text)
                .DataBits = CInt(cboData.Text)
                .StopBits = CInt(cboStop.Text)
                If cboParity.Text = "None" Then .Parity = Parity.None
                If cboParity.Text = "Odd" Then .Parity = Parity.Odd
                If cboParity.Text = "Even" Then .Parity = Parity.Even
            End With

        ElseIf SelectedName = "DP" Then
            Dim tempstr As String

            ' For "DP-COM5-2", tempstr becomes "COM5-2", the text after the dash gives port 2, and
            ' the text before it gives "COM5".
            tempstr = Mid$(tvwDevices.SelectedNode.Name, 4)
            port = CInt(Mid$(tempstr, InStr(tempstr, "-") + 1))
            tempstr = Mid$(tempstr, 1, InStr(tempstr, "-") - 1)

            sp = OpenSerialPort(tempstr)
            If IsNothing(sp) Then
                MsgBox("Unable to open device port.")
                Exit Sub
            End If
            ' DevPort is built here from the mode and the combo boxes; the data length is appended
            ' further down.
            CreateDevicePortHeader(DevPort, port)
        Else
            MsgBox("Not a valid port.")
            Exit Sub
        End If


        ' Integer division drops a trailing odd digit, so 5 chars → 2 bytes and 7 chars →
        ' 3 bytes.
        length = tcpstr.Length \ 2
        ' For example, a serial-mode header "#SC:SP2:P9600,n,8,1:R3:I20:" with 5 data bytes
        ' becomes "...:I20:L5:".
        DevPort = DevPort & "L" & length & ":"
        ReDim val(length - 1)

        Try
            Hex2Byte(tcpstr, val, 0, length)
        Catch ex As Exception
            MsgBox("Error in data string.")
            CloseSerialPort(sp)
            Exit Sub
        End Try

        If sp.IsOpen = False Then
            MsgBox("No port open.")
            Exit Sub
        End If

        Try

            btnTx.Enabled = False
            Dim buff As String

            buff = ""

            If SelectedName = "DP" Then
                ' The 1024-byte limit matches the 32 frames that the two offset bytes step through
                ' before data(4) reaches 4.
                If val.Length > 1024 Then
                    MsgBox("Data too long.")
                    btnTx.Enabled = True
                    CloseSerialPort(sp)
                    Exit Sub
                End If
                ' Frame layout: "#LD:", a two-byte offset with the high byte first, the value 32,
                ' then 32 data bytes, for 40 bytes in all.
                Dim data(39) As Byte

                data(0) = Asc("#")
                data(1) = Asc("L")
                data(2) = Asc("D")
                data(3) = Asc(":")
                data(4) = 0
                data(5) = 0
                data(6) = 0
                data(7) = 32

                ' The offset is data(4)*256+data(5) and grows by 32 per frame. With 70 bytes,
                ' frames go at offsets 0, 32 and 64, and the last one holds 6 data bytes followed
                ' by 26 zeros.
                While (data(4) * 256 + data(5)) < val.Length
                    For i As Integer = 0 To 31
                        If (data(4) * 256 + data(5) + i) >= val.Length Then
                            data(8 + i) = 0
                        Else
                            data(8 + i) = val(data(4) * 256 + data(5) + i)
                        End If
                    Next
                    SendSerial(sp, data, 0, 40)
                    ReceiveSerial(sp, buff, 1000)
                    If Mid$(buff, 1, 3) = "ACK" Then
                    Else
                        MsgBox("Error communicating with device.")
                        btnTx.Enabled = True
                        CloseSerialPort(sp)
                        Exit Sub
                    End If
                    ' Steps the low byte by 32 and carries into the high byte after 224, so offset
                    ' 224 is followed by data(4)=1, data(5)=0, which is 256.
                    If data(5) < 224 Then
                        data(5) += 32
                    Else
                        data(5) = 0
                        data(4) += 1
                    End If
                End While
                ' The header goes only after every frame has been acknowledged, so the device
                ' already holds all the data when it is told how to replay it.
                SendSerial(sp, DevPort)
            ElseIf SelectedName = "SP" Then
                SendSerial(sp, val, 0, val.Length)
            End If

            ' In serial and Ethernet modes, one receive with a 1000 ms wait is tried, and its
            ' bytes are added to the top of lstRx; IR mode has nothing to receive.
            If Not rbnIR.Checked Then
                Dim data(0) As Byte
                Dim HexStr As String
                Dim convertedstr As String

                If ReceiveSerial(sp, data, -1, 1000) = False Then GoTo skiprx
                HexStr = ByteArray2HexString(data, 0, data.Length)
                convertedstr = ""

                ' Splits the hex string into pairs, so "0A1B" becomes "0A 1B " and the trailing
                ' space is then cut off.
                For i As Integer = 1 To HexStr.Length Step 2
                    convertedstr = convertedstr & Mid$(HexStr, i, 2) & " "
                Next
                convertedstr = Mid$(convertedstr, 1, convertedstr.Length - 1)
                lstRx.Items.Insert(0, convertedstr)
Skiprx:
            Else
                ' IR mode waits 100 ms for each repeat in the count before the port is closed.
                Threading.Thread.Sleep(100 * CDbl(cboTxCount.Text))
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            MsgBox("Error sending data.")
        End Try

        btnTx.Enabled = True
        CloseSerialPort(sp)
    End Sub

    ''' <summary>
    ''' Builds the controller header in DPStr from the mode, the port number and the settings. For
    ''' example, serial, port 2, 9600, None, 8, 1, count 3 and interval 200 give
    ''' "#SC:SP2:P9600,n,8,1:R3:I20:", while IR gives "#SC:IP2:R3:".
    ''' </summary>
    Sub CreateDevicePortHeader(ByRef DPStr As String, ByVal dp As String)
        ' Out-of-range values are written back into the boxes: a count outside 1 to 20 becomes 1,
        ' and an interval outside 100 to 500 becomes 200.
        If CDbl(cboTxCount.Text) < 1 Or CDbl(cboTxCount.Text) > 20 Then cboTxCount.Text = 1
        If CDbl(cboTxInterval.Text) < 100 Or CDbl(cboTxInterval.Text) > 500 Then cboTxInterval.Text = 200

        If rbnIR.Checked Then DPStr = "#SC:IP"
        If rbnSerial.Checked Then DPStr = "#SC:SP"
        If rbnEthernet.Checked Then DPStr = "#SC:EP"
        DPStr = DPStr & dp & ":"

        If rbnSerial.Checked Then
            DPStr = DPStr & "P" & cboBaud.Text & ","
            If cboParity.Text = "None" Then DPStr = DPStr & "n,"
            If cboParity.Text = "Odd" Then DPStr = DPStr & "o,"
            If cboParity.Text = "Even" Then DPStr = DPStr & "e,"
            DPStr = DPStr & cboData.Text & "," & cboStop.Text
            ' The interval is sent divided by 10, so 200 is sent as I20.
            DPStr = DPStr & ":R" & cboTxCount.Text & ":I" & CDbl(cboTxInterval.Text) / 10 & ":"
        ElseIf rbnIR.Checked Then
            DPStr = DPStr & "R" & cboTxCount.Text & ":"
        End If
    End Sub

    Private Sub btnClear_Click(sender As System.Object, e As System.EventArgs) Handles btnClear.Click
        lstRx.Items.Clear()
        btnCaptureCopy.Enabled = False
    End Sub

    Private Sub tvwDevices_AfterSelect(sender As System.Object, e As System.Windows.Forms.TreeViewEventArgs) Handles tvwDevices.AfterSelect
        Dim selectedname As String

        ' In Ethernet mode Tx depends only on the connection state, which OpenConnection and
        ' CloseConnection set.
        If rbnEthernet.Checked Then Exit Sub

        If IsNothing(tvwDevices.SelectedNode) Then
            btnTx.Enabled = False
            Exit Sub
        End If

        selectedname = Mid$(tvwDevices.SelectedNode.Name, 1, 2)

        ' A plain port can be sent to only in serial mode, while a controller port is allowed in
        ' every mode that reaches this point, because Ethernet mode has already returned.
        If selectedname = "SP" Then
            If rbnSerial.Checked Then
                btnTx.Enabled = True
            Else
                btnTx.Enabled = False
            End If
        ElseIf selectedname = "DP" Then
            If rbnEthernet.Checked Then
                btnTx.Enabled = False
            Else
                btnTx.Enabled = True
            End If
        ElseIf selectedname = "EP" Then
        End If
    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub frmDataCapture_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The stream and the client are closed only if a connection exists, and any error while
        ' closing is ignored so that the form still closes and saves its position.
        If IsNothing(MySktTCP) = False Then
            If MySktTCP.Connected = True Then
                Try
                    MyStream.Close()
                    MySktTCP.Close()
                Catch ex As Exception
                End Try
            End If
        End If
        My.Settings.DataCapTop = Me.Top
        My.Settings.DataCapLeft = Me.Left

    End Sub

    Private Sub frmDataCapture_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        ' DoEvents lets the form paint before the wait cursor and the tree rebuild take over.
        Application.DoEvents()
        RefreshList()
    End Sub

    Private Sub lstRx_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lstRx.SelectedIndexChanged
        If lstRx.Items.Count = 0 Then
            btnCaptureCopy.Enabled = False
        Else
            btnCaptureCopy.Enabled = True
        End If
    End Sub

    Private Sub btnCaptureCopy_Click(sender As System.Object, e As System.EventArgs) Handles btnCaptureCopy.Click
        If lstRx.Items.Count = 0 Then Exit Sub
        ' With no row selected, the copy takes the first row, which is the newest serial reply
        ' because those are inserted at the top.
        If lstRx.SelectedIndex = -1 Then lstRx.SelectedIndex = 0
        CopyToClipboard()
    End Sub

    Sub CopyToClipboard()
        Clipboard.SetText(lstRx.SelectedItem)
    End Sub

    Private Sub rbnEthernet_CheckedChanged(sender As Object, e As System.EventArgs) Handles rbnEthernet.CheckedChanged
        If rbnEthernet.Checked Then
            grpEthernet.Visible = True
            grpEthernet.Enabled = True
            grpSerial.Visible = False
        End If
    End Sub

    Sub CloseConnection()
        ' Errors are swallowed so that the button and the Tx state are reset even when the stream
        ' or the client is Nothing or already closed.
        Try
            MyStream.Close()
            MySktTCP.Close()
        Catch ex As Exception
        End Try
        btnTx.Enabled = False
        btnConnection.Text = "Connect"
    End Sub

    ''' <summary>
    ''' Connects to the host and port in the text boxes and keeps the stream for sending and
    ''' polling. It returns False after showing a message if the port is not a number or the connect
    ''' fails.
    ''' </summary>
    Function OpenConnection() As Boolean
        Try
            Cursor = Cursors.WaitCursor
            MySktTCP = New TcpClient(txtIPAddress.Text, CInt(txtIPPort.Text))
            MyStream = MySktTCP.GetStream()
        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBox("Unable to establish connection.")
            Return False
        End Try
        Cursor = Cursors.Default
        btnConnection.Text = "Close"
        btnTx.Enabled = True
        Return True
    End Function

    Private Sub btnConnection_Click(sender As System.Object, e As System.EventArgs) Handles btnConnection.Click

        ' The button caption holds the connection state: "Close" means connected and "Connect"
        ' means not. The receive timer runs only while connected.
        If btnConnection.Text = "Close" Then
            tmrIPReturn.Enabled = False
            CloseConnection()
            btnConnection.Text = "Connect"
        ElseIf btnConnection.Text = "Connect" Then
            If OpenConnection() = True Then
                tmrIPReturn.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Converts the hex string once and writes it count times. The interval pause is taken only
    ''' when more than one write is asked for, and it also follows the last write.
    ''' </summary>
    Sub SendIPData(ByVal data As String, ByVal count As Integer, ByVal interval As Integer)
        Dim tempval() As Byte

        If IsNothing(MySktTCP) OrElse MySktTCP.Connected = False Then
            btnTx.Enabled = False
            Exit Sub
        End If

        ' The byte count is half the number of hex characters, rounded down, the same rule
        ' btnTx_Click uses.
        ReDim tempval(data.Length \ 2 - 1)
        Try
            Hex2Byte(data, tempval, 0, tempval.Length)
        Catch ex As Exception
            MsgBox("Error in data string.")
            Exit Sub
        End Try
        Try
            For result As Integer = 1 To count
                MyStream.Write(tempval, 0, tempval.Length)
                If count <> 1 Then Threading.Thread.Sleep(interval)
            Next result
        Catch ex As Exception
            MsgBox("Unable to send data.")
        End Try
    End Sub

    Private Sub tmrIPReturn_Tick(sender As System.Object, e As System.EventArgs) Handles tmrIPReturn.Tick

        ' When the peer has dropped, the close branch of the connect button runs to stop the timer
        ' and reset the controls.
        If MySktTCP.Connected = False Then
            If btnConnection.Text = "Close" Then btnConnection_Click(Nothing, Nothing)
            Exit Sub
        End If
        If MyStream.DataAvailable = False Then Exit Sub
        Try
            ' The buffer has 257 elements, so a single tick shows at most that many bytes, and the
            ' rest is picked up on later ticks.
            Dim val(256) As Byte
            Dim bytesRead As Integer
            Dim HexStr As String

            bytesRead = MyStream.Read(val, 0, val.Length)
            HexStr = ByteArray2HexString(val, 0, bytesRead)
            ' TCP replies are added at the end of lstRx, unlike serial replies, which are inserted
            ' at the top.
            lstRx.Items.Add(FormwatHex(HexStr))
        Catch ex As Exception
        End Try
    End Sub

End Class
