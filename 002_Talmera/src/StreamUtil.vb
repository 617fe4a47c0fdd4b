' Moves raw bytes between arrays, files and streams, reads a whole stream into a byte array or a
' string, and wraps Deflate compression in memory. getStandardStringFromStream relies on
' getBytesFromStream, and CompressDeflate and DeCompressDeflate are inverses, so compressed output
' fed back in yields the original bytes. Both Deflate helpers catch every exception and return
' Nothing instead, so callers must check for Nothing.
Imports System.IO
Imports System.IO.Compression

Public Module StreamUtil

    ''' <summary>
    ''' FileMode.Create truncates an existing file, so afterwards the file holds exactly data; the
    ''' Using block closes the stream even if Write throws.
    ''' </summary>
    Public Sub exporterDataDansFichier(data As Byte(), filePath As String)
        Using s As FileStream = New FileStream(filePath, FileMode.Create)
            s.Write(data, 0, data.Length)
            s.Close()
        End Using
    End Sub

    ' Read all bytes from source stream and write them to the destination stream sequentially
    Public Sub CopyTo(ByRef input As Stream, ByRef output As Stream)
        ' New Byte(16384) gives the upper bound, so the buffer holds 16385 bytes. Read returns 0
        ' only at end of stream, which ends the loop, and each partial read is written with its
        ' own count.
        Dim buffer = New Byte(16384) {}
        Dim bytesRead = input.Read(buffer, 0, buffer.Length)

        While bytesRead > 0
            output.Write(buffer, 0, bytesRead)
            bytesRead = input.Read(buffer, 0, buffer.Length)
        End While
    End Sub

    ''' <summary>
    ''' Same copy loop, overloaded for a GZipStream destination; output is not closed here, so the
    ''' caller still has to dispose it to get the compressed trailer written.
    ''' </summary>
    Public Sub CopyTo(input As Stream, ByRef output As GZipStream)
        Dim buffer = New Byte(16384) {}
        Dim bytesRead As Integer = input.Read(buffer, 0, buffer.Length)

        While bytesRead > 0
            output.Write(buffer, 0, bytesRead)
            bytesRead = input.Read(buffer, 0, buffer.Length)
        End While
    End Sub

    ''' <summary>
    ''' Same copy loop for a FileStream destination; neither stream is closed or flushed here.
    ''' </summary>
    Public Sub CopyTo(input As Stream, ByRef output As FileStream)
        Dim buffer = New Byte(16384) {}
        Dim bytesRead As Integer = input.Read(buffer, 0, buffer.Length)

        While bytesRead > 0
            output.Write(buffer, 0, bytesRead)
            bytesRead = input.Read(buffer, 0, buffer.Length)
        End While
    End Sub

    ''' <summary>
    ''' Sizes the array from ms.Length, so the stream must support Length, and reads from the
    ''' current position until the array is full or Read returns 0. Example: Length 10 with reads of
    ''' 6 and then 4 fills indices 0-5 and then 6-9. If the position was not at the start, the tail
    ''' of the array stays zero.
    ''' </summary>
    Public Function getBytesFromStream(ms As Stream) As Byte()
        Dim bsr = New Byte(ms.Length - 1) {}
        Dim aLire As Integer = CInt(ms.Length)
        Dim indiceBuffer As Integer = 0
        While (aLire > 0)
            Dim nbLu As Integer = ms.Read(bsr, indiceBuffer, aLire)
            If (nbLu = 0) Then
                Exit While
            End If
            indiceBuffer += nbLu
            aLire -= nbLu
        End While
        aLire = bsr.Length
        Return bsr
    End Function

    ''' <summary>
    ''' A leading UTF-8 byte order mark (bytes EF BB BF) is skipped and the rest is decoded as
    ''' UTF-8. Anything else is decoded as ISO-8859-1, one character per byte, and so is any buffer
    ''' of three bytes or fewer, even a bare mark.
    ''' </summary>
    Public Function getStandardStringFromStream(ms As Stream) As String
        Dim buffer As Byte() = getBytesFromStream(ms)
        If buffer.Length > 3 Then
            ' Vérification de la présence du BOM (indicateur d'ordre des octets)
            If buffer(0) = 239 And buffer(1) = 187 And buffer(2) = 191 Then
                Return System.Text.Encoding.UTF8.GetString(buffer, 3, buffer.Length - 3)
            Else
                'https://www.iana.org/assignments/character-sets/character-sets.xhtml
                Dim encoding As Text.Encoding = System.Text.Encoding.GetEncoding("iso8859-1")
                Return encoding.GetString(buffer)
            End If
        Else
            Dim encoding As Text.Encoding = System.Text.Encoding.GetEncoding("iso8859-1")
            Return encoding.GetString(buffer)
        End If
    End Function

    ''' <summary>
    ''' The DeflateStream is disposed before mem.ToArray so its final block is flushed into mem;
    ''' reading mem inside the inner Using would give truncated data.
    ''' </summary>
    Public Function CompressDeflate(data As Byte()) As Byte()
        Dim compressed As Byte() = Nothing

        Try
            Using mem As MemoryStream = New MemoryStream()
                Using deflate As DeflateStream = New DeflateStream(mem, CompressionMode.Compress)
                    deflate.Write(data, 0, data.Length)
                End Using
                compressed = mem.ToArray()
            End Using
        Catch ex As Exception

        End Try

        Return compressed
    End Function

    ''' <summary>
    ''' CopyTo drains the decompressor into decompressedStream; malformed input throws inside the
    ''' Try, and the function then returns Nothing.
    ''' </summary>
    Public Function DeCompressDeflate(data As Byte()) As Byte()
        Dim decompressed As Byte() = Nothing
        Dim decompressedStream As MemoryStream = New MemoryStream()
        Try
            Using mem As MemoryStream = New MemoryStream(data)
                Using zip As DeflateStream = New DeflateStream(mem, CompressionMode.Decompress)
                    zip.CopyTo(decompressedStream)
                End Using
                decompressed = decompressedStream.ToArray()
            End Using
        Catch ex As Exception

        End Try
        Return decompressed
    End Function

End Module
