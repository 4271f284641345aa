''' <summary>
''' The program's globals, read and set by the forms, DataReader, Helpers and LicenseManager.
''' </summary>
Module Globals

    ' The program's folder: the data versions (KwtLegislations-YYYYMMDD) and LST\CLASS.TXT lie here
    Public BasePath As String = Application.StartupPath
    ' The licence lies under LicBasePath & Gl_ProductNameIs & "\"
    Public LicBasePath As String = Application.StartupPath & "\"
    Public Gl_ProductNameIs As String = "KwtLegislations"
    ' The characters that Helpers.CheckNameTotal scores
    Public AllowedCharForName As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789 "
    Public OwnerNameIs As String = ""
    Public Gl_LicenceFileIs As String = ""

    ' The chosen data version's folder path
    Public Gl_WantedVersionIs As String = ""
    ' The selected law's number, and the article that Form2 shows
    Public FILE_NAME As String = ""
    Public ARTICLE As Integer = 0

End Module
