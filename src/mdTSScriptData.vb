Option Strict On
Option Explicit On

Module mdTSScriptData
    Public Structure TSScriptData
        Dim ID As UInt16
        Dim Length As UInt16
        Dim Data() As Byte
    End Structure

    ''' <summary>
    ''' Creates the byte list when the entry has none, so the first record can be appended to an
    ''' empty script.
    ''' </summary>
    Public Function AddToEventScript(ByRef EventScript As clsTSDataFileEntry, ByVal ScriptData As TSScriptData) As Boolean
        Dim ESD As List(Of Byte) = EventScript.DataBytes
        If IsNothing(ESD) Then
            ESD = New List(Of Byte)
        End If

        'Add the script for the provided data on to the end of the existing data
        ESD.AddRange(CompileScriptData(ScriptData))

        'Store changes back
        EventScript.DataBytes = ESD
        ' DataLength is kept equal to the byte count, because GetEventScriptUsage totals
        ' DataLength and never reads the bytes.
        EventScript.DataLength = CUInt(ESD.Count)
        Return True
    End Function

    Public Function RemoveFromEventScript(ByRef EventScript As clsTSDataFileEntry, Index As ListBox.SelectedIndexCollection) As Boolean
        'Get the current event data
        Dim EventData As List(Of TSScriptData) = GetEventScriptData(EventScript)

        'Remove the data
        If Index.Count = 0 Then
            Return False
        Else
            ' Removing from the last selected index backwards keeps the positions of the records
            ' not yet removed unchanged.
            For n = Index.Count - 1 To 0 Step -1
                EventData.RemoveAt(Index.Item(n))
            Next
        End If

        'Get the new data
        Dim NewEventData As New List(Of Byte)
        ' Rebuilds the whole byte stream from the remaining records, so removing every record
        ' leaves zero bytes.
        If EventData.Count > 0 Then
            For n = 0 To EventData.Count - 1
                NewEventData.AddRange(CompileScriptData(EventData(n)))
            Next n
        End If

        EventScript.DataBytes = NewEventData
        EventScript.DataLength = CUInt(NewEventData.Count)
        Return True
    End Function

    ''' <summary>
    ''' Returns an empty list when there is no data, and Nothing when a header or payload runs past
    ''' the end. An empty array also returns an empty list.
    ''' </summary>
    Public Function GetEventScriptData(EventScript As clsTSDataFileEntry) As List(Of TSScriptData)
        Dim Data As New List(Of TSScriptData)
        If IsNothing(EventScript.Data) OrElse EventScript.Data.Length = 0 Then
            Return Data
        Else
            Dim Bytes() As Byte = EventScript.Data
            Dim n As Integer = 0
            Do
                If CUInt(Bytes.Count) - CUInt(n) < 4 Then
                    'See if there is enough data for a header
                    Return Nothing
                End If

                'Get the length of this data 
                Dim L As UInt16 = CUShort((CUShort(Bytes(n + 2)) * 256) + CUShort(Bytes(n + 3)))

                'If insufficient data, return nothing
                If CUInt(Bytes.Count) - CUInt(n + 4) < CUInt(L) Then
                    Return Nothing
                End If

                'Create the data 
                Dim D As New TSScriptData
                ' Big-endian, e.g. bytes 01 02 00 03 AA BB CC give ID 258, Length 3 and payload AA
                ' BB CC.
                D.ID = CUShort((CUShort(Bytes(n)) * 256) + CUShort(Bytes(n + 1)))
                D.Length = L
                n += 4US

                'Grab the data
                If L > 0 Then
                    ' A zero-length record leaves D.Data as Nothing.
                    ReDim D.Data(L - 1US)
                    Array.Copy(Bytes, n, D.Data, 0, L)
                    n += L
                End If

                Data.Add(D)

            Loop Until CUInt(n) = CUInt(Bytes.Count)

            Return Data
        End If
    End Function

    Public Function GetEventScriptUsage(Scripts As List(Of clsTSDataFileEntry)) As UInt64
        Dim TotalUsage As UInt64 = 0US
        If Scripts.Count = 0 Then
            Return TotalUsage
        End If

        For Each Script In Scripts
            ' Each script counts 10 bytes plus its DataLength, e.g. scripts of 6 and 0 bytes total
            ' 26.
            TotalUsage = CULng(TotalUsage + 10 + Script.DataLength)
        Next

        Return TotalUsage
    End Function

    Private Function CompileScriptData(ScriptData As TSScriptData) As List(Of Byte)
        Dim DListB() As Byte
        Dim CompiledData As New List(Of Byte)

        'Data ID
        DListB = BitConverter.GetBytes(ScriptData.ID)
        ' On a little-endian machine BitConverter puts the low byte at index 0, so writing index 1
        ' first gives big-endian order, matching the parser.
        CompiledData.Add(DListB(1))
        CompiledData.Add(DListB(0))

        'Data Length
        DListB = BitConverter.GetBytes(ScriptData.Length)
        CompiledData.Add(DListB(1))
        CompiledData.Add(DListB(0))

        ' The header length comes from the Length field and the whole Data array is appended, so
        ' the two must agree or later records misalign when parsed.
        If ScriptData.Length > 0 Then
            'Data
            CompiledData.AddRange(ScriptData.Data)
        End If

        Return CompiledData
    End Function

End Module
