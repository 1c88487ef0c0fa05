''' <summary>
''' Product names and the codes that devices report and that byte 5 of a .dsf header holds.
''' Keypads, MP and RC1 are below 51 or 60 to 62, the IR learner 100, RSM4 101, the IP module web
''' firmware 102 and the touchscreens 200 to 202. KPxx and MPx are the generic keypad and MP
''' firmware names that a device in its bootloader reports.
''' </summary>
Module Products

    Public Structure ProductAttributes
        Dim ValidDevice As Boolean
        Dim CanUpdateFirmware As Boolean
        Dim CanUpdateName As Boolean
        Dim CanUploadData As Boolean
        Dim CanDownloadData As Boolean
        Dim NameOverride As Boolean
        Dim Name As String
    End Structure

    Public Structure ControllerAttributes
        Dim PortCount As Integer
    End Structure

    Private ReadOnly ProductNames As String() = {
        "KPM4", "KPM4 v2", "KPM4E", "KPM6", "KPM6 v2", "KPM6E",
        "KP4V", "KP4VE", "KP4VP", "KP4NV", "KP4NVE", "KP4NVP",
        "KP6", "KP6E", "KP6P", "KP6V", "KP6VE", "KP6VP",
        "KP8V", "KP8VE", "KP8VP",
        "KP10", "KP10E", "KP10P", "KP10NV", "KP10NVE", "KP10NVP",
        "RC1", "KPxx", "MPx", "MP4", "MP6", "MP8",
        "IR Learner", "RSM4", "IPWeb", "TS24", "TS35V", "TS43"}

    Private ReadOnly ProductCodes As Integer() = {
        1, 2, 3, 4, 5, 6,
        7, 8, 9, 10, 11, 12,
        13, 14, 15, 16, 17, 18,
        19, 20, 21,
        22, 23, 24, 25, 26, 27,
        28, 49, 50, 60, 61, 62,
        100, 101, 102, 200, 201, 202}

    Public Function GetProductID(ByVal Name As String) As Integer
        Dim Index As Integer = Array.IndexOf(ProductNames, Name)
        If Index = -1 Then Return -1
        Return ProductCodes(Index)
    End Function

    ''' <summary>
    ''' Returns "" for an unknown code.
    ''' </summary>
    Public Function GetProductText(ByVal Code As Integer) As String
        Dim Index As Integer = Array.IndexOf(ProductCodes, Code)
        If Index = -1 Then Return ""
        Return ProductNames(Index)
    End Function

    ''' <summary>
    ''' The serial programmer lists the keypads, MP and RC1 controllers and their bootloaders.
    ''' </summary>
    Public Function DisplayProductInProgrammerList(ByVal Code As Integer) As Boolean
        Return (Code > 0 And Code < 51) Or (Code > 59 And Code < 63)
    End Function

    ''' <summary>
    ''' A controller is programmed with a project, uploaded and renamed; a device in its bootloader
    ''' (KPxx, MPx) only takes firmware and is shown as a bootloader.
    ''' </summary>
    Public Function GetProductAttributes(ByVal Name As String) As ProductAttributes
        Dim Attributes As New ProductAttributes
        Dim Code As Integer = GetProductID(Name)
        If Not DisplayProductInProgrammerList(Code) Then Return Attributes
        Attributes.ValidDevice = True
        Attributes.CanUpdateFirmware = True
        If Name = "KPxx" Or Name = "MPx" Then
            Attributes.NameOverride = True
            Attributes.Name = Name & " Bootloader"
        Else
            Attributes.CanUpdateName = True
            Attributes.CanUploadData = True
            Attributes.CanDownloadData = True
        End If
        Return Attributes
    End Function

    ''' <summary>
    ''' Every controller has one device port.
    ''' </summary>
    Public Function GetControllerAttributes(ByVal Code As Integer) As ControllerAttributes
        Dim Attributes As New ControllerAttributes
        If DisplayProductInProgrammerList(Code) Then Attributes.PortCount = 1
        Return Attributes
    End Function

End Module
