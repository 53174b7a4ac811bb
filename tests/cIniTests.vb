Public Class cIniTests
    ' GetKeys: セクションの "key=value" を全て返し、無いセクションでは Nothing
    <Fact>
    Public Sub GetKeysListsSectionEntries()
        Dim sFile = Path.Combine(Path.GetTempPath(), "keys_" & Guid.NewGuid().ToString("N") & ".ini")
        File.WriteAllText(sFile, "[A]" & vbCrLf & "x=1" & vbCrLf & "[Tool]" & vbCrLf & "メモ帳=C:\notepad.exe" & vbCrLf & "b = 2" & vbCrLf & "; c=3" & vbCrLf)
        Dim oIni As New soltevan.cIni(sFile.Replace("/", "\"))
        Assert.Equal(New String() {"メモ帳=C:\notepad.exe", "b = 2"}, oIni.GetKeys("tool"))
        Assert.Null(oIni.GetKeys("None"))
        File.Delete(sFile)
    End Sub
End Class
