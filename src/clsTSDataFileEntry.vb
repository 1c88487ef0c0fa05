''' <summary>
''' Holds one entry as a 10-byte header plus a data payload. Bytes 0 and 1 are single IDs. Bytes 2
''' to 5 hold a value, read either as two big-endian 16-bit words or as four raw bytes. Bytes 6 to 9
''' hold a big-endian 32-bit length. Every typed property reads and writes the same Header array, so
''' a write to Word1 also shows in VAL3, VAL2 and ValueBytes.
''' </summary>
Public Class clsTSDataFileEntry
    ''' <summary>
    ''' Header(9) declares indices 0 to 9, ten bytes, present from construction; Data stays Nothing
    ''' until it is set.
    ''' </summary>
    Public Header(9) As Byte
    Public Data() As Byte

    Public Property ID1 As Byte
        Get
            Return Header(0)
        End Get
        Set(value As Byte)
            Header(0) = value
        End Set
    End Property
    Public Property ID2 As Byte
        Get
            Return Header(1)
        End Get
        Set(value As Byte)
            Header(1) = value
        End Set
    End Property
    Public Property VAL3 As Byte
        Get
            Return Header(2)
        End Get
        Set(value As Byte)
            Header(2) = value
        End Set
    End Property
    Public Property VAL2 As Byte
        Get
            Return Header(3)
        End Get
        Set(value As Byte)
            Header(3) = value
        End Set
    End Property
    Public Property VAL1 As Byte
        Get
            Return Header(4)
        End Get
        Set(value As Byte)
            Header(4) = value
        End Set
    End Property
    Public Property VAL0 As Byte
        Get
            Return Header(5)
        End Get
        Set(value As Byte)
            Header(5) = value
        End Set
    End Property
    Public Property LEN3 As Byte
        Get
            Return Header(6)
        End Get
        Set(value As Byte)
            Header(6) = value
        End Set
    End Property
    Public Property LEN2 As Byte
        Get
            Return Header(7)
        End Get
        Set(value As Byte)
            Header(7) = value
        End Set
    End Property
    Public Property LEN1 As Byte
        Get
            Return Header(8)
        End Get
        Set(value As Byte)
            Header(8) = value
        End Set
    End Property
    Public Property LEN0 As Byte
        Get
            Return Header(9)
        End Get
        Set(value As Byte)
            Header(9) = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing links this value to Data: setting DataString or DataBytes leaves LEN3 to LEN0
    ''' unchanged, so the length and the data are set separately.
    ''' </summary>
    Public Property DataLength As UInt32
        Get
            Dim Temp As UInt32
            Temp = Header(6) * 16777216 + Header(7) * 65536 + Header(8) * 256 + Header(9)
            Return Temp
        End Get
        Set(value As UInt32)
            ' BitConverter gives the low byte first on a little-endian machine, so index 3 goes to
            ' Header(6) to keep the header big-endian.
            Dim ByteArray() As Byte = BitConverter.GetBytes(value)
            Header(6) = ByteArray(3)
            Header(7) = ByteArray(2)
            Header(8) = ByteArray(1)
            Header(9) = ByteArray(0)
        End Set
    End Property

    Public Property Word1 As UInt16
        Get
            Dim Temp As UInt16
            ' Header(2) = 18 and Header(3) = 52 give 18 * 256 + 52 = 4660, and setting Word1 to
            ' 4660 writes those same two bytes back.
            Temp = Header(2) * 256 + Header(3)
            Return Temp
        End Get
        Set(value As UInt16)
            Dim ByteArray() As Byte = BitConverter.GetBytes(value)
            Header(2) = ByteArray(1)
            Header(3) = ByteArray(0)
        End Set
    End Property

    Public Property Word2 As UInt16
        Get
            Dim Temp As UInt16
            Temp = Header(4) * 256 + Header(5)
            Return Temp
        End Get
        Set(value As UInt16)
            Dim ByteArray() As Byte = BitConverter.GetBytes(value)
            Header(4) = ByteArray(1)
            Header(5) = ByteArray(0)
        End Set
    End Property

    ''' <summary>
    ''' Returns a new array on each read, so changing it does not alter the header. Its byte order
    ''' matches the header, starting with the high byte of Word1.
    ''' </summary>
    Public Property ValueBytes As Byte()
        Get
            Dim ReturnArray(3) As Byte
            ReturnArray(0) = Header(2)
            ReturnArray(1) = Header(3)
            ReturnArray(2) = Header(4)
            ReturnArray(3) = Header(5)
            Return ReturnArray
        End Get
        Set(value As Byte())
            ' Nothing and arrays of any other length are ignored and the header is left as it was.
            If IsNothing(value) OrElse value.Length <> 4 Then
                Exit Property
            End If
            Header(2) = value(0)
            Header(3) = value(1)
            Header(4) = value(2)
            Header(5) = value(3)
        End Set
    End Property

    Public Property DataString As String
        Get
            Dim ReturnString As String
            Dim DataPos As Integer
            ' When Data is Nothing, Data.Length throws; the exception is caught and an empty
            ' string is returned.
            Try
                ReturnString = ""
                For DataPos = 0 To Data.Length - 1
                    ReturnString = ReturnString & Chr(Data(DataPos))
                Next
                Return ReturnString
            Catch ex As Exception
                Return ""
            End Try
        End Get
        Set(value As String)
            Dim StringPos As Integer
            ' Each character becomes one byte through Asc, and an empty string leaves a
            ' zero-length array.
            ReDim Data(value.Length - 1)
            For StringPos = 0 To value.Length - 1
                Data(StringPos) = Asc(Mid(value, StringPos + 1, 1))
            Next
        End Set
    End Property

    ''' <summary>
    ''' Both directions copy: the getter builds a new list from Data and the setter stores a new
    ''' array, so later edits to either list do not reach Data. Nothing maps to Nothing in both
    ''' directions.
    ''' </summary>
    Public Property DataBytes As List(Of Byte)
        Get
            If IsNothing(Data) Then
                Return Nothing
            Else
                Dim ReturnList As New List(Of Byte)
                ReturnList = Data.ToList
                Return ReturnList
            End If
        End Get
        Set(value As List(Of Byte))
            If IsNothing(value) Then
                Data = Nothing
            Else
                Data = value.ToArray()
            End If

        End Set
    End Property
End Class
