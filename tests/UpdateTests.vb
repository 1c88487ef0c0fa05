Imports System.Windows.Forms

''' <summary>
''' These tests cover reading the update index, keeping settings across reloads, and the timer's
''' web-check warning.
''' </summary>
Public Class UpdateTests

    <Fact>
    Public Sub UpdateIndexFillsDownloadsUntilEnd()
        Dim Server As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Dim Firmware As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Server)
        Directory.CreateDirectory(Firmware)
        File.WriteAllText(Path.Combine(Server, "KP8V v1.20.bin"), "firmware")
        Device_Suite.My.MySettings.Default.FirmwareFilePath = Firmware
        ' Clearing FWDownload makes the later checks see only the entries from this call.
        FWDownload = Nothing

        Dim Main As New frmMain
        ' The index is a series of KEY=value lines. KP8V_FILE points at a local file through a
        ' file URI, so the download needs no network.
        Main.GetUpdates("KP8V_REV=v1.20" & vbCrLf &
                        "KP8V_FILE=" & New Uri(Path.Combine(Server, "KP8V v1.20.bin")).AbsoluteUri & vbCrLf &
                        "DRIVERS_PROMPT=True" & vbCrLf &
                        "DRIVERS_FILE=http://127.0.0.1/Drivers.zip" & vbCrLf &
                        "END" & vbCrLf &
                        "LATE_REV=v9" & vbCrLf)

        ' LATE_REV comes after END and must not appear, so reading stops at END.
        Assert.Equal({"KP8V", "DRIVERS"}, FWDownload.Select(Function(d) d.Product))
        Assert.Equal("v1.20", FWDownload(0).FW)
        ' No KP8V_PROMPT line is given, unlike DRIVERS_PROMPT=True, so the KP8V entry must not
        ' prompt.
        Assert.False(FWDownload(0).Prompt)
        Assert.Equal("http://127.0.0.1/Drivers.zip", Main.DriverPackageURL)
        Assert.True(Main.DriverManagerToolStripMenuItem.Enabled)
        Dim Downloaded As String = Path.Combine(Firmware, "KP8V v1.20.bin")
        ' The file can still be arriving after GetUpdates returns, so the test waits for it before
        ' asserting.
        WaitUntil(Function() File.Exists(Downloaded), 100)
        Assert.True(File.Exists(Downloaded))
    End Sub

    <Fact>
    Public Sub SavedSettingsAreReadBackAfterAReload()
        ' A new profile (no user.config) and a new start: each New MySettings reads the file again.
        For Each UserConfig As String In Directory.GetFiles(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "user.config", SearchOption.AllDirectories)
            If UserConfig.Contains("DeviceSuite.Tests") Then File.Delete(UserConfig)
        Next
        Dim Settings As New Device_Suite.My.MySettings
        Settings.DownloadServer = "http://127.0.0.1:8000"
        Settings.Save()
        Settings = New Device_Suite.My.MySettings
        Assert.Equal("http://127.0.0.1:8000", Settings.DownloadServer)
        ' LibraryTop was never set, so the fresh instance must give the value expected for an
        ' unset setting.
        Assert.Equal("0", Settings.LibraryTop)
    End Sub

    <Fact>
    Public Sub WebCheckWarnsAfterNinetyDaysAndSavesTheNextStage()
        ' A last check 100 days ago is past the 90 days named by the test.
        Device_Suite.My.MySettings.Default.LastWebCheck = Now.AddDays(-100)
        Device_Suite.My.MySettings.Default.WebCheckWarning = 0
        ' Nothing listens on port 1, so the check that the tick starts fails and changes nothing.
        Device_Suite.My.MySettings.Default.DownloadServer = "http://127.0.0.1:1"
        ' The tick shows a message box, and it is answered OK so the call can return.
        AnswerDialogs(Sub() CallPrivate(New frmMain, "FWTimer_Tick"), "OK")
        ' A fresh MySettings reads the saved file. A value of 1 therefore shows the tick saved the
        ' next stage and did not only change it in memory.
        Assert.Equal(1, New Device_Suite.My.MySettings().WebCheckWarning)
    End Sub

End Class
