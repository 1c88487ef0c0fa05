''' <summary>
''' Holds a per-band loss structure; open loads the named file through a new clsTSDataFile instance.
''' </summary>
Class clsTSCalibrationData
    Public Structure strTSCalBandData
        Dim Loss As Double
    End Structure

    Public Sub open(ByVal FileName As String)
        Dim e As New clsTSDataFile

        e.load(FileName)


    End Sub

    Public Function save(ByVal FileName As String) As Boolean
        Dim e As New clsTSDataFile


    End Function
End Class
