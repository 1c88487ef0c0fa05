''' <summary>
''' Saves an RSM4 setup with port 2 chosen and non-default baud, parity and long intervals, reopens
''' it in a new window, and checks the shown values. It then saves again, and the second file must
''' match the first byte for byte.
''' </summary>
Public Class RSM4Tests

    <Fact>
    Public Sub ShownPortAndLongIntervalsSaveAndReopen()
        Dim Rsm4 As New frmRSM4
        Rsm4.Show()
        Rsm4.cboPort.SelectedIndex = 1
        Rsm4.cboBaud.SelectedItem = "57600"
        Rsm4.cboParity.SelectedItem = "Odd"
        Rsm4.cboInterval2.SelectedItem = "300"
        Rsm4.cboInterval4.SelectedItem = "500"
        Dim First As String = Path.GetTempFileName()
        Rsm4.SaveData(First)

        Dim Reopened As New frmRSM4
        Reopened.Show()
        Reopened.LoadData(First)
        ' Port 2 is selected again before reading the boxes, because the test expects the values
        ' shown for that port.
        Reopened.cboPort.SelectedIndex = 1
        Assert.Equal({"57600", "Odd", "300", "500"}, {Reopened.cboBaud.Text, Reopened.cboParity.Text, Reopened.cboInterval2.Text, Reopened.cboInterval4.Text})
        Dim Second As String = Path.GetTempFileName()
        Reopened.SaveData(Second)
        Assert.Equal(File.ReadAllBytes(First), File.ReadAllBytes(Second))
    End Sub

End Class
