Option Explicit On : Option Strict Off
Imports System.IO
Imports System.Management

Friend Module LicenseManager

    Public CompHDMacInfo As Long = 0
    ''' <summary>
    ''' Gets computer's hardware ID (MAC address and volume serial number)
    ''' Returns empty string if failed
    ''' </summary>
    Public Function GetComputerID() As String
        Dim uniqueData As String = ""
        ' Uses the MAC of the first IP-enabled adapter, with colons removed, followed by the
        ' volume serial of the drive holding the startup folder. An exception returns only what
        ' was gathered up to that point.
        Try
            ' Get MAC address
            Dim mc As New ManagementClass("Win32_NetworkAdapterConfiguration")
            Dim moc As ManagementObjectCollection = mc.GetInstances()
            For Each mo As ManagementObject In moc
                If CBool(mo("IPEnabled")) Then
                    uniqueData = mo("MACAddress").ToString().Replace(":", "")
                    Exit For
                End If
            Next

            ' Get hard drive serial number
            Dim drive As New DriveInfo(Path.GetPathRoot(Application.StartupPath))
            ' drive.Name has the form "C:\", and stripping the backslash gives the "C:" form used
            ' by DeviceID.
            Dim disk As New ManagementObjectSearcher("SELECT VolumeSerialNumber FROM Win32_LogicalDisk WHERE DeviceID='" & drive.Name.Replace("\", "") & "'")
            For Each d As ManagementObject In disk.Get()
                uniqueData &= d("VolumeSerialNumber").ToString()
            Next
        Catch
        End Try
        Return uniqueData
    End Function


    ''' <summary>
    ''' Checks if license file exists and is valid
    ''' </summary>
    Public Function CheckLicense() As Boolean
        Try
            Dim licFile As String = LicBasePath & Gl_ProductNameIs & "\" & Gl_ProductNameIs & ".Lic"
            If Not File.Exists(licFile) Then Return False


            Dim content As String = File.ReadAllText(licFile).Trim()
            If content.Length < 5 Then Return False


            ' Only the part after the first Chr(14) is examined here. The file is valid when it
            ' exists, its trimmed content has at least 5 characters, it contains the separator,
            ' and the owner name has at least one character found in AllowedCharForName.
            Dim parts() As String = content.Split(Chr(14))
            If parts.Length < 2 Then Return False


            ' Second part contains owner name (stored during license creation)
            OwnerNameIs = parts(1).Trim()


            ' Verify name checksum
            Dim ck As Integer = Helpers.CheckNameTotal(OwnerNameIs)
            If ck = 0 Then Return False


            Return True
        Catch
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Creates license file with serial key and owner name
    ''' </summary>
    Public Function CreateLicense(ownerName As String, serialKey As String) As Boolean
        Try
            Dim licDir As String = LicBasePath & Gl_ProductNameIs & "\"
            If Not Directory.Exists(licDir) Then Directory.CreateDirectory(licDir)


            Dim licFile As String = licDir & Gl_ProductNameIs & ".Lic"
            Dim compKey As String = GetComputerID()


            Dim ck As Integer = Helpers.CheckNameTotal(ownerName)
            Dim UL As Long = 0
            For I = 1 To Len(serialKey)
                UL += InStr(AllowedCharForName, Mid(serialKey, I, 1))
            Next


            ' The serial key, Chr(14) and the owner name are written in the layout that
            ' CheckLicense splits. OwnerNameIs and Gl_LicenceFileIs are updated only after the
            ' write succeeds.
            Dim content As String = serialKey & Chr(14) & ownerName
            File.WriteAllText(licFile, content)


            OwnerNameIs = ownerName
            Gl_LicenceFileIs = licFile
            Return True
        Catch ex As Exception
            MessageBox.Show("Error creating license: " & ex.Message)
            Return False
        End Try
    End Function
End Module
