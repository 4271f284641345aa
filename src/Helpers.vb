Option Explicit On
Option Strict Off

Imports System.Text
Imports System.IO

Friend Module Helpers

    ''' <summary>
    ''' Builds a shift key from the first three characters of F_NAME: each goes through Val (a
    ''' non-numeric character counts as 0), the three are averaged and truncated, then 2 is added
    ''' and the result is capped at 9. For example, "468" gives (4+6+8)/3 = 6, so the key is 8,
    ''' while "999" gives 11, which is capped to 9.
    ''' </summary>
    Public Sub UNPROTECT(ByRef V As String, F_NAME As String)
        Try
            Dim Key As Integer
            Key = CInt(Fix((Val(Mid(F_NAME, 1, 1)) + Val(Mid(F_NAME, 2, 1)) + Val(Mid(F_NAME, 3, 1))) / 3))
            Key += 2
            If Key > 9 Then
                Key = 9
            End If

            Dim arr() As Char = V.ToCharArray()


            For I = 0 To arr.Length - 1
                ' A code of 254 is first replaced by Chr(26) and then shifted like every other
                ' character, so it ends up as 26 + Key. Any exception is swallowed, and V then
                ' keeps its value from before the call.
                If Asc(arr(I)) = 254 Then
                    arr(I) = Chr(26)
                End If
                arr(I) = Chr(Asc(arr(I)) + Key)

            Next


            V = New String(arr)


        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Keeps only subfolders of BasePath whose names are at least 9 characters long and start,
    ''' ignoring case, with Gl_ProductNameIs followed by "-2". On error it shows a message and
    ''' returns the names gathered so far.
    ''' </summary>
    Public Function GetVersionFolders() As List(Of String)
        Dim versions As New List(Of String)
        Try
            Dim directories() As String = Directory.GetDirectories(BasePath)
            For Each dir As String In directories
                Dim dirName As String = Path.GetFileName(dir)
                If dirName.Length >= 9 Then
                    If LCase(Left(dirName, Len(Gl_ProductNameIs) + 2)) = LCase(Gl_ProductNameIs) & "-2" Then
                        versions.Add(dirName)
                    End If
                End If
            Next
        Catch ex As Exception
            MessageBox.Show("Error getting folders: " & ex.Message)
        End Try
        Return versions
    End Function
    Public Function FormatVersionDate(ByVal folderName As String) As String
        ' Splits the last 8 characters 4-2-2 with dashes, so "abcd-12345678" becomes "1234-56-78".
        Dim ending As String = Right(folderName, 8)
        Return Left(ending, 4) & "-" & Mid(ending, 5, 2) & "-" & Right(ending, 2)
    End Function
    ''' <summary>
    ''' Reads file content and returns as a list of lines
    ''' </summary>
    Public Function ReadClassList() As List(Of String)
        Dim classes As New List(Of String)
        Try
            Dim path As String = BasePath & "\LST\CLASS.TXT"
            ' If the file is missing, an empty list is returned without any message.
            If File.Exists(path) Then
                Dim lines() As String = File.ReadAllLines(path, System.Text.Encoding.Default)
                For Each line As String In lines
                    classes.Add(line)
                Next
            End If
        Catch ex As Exception
            MessageBox.Show("Error reading CLASS.TXT: " & ex.Message)
        End Try
        Return classes
    End Function
    ''' <summary>
    ''' Returns a 2-element array: element 0 = first line, element 1 = second line of LastTape.Fil
    ''' </summary>
    Public Function ReadLastTape(ByVal versionPath As String) As String()
        ' Both slots are preset to "", so a missing file, a short file or a read error yields
        ' empty strings instead of Nothing.
        Dim result(1) As String
        result(0) = ""
        result(1) = ""
        Try
            Dim path As String = versionPath & "\LastTape.Fil"
            If File.Exists(path) Then
                Dim lines() As String = File.ReadAllLines(path)
                If lines.Length > 0 Then result(0) = lines(0)
                If lines.Length > 1 Then result(1) = lines(1)
            End If
        Catch ex As Exception
        End Try
        Return result
    End Function
    Public Function CheckNameTotal(ByVal nameIs As String) As Integer
        Dim Total As Integer = 0
        Dim UI As Integer
        ' Adds the 1-based position in AllowedCharForName of each character; characters not found
        ' add 0. If 'A' is at position 1 and 'B' at 2, "AB" totals 3.
        For I = 1 To Len(nameIs)
            UI = InStr(AllowedCharForName, Mid(nameIs, I, 1))
            Total += UI
        Next
        Return Total
    End Function
    Public Sub SavePass(ByVal compKey As String, ByVal password As String)
        Try
            Dim path As String = BasePath & "\LST\SalInfo.Lst"
            ' Chr(14) separates the two values, and ReadPass returns the same joined string.
            Dim data As String = compKey & Chr(14) & password
            Dim encodedValues As String = ""
            Dim encodedData As String = ""
            Dim rnd As New System.Random()


            For I = 1 To Len(data)
                Dim number As Integer
                Do
                    ' Each character becomes six digits: a random number from 400 to 999 followed
                    ' by that number minus the character code. For example, 'A' (65) with 500
                    ' gives "500435". For codes up to 255 the difference stays within 145–999, so
                    ' it is always three digits.
                    number = rnd.Next(400, 1000)
                Loop While (number > 999 Or number < 400)
                encodedValues += CStr(number) + CStr(number - Asc(Mid(data, I, 1)))
            Next


            ' The digit string is split into three equal thirds, and one character is written from
            ' each third in turn. "500435" has thirds "50", "04" and "35", giving "503045". The
            ' length is a multiple of 6, so it divides evenly.
            Dim ThirdLen As Integer = Len(encodedValues) \ 3
            For I = 1 To ThirdLen
                Dim temp1 As String = Mid(encodedValues, I, 1)
                Dim temp2 As String = Mid(encodedValues, (Len(encodedValues) \ 3) + I, 1)
                Dim temp3 As String = Mid(encodedValues, (2 * (Len(encodedValues) \ 3)) + I, 1)
                encodedData += temp1 & temp2 & temp3
            Next


            File.WriteAllText(path, encodedData)


        Catch ex As Exception
            MessageBox.Show("Error saving password: " & ex.Message)
        End Try
    End Sub
    Public Function ReadPass() As String
        Dim decodedData As String = ""
        Try
            Dim path As String = BasePath & "\LST\SalInfo.Lst"
            If Not File.Exists(path) Then Return ""


            Dim encodedData As String = File.ReadAllText(path)
            Dim decodedValues As String = New String(" "c, Len(encodedData))
            Dim chars() As Char = decodedValues.ToCharArray()
            Dim I As Integer
            ' Undoes the interleave: every third character goes back into its own third, so
            ' "503045" becomes "500435" again.
            For I = 1 To Len(encodedData) \ 3
                chars(I - 1) = Mid(encodedData, (I * 3) - 2, 1)
                chars(Len(encodedData) \ 3 + I - 1) = Mid(encodedData, (I * 3) - 1, 1)
                chars(2 * (Len(encodedData) \ 3) + I - 1) = Mid(encodedData, (I * 3), 1)
            Next
            decodedValues = New String(chars)


            ' Each six-digit group gives its first three digits minus its last three as a
            ' character code, so 500 − 435 = 65 = 'A'. A missing file returns "", and an error
            ' returns whatever was decoded before it.
            For I = 1 To Len(decodedValues) \ 6
                Dim temp1 As String = Mid(decodedValues, (I * 6) - 5, 3)
                Dim temp2 As String = Mid(decodedValues, (I * 6) - 2, 3)
                decodedData += Chr(CInt(Val(temp1) - Val(temp2)))
            Next


        Catch ex As Exception
        End Try
        Return decodedData
    End Function
End Module
