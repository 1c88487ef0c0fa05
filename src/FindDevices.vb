''' <summary>
''' Queries every serial port the system reports and records what answers on each in the shared
''' PortList array, which SearchDevices rebuilds on every call. Ports are probed one at a time
''' through a single SerialPort object, which asks for an identification (DSD?), then firmware
''' (FW?), then name (DN?). A wrong or missing reply stops the sequence for that port. Read PortList
''' only after SearchDevices returns, because the array is replaced at the start.
''' </summary>
Module FindDevices
    Structure structPortList
        Public ComPort As String
        Public ComPortError As Boolean
        Public IPAddress As String
        Public DeviceCode As Integer
        Public DeviceText As String
        Public DeviceName As String
        Public DeviceFirmware As String
    End Structure

    ''' <summary>
    ''' Holds one entry per port name, in GetPortNames order, and is Nothing when no port list was
    ''' obtained.
    ''' </summary>
    Public PortList() As structPortList
    Public Sub SearchDevices()
        Dim port As System.IO.Ports.SerialPort
        Dim PortNum() As String

        PortList = Nothing
        port = New System.IO.Ports.SerialPort
        PortNum = System.IO.Ports.SerialPort.GetPortNames()
        If IsNothing(PortNum) Then
            Exit Sub
        End If

        ' With zero ports the upper bound is -1, which gives an empty array.
        ReDim PortList(PortNum.Count - 1)
        For i = 0 To PortNum.Count - 1
            PortList(i).ComPort = PortNum(i)
            PortList(i).ComPortError = False
            port.PortName = PortNum(i)
            Dim DeviceData As String
            Dim tries As Integer

            If port.IsOpen = False Then
                Try
                    port.Open()

                    DeviceData = ""
                    ' Discards bytes already buffered, so the reply read below comes only from
                    ' this query.
                    DeviceData = port.ReadExisting
                    DeviceData = ""
                    port.Write("DSD?")
                    ' Cleared first, so a port that times out or answers wrongly keeps code 0 and
                    ' empty strings.
                    PortList(i).DeviceCode = 0
                    PortList(i).DeviceText = ""
                    PortList(i).DeviceFirmware = ""
                    PortList(i).DeviceName = ""
                    tries = 1
                    ' Polls up to 10 times with 50 ms sleeps, about half a second, and the first
                    ' read that finds data decides the outcome: "DSD=ABC" stores "ABC".
                    Do
                        If port.BytesToRead = 0 Then
                            System.Threading.Thread.Sleep(50)
                        Else
                            DeviceData = port.ReadExisting
                            If Mid(DeviceData, 1, 4) = "DSD=" Then
                                PortList(i).DeviceText = Mid(DeviceData, 5)
                                PortList(i).DeviceCode = GetProductID(PortList(i).DeviceText)
                            Else
                                Exit Try
                            End If
                            Exit Do
                        End If
                        tries += 1
                    Loop Until tries > 10
                    ' Only a timeout leaves tries above 10, so the later queries are skipped.
                    If tries > 10 Then Exit Try

                    port.Write("FW?")
                    tries = 1
                    Do
                        If port.BytesToRead = 0 Then
                            System.Threading.Thread.Sleep(50)
                        Else
                            DeviceData = port.ReadExisting
                            If Mid(DeviceData, 1, 3) = "FW=" Then
                                PortList(i).DeviceFirmware = Mid(DeviceData, 4)
                            Else
                                Exit Try
                            End If
                            Exit Do
                        End If
                        tries += 1
                    Loop Until tries > 10
                    If tries > 10 Then Exit Try

                    port.Write("DN?")
                    tries = 1
                    Do
                        If port.BytesToRead = 0 Then
                            System.Threading.Thread.Sleep(50)
                        Else
                            DeviceData = port.ReadExisting
                            If Mid(DeviceData, 1, 3) = "DN=" Then
                                PortList(i).DeviceName = Mid(DeviceData, 4)
                            Else
                                ' A wrong name reply only ends polling, and the earlier results
                                ' are kept.
                                Exit Do
                            End If
                            Exit Do
                        End If
                        tries += 1
                    Loop Until tries > 10
                Catch ex As Exception
                    ' Exceptions such as a failed open flag the port, and fields filled before the
                    ' failure keep their values.
                    PortList(i).ComPortError = True
                End Try
            End If
            Try
                ' Closing lets the shared SerialPort take the next PortName, which cannot change
                ' while the port is open; close errors are ignored.
                port.Close()
            Catch ex As Exception

            End Try
        Next
    End Sub
End Module
