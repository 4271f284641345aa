Public Class Form1

    ' The data version folders, in the order of cboVersions
    Private versionFolders As New List(Of String)

    ''' <summary>
    ''' Load the data versions, newest chosen, and the class list
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = Gl_ProductNameIs & " - " & OwnerNameIs
        lstClasses.Items.AddRange(Helpers.ReadClassList().ToArray())

        ' The folders come back in no set order; sorted by name, the newest date is last
        versionFolders = Helpers.GetVersionFolders()
        versionFolders.Sort()
        For Each folder As String In versionFolders
            cboVersions.Items.Add(Helpers.FormatVersionDate(folder))
        Next
        If versionFolders.Count > 0 Then cboVersions.SelectedIndex = versionFolders.Count - 1
    End Sub

    ''' <summary>
    ''' Choosing a version shows its last-tape lines and its legislation list
    ''' </summary>
    Private Sub cboVersions_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboVersions.SelectedIndexChanged
        Gl_WantedVersionIs = BasePath & "\" & versionFolders(cboVersions.SelectedIndex)
        Dim lastTape() As String = Helpers.ReadLastTape(Gl_WantedVersionIs)
        lblLastTape.Text = lastTape(0) & vbCrLf & lastTape(1)

        lstLegislations.Items.Clear()
        lstLegislations.Items.AddRange(DataReader.ReadLegislationList(Gl_WantedVersionIs).ToArray())
    End Sub

    ''' <summary>
    ''' Selecting a law shows its index and amendments
    ''' </summary>
    Private Sub lstLegislations_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstLegislations.SelectedIndexChanged
        lstIndex.Items.Clear()
        lstAmendments.Items.Clear()
        If lstLegislations.SelectedIndex < 0 Then Return

        ' An entry starts with the law's number
        FILE_NAME = CStr(Val(lstLegislations.SelectedItem))
        ARTICLE = 0
        lstIndex.Items.AddRange(DataReader.ReadIndex(Gl_WantedVersionIs, FILE_NAME).ToArray())
        lstAmendments.Items.AddRange(DataReader.ReadAmendments(Gl_WantedVersionIs, FILE_NAME).ToArray())
    End Sub

    ''' <summary>
    ''' Open the selected law in the article viewer
    ''' </summary>
    Private Sub btnOpen_Click(sender As Object, e As EventArgs) Handles btnOpen.Click, lstLegislations.DoubleClick
        If lstLegislations.SelectedIndex < 0 Then Return
        Me.Enabled = False
        Form2.Show()
    End Sub

    ''' <summary>
    ''' Called by Form2 when it closes
    ''' </summary>
    Public Sub EnableForm()
        Me.Enabled = True
    End Sub

    Private Sub btnDebug_Click(sender As Object, e As EventArgs) Handles btnDebug.Click
        DataReader.DebugLegislationList(Gl_WantedVersionIs)
    End Sub

    ''' <summary>
    ''' Register: owner name and serial key; an empty answer writes nothing
    ''' </summary>
    Private Sub btnRegister_Click(sender As Object, e As EventArgs) Handles btnRegister.Click
        Dim owner As String = InputBox("Owner name:", "Register", OwnerNameIs)
        If owner = "" Then Return
        ' The saved serial follows the computer key and Chr(14)
        Dim saved() As String = Helpers.ReadPass().Split(Chr(14))
        Dim serial As String = InputBox("Serial key:", "Register", If(saved.Length > 1, saved(1), ""))
        If serial = "" Then Return

        If LicenseManager.CreateLicense(owner, serial) Then
            Helpers.SavePass(LicenseManager.GetComputerID(), serial)
            Me.Text = Gl_ProductNameIs & " - " & OwnerNameIs
        End If
    End Sub

End Class
