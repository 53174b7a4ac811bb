''' <summary>
''' Writes a temporary INI file and checks cIni.GetKeys: "tool" finds the [Tool] section, the ';'
''' line is left out, spaces around '=' are kept, and a section that does not exist gives Nothing.
''' </summary>
Public Class cIniTests
    ' GetKeys: セクションの "key=value" を全て返し、無いセクションでは Nothing。
    ' バッファ (16,384 文字) を超える大きなセクションは、入るだけの項目を返す
    <Fact>
    Public Sub GetKeysListsSectionEntries()
        Dim sFile = Path.Combine(Path.GetTempPath(), "keys_" & Guid.NewGuid().ToString("N") & ".ini")
        File.WriteAllText(sFile, "[A]" & vbCrLf & "x=1" & vbCrLf & "[Tool]" & vbCrLf & "メモ帳=C:\notepad.exe" & vbCrLf & "b = 2" & vbCrLf & "; c=3" & vbCrLf &
                          "[Big]" & vbCrLf & String.Join(vbCrLf, Enumerable.Range(0, 1000).Select(Function(i) "k" & Format(i, "0000") & "=abcdefghij")) & vbCrLf)
        Dim oIni As New soltevan.cIni(sFile.Replace("/", "\"))
        Assert.Equal(New String() {"メモ帳=C:\notepad.exe", "b = 2"}, oIni.GetKeys("tool"))
        Assert.Null(oIni.GetKeys("None"))
        ' Each Big entry is 16 characters, 16,000 for all 1,000 of them; the test asserts only the
        ' first entry and that every returned entry ends with the full value.
        Dim aBig = oIni.GetKeys("Big")
        Assert.Equal("k0000=abcdefghij", aBig(0))
        Assert.All(aBig, Sub(s) Assert.EndsWith("=abcdefghij", s))
        File.Delete(sFile)
    End Sub
End Class
