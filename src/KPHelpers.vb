''' <summary>
''' Helper routines over the shared library tables LibDataSerial, LibDataIR and LibDataEthernet and
''' the FWDownload list: they turn command strings back into command names, group request commands
''' with their return commands, and find firmware versions and files. They also pack a firmware file
''' into fixed-width rows, add checksums to hex command strings, and filter and auto-dot typing in
''' IP address text boxes. The lookups only read the shared tables, so those tables must be loaded
''' before any lookup is called.
''' </summary>
Module KPHelpers

	''' <summary>
	''' Nothing on either side gives False, even when both are Nothing; otherwise the arrays must
	''' have equal length and equal elements position by position.
	''' </summary>
	Public Function CompareArray(array1 As String(), array2 As String()) As Boolean
		If IsNothing(array1) Then Return False
		If IsNothing(array2) Then Return False
		If array1.Length <> array2.Length Then Return False
		For i = 0 To array1.Length - 1
			If array1(i) <> array2(i) Then Return False
		Next
		Return True
	End Function

	''' <summary>
	''' Spaces are removed from both sides before comparing, so "01 02" matches "0102", and the
	''' first match wins. Any exception, such as a bad index or a Nothing list, ends in "".
	''' </summary>
	Public Function GetSerialCommandName(SerialLibraryIndex As Integer, CommandString As String) As String
		'find command name from command string
		Try
			For j = 0 To LibDataSerial(SerialLibraryIndex).CommandStrings.Count - 1
				If LibDataSerial(SerialLibraryIndex).CommandStrings(j).Replace(" ", "") = CommandString.Replace(" ", "") Then Return LibDataSerial(SerialLibraryIndex).CommandNames(j)
			Next
		Catch ex As Exception
		End Try
		Return ""
	End Function
	''' <summary>
	''' Libraries are searched in table order, and only those whose Models contains Model are
	''' checked, so a model listed in two libraries resolves to the earlier one.
	''' </summary>
	Public Function GetSerialCommandName(Model As String, CommandString As String) As String
		'find command name from command string
		Try
			For i = 0 To LibDataSerial.Count - 1
				If LibDataSerial(i).Models.Contains(Model) Then
					For j = 0 To LibDataSerial(i).CommandStrings.Count - 1
						If LibDataSerial(i).CommandStrings(j).Replace(" ", "") = CommandString.Replace(" ", "") Then Return LibDataSerial(i).CommandNames(j)
					Next
				End If
			Next
		Catch ex As Exception
			Return ""
		End Try
		Return ""
	End Function
	''' <summary>
	''' IR counterpart of the index overload, with the same space-insensitive match and "" on any
	''' exception.
	''' </summary>
	Public Function GetIRCommandName(IRLibraryIndex As Integer, CommandString As String) As String
		'find command name from command string
		Try
			For j = 0 To LibDataIR(IRLibraryIndex).CommandStrings.Count - 1
				If LibDataIR(IRLibraryIndex).CommandStrings(j).Replace(" ", "") = CommandString.Replace(" ", "") Then Return LibDataIR(IRLibraryIndex).CommandNames(j)
			Next
		Catch ex As Exception
		End Try
		Return ""
	End Function
	Public Function GetIRCommandName(Model As String, CommandString As String) As String
		'find command name from command string
		Try
			For i = 0 To LibDataIR.Count - 1
				If LibDataIR(i).Models.Contains(Model) Then
					For j = 0 To LibDataIR(i).CommandStrings.Count - 1
						If LibDataIR(i).CommandStrings(j).Replace(" ", "") = CommandString.Replace(" ", "") Then Return LibDataIR(i).CommandNames(j)
					Next
				End If
			Next
		Catch ex As Exception
			Return ""
		End Try
		Return ""
	End Function
	''' <summary>
	''' Builds one structConditional per command whose name contains "Request" and attaches every
	''' "Return" command with the same prefix. Example: "Power/Request" gives prefix "Power", and
	''' "Power/Return On" cut at "/Return" also gives "Power", so it is attached. IR devices always
	''' get False.
	''' </summary>
	Public Function GetConditionalListFromDevice(ByRef ConditionalList As structConditional(), Manufacturer As String, Model As String, Type As String) As Boolean
		'1=serial 2=ethernet 3=ir
		Dim Index As Integer
		Dim LibraryType As Integer = -1
		If Type = "Serial" Or Type = "RS232" Then
			Index = LibraryHelpers.GetSerialLibraryIndex(Manufacturer, Model)
			LibraryType = 1
		ElseIf Type = "IR" Then
			Return False
		ElseIf Type = "Ethernet" Or Type = "IP" Then
			Index = LibraryHelpers.GetEthernetLibraryIndex(Manufacturer, Model)
			LibraryType = 2
		End If
		If Index = -1 Then Return False
		If LibraryType = 1 AndAlso IsNothing(LibDataSerial(Index).CommandStrings) Then
			Return False
		End If
		If LibraryType = 2 AndAlso IsNothing(LibDataEthernet(Index).CommandStrings) Then
			Return False
		End If
		' An unknown Type leaves LibraryType at -1 and Index at 0, so the Index check passes;
		' CommandCount staying -1 is what rejects it.
		Dim CommandCount As Integer = -1
		If LibraryType = 1 Then
			CommandCount = LibDataSerial(Index).CommandStrings.Count
		ElseIf LibraryType = 2 Then
			CommandCount = LibDataEthernet(Index).CommandStrings.Count
		End If
		If CommandCount < 0 Then Return False
		Dim RequestCommandNames As New List(Of String)
		Dim RequestCommandValues As New List(Of String)
		Dim ReturnCommandNames As New List(Of String)
		Dim ReturnCommandValues As New List(Of String)
		For i = 0 To CommandCount - 1
			If LibraryType = 1 Then
				' InStr returns a position, and any non-zero position counts as True, so "Request"
				' may appear anywhere in the name. A name holding both words goes into both lists.
				If InStr(LibDataSerial(Index).CommandNames(i), "Request") Then
					RequestCommandNames.Add(LibDataSerial(Index).CommandNames(i))
					RequestCommandValues.Add(LibDataSerial(Index).CommandStrings(i))
				End If
				If InStr(LibDataSerial(Index).CommandNames(i), "Return") Then
					ReturnCommandNames.Add(LibDataSerial(Index).CommandNames(i))
					ReturnCommandValues.Add(LibDataSerial(Index).CommandStrings(i))
				End If
			ElseIf LibraryType = 2 Then
				If InStr(LibDataEthernet(Index).CommandNames(i), "Request") Then
					RequestCommandNames.Add(LibDataEthernet(Index).CommandNames(i))
					RequestCommandValues.Add(LibDataEthernet(Index).CommandStrings(i))
				End If
				If InStr(LibDataEthernet(Index).CommandNames(i), "Return") Then
					ReturnCommandNames.Add(LibDataEthernet(Index).CommandNames(i))
					ReturnCommandValues.Add(LibDataEthernet(Index).CommandStrings(i))
				End If
			End If
		Next
		If RequestCommandNames.Count = 0 Then Return False
		If ReturnCommandNames.Count = 0 Then Return False
		' The array passed in must not be Nothing; its old content is dropped by the ReDim to one
		' slot per request command.
		If IsNothing(ConditionalList) Then Return False
		ReDim ConditionalList(RequestCommandNames.Count - 1)
		For i = 0 To RequestCommandNames.Count - 1
			ConditionalList(i).Manufacturer = Manufacturer
			ConditionalList(i).Model = Model
			ConditionalList(i).RequestCommand = RequestCommandValues(i)
			ConditionalList(i).RequestName = RequestCommandNames(i)
			ConditionalList(i).ReturnName = New List(Of String)
			ConditionalList(i).ReturnCommand = New List(Of String)
			' Return names without "/Return" are skipped, and their prefix must equal the request
			' name with "/Request" removed.
			Dim tmpName = RequestCommandNames(i).Replace("/Request", "")
			For j = 0 To ReturnCommandNames.Count - 1
				Dim tmpSearchName As String = ReturnCommandNames(j)
				If InStr(tmpSearchName, "/Return") = 0 Then Continue For
				tmpSearchName = Mid(tmpSearchName, 1, InStr(tmpSearchName, "/Return") - 1)
				If tmpSearchName = tmpName Then
					ConditionalList(i).ReturnName.Add(ReturnCommandNames(j))
					ConditionalList(i).ReturnCommand.Add(ReturnCommandValues(j))
				End If
			Next
		Next
		Return True
	End Function

	''' <summary>
	''' Hex forces the text to a number and throws on text that isn't numeric, which clears the box
	''' in the Catch. Numeric text above 255 also clears the box.
	''' </summary>
	Public Function CheckValidIPValue(ByRef value As TextBox) As Boolean
		If value.Text = "" Then Return False
		Dim CheckStr As String = value.Text
		Try
			'if converts to hex fine, its fine
			CheckStr = Hex(CheckStr)
			If value.Text <= 255 Then
				Return True
			Else
				value.Text = ""
				Return False
			End If

		Catch ex As Exception
			value.Text = ""
			Return False
		End Try
	End Function


	''' <summary>
	''' Every entry is checked and later matches overwrite earlier ones, so the last match wins.
	''' Codes below 100 also match the "KPxx2" entry. "V1.23" comes back as "1.23", and an exception
	''' keeps the match found so far.
	''' </summary>
	Public Function GetLatestFirmwareVersion(ProductCode As Integer) As String
		'requires ProductCode valued firmware file. If ProductCode value
		'is not defined for this particular device, return ""
		If IsNothing(FWDownload) Then Return ""
		Dim SpecDownloadList As String = ""
		Try
			For i = 0 To FWDownload.Count - 1
				'"KPxx2" is for ProductCode that is less than 100
				If FWDownload(i).Product = "KPxx2" And ProductCode < 100 Then SpecDownloadList = FWDownload(i).FW
				'Check each firmware product with each data products to find matching product name
				If GetProductID(FWDownload(i).Product) = ProductCode Then SpecDownloadList = FWDownload(i).FW
			Next
		Catch ex As Exception
		End Try
		Return SpecDownloadList.Replace("v", "").Replace("V", "")
	End Function
	Public Function GetFirmwareFilename(ProductText As String, Version As String) As String
		'ProductText = "KP423" as example
		If IsNothing(FWDownload) Then Return ""
		If FWDownload.Length = 0 Then Return ""

		'Firmware filename setting
		If ProductText = "RC1" Or Mid(ProductText, 1, 2) = "KP" And Not ProductText = "KPEM" Then ProductText = "KPxx"
		Version = Version.Replace("V", "").Replace("v", "")
		Dim filename As String = My.Settings.FirmwareFilePath & "\" & ProductText & " v" & Version & ".bin"
		If Not System.IO.File.Exists(filename) Then Return ""

		Return filename
	End Function
	Public Function GetFirmwareFilename(ProductCode As Integer, Version As String) As String
		Return GetFirmwareFilename(GetProductText(ProductCode), Version)
	End Function

	''' <summary>
	''' Bytes up to the first CR go into VersionString; with no CR the result is -1. Only the CR
	''' ends that line, so any byte after it, including a LF, is read as data. The caller must size
	''' program_Buffer with 52 columns and enough rows, or the overflow is caught and -1 returned.
	''' An OpenRead failure is outside the Try and reaches the caller.
	''' </summary>
	Public Function LoadFirmwareFile(fn As String, ByRef program_Buffer As Byte(,)) As Integer

		Dim BW As Byte
		Dim FS As System.IO.FileStream = System.IO.File.OpenRead(fn)
		Dim total_lines As Integer
		Dim VersionString As String = ""
		Dim byteOrder As Integer

		Try
			'READ VERSION INFO HERE (IF EXISTS)
			Do While (FS.Position <> FS.Length)    'read version string
				BW = CType(FS.ReadByte, Byte)
				If BW = 13 Then  'cr/lf, keep this line
					GoTo ReadData
				Else
					VersionString = VersionString & Chr(BW)
				End If
			Loop
			Return -1

ReadData:
			' Each row holds 48 data bytes in columns 4 to 51. Columns 0 to 2 get fixed bytes, and
			' column 3 gets a counter cycling 1 to 4 that continues through the padding rows.
			Dim bytecount As Integer = 4
			total_lines = 0
			byteOrder = 1
			Do While (FS.Position <> FS.Length)
				BW = CType(FS.ReadByte, Byte)
				program_Buffer(total_lines, bytecount) = BW
				bytecount += 1
				If bytecount = 52 Then
					program_Buffer(total_lines, 0) = &H57
					program_Buffer(total_lines, 1) = &H52
					program_Buffer(total_lines, 2) = &H42
					program_Buffer(total_lines, 3) = byteOrder
					byteOrder = byteOrder + 1
					If byteOrder = 5 Then byteOrder = 1
					bytecount = 4
					total_lines = total_lines + 1
				End If
			Loop
			' The last row is padded with FF. When the data is an exact multiple of 48 this adds a
			' whole FF row, because bytecount has already wrapped to 4.
			Do While bytecount < 52
				program_Buffer(total_lines, bytecount) = &HFF
				bytecount += 1
			Loop
			program_Buffer(total_lines, 0) = &H57
			program_Buffer(total_lines, 1) = &H52
			program_Buffer(total_lines, 2) = &H42
			program_Buffer(total_lines, 3) = byteOrder
			byteOrder = byteOrder + 1
			If byteOrder = 5 Then byteOrder = 1
			' Rows are added until the count is a multiple of 4, and the result is the last row
			' index. Example: 100 data bytes fill rows 0 and 1 and 4 bytes of row 2, row 3 is all
			' FF, and 3 is returned.
			Do Until (total_lines + 1) Mod 4 = 0
				total_lines = total_lines + 1
				program_Buffer(total_lines, 0) = &H57
				program_Buffer(total_lines, 1) = &H52
				program_Buffer(total_lines, 2) = &H42
				program_Buffer(total_lines, 3) = byteOrder
				byteOrder = byteOrder + 1
				If byteOrder = 5 Then byteOrder = 1
				Dim tmpColumn As Integer
				For tmpColumn = 4 To 51
					program_Buffer(total_lines, tmpColumn) = &HFF
				Next
			Loop

			FS.Close()
			Return total_lines
		Catch ex As Exception
			Return -1
		Finally
			FS.Close()
		End Try
	End Function

	''' <summary>
	''' CommandString is hex text turned into bytes. Types 1 to 7 add the checksum as two hex digits
	''' and also change the caller's variable, since CommandString is ByRef. Types below 1 or
	''' unknown types return the text unchanged. An exception, such as too few bytes for a fixed
	''' range, returns the text without a checksum, because appending happens only after the loop.
	''' </summary>
	Public Function CalculateChecksum(ByRef CommandString As String, Checksum As Integer) As String
		If Checksum < 1 Then Return CommandString
		Try
			Dim CheckByte() As Byte
			CheckByte = Hex2ByteArray(CommandString)
			Dim CheckSum2 As Integer = 0
			Select Case Checksum
				Case 1 'sum all bytes except first, mod 256
					' Subtracting 256 keeps the sum within a byte. Example: bytes 02 10 F0 sum
					' 10+F0 = 0x100, so "00" is appended.
					For x = 1 To CheckByte.Length - 1
						CheckSum2 += CheckByte(x)
						If CheckSum2 > 255 Then CheckSum2 -= 256
					Next
					CommandString &= Hex(CheckSum2).PadLeft(2, "0")
					Return CommandString
				Case 2 'xor all bytes except first, add 0d to end
					For x = 1 To 16
						CheckSum2 = CheckSum2 Xor CheckByte(x)
					Next
					CommandString &= Hex(CheckSum2).PadLeft(2, "0") & "0D"
					Return CommandString
				Case 3 'sum all bytes, mod 256
					For x = 0 To 9
						CheckSum2 += CheckByte(x)
						If CheckSum2 > 255 Then CheckSum2 -= 256
					Next
					CommandString &= Hex(CheckSum2).PadLeft(2, "0")
					Return CommandString
				Case 4 'OR all bytes except first, add 9a to end
					For x = 1 To 5
						CheckSum2 = CheckSum2 Or CheckByte(x)
					Next
					CommandString &= Hex(CheckSum2).PadLeft(2, "0") & "9A"
					Return CommandString
				Case 5 'XOR bytes 1-4, no end addition
					For x = 0 To 3
						CheckSum2 = CheckSum2 Xor CheckByte(x)
					Next
					CommandString &= Hex(CheckSum2).PadLeft(2, "0")
					Return CommandString
				Case 6 'sum first 6 bytes, mod 256, no end addition
					For x = 0 To 5
						CheckSum2 += CheckByte(x)
						If CheckSum2 > 255 Then CheckSum2 -= 256
					Next
					CommandString &= Hex(CheckSum2).PadLeft(2, "0")
					Return CommandString
				Case 7 'used by Onkyo, sum bytes except first 3, mod 256, insert in command string instead of append
					For x = 3 To 5
						CheckSum2 += CheckByte(x)
						If CheckSum2 > 255 Then CheckSum2 -= 256
					Next
					' The sum of bytes 3 to 5 is placed after the first 12 characters rather than
					' appended.
					CommandString = Mid(CommandString, 1, 12) & Hex(CheckSum2).PadLeft(2, "0") & Mid(CommandString, 13)
					Return CommandString
			End Select
			Return CommandString
		Catch ex As Exception
			Return CommandString
		End Try
	End Function
	''' <summary>
	''' If the caret is not at the end it is moved there and True is returned. Digits, Delete, Tab,
	''' and Backspace with a selection return False; any other unlisted key returns True.
	''' </summary>
	Public Function CheckIPKeyPress(key As Integer, ByRef txt As TextBox) As Boolean
		Dim len As Byte = txt.SelectionStart

		If len <> txt.Text.Length Then
			txt.SelectionStart = txt.Text.Length
			Return True
		End If

		If key > 47 And key < 58 Then
			Return False
		ElseIf key = 8 Then
			If txt.SelectionLength > 0 Then Return False
			If len > 0 Then
				' Backspace just after a dot removes the dot and the character before it. Example:
				' "192." becomes "19".
				If Mid(txt.Text, len, 1) = "." Then
					txt.Text = txt.Text.Remove(len - 2, 2)
					txt.SelectionStart = len - 2
					Return True
				Else
					Return False
				End If
			Else
				Return False
			End If
		ElseIf key = 127 Then
			Return False
			'DELETE button
		ElseIf key = 9 Then
			Return False
			'TAB button
		ElseIf key = 46 Then
			'"." button
			If txt.Text = "" Then Return True
			If Mid(txt.Text, txt.Text.Length, 1) = "." Then Return True
			Dim dot_count As Byte = 0
			For i = 1 To txt.Text.Length
				If Mid(txt.Text, i, 1) = "." Then
					dot_count += 1
				End If
			Next
			' A dot gives False only when the text is not empty, doesn't end in a dot, and has
			' other than three dots.
			If dot_count = 3 Then
				Return True
			Else
				Return False
			End If
		Else
			Return True
		End If

	End Function
	''' <summary>
	''' Only the part after the last dot is checked, and only while the caret is at the end. Above
	''' 255 that part is removed. Above 25 no third digit can stay within 255, so a dot is appended
	''' unless there are already three. True comes back only for a finished fourth part.
	''' </summary>
	Public Function HandleIPAddressTyping(txt As TextBox) As Boolean
		If txt.Text = "" Then Return False
		If txt.SelectionStart <> txt.Text.Length Then Return False
		Dim tmp As String = txt.Text
		Dim tmp_front As String = ""
		If InStr(tmp, ".") > 0 Then
			tmp_front = Mid(tmp, 1, InStrRev(tmp, "."))
			If tmp_front = tmp Then
				tmp = ""
			Else
				tmp = Mid(tmp, InStrRev(tmp, ".") + 1)
			End If
		End If

		'Error looks like "192..168.0", Farthest Dot is empty ("") because two "..", return blank string("")
		If tmp = "" Then Return False

		' Comparing the text with a number converts it to a number. Example: "192.168.30" has last
		' part 30 and two dots, so it becomes "192.168.30." with the caret at the end. "25" is
		' left alone, since "255" is still possible.
		If tmp > 255 Then
			txt.Text = tmp_front
			txt.SelectionStart = txt.Text.Length
			Return False
		ElseIf tmp > 25 Then
			Dim dot_count As Byte = 0
			For i = 1 To txt.Text.Length
				If Mid(txt.Text, i, 1) = "." Then
					dot_count += 1
				End If
			Next
			If dot_count = 3 Then
				Return True
			Else
				txt.Text += "."
				txt.Select(txt.Text.Length, 0)
				Return False
			End If
		Else
			Return False
		End If
	End Function

End Module
