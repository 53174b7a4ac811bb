''' <summary>
''' Checks common.RunTool both ways: with a tool path it starts that program on the file, and
''' without one it starts the stubs opener, which passes the file on to whichever xdg-open comes
''' first on PATH. A recording xdg-open placed ahead on PATH shows the exact file name received,
''' including a Japanese name with a space.
''' </summary>
Public Class RunToolTests
    ' 外部ツール: 割り当てたツールをファイルで起動し、無ければ FindExecutable が返す opener で開く (日本語のファイル名も)
    <Fact>
    Public Sub RunToolStartsToolOrOpener()
        Dim d = TempDir()
        Dim sNew = Path.Combine(d, "新 朝の番組.m2ts")
        Dim oProc As New Process
        soltevan.common.RunTool("/usr/bin/touch", sNew, oProc)
        oProc.WaitForExit()
        Assert.True(File.Exists(sNew))

        ' このテストの xdg-open: opener から渡されたファイル名を書き残す
        Dim sOpener = Recorder(d, "xdg-open")
        Dim sPath = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", d & ":" & StubsDir & ":" & sPath)
        Try
            oProc = New Process
            soltevan.common.RunTool("", sNew, oProc)
            oProc.WaitForExit()
            Assert.Equal(Path.Combine(StubsDir, "opener"), oProc.StartInfo.FileName)
            Assert.Equal(sNew, File.ReadAllText(sOpener & ".txt").Trim())
            Assert.Equal("", soltevan.common.FindExe(Path.Combine(d, "missing.ts")))
        Finally
            Environment.SetEnvironmentVariable("PATH", sPath)
        End Try
    End Sub
End Class
