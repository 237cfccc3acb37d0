Imports System.IO
Imports App.Config

Public Class AppSettingsTests
    <Fact>
    Public Sub IniValuesRoundTripUnderTheJapaneseSectionAndAMissingKeyGivesTheDefault()
        ' Deleting the file first leaves the three writes below as its whole content, so every
        ' value read back comes from them alone.
        File.Delete(IniPath("RoundTrip.ini"))
        Dim programPath As String = Folder & "\RoundTrip.ini"
        AppSettings.WriteIniValue("PCS分一オプション_Y", "定規_長さ", "700", programPath)
        AppSettings.WriteIniValue("PCS分一オプション_Y", "移動量_小", "3", programPath)
        AppSettings.WriteIniValue("PCS分一オプション_Y", "定規_長さ", "800", programPath)

        ' A second write to a key replaces its value, 700 becoming 800; the lower-case section
        ' name is expected to find the same section, and an absent key gives back the default
        ' passed in.
        Assert.Equal("800", AppSettings.ReadIniValue("PCS分一オプション_Y", "定規_長さ", "", programPath))
        Assert.Equal("3", AppSettings.ReadIniValue("pcs分一オプション_y", "移動量_小", "", programPath))
        Assert.Equal("既定", AppSettings.ReadIniValue("PCS分一オプション_Y", "移動量_大", "既定", programPath))
    End Sub
End Class
