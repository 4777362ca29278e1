Imports System.Drawing

''' <summary>The rules under the jobs: the byte order helpers, where the game folders come from and FreeImage's formats.</summary>
Public Class RuleTests

    <Fact>
    Public Sub BigEndianHelpersReadAndWriteTheFileOrder()
        ' Writes 1 as four bytes, most significant first.
        Assert.Equal(New Byte() {0, 0, 0, 1}, ConvertValueToByteArrayReversed(1))
        ' {0, 0, 1, 0} reads as 256, the most significant byte first.
        Assert.Equal(256, ConvertByteArrayReversedToValue(New Byte() {0, 0, 1, 0}))
        ' GetValueFromByteArray uses the same order: {1, 2, 3, 4} gives &H1020304.
        Assert.Equal(&H1020304, GetValueFromByteArray(New Byte() {1, 2, 3, 4}))
    End Sub

    <Fact>
    Public Sub GamePathsComeFromTheRegistryOnlyWhileTheSettingIsEmpty()
        ' Reading Main starts the program first, so its start-up setup has already run.
        Dim frmStarted As frmMain = Main
        Dim strSecondKey As String = "HKEY_LOCAL_MACHINE\Software\Microsoft\Windows\CurrentVersion\Uninstall\{3C850287-4CD5-4FAD-BE39-A4AF7851A7C6}"
        Dim strStored As String = GJ_PSSG_Utility.My.MySettings.Default.GridGamePath
        Try
            Microsoft.Win32.Registry.SetValue(GridInstallKey, "InstallLocation", "")
            Microsoft.Win32.Registry.SetValue(strSecondKey, "InstallLocation", "second")
            ' With one key's location empty, a stored setting is left as it is.
            SetupGamePaths()
            Assert.Equal(strStored, GJ_PSSG_Utility.My.MySettings.Default.GridGamePath)
            GJ_PSSG_Utility.My.MySettings.Default.GridGamePath = ""
            SetupGamePaths()
            ' Once the setting is emptied, it takes the other key's non-empty location.
            Assert.Equal("second", GJ_PSSG_Utility.My.MySettings.Default.GridGamePath)
        Finally
            ' Puts both registry values and the setting back even when an assertion fails.
            Microsoft.Win32.Registry.SetValue(GridInstallKey, "InstallLocation", GridFolder)
            Microsoft.Win32.Registry.SetValue(strSecondKey, "InstallLocation", "")
            GJ_PSSG_Utility.My.MySettings.Default.GridGamePath = strStored
        End Try
    End Sub

    <Fact>
    Public Sub FreeImageTakesAJpegBitmap()
        ' FreeImage takes an 8 by 4 bitmap saved as JPEG and reports the width 8 as an unsigned
        ' value.
        Using bmpSource As New Bitmap(8, 4), objImage As freeImage = freeImage.fromBitmap(bmpSource, Imaging.ImageFormat.Jpeg)
            Assert.Equal(8UI, objImage.width)
        End Using
    End Sub
End Class
