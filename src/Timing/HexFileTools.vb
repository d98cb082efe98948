Imports garrilin
Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Threading
Imports System.IO.Ports
Imports System.Text
Imports System.Security.Cryptography

Namespace Global.Timing
Module HexFileTools

    Private Structure HexRecord
        Public ByteCount As Byte
        Public Address As UInt32
        Public RecordType As Byte
        Public Data() As Byte
        Public Checksum As UInt16
    End Structure

    ''' <summary>
    ''' Not read or written by any method shown here.
    ''' </summary>
    Public BinaryData() As Byte
    ''' <summary>
    ''' Set only by DownloadBytes when it fails, and never cleared when a later call succeeds.
    ''' </summary>
    Public LastError As String

    ''' <summary>
    ''' Blocks the calling thread for the whole wait.
    ''' </summary>
    Public Sub Delay(ByVal milliseconds As Integer)
        Thread.Sleep(milliseconds)
    End Sub

    ''' <summary>
    ''' Checks only that every line starts with a colon, not the record contents or checksums; empty
    ''' data gives False because the first ReadLine returns Nothing.
    ''' </summary>
    Public Function IsValidHexData(ByVal data() As Byte) As Boolean

        If data Is Nothing Then
            Return False
        End If

        Dim stream As New MemoryStream(data)
        Dim reader As New StreamReader(stream)
        Dim valid As Boolean = False

        Do
            Dim line As String = reader.ReadLine()

            If line Is Nothing OrElse Not line.StartsWith(":") Then
                Return False
            End If

            valid = True

        Loop Until reader.Peek = -1

        Return valid

    End Function

    ''' <summary>
    ''' Lays each data record at its absolute address in one array, sized to the highest end
    ''' address, and leaves every gap as zero. Reading stops at the end-of-file record or at the end
    ''' of the stream.
    ''' </summary>
    Public Function ConvertHexToBinary(ByVal data() As Byte) As Byte()

        If data Is Nothing Then
            Return Nothing
        End If

        Dim stream As New MemoryStream(data)
        Dim reader As New StreamReader(stream)
        Dim records As New ArrayList
        Dim record As HexRecord

        Dim linearBase As UInt32 = 0
        Dim segmentBase As UInt32 = 0
        Dim line As String

        Do
            line = reader.ReadLine()
            record = New HexRecord
            record.ByteCount = ParseHexValue(Mid(line, 2, 2))
            ' Both bases are added, so a type 2 record followed by a type 4 record combines the
            ' two offsets.
            record.Address = linearBase + segmentBase + ParseHexValue(Mid(line, 4, 4))
            record.RecordType = ParseHexValue(Mid(line, 8, 2))
            ' Takes every character after the data as the checksum; the value is stored but never
            ' compared.
            record.Checksum = ParseHexValue(Mid(line, (record.ByteCount * 2) + 10))
            record.Data = HexStringToBytes(Mid(line, 10, record.ByteCount * 2))

            If record.RecordType = 0 Then
                records.Add(record)
            ElseIf record.RecordType = 1 Then
                Exit Do
            ElseIf record.RecordType = 2 Then
                ' Segment base is the 16-bit value times 16, e.g. data 12 00 gives 0x1200 * 16 =
                ' 0x12000.
                segmentBase = ((CUInt(record.Data(0)) << 8) + record.Data(1)) * 16
            ElseIf record.RecordType = 4 Then
                ' Upper 16 bits of the address, e.g. data 00 01 gives 0x10000 after the shift.
                linearBase = (CUInt(record.Data(0)) << 8) + record.Data(1)
                linearBase = linearBase << 16
            End If

        Loop Until reader.Peek = -1

        Dim maxAddress As UInt32 = 0
        For Each item As HexRecord In records
            Dim endAddress As UInt32 = item.Address + item.ByteCount
            If endAddress > maxAddress Then
                maxAddress = endAddress
            End If
        Next

        ' Example: one record of 16 bytes at 0x0100 gives maxAddress 0x0110 and a 272-byte array.
        Dim output(maxAddress - 1) As Byte

        For Each item As HexRecord In records
            For index As Integer = 0 To item.ByteCount - 1
                output(item.Address + index) = item.Data(index)
            Next
        Next

        Return output

    End Function

    ''' <summary>
    ''' Builds Intel HEX text with 32 data bytes per record, an extended linear address record
    ''' whenever the upper 16 address bits change, and an end-of-file record. Each line ends with a
    ''' single LF byte.
    ''' </summary>
    Public Function ConvertBinaryToHex(ByVal data() As Byte) As Byte()

        Dim lineBytes() As Byte

        ' Example: 70 bytes give 2 full lines and a remainder of 6, so three records of 32, 32 and
        ' 6 bytes.
        Dim lineCount As Integer = Math.Floor(data.Length / 32)
        Dim remainder As Integer = data.Length - (lineCount * 32)

        If remainder > 0 Then
            lineCount += 1
        End If

        Dim lines As New ArrayList
        Dim offset As UInt32 = 0
        Dim lineIndex As Int32
        Dim lastUpper As UInt16 = 0

        For lineIndex = 0 To lineCount - 1
            Dim count As Int32 = 32

            If remainder > 0 AndAlso lineIndex = lineCount - 1 Then
                count = remainder
            End If

            Dim upper As UInt16 = (offset And &HFFFF0000UI) >> 16
            Dim lower As UInt16 = offset And &HFFFFUI

            ' Runs each time offset crosses a 64 KB boundary. Example: offset 0x10000 gives upper
            ' 1 and the line :020000040001F9.
            If upper <> lastUpper Then
                Dim addressRecord As String = "02000004" & Hex(upper).PadLeft(4, "0")
                Dim addressBytes() As Byte = HexStringToBytes(addressRecord)
                Dim addressChecksum As String = Hex(ComputeChecksum(addressBytes)).PadLeft(2, "0")
                lines.Add(":" & addressRecord & addressChecksum)
                lastUpper = upper
            End If

            Dim record As String = ":" & Hex(count).PadLeft(2, "0") & Hex(lower).PadLeft(4, "0") & "00"
            Dim chunk(count - 1) As Byte
            Array.Copy(data, offset, chunk, 0, count)
            record += BytesToHexString(chunk)
            ' The checksum covers the byte count, address, type and data, so the leading colon is
            ' removed first.
            Dim recordBytes() As Byte = HexStringToBytes(Mid(record, 2))
            record += Hex(ComputeChecksum(recordBytes)).PadLeft(2, "0")
            lines.Add(record)
            offset += count
        Next

        lines.Add(":00000001FF")

        ' lastUpper is still above zero only when the data passed 64 KB, and then a record setting
        ' the upper address to zero goes first.
        If lastUpper > 0 Then
            lines.Insert(0, ":020000040000FA")
        End If

        Dim lineTexts() As String = lines.ToArray(GetType(String))
        Dim encodedLines As New ArrayList

        For Each text As String In lineTexts
            encodedLines.Add(System.Text.Encoding.ASCII.GetBytes(text))
        Next

        Dim totalLength As Int32 = 0

        For Each lineBytes In encodedLines
            totalLength += lineBytes.Length
        Next

        Dim output() As Byte
        ' One extra byte for each line holds the LF.
        ReDim output(totalLength + encodedLines.Count - 1)

        Dim position As Integer = 0

        For Each lineBytes In encodedLines
            Array.Copy(lineBytes, 0, output, position, lineBytes.Length)
            ' Moves past the line and its LF, then writes the LF into that last slot.
            position += lineBytes.Length + 1
            output(position - 1) = 10
        Next

        Return output

    End Function

    ''' <summary>
    ''' Two's complement of the byte sum modulo 256. Example: bytes summing to 0x07 give 0xF9, and a
    ''' sum of 0 gives 0.
    ''' </summary>
    Private Function ComputeChecksum(ByRef bytes() As Byte) As Byte
        Dim sum As Int32 = 0

        For index As Integer = 0 To bytes.Length - 1
            sum += bytes(index)
            sum = sum And &HFF
        Next

        Return (((sum Xor &HFF) + 1) And &HFF)

    End Function

    ''' <summary>
    ''' fileName is changed only when the user confirms with OK.
    ''' </summary>
    Public Function SelectFile(ByRef fileName As String) As Boolean
        Dim dialog As New OpenFileDialog

        dialog.AddExtension = True

        dialog.InitialDirectory = Application.StartupPath & "\"
        dialog.CheckPathExists = True
        If dialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            fileName = dialog.FileName
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Accepts an optional 0x prefix; empty or unparsable text gives 0 rather than an error, so bad
    ''' input turns into zero bytes and addresses.
    ''' </summary>
    Public Function ParseHexValue(ByVal text As String) As Integer
        Try
            If UCase(text).StartsWith("0X") Then
                text = Mid(text, 3)
            End If

            If text = "" Then
                Return 0
            End If

            Return (Convert.ToInt32(text, 16))
        Catch
            Return (0)
        End Try
    End Function

    ''' <summary>
    ''' Parses the text two characters at a time; an empty string gives an empty array.
    ''' </summary>
    Public Function HexStringToBytes(ByVal text As String) As Byte()
        Dim result() As Byte
        Dim index As Single
        Dim lastIndex As Int64 = Len(text) / 2 - 1
        ReDim Preserve result(lastIndex)

        For index = 0 To lastIndex
            result(index) = ParseHexValue(Mid(text, (index * 2) + 1, 2))
        Next

        Return result
    End Function

    Public Function BytesToHexString(ByVal data() As Byte) As String
        If data Is Nothing = True Then
            Return ("")
        End If

        Dim result As String = ""

        For Each item As Byte In data
            result &= ByteToHex(item)
        Next
        Return (result)
    End Function

    ''' <summary>
    ''' Pads single-digit values to two characters, but values above 255 give longer strings.
    ''' </summary>
    Public Function ByteToHex(ByVal value As Int64) As String
        Dim result As String = Hex(value)

        If result.Length() = 1 Then
            result = "0" & result
        End If

        Return (result)
    End Function

    ''' <summary>
    ''' Lowercase letters a to z only. Randomize reseeds from the system timer on each pass, and a
    ''' length of 0 gives an empty string.
    ''' </summary>
    Public Function GenerateRandomLetters(ByVal length As Byte) As String
        Dim index As Byte = 0
        Dim result As String = ""

        For index = 1 To length
            Randomize()
            result &= Chr(97 + Int(26 * Rnd()))
        Next

        Return (result)
    End Function

    ''' <summary>
    ''' Errors are caught, stored in LastError, and the method returns Nothing. Both the request and
    ''' each read time out after 5000 ms.
    ''' </summary>
    Public Function DownloadBytes(ByVal url As String) As Byte()
        Try
            Dim received As Int32
            Dim remaining As Int32
            Dim buffer() As Byte
            Dim responseStream As Stream
            Dim request As HttpWebRequest = DirectCast(WebRequest.Create(url), HttpWebRequest)
            request.Timeout = 5000
            request.Credentials = New NetworkCredential("USERNAME", "PASSWORD")
            Using response As HttpWebResponse = DirectCast(request.GetResponse(), HttpWebResponse)

                responseStream = response.GetResponseStream()

                ' The upper bound of 100000 gives a 100001-byte buffer.
                ReDim buffer(100000)
                remaining = buffer.Length
                received = 0

                responseStream.ReadTimeout = 5000

                ' A read of zero bytes marks the end of the response.
                While remaining > 0
                    Dim bytesRead As Int32 = responseStream.Read(buffer, received, remaining)

                    If bytesRead = 0 Then
                        Exit While
                    End If

                    received += bytesRead
                    remaining -= bytesRead
                    ' A full buffer doubles, so a longer file is read to its end.
                    If remaining = 0 Then
                        ReDim Preserve buffer(2 * buffer.Length - 1)
                        remaining = buffer.Length - received
                    End If
                End While

                ' Trims the buffer to the bytes actually received.
                ReDim Preserve buffer(received - 1)
                Return (buffer)
            End Using

        Catch ex As System.Exception
            LastError = ex.Message
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Any network error reaches the caller as an exception. The buffer starts at 123 bytes and
    ''' grows by doubling.
    ''' </summary>
    Public Function FetchSmallResource(ByVal url As String) As Byte()

        Dim buffer() As Byte

        ReDim buffer(122)
        Dim request As HttpWebRequest
        request = DirectCast(WebRequest.Create(url), HttpWebRequest)
        request.Credentials = New NetworkCredential("USERNAME", "PASSWORD")

        Using response As WebResponse = request.GetResponse()
            Using responseStream As Stream = response.GetResponseStream()
                Dim bytesRead As Int32
                Dim received As Int32 = 0
                Do
                    ' Each chunk goes after the last; a full buffer doubles.
                    If received = buffer.Length Then ReDim Preserve buffer(2 * buffer.Length - 1)
                    bytesRead = responseStream.Read(buffer, received, buffer.Length - received)
                    received += bytesRead
                Loop While bytesRead <> 0
                responseStream.Close()
                ReDim Preserve buffer(received - 1)
            End Using
            response.Close()
        End Using
        Return buffer
    End Function

    Public Function ListApplicationFiles() As String()
        ' Gives full paths of the files directly inside the files folder under the startup path; a
        ' missing folder throws DirectoryNotFoundException.
        Dim files As IEnumerable(Of String) = From file As String In System.IO.Directory.EnumerateFiles(Application.StartupPath & "\files\") Select file
        Return files.ToArray
    End Function

End Module
End Namespace
