' Moves bytes between arrays, files and streams, and decodes a response body into text. The text
' decoder chooses UTF-8 when the body starts with a byte order mark and ISO-8859-1 otherwise.
' Compression uses raw Deflate through DeflateStream. Only getStandardStringFromStream builds on
' another helper, getBytesFromStream, and no state is kept between calls.
Imports System.IO
Imports System.IO.Compression

Public Module StreamUtil

    ''' <summary>
    ''' FileMode.Create truncates an existing file or creates a new one, so an empty array produces
    ''' an empty file.
    ''' </summary>
    Public Sub exporterDataDansFichier(ByVal data As Byte(), ByVal filePath As String)
        Dim fs As New FileStream(filePath, FileMode.Create)
        fs.Write(data, 0, data.Length)
        fs.Close()
    End Sub
    ''' <summary>
    ''' buff(16384) has upper bound 16384, so each Read asks for up to 16385 bytes. The loop stops
    ''' when Read returns 0 at the end of the input. Output is neither flushed nor closed. When the
    ''' output is declared as a GZipStream or a FileStream, the overloads below are chosen instead
    ''' of this one.
    ''' </summary>
    Public Sub CopyTo(ByRef input As Stream, ByRef Output As Stream)
        Dim buff(16384) As Byte
        Dim lu As Integer = input.Read(buff, 0, buff.Length)
        Do While lu > 0
            Output.Write(buff, 0, lu)

            lu = input.Read(buff, 0, buff.Length)
        Loop
    End Sub
    Public Sub CopyTo(ByVal input As Stream, ByRef Output As GZipStream)
        Dim buff(16384) As Byte
        Dim lu As Integer
        lu = input.Read(buff, 0, buff.Length)
        Do While lu > 0
            Output.Write(buff, 0, lu)
            lu = input.Read(buff, 0, buff.Length)
        Loop
    End Sub
    Public Sub CopyTo(ByVal input As Stream, ByRef Output As FileStream)
        Dim buff(16384) As Byte
        Dim lu As Integer
        lu = input.Read(buff, 0, buff.Length)
        Do While lu > 0
            Output.Write(buff, 0, lu)
            lu = input.Read(buff, 0, buff.Length)
        Loop
    End Sub

    ''' <summary>
    ''' Sizes the array from ms.Length, so the stream must report a length. Reading starts at the
    ''' current position; for example, with Length 10 and Position 4, six bytes are read, the loop
    ''' stops at the next 0-byte Read, and the last four array slots stay 0.
    ''' </summary>
    Public Function getBytesFromStream(ByVal ms As Stream) As Byte()

        Dim result(ms.Length - 1) As Byte

        Dim totalbytes As Integer = ms.Length
        Dim pos As Integer = 0
        While totalbytes > 0
            ' Read may return fewer bytes than were asked for, so pos and totalbytes advance only
            ' by the count that came back.
            Dim noctetlus As Integer = ms.Read(result, pos, totalbytes)
            If noctetlus = 0 Then
                Exit While
            End If
            pos += noctetlus
            totalbytes -= noctetlus

        End While
        totalbytes = result.Length
        Return result
    End Function

    'Méthode pour avoir le texte standard d'un stream de reponse HTTP avec une lecture simple
    Public Function getStandardStringFromStream(ByVal ms As Stream) As String
        Dim response_buffer() As Byte = getBytesFromStream(ms)

        ' Reads three bytes, so bodies shorter than three skip the check. The non-short-circuit And
        ' evaluates all three checks. EF BB BF is the UTF-8 byte order mark, skipped by starting
        ' at index 3.
        If response_buffer.Length >= 3 AndAlso (response_buffer(0) = &HEF) And (response_buffer(1) = &HBB) And (response_buffer(2) = &HBF) Then
            ' Using UTF-8
            Return System.Text.Encoding.UTF8.GetString(response_buffer, 3, response_buffer.Count - 3)
        Else
            ' Using ISO-8859-1
            Dim Windows1252 As System.Text.Encoding = System.Text.Encoding.GetEncoding("iso8859-1")
            ' ISO-8859-1 maps each byte to exactly one character, so this branch decodes any input
            ' without error; for example, bytes 41 42 give "AB".
            Return Windows1252.GetString(response_buffer)
        End If
    End Function

    ''' <summary>
    ''' The inner Using disposes the DeflateStream before ToArray is called, and disposing is what
    ''' writes the final compressed block. Every exception is caught, in which case the function
    ''' returns Nothing.
    ''' </summary>
    Public Function CompressDeflate(ByVal data() As Byte) As Byte()
        Dim result() As Byte = Nothing
        Try
            Using ms As New MemoryStream
                Using ds As New DeflateStream(ms, CompressionMode.Compress)
                    ds.Write(data, 0, data.Length)
                End Using
                result = ms.ToArray()
            End Using
        Catch ex As Exception

        End Try
        Return result
    End Function

    ''' <summary>
    ''' Every exception is caught, so a Nothing input or bytes that are not valid Deflate data
    ''' return Nothing instead of throwing.
    ''' </summary>
    Public Function DeCompressDeflate(ByVal data() As Byte) As Byte()
        Dim result() As Byte = Nothing
        Dim mso As New MemoryStream
        Try
            Using ms As New MemoryStream(data)

                Using ds As New DeflateStream(ms, CompressionMode.Decompress)
                    ds.CopyTo(mso)
                End Using
                result = mso.ToArray
            End Using
        Catch ex As Exception

        End Try
        Return result
    End Function

End Module
