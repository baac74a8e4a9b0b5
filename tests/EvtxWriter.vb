Imports System.IO
Imports System.Text

''' <summary>One event for EvtxWriter.</summary>
Public Class EvtxEvent
    ''' <summary>
    ''' Encoded with Encoding.Unicode.GetBytes, so it has no default and must be set, since a
    ''' Nothing string throws there.
    ''' </summary>
    Public Provider As String
    ''' <summary>
    ''' Converted with CUShort, so it must lie in 0 to 65535 or the conversion throws an
    ''' OverflowException; Level below likewise goes through CByte and must fit 0 to 255.
    ''' </summary>
    Public EventId As Integer
    Public Level As Integer
    ''' <summary>
    ''' Written through ToFileTimeUtc, which converts a Local-kind value to UTC first and throws for
    ''' times before the FILETIME epoch.
    ''' </summary>
    Public TimeUtc As DateTime
    Public Computer As String = "SRV1"
    ''' <summary>
    ''' Each string becomes one Data element; with the empty default, EventData is written with no
    ''' children.
    ''' </summary>
    Public Data As String() = {}
End Class

''' <summary>
''' Writes a minimal Windows XML event log (.evtx): the file header, then 64 KiB chunks of records,
''' one record an event. Each record's binary XML is a template instance whose definition follows
''' inline (System/Provider@Name, EventID, Level, TimeCreated@SystemTime, EventRecordID, Computer
''' and EventData/Data elements) with the event's values substituted into it.
''' </summary>
Public Module EvtxWriter

    ''' <summary>
    ''' Standard reflected CRC-32 table, built when the module is first used; both header checksums
    ''' depend on it.
    ''' </summary>
    Private ReadOnly CrcTable As UInteger() = MakeCrcTable()

    ''' <summary>
    ''' Chunks are built in memory first because the file header needs their count; event i gets
    ''' record id i + 1.
    ''' </summary>
    Public Sub Write(ByVal path As String, ByVal events As IList(Of EvtxEvent))
        Dim chunks As New List(Of Byte())
        Dim i As Integer = 0
        ' A Do...Loop While runs at least once, so an empty list still yields one chunk with no
        ' records.
        Do
            chunks.Add(WriteChunk(events, i))
        Loop While i < events.Count
        ' The header is a zero-filled 4096-byte block; the writer wraps fh itself, so fields land
        ' straight in the array.
        Dim fh(4095) As Byte
        Dim fw As New BinaryWriter(New MemoryStream(fh))
        fw.Write(Encoding.ASCII.GetBytes("ElfFile" & ChrW(0)))
        ' chunks.Count - 1 is the index of the last chunk, counting chunks from 0.
        fw.Write(0L) : fw.Write(CLng(chunks.Count - 1))
        ' One past the highest record id: with three events the ids run 1 to 3 and 4 is written.
        fw.Write(CLng(events.Count + 1))
        fw.Write(128)
        fw.Write(CShort(1)) : fw.Write(CShort(3))
        ' 4096 matches the size of fh; the chunk count is 16-bit, so CShort throws beyond 32767
        ' chunks.
        fw.Write(CShort(4096)) : fw.Write(CShort(chunks.Count))
        ' The checksum covers bytes 0 to 119 and is stored at 124, outside that range, so storing
        ' it cannot change it.
        BitConverter.GetBytes(Crc32(fh, {0, 120})).CopyTo(fh, 124)
        Using f As FileStream = File.Create(path)
            f.Write(fh, 0, fh.Length)
            For Each c As Byte() In chunks
                f.Write(c, 0, c.Length)
            Next
        End Using
    End Sub

    ' Writes the events from index next on into one 64 KiB chunk, as many as fit.
    Private Function WriteChunk(ByVal events As IList(Of EvtxEvent), ByRef [next] As Integer) As Byte()
        Dim chunk As New MemoryStream()
        Dim w As New BinaryWriter(chunk)
        ' Reserves the 512-byte chunk header, filled in last; every offset written by WriteRecord
        ' and Node is a position in this stream, so it counts from the chunk's start.
        w.Write(New Byte(511) {})
        Dim first As Integer = [next]
        Dim lastRecord As Long = 512
        Do While [next] < events.Count
            Dim start As Long = chunk.Position
            WriteRecord(w, [next] + 1, events([next]))
            ' A record crossing the 64 KiB boundary is cut off again and next is not advanced,
            ' leaving that event for the next chunk.
            If chunk.Position > 65536 Then
                chunk.SetLength(start)
                Exit Do
            End If
            lastRecord = start
            [next] += 1
        Loop
        ' End of the written records, where the unused space begins; with no records it is 512.
        Dim freeSpace As Long = chunk.Length
        ' Growing a MemoryStream zero-fills the new bytes, so the padding reads as zeros.
        chunk.SetLength(65536)
        Dim c As Byte() = chunk.ToArray()
        Dim h As New BinaryWriter(New MemoryStream(c))
        h.Write(Encoding.ASCII.GetBytes("ElfChnk" & ChrW(0)))
        ' next is now the index of the first unwritten event, which equals the id of the last
        ' written one: from index 0 with three records this writes 1 and 3.
        h.Write(CLng(first + 1)) : h.Write(CLng([next]))
        ' The same pair again, as record numbers and ids coincide here.
        h.Write(CLng(first + 1)) : h.Write(CLng([next]))
        h.Write(128)
        h.Write(CInt(lastRecord))
        h.Write(CInt(freeSpace))
        ' Checksum of the record bytes from 512 to their end, 0 when there are none; it lies
        ' inside the range the header checksum covers, so it must be written first.
        h.Write(Crc32(c, {512, CInt(freeSpace - 512)}))
        ' Covers 0 to 119 and 128 to 511, skipping the bytes that hold this checksum at 124.
        BitConverter.GetBytes(Crc32(c, {0, 120}, {128, 384})).CopyTo(c, 124)
        Return c
    End Function

    ''' <summary>
    ''' Appends one record at the stream's position: a fixed prefix, a binary XML body, and the
    ''' record size repeated at the end.
    ''' </summary>
    Private Sub WriteRecord(ByVal w As BinaryWriter, ByVal id As Long, ByVal ev As EvtxEvent)
        Dim start As Long = w.BaseStream.Position
        ' Size placeholder at start + 4, patched once the whole record is known.
        w.Write(&H2A2A)
        w.Write(0)
        w.Write(id)
        w.Write(ev.TimeUtc.ToFileTimeUtc())
        ' Values in the order substitutions are created; a substitution refers to its value only
        ' by index here.
        Dim values As New List(Of KeyValuePair(Of Byte, Byte()))
        ' Each call appends a value and returns a substitution at its index: Provider's Name is 0,
        ' EventID 1, Level 2, SystemTime 3, EventRecordID 4, Computer 5, Data strings from 6 on.
        Dim Value = Function(type As Byte, bytes As Byte()) As Node
                        values.Add(New KeyValuePair(Of Byte, Byte())(type, bytes))
                        Return New Node(values.Count - 1, type)
                    End Function
        Dim sys As New Node("System")
        ' Each type code is paired with its value's byte form: UTF-16 text for 1, two bytes for 6,
        ' one for 4, eight for &H11 and &HA.
        sys.Add(New Node("Provider").Attr("Name", Value(1, Encoding.Unicode.GetBytes(ev.Provider))))
        sys.Add(New Node("EventID").Add(Value(6, BitConverter.GetBytes(CUShort(ev.EventId)))))
        sys.Add(New Node("Level").Add(Value(4, New Byte() {CByte(ev.Level)})))
        sys.Add(New Node("TimeCreated").Attr("SystemTime", Value(&H11, BitConverter.GetBytes(ev.TimeUtc.ToFileTimeUtc()))))
        sys.Add(New Node("EventRecordID").Add(Value(&HA, BitConverter.GetBytes(CULng(id)))))
        sys.Add(New Node("Computer").Add(Value(1, Encoding.Unicode.GetBytes(ev.Computer))))
        Dim data As New Node("EventData")
        For Each s As String In ev.Data
            data.Add(New Node("Data").Add(Value(1, Encoding.Unicode.GetBytes(s))))
        Next
        Dim root As New Node("Event")
        root.Add(sys)
        root.Add(data)

        ' A fragment holding one template instance, its definition inline, then the values.
        w.Write(New Byte() {&HF, 1, 1, 0})
        w.Write(CByte(&HC))
        w.Write(CByte(1))
        ' A fresh GUID per record, so no two records share a template; its first four bytes double
        ' as the template id.
        Dim guid As Byte() = System.Guid.NewGuid().ToByteArray()
        w.Write(BitConverter.ToInt32(guid, 0))
        ' Points just past this field, where the definition follows inline: the zero, the GUID,
        ' then its size.
        w.Write(CInt(w.BaseStream.Position + 4))
        w.Write(0)
        w.Write(guid)
        ' Definition size, patched after the template's elements and end byte are written.
        Dim sizePos As Long = w.BaseStream.Position
        w.Write(0)
        w.Write(New Byte() {&HF, 1, 1, 0})
        root.WriteTo(w)
        w.Write(CByte(0))
        Node.Patch(w, sizePos)
        ' The value count, then one descriptor per value (byte length, type, a zero byte), then
        ' the value bytes, all in index order.
        w.Write(values.Count)
        For Each v As KeyValuePair(Of Byte, Byte()) In values
            ' A 16-bit byte count, so one string value holds at most 32767 UTF-16 characters
            ' before CUShort throws.
            w.Write(CUShort(v.Value.Length))
            w.Write(v.Key)
            w.Write(CByte(0))
        Next
        For Each v As KeyValuePair(Of Byte, Byte()) In values
            w.Write(v.Value)
        Next
        w.Write(CByte(0))
        ' Counts the trailing 4-byte copy too: a record with 200 bytes before it reports 204.
        Dim size As Integer = CInt(w.BaseStream.Position - start + 4)
        w.Write(size)
        Dim endPos As Long = w.BaseStream.Position
        ' Writes the same size into the placeholder, then returns to the end so the next record
        ' follows.
        w.BaseStream.Position = start + 4
        w.Write(size)
        w.BaseStream.Position = endPos
    End Sub

    ''' <summary>An element, or the substitution of one of the record's values.</summary>
    Private Class Node
        Private ReadOnly Name As String
        ''' <summary>
        ''' -1 marks an element; an index of 0 or more marks a substitution.
        ''' </summary>
        Private ReadOnly SubIndex As Integer = -1
        Private ReadOnly SubType As Byte
        Private ReadOnly attrs As New List(Of KeyValuePair(Of String, Node))
        Private ReadOnly children As New List(Of Node)

        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        Public Sub New(ByVal index As Integer, ByVal type As Byte)
            SubIndex = index
            SubType = type
        End Sub

        Public Function Attr(ByVal name As String, ByVal value As Node) As Node
            attrs.Add(New KeyValuePair(Of String, Node)(name, value))
            Return Me
        End Function

        ''' <summary>
        ''' Returning Me lets New Node(...).Add(...) hand the element, not the child, to its parent.
        ''' </summary>
        Public Function Add(ByVal child As Node) As Node
            children.Add(child)
            Return Me
        End Function

        ''' <summary>
        ''' Writes depth first; each size is a placeholder patched once the content after it is in
        ''' place.
        ''' </summary>
        Public Sub WriteTo(ByVal w As BinaryWriter)
            ' A substitution writes only its index and type; its bytes go with the record's value
            ' list.
            If SubIndex >= 0 Then
                w.Write(CByte(&HD))
                w.Write(CUShort(SubIndex))
                w.Write(SubType)
                Return
            End If
            ' The opening token differs depending on whether an attribute list follows.
            w.Write(CByte(If(attrs.Count > 0, &H41, &H1)))
            w.Write(&HFFFFUS)
            Dim sizePos As Long = w.BaseStream.Position
            ' Element size, covering the name, attributes, content and closing token.
            w.Write(0)
            WriteName(w, Name)
            If attrs.Count > 0 Then
                Dim attrPos As Long = w.BaseStream.Position
                w.Write(0)
                For i As Integer = 0 To attrs.Count - 1
                    ' Every attribute but the last takes the token with the extra &H40 bit; the
                    ' last takes &H6 alone.
                    w.Write(CByte(If(i < attrs.Count - 1, &H46, &H6)))
                    WriteName(w, attrs(i).Key)
                    attrs(i).Value.WriteTo(w)
                Next
                Patch(w, attrPos)
            End If
            ' With no children a single token closes the element; otherwise one token opens
            ' content, the children follow in order and another token ends it.
            If children.Count = 0 Then
                w.Write(CByte(3))
            Else
                w.Write(CByte(2))
                For Each c As Node In children
                    c.WriteTo(w)
                Next
                w.Write(CByte(4))
            End If
            Patch(w, sizePos)
        End Sub

        ' Writes the size of what follows the 4-byte field at pos, up to here.
        Public Shared Sub Patch(ByVal w As BinaryWriter, ByVal pos As Long)
            ' Returns to the prior position so writing can continue: a field at 100 patched with
            ' the stream at 160 gets 56.
            Dim here As Long = w.BaseStream.Position
            w.BaseStream.Position = pos
            w.Write(CInt(here - pos - 4))
            w.BaseStream.Position = here
        End Sub

        ' The name's offset points just past itself, where the name follows inline.
        Private Shared Sub WriteName(ByVal w As BinaryWriter, ByVal s As String)
            w.Write(CInt(w.BaseStream.Position + 4))
            w.Write(0)
            ' Each character multiplies the hash by 65599 and adds its code, wrapping at 2^32;
            ' only the low 16 bits are stored. For "AB": 65, then 65 × 65599 + 66 = 4264001,
            ' stored as 4161.
            Dim hash As UInteger = 0
            For Each ch As Char In s
                ' The product is taken in 64 bits and masked, so CUInt never receives more than 32
                ' bits and does not throw.
                hash = CUInt((CULng(hash) * 65599UL + CULng(AscW(ch))) And &HFFFFFFFFUL)
            Next
            w.Write(CUShort(hash And &HFFFFUI))
            w.Write(CUShort(s.Length))
            w.Write(Encoding.Unicode.GetBytes(s))
            w.Write(CUShort(0))
        End Sub
    End Class

    Private Function MakeCrcTable() As UInteger()
        Dim t(255) As UInteger
        For n As UInteger = 0 To 255
            Dim c As UInteger = n
            For k As Integer = 0 To 7
                c = If((c And 1UI) <> 0, &HEDB88320UI Xor (c >> 1), c >> 1)
            Next
            t(CInt(n)) = c
        Next
        Return t
    End Function

    ' CRC-32 of the byte ranges given as {offset, count}.
    Private Function Crc32(ByVal b As Byte(), ParamArray ranges As Integer()()) As UInteger
        ' Ranges are fed as one stream, so the result is the CRC of their concatenation; a count
        ' of 0 adds nothing and a range past the array throws.
        Dim c As UInteger = &HFFFFFFFFUI
        For Each r As Integer() In ranges
            For i As Integer = r(0) To r(0) + r(1) - 1
                c = CrcTable(CInt((c Xor b(i)) And &HFFUI)) Xor (c >> 8)
            Next
        Next
        Return c Xor &HFFFFFFFFUI
    End Function

End Module
