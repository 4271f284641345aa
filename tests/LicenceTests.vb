''' <summary>
''' The licence and the saved serial, written into a temporary folder that each test removes.
''' </summary>
Public Class LicenceTests
    Implements IDisposable

    ''' <summary>
    ''' A random name under the temp path gives each test an empty folder of its own, so no licence
    ''' from another test or run is found.
    ''' </summary>
    Private ReadOnly folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())

    Public Sub New()
        IO.Directory.CreateDirectory(IO.Path.Combine(folder, "LST"))
        ' Both paths point at the folder, so the licence and the saved serial are written there.
        LicBasePath = folder & "\"
        BasePath = folder
    End Sub

    <Fact>
    Public Sub StartIsRefusedWithoutALicence()
        Assert.False(LicenseManager.CheckLicense())
    End Sub

    <Fact>
    Public Sub RegisteredLicenceIsAcceptedWithItsOwner()
        Assert.True(LicenseManager.CreateLicense("Ahmad Salem", "AB12-CD34"))
        ' Clearing the owner shows that the check reads the name back from the licence.
        OwnerNameIs = ""

        Assert.True(LicenseManager.CheckLicense())
        Assert.Equal("Ahmad Salem", OwnerNameIs)
    End Sub

    <Fact>
    Public Sub LicenceWhoseOwnerNameHasNoAllowedCharacterIsRefused()
        ' None of the characters in "!!!" is in AllowedCharForName.
        LicenseManager.CreateLicense("!!!", "AB12-CD34")
        Assert.False(LicenseManager.CheckLicense())
    End Sub

    <Fact>
    Public Sub SavedSerialIsReadBackAfterTheComputerKey()
        Helpers.SavePass("00AABB", "AB12-CD34")
        ' Register in Form1 splits this form on Chr(14) to offer the saved serial.
        Assert.Equal("00AABB" & Chr(14) & "AB12-CD34", Helpers.ReadPass())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The recursive delete removes the licence files along with the folder.
        IO.Directory.Delete(folder, True)
    End Sub

End Class
