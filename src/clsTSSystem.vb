''' <summary>
''' Keeps one device's network settings and converts them to and from clsTSDataFileEntry records,
''' and also maps model headers to and from product IDs via Products. NewNetworkConfig fills in
''' defaults. DecodeNetworkSetting updates one field for each incoming entry, chosen by ID2.
''' EncodeNetworkSettings reads the fields back out as eight entries with ID1 16, and the last entry
''' carries the local time zone. NetworkSettings is the state shared by all of these, so it must be
''' filled, for example by NewNetworkConfig, before GetMemoryUsage reads NTPURL.Length.
''' </summary>
Public Class clsTSSystem

    Public NetworkSettings As frmNetworkSettings.structNetworkSettings

    Public ReadOnly Property GetMemoryUsage As ULong
        Get
            ' The estimate is 60 fixed, plus the NTPURL length, plus 10 for credentials; the
            ' default URL has 17 characters, giving 87.
            Dim RequiredMemory As ULong = 60
            'Add the NTPURL string length 
            RequiredMemory += NetworkSettings.NTPURL.Length
            'add the username and password
            RequiredMemory += 10
            Return RequiredMemory
        End Get
    End Property

    Public Sub NewNetworkConfig()

        ' Replacing the whole value discards anything decoded earlier.
        NetworkSettings = New frmNetworkSettings.structNetworkSettings

        NetworkSettings.DHCP = True
        NetworkSettings.AutoDNS = True
        NetworkSettings.AutoPrivate = True

        NetworkSettings.NTPURL = "0.uk.pool.ntp.org" 'Standard UK ntp server

        NetworkSettings.AUsername = "admin"
        NetworkSettings.APassword = "admin"

        ' All five address fields get this same array, so writing an element through one of them
        ' shows in all five.
        Dim appBytes() As Byte = {0, 0, 0, 0}

        NetworkSettings.IP = appBytes
        NetworkSettings.Mask = appBytes
        NetworkSettings.Gateway = appBytes
        NetworkSettings.DNS1 = appBytes
        NetworkSettings.DNS2 = appBytes

    End Sub
    Public Function DecodeModelHeader(ByRef Header() As Byte) As String

        ' Bytes 4 and 5 form a big-endian ID, so 1 and 44 give 300; Header needs at least six
        ' bytes.
        Dim ModID As UInt16 = Header(4) * 256 + Header(5)
        Dim model As String = Products.GetProductText(ModID)
        Return model

    End Function
    Public Function EncodeModelHeader(ByVal Model As String) As clsTSDataFileEntry

        Dim DataEntry As New clsTSDataFileEntry

        DataEntry.DataLength = 0
        DataEntry.Word2 = Products.GetProductID(Model)
        ' An ID of 0 means the model was not recognised, and callers get Nothing instead of an
        ' entry.
        If DataEntry.Word2 = 0 Then Return Nothing
        DataEntry.ID1 = 0
        DataEntry.ID2 = 1

        Return DataEntry

    End Function
    Public Function DecodeNetworkSetting(ByVal DataEntry As clsTSDataFileEntry) As Boolean

        ' Only ID2 is examined, not ID1. The result is True for a recognised setting and False for
        ' any other ID2, so callers can tell unhandled entries apart.
        Select Case DataEntry.ID2
            Case 1
                NetworkSettings.DHCP = False
                ' VAL0 bits are DHCP 1, AutoPrivate 2 and AutoDNS 4, matching the encoder; VAL0 5
                ' turns DHCP and AutoDNS on and AutoPrivate off.
                If (DataEntry.VAL0 And 1) = 1 Then NetworkSettings.DHCP = True
                NetworkSettings.AutoPrivate = False
                If (DataEntry.VAL0 And 2) = 2 Then NetworkSettings.AutoPrivate = True
                NetworkSettings.AutoDNS = False
                If (DataEntry.VAL0 And 4) = 4 Then NetworkSettings.AutoDNS = True
                Return True
            Case 2
                NetworkSettings.IP = DataEntry.ValueBytes
                Return True
            Case 3
                NetworkSettings.Mask = DataEntry.ValueBytes
                Return True
            Case 4
                NetworkSettings.Gateway = DataEntry.ValueBytes
                Return True
            Case 5
                NetworkSettings.DNS1 = DataEntry.ValueBytes
                Return True
            Case 6
                NetworkSettings.DNS2 = DataEntry.ValueBytes
                Return True
            Case 7
                NetworkSettings.NTPURL = DataEntry.DataString
                Return True
            ' IDs 16 to 19 are accepted but store nothing, so AUsername and APassword keep their
            ' current values.
            Case 16
                'credentials
                Return True
            Case 17
                Return True
            Case 18
                Return True
            Case 19
                Return True
        End Select

        Return False

    End Function
    Public Function EncodeNetworkSettings() As List(Of clsTSDataFileEntry)

        Dim returnList As New List(Of clsTSDataFileEntry)
        Dim DataEntry As clsTSDataFileEntry

        ' Entries are emitted in ID2 order 1 to 8, mirroring the cases DecodeNetworkSetting
        ' handles.
        DataEntry = New clsTSDataFileEntry
        DataEntry.ID1 = 16
        DataEntry.ID2 = 1
        DataEntry.DataLength = 0
        DataEntry.VAL0 = 0
        If NetworkSettings.DHCP Then DataEntry.VAL0 += 1
        If NetworkSettings.AutoPrivate Then DataEntry.VAL0 += 2
        If NetworkSettings.AutoDNS Then DataEntry.VAL0 += 4
        returnList.Add(DataEntry)

        DataEntry = New clsTSDataFileEntry
        DataEntry.ID1 = 16
        DataEntry.ID2 = 2
        DataEntry.ValueBytes = NetworkSettings.IP
        returnList.Add(DataEntry)

        DataEntry = New clsTSDataFileEntry
        DataEntry.ID1 = 16
        DataEntry.ID2 = 3
        DataEntry.ValueBytes = NetworkSettings.Mask
        returnList.Add(DataEntry)

        DataEntry = New clsTSDataFileEntry
        DataEntry.ID1 = 16
        DataEntry.ID2 = 4
        DataEntry.ValueBytes = NetworkSettings.Gateway
        returnList.Add(DataEntry)

        DataEntry = New clsTSDataFileEntry
        DataEntry.ID1 = 16
        DataEntry.ID2 = 5
        DataEntry.ValueBytes = NetworkSettings.DNS1
        returnList.Add(DataEntry)

        DataEntry = New clsTSDataFileEntry
        DataEntry.ID1 = 16
        DataEntry.ID2 = 6
        DataEntry.ValueBytes = NetworkSettings.DNS2
        returnList.Add(DataEntry)

        DataEntry = New clsTSDataFileEntry
        DataEntry.ID1 = 16
        DataEntry.ID2 = 7
        DataEntry.DataString = NetworkSettings.NTPURL
        DataEntry.DataLength = DataEntry.Data.Count
        returnList.Add(DataEntry)

        DataEntry = New clsTSDataFileEntry
        DataEntry.ID1 = 16
        DataEntry.ID2 = 8
        'Get the timezoneinfo
        Dim timeZone = TimeZoneInfo.Local
        Dim baseOffset = timeZone.BaseUtcOffset 'the time difference between utc time and this time
        Dim baseOffset30 As SByte
        DataEntry.Data = Nothing
        DataEntry.DataLength = 0
        ' The offset is in half-hour units, so UTC-5:30 gives -330 / 30 = -11. Converting to SByte
        ' rounds, so a 45-minute offset such as +5:45 (11.5) becomes 12.
        baseOffset30 = (baseOffset.TotalMinutes / 30)
        ' Bit 7 holds the sign and the low bits the magnitude, so -11 is stored as 11 + 128 = 139
        ' and +1:00 as 2.
        DataEntry.VAL3 = Math.Abs(baseOffset30)
        If baseOffset30 < 0 Then
            DataEntry.VAL3 += 128 'controls the sign of the value
        End If
        DataEntry.VAL2 = 0
        Dim adr = timeZone.GetAdjustmentRules
        ' A zone with no adjustment rules keeps VAL2 at 0, and only the first rule is checked.
        If adr.Length > 0 Then
            'set the first adjustment
            DataEntry.VAL2 = GetTimeZoneCode(adr(0))
        End If
        DataEntry.VAL1 = 0
        DataEntry.VAL0 = 0

        returnList.Add(DataEntry)

        Return returnList

    End Function
    Public Function GetTimeZoneCode(ByVal adj As TimeZoneInfo.AdjustmentRule) As Byte
        'this function takes an adjustment record and returns the index for the week code for this adjustment rule.
        'currently only works for the UK
        'gets the index for Europe/London time zone
        Dim timeZone = TimeZoneInfo.FindSystemTimeZoneById("GMT Standard Time")
        Dim Adjust = timeZone.GetAdjustmentRules
        ' Returns 1 only when the given rule equals the UK zone's first rule, otherwise 0.
        ' Adjust(0) needs at least one rule in the UK zone.
        If adj.Equals(Adjust(0)) Then
            Return 1
        End If
        Return 0
    End Function


End Class
