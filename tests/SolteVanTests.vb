Public Class SolteVanTests
    Private Function OpenMain() As soltevan.frmSolteVan
        Dim frm = soltevan.My.MyProject.Forms.frmSolteVan
        frm.Show()
        Return frm
    End Function

    ' 起動: メインウィンドウが開き、設定と外字表を読み込む
    <Fact>
    Public Sub StartShowsMainWindow()
        Dim asm = GetType(soltevan.frmSolteVan).Assembly
        Dim appType = asm.GetType("soltevan.My.MyApplication")
        Dim app = Activator.CreateInstance(appType, True)
        Dim flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        appType.GetMethod("OnCreateMainForm", flags).Invoke(app, Nothing)
        Dim frm As soltevan.frmSolteVan = appType.GetProperty("MainForm", flags).GetValue(app, Nothing)
        frm.Show()
        Assert.True(frm.Visible)
        Assert.True(Directory.Exists(Path.Combine(soltevan.common.GetAppPath(), "Gaiji")))
    End Sub

    ' 中間ファイル作成 → 字幕抽出を抽出ボタンから: 188/192 バイトのパケット、テキストと HTML、ログ
    <Theory>
    <InlineData(188, False)>
    <InlineData(192, True)>
    Public Sub ExtractBothSteps(ByVal nBytes As Integer, ByVal bHTML As Boolean)
        Dim d = TempDir()
        Dim sIn = Path.Combine(d, "in.m2ts"), sMid = Path.Combine(d, "mid.ts"), sOut = Path.Combine(d, "out.txt"), sLog = Path.Combine(d, "out.log")
        MakeTs(sIn, nBytes, Unit(&H20, 字幕テスト))
        Dim frm = OpenMain()
        frm.TextBox1.Text = sIn : frm.TextBox2.Text = sMid : frm.TextBox3.Text = sOut : frm.TextBox4.Text = sLog
        frm.RadioButton3.Checked = True
        frm.chkLogFile.Checked = True
        frm.chkHTML.Checked = bHTML
        frm.btn抽出.PerformClick()

        Assert.Equal(nBytes, CInt(frm.txtByte.Text))
        Assert.Equal("1F0", frm.txtPMT_PID.Text)
        Assert.Equal("130", frm.txtPID.Text)
        Assert.Equal(nBytes, New FileInfo(sMid).Length)
        Dim sText = File.ReadAllText(If(bHTML, Path.ChangeExtension(sOut, ".html"), sOut), Text.Encoding.GetEncoding(932))
        Assert.Contains("字幕テスト", sText)
        Assert.Equal(bHTML, sText.StartsWith("<basefont"))
        Assert.Contains(">中間ファイル", File.ReadAllText(sLog, Text.Encoding.GetEncoding(932)))
    End Sub

    ' 字幕抽出: DRCS のデータユニットが名前付きの外字になり、GL に呼び出した DRCS-1 の文字がその名前で出力される
    <Fact>
    Public Sub DrcsBecomesNamedGaiji()
        Dim d = TempDir()
        Dim sIn = Path.Combine(d, "in.m2ts"), sMid = Path.Combine(d, "mid.ts"), sOut = Path.Combine(d, "out.txt")
        Dim drcs As Byte() = {1, &H41, &H21, 1, 0, 2, 4, 2, &H1B, Convert.ToByte(Now.Ticks Mod 256)}
        Dim data As Byte() = {&H3B, &H7A, &H1B, &H28, &H20, &H41, &H21, &H1B, &H24, &H42, &H4B, &H6B}
        MakeTs(sIn, 188, Unit(&H30, drcs), Unit(&H20, data))
        Dim frm = OpenMain()
        frm.TextBox1.Text = sIn : frm.TextBox2.Text = sMid : frm.TextBox3.Text = sOut
        frm.RadioButton3.Checked = True
        frm.chkLogFile.Checked = False
        frm.chkHTML.Checked = False
        frm.chkDRCS.Checked = True
        Dim nBefore = soltevan.modGaiji.nGaijiCount
        frm.btn抽出.PerformClick()

        Assert.Equal(nBefore + 1, soltevan.modGaiji.nGaijiCount)
        Dim g = soltevan.modGaiji.oGaiji(soltevan.modGaiji.nGaijiCount)
        Assert.Equal("字" & g.Name & "幕", File.ReadAllText(sOut, Text.Encoding.GetEncoding(932)).Trim())
        Assert.StartsWith("[外", g.Name)
        Assert.True(File.Exists(Path.Combine(soltevan.common.GetAppPath(), "Gaiji", g.Hash & ".GIF")))
    End Sub
End Class
