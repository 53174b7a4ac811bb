' Fills and maintains the library grid backed by DataTable1: it resolves playlist (.rpls) and
' stream paths into 番組 records and adds them as rows, loads library CSV files back in, saves the
' grid, deletes selected rows and opens streams on double-click. ShowPlayList is the central
' loader. AddPlayList updates the output paths of a matching row; when no row matches, it calls
' ShowPlayList and then itself once more so the new row receives those paths. ShowPlayList and
' CheckCsv apply the same uマージ方法 rule when an incoming entry matches an existing row. Each loading
' path unlocks the grid first and finally sets ReadOnly back to Not b編集.
Partial Public Class frmPLLIB
    Inherits System.Windows.Forms.Form

#Region "メンバー"
    Public b子画面 As Boolean
    Public b字幕 As Boolean
    ''' <summary>
    ''' Controls whether the grid is editable: each load, add and CSV open ends with ReadOnly = Not
    ''' b編集. It is cleared after a successful save.
    ''' </summary>
    Public b編集 As Boolean

    ''' <summary>
    ''' Starting directory for both the open and save dialogs.
    ''' </summary>
    Private sCurrentFolder As String
    ''' <summary>
    ''' File name proposed by the save dialog, unless Save As is used. When it is empty, a
    ''' time-stamped name is proposed instead.
    ''' </summary>
    Private sCurrentLibFile As String
    ''' <summary>
    ''' When True, CheckCsv adds the CSV rows to the existing rows instead of clearing the table
    ''' first.
    ''' </summary>
    Private bMultiOpen As Boolean

    ''' <summary>
    ''' Record used for a stream that has no playlist file, so such a stream still gets a row.
    ''' </summary>
    Private u番組初期値 As clsPLAYLIST取得.番組
    ''' <summary>
    ''' One flag per column index, 0 through COL_NUM. A column flagged True keeps its width when
    ''' CheckCsv shows the three file columns.
    ''' </summary>
    Private bColHide(COL_NUM) As Boolean

    Friend WithEvents DataTable1 As System.Data.DataTable
    Friend WithEvents dgrPLLIB As DataGridEx
    Friend WithEvents StatusBarPanel9 As System.Windows.Forms.StatusBarPanel
#End Region

#Region "リスト表示"
    ''' <summary>
    ''' Builds a sort key for each path, loads the paths in key order and adds one row per stream
    ''' file, or a single row for a playlist with no play items. Each failure is reported per path,
    ''' and the loop moves on to the next path. sMidFile, sOutFile and sLogFile are written into
    ''' every row added.
    ''' </summary>
    Private Sub ShowPlayList(ByVal alList As ArrayList, Optional ByVal sMidFile As String = "", Optional ByVal sOutFile As String = "", Optional ByVal sLogFile As String = "")
        Dim n, i, j As Integer
        Dim row As DataRow
        Dim uB As clsPLAYLIST取得.番組
        Dim afiles() As String
        Dim afilesEx() As String
        Dim aList As ArrayList
        Dim aOrder() As String
        Dim sPLNo As String
        Dim aPLNo() As String
        Dim s As Object
        Dim sN As String
        Dim sFileEx As String
        Dim fls As System.IO.FileInfo
        Dim sSize As String
        Dim lSize As Long
        Dim bExist As Boolean
        Dim cls As clsPLAYLIST取得

        ' The view is opened for additions and its filter cleared while loading. Both AllowNew and
        ' ReadOnly are restored at the end.
        DataTable1.DefaultView.AllowNew = True
        DataTable1.DefaultView.RowFilter = ""
        dgrPLLIB.ReadOnly = False

        'PLNoを取得する為の処理開始
        Try
            sPLNo = GetPlayListNo(s)
            aList = New ArrayList
            For Each s In alList
                sN = IO.Path.GetExtension(s)
                If sN.ToLower = ".rpls" Then
                    sPLNo = GetPlayListNo(s)
                Else
                    ' For a plain stream file, the key comes from the playlist file found for that
                    ' stream. A stream without one gets "0000", so it sorts first.
                    ReDim afilesEx(0)
                    afilesEx(0) = s
                    s = GetPlayListFile(s)
                    If s = "" Then
                        sPLNo = "0000"
                    Else
                        sPLNo = GetPlayListNo(s)
                    End If
                End If
                aList.Add(sPLNo)
            Next s
            aOrder = CType(alList.ToArray(GetType(String)), String())
            aPLNo = CType(aList.ToArray(GetType(String)), String())
            ' Sorts the paths by their playlist numbers and keeps aOrder aligned with aPLNo. For
            ' example, keys "0003" and "0001" put the second path first, and afterwards aPLNo(i)
            ' is always the key of aOrder(i).
            Array.Sort(aPLNo, aOrder)
            cls = New clsPLAYLIST取得

            'rowにデータを追加
            For i = 0 To aOrder.Length - 1
                Try
                    s = aOrder(i)
                    sN = IO.Path.GetExtension(s)
                    If sN.ToLower = ".rpls" Then
                        uB = cls.番組情報取得(s)
                        sPLNo = GetPlayListNo(s)
                        ReDim afilesEx(0)
                        If uB.PlayItem Is Nothing Then
                            afilesEx = Nothing
                        Else
                            ' Gathers the stream files of play items 1 onward into afilesEx, which
                            ' keeps one spare slot at its end. Each ReDim grows the array by the
                            ' number of new files, and the copy starts at old length − 1, filling
                            ' the previous spare slot. With 2 then 3 files the length goes 1→3→6,
                            ' with copies at 0 and 2. The trim on the next line then leaves 5. If
                            ' no files are found, the trim leaves an empty array.
                            For j = 1 To uB.PlayItem.Length - 1
                                afiles = GetStreamFiles(s, uB.PlayItem(j))
                                If afiles Is Nothing = False Then
                                    ReDim Preserve afilesEx(afilesEx.Length + afiles.Length - 1)
                                    Array.Copy(afiles, 0, afilesEx, afilesEx.Length - afiles.Length - 1, afiles.Length)
                                End If
                            Next j
                            ReDim Preserve afilesEx(afilesEx.Length - 2)
                            ' An entry whose 録画日 is "1900/01/01" is skipped, and the loop moves to
                            ' the next path.
                            If uB.録画日 = "1900/01/01" Then Continue For
                        End If
                    Else
                        ' A non-playlist path becomes its own single stream entry. s is switched
                        ' to its playlist file so the 番組 record and the PLAYLIST column come from
                        ' that file. When no playlist file is found, u番組初期値 is used.
                        ReDim afilesEx(0)
                        afilesEx(0) = s
                        s = GetPlayListFile(s)
                        If s = "" Then
                            uB = u番組初期値
                        Else
                            uB = cls.番組情報取得(s)
                        End If
                    End If

                    Dim d As Date = Date.Parse(uB.録画日)
                    bExist = False
                    ' With no stream files, the row stands for the playlist itself: STREAM is
                    ' empty and the key ends in "000". Only the first row with an empty STREAM and
                    ' the same PLAYLIST is checked against the merge rule.
                    If afilesEx Is Nothing OrElse afilesEx.Length = 0 Then
                        'PLNOが同じ番組の行を検索
                        For Each row In DataTable1.Rows
                            If row(列.STREAM) = "" And row(列.PLAYLIST) = CStr(s) Then
                                ' 新情報を残す deletes the old row so that the new one replaces it.
                                ' 旧情報を残す keeps the old row and skips the new one. Any other value
                                ' adds a second row next to the old one.
                                Select Case uマージ方法
                                    Case マージ方法.新情報を残す
                                        row.Delete()
                                    Case マージ方法.旧情報を残す
                                        bExist = True
                                    Case Else
                                End Select
                                Exit For
                            End If
                        Next
                        If bExist Then Continue For
                        DataTable1.Rows.Add(New Object() {uB.放送局, uB.番組名, d, Format(d, "ddd"), uB.録画時刻, uB.録画時間, _
                                                "", "", s, sMidFile, sOutFile, sLogFile, uB.番組内容, uB.詳細情報, aPLNo(i) & "000"})
                    Else
                        'PLNOが同じ番組の行を検索
                        n = 0
                        ' n counts every file in afilesEx, including files skipped as already
                        ' present. The key suffix therefore reflects the file's position in the
                        ' playlist, e.g. "0001" & "002" for the second file.
                        For Each sFileEx In afilesEx
                            n += 1
                            bExist = False
                            For Each row In DataTable1.Rows
                                If row(列.STREAM) = sFileEx Then
                                    Select Case uマージ方法
                                        Case マージ方法.新情報を残す
                                            row.Delete()
                                        Case マージ方法.旧情報を残す
                                            bExist = True
                                        Case Else
                                    End Select
                                    Exit For
                                End If
                            Next row
                            If bExist = False Then
                                ' FileInfo.Length throws for a missing file. The per-path handler
                                ' then reports the error, and the remaining files of that path are
                                ' not added.
                                fls = New System.IO.FileInfo(sFileEx)
                                lSize = fls.Length
                                ' Sizes are truncated, not rounded: 1536 bytes shows as "1 KB",
                                ' and 5,000,000 bytes shows as "4 MB".
                                If lSize < 1024L Then
                                    sSize = Format(lSize, "#,0") & " B"
                                ElseIf lSize < 1048576L Then
                                    sSize = Format(Int(lSize / 1024), "#,0") & " KB"
                                Else
                                    sSize = Format(Int(lSize / 1048576), "#,0") & " MB"
                                End If
                                DataTable1.Rows.Add(New Object() {uB.放送局, uB.番組名, d, Format(d, "ddd"), uB.録画時刻, uB.録画時間, _
                                                            sSize, sFileEx, s, sMidFile, sOutFile, sLogFile, uB.番組内容, uB.詳細情報, aPLNo(i) & Format(n, "000")})
                                'カラムを自動解析する
                                If bAutoStreamInfo Then
                                    ' The row just added is the last one in Rows, so its index is
                                    ' Count − 1.
                                    SetInfo(DataTable1.Rows.Count - 1, True)
                                End If
                            End If
                        Next
                    End If

                Catch ex As Exception
                    MsgBox(s & vbCrLf & ex.ToString, MsgBoxStyle.Critical)
                End Try

            Next i

        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try

        '表示を更新
        DataTable1.DefaultView.AllowNew = False
        dgrPLLIB.ReadOnly = Not b編集
        ShowCurrentRowData()
    End Sub

    ''' <summary>
    ''' Sets the output, intermediate and log paths on an existing row. The lookup field is the
    ''' first non-blank of sInFile (matched against STREAM), sPLFile (matched against PLAYLIST) and
    ''' sMidFile (matched against STREAM). A later field is tried only when the earlier ones are
    ''' blank, not when they fail to match. When no row matches, the path is loaded and the method
    ''' calls itself once with bAddRetry True to fill in the new row.
    ''' </summary>
    Public Sub AddPlayList(ByVal sInFile As String, ByVal sPLFile As String, ByVal sMidFile As String, ByVal sOutFile As String, ByVal sLogFile As String, Optional ByVal bAddRetry As Boolean = False)
        Dim bExist As Boolean = False
        Dim bBreak As Boolean = False
        Dim row As DataRow
        DataTable1.DefaultView.AllowNew = True
        DataTable1.DefaultView.RowFilter = ""

        dgrPLLIB.ReadOnly = False
        Dim s As Object

        Try
            If Trim(sInFile) <> "" Then
                'sInFileが同じ番組の行を検索
                s = sInFile
                For Each row In DataTable1.Rows
                    If row(列.STREAM) = sInFile Then
                        '出力ファイルだけは上書き変更
                        row(列.字幕ファイル) = sOutFile
                        row(列.中間ファイル) = sMidFile
                        row(列.ログファイル) = sLogFile
                        bExist = True
                        Exit For
                    End If
                Next
                bBreak = False
            Else
                bBreak = True
            End If
            If bBreak Then
                If bExist = False And Trim(sPLFile) <> "" Then
                    s = sPLFile
                    For Each row In DataTable1.Rows
                        If row(列.PLAYLIST) = sPLFile Then
                            '出力ファイルだけは上書き変更
                            row(列.字幕ファイル) = sOutFile
                            row(列.中間ファイル) = sMidFile
                            row(列.ログファイル) = sLogFile
                            bExist = True
                            Exit For
                        End If
                    Next
                    bBreak = False
                Else
                    bBreak = True
                End If
            End If
            If bBreak Then
                If bExist = False And Trim(sMidFile) <> "" Then
                    'sMidFileが同じ番組の行を検索
                    s = sMidFile
                    For Each row In DataTable1.Rows
                        If row(列.STREAM) = sMidFile Then
                            '出力ファイルだけは上書き変更
                            row(列.字幕ファイル) = sOutFile
                            row(列.中間ファイル) = sMidFile
                            row(列.ログファイル) = sLogFile
                            bExist = True
                            Exit For
                        End If
                    Next
                End If
            End If
            ' s stays Nothing when all three lookup paths are blank, and then nothing is done.
            If s Is Nothing = False Then
                If bExist Then
                    ShowCurrentRowData()
                Else
                    Dim alList As New ArrayList
                    alList.Add(s)
                    If bAutoStreamInfo Then CancelFiter()
                    ShowPlayList(alList)
                    ' The retry flag limits this to one extra pass. If the load still produces no
                    ' matching row, no further attempt is made.
                    If bAddRetry = False Then AddPlayList(sInFile, sPLFile, sMidFile, sOutFile, sLogFile, True)
                End If

            End If
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try
        DataTable1.DefaultView.AllowNew = False
        dgrPLLIB.ReadOnly = Not b編集
    End Sub
#End Region

#Region "削除"
    Private Sub ShowCount()
        ' Shows visible rows over total rows; for example, a filter that leaves 3 of 10 rows shows
        ' "3/10".
        StatusBarPanel9.Text = CType(DataTable1.DefaultView.Count, String) & "/" & CType((DataTable1.Rows.Count), String)
    End Sub
    ''' <summary>
    ''' Counts the selected grid rows among the rows of the bound view. It returns 0 when none are
    ''' selected.
    ''' </summary>
    Private Function CountSelectedRow() As Integer
        Dim i As Integer
        Dim rowCount As Integer = dgrPLLIB.BindingContext(dgrPLLIB.DataSource, dgrPLLIB.DataMember).Count
        For i = 0 To rowCount - 1
            If dgrPLLIB.IsSelected(i) Then CountSelectedRow += 1
        Next
    End Function
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemDelete.Click, btnDelete.Click, mniDelete.Click
        Dim i As Integer
        Dim rowCount As Integer = dgrPLLIB.BindingContext(dgrPLLIB.DataSource, dgrPLLIB.DataMember).Count
        Dim bAry() As Boolean
        ' The selection is recorded before anything is deleted, because each deletion shifts the
        ' view indices. Deleting from the last index down keeps the indices that remain valid.
        ' With no rows, the array is empty and neither loop runs.
        ReDim bAry(rowCount - 1)
        For i = 0 To rowCount - 1
            If dgrPLLIB.IsSelected(i) Then bAry(i) = True
        Next
        For i = rowCount - 1 To 0 Step -1
            If bAry(i) Then DataTable1.DefaultView(i).Delete()
        Next
        dgrPLLIB.ResetCurrentCell()
        ShowCurrentRowData()
        dgrPLLIB.Focus()

    End Sub
#End Region

#Region "ストリームオープン"
    Private Sub dgrPLLIB_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgrPLLIB.DoubleClick
        Dim ht As DataGrid.HitTestInfo
        Dim cp As Point = dgrPLLIB.PointToClient(Cursor.Position)

        ht = dgrPLLIB.HitTest(cp)
        'カラム幅の変更とカラムヘッダーはダブルクリックイベント処理しない
        If ht.Type = DataGrid.HitTestType.ColumnResize Then Exit Sub
        If ht.Type = DataGrid.HitTestType.ColumnHeader Then Exit Sub
        ' In the child-window mode, a double-click on a row header closes the form, and so does a
        ' double-click on a cell outside the STREAM to ログファイル columns. A double-click on a cell
        ' inside that range opens the stream. Outside this mode, every other double-click opens
        ' the stream.
        If b子画面 Then
            '行ヘッダーをダブルクリックした場合、フォームを閉じる
            If ht.Type = DataGrid.HitTestType.RowHeader Then
                btnEnd_Click(sender, e) '終了ボタンのクリック処理を呼ぶ
            Else
                'ファイル名の範囲のセルをダブルクリックした場合きた場合、開く
                Dim i As Integer = dgrPLLIB.CurrentCell.ColumnNumber
                If i >= 列.STREAM And i <= 列.ログファイル Then
                    OpenStream()
                Else
                    btnEnd_Click(sender, e) '終了ボタンのクリック処理を呼ぶ
                End If
            End If
        Else
            OpenStream()
        End If
    End Sub
#End Region

#Region "リスト開く"
    Private Sub btnListOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemListOpenAdd.Click, btnListOpen.Click, mniListOpen.Click, MenuItemListOpen.Click
        '変更があるか
        If Me.CheckSave Then Exit Sub

        ' TopMost番組情報 is switched off while the dialog is shown and switched back on afterwards.
        TopMost番組情報(False)
        Dim dlgOpen As New OpenFileDialog
        'ファイル・ダイアログの初期設定
        dlgOpen.InitialDirectory = sCurrentFolder
        dlgOpen.Filter = "ライブラリファイル(*.pllb;*.csv)|*.pllb;*.csv|PLAYLISTファイル(*.rpls)|*.rpls|すべてのファイル(*.*)|*.*"
        dlgOpen.FilterIndex = 1
        dlgOpen.Title = "開くファイルを選択してください"
        dlgOpen.RestoreDirectory = True
        dlgOpen.CheckFileExists = True
        dlgOpen.CheckPathExists = True
        dlgOpen.Multiselect = True
        ' ダイアログを表示する

        If dlgOpen.ShowDialog() = DialogResult.OK Then
            ' The second argument is True only when the sender's caption is "追加で開く(&P)". That menu
            ' item therefore opens the files in addition to the current list.
            OpenFile(dlgOpen.FileNames, sender.Text = "追加で開く(&P)")
        End If
        TopMost番組情報(True)
    End Sub
    ''' <summary>
    ''' Loads a library CSV, whose first line must list the table's column names in order. A
    ''' "Select" column in the table accepts any header text. It returns True after adding the rows.
    ''' It returns False after a warning when the header does not match or the file yields no list.
    ''' </summary>
    Private Function CheckCsv(ByVal sFile As String) As Boolean
        Dim i As Integer
        Dim row As DataRow
        Dim o As Object
        Dim lList As ArrayList = LoadCsvFile(sFile)
        If lList Is Nothing = False Then
            For Each o In CType(lList(0), ArrayList)
                If o <> DataTable1.Columns(i).ColumnName AndAlso DataTable1.Columns(i).ColumnName <> "Select" Then
                    GoTo lblError
                End If
                i += 1
            Next
            DataTable1.DefaultView.AllowNew = True
            dgrPLLIB.ReadOnly = False
            Dim l1 As ArrayList = CType(lList(0), ArrayList)
            Dim c As Integer = l1.Count
            ' Only a single open replaces the table. With bMultiOpen set, the new rows are merged
            ' by the same uマージ方法 rule on the STREAM and PLAYLIST fields, o(7) and o(8).
            If bMultiOpen = False Then DataTable1.Clear() 'まとめて開く場合はしない。
            DataTable1.DefaultView.RowFilter = ""
            b字幕 = False
            Dim bExist As Boolean = False
            For i = 1 To lList.Count - 1
                o = lList(i)
                bExist = False
                For Each row In DataTable1.Rows
                    If row(列.STREAM) = o(7) And row(列.PLAYLIST) = o(8) Then
                        Select Case uマージ方法
                            Case マージ方法.新情報を残す
                                row.Delete()
                            Case マージ方法.旧情報を残す
                                bExist = True
                            Case Else
                        End Select
                        Exit For
                    End If
                Next
                If bExist = False Then
                    Dim itemArray() As Object
                    itemArray = CType(o.ToArray, Object())
                    ' Pads each line to 17 values so shorter CSV lines still fill every column.
                    ReDim Preserve itemArray(16)
                    DataTable1.Rows.Add(itemArray)
                    ' b字幕 is raised only for lines with more than 9 fields whose output,
                    ' intermediate or log path is filled.
                    If c > 9 Then
                        If o(common.列.字幕ファイル) <> "" Then b字幕 = True
                        If o(common.列.中間ファイル) <> "" Then b字幕 = True
                        If o(common.列.ログファイル) <> "" Then b字幕 = True
                    End If
                End If
            Next
            ' The three file columns are widened to 100 when paths were found or in child-window
            ' mode, except for columns flagged in bColHide. Otherwise they are collapsed to width
            ' 0.
            If (b字幕 And c >= 9) Or b子画面 Then
                If bColHide(列.字幕ファイル) = False Then SetColumnWidth(dgrPLLIB, 列.字幕ファイル, 100)
                If bColHide(列.中間ファイル) = False Then SetColumnWidth(dgrPLLIB, 列.中間ファイル, 100)
                If bColHide(列.ログファイル) = False Then SetColumnWidth(dgrPLLIB, 列.ログファイル, 100)
            Else
                If b子画面 = False Then
                    SetColumnWidth(dgrPLLIB, 列.字幕ファイル, 0)
                    SetColumnWidth(dgrPLLIB, 列.中間ファイル, 0)
                    SetColumnWidth(dgrPLLIB, 列.ログファイル, 0)
                End If
            End If
            ShowCount()
            DataTable1.DefaultView.AllowNew = False
            dgrPLLIB.ReadOnly = Not b編集
            Return True
        End If
lblError:
        MsgBox("PLLIBのライブラリファイルではありません。" & vbCrLf & vbCrLf & sFile, MsgBoxStyle.Exclamation Or MsgBoxStyle.OKOnly Or MsgBoxStyle.SystemModal)
        Return False
    End Function
#End Region

#Region "リスト保存"
    Private Sub btnListSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemSaveName.Click, btnListSave.Click, mniListSave.Click
        ' SaveList returns Nothing on cancel or failure, and Visual Basic treats that as equal to
        ' "". b編集 is therefore cleared only after a file was written.
        If SaveList(sender) <> "" Then b編集 = False
    End Sub
    Private Function SaveList(ByVal sender As Object) As String
        TopMost番組情報(False)
        Dim dlgOpen As New OpenFileDialog
        Try
            Dim dlgSave As New SaveFileDialog
            '名前を付けて保存
            '初回実行時および名前を付けて実行時はタイトルを作成して保存
            If sCurrentLibFile = "" Or sender Is MenuItemSaveName Then
                ' Save As, or the first save, proposes "SolteVan_" or "PLLIB_" followed by the
                ' current time as yyMMdd_HHmm.
                dlgSave.FileName = CStr(IIf(b子画面, "SolteVan_", "PLLIB_") & Format(Now, "yyMMdd_HHmm"))
            Else
                dlgSave.FileName = sCurrentLibFile
            End If
            dlgSave.InitialDirectory = sCurrentFolder
            dlgSave.Filter = "ライブラリファイル(*.pllb)|*.pllb|CSVファイル(*.csv)|*.csv|すべてのファイル(*.*)|*.*"
            dlgSave.FilterIndex = 1
            dlgSave.Title = "保存先のファイルを選択してください"
            dlgSave.RestoreDirectory = True
            dlgSave.OverwritePrompt = True
            dlgSave.CheckPathExists = True

            If dlgSave.ShowDialog() = DialogResult.OK Then
                Dim sFile As String = dlgSave.FileName
                ' A read-only target or a failed write leaves the Try. Both cases end at the
                ' TopMost restore below and return Nothing.
                If IsReadOnry(sFile, "") Then Exit Try
                If SaveCsvFile(dgrPLLIB, sFile) = False Then Exit Try 'CSVファイル保存処理
                ' The saved file becomes the current library file, which later saves propose by
                ' default.
                SetCurrentFile(sFile, True)
                TopMost番組情報(True)
                Return sFile
            End If
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try
        TopMost番組情報(True)

    End Function
#End Region

End Class
