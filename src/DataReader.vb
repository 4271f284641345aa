''' <summary>
''' Locates and reads text in a file store under versionPath. Nine-byte records in 1279\1371 and
''' 1279\1370 hold position values, and each value becomes a byte offset in 1279\1370 computed as
''' 213192493 minus the value minus 1. The slot number picks the kind of data: 901 for the
''' legislation list, the law number for its index, law number + 1000 for article text and law
''' number + 2000 for amendments. The list, index and amendment readers pass their offset to
''' ReadRawLines, which splits the text into lines. ReadArticle instead combines the document offset
''' with per-law .PTR records and rebuilds the text from 300-byte records. On failure the readers
''' return 0, an empty list or an empty string, and some also show a message box.
''' </summary>
Module DataReader

    ' Reads an IndRec value from the 1279\1371 index file (9 bytes at record position)
    Public Function ReadIndRec(versionPath As String, position As Long) As Long
        ' The result stays 0 for a missing file, an out-of-range position, unparsable digits or
        ' any exception, so callers treat 0 as not found.
        Dim result As Long = 0
        Try
            Dim indexPath = versionPath & "\1279\1371"
            If Not IO.File.Exists(indexPath) Then Return 0

            Dim fileLen As Long = New IO.FileInfo(indexPath).Length
            ' Positions are 1-based: position 3 reads bytes 18 through 26 and needs a file of at
            ' least 27 bytes, while position 0 or less gives a negative offset and returns 0.
            Dim offset As Long = (position - 1) * 9

            If offset < 0 OrElse offset + 9 > fileLen Then Return 0

            Dim buf(8) As Byte
            Using fs As New IO.FileStream(indexPath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                fs.Seek(offset, IO.SeekOrigin.Begin)
                fs.Read(buf, 0, 9)
            End Using

            ' Byte reordering of the stored digits
            Dim reordered(8) As Byte
            ' The stored bytes are read in the order 7,5,3,1,8,6,4,2,0, so a record holding
            ' ABCDEFGHI becomes the string HFDBIGECA before parsing.
            reordered(0) = buf(7)
            reordered(1) = buf(5)
            reordered(2) = buf(3)
            reordered(3) = buf(1)
            reordered(4) = buf(8)
            reordered(5) = buf(6)
            reordered(6) = buf(4)
            reordered(7) = buf(2)
            reordered(8) = buf(0)

            Dim s As String = System.Text.Encoding.Default.GetString(reordered).Trim()
            ' Trim removes padding, and a failed TryParse sets result to 0, which is the same as
            ' the not-found value.
            Long.TryParse(s, result)
        Catch ex As Exception
            result = 0
        End Try
        Return result
    End Function

    ' Reads an IndRec value from the 1279\1370 file instead of 1371
    Public Function ReadIndRecFrom1370(versionPath As String, position As Long) As Long
        ' Uses the same layout, bounds check and digit order as ReadIndRec but reads 1279\1370;
        ' only the legislation-list code calls it.
        Dim result As Long = 0
        Try
            Dim filePath = versionPath & "\1279\1370"
            If Not IO.File.Exists(filePath) Then Return 0

            Dim fileLen As Long = New IO.FileInfo(filePath).Length
            Dim offset As Long = (position - 1) * 9

            If offset < 0 OrElse offset + 9 > fileLen Then Return 0

            Dim buf(8) As Byte
            Using fs As New IO.FileStream(filePath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                fs.Seek(offset, IO.SeekOrigin.Begin)
                fs.Read(buf, 0, 9)
            End Using

            Dim reordered(8) As Byte
            reordered(0) = buf(7)
            reordered(1) = buf(5)
            reordered(2) = buf(3)
            reordered(3) = buf(1)
            reordered(4) = buf(8)
            reordered(5) = buf(6)
            reordered(6) = buf(4)
            reordered(7) = buf(2)
            reordered(8) = buf(0)

            Dim s As String = System.Text.Encoding.Default.GetString(reordered).Trim()
            Long.TryParse(s, result)
        Catch ex As Exception
            result = 0
        End Try
        Return result
    End Function

    ' Returns list of legislation names from the file store.
    ' The start position is IndRec(901) from 1370, falling back to 1371;
    ' lines are read from 1370 at 213192493 - start - 1.
    Public Function ReadLegislationList(versionPath As String) As List(Of String)
        Dim result As New List(Of String)
        Try
            Dim indexStart As Long = ReadIndRecFrom1370(versionPath, 901)
            ' A zero from 1370 can mean a missing file, a short file or bad digits, and in each
            ' case the 1371 record at the same slot is tried.
            If indexStart = 0 Then indexStart = ReadIndRec(versionPath, 901)
            If indexStart = 0 Then Return result

            Dim filePath = versionPath & "\1279\1370"
            If Not IO.File.Exists(filePath) Then Return result

            Dim fileLen As Long = New IO.FileInfo(filePath).Length
            ' A start value of 1000 gives fsSeek = 213192493 - 1000 - 1 = 213191492, and this must
            ' fall inside the 1370 file or an empty list is returned.
            Dim fsSeek As Long = 213192493 - indexStart - 1

            If fsSeek < 0 OrElse fsSeek >= fileLen Then Return result

            result = ReadRawLines(filePath, fsSeek, isLegislationList:=True)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Error in ReadLegislationList: " & ex.Message & vbCrLf & ex.StackTrace)
        End Try
        Return result
    End Function

    ' Reads a legislation document (index) by law number.
    ' Offset in 1370 is 213192493 - IndRec(Val(lawNumber)) - 1
    Public Function ReadIndex(versionPath As String, lawNumber As String) As List(Of String)
        Dim result As New List(Of String)
        Try
            ' lawNumber here is actually a decimal index number (Val of title)
            Dim indexPos As Long = CType(Val(lawNumber), Long)
            ' Val reads the leading number, so "12abc" gives slot 12, while empty or non-numeric
            ' text gives 0 and an empty list.
            If indexPos <= 0 Then Return result
            ' Only 1371 is consulted here, with no fallback to 1370.
            Dim recIdx As Long = ReadIndRec(versionPath, indexPos)
            If recIdx = 0 Then Return result

            Dim fsSeek As Long = 213192493 - recIdx - 1
            Dim filePath = versionPath & "\1279\1370"
            If Not IO.File.Exists(filePath) Then Return result

            Dim fileLen As Long = New IO.FileInfo(filePath).Length
            If fsSeek >= 0 AndAlso fsSeek < fileLen Then
                result = ReadRawLines(filePath, fsSeek, isLegislationList:=False)
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("ReadIndex error: " & ex.Message)
        End Try
        Return result
    End Function

    ' Reads amendment lines for a law number.
    ' Offset in 1370 is 213192493 - IndRec(Val(lawNumber) + 2000) - 1
    Public Function ReadAmendments(versionPath As String, lawNumber As String) As List(Of String)
        Dim result As New List(Of String)
        Try
            ' Law "12" reads slot 2012. Any exception is swallowed silently and gives an empty
            ' list.
            Dim offset As Long = ReadIndRec(versionPath, CType(Val(lawNumber) + 2000, Long))
            If offset = 0 Then Return result

            Dim fsSeek As Long = 213192493 - offset - 1
            Dim filePath = versionPath & "\1279\1370"
            If Not IO.File.Exists(filePath) Then Return result

            Dim fileLen As Long = New IO.FileInfo(filePath).Length
            If fsSeek >= 0 AndAlso fsSeek < fileLen Then
                result = ReadRawLines(filePath, fsSeek, isLegislationList:=False)
            End If
        Catch ex As Exception
        End Try
        Return result
    End Function

    ' Core helper: reads lines from the file starting at fsSeekPos.
    ' Reading stops at:
    '  - end of the read chunk
    '  - Chr(14)+Chr(15) at the start of a line
    '  - more than 10000 added lines
    ' For legislation list mode: adds only lines of at least 16 characters
    ' For index/amendment mode: adds all non-blank lines as-is
    Private Function ReadRawLines(filePath As String, fsSeekPos As Long, isLegislationList As Boolean) As List(Of String)
        Dim result As New List(Of String)
        Try
            Dim fileLen As Long = New IO.FileInfo(filePath).Length
            ' At most 5242880 bytes, or whatever remains of the file if that is less, are scanned,
            ' so no line beyond that point can be returned.
            Dim maxRead As Long = Math.Min(fileLen - fsSeekPos, 5 * 1024 * 1024) ' 5MB max
            If maxRead <= 0 Then Return result

            ' Read the entire chunk into memory, then parse lines from it
            ' This handles CR, LF, or CRLF line endings
            Dim chunk As Byte()
            ReDim chunk(0 To CInt(maxRead) - 1)

            Using fs As New IO.FileStream(filePath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                fs.Seek(fsSeekPos, IO.SeekOrigin.Begin)
                fs.Read(chunk, 0, CInt(maxRead))
            End Using

            ' The bytes are decoded with Encoding.Default, the same encoding used by every other
            ' reader in the module.
            Dim chunkStr As String = System.Text.Encoding.Default.GetString(chunk)
            Dim pos As Integer = 0
            Dim lineStart As Integer = 0
            Dim count As Integer = 0

            While pos < chunkStr.Length
                Dim ch As Char = chunkStr(pos)

                ' Look for line terminators: CR (13), LF (10), or CRLF
                Dim isLineEnd As Boolean = (ch = Chr(13) OrElse ch = Chr(10))
                ' CR followed by LF counts as one terminator. Lone CRs, lone LFs and back-to-back
                ' terminators produce empty lines, which both modes discard.
                Dim isCRLF As Boolean = (ch = Chr(13) AndAlso pos + 1 < chunkStr.Length AndAlso chunkStr(pos + 1) = Chr(10))

                If isLineEnd Then
                    ' Text after the last CR or LF in the chunk is never added, because a line is
                    ' emitted only when a terminator is found.
                    Dim raw As String = chunkStr.Substring(lineStart, pos - lineStart)

                    ' Check for control characters Chr(14)+Chr(15) = terminator sequence
                    If raw.Length >= 2 AndAlso Asc(raw(0)) = 14 AndAlso Asc(raw(1)) = 15 Then
                        ' The marker is tested on the untrimmed line, so it counts only when bytes
                        ' 14 and 15 are the first two characters; lines collected before it are
                        ' still returned.
                        Exit While
                    End If

                    ' Quotes are stripped and whitespace is trimmed before the length test, so a
                    ' quoted entry needs 16 characters inside its quotes.
                    Dim line As String = StripVB6InputQuotes(raw)
                    If isLegislationList Then
                        ' Only lines of at least 16 characters are legislation entries
                        If line.Length >= 16 Then
                            result.Add(line)
                            count += 1
                        End If
                    Else
                        ' For index/amendment, add all non-empty lines as-is
                        If line.Trim() <> "" Then
                            result.Add(line)
                            count += 1
                        End If
                    End If

                    If isCRLF Then pos += 1 ' skip the LF
                    ' For "ab" CR LF "cd" LF, the CR at 2 ends "ab", pos moves to 3, and the next
                    ' line starts at 4.
                    lineStart = pos + 1

                    ' The count is checked after each addition, so up to 10001 lines can be
                    ' returned.
                    If count > 10000 Then Exit While
                End If
                pos += 1
            End While

        Catch ex As Exception
            ' If an exception occurs, the lines gathered before it are still returned.
            System.Windows.Forms.MessageBox.Show("ReadRawLines error: " & ex.Message)
        End Try
        Return result
    End Function

    ' Reads and returns the text of a specific article by number.
    Public Function ReadArticle(versionPath As String, lawNumber As String, articleNum As Integer) As String
        Dim result As String = ""
        Try
            ' Get the document start offset
            Dim docOffset As Long = ReadIndRec(versionPath, CType(Val(lawNumber) + 1000, Long))
            ' Law "12" reads slot 1012 of 1371, and a missing record gives an empty string.
            If docOffset = 0 Then Return ""

            ' Read the article's start/end positions from the .PTR file
            Dim ptrPath = versionPath & "\PTR\" & lawNumber & ".PTR"
            ' The .PTR name uses lawNumber exactly as passed, so "12" and "012" name different
            ' files even though Val gives both the same slot.
            If Not IO.File.Exists(ptrPath) Then Return ""

            Dim rawStart As Long = 0
            Dim rawEnd As Long = 0
            Using fs As New IO.FileStream(ptrPath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                ' Article N uses the 16-byte record at byte N*16, so article 0 is the first
                ' record; the first 8 characters hold the start value and the next 8 hold the end
                ' value.
                Dim recOffset As Long = articleNum * 16
                If recOffset + 16 > fs.Length Then Return ""
                fs.Seek(recOffset, IO.SeekOrigin.Begin)
                Dim buf(15) As Byte
                fs.Read(buf, 0, 16)
                Dim s As String = System.Text.Encoding.Default.GetString(buf)
                ' A start field of 50 with docOffset 1000 gives 50 + 213192493 - 1000 - 1 =
                ' 213191542.
                rawStart = CType(Val(s.Substring(0, 8)) + 213192493 - docOffset - 1, Long)
                rawEnd = CType(Val(s.Substring(8, 8)) + 213192493 - docOffset - 1, Long)
            End Using

            If rawStart <= 0 OrElse rawEnd <= 0 OrElse rawEnd < rawStart Then Return ""

            ' 300-byte records holding the start and end positions
            Dim recIdxStart As Long = (rawStart \ 300) + 1
            ' Integer division maps a byte position to a 1-based 300-byte record: position 650 is
            ' in record 3, which starts at byte 600.
            Dim recIdxEnd As Long = (rawEnd \ 300) + 1

            Dim indexPath = versionPath & "\1279\1370"
            Dim sbArticle As New System.Text.StringBuilder()

            Using fs As New IO.FileStream(indexPath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                For recIdx As Long = recIdxStart To recIdxEnd
                    Dim recOffset As Long = (recIdx - 1) * 300
                    ' Reading stops at the last complete record, so an end beyond the file keeps
                    ' only the text gathered so far.
                    If recOffset + 300 > fs.Length Then Exit For
                    fs.Seek(recOffset, IO.SeekOrigin.Begin)
                    Dim buf(299) As Byte
                    fs.Read(buf, 0, 300)
                    Dim recStr As String = System.Text.Encoding.Default.GetString(buf)
                    ' Each record is passed to Helpers.UNPROTECT with the law number before any of
                    ' it is cut.
                    Helpers.UNPROTECT(recStr, lawNumber)

                    Dim keepFrom As Integer = 1
                    Dim keepTo As Integer = 300

                    If recIdx = recIdxStart AndAlso recIdx = recIdxEnd Then
                        ' Single record
                        keepFrom = CType(rawStart - ((recIdxStart - 1) * 300), Integer) + 1
                        ' With rawStart 650 and rawEnd 700, both fall in record 3: keepFrom = 650
                        ' - 600 + 1 = 51 and keepTo = 51, so Mid takes characters 51 to 101, which
                        ' are bytes 650 through 700.
                        keepTo = CType(rawEnd - rawStart + 1, Integer)
                        keepFrom = Math.Max(1, Math.Min(keepFrom, 300))
                        ' The length is clamped so that Mid never reads past the 300th character
                        ' of the record.
                        keepTo = Math.Max(1, Math.Min(keepTo, 300 - keepFrom + 1))
                        sbArticle.Append(Mid(recStr, keepFrom, keepTo))
                    ElseIf recIdx = recIdxStart Then
                        ' First record: from startOffset to end
                        keepFrom = CType(rawStart - ((recIdxStart - 1) * 300), Integer) + 1
                        keepFrom = Math.Max(1, Math.Min(keepFrom, 300))
                        ' With rawStart 650 and rawEnd 950, record 3 contributes characters 51 to
                        ' 300, which are bytes 650 through 899.
                        sbArticle.Append(Mid(recStr, keepFrom))
                    ElseIf recIdx = recIdxEnd Then
                        ' Last record: from start to endOffset
                        keepTo = CType(rawEnd - ((recIdxEnd - 1) * 300), Integer) + 1
                        ' In that example, record 4 gives keepTo = 950 - 900 + 1 = 51, so
                        ' characters 1 to 51 cover bytes 900 through 950.
                        keepTo = Math.Max(1, Math.Min(keepTo, 300))
                        sbArticle.Append(Mid(recStr, 1, keepTo))
                    Else
                        ' Middle records: entire record
                        sbArticle.Append(recStr)
                    End If
                Next
            End Using

            result = sbArticle.ToString()
        Catch ex As Exception
            ' Any failure, including a missing 1370 file, returns an empty string instead of
            ' partial text.
            result = ""
        End Try
        Return result
    End Function

    ' Returns the number of articles in the PTR file for a law
    Public Function GetArticleCount(versionPath As String, lawNumber As String) As Integer
        Try
            Dim ptrPath = versionPath & "\PTR\" & lawNumber & ".PTR"
            If IO.File.Exists(ptrPath) Then
                ' A 160-byte file holds records 0 to 9 and returns 9, which is the highest
                ' articleNum that ReadArticle accepts; a missing file or an error returns 0.
                Return CInt(New IO.FileInfo(ptrPath).Length / 16) - 1
            End If
        Catch ex As Exception
        End Try
        Return 0
    End Function

    ' Strips surrounding quotes from a trimmed line if present
    Private Function StripVB6InputQuotes(line As String) As String
        ' One pair of outer quotes is removed only when both ends have one, so "ab" in quotes
        ' becomes ab, while a lone quote is left as it is.
        Dim l = line.Trim()
        If l.Length >= 2 AndAlso l(0) = """"c AndAlso l(l.Length - 1) = """"c Then
            Return l.Substring(1, l.Length - 2)
        End If
        Return l
    End Function

    ' Shows diagnostic information about the legislation list position
    Public Sub DebugLegislationList(versionPath As String)
        Try
            Dim sb As New System.Text.StringBuilder()
            ' Both copies of slot 901 are read and shown, whereas ReadLegislationList uses 1371
            ' only when 1370 gives 0.
            Dim indexStart As Long = ReadIndRecFrom1370(versionPath, 901)
            Dim indexStart2 As Long = ReadIndRec(versionPath, 901)
            sb.AppendLine("IndRec(901) from 1370 = " & indexStart)
            sb.AppendLine("IndRec(901) from 1371 = " & indexStart2)

            Dim filePath = versionPath & "\1279\1370"
            ' If the 1370 file is missing, FileInfo.Length throws, and the error message below is
            ' shown instead.
            Dim fileLen As Long = New IO.FileInfo(filePath).Length
            sb.AppendLine("1370 file size = " & fileLen)
            sb.AppendLine("")

            Dim offsetsToTry As Long() = {indexStart, indexStart2}

            For Each offsetToTry As Long In offsetsToTry
                ' A zero value is skipped, and equal values from both files are shown twice.
                If offsetToTry = 0 Then Continue For
                Dim fsSeek As Long = 213192493 - offsetToTry - 1
                sb.AppendLine("--- Using IndRec = " & offsetToTry & " ---")
                sb.AppendLine("fsSeek = " & fsSeek)

                If fsSeek >= 0 AndAlso fsSeek < fileLen Then
                    Dim lineBytes(79) As Byte
                    Using fs As New IO.FileStream(filePath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                        fs.Seek(fsSeek, IO.SeekOrigin.Begin)
                        ' Only 80 bytes are shown; if fewer remain in the file, the rest of the
                        ' buffer stays zero and is displayed as [0].
                        fs.Read(lineBytes, 0, 80)
                    End Using
                    Dim content As String = ""
                    For Each b In lineBytes
                        ' CR, LF and the 14 and 15 marker bytes are shown as tags so that the line
                        ' breaks and the end marker ReadRawLines looks for are visible, and other
                        ' bytes below 32 are shown as numbers.
                        Select Case b
                            Case 13 : content &= "[CR]"
                            Case 10 : content &= "[LF]"
                            Case 14 : content &= "[14]"
                            Case 15 : content &= "[15]"
                            Case Is >= 32 : content &= Chr(b)
                            Case Else : content &= "[" & b & "]"
                        End Select
                    Next
                    sb.AppendLine("Content: " & content)
                    sb.AppendLine("")
                Else
                    sb.AppendLine("OUT OF RANGE")
                End If
            Next

            System.Windows.Forms.MessageBox.Show(sb.ToString(), "Legislation Debug")
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Debug error: " & ex.Message)
        End Try
    End Sub

End Module
