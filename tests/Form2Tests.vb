Imports System.Drawing.Printing
Imports System.Reflection

''' <summary>
''' Each test opens a law of the newest sample version through OnSampleData.OpenLaw and drives the
''' viewer by its buttons, by key messages or by a direct call to its print handler.
''' </summary>
Public Class Form2Tests
    Inherits OnSampleData

    <Fact>
    Public Sub OpenShowsArticleZeroDecodedAndStyled()
        Dim viewer As Form2 = OpenLaw(0)

        Assert.Equal("Article: 0", viewer.lblArticleNum.Text)
        ' The label names the last article number: Next runs 0, 1, 2, 3, so law 1 has four
        ' articles but shows "of 3".
        Assert.Equal("of 3", viewer.lblArticleCount.Text)
        ' The trailing empty string is the line after the final line break.
        Assert.Equal({"Civil Service Law", "In the name of the people, this law is issued.", ""}, viewer.rtbArticle.Lines)
        viewer.rtbArticle.Select(0, 5)
        Assert.Equal(Color.DarkBlue, viewer.rtbArticle.SelectionColor)
        Assert.Equal(HorizontalAlignment.Center, viewer.rtbArticle.SelectionAlignment)
    End Sub

    <Fact>
    Public Sub MarkersStyleTheLinesAfterThemAndAreNotShown()
        ' One Next click shows article 1, whose lines take three styles: the heading dark green,
        ' the title dark blue and left-aligned, the body black.
        Dim viewer As Form2 = OpenLaw(0)
        viewer.btnNext.PerformClick()

        Assert.Equal({"Article 1", "Definitions", "In this law the following words have the meanings given.",
                      "Official: any person holding a civil post.", ""}, viewer.rtbArticle.Lines)
        viewer.rtbArticle.Select(0, 5)
        Assert.Equal(Color.DarkGreen, viewer.rtbArticle.SelectionColor)
        viewer.rtbArticle.Select(viewer.rtbArticle.Text.IndexOf("Definitions"), 5)
        Assert.Equal(Color.DarkBlue, viewer.rtbArticle.SelectionColor)
        Assert.Equal(HorizontalAlignment.Left, viewer.rtbArticle.SelectionAlignment)
        viewer.rtbArticle.Select(viewer.rtbArticle.Text.IndexOf("Official"), 5)
        Assert.Equal(Color.Black, viewer.rtbArticle.SelectionColor)
    End Sub

    <Fact>
    Public Sub PreviousAndNextStopAtTheEnds()
        Dim viewer As Form2 = OpenLaw(0)
        ' Previous is disabled at article 0, and Next is disabled at the last article. One
        ' Previous click from there enables Next again.
        Assert.False(viewer.btnPrev.Enabled)

        For i As Integer = 1 To 3
            viewer.btnNext.PerformClick()
        Next
        Assert.Equal("Article: 3", viewer.lblArticleNum.Text)
        Assert.Equal(3, ARTICLE)
        Assert.False(viewer.btnNext.Enabled)
        Assert.Equal({"Article 3", "Transitional provision", "This law comes into force on its publication.", ""}, viewer.rtbArticle.Lines)

        viewer.btnPrev.PerformClick()
        Assert.Equal("Article: 2", viewer.lblArticleNum.Text)
        Assert.True(viewer.btnNext.Enabled)
    End Sub

    <Fact>
    Public Sub KeysInTheArticleTextMoveBetweenArticles()
        Dim viewer As Form2 = OpenLaw(0)

        ' SendKey passes the message through ProcessKeyMessage, so the rich text box's own key
        ' handling runs. Right and PageDown step forward and Left and PageUp step back: 0, 1, 2,
        ' 1, 0.
        SendKey(viewer.rtbArticle, WM_KEYDOWN, Keys.Right)
        Assert.Equal("Article: 1", viewer.lblArticleNum.Text)
        SendKey(viewer.rtbArticle, WM_KEYDOWN, Keys.PageDown)
        Assert.Equal("Article: 2", viewer.lblArticleNum.Text)
        SendKey(viewer.rtbArticle, WM_KEYDOWN, Keys.Left)
        SendKey(viewer.rtbArticle, WM_KEYDOWN, Keys.PageUp)
        Assert.Equal("Article: 0", viewer.lblArticleNum.Text)
    End Sub

    <Fact>
    Public Sub GoToTakesDigitsAndEnterShowsThatArticle()
        ' Law 3 is stored under another key than law 1
        Dim viewer As Form2 = OpenLaw(1)

        ' True means the box handled the key, so a letter is stopped and a digit is let through.
        ' Enter (13) then shows the article typed in the box.
        Assert.True(SendKey(viewer.txtGoTo, WM_CHAR, AscW("a"c)))
        Assert.False(SendKey(viewer.txtGoTo, WM_CHAR, AscW("3"c)))
        viewer.txtGoTo.Text = "3"
        SendKey(viewer.txtGoTo, WM_CHAR, 13)

        Assert.Equal("Article: 3", viewer.lblArticleNum.Text)
        Assert.Equal({"Article 3", "The company capital is stated in its contract.", ""}, viewer.rtbArticle.Lines)
    End Sub

    <Fact>
    Public Sub ALongArticleEndsAsWritten()
        Dim viewer As Form2 = OpenLaw(0)
        viewer.txtGoTo.Text = "2"
        viewer.btnGoTo.PerformClick()

        Dim lines() As String = viewer.rtbArticle.Lines
        ' Article 2 has 53 text lines plus the empty line after the last break, and lines(52) is
        ' its closing line, so the article is not cut short.
        Assert.Equal(54, lines.Length)
        Assert.Equal("Clause 50: the official shall perform the duties of the post.", lines(51))
        Assert.Equal("End of article 2", lines(52))
    End Sub

    <Fact>
    Public Sub LoadAllShowsEveryArticleAfterASeparator()
        Dim viewer As Form2 = OpenLaw(1)
        viewer.btnLoadAll.PerformClick()

        Dim lines() As String = viewer.rtbArticle.Lines
        ' Each of law 3's four articles follows a separator line: separators at 0, 3, 6 and 9, so
        ' article 0's text is at 2 and article 3's text at 11.
        Assert.Equal({0, 3, 6, 9}, Enumerable.Range(0, lines.Length).Where(Function(i) lines(i).StartsWith("─")))
        Assert.Equal("Issued after the approval of the National Assembly.", lines(2))
        Assert.Equal("The company capital is stated in its contract.", lines(11))
        Assert.Equal("All Articles Loaded", viewer.lblArticleNum.Text)
    End Sub

    <Fact>
    Public Sub NextOrCloseDuringLoadAllEndsTheLoad()
        Dim viewer As Form2 = OpenLaw(1)
        ' Clicked while the load lets the window work between articles
        viewer.BeginInvoke(New MethodInvoker(AddressOf viewer.btnNext.PerformClick))
        viewer.btnLoadAll.PerformClick()

        Assert.Equal({"Article 1", "A company is a contract between two or more persons.", ""}, viewer.rtbArticle.Lines)
        Assert.Equal("Article: 1", viewer.lblArticleNum.Text)

        ' A Close queued the same way disposes the viewer during the load, so only one separator
        ' has been written.
        viewer.BeginInvoke(New MethodInvoker(AddressOf viewer.btnClose.PerformClick))
        viewer.btnLoadAll.PerformClick()
        Assert.True(viewer.IsDisposed)
        Assert.Equal(1, viewer.rtbArticle.Lines.Count(Function(line) line.StartsWith("─")))
    End Sub

    <Fact>
    Public Sub FindStartsAtTheTopAndFindNextAfterTheSelection()
        Dim viewer As Form2 = OpenLaw(1)
        viewer.btnLoadAll.PerformClick()
        Dim text As String = viewer.rtbArticle.Text
        ' The caret sits at "Article 3" to show that Find starts from the top and not from the
        ' caret. Lowercase "article" matching "Article" shows the search ignores case.
        viewer.rtbArticle.Select(text.IndexOf("Article 3"), 0)

        viewer.txtSearch.Text = "article"
        viewer.btnFind.PerformClick()
        Assert.Equal(text.IndexOf("Article"), viewer.rtbArticle.SelectionStart)
        Assert.Equal("Found", viewer.lblSearchStatus.Text)

        viewer.btnFindNext.PerformClick()
        Assert.Equal(text.IndexOf("Article", text.IndexOf("Article") + 1), viewer.rtbArticle.SelectionStart)
        Assert.Equal("Found", viewer.lblSearchStatus.Text)

        ' No match lies after the last one, so Find Next wraps to the top and says so in the
        ' status.
        viewer.rtbArticle.Select(text.LastIndexOf("Article"), 7)
        viewer.btnFindNext.PerformClick()
        Assert.Equal("Found (from start)", viewer.lblSearchStatus.Text)

        viewer.txtSearch.Text = "treaty"
        viewer.btnFind.PerformClick()
        Assert.Equal("Not found", viewer.lblSearchStatus.Text)
    End Sub

    <Fact>
    Public Sub PrintPagesTheShownLinesUnderTheLawsName()
        Dim viewer As Form2 = OpenLaw(0)
        viewer.txtGoTo.Text = "2"
        viewer.btnGoTo.PerformClick()

        Dim morePages As New List(Of Boolean)
        ' The bitmap has the page size PrintPage passes, 850 by 1100, so the drawing is measured
        ' in the same units.
        Using page As New Bitmap(850, 1100), g As Graphics = Graphics.FromImage(page)
            For i As Integer = 1 To 3
                morePages.Add(PrintPage(viewer, g).HasMorePages)
            Next
        End Using

        ' 53 lines: 43 on the first page, the rest on the second, then a new job starts again
        Assert.Equal({True, False, True}, morePages)
    End Sub

    <Fact>
    Public Sub PrintWrapsALongParagraphInsideTheMargins()
        Dim viewer As Form2 = OpenLaw(1)
        viewer.txtGoTo.Text = "2"
        viewer.btnGoTo.PerformClick()

        Using page As New Bitmap(850, 1100), g As Graphics = Graphics.FromImage(page)
            PrintPage(viewer, g)

            ' A new bitmap is fully transparent, so any pixel with nonzero alpha was drawn by the
            ' handler.
            Dim inked = Function(left As Integer, right As Integer, top As Integer, bottom As Integer) _
                Enumerable.Range(left, right - left).Any(Function(x) Enumerable.Range(top, bottom - top).Any(Function(y) page.GetPixel(x, y).A > 0))
            ' Nothing past the right margin, and the paragraph goes on under its first line
            Assert.False(inked(750, 850, 0, 1100))
            Assert.True(inked(100, 750, 180, 200))
        End Using
    End Sub

    ''' <summary>
    ''' Prints one page through the handler that Print hands to the PrintDocument, within margins of
    ''' 650 by 900 units.
    ''' </summary>
    Private Shared Function PrintPage(viewer As Form2, g As Graphics) As PrintPageEventArgs
        ' The margin rectangle starts at 100,100, so the printable area runs from x 100 to 750 and
        ' from y 100 to 1000.
        Dim e As New PrintPageEventArgs(g, New Rectangle(100, 100, 650, 900), New Rectangle(0, 0, 850, 1100), New PageSettings())
        ' Reflection finds the non-public instance handler by name and calls it with the viewer as
        ' sender. The handler sets HasMorePages on e, which is returned to the caller.
        GetType(Form2).GetMethod("PrintArticle", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(viewer, {viewer, e})
        Return e
    End Function

    <Fact>
    Public Sub CloseByButtonOrEscapeEnablesTheMainWindow()
        Dim viewer As Form2 = OpenLaw(0)
        ' Closing by the button or by Escape in the article box disposes the viewer and enables
        ' the main window again.
        viewer.btnClose.PerformClick()
        Assert.True(viewer.IsDisposed)
        Assert.True(Main.Enabled)

        viewer = OpenLaw(0)
        SendKey(viewer.rtbArticle, WM_KEYDOWN, Keys.Escape)
        Assert.True(viewer.IsDisposed)
        Assert.True(Main.Enabled)
    End Sub

End Class
