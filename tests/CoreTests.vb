<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The assembly attribute above turns off parallel runs. These tests share default form instances
''' such as frmAudio and frmMain, and they share the MySettings values.
''' </summary>
Public Class CoreTests

    <Fact>
    Public Sub IntelHexLineIsReadIntoWords()
        Dim HexFile As String = Path.GetTempFileName()
        ' Four data bytes 11 22 33 44 at byte address 0x0010, then the end record.
        File.WriteAllLines(HexFile, {":040010001122334442", ":00000001FF"})
        ' The array starts as a single cell, so ConvertHexToBinaryFile has to give it its size.
        ' The test expects the four data bytes across rows 8 and 9, in the order the asserts show.
        ' Row 10 lies past the data and reads 0xFF.
        Dim Bin(,) As Byte = {{0}}
        Compilers.ConvertHexToBinaryFile(HexFile, Bin)
        Assert.Equal(&H33, Bin(8, 0))
        Assert.Equal(&H22, Bin(8, 1))
        Assert.Equal(&H11, Bin(9, 0))
        Assert.Equal(&HFF, Bin(10, 0))
    End Sub

    <Fact>
    Public Sub ChecksumCalculatorSumsAndXorsTheHexBytes()
        Dim Calculator As New frmChecksum
        Calculator.txtChkIn.Text = "C8 64 01"
        ' The form is shown first because PerformClick raises Click only when the button can be
        ' selected, and a hidden form's button cannot be.
        Calculator.Show()
        Calculator.btnCalcChk.PerformClick()
        ' Worked example for the XOR: C8 xor 64 = AC, then AC xor 01 = AD. The sum is C8 + 64 + 01
        ' = 0x12D. The one-byte sum keeps 2D, and the two-byte sum keeps 012D.
        Assert.Equal("AD", Calculator.txtXOR.Text)
        Assert.Equal("2D", Calculator.txtSum.Text)
        Assert.Equal("012D", Calculator.txtSum2.Text)
    End Sub

    <Fact>
    Public Sub HexHelpersFollowTheirCallers()
        Assert.Equal({&HA, &H1B}, Device_Suite.Globals.Hex2ByteArray("0A 1B"))
        Assert.Empty(Device_Suite.Globals.Hex2ByteArray(""))
        Dim Address(5) As Byte
        ' The value goes in as three big-endian bytes starting at index 2 (18 00 10). The other
        ' bytes stay 0.
        Int2Byte(&H180010, Address, 2, 3)
        Assert.Equal({0, 0, &H18, 0, &H10, 0}, Address)
        ' FormwatHex puts a space between each pair of hex digits.
        Assert.Equal("0A 1B FF", FormwatHex("0A1BFF"))
        Assert.ThrowsAny(Of Exception)(Sub() Hex2Byte("0G", Address, 0, 1))
    End Sub

    <Fact>
    Public Sub EveryMenuModelRoundTripsThroughItsCode()
        Dim Keypads() As String = {"KPM4", "KPM4 v2", "KPM4E", "KPM6", "KPM6 v2", "KPM6E", "KP4V", "KP4VE", "KP4VP", "KP4NV",
            "KP4NVE", "KP4NVP", "KP6", "KP6E", "KP6P", "KP6V", "KP6VE", "KP6VP", "KP8V", "KP8VE", "KP8VP", "KP10", "KP10E",
            "KP10P", "KP10NV", "KP10NVE", "KP10NVP", "MP4", "MP6", "MP8", "RC1"}
        For Each Model As String In Keypads
            Dim Code As Integer = GetProductID(Model)
            ' Keypad codes fall in 1 to 50 or 60 to 62. GetProductText must map each code back to
            ' the same model text.
            Assert.True((Code > 0 And Code < 51) Or (Code > 59 And Code < 63), Model)
            Assert.Equal(Model, GetProductText(Code))
        Next
        ' The touch screens use codes 200 to 202, and an unknown name gives -1.
        Assert.Equal({200, 201, 202}, {"TS24", "TS35V", "TS43"}.Select(AddressOf GetProductID))
        Assert.Equal(-1, GetProductID("Unknown"))
        Assert.NotNull(New clsTSSystem().EncodeModelHeader("TS43"))
    End Sub

    <Fact>
    Public Sub GeneratedIRCodeDecodesToTheCarrierAndBurstCounts()
        ' Each pair of times is one burst. Burst 1 has four numbers, which make 2 pairs, and burst
        ' 2 has six numbers, which make 3 pairs. Input that is not a number produces an empty
        ' code.
        Dim Code As String = New frmIRCodeGenerator().GenerateCode(38, "9000 4500 560 560", "560 1690 560 560 560 40000")
        Dim Library As New frmLibrary
        Library.txtCommand.Text = Code
        Library.DecodeIR()
        Assert.Equal("Carrier Frequency = 38KHz", Library.lblCarrier.Text)
        Assert.Equal("Burst 1 Count = 2", Library.lblBurst1.Text)
        Assert.Equal("Burst 2 Count = 3", Library.lblBurst2.Text)
        Assert.Equal("", New frmIRCodeGenerator().GenerateCode(38, "9000 x", ""))
    End Sub

    <Fact>
    Public Sub DataConverterTurnsHexIntoTextAndBack()
        Dim Converter As New frmDataConv
        Converter.Show()
        Converter.txtHex.Text = "48 69 0D 0A"
        Converter.btnH2A.PerformClick()
        ' The control bytes 0D and 0A appear as their names, CR and LF.
        Assert.Equal("HiCRLF", Converter.txtASCII.Text)
        Converter.txtHex.Text = ""
        ' The hex box is cleared first, so the hex shown afterwards can only come from converting
        ' the text back. This shows that CR and LF map back to their bytes.
        Converter.btnA2H.PerformClick()
        Assert.Equal("48 69 0D 0A", Converter.txtHex.Text)
        Converter.Close()
    End Sub

    <Fact>
    Public Sub AudioMenuItemOpensTheAudioWindowForItsModel()
        ' Its window opens inside the main window, so that is shown; closing it stops its timers.
        Dim Main As New frmMain
        Main.Show()
        Try
            ' The item is hidden in the menu; shown here only.
            Main.A25WToolStripMenuItem.Visible = True
            Main.A25WToolStripMenuItem.PerformClick()
            Assert.True(Device_Suite.My.MyProject.Forms.frmAudio.Visible)
            Assert.Equal("1A-25W", Device_Suite.My.MyProject.Forms.frmAudio.Text)
        Finally
            ' The main window is closed even when an assert fails, so its child window and timers
            ' do not carry over into later tests.
            Main.Close()
        End Try
    End Sub

End Class
