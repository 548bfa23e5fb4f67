' The BER encoding of the LDAP messages that the LDAP stand-in and the domain controller stand-in
' exchange (RFC 4511): definite lengths only.
Friend Module Ber

    ''' <summary>One element: the tag, the length of the joined parts, then the parts.</summary>
    Function Element(tag As Byte, ParamArray parts As Byte()()) As Byte()
        Dim content As New List(Of Byte)
        For Each part As Byte() In parts
            content.AddRange(part)
        Next
        Dim result As New List(Of Byte) From {tag}
        If content.Count < &H80 Then
            result.Add(CByte(content.Count))
        Else
            ' From 128 bytes on, the length is always two bytes (0x82), so content over 65535
            ' bytes throws on CByte, though BER allows longer lengths.
            result.AddRange(New Byte() {&H82, CByte(content.Count >> 8), CByte(content.Count And &HFF)})
        End If
        result.AddRange(content)
        Return result.ToArray()
    End Function

    Sub Send(stream As Stream, message As Byte())
        stream.Write(message, 0, message.Length)
        stream.Flush()
    End Sub

    Function ReadElement(stream As Stream) As (Tag As Byte, Content As Byte())
        ' Only one-byte tags are read, unlike BER, which also has multi-byte high tag numbers.
        Dim tag As Byte = ReadByte(stream)
        Dim length As Integer = ReadByte(stream)
        If length >= &H80 Then
            Dim count As Integer = length And &H7F
            length = 0
            For index As Integer = 1 To count
                length = (length << 8) Or ReadByte(stream)
            Next
        End If
        Dim content(length - 1) As Byte
        Dim offset As Integer = 0
        While offset < length
            Dim read As Integer = stream.Read(content, offset, length - offset)
            If read = 0 Then Throw New EndOfStreamException()
            offset += read
        End While
        Return (tag, content)
    End Function

    ''' <summary>The elements that a constructed element's content holds.</summary>
    Function Children(content As Byte()) As List(Of (Tag As Byte, Content As Byte()))
        Dim result As New List(Of (Tag As Byte, Content As Byte()))
        Using stream As New MemoryStream(content)
            While stream.Position < stream.Length
                result.Add(ReadElement(stream))
            End While
        End Using
        Return result
    End Function

    Private Function ReadByte(stream As Stream) As Byte
        Dim value As Integer = stream.ReadByte()
        If value < 0 Then Throw New EndOfStreamException()
        Return CByte(value)
    End Function

End Module
