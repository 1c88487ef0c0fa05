''' <summary>
''' Turns a carrier frequency and on/off burst durations into an IR code in the driver library's
''' hex form: 0000, the carrier word, the once and repeat burst pair counts, then each burst in
''' carrier cycles. frmLibrary.DecodeIR reads the carrier back as 1000 / (word * 0.241246) kHz.
''' </summary>
Public Class frmIRCodeGenerator

    Private Sub btnGenerate_Click(sender As Object, e As EventArgs) Handles btnGenerate.Click
        Dim Frequency As Double
        If Not Double.TryParse(txtFrequency.Text, Frequency) OrElse Frequency <= 0 Then
            MsgBox("Enter the carrier frequency in KHz.")
            Exit Sub
        End If
        Dim Code As String = GenerateCode(Frequency, txtBurst1.Text, txtBurst2.Text)
        If Code = "" Then
            MsgBox("Burst durations must be numbers in microseconds, entered as on/off pairs.")
            Exit Sub
        End If
        txtCode.Text = Code
    End Sub

    ''' <summary>
    ''' Burst1 is sent once and Burst2 repeated; each holds on/off durations in microseconds
    ''' separated by spaces or commas. Returns "" when a duration is not a number, a pair is
    ''' incomplete or a value does not fit a four-digit group.
    ''' </summary>
    Public Function GenerateCode(FrequencyKHz As Double, Burst1 As String, Burst2 As String) As String
        Dim Code As String = "0000" & HexWord(1000 / (FrequencyKHz * 0.241246))
        Dim Cycles As String = ""
        For Each Burst As String In {Burst1, Burst2}
            Dim Values() As String = Burst.Split({" "c, ","c}, StringSplitOptions.RemoveEmptyEntries)
            If Values.Length Mod 2 <> 0 Then Return ""
            Code &= HexWord(Values.Length \ 2)
            For Each Value As String In Values
                Dim Microseconds As Double
                If Not Double.TryParse(Value, Microseconds) OrElse Microseconds < 0 Then Return ""
                Cycles &= HexWord(Microseconds * FrequencyKHz / 1000)
            Next
        Next
        If Code.Contains("-") Or Cycles.Contains("-") Then Return ""
        Return Drivers.Format(Code & Cycles, "IR")
    End Function

    ''' <summary>
    ''' Four hex digits, or "-" when the value does not fit.
    ''' </summary>
    Private Function HexWord(Value As Double) As String
        Dim Word As Integer = CInt(Value)
        If Word > &HFFFF Then Return "-"
        Return Hex(Word).PadLeft(4, "0"c)
    End Function

End Class
