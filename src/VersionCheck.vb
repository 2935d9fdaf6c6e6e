' Downloads a text file over HTTP with WebClient and decodes its bytes as ASCII to get a version
' string. A failed download returns an empty string instead of throwing.
Imports System.Net

Public Module VersionCheck
    Public CheckedOnce As String = ""

    Public Function CheckForNewVersion() As String
        Dim WC As WebClient = New WebClient
        Dim externalData As Byte()
        Dim newVersion As String
        Try
            WC.Headers.Add("Content-Type", "application/x-www-form-urlencoded")
            externalData = WC.DownloadData("http://downloads.zaltavik.com/crawlnotes/version.txt")
            newVersion = System.Text.Encoding.ASCII.GetString(externalData)
        Catch
            newVersion = ""
        End Try
        Return newVersion
    End Function
End Module
