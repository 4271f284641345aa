Public Class Form2

    Private currentArticle As Integer = 0
    Private totalArticles As Integer = 0
    Private searchStart As Integer = 0
    ''' <summary>
    ''' Plain display text of what is shown, marker-free; this is what gets printed.
    ''' </summary>
    Private articleLines As New List(Of String)
    Private currentLawName As String = ""

    ' Fonts
    Private headerFont As New Font("Times New Roman", 14, FontStyle.Bold)
    Private normalFont As New Font("Times New Roman", 12, FontStyle.Regular)
    Private numberFont As New Font("Times New Roman", 12, FontStyle.Bold)
    Private endFont As New Font("Times New Roman", 11, FontStyle.Italic)

    ' Colors
    Private headerColor As Color = Color.DarkBlue
    Private normalColor As Color = Color.Black
    Private numberColor As Color = Color.DarkGreen
    Private endColor As Color = Color.Gray

    ''' <summary>
    ''' Persists across PrintPage calls so each page continues where the last stopped; reset to 0
    ''' after the last page.
    ''' </summary>
    Private printLineIndex As Integer = 0

    ''' <summary>
    ''' True while Load All runs; showing an article or closing the form sets it False and so ends
    ''' the load.
    ''' </summary>
    Private loadingAll As Boolean = False

    ''' <summary>
    ''' Load the form and show the article
    ''' </summary>
    Private Sub Form2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Reads the selection from Form1's default instance; with nothing selected the title is
        ' only " - Article Viewer".
        Try
            ' Get the selected law name from Form1
            If Form1.lstLegislations.SelectedIndex >= 0 Then
                currentLawName = Form1.lstLegislations.SelectedItem.ToString()
            End If

            ' Set the form title with law name
            Me.Text = currentLawName & " - Article Viewer"

            ' Get total number of articles
            totalArticles = DataReader.GetArticleCount(Gl_WantedVersionIs, FILE_NAME)
            lblArticleCount.Text = "of " & totalArticles.ToString()

            ' Load the current article
            currentArticle = ARTICLE
            ' Starts on the global ARTICLE, which LoadArticle clamps and writes back.
            LoadArticle(currentArticle)

        Catch ex As Exception
            MessageBox.Show("Error loading Form2: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Load and display a specific article
    ''' </summary>
    Private Sub LoadArticle(articleNum As Integer)
        Try
            loadingAll = False
            ' With no file or no articles the box and labels stay as they were.
            If FILE_NAME = "" Then Return
            If totalArticles = 0 Then Return
            ' Articles are numbered 0 to totalArticles inclusive, so totalArticles is the highest
            ' number, not a count; values out of range are clamped, not rejected.
            If articleNum < 0 Then articleNum = 0
            If articleNum > totalArticles Then articleNum = totalArticles

            currentArticle = articleNum
            ' The global ARTICLE is written back so it always matches the article on screen.
            ARTICLE = currentArticle

            ' Update UI
            lblArticleNum.Text = "Article: " & currentArticle.ToString()
            lblArticleCount.Text = "of " & totalArticles.ToString()
            txtGoTo.Text = currentArticle.ToString()

            ' Get article content
            Dim rawText As String = DataReader.ReadArticle(Gl_WantedVersionIs, FILE_NAME, currentArticle)

            ' Display formatted text
            DisplayFormattedText(rawText)

            ' Enable/Disable navigation buttons
            btnPrev.Enabled = (currentArticle > 0)
            ' Next stays enabled on article totalArticles - 1 because totalArticles itself is a
            ' valid article.
            btnNext.Enabled = (currentArticle < totalArticles)

        Catch ex As Exception
            MessageBox.Show("Error loading article: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Parse and display formatted text with color and font coding
    ''' </summary>
    Private Sub DisplayFormattedText(rawText As String, Optional appendOnly As Boolean = False)
        Try
            ' In append mode both the box and articleLines keep their content, so Load All
            ' accumulates every article.
            If Not appendOnly Then
                rtbArticle.Clear()
                articleLines.Clear()
            End If

            ' This message is not added to articleLines, so it is never printed.
            If rawText = "" Then
                rtbArticle.AppendText("No content available for this article.")
                Return
            End If

            ' Split text into lines
            Dim lines() As String = rawText.Split(ControlChars.CrLf)

            ' Track current formatting state
            Dim currentType As String = "##F" ' ##F is just in the beginning of text

            For Each line As String In lines
                ' Trim also drops any CR or LF characters the split leaves around each piece.
                Dim trimmed As String = line.Trim()

                ' Skip empty lines
                If trimmed = "" Then Continue For

                ' Remove ending code if present
                If trimmed.EndsWith("#E#") Then
                    ' A line that was only "#E#" is empty after this and is still shown and kept
                    ' as a blank line, because the empty-line check has already run.
                    trimmed = Microsoft.VisualBasic.Left(trimmed, trimmed.Length - 3)
                End If

                ' Determine type based on the code markers
                Select Case trimmed
                    ' A marker alone on its line produces no output and sets the style for every
                    ' following line until the next marker.
                    Case "##M"
                        currentType = "##M"
                        Continue For
                    Case "##T"
                        currentType = "##T"
                        Continue For
                    Case "##F"
                        currentType = "##F"
                        Continue For
                    Case "##N"
                        currentType = "##N"
                        Continue For
                    Case "##E"
                        currentType = "##E"
                        Continue For
                    Case "##V"
                        ' ##V and ##X take the same green bold style as ##N.
                        currentType = "##N"
                        Continue For
                    Case "##X"
                        currentType = "##N"
                        Continue For
                End Select

                ' Any other marker of up to four characters, such as "##Q", is dropped and leaves
                ' the current style unchanged.
                If trimmed.StartsWith("##") And trimmed.Length <= 4 Then
                    Continue For
                End If


                ' Remove ## from the line start if present
                Dim displayLine As String = trimmed
                If displayLine.StartsWith("##") Then
                    ' Only the first two characters go, so "##abc" shows as "abc" in the current
                    ' style.
                    displayLine = Mid(displayLine, 3)
                End If

                ' Add to lines list
                articleLines.Add(displayLine)

                ' Apply formatting and display
                Select Case currentType
                    Case "##M", "##E"
                        ' Header or End - Blue Bold Times New Roman, centered
                        AppendFormattedLine(displayLine & vbCrLf, headerFont, headerColor, True)

                    Case "##T"
                        ' Text - Blue Bold Times New Roman, left aligned
                        AppendFormattedLine(displayLine & vbCrLf, headerFont, headerColor, False)

                    Case "##N"
                        ' Number - Green Bold Times New Roman
                        AppendFormattedLine(displayLine & vbCrLf, numberFont, numberColor, False)

                    ' ##F, the starting type, and any unmapped type fall through to the normal
                    ' black style.
                    Case Else
                        ' Default - Black Regular Times New Roman
                        AppendFormattedLine(displayLine & vbCrLf, normalFont, normalColor, False)
                End Select
            Next

        Catch ex As Exception
            rtbArticle.Clear()
            rtbArticle.AppendText("Error displaying article: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Helper sub to append formatted text to RichTextBox
    ''' </summary>
    Private Sub AppendFormattedLine(text As String, fnt As Font, clr As Color, center As Boolean)
        Try
            ' Save current length
            Dim startLength As Integer = rtbArticle.TextLength

            ' Append text
            rtbArticle.AppendText(text)

            ' Select the appended text
            rtbArticle.Select(startLength, text.Length)

            ' Apply font and color
            rtbArticle.SelectionFont = fnt
            rtbArticle.SelectionColor = clr

            ' Apply alignment
            If center Then
                rtbArticle.SelectionAlignment = HorizontalAlignment.Center
            Else
                rtbArticle.SelectionAlignment = HorizontalAlignment.Left
            End If

            ' Deselect
            rtbArticle.SelectionLength = 0

        Catch ex As Exception
            ' Ignore formatting errors
        End Try
    End Sub

    ''' <summary>
    ''' Navigate to next article
    ''' </summary>
    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        If currentArticle < totalArticles Then
            LoadArticle(currentArticle + 1)
        End If
    End Sub

    ''' <summary>
    ''' Navigate to previous article
    ''' </summary>
    Private Sub btnPrev_Click(sender As Object, e As EventArgs) Handles btnPrev.Click
        If currentArticle > 0 Then
            LoadArticle(currentArticle - 1)
        End If
    End Sub

    ''' <summary>
    ''' Load all articles of the law
    ''' </summary>
    Private Sub btnLoadAll_Click(sender As Object, e As EventArgs) Handles btnLoadAll.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            rtbArticle.Clear()
            ' Cleared here because the appendOnly calls below never clear.
            articleLines.Clear()

            ' Load all articles
            loadingAll = True
            For i As Integer = 0 To totalArticles
                Dim artText As String = DataReader.ReadArticle(Gl_WantedVersionIs, FILE_NAME, i)
                If artText <> "" Then
                    ' Add separator between articles
                    rtbArticle.AppendText("─────────────────────────────" & vbCrLf)
                    ' Separators go only to the box, not to articleLines, so printing after Load
                    ' All has no separators.
                    DisplayFormattedText(artText, True)
                End If
                ' Keeps the window repainting during a long load; currentArticle is not changed by
                ' loading all.
                Application.DoEvents()
                ' Next, Prev, Go or Close clicked meanwhile ends the load and keeps what they show.
                If Not loadingAll Then Exit For
            Next

            Me.Cursor = Cursors.Default
            If loadingAll Then lblArticleNum.Text = "All Articles Loaded"
            loadingAll = False
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MessageBox.Show("Error loading all: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Navigate to specific article number
    ''' </summary>
    Private Sub btnGoTo_Click(sender As Object, e As EventArgs) Handles btnGoTo.Click
        Try
            ' Val reads leading digits and gives 0 for text with none, so "12abc" goes to 12; a
            ' value too big for Integer throws and is reported as invalid.
            Dim targetArticle As Integer = CInt(Val(txtGoTo.Text))

            If targetArticle < 0 OrElse targetArticle > totalArticles Then
                MessageBox.Show("Article number must be between 0 and " & totalArticles)
                Return
            End If

            LoadArticle(targetArticle)
        Catch ex As Exception
            MessageBox.Show("Invalid article number")
        End Try
    End Sub

    ''' <summary>
    ''' Support Enter key for Go To
    ''' </summary>
    Private Sub txtGoTo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtGoTo.KeyPress
        ' Enter runs Go; only digits and Backspace are let through, but pasted text can still hold
        ' other characters.
        If e.KeyChar = Chr(13) Then
            btnGoTo_Click(sender, New EventArgs)
        ElseIf Not Char.IsDigit(e.KeyChar) AndAlso e.KeyChar <> Chr(8) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Find text in current article
    ''' </summary>
    Private Sub btnFind_Click(sender As Object, e As EventArgs) Handles btnFind.Click
        searchStart = 0 ' Reset search position for new search
        FindText()
    End Sub

    ''' <summary>
    ''' Find next occurrence
    ''' </summary>
    Private Sub btnFindNext_Click(sender As Object, e As EventArgs) Handles btnFindNext.Click
        searchStart = rtbArticle.SelectionStart + rtbArticle.SelectionLength
        FindText()
    End Sub

    ''' <summary>
    ''' Internal function to find text
    ''' </summary>
    Private Sub FindText()
        Try
            Dim searchTerm As String = Trim(txtSearch.Text)

            If searchTerm = "" Then
                Return
            End If

            ' Find starts at the top, Find Next after the selection
            Dim startPos As Integer = searchStart

            ' If we're past the end, reset to start
            If startPos >= rtbArticle.TextLength Then
                ' Wraps to the top once the selection reaches the end of the text.
                startPos = 0
            End If

            ' Find the text
            Dim foundIndex As Integer = rtbArticle.Find(searchTerm, startPos, RichTextBoxFinds.None)

            ' RichTextBoxFinds.None matches case-insensitively and not as whole words.
            If foundIndex >= 0 Then
                ' Found it - select and scroll to it
                rtbArticle.Select(foundIndex, searchTerm.Length)
                rtbArticle.ScrollToCaret()
                lblSearchStatus.Text = "Found"
                lblSearchStatus.ForeColor = Color.DarkGreen
            Else
                ' If not found from startPos, search from beginning
                foundIndex = rtbArticle.Find(searchTerm, 0, RichTextBoxFinds.None)
                ' A match here lies before the start position, so the search has wrapped.
                If foundIndex >= 0 Then
                    rtbArticle.Select(foundIndex, searchTerm.Length)
                    rtbArticle.ScrollToCaret()
                    lblSearchStatus.Text = "Found (from start)"
                    lblSearchStatus.ForeColor = Color.DarkGreen
                Else
                    lblSearchStatus.Text = "Not found"
                    lblSearchStatus.ForeColor = Color.Red
                End If
            End If

        Catch ex As Exception
            MessageBox.Show("Search error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Print current article with dialog
    ''' </summary>
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        Try
            Dim printDialog As New PrintDialog()
            If printDialog.ShowDialog() = DialogResult.OK Then
                Dim printDoc As New Printing.PrintDocument()
                AddHandler printDoc.PrintPage, AddressOf PrintArticle
                printDoc.PrinterSettings = printDialog.PrinterSettings
                printDoc.Print()
            End If
        Catch ex As Exception
            MessageBox.Show("Print error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Print event handler
    ''' </summary>
    Private Sub PrintArticle(sender As Object, e As Printing.PrintPageEventArgs)
        Try
            Dim lineHeight As Single = 20
            Dim y As Single = e.MarginBounds.Top

            ' Print header with law name; the form's own fonts, so that no font is made, and left
            ' undisposed, on each page.
            e.Graphics.DrawString(currentLawName, headerFont, Brushes.Black, e.MarginBounds.Left, y)
            ' The law name is repeated at the top of every page and takes two line heights.
            y += lineHeight * 2

            ' Print all lines
            While printLineIndex < articleLines.Count
                ' With a fixed 20-unit line, a 900-unit margin height fits 43 lines after the
                ' header: lines start 40 below the top and stop once the next would pass the
                ' bottom. A paragraph wider than the margins wraps and takes the height it needs; one
                ' taller than a page still starts a page.
                Dim lineStep As Single = Math.Max(lineHeight, e.Graphics.MeasureString(articleLines(printLineIndex), normalFont, e.MarginBounds.Width).Height)
                If y + lineStep > e.MarginBounds.Bottom AndAlso y > e.MarginBounds.Top + lineHeight * 2 Then
                    e.HasMorePages = True
                    Return
                End If

                ' Prints the plain text of articleLines in black and the normal font, without the
                ' on-screen styles.
                e.Graphics.DrawString(articleLines(printLineIndex), normalFont, Brushes.Black, New RectangleF(e.MarginBounds.Left, y, e.MarginBounds.Width, e.MarginBounds.Bottom - y))
                y += lineStep
                printLineIndex += 1
            End While

            e.HasMorePages = False
            ' Reset so the next print job starts from the first line.
            printLineIndex = 0
        Catch ex As Exception
            MessageBox.Show("Print page error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Support Enter key for Find
    ''' </summary>
    Private Sub txtSearch_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSearch.KeyPress
        If e.KeyChar = Chr(13) Then
            btnFind_Click(sender, New EventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Keyboard shortcuts
    ''' </summary>
    Private Sub Form2_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Right, Keys.PageDown
                btnNext_Click(sender, New EventArgs)
            Case Keys.Left, Keys.PageUp
                btnPrev_Click(sender, New EventArgs)
            Case Keys.Escape
                btnClose_Click(sender, New EventArgs)
            Case Keys.Home
            Case Keys.End
            Case Keys.Up
        End Select
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Close raises FormClosed, which calls EnableForm again, so it runs twice on this path.
        Form1.EnableForm()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Form closing event - return to form 1.
    ''' </summary>
    Private Sub Form2_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Also covers closing by the title bar, which bypasses btnClose.
        loadingAll = False
        Form1.EnableForm()
    End Sub
End Class
