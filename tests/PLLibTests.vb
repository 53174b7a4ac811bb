''' <summary>
''' Drives the library window (frmPLLIB) end to end. Each test opens a new form through OpenPLLib or
''' OpenBdav, gives it files or folders, presses its menu items and buttons with PerformClick, and
''' checks the DataTable1 rows, the grid's current row and the files written. Modal prompts raised
''' inside a click are answered by a Dialogs object created just before that click, and Left = 0
''' afterwards shows every expected prompt appeared. Private members are reached by reflection.
''' Tests set b編集 to False before Close so closing has no unsaved edits to ask about, and several
''' put changed module-level settings back because those outlive the form.
''' </summary>
Public Class PLLibTests
    ''' <summary>
    ''' Instance plus NonPublic finds Private instance members of frmPLLIB; without Instance,
    ''' GetMethod and GetField would find nothing and return Nothing.
    ''' </summary>
    Private Const NonPublic = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic

    Private Function OpenPLLib() As soltevan.frmPLLIB
        Dim frm As New soltevan.frmPLLIB
        ' Set before Show, so the flag is already in place when the form's load handling runs.
        frm.bCommandLineChecked = True
        frm.Show()
        Return frm
    End Function

    ' frmPLLIB の Private なメソッドを呼ぶ (ダイアログの先にある処理)
    Private Function CallPrivate(ByVal frm As soltevan.frmPLLIB, ByVal sName As String, ByVal ParamArray args As Object()) As Object
        ' Looks the method up by name and passes args in order, returning the method's result
        ' (Nothing for a Sub).
        Return GetType(soltevan.frmPLLIB).GetMethod(sName, NonPublic).Invoke(frm, args)
    End Function

    ' 選択フィルタ: 1 行目の番組名のセルで sKey を選んで絞り込む
    Private Sub FilterBy(ByVal frm As soltevan.frmPLLIB, ByVal sKey As String)
        ' Row 0, column 1, the programme-name cell, becomes current so the filter works on that
        ' column.
        frm.dgrPLLIB.CurrentCell = New DataGridCell(0, 1)
        Dim txt = CType(frm.dgrPLLIB.TableStyles(0).GridColumnStyles(1), DataGridTextBoxColumn).TextBox
        txt.Text = sKey
        ' The filter uses the selected text of the cell's edit box, so the whole key is selected
        ' rather than just typed.
        txt.SelectAll()
        frm.btnFilter.PerformClick()
    End Sub

    ' BDAV フォルダを作り、フォルダ検索で開いた PLLIB
    Private Function OpenBdav(ByVal ParamArray p As BdavMaker.Programme()) As soltevan.frmPLLIB
        Dim frm = OpenPLLib()
        ' The folder built by MakeBdav is searched the same way the folder-search command would
        ' search it.
        CallPrivate(frm, "FindFolder", MakeBdav(TempDir(), p))
        Return frm
    End Function

    ' 設定: 表示メニューの状態が閉じるときに PLLib.ini へ書かれ、次に開いたときに戻る
    <Fact>
    Public Sub SettingsRoundTripThroughPLLibIni()
        Dim sIni = Path.Combine(soltevan.common.GetAppPath(), "PLLib.ini")
        ' Deleting the ini first makes the edit-mode menu start unchecked whatever an earlier test
        ' saved.
        File.Delete(sIni)
        Dim frm = OpenPLLib()
        Assert.False(frm.MenuItemAllowEdit.Checked)
        frm.MenuItemAllowEdit.PerformClick()
        frm.Close()
        ' Boolean settings are written as integers, and CInt(True) in VB is -1.
        Assert.Contains("編集モード=-1", File.ReadAllText(sIni))

        frm = OpenPLLib()
        Assert.True(frm.MenuItemAllowEdit.Checked)
        frm.MenuItemAllowEdit.PerformClick()
        frm.Close()
        ' Clicking again on the reopened form turns the mode off, and 0 is CInt(False); this also
        ' leaves the ini in the default state for later tests.
        Assert.Contains("編集モード=0", File.ReadAllText(sIni))
    End Sub

    ' フォルダ検索: BDAV の PLAYLIST から番組を一覧にする。番組の無いフォルダの検索のあとでも現在行は動く
    <Fact>
    Public Sub FolderSearchListsProgrammes()
        Dim frm = OpenPLLib()
        ' A folder with no BDAV content gives zero rows; the later current-row move checks that
        ' this empty search left the grid usable.
        CallPrivate(frm, "FindFolder", TempDir())
        Assert.Equal(0, frm.DataTable1.Rows.Count)
        CallPrivate(frm, "FindFolder", MakeBdav(TempDir(), 番組("ニュース", &H15), 番組("ドラマ", &H14)))
        Assert.Equal(2, frm.DataTable1.Rows.Count)
        frm.dgrPLLIB.CurrentRowIndex = 1
        Assert.Equal(1, frm.dgrPLLIB.CurrentRowIndex)
        Dim row = frm.DataTable1.Select("番組名 = 'ニュース'")(0)
        Assert.Equal("ＮＨＫ", row("放送局"))
        Assert.Equal(#12/15/2026#, row("録画日"))
        Assert.Equal("21:00:00", row("録画時刻"))
        Assert.Equal("00:30:00", row("録画時間"))
        Assert.Equal("376 B", row("SIZE"))
        ' STREAM is built with Windows \ separators, so they are turned into / before comparing
        ' with a path on this machine.
        Assert.EndsWith("00001.m2ts", row("STREAM").Replace("\", "/"))
        Assert.True(File.Exists(row("STREAM")))
        Assert.EndsWith("PLAYLIST/00001.rpls", row("PLAYLIST").Replace("\", "/"))
        ' 読み終えた PLAYLIST は閉じてあり、ほかのプログラムが書ける
        Using fs As New FileStream(row("PLAYLIST"), FileMode.Open, FileAccess.ReadWrite, FileShare.None)
        End Using
        Assert.Equal("内容", row("番組内容"))
        Assert.Equal("詳細", row("詳細情報"))
        frm.b編集 = False
        frm.Close()
    End Sub

    ' ライブラリ: 抽出結果の行を追加・削除して名前を付けて保存し、開き直す。追加で開いた同じ行はマージ方法に従う
    ' (現在行でもある最後の行を削除すると現在行は新しい最後の行になり、そのあとでライブラリを開いても現在行は動く)
    <Fact>
    Public Sub LibrarySaveOpenAndMerge()
        Dim d = TempDir()
        Dim frm = OpenPLLib()
        For Each s In {"a", "b", "c"}
            ' VB array bounds are inclusive, so New Byte(187) is 188 bytes, one transport packet
            ' of zeros.
            File.WriteAllBytes(Path.Combine(d, s & ".m2ts"), New Byte(187) {})
            frm.AddPlayList(Path.Combine(d, s & ".m2ts"), "", Path.Combine(d, s & ".ts"), Path.Combine(d, s & ".txt"), "")
        Next
        Assert.Equal(3, frm.DataTable1.Rows.Count)
        ' The last row is made both current and selected, so the delete removes the current row.
        frm.dgrPLLIB.CurrentRowIndex = 2
        frm.dgrPLLIB.Select(2)
        frm.btnDelete.PerformClick()
        Assert.Equal(2, frm.DataTable1.DefaultView.Count)
        ' After deleting row 2 (c), the second visible row is b, and ordinal 7 of the row holds
        ' its stream path.
        Assert.Equal(Path.Combine(d, "b.m2ts"), frm.DataTable1.DefaultView(1)(7))
        ' With the old current row gone, the current row falls back to the new last row, index 1.
        Assert.Equal(1, frm.dgrPLLIB.CurrentRowIndex)

        Dim sLib = Path.Combine(d, "lib.pllb")
        ' The path matches no button, so Dialogs types it into the save dialog's file name field
        ' and presses Save or OK.
        Using dlg As New Dialogs(sLib)
            frm.MenuItemSaveName.PerformClick()
            ' PerformClick returns only after the modal dialog closes, so Left is already 0 here
            ' if the dialog was shown and answered.
            Assert.Equal(0, dlg.Left)
        End Using
        Assert.False(frm.b編集)
        ' Reopening the same library in the same form is checked only by the current-row move that
        ' follows.
        Using dlg As New Dialogs(sLib)
            frm.MenuItemListOpen.PerformClick()
        End Using
        frm.dgrPLLIB.CurrentRowIndex = 1
        Assert.Equal(1, frm.dgrPLLIB.CurrentRowIndex)
        frm.Close()

        ' A new form proves the rows come from the saved file, not from memory.
        frm = OpenPLLib()
        Using dlg As New Dialogs(sLib)
            frm.MenuItemListOpen.PerformClick()
            Assert.Equal(0, dlg.Left)
        End Using
        Assert.Equal(2, frm.DataTable1.Rows.Count)
        ' Ordinal 9 of the second row holds the subtitle file path given to AddPlayList for b.
        Assert.Equal(Path.Combine(d, "b.txt"), frm.DataTable1.Rows(1)(9))
        Assert.Contains("lib.pllb", frm.Text)

        ' 追加で開く: 新情報を残すなら同じ行は置き換わり、新旧情報を残すなら両方残る (その前の保存確認には「いいえ」)
        Using dlg As New Dialogs(sLib)
            ' With the default merge method, opening the same library again replaces matching
            ' rows, so the count stays 2.
            frm.MenuItemListOpenAdd.PerformClick()
        End Using
        Assert.Equal(2, frm.DataTable1.DefaultView.Count)
        ' The merge method is a module-level setting shared by all forms, so it is set here and
        ' put back after the check.
        soltevan.modPLLib.uマージ方法 = soltevan.modPLLib.マージ方法.新旧情報を残す
        ' The earlier add left the list edited, so a save prompt comes first and is refused with
        ' No before the file dialog gets the path.
        Using dlg As New Dialogs("No", sLib)
            frm.MenuItemListOpenAdd.PerformClick()
            Assert.Equal(0, dlg.Left)
        End Using
        ' Keeping both old and new information doubles the two rows to four.
        Assert.Equal(4, frm.DataTable1.DefaultView.Count)
        soltevan.modPLLib.uマージ方法 = soltevan.modPLLib.マージ方法.新情報を残す
        frm.b編集 = False
        frm.Close()
    End Sub

    ' 閉じるときの保存確認: キャンセルは閉じず、いいえは保存せず閉じ、はいは開いているライブラリへ保存する
    <Fact>
    Public Sub ClosingAsksToSave()
        Dim frm = OpenBdav(番組("ニュース", &H15), 番組("ドラマ", &H14))
        Dim sLib = Path.Combine(TempDir(), "lib.pllb")
        ' The two-programme grid is written as a library file that every loop pass reopens.
        soltevan.modFile.SaveCsvFile(frm.dgrPLLIB, sLib)
        frm.b編集 = False
        frm.Close()

        ' Cancel and No leave the library file unchanged, and Yes runs last because it rewrites
        ' the file with one row deleted.
        For Each sAnswer In {"Cancel", "No", "Yes"}
            frm = OpenPLLib()
            CallPrivate(frm, "OpenFile", New String() {sLib}, False)
            frm.dgrPLLIB.Select(0)
            ' Deleting a row marks the list as edited, which is what makes Close ask.
            frm.btnDelete.PerformClick()
            Using dlg As New Dialogs(sAnswer)
                frm.Close()
                Assert.Equal(0, dlg.Left)
            End Using
            ' Only Cancel keeps the window open.
            Assert.Equal(sAnswer = "Cancel", frm.Visible)
            ' The unchanged file has 3 lines for its 2 rows; saving after one deletion leaves 2
            ' lines.
            Assert.Equal(If(sAnswer = "Yes", 2, 3), File.ReadAllLines(sLib).Length)
            If frm.Visible Then frm.b編集 = False : frm.Close()
        Next
    End Sub

    ' 編集は残る: 絞り込みで見える行が無くても、終了やライブラリを閉じるときに保存を確認する。名前を付けて
    ' 保存をキャンセルしても、保存できなくても (ライブラリと同じ名前のフォルダがある)、上書き保存・閉じる (はい)・
    ' 終了 (はい) のあとも編集中のまま
    <Fact>
    Public Sub EditsKeptWhenFilteredOrSaveFails()
        Dim frm = OpenBdav(番組("ニュース", &H15), 番組("ドラマ", &H14), 番組("天気", &H13))
        Dim sLib = Path.Combine(TempDir(), "lib.pllb")
        soltevan.modFile.SaveCsvFile(frm.dgrPLLIB, sLib)
        frm.b編集 = False
        frm.Close()
        frm = OpenPLLib()
        CallPrivate(frm, "OpenFile", New String() {sLib}, False)
        frm.dgrPLLIB.Select(0)
        frm.btnDelete.PerformClick()

        ' A key matching nothing hides every row, while the deleted row still counts as an unsaved
        ' edit.
        FilterBy(frm, "該当なし")
        Assert.Equal(0, frm.DataTable1.DefaultView.Count)
        ' One Cancel answers the save prompt from Close and the other the prompt from the
        ' close-library menu item.
        Using dlg As New Dialogs("Cancel", "Cancel")
            frm.Close()
            frm.MenuItemClose.PerformClick()
            Assert.Equal(0, dlg.Left)
        End Using
        Assert.True(frm.Visible)
        ' The filter is removed so the later count sees all remaining rows.
        frm.btnFilterCancel.PerformClick()

        ' Cancelling the save-as file dialog must not clear the edit flag.
        Using dlg As New Dialogs("Cancel")
            frm.MenuItemSaveName.PerformClick()
            Assert.Equal(0, dlg.Left)
        End Using
        Assert.True(frm.b編集)
        File.Delete(sLib)
        ' A directory with the library's name makes the overwrite fail; OK dismisses the resulting
        ' error message.
        Directory.CreateDirectory(sLib)
        Using dlg As New Dialogs("OK")
            frm.MenuItemListSave.PerformClick()
            Assert.Equal(0, dlg.Left)
        End Using
        Assert.True(frm.b編集)
        ' Yes saves, the save fails, OK dismisses the error, and the library stays open with its
        ' two rows.
        Using dlg As New Dialogs("Yes", "OK")
            frm.MenuItemClose.PerformClick()
            Assert.Equal(0, dlg.Left)
        End Using
        Assert.Equal(2, frm.DataTable1.DefaultView.Count)
        ' The same failure during form Close keeps the window visible.
        Using dlg As New Dialogs("Yes", "OK")
            frm.Close()
            Assert.Equal(0, dlg.Left)
        End Using
        Assert.True(frm.Visible)
        frm.b編集 = False
        frm.Close()
    End Sub

    ' 選択・検索・フィルタ: 全選択と反転、次を検索、セルの選択文字列で絞り込みと解除
    <Fact>
    Public Sub SelectFindAndFilter()
        Dim frm = OpenBdav(番組("ニュース", &H15), 番組("ドラマ", &H14), 番組("ニュース２", &H13))
        frm.btnAllSelect.PerformClick()
        ' Row 2 is the third programme, so select-all reached the last row.
        Assert.True(frm.dgrPLLIB.IsSelected(2))
        frm.MenuItemSelectChange.PerformClick()
        Assert.False(frm.dgrPLLIB.IsSelected(2))

        ' The private search text is set directly instead of going through the find dialog.
        GetType(soltevan.frmPLLIB).GetField("sFind", NonPublic).SetValue(frm, "ドラマ")
        ' The search starts from row 0, column 0, so finding the next match moves the current row
        ' forward.
        frm.dgrPLLIB.CurrentCell = New DataGridCell(0, 0)
        frm.MenuItemNextFind.PerformClick()
        ' Column 1 is the programme name; the current row must now be the drama row.
        Assert.Equal("ドラマ", frm.dgrPLLIB(frm.dgrPLLIB.CurrentRowIndex, 1))

        FilterBy(frm, "ニュース")
        ' Both ニュース and ニュース２ match, so the filter keeps rows containing the key and not only
        ' exact matches.
        Assert.Equal(2, frm.DataTable1.DefaultView.Count)
        ' The grid caption shows the active filter after " > ".
        Assert.EndsWith(" > ニュース", frm.dgrPLLIB.CaptionText)
        frm.btnFilterCancel.PerformClick()
        Assert.Equal(3, frm.DataTable1.DefaultView.Count)
        frm.b編集 = False
        frm.Close()
    End Sub

    ' STREAM情報取得はストリームの SIT から、PLAYLIST情報取得は .rpls から、現在行の番組情報を書き直す
    <Fact>
    Public Sub StreamAndPlayListInfoIntoRows()
        Dim sit = SitPacket("ＢＳ", "映画", #12/16/2026#, {&H22, 0, 0, 1, 0, 0})
        Dim frm = OpenBdav(番組("ニュース", &H15, sit))
        ' All six stream-information flags are switched on so every field is read from the stream.
        For i = 0 To 5 : soltevan.modPLLib.bStreamInfo(i) = True : Next
        frm.dgrPLLIB.CurrentRowIndex = 0
        ' The SIT values from the stream replace the station, name, time and duration taken from
        ' the PLAYLIST.
        frm.MenuItemStreamInfo.PerformClick()
        Dim row = frm.DataTable1.Rows(0)
        Assert.Equal({"ＢＳ", "映画", "22:00:00", "01:00:00"}, {row("放送局"), row("番組名"), row("録画時刻"), row("録画時間")})
        Assert.Equal(#12/16/2026#, row("録画日"))

        ' Reading the .rpls again restores the PLAYLIST values in the same row object.
        frm.MenuItemPlayList.PerformClick()
        Assert.Equal({"ＮＨＫ", "ニュース", "21:00:00", "00:30:00"}, {row("放送局"), row("番組名"), row("録画時刻"), row("録画時間")})
        Assert.Equal(#12/15/2026#, row("録画日"))
        frm.b編集 = False
        frm.Close()

        ' EIT だけで SDT の無いストリーム: 番組情報は取れず、行はそのまま (エラーにならない)
        frm = OpenBdav(番組("ニュース", &H15, Packet(&H12, {0, &H4E, &HF0, &H11, 4, 1, &HC1, 0, 0}, 188)))
        frm.dgrPLLIB.CurrentRowIndex = 0
        ' One OK is queued in case a message box appears.
        Using dlg As New Dialogs("OK")
            frm.MenuItemStreamInfo.PerformClick()
            ' Left stays 1, so no modal box was shown and the row is left as it was.
            Assert.Equal(1, dlg.Left)
        End Using
        Assert.Equal({"ＮＨＫ", "ニュース"}, {frm.DataTable1.Rows(0)("放送局"), frm.DataTable1.Rows(0)("番組名")})
        frm.b編集 = False
        frm.Close()
    End Sub

    ' ファイル名変更: 現在行のファイルを入力した名前に、一括変更では番組名を付けた名前に変える
    <Fact>
    Public Sub RenameFromProgrammeDetails()
        Dim frm = OpenBdav(番組("ニュース", &H15))
        Dim sStream As String = frm.DataTable1.Rows(0)("STREAM")
        ' The \ separators in STREAM are replaced first because GetDirectoryName on this platform
        ' splits only on /.
        Dim sDir = Path.GetDirectoryName(sStream.Replace("\", "/"))
        Dim sNew = Path.Combine(sDir, "rec.m2ts")
        frm.dgrPLLIB.CurrentRowIndex = 0
        ' The new path is typed into the rename prompt, and OK answers the message that follows.
        Using dlg As New Dialogs(sNew, "OK")
            frm.MenuItemRename.PerformClick()
            Assert.Equal(0, dlg.Left)
        End Using
        Assert.True(File.Exists(sNew))
        Assert.Equal(sNew, frm.DataTable1.Rows(0)("STREAM"))

        frm.dgrPLLIB.Select(0)
        ' Yes confirms the batch rename and OK dismisses the completion message.
        Using dlg As New Dialogs("Yes", "OK")
            frm.MenuItemRenameBatch.PerformClick()
            Assert.Equal(0, dlg.Left)
        End Using
        ' The batch name is the current file name, an underscore and the programme name.
        Assert.True(File.Exists(Path.Combine(sDir, "rec_ニュース.m2ts")))
        ' The previous file name is kept in its own column.
        Assert.Equal("rec.m2ts", frm.DataTable1.Rows(0)("元ファイル名"))
        frm.b編集 = False
        frm.Close()
    End Sub

    ' 再生・プログラム選択・エクスプローラ: 現在行のファイルを opener / RUNDLL32.EXE / explorer に渡す
    ' (フォルダ検索の行の STREAM は Windows の区切り \ で組まれ、opener がこのマシンのパスにして xdg-open に渡す)
    <Fact>
    Public Sub OpenOpenWithAndExplorer()
        Dim frm = OpenBdav(番組("ニュース", &H15))
        Dim sStream As String = frm.DataTable1.Rows(0)("STREAM")
        Dim d = TempDir()
        For Each sProgram In {"xdg-open", "RUNDLL32.EXE", "explorer"}
            ' Each stub records its arguments to <name>.txt in d.
            Recorder(d, sProgram)
        Next
        Dim sPath = Environment.GetEnvironmentVariable("PATH")
        ' d and then the stubs folder come before the existing PATH entries, so these stubs are
        ' found before any system command of the same name; ':' is the Unix PATH separator.
        Environment.SetEnvironmentVariable("PATH", d & ":" & StubsDir & ":" & sPath)
        ' PATH is process-wide, so the Finally puts it back even when an assertion fails.
        Try
            frm.dgrPLLIB.CurrentRowIndex = 0
            ' ウィンドウの最小化と復帰 (Process1_Exited) は、ウィンドウマネージャの無い Xvfb では見えない
            frm.btnOpen.PerformClick()
            Assert.Equal(Path.Combine(StubsDir, "opener"), frm.Process1.StartInfo.FileName)
            ' EnableRaisingEvents must be on for the form's Exited handler to run when the player
            ' ends.
            Assert.True(frm.Process1.EnableRaisingEvents)
            ' Waiting for the opener makes sure xdg-open.txt is written before it is read.
            frm.Process1.WaitForExit()
            Dim sOpened = File.ReadAllText(Path.Combine(d, "xdg-open.txt")).Trim()
            Assert.Equal(sStream.Replace("\", "/"), sOpened)
            Assert.True(File.Exists(sOpened))

            ' These two buttons start their programs without waiting, so the loop below polls for
            ' both record files for up to 10 seconds.
            frm.btnPgm.PerformClick()
            frm.btnExp.PerformClick()
            Dim t = Now.AddSeconds(10)
            While Not (File.Exists(Path.Combine(d, "explorer.txt")) AndAlso File.Exists(Path.Combine(d, "RUNDLL32.EXE.txt"))) AndAlso Now < t
                Threading.Thread.Sleep(100)
            End While
            ' RUNDLL32 and explorer are passed the Windows-style path unchanged; only the opener
            ' converts it.
            Assert.Contains(sStream, File.ReadAllText(Path.Combine(d, "RUNDLL32.EXE.txt")))
            Assert.Contains("/select," & sStream, File.ReadAllText(Path.Combine(d, "explorer.txt")))
        Finally
            Environment.SetEnvironmentVariable("PATH", sPath)
        End Try
        frm.b編集 = False
        frm.Close()
    End Sub

    ' オプションと ARIB 外字: 画面で変えて保存した値が設定と外字表に残る
    <Fact>
    Public Sub OptionsAndAribGaijiAreSaved()
        Dim frm = OpenPLLib()
        ' The setting is forced off first so only the dialog's checkbox can turn it on.
        soltevan.modPLLib.bAutoStreamInfo = False
        ' The Sub's parameter type selects the options form; Dialogs passes the modal form to it
        ' through DynamicInvoke.
        Using dlg As New Dialogs(Sub(f As soltevan.frmOptionPLLib)
                                     f.chkAutoStreamInfo.Checked = True
                                     f.btnOK.PerformClick()
                                 End Sub)
            frm.MenuItemOption.PerformClick()
            Assert.Equal(0, dlg.Left)
        End Using
        Assert.True(soltevan.modPLLib.bAutoStreamInfo)
        ' Put back because module settings outlive this form and test.
        soltevan.modPLLib.bAutoStreamInfo = False

        Using dlg As New Dialogs(Sub(f As soltevan.frmARIBGaiji)
                                     ' Row 1, column 1 of the gaiji table is the text shown for
                                     ' that ARIB character.
                                     f.dsGaiji.Tables(0).Rows(1)(1) = "①"
                                     f.btnOK.PerformClick()
                                 End Sub)
            frm.MenuItemAribGaiji.PerformClick()
            Assert.Equal(0, dlg.Left)
        End Using
        Assert.Equal("①", soltevan.modARIBGaiji.uARIB(1).Text)
        ' The saved gaiji ini must hold the new text for that entry.
        Assert.Contains("9001=①", File.ReadAllText(Path.Combine(soltevan.common.GetAppPath(), "Gaiji", "cc_gaiji.ini")))
        frm.Close()
    End Sub

    ' ドラッグ＆ドロップで .rpls の番組を追加し、ステータスバーのホイールと戻る/進むボタンで行を移る
    <Fact>
    Public Sub DropFilesAndMoveRowsWithWheel()
        Dim d = MakeBdav(TempDir(), 番組("ニュース", &H15), 番組("ドラマ", &H14))
        Dim frm = OpenPLLib()
        ' Every .rpls file of the two programmes is dropped at once, which adds one row each.
        Dim files = Directory.GetFiles(Path.Combine(d, "PLAYLIST"))
        Drop(frm, files)
        Assert.Equal(2, frm.DataTable1.Rows.Count)

        frm.dgrPLLIB.CurrentRowIndex = 0
        ' A wheel delta of -120 is one notch down, which moves to the next row.
        Raise(frm.StatusBar1, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 0, 0, -120))
        Assert.Equal(1, frm.dgrPLLIB.CurrentRowIndex)
        ' XButton1 is the mouse back button, which returns to the previous row.
        Raise(frm.StatusBar1, "OnMouseDown", New MouseEventArgs(MouseButtons.XButton1, 1, 0, 0, 0))
        Assert.Equal(0, frm.dgrPLLIB.CurrentRowIndex)
        frm.b編集 = False
        frm.Close()
    End Sub

    ' 表示: 番組情報画面に現在行の番組情報が出て、開き直しても再起動しても閉じたときの大きさで開く。
    ' 列メニューで隠した列は次に開いても隠れている
    <Fact>
    Public Sub InfoWindowAndColumnView()
        Dim frm = OpenBdav(番組("ニュース", &H15))
        frm.dgrPLLIB.CurrentRowIndex = 0
        frm.MenuItemInfo.PerformClick()
        ' The information window is a single shared instance, so it can be checked after the form
        ' closes and reopens.
        Dim info = soltevan.frm番組情報.Instance
        Assert.True(info.Visible)
        Assert.Contains("ニュース", info.txt番組情報.Text)
        Assert.Contains("内容", info.txt番組情報.Text)
        ' 編集モードで録画時刻を空 (NullText の 00:00:00) にしても、行の表示は続く
        frm.MenuItemAllowEdit.PerformClick()
        ' Column 4 is the recording time.
        frm.dgrPLLIB.CurrentCell = New DataGridCell(0, 4)
        Dim style = frm.dgrPLLIB.TableStyles(0).GridColumnStyles(4)
        ' Entering the column's NullText commits DBNull to the row.
        CType(style, DataGridTextBoxColumn).TextBox.Text = "00:00:00"
        frm.dgrPLLIB.EndEdit(style, 0, False)
        Assert.True(IsDBNull(frm.DataTable1.Rows(0)("録画時刻")))
        frm.dgrPLLIB.CurrentCell = New DataGridCell(0, 1)
        ' The status bar shows an empty time while still showing the programme name.
        Assert.Equal({"", "ニュース"}, {frm.StatusBarPanel5.Text, frm.StatusBarPanel2.Text})
        Assert.Contains("ニュース", info.txt番組情報.Text)
        frm.MenuItemAllowEdit.PerformClick()
        ' The menu item toggles the information window, so this click hides it.
        frm.MenuItemInfo.PerformClick()
        Assert.False(info.Visible)
        ' The size at hiding is what later openings must restore.
        Dim closedSize = info.Size
        frm.MenuItemInfo.PerformClick()
        Assert.Equal(closedSize, soltevan.frm番組情報.Instance.Size)
        frm.MenuItemInfo.PerformClick()

        ' The column menu item toggles column 2; hidden means width 0.
        frm.mniCol02.PerformClick()
        Assert.Equal(0, frm.dgrPLLIB.TableStyles(0).GridColumnStyles(2).Width)
        frm.b編集 = False
        frm.Close()
        ' A new form proves both the hidden column and the window size were saved when the form
        ' closed.
        frm = OpenPLLib()
        frm.MenuItemInfo.PerformClick()
        Assert.Equal(closedSize, soltevan.frm番組情報.Instance.Size)
        frm.MenuItemInfo.PerformClick()
        Assert.Equal(0, frm.dgrPLLIB.TableStyles(0).GridColumnStyles(2).Width)
        ' Toggling the column back on leaves the saved state visible for later tests.
        frm.mniCol02.PerformClick()
        Assert.NotEqual(0, frm.dgrPLLIB.TableStyles(0).GridColumnStyles(2).Width)
        frm.Close()
    End Sub
End Class
