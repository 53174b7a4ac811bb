''' <summary>
''' Drives the main extraction window (frmSolteVan) through its buttons and text boxes: test streams
''' are extracted, file names are derived from dropped files, and tools, options and gaiji tables
''' are edited through their dialogs. Most tests reuse the default My.Forms instance from OpenMain,
''' so its state carries from test to test, while tests that close the window use OpenNewMain and
''' CloseMain. Modal dialogs are answered by Dialogs, and external programs are replaced by Recorder
''' scripts placed first on PATH. Their output files are polled because the form starts them without
''' waiting.
''' </summary>
Public Class SolteVanTests
    Private Const NonPublic = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic

    Private Function OpenMain() As soltevan.frmSolteVan
        ' The default instance is shared by every test that calls OpenMain and is never closed by
        ' them.
        Dim frm = soltevan.My.MyProject.Forms.frmSolteVan
        frm.Show()
        Return frm
    End Function

    ' 閉じるまでを見るテスト用に、既定のインスタンスとは別のメインウィンドウを開く
    Private Function OpenNewMain() As soltevan.frmSolteVan
        Dim frm As New soltevan.frmSolteVan
        frm.Show()
        Return frm
    End Function

    ' メインウィンドウを閉じる (PLLIB の保存確認は出さない)。破棄で立つ強制終了フラグは、次のテストのために下ろす
    Private Sub CloseMain(ByVal frm As soltevan.frmSolteVan)
        ' The child library window would otherwise ask to save during the close.
        ChildPLLib(frm).b編集 = False
        frm.Close()
        ' The flag is module-level and would affect the next test if left raised.
        soltevan.common.b強制終了 = False
    End Sub

    Private Function ChildPLLib(ByVal frm As soltevan.frmSolteVan) As soltevan.frmPLLIB
        ' The child library window is exposed only through a non-public property, so it is read by
        ' reflection.
        Return GetType(soltevan.frmSolteVan).GetProperty("frmPLLIB", NonPublic).GetValue(frm, Nothing)
    End Function

    ' ツールボタンで右クリックしたのと同じく、コンテキストメニューの SourceControl を btn にしてから項目を押す (Mono の ContextMenu)
    Private Sub ClickToolMenu(ByVal frm As soltevan.frmSolteVan, ByVal btn As Button, ByVal sItem As String)
        ' Setting the menu's private source control makes its SourceControl return btn, which the
        ' menu handlers use to know which button was right-clicked.
        GetType(ContextMenu).GetField("src_control", NonPublic).SetValue(frm.cmn, btn)
        frm.cmn.MenuItems.Cast(Of MenuItem)().First(Function(m) m.Text = sItem).PerformClick()
    End Sub

    ' 起動: メインウィンドウが開き、設定と外字表を読み込む
    <Fact>
    Public Sub StartShowsMainWindow()
        Dim asm = GetType(soltevan.frmSolteVan).Assembly
        Dim appType = asm.GetType("soltevan.My.MyApplication")
        Dim app = Activator.CreateInstance(appType, True)
        Dim flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        ' Calling OnCreateMainForm directly builds the main form without running the application
        ' loop.
        appType.GetMethod("OnCreateMainForm", flags).Invoke(app, Nothing)
        Dim frm As soltevan.frmSolteVan = appType.GetProperty("MainForm", flags).GetValue(app, Nothing)
        frm.Show()
        Assert.True(frm.Visible)
        ' The Gaiji folder existing after startup shows the gaiji tables were set up.
        Assert.True(Directory.Exists(Path.Combine(soltevan.common.GetAppPath(), "Gaiji")))
    End Sub

    ' 中間ファイル作成 → 字幕抽出を抽出ボタンから: 188/192 バイトのパケット、テキストと HTML、ログ
    ' (長さ 0 のデータユニットが最後にあっても字幕は出る)
    <Theory>
    <InlineData(188, False)>
    <InlineData(192, True)>
    Public Sub ExtractBothSteps(ByVal nBytes As Integer, ByVal bHTML As Boolean)
        Dim d = TempDir()
        Dim sIn = Path.Combine(d, "in.m2ts"), sMid = Path.Combine(d, "mid.ts"), sOut = Path.Combine(d, "out.txt"), sLog = Path.Combine(d, "out.log")
        ' The second unit has no data, so the stream ends with a zero-length data unit.
        MakeTs(sIn, nBytes, Unit(&H20, 字幕テスト), Unit(&H20, {}))
        Dim frm = OpenMain()
        frm.TextBox1.Text = sIn : frm.TextBox2.Text = sMid : frm.TextBox3.Text = sOut : frm.TextBox4.Text = sLog
        frm.RadioButton3.Checked = True
        frm.chkLogFile.Checked = True
        frm.chkHTML.Checked = bHTML
        ' エラーも、字幕ファイルが空になったときの削除の確認も出ない
        Using dlg As New Dialogs("OK", "No")
            frm.btn抽出.PerformClick()
            ' Left stays 2, so neither dialog appeared.
            Assert.Equal(2, dlg.Left)
        End Using

        ' The packet size is detected from the stream: 188 or 192 bytes.
        Assert.Equal(nBytes, CInt(frm.txtByte.Text))
        Assert.Equal("1F0", frm.txtPMT_PID.Text)
        Assert.Equal("130", frm.txtPID.Text)
        ' The intermediate file holds two packets, for example 2 × 192 = 384 bytes.
        Assert.Equal(2 * nBytes, New FileInfo(sMid).Length)
        ' With HTML chosen, the output keeps its name but takes the .html extension.
        If bHTML Then sOut = Path.ChangeExtension(sOut, ".html")
        ' Output and log are written in code page 932.
        Dim sText = File.ReadAllText(sOut, Text.Encoding.GetEncoding(932))
        Assert.Contains("字幕テスト", sText)
        Assert.Equal(bHTML, sText.StartsWith("<basefont"))
        Assert.Contains(">中間ファイル", File.ReadAllText(sLog, Text.Encoding.GetEncoding(932)))
        ' 抽出した行は PLLIB に入る
        Dim row = ChildPLLib(frm).DataTable1.Select("STREAM = '" & sIn & "'")
        Assert.Equal(sOut, row(0)("字幕ファイル"))
    End Sub

    ' 字幕抽出: DRCS のデータユニットが名前付きの外字になり、GL に呼び出した DRCS-1 の文字がその名前で出力される
    <Fact>
    Public Sub DrcsBecomesNamedGaiji()
        Dim d = TempDir()
        Dim sIn = Path.Combine(d, "in.m2ts"), sMid = Path.Combine(d, "mid.ts"), sOut = Path.Combine(d, "out.txt")
        ' The last pattern byte comes from the clock, so each run makes a pattern not yet in the
        ' gaiji table.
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

        ' Exactly one gaiji is added, and it sits at index nGaijiCount.
        Assert.Equal(nBefore + 1, soltevan.modGaiji.nGaijiCount)
        Dim g = soltevan.modGaiji.oGaiji(soltevan.modGaiji.nGaijiCount)
        Assert.Equal("字" & g.Name & "幕", File.ReadAllText(sOut, Text.Encoding.GetEncoding(932)).Trim())
        Assert.StartsWith("[外", g.Name)
        Assert.True(File.Exists(Path.Combine(soltevan.common.GetAppPath(), "Gaiji", g.Hash & ".GIF")))
        ' 外字表を保存し、次の起動と同じく読み込み直しても、外字は絵を持つ
        soltevan.modGaiji.SaveGaiji()
        soltevan.modGaiji.nGaijiCount = 0
        soltevan.modGaiji.LoadGaiji()
        Dim sHash = g.Hash
        ' The gaiji is looked up by hash because the reloaded index may differ.
        g = Array.Find(soltevan.modGaiji.oGaiji, Function(x) x IsNot Nothing AndAlso x.Hash = sHash)
        Assert.Equal(New Drawing.Size(4, 2), g.pic.Size)
    End Sub

    ' 空の中間ファイルは字幕抽出で断られ、削除を選べば消える
    <Fact>
    Public Sub EmptyIntermediateFileIsRefused()
        Dim d = TempDir()
        Dim sMid = Path.Combine(d, "mid.ts"), sOut = Path.Combine(d, "out.txt")
        ' A zero-byte intermediate file is what the extraction step refuses.
        File.WriteAllBytes(sMid, New Byte() {})
        Dim frm = OpenMain()
        frm.TextBox2.Text = sMid : frm.TextBox3.Text = sOut
        frm.RadioButton2.Checked = True
        frm.chkLogFile.Checked = False
        ' Yes accepts deleting the empty file.
        Using dlg As New Dialogs("Yes")
            frm.btn抽出.PerformClick()
            Assert.Equal(0, dlg.Left)
        End Using
        Assert.False(File.Exists(sMid))
        Assert.False(File.Exists(sOut))
        ' The extract button's label is back to its idle text after the refusal.
        Assert.Equal("抽　　出", frm.btn抽出.Text)
    End Sub

    ' ファイル指定: ストリームや中間ファイルを落とすと、他のファイル名と PLAYLIST が決まる (字幕ファイルは PLAYLIST 設定のフォルダへ)
    <Fact>
    Public Sub DroppedFilesDeriveTheOtherNames()
        Dim d = MakeBdav(TempDir(), 番組("ニュース", &H15))
        Dim sFolder = TempDir()
        Dim frm = OpenMain()
        ' Subtitle files go to this folder; it is cleared in the Finally because it is
        ' module-level.
        soltevan.common.s字幕ファイルフォルダ = sFolder
        Try
            Drop(frm.TextBox1, Path.Combine(d, "STREAM", "00001.m2ts"))
            Assert.Equal(Path.Combine(d, "STREAM", "00001_中間.bin"), frm.TextBox2.Text)
            ' The subtitle name is joined to the folder with a literal \, not with Path.Combine.
            Assert.Equal(sFolder & "\00001_字幕.txt", frm.TextBox3.Text)
            Assert.Equal(Path.Combine(d, "STREAM", "00001_ログ.log"), frm.TextBox4.Text)
            Assert.Equal(Path.Combine(d, "PLAYLIST", "00001.rpls"), frm.TextBox5.Text.Replace("\", "/"))

            ' The name before the _中間 suffix becomes the base of the subtitle and log names.
            Drop(frm.TextBox2, Path.Combine(d, "rec_中間.bin"))
            Assert.Equal(sFolder & "\rec_字幕.txt", frm.TextBox3.Text)
            Assert.Equal(Path.Combine(d, "rec_ログ.log"), frm.TextBox4.Text)
            ' Dropping an intermediate file switches the mode to extraction from that file.
            Assert.True(frm.RadioButton2.Checked)
        Finally
            soltevan.common.s字幕ファイルフォルダ = ""
        End Try
    End Sub

    ' 外部ツール: 新規登録したツールがボタンに付き、抽出後に字幕とログをそれで開く。選択・パス変更・指定なしも効き、soltevan.ini に残る
    <Fact>
    Public Sub ToolsAreRegisteredUsedAndKept()
        Dim d = TempDir()
        Dim sTool = Recorder(d, "viewer")
        Dim sIn = Path.Combine(d, "in.m2ts"), sOut = Path.Combine(d, "out.txt"), sLog = Path.Combine(d, "out.log")
        MakeTs(sIn, 188, Unit(&H20, 字幕テスト))
        ' Deleting the ini makes the tool buttons start empty.
        File.Delete(Path.Combine(soltevan.common.GetAppPath(), "soltevan.ini"))
        Dim frm = OpenNewMain()
        ' The first input prompt takes the tool's name and the second its path.
        Using dlg As New Dialogs("ビューア", sTool)
            ClickToolMenu(frm, frm.btnTool3, "新規登録")
            Assert.Equal(0, dlg.Left)
        End Using
        Assert.Equal({"ビューア", sTool}, {frm.btnTool3.Text, frm.btnTool3.Tag})
        ' The menu lists registered tools by name; choosing one assigns the same path to the log
        ' button.
        ClickToolMenu(frm, frm.btnToolLog, "ビューア")
        Assert.Equal(sTool, frm.btnToolLog.Tag)
        ' パス変更は同じツールの付いたボタン全てに効く
        Dim sTool2 = Recorder(d, "viewer2")
        Using dlg As New Dialogs(sTool2)
            ClickToolMenu(frm, frm.btnTool3, "パス変更")
            Assert.Equal(0, dlg.Left)
        End Using
        Assert.Equal({sTool2, sTool2}, {frm.btnTool3.Tag, frm.btnToolLog.Tag})
        ' ツールの付いていないボタンのパス変更は、どのツールのパスも変えない
        Using dlg As New Dialogs(sTool)
            ClickToolMenu(frm, frm.btnTool1, "パス変更")
        End Using
        Assert.Equal("", CStr(frm.btnTool1.Tag))

        frm.TextBox1.Text = sIn : frm.TextBox2.Text = Path.Combine(d, "mid.ts") : frm.TextBox3.Text = sOut : frm.TextBox4.Text = sLog
        frm.RadioButton3.Checked = True
        frm.chkLogFile.Checked = True
        soltevan.mod字幕抽出.bHTML = False
        soltevan.mod字幕抽出.b字幕ファイル自動オープン = True
        soltevan.mod字幕抽出.bログファイル自動オープン = True
        ' The auto-open flags are module-level, so the Finally turns them off even if extraction
        ' throws.
        Try
            frm.btn抽出.PerformClick()
        Finally
            soltevan.mod字幕抽出.b字幕ファイル自動オープン = False
            soltevan.mod字幕抽出.bログファイル自動オープン = False
        End Try
        Dim t = Now.AddSeconds(10)
        ' Both files are opened by viewer2, giving two lines once both launches have run.
        While (Not File.Exists(sTool2 & ".txt") OrElse File.ReadAllLines(sTool2 & ".txt").Length < 2) AndAlso Now < t
            Threading.Thread.Sleep(100)
        End While
        ' Sorting on whether a line ends in .txt puts the log first whatever order the launches
        ' ran in.
        Assert.Equal({sLog, sOut}, File.ReadAllLines(sTool2 & ".txt").OrderBy(Function(s) s.EndsWith(".txt")).ToArray())

        ClickToolMenu(frm, frm.btnToolLog, "(指定なし)")
        Assert.Equal({"", ""}, {frm.btnToolLog.Text, frm.btnToolLog.Tag})
        CloseMain(frm)

        ' Reopening reads soltevan.ini, so the registered tool survives and the cleared log button
        ' stays empty.
        frm = OpenNewMain()
        Assert.Equal({"ビューア", sTool2}, {frm.btnTool3.Text, frm.btnTool3.Tag})
        Assert.Equal("", frm.btnToolLog.Text)
        CloseMain(frm)
    End Sub

    ' エクスプローラで表示: 有るファイルはそのファイルを選んで、無いファイルはそのフォルダを開く
    <Fact>
    Public Sub ExplorerButtonsShowFileOrFolder()
        Dim d = TempDir()
        Dim sExplorer = Recorder(d, "explorer")
        Dim sIn = Path.Combine(d, "in.m2ts")
        ' Only the input file exists, so the two explorer buttons take different branches.
        File.WriteAllBytes(sIn, New Byte(187) {})
        Dim frm = OpenMain()
        frm.TextBox1.Text = sIn
        frm.TextBox2.Text = Path.Combine(d, "sub", "mid.bin")
        Dim sPath = Environment.GetEnvironmentVariable("PATH")
        ' Only d is added to PATH, since the explorer stub is the only program needed.
        Environment.SetEnvironmentVariable("PATH", d & ":" & sPath)
        Try
            frm.btnExp1.PerformClick()
            frm.btnExp2.PerformClick()
            Dim t = Now.AddSeconds(10)
            While (Not File.Exists(sExplorer & ".txt") OrElse File.ReadAllLines(sExplorer & ".txt").Length < 2) AndAlso Now < t
                Threading.Thread.Sleep(100)
            End While
        Finally
            Environment.SetEnvironmentVariable("PATH", sPath)
        End Try
        Dim lines = File.ReadAllLines(sExplorer & ".txt")
        ' An existing file is shown selected in its folder.
        Assert.Contains("/e,/select," & sIn, lines)
        ' For a missing file, its parent folder is opened, though that folder does not exist
        ' either.
        Assert.Contains("/e," & Path.Combine(d, "sub"), lines)
    End Sub

    ' 番組情報: PLAYLIST の番組情報を表示し、選んだ項目からファイル名を作ってメインウィンドウに入れる。区切り文字は次も残る
    <Fact>
    Public Sub ProgrammeDetailsBuildTheNames()
        Dim d = MakeBdav(TempDir(), 番組("ニュース", &H15))
        Dim frm = OpenMain()
        frm.TextBox1.Text = Path.Combine(d, "STREAM", "00001.m2ts")
        frm.TextBox5.Text = Path.Combine(d, "PLAYLIST", "00001.rpls")
        Dim sShown As String = Nothing
        Using dlg As New Dialogs(Sub(f As soltevan.frmPLAYLIST)
                                     ' The dialog's fields are captured while it is open, since it
                                     ' is gone once the click returns.
                                     sShown = f.TextBox1.Text & " " & f.TextBox5.Text & " " & f.txt録画日.Text
                                     f.txtFolder1.Text = d
                                     f.txtSep.Text = "_"
                                     For Each chk In {f.chk1, f.chk2, f.chk3, f.chk4, f.chk5}
                                         ' Only the first and fifth items are chosen for the name.
                                         chk.Checked = chk Is f.chk1 OrElse chk Is f.chk5
                                     Next
                                     f.btnFileName.PerformClick()
                                 End Sub)
            frm.btnPLAYLIST.PerformClick()
            Assert.Equal(0, dlg.Left)
        End Using
        Assert.Equal("ＮＨＫ ニュース 2026/12/15", sShown)
        ' The chosen items are joined with the separator, put under the folder with a \, and given
        ' the _中間.bin suffix.
        Assert.Equal(d & "\ＮＨＫ_ニュース_中間.bin", frm.TextBox2.Text)

        Using dlg As New Dialogs(Sub(f As soltevan.frmPLAYLIST)
                                     ' Reopening shows the separator kept from last time, with the
                                     ' composed name in TextBox6.
                                     sShown = f.txtSep.Text & f.TextBox6.Text
                                     f.txtFolder1.Text = ""
                                     f.btnClose.PerformClick()
                                 End Sub)
            frm.btnPLAYLIST.PerformClick()
        End Using
        Assert.Equal("_ＮＨＫ_ニュース", sShown)

        ' PLAYLIST が無くストリームから読んだ番組情報: 録画日 (日時の文字列) は書式リセットで書き直り、
        ' 録画日時の無いストリームでは編集欄は空のまま
        For Each stream In {SitPacket("ＢＳ", "映画", #12/16/2026#, {&H22, 0, 0, 1, 0, 0}), New Byte(375) {}}
            Dim d2 = MakeBdav(TempDir(), 番組("ニュース", &H15, stream))
            frm.TextBox1.Text = Path.Combine(d2, "STREAM", "00001.m2ts")
            frm.TextBox5.Text = ""
            Using dlg As New Dialogs(Sub(f As soltevan.frmPLAYLIST)
                                         Try
                                             f.btn書式リセット.PerformClick()
                                             sShown = f.txt録画日編集.Text
                                         Catch ex As Exception
                                             sShown = ex.Message
                                         End Try
                                         f.btnClose.PerformClick()
                                     End Sub)
                frm.btnPLAYLIST.PerformClick()
                Assert.Equal(0, dlg.Left)
            End Using
            ' Strings.Left takes the first six characters; only the 188-byte SIT stream gives a
            ' reformatted date, and the blank stream leaves the field empty.
            Assert.Equal(If(stream.Length = 188, "261216", ""), Left(sShown, 6))
        Next
    End Sub

    ' チャンネル: サービスID の下位バイトを 8 で割った整数部で ch.ini の表を引く
    <Fact>
    Public Sub ChannelFromServiceId()
        ' The table entry is set directly, so the test does not depend on reading ch.ini.
        soltevan.modChannel.sCh(31) = "3"
        Assert.Equal("035", soltevan.modChannel.GetChFromSID(1036))
    End Sub

    ' 詳細設定と DRCS 外字: 画面で変えて保存した値が設定と外字表に残る
    <Fact>
    Public Sub OptionsAndDrcsGaijiAreSaved()
        Dim frm = OpenMain()
        ' Forced off first so only the options dialog can turn it on.
        soltevan.mod字幕抽出.bHLC = False
        Using dlg As New Dialogs(Sub(f As soltevan.frmOption)
                                     f.chkHLC.Checked = True
                                     f.btnOK.PerformClick()
                                 End Sub)
            frm.btnOption.PerformClick()
            Assert.Equal(0, dlg.Left)
        End Using
        Assert.True(soltevan.mod字幕抽出.bHLC)

        ' A 4×2 pattern with clock-based data is registered as a new gaiji, and its index is
        ' returned.
        Dim n = soltevan.modGaiji.CheckPattern(New soltevan.modGaiji.DRCS_PATTERN With {.Width = 4, .Height = 2, .patternData = {&H12, Convert.ToByte(Now.Ticks Mod 256)}})
        Using dlg As New Dialogs(Sub(f As soltevan.frmGaiji)
                                     ' All gaiji are listed so btnNext can reach the new one.
                                     f.chkAll.Checked = True
                                     While f.txtHash.Text <> soltevan.modGaiji.oGaiji(n).Hash
                                         f.btnNext.PerformClick()
                                     End While
                                     f.txtGaijiText.Text = "★"
                                     ' Validation commits the typed text before OK saves.
                                     f.ValidateChildren()
                                     f.btnOK.PerformClick()
                                 End Sub)
            frm.btnGaiji.PerformClick()
            Assert.Equal(0, dlg.Left)
        End Using
        Assert.Equal("★", soltevan.modGaiji.oGaiji(n).Text)
        Assert.Contains(soltevan.modGaiji.oGaiji(n).Hash & "=★", File.ReadAllText(Path.Combine(soltevan.common.GetAppPath(), "Gaiji", "cc_gaiji.ini")))
    End Sub

    ' PLLIB ボタン: 子画面で行を選ぶとパスが戻る。同じ入力ファイルの行なら入力済みの出力ファイル名はそのまま
    <Fact>
    Public Sub PLLibChildFillsPathsBack()
        Dim d = TempDir()
        Dim sIn = Path.Combine(d, "rec.m2ts")
        File.WriteAllBytes(sIn, New Byte(187) {})
        Dim frm = OpenMain()
        frm.TextBox1.Text = "" : frm.TextBox5.Text = ""
        ' The library opens as a child of the main window.
        frm.btnPLLIB.PerformClick()
        Dim pl = ChildPLLib(frm)
        Assert.True(pl.Visible And pl.b子画面)
        pl.AddPlayList(sIn, "", "", "", "")
        ' The row just added is the last visible one and becomes the current row.
        pl.dgrPLLIB.CurrentRowIndex = pl.DataTable1.DefaultView.Count - 1
        ' Ending the child hides it and copies the current row's paths back into the main window.
        pl.btnEnd.PerformClick()
        Assert.False(pl.Visible)
        Assert.Equal(sIn, frm.TextBox1.Text)
        ' The intermediate name is derived from the input as rec_中間.bin.
        Assert.Equal(Path.Combine(d, "rec_中間.bin"), frm.TextBox2.Text)

        frm.TextBox2.Text = Path.Combine(d, "mine.bin")
        frm.btnPLLIB.PerformClick()
        ' The same input row is still current, so the hand-typed intermediate name is kept.
        pl.btnEnd.PerformClick()
        Assert.Equal(Path.Combine(d, "mine.bin"), frm.TextBox2.Text)
    End Sub

    ' 終了: 確認でキャンセルすれば開いたまま、OK で閉じて設定を soltevan.ini に書く
    <Fact>
    Public Sub EndAsksAndSavesSettings()
        Dim sIni = Path.Combine(soltevan.common.GetAppPath(), "soltevan.ini")
        Dim frm = OpenNewMain()
        ' Flipping the checkbox makes the value written on exit differ from its starting state.
        frm.chkHTML.Checked = Not frm.chkHTML.Checked
        Dim bHTML = frm.chkHTML.Checked
        ' Cancel on the confirmation keeps the window open.
        Using dlg As New Dialogs("Cancel")
            frm.btnEnd.PerformClick()
        End Using
        Assert.True(frm.Visible)
        Using dlg As New Dialogs("OK")
            frm.btnEnd.PerformClick()
            Assert.Equal(0, dlg.Left)
        End Using
        ' Closing the window raises the module-level forced-exit flag, which is lowered here for
        ' later tests.
        soltevan.common.b強制終了 = False
        Assert.False(frm.Visible)
        ' The setting is written as an integer, so True appears as -1.
        Assert.Contains("HTML出力=" & CInt(bHTML), File.ReadAllText(sIni))
    End Sub
End Class
