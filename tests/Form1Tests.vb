''' <summary>
''' Tests that run on the sample data through OnSampleData, whose constructor shows Form1, so Load
''' has already filled the class list and the versions and chosen the newest version before each
''' test starts. Selecting a version or a law goes through Form1's own SelectedIndexChanged
''' handlers, which set the globals the tests then read. The last test checks the hand-off with
''' Form2: Open disables the main window, and closing the viewer enables it again.
''' </summary>
Public Class Form1Tests
    Inherits OnSampleData

    <Fact>
    Public Sub VersionsShowTheirDatesWithTheNewestChosenAndItsLastTape()
        ' Load sorts the folder names, so the dates come out oldest first and the last one is the
        ' one chosen.
        Assert.Equal({"2025-03-01", "2026-09-01"}, Main.cboVersions.Items.Cast(Of String)())
        Assert.Equal("2026-09-01", Main.cboVersions.Text)
        Assert.Equal("Data update of 2026-09-01" & vbCrLf & "Tape 42", Main.lblLastTape.Text)

        Main.cboVersions.SelectedIndex = 0
        ' The global holds BasePath plus the folder name, while the combo shows only the formatted
        ' date.
        Assert.Equal(BasePath & "\KwtLegislations-20250301", Gl_WantedVersionIs)
        Assert.Equal("Data update of 2025-03-01" & vbCrLf & "Tape 37", Main.lblLastTape.Text)
        Assert.Equal({"2    Civil Procedure Law"}, Main.lstLegislations.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub LegislationListShowsTheLawsOfTheChosenVersion()
        Assert.Equal({"1    Civil Service Law", "3    Commercial Companies Law"}, Main.lstLegislations.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub ClassListShowsTheClasses()
        Assert.Equal({"Constitutional Law", "Civil Law", "Commercial Law", "Labour Law"}, Main.lstClasses.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub SelectingALawShowsItsIndexAndAmendments()
        ' ARTICLE is set beforehand so the test proves that selecting a law resets it to 0.
        ARTICLE = 5
        Main.lstLegislations.SelectedIndex = 1

        ' Val reads the leading number of "3    Commercial Companies Law", giving "3".
        Assert.Equal("3", FILE_NAME)
        Assert.Equal(0, ARTICLE)
        Assert.Equal({"Law No. 1 of 2016", "Part 1: Companies"}, Main.lstIndex.Items.Cast(Of String)())
        Assert.Equal({"Amended by Law No. 15 of 2017"}, Main.lstAmendments.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub OpenShowsTheLawInTheViewerAndClosingItEnablesTheMainWindow()
        Dim viewer As Form2 = OpenLaw(0)
        Assert.False(Main.Enabled)
        Assert.True(viewer.Visible)
        Assert.Equal("1    Civil Service Law - Article Viewer", viewer.Text)

        ' As the title bar closes it
        viewer.Close()
        Assert.True(Main.Enabled)
    End Sub

End Class
