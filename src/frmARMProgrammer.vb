''' <summary>
''' Flashes a firmware or boot image file onto a device over a serial port and shows progress on the
''' form. ProgramDeviceFrimwareViaSerial opens the port into SP and parses the file header with
''' GetFileAttributes. It then asks the device for its processor, looks up the flash layout with
''' GetMemoryModel, erases the target sectors and streams each data segment through ReadDataSegment
''' and WriteBytes. Last, it patches the start sector with the launch address and sends a restart.
''' Every device helper uses the shared SP and returns False when it is not open, and each discards
''' pending input before sending and polls with Application.DoEvents so the form keeps repainting
''' during waits.
''' </summary>
Public Class frmARMProgrammer
    ''' <summary>
    ''' Port opened by ProgramDeviceFrimwareViaSerial and shared by all the device helpers; that
    ''' function closes it on each of its exit paths.
    ''' </summary>
    Dim SP As IO.Ports.SerialPort

    ''' <summary>
    ''' Header values read from the image file; GetFileAttributes fills it, and an all-default
    ''' instance means the header could not be parsed.
    ''' </summary>
    Public Structure strFWFileAtts
        Dim Product As String
        ''' <summary>
        ''' 0 selects the firmware region and 1 the boot region, both when erasing and when shifting
        ''' segment addresses.
        ''' </summary>
        Dim CodeType As Byte
        Dim Segments As Byte
        Dim TotalBytes As UInt32
        Dim CodeLaunchAddress As UInt32
    End Structure

    ''' <summary>
    ''' Flash layout of one processor as set by GetMemoryModel; the update base addresses are where
    ''' new code is written, and their distance from the matching base address shifts file segment
    ''' addresses into that area.
    ''' </summary>
    Public Structure strMemoryData
        Dim BootBaseAddress As UInt32
        Dim StartSectorAddress As UInt32
        Dim BootUpdateBaseAddress As UInt32
        Dim FWBaseAddress As UInt32
        Dim FWUpdateBaseAddress As UInt32
        Dim FWSectorCount As UInt16
        Dim FWSectorSize As UInt32
        Dim BootSectorCount As UInt16
        Dim BootSectorSize As UInt32
    End Structure

    ''' <summary>
    ''' Puts the status label and progress bar into their idle state before any programming run.
    ''' </summary>
    Private Sub frmARMProgrammer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblMsg.Text = "Waiting..."
        lblPercent.Visible = False
        pbProgress.Value = 0
    End Sub

    ''' <summary>
    ''' Returns True once the reset vector is written, even if the restart command then fails; each
    ''' earlier failure shows a message and jumps to CloseAndExit, which returns False.
    ''' </summary>
    Public Function ProgramDeviceFrimwareViaSerial(ByVal ComPort As String, ByVal Product As String, ByVal Filename As String) As Boolean
        Try
            SP = New IO.Ports.SerialPort(ComPort)
            SP.Open()
        Catch ex As Exception
            MsgBox("Unable to open communications port.")
            Return False
        End Try

        Dim fSource As IO.FileStream = Nothing
        Try
            ' A missing file returns False without any message.
            If IO.File.Exists(Filename) = False Then GoTo CloseAndExit
            fSource = IO.File.Open(Filename, IO.FileMode.Open)

            Dim FWFileAtts As strFWFileAtts
            FWFileAtts = GetFileAttributes(fSource)

            ' GetFileAttributes reports a bad header by returning a default structure, so equality
            ' with a fresh instance is the error test.
            If FWFileAtts.Equals(New strFWFileAtts) Then
                MsgBox("Error in file.")
                GoTo CloseAndExit
            End If


            Dim IsBootLoad As Boolean = False
            If FWFileAtts.Product = "TS Series" Then
                If Product = "TS43" Or Product = "TS35V" Then IsBootLoad = True
            End If

            Dim DeviceProcessor As String = ""

            If SendCommandStringWithReply("PROC?", DeviceProcessor) = False Then
                MsgBox("Unable to program this device.")
                GoTo CloseAndExit
            End If

            Dim MemModel As strMemoryData
            MemModel = New strMemoryData

            'GET THE MEMORY ATTRIBUTES FOR THIS PROCESSOR
            If GetMemoryModel(Mid(DeviceProcessor, 6), FWFileAtts.CodeType, MemModel) = False Then
                MsgBox("Unable to program this device.")
                GoTo CloseAndExit
            End If

            'ERASE THE FLASH
            lblMsg.Text = "Erasing..."
            lblPercent.Text = "0%"
            lblPercent.Visible = True
            pbProgress.Value = 0

            Dim NumSectors As UInt16
            Dim CurrentAddress As UInt32
            Dim SectorSize As UInt32
            ' Any CodeType other than 0 or 1 leaves NumSectors at 0, so nothing is erased and
            ' segment addresses are not shifted.
            If FWFileAtts.CodeType = 0 Then
                NumSectors = MemModel.FWSectorCount
                CurrentAddress = MemModel.FWUpdateBaseAddress
                SectorSize = MemModel.FWSectorSize
            ElseIf FWFileAtts.CodeType = 1 Then
                NumSectors = MemModel.BootSectorCount
                CurrentAddress = MemModel.BootUpdateBaseAddress
                SectorSize = MemModel.BootSectorSize
            End If

            pbProgress.Maximum = NumSectors
            ' Erases consecutive sectors starting at the update base; for an STM32F107RCT firmware
            ' image that is 48 sectors of 0x800 bytes from 0x8028000, clearing 0x18000 bytes up to
            ' 0x8040000.
            For X = 1 To NumSectors
                pbProgress.Value = X
                lblPercent.Text = CStr(Math.Round(pbProgress.Value / pbProgress.Maximum * 100, 0)) & "%"
                Application.DoEvents()
                If EraseSectorAtAddress(CurrentAddress) = False Then
                    MsgBox("Error Erasing Device Memory.")
                    GoTo CloseAndExit
                End If
                CurrentAddress += SectorSize

            Next

            'WRITE THE FIRMWARE TO FLASH
            lblMsg.Text = "Transferring Data..."
            lblPercent.Text = "0%"
            pbProgress.Value = 0
            ' Transfer progress is counted in bytes against the header's TotalBytes rather than
            ' against the segment sizes.
            pbProgress.Maximum = FWFileAtts.TotalBytes
            Application.DoEvents()

            Dim FwData As Byte()
            Dim ReadOffset As UInt32 = 0
            Do
                ' ReadDataSegment sets ReadOffset to the segment's address from the file and
                ' returns its bytes, or Nothing at end of file or on a malformed segment, which
                ' ends the loop.
                FwData = ReadDataSegment(fSource, ReadOffset)

                If FWFileAtts.CodeType = 0 Then
                    ' Shifts the file address into the update area; for an STM32F429IIT firmware
                    ' segment at 0x8020000 the offset 0x100000 gives 0x8120000.
                    ReadOffset += (MemModel.FWUpdateBaseAddress - MemModel.FWBaseAddress)
                ElseIf FWFileAtts.CodeType = 1 Then
                    ReadOffset += (MemModel.BootUpdateBaseAddress - MemModel.BootBaseAddress)
                End If

                If IsNothing(FwData) = True Then Exit Do

                Dim BytesRemaining As UInt32 = FwData.Length
                Dim LocalOffset As UInt32 = 0
                Dim BytesToTransfer As Byte = 32

                ' Sends the segment in frames of at most 32 bytes, the WriteBytes limit; a 70-byte
                ' segment goes out as 32, 32 and 6 bytes, each at the address following the
                ' previous frame.
                While BytesRemaining > 0
                    If BytesRemaining < 32 Then
                        BytesToTransfer = BytesRemaining
                    End If

                    Dim Chunk(BytesToTransfer - 1) As Byte
                    Array.Copy(FwData, LocalOffset, Chunk, 0, BytesToTransfer)
                    ' Chunk is a fresh copy of just this frame, so WriteBytes always reads it from
                    ' offset 0.
                    If WriteBytes(ReadOffset, BytesToTransfer, Chunk, 0) = False Then
                        MsgBox("Error transferring data.")
                        GoTo CloseAndExit
                    End If

                    pbProgress.Increment(BytesToTransfer)
                    lblPercent.Text = CStr(Math.Round((pbProgress.Value / pbProgress.Maximum) * 100, 0)) & "%"
                    Application.DoEvents()

                    ReadOffset += BytesToTransfer
                    BytesRemaining -= BytesToTransfer
                    LocalOffset += BytesToTransfer

                End While

            Loop

            'WRITE THE RESET VECTOR
            'READ THE FIRST PAGE AND REPLACE THE CORRECT REGISTER VALUES
            'THEN ERASE THE SECTOR
            Dim FwReset(15) As Byte
            ' Keeps the first 16 bytes of the start sector, erases that sector and writes them
            ' back with bytes 8 to 11 replaced by the launch address; anything in that sector
            ' beyond those 16 bytes is not restored.
            If ReadBytes(MemModel.StartSectorAddress, 16, FwReset, 0) = False Then
                MsgBox("Error communicating with device.")
                GoTo CloseAndExit
            End If

            If EraseSectorAtAddress(MemModel.StartSectorAddress) = False Then
                MsgBox("Error communicating with device.")
                GoTo CloseAndExit
            End If

            Dim ResetAddress As Byte()
            ' BitConverter gives the bytes in the machine's order, little-endian on x86 and x64,
            ' so 0x08020000 is stored as 00 00 02 08.
            ResetAddress = BitConverter.GetBytes(FWFileAtts.CodeLaunchAddress)
            Array.Copy(ResetAddress, 0, FwReset, 8, 4)

            If WriteBytes(MemModel.StartSectorAddress, 16, FwReset, 0) = False Then
                MsgBox("Error programming jump code.")
                GoTo CloseAndExit
            End If

            Dim vStr As String = ""
            Try
                ' The restart result only changes the message shown; True is returned either way.
                If SendCommandStringWithReply("RST" & vbCr, vStr) = False Then
                    MsgBox("Error communicating with device.")
                End If
            Catch ex As Exception
                MsgBox("Error restarting device, please power cycle device.")
            End Try

            Try
                SP.Close()
            Catch ex As Exception
            End Try

            MsgBox("Update complete.")
            fSource.Close()
            Return True
        Finally
            Try
                If IsNothing(fSource) = False Then fSource.Close()
                SP.Close()
            Catch ex As Exception
            End Try
        End Try

' Reached by the GoTo statements after the Finally block has already run.
CloseAndExit:
        Try
            If IsNothing(fSource) = False Then
                fSource.Close()
            End If
            SP.Close()
        Catch ex As Exception

        End Try
        Return False

    End Function

    ''' <summary>
    ''' Sends an eight-byte erase frame, a fixed four-byte prefix followed by the address with its
    ''' most significant byte first, and succeeds only if the reply with carriage returns removed is
    ''' exactly OK within 2 seconds.
    ''' </summary>
    Public Function EraseSectorAtAddress(ByVal Address As UInt32) As Boolean
        If SP.IsOpen = False Then Return False

        'CREATE THE ERASE COMMAND
        Dim EraseCommand(7) As Byte
        EraseCommand(0) = &H45
        EraseCommand(1) = &H52
        EraseCommand(2) = &H4D
        EraseCommand(3) = &H3A
        EraseCommand(4) = &H0       'ADDRESS HI BYTE
        EraseCommand(5) = &H0
        EraseCommand(6) = &H0
        EraseCommand(7) = &H0       'ADDRESS LO BYTE

        Dim ByteData As Byte()

        ' BitConverter yields the low byte first on little-endian machines, so taking indices 3
        ' down to 0 puts the high byte first: 0x08028000 becomes 08 02 80 00.
        ByteData = BitConverter.GetBytes(Address)
        EraseCommand(4) = ByteData(3)
        EraseCommand(5) = ByteData(2)
        EraseCommand(6) = ByteData(1)
        EraseCommand(7) = ByteData(0)

        Dim vStr As String
        ' Clears leftover input so the reply check sees only the answer to this frame.
        vStr = SP.ReadExisting()

        SP.Write(EraseCommand, 0, 8)

        Dim t As New Stopwatch
        t.Start()
        ' More than two bytes are required because OK plus its carriage return is three; a reply
        ' of only two bytes fails after the timeout.
        Do While t.ElapsedMilliseconds < 2000
            Application.DoEvents()
            If SP.BytesToRead > 2 Then Exit Do
        Loop
        t.Stop()


        vStr = ""
        If SP.BytesToRead > 2 Then
            vStr = SP.ReadExisting().Replace(vbCr, "")
        Else
            Return False
        End If

        If vStr <> "OK" Then Return False
        Return True

    End Function

    ''' <summary>
    ''' Requests Count bytes from Address and copies them into Data at DataOffset; the raw bytes
    ''' come back with no status reply, and exactly Count bytes must be buffered at some poll within
    ''' one second.
    ''' </summary>
    Public Function ReadBytes(ByVal Address As UInt32, ByVal Count As Byte, ByRef Data As Byte(), ByVal DataOffset As UInt16) As Boolean
        If SP.IsOpen = False Then Return False

        'CREATE THE READ COMMAND
        Dim ReadCmd(9) As Byte
        ReadCmd(0) = &H52
        ReadCmd(1) = &H44
        ReadCmd(2) = &H4D
        ReadCmd(3) = &H3A
        ReadCmd(4) = &H0       'ADDRESS HI BYTE
        ReadCmd(5) = &H0
        ReadCmd(6) = &H0
        ReadCmd(7) = &H0       'ADDRESS LO BYTE
        ReadCmd(8) = &H3A
        ReadCmd(9) = &H10      'NUM BYTES

        Dim ByteData As Byte()

        ByteData = BitConverter.GetBytes(Address)
        ReadCmd(4) = ByteData(3)
        ReadCmd(5) = ByteData(2)
        ReadCmd(6) = ByteData(1)
        ReadCmd(7) = ByteData(0)
        ReadCmd(9) = Count

        Dim vStr As String
        vStr = SP.ReadExisting()

        SP.Write(ReadCmd, 0, 10)

        Dim t As New Stopwatch
        t.Start()
        Do While t.ElapsedMilliseconds < 1000
            Application.DoEvents()
            ' The count must match exactly; if more than Count bytes are buffered the loop runs to
            ' its one-second limit and returns False.
            If SP.BytesToRead = Count Then
                SP.Read(Data, DataOffset, Count)
                Return True
            End If
        Loop
        t.Stop()

        Return False

    End Function

    ''' <summary>
    ''' Frames up to 32 data bytes behind an 11-byte header (fixed prefix, high-first address, fixed
    ''' bytes at 8 and 10 around the count), so the 43-byte buffer fits the largest frame; the
    ''' device must answer OK within 500 ms.
    ''' </summary>
    Public Function WriteBytes(ByVal Address As UInt32, ByVal Count As Byte, ByVal Data As Byte(), ByVal DataOffset As UInt16) As Boolean
        If SP.IsOpen = False Then Return False

        If Count > 32 Then Return False

        'CREATE THE WRITE COMMAND
        Dim ManualReset(42) As Byte
        ManualReset(0) = &H57
        ManualReset(1) = &H52
        ManualReset(2) = &H4D
        ManualReset(3) = &H3A
        ManualReset(4) = &H0       'ADDRESS HI BYTE
        ManualReset(5) = &H0
        ManualReset(6) = &H0
        ManualReset(7) = &H0       'ADDRESS LO BYTE
        ManualReset(8) = &H3A
        ManualReset(9) = &H20      'NUM BYTES
        ManualReset(10) = &H3A

        Dim ByteData As Byte()

        ByteData = BitConverter.GetBytes(Address)
        ManualReset(4) = ByteData(3)
        ManualReset(5) = ByteData(2)
        ManualReset(6) = ByteData(1)
        ManualReset(7) = ByteData(0)
        ManualReset(9) = Count

        Try
            ' A Data array too short for DataOffset plus Count throws here and returns False
            ' before anything is sent.
            For X As Integer = 0 To Count - 1
                ManualReset(X + 11) = Data(DataOffset + X)
            Next
        Catch ex As Exception
            Return False
        End Try

        Dim vStr As String
        vStr = SP.ReadExisting()

        ' Only the header and Count data bytes go out; a 6-byte chunk sends a 17-byte frame.
        SP.Write(ManualReset, 0, Count + 11)

        Dim t As New Stopwatch
        t.Start()
        Do While t.ElapsedMilliseconds < 500
            Application.DoEvents()
            If SP.BytesToRead > 2 Then Exit Do
        Loop
        t.Stop()

        vStr = ""
        If SP.BytesToRead > 2 Then
            vStr = SP.ReadExisting().Replace(vbCr, "")
        Else
            Return False
        End If

        If vStr <> "OK" Then Return False
        Return True

    End Function

    ''' <summary>
    ''' Sends Command as text and gathers the reply: waits up to one second for the first byte, then
    ''' keeps reading until the buffered count has not changed for 10 ms, so a reply arriving in
    ''' pieces is returned whole. False means nothing arrived or the port is closed; the reply
    ''' content is not checked.
    ''' </summary>
    Public Function SendCommandStringWithReply(ByVal Command As String, ByRef Reply As String) As Boolean

        If SP.IsOpen = False Then Return False

        Dim vStr As String = SP.ReadExisting()
        Dim vInt As UInt32

        SP.Write(Command)

        Dim t As New Stopwatch
        t.Start()
        Do While t.ElapsedMilliseconds < 1000
            Application.DoEvents()
            If SP.BytesToRead > 0 Then Exit Do
        Loop
        t.Stop()

        If SP.BytesToRead = 0 Then Return False

        t.Reset()
        t.Start()

        vInt = SP.BytesToRead
        ' Each change in the buffered count restarts the 10 ms quiet period.
        Do While t.ElapsedMilliseconds < 10
            Application.DoEvents()
            If SP.BytesToRead <> vInt Then
                t.Reset()
                t.Start()
                vInt = SP.BytesToRead
            End If
        Loop

        Reply = SP.ReadExisting()
        Return True

    End Function

    ''' <summary>
    ''' Walks header descriptors, each a 2-byte type, a 4-byte size and that many payload bytes in
    ''' BitConverter's byte order, until it meets type 4, the first data segment. An unknown type, a
    ''' size past end of file or any read exception returns Nothing, which for a structure is the
    ''' all-default value the caller tests for.
    ''' </summary>
    Public Function GetFileAttributes(ByVal FileToRead As IO.FileStream) As strFWFileAtts
        Dim ReturnStruct As New strFWFileAtts

        'READ THE HEADER DESCRIPTORS UP TO THE FIRST DATA SEGMENT
        Do
            Try
                Dim buff As Byte() = New Byte(1) {}
                Dim DescriptorType As UInt16
                Dim DescriptorSize As UInt32

                FileToRead.Read(buff, 0, 2)
                DescriptorType = BitConverter.ToUInt16(buff, 0)
                ' Rewinds over the type just read so ReadDataSegment starts at the segment's own
                ' descriptor.
                If DescriptorType = 4 Then
                    FileToRead.Position -= 2
                    Return ReturnStruct
                End If

                buff = New Byte(3) {}
                FileToRead.Read(buff, 0, 4)
                DescriptorSize = BitConverter.ToUInt32(buff, 0)
                If DescriptorSize > (FileToRead.Length - FileToRead.Position) Then Return Nothing

                buff = New Byte(DescriptorSize - 1) {}
                FileToRead.Read(buff, 0, DescriptorSize)

                Select Case DescriptorType
                    Case 0  'PRODUCT STRING
                        ReturnStruct.Product = System.Text.Encoding.ASCII.GetString(buff, 0, DescriptorSize).Replace(vbCr, "")

                    Case 1  'HEX TYPE (BOOT OR FW IMAGE)
                        ReturnStruct.CodeType = buff(0)

                    Case 2  'EXECUTION ADDRESS
                        ReturnStruct.CodeLaunchAddress = BitConverter.ToUInt32(buff, 0)

                    Case 3  'SEGMENT COUNT AND TOTAL BYTES
                        ' Payload byte 0 is the segment count and bytes 1 to 4 the total data
                        ' length, so this descriptor needs at least five bytes or ToUInt32 throws
                        ' into the Catch.
                        ReturnStruct.Segments = buff(0)
                        ReturnStruct.TotalBytes = BitConverter.ToUInt32(buff, 1)

                    Case Else
                        Return Nothing

                End Select


            Catch ex As Exception
                Return Nothing
            End Try
        Loop

        Return ReturnStruct

    End Function

    ''' <summary>
    ''' Reads one segment: a type-4 descriptor of size 4 holding the load address, stored into
    ''' Address, then a type-5 descriptor whose payload is returned. Nothing marks end of file or
    ''' any other layout, and the caller stops on it.
    ''' </summary>
    Public Function ReadDataSegment(ByVal FileToRead As IO.FileStream, ByRef Address As UInt32) As Byte()
        If FileToRead.Position = FileToRead.Length Then Return Nothing
        ' Ten bytes is the address descriptor alone: 2 for the type, 4 for the size and 4 for the
        ' address.
        If (FileToRead.Length - FileToRead.Position) < 10 Then Return Nothing

        Dim buff As Byte() = New Byte(3) {}
        Dim DescriptorType As UInt16
        Dim DescriptorSize As UInt32

        FileToRead.Read(buff, 0, 2)
        DescriptorType = BitConverter.ToUInt16(buff, 0)
        If DescriptorType <> 4 Then Return Nothing

        FileToRead.Read(buff, 0, 4)
        DescriptorSize = BitConverter.ToUInt32(buff, 0)
        If DescriptorSize <> 4 Then Return Nothing

        FileToRead.Read(buff, 0, 4)
        Address = BitConverter.ToUInt32(buff, 0)

        'GET DESCRIPTOR TYPE AND SIZE
        FileToRead.Read(buff, 0, 2)
        DescriptorType = BitConverter.ToUInt16(buff, 0)
        If DescriptorType <> 5 Then Return Nothing

        FileToRead.Read(buff, 0, 4)
        DescriptorSize = BitConverter.ToUInt32(buff, 0)
        ' A data size beyond the bytes left in the file is rejected before the array is allocated.
        If DescriptorSize > (FileToRead.Length - FileToRead.Position) Then Return Nothing

        Dim DataArray As Byte()
        DataArray = New Byte(DescriptorSize - 1) {}
        FileToRead.Read(DataArray, 0, DescriptorSize)

        Return DataArray

    End Function

    ''' <summary>
    ''' Fills MemoryModel for the three processor names it recognises after spaces and carriage
    ''' returns are removed; any other name returns False with only BootBaseAddress set.
    ''' </summary>
    Public Function GetMemoryModel(ByVal Processor As String, ByVal CodeType As Byte, ByRef MemoryModel As strMemoryData) As Boolean

        Processor = Processor.Replace(" ", "").Replace(vbCr, "")
        MemoryModel.BootBaseAddress = &H8000000
        ' The IIT and IGT entries differ only in the firmware update area: 7 sectors from
        ' 0x8120000 versus 3 from 0x8080000, each sector 0x10000 bytes.
        If Processor = "STM32F429IIT" Then
            MemoryModel.StartSectorAddress = &H8004000
            MemoryModel.BootUpdateBaseAddress = &H8010000
            MemoryModel.FWBaseAddress = &H8020000
            MemoryModel.FWUpdateBaseAddress = &H8120000
            MemoryModel.FWSectorCount = &H7
            MemoryModel.FWSectorSize = &H10000
            MemoryModel.BootSectorCount = &H1
            MemoryModel.BootSectorSize = &H8000

        ElseIf Processor = "STM32F429IGT" Then
            MemoryModel.StartSectorAddress = &H8004000
            MemoryModel.BootUpdateBaseAddress = &H8010000
            MemoryModel.FWBaseAddress = &H8020000
            MemoryModel.FWUpdateBaseAddress = &H8080000
            MemoryModel.FWSectorCount = &H3
            MemoryModel.FWSectorSize = &H10000
            MemoryModel.BootSectorCount = &H1
            MemoryModel.BootSectorSize = &H8000

        ElseIf Processor = "STM32F107RCT" Then
            MemoryModel.StartSectorAddress = &H8007800
            MemoryModel.BootUpdateBaseAddress = &H8008800
            MemoryModel.FWBaseAddress = &H8010000
            MemoryModel.FWUpdateBaseAddress = &H8028000
            MemoryModel.FWSectorCount = &H30
            MemoryModel.FWSectorSize = &H800
            MemoryModel.BootSectorCount = &H1E
            MemoryModel.BootSectorSize = &H800

        Else
            Return False
        End If

        Return True

    End Function


End Class
