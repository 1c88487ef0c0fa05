' Provides a serial-port control panel for an audio device's volume, balance and mute. Connecting
' tries each serial port at 57600 baud, sends an identify query and keeps the first port whose
' reply matches the expected string. After that, user actions only queue commands through
' SendCommand. The tmrQuery tick parses carriage-return-terminated replies into the volume,
' balance and mute state, and it writes at most one queued command per tick. bMouseDown is shared
' by the scroll handlers and the tick, so device replies don't move a scrollbar the user is
' dragging.
Option Strict Off
Option Explicit On

Imports System.Threading
Imports System.IO.Ports

Public Class frmAudio
    ''' <summary>
    ''' The caller sets Model before the form loads, and Load copies it into the title bar.
    ''' </summary>
    Public Model As String

    ''' <summary>
    ''' Last volume reported by the device. It is used to redraw the bargraph while mute flashes and
    ''' after unmuting.
    ''' </summary>
    Dim volume As Integer
    ''' <summary>
    ''' Holds the reported balance plus 36, which is the matching HScrollBar1 position.
    ''' </summary>
    Dim balance As Integer

    ''' <summary>
    ''' Toggled on each tmrMute tick to blink the bargraph while muted.
    ''' </summary>
    Dim MuteFlashState As Boolean
    Dim Mute As Boolean = False

    Private AudioPort As String

    ''' <summary>
    ''' Collects serial input until it ends with a carriage return.
    ''' </summary>
    Dim InBuf As String = ""

    ''' <summary>
    ''' Queue of outgoing commands, which tmrQuery_Tick drains one per tick.
    ''' </summary>
    Dim OutBuf As List(Of String)

    ''' <summary>
    ''' True while a scrollbar is being dragged, so replies from the device don't reposition it.
    ''' </summary>
    Dim bMouseDown As Boolean = False

    ''' <summary>
    ''' Reopens the port only after btnConnect has found a device; any error on opening is ignored.
    ''' </summary>
    Private Sub frmAudio_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        If AudioPort = "" Then Exit Sub
        Try
            sp1.Open()
            tmrQuery.Enabled = True
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmAudio_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = Model

        OutBuf = New List(Of String)

        volume = 0
        balance = 0

        ' -1 draws every bar in its light colour.
        SetBargraph(-1)

    End Sub

    ''' <summary>
    ''' Lights one bar per step of 10: bar1 for any value other than -1, bar2 above 10, up to bar10
    ''' above 90, so 45 lights bar1 to bar5. The label always shows the stored volume, not the
    ''' argument.
    ''' </summary>
    Public Sub SetBargraph(value As Integer)
        lblVolume.Text = CStr(volume)

        If value <> -1 Then
            bar1.FillColor = Color.Green
        Else
            bar1.FillColor = Color.LightGreen
        End If

        If value > 10 Then
            bar2.FillColor = Color.Green
        Else
            bar2.FillColor = Color.LightGreen
        End If

        If value > 20 Then
            bar3.FillColor = Color.Green
        Else
            bar3.FillColor = Color.LightGreen
        End If

        If value > 30 Then
            bar4.FillColor = Color.Green
        Else
            bar4.FillColor = Color.LightGreen
        End If

        If value > 40 Then
            bar5.FillColor = Color.Green
        Else
            bar5.FillColor = Color.LightGreen
        End If

        If value > 50 Then
            bar6.FillColor = Color.Green
        Else
            bar6.FillColor = Color.LightGreen
        End If

        If value > 60 Then
            bar7.FillColor = Color.Green
        Else
            bar7.FillColor = Color.LightGreen
        End If

        If value > 70 Then
            bar8.FillColor = Color.Green
        Else
            bar8.FillColor = Color.LightGreen
        End If

        If value > 80 Then
            bar9.FillColor = Color.Red
        Else
            bar9.FillColor = Color.LightSalmon
        End If

        If value > 90 Then
            bar10.FillColor = Color.Red
        Else
            bar10.FillColor = Color.LightSalmon
        End If

    End Sub

    ''' <summary>
    ''' Only called from device replies, so the button and slider follow the state the device
    ''' confirms.
    ''' </summary>
    Public Sub SetMute(value As Boolean)
        Mute = value
        If Mute Then
            btnMute.Text = "Mute Off"
            btnMute.ForeColor = Color.Red
            VScrollBar1.Enabled = False
        Else
            btnMute.Text = "Mute On"
            btnMute.ForeColor = Color.Black
            VScrollBar1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The slider is inverted so that the top means full volume. For example, Value 25 queues
    ''' "VOL=075" plus a carriage return. A command is queued on every scroll event, including the
    ''' final one.
    ''' </summary>
    Private Sub VScrollBar1_Scroll(sender As Object, e As ScrollEventArgs) Handles VScrollBar1.Scroll
        If e.Type = ScrollEventType.EndScroll Then
            bMouseDown = False
        Else
            bMouseDown = True
        End If
        SendCommand("VOL=" & ((100 - VScrollBar1.Value).ToString).PadLeft(3, "0") & vbCr)
    End Sub

    ''' <summary>
    ''' While muted, alternates between the real level and all-light bars.
    ''' </summary>
    Private Sub tmrMute_Tick(sender As Object, e As EventArgs) Handles tmrMute.Tick
        MuteFlashState = Not MuteFlashState
        If Mute Then
            If MuteFlashState Then
                SetBargraph(volume)
            Else
                SetBargraph(-1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mute is not changed here; it changes when the MUTE reply is parsed in tmrQuery_Tick.
    ''' </summary>
    Private Sub btnMute_Click(sender As Object, e As EventArgs) Handles btnMute.Click
        If Mute Then
            SendCommand("MUTE=OFF" & vbCr)
        Else
            SendCommand("MUTE=ON" & vbCr)
        End If
    End Sub

    ''' <summary>
    ''' Position 36 is centre and each step is half a dB, so 40 shows "2dB".
    ''' </summary>
    Private Sub HScrollBar1_ValueChanged(sender As Object, e As EventArgs) Handles HScrollBar1.ValueChanged
        Dim value = HScrollBar1.Value
        value -= 36
        lblBalance.Text = CStr(value / 2) & "dB"
    End Sub

    ''' <summary>
    ''' Clearing AudioPort stops the focus handlers from reopening the port.
    ''' </summary>
    Private Sub btnConnect_Click(sender As Object, e As EventArgs) Handles btnConnect.Click
        If btnConnect.Text = "Disconnect" Then
            Try
                sp1.Close()
            Catch ex As Exception

            End Try
            btnConnect.Text = "Connect"
            grpMute.Enabled = False
            grpBalance.Enabled = False
            grpVolume.Enabled = False
            AudioPort = ""
            tmrQuery.Enabled = False
            Exit Sub
        End If
        ' A port is probed only while sp1 is closed.
        For Each availableport As String In SerialPort.GetPortNames()
            Dim response As String = ""

            Try
                If Not sp1.IsOpen Then

                    sp1.PortName = availableport
                    sp1.BaudRate = 57600
                    sp1.Open()

                    ' Sent without a carriage return and written directly, not queued.
                    Dim command As String = "DSD?"

                    'Attempt open device
                    sp1.Write(command)

                    ' Polls five times at 100 ms. A single ReadExisting result must equal the
                    ' identity string exactly.
                    For loop1 = 1 To 5 ' try for 500ms
                        Thread.Sleep(100)

                        If sp1.BytesToRead > 0 Then
                            response = sp1.ReadExisting()

                            If response = "DSD=1A-25W" Then
                                AudioPort = availableport
                                btnConnect.Text = "Disconnect"
                                lblStatus1.Text = "Connected via"
                                lblStatus2.Text = AudioPort

                                grpBalance.Enabled = True
                                grpMute.Enabled = True
                                grpVolume.Enabled = True
                                tmrQuery.Enabled = True

                                ' The initial queries are queued, so they go out one per tick, and
                                ' their replies set the controls.
                                SendCommand("VOL?" & vbCr)
                                SendCommand("BAL?" & vbCr)
                                SendCommand("MUTE?" & vbCr)
                                Exit Sub
                                'Okay! We got devices
                            End If
                        End If
                    Next

                    ' No matching reply arrived, so the port is released before the next one is
                    ' tried.
                    sp1.Close()
                End If
            Catch ex As Exception
                'Some kinda problem trying to open this port..
                If sp1.IsOpen Then sp1.Close()
            End Try

        Next

    End Sub

    ''' <summary>
    ''' Releases the port while the form lacks focus; GotFocus reopens it.
    ''' </summary>
    Private Sub frmAudio_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
        If AudioPort = "" Then Exit Sub
        Try
            tmrQuery.Enabled = False
            sp1.Close()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub tmrQuery_Tick(sender As Object, e As EventArgs) Handles tmrQuery.Tick
        Dim ln As Integer = 0

        If Not sp1.IsOpen Then
            tmrQuery.Enabled = False
            Exit Sub
        End If

        If sp1.BytesToRead > 0 Then
            InBuf = InBuf & sp1.ReadExisting
        End If

        If InBuf <> "" Then
            ' Waits until the buffer ends in a carriage return, then handles only its first line;
            ' any later lines stay for following ticks.
            If Asc(Mid(InBuf, InBuf.Length, 1)) = 13 Then
                ' process the line

                Try
                    ' ln is the position of the first carriage return. It gives the length of the
                    ' balance field and the point where the buffer is trimmed.
                    ln = InStr(InBuf, Chr(13))
                    If Mid(InBuf, 1, 4) = "VOL=" Then
                        ' Volume is read as three digits after "VOL=", so "VOL=075" gives 75 and
                        ' sets the slider to 25.
                        volume = CInt(Mid(InBuf, 5, 3))
                        SetBargraph(volume)
                        If Not bMouseDown Then VScrollBar1.Value = (100 - volume)
                    ElseIf Mid(InBuf, 1, 7) = "MUTE=ON" Then
                        SetMute(True)
                    ElseIf Mid(InBuf, 1, 8) = "MUTE=OFF" Then
                        SetMute(False)
                        SetBargraph(volume)
                    ElseIf Mid(InBuf, 1, 4) = "BAL=" Then
                        ' For "BAL=-4" plus a carriage return, ln is 7, so Mid(5, 2) gives "-4",
                        ' stored as 32.
                        balance = CInt(Mid(InBuf, 5, ln - 5))
                        balance += 36
                        If Not bMouseDown Then
                            HScrollBar1.Value = balance
                        End If
                    End If
                Catch ex As Exception

                End Try

                ' Drops the handled line even if parsing it failed.
                If InBuf.Length = ln Then
                    InBuf = ""
                Else
                    InBuf = Mid(InBuf, ln + 1)
                End If
            End If

            ' Handle EOL
        End If

        ' Writing one command per tick paces output to the device.
        If Not IsNothing(OutBuf) AndAlso OutBuf.Count > 0 Then
            sp1.Write(OutBuf(0))
            OutBuf.Remove(OutBuf(0))
        End If

    End Sub

    Private Sub SendCommand(ByVal cmd As String)

        OutBuf.Add(cmd)

    End Sub

    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles HScrollBar1.Scroll
        If e.Type = ScrollEventType.EndScroll Then
            bMouseDown = False
        Else
            bMouseDown = True
        End If
        ' Reverses the label's offset, so position 30 queues "BAL=-6".
        Dim value As Double = HScrollBar1.Value
        value -= 36
        SendCommand("BAL=" & CStr(value) & vbCr)
    End Sub
End Class
