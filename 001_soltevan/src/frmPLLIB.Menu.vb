' Keeps the library grid, its status bar and the 番組情報 window in step with the current row, and
' runs the open, new, close, save, edit-mode and find commands of frmPLLIB. ShowCurrentRowData
' fills the status panels and then calls Show番組情報, which builds the multi-line text for the tool
' tip and the side window. OpenFile sends each path by its extension to playlist, CSV library,
' BDAV or folder loading. SetCurrentFile records the title, folder and library name that the save
' commands read back. bDgr一括処理 holds the full row refresh back until a batch load ends.
Option Strict Off
Option Explicit On

Imports System.IO

Partial Public Class frmPLLIB
	Inherits System.Windows.Forms.Form
#Region " Windows フォーム デザイナによって生成されたコード "


	Friend WithEvents txtStream As System.Windows.Forms.TextBox
    Friend WithEvents txt番組名 As System.Windows.Forms.TextBox
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel2 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel3 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel4 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel5 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel6 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel7 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel8 As System.Windows.Forms.StatusBarPanel
#End Region

    ''' <summary>
    ''' Grid caption text: set to the library file name when a library is opened, otherwise playlist
    ''' names are appended with " + " between them, and it is emptied when the current file is
    ''' reset.
    ''' </summary>
    Dim sFolders As String

    Const TITLE As String = "PLAYLISTライブラリ 【PLLIB】"

    ''' <summary>
    ''' Search text kept between Find and Next Find; Next Find asks again only while it is empty.
    ''' </summary>
    Dim sFind As String

    ''' <summary>
    ''' Set once the Closed, DragEnter and DragDrop handlers have been attached to the 番組情報 window,
    ''' so turning the menu item on again does not attach them a second time.
    ''' </summary>
    Dim bAddHandler番組情報 As Boolean
    ''' <summary>
    ''' Applied as the 番組情報 window size only when both this and nHei番組情報 are greater than zero.
    ''' </summary>
    Dim nWid番組情報 As Integer
    Dim nHei番組情報 As Integer
    ''' <summary>
    ''' Indexed by grid column number and shown as the tool tip of txtCell; it holds COL_NUM + 1
    ''' entries because VB array bounds are inclusive.
    ''' </summary>
    Dim sColName(COL_NUM) As String

    Dim bDgr一括処理 As Boolean
    ''' <summary>
    ''' Stays Nothing until the Info menu item is checked, so most uses test IsNothing first.
    ''' </summary>
    Private WithEvents frm番組情報ins As frm番組情報




#Region "Events"
    ''' <summary>
    ''' With no current row (index -1) every panel is blanked; otherwise the panels are filled from
    ''' the row. In both cases a batch load stops after the panels and ShowCount, which skips the
    ''' tool tips, txtCell and the 番組情報 text until OpenFile clears bDgr一括処理.
    ''' </summary>
    Private Sub ShowCurrentRowData()
        Dim row As Integer = dgrPLLIB.CurrentRowIndex

        If row < 0 Then
            StatusBarPanel1.Text = ""
            StatusBarPanel2.Text = ""
            StatusBarPanel3.Text = ""
            StatusBarPanel4.Text = ""
            StatusBarPanel5.Text = ""
            StatusBarPanel6.Text = ""
            StatusBarPanel7.Text = ""
            StatusBarPanel8.Text = ""

            If bDgr一括処理 Then
                ShowCount()
                Exit Sub
            End If

            StatusBarPanel2.ToolTipText = ""
            StatusBarPanel7.ToolTipText = ""

            txt番組名.Text = ""
            txtStream.Text = ""

            ToolTipPL.SetToolTip(txtCell, "")
            SetTextWidth()
        Else

            ' An empty (DBNull) cell shows as "".
            StatusBarPanel1.Text = dgrPLLIB.Item(row, 列.放送局).ToString

            StatusBarPanel2.Text = dgrPLLIB.Item(row, 列.番組名).ToString
            ' A DBNull date would make Format fail, so it is tested first; other dates show with a
            ' two-digit year as yy/MM/dd.
            StatusBarPanel3.Text = If(IsDBNull(dgrPLLIB.Item(row, 列.録画日)), "", Format(dgrPLLIB.Item(row, 列.録画日), "yy/MM/dd"))
            StatusBarPanel4.Text = dgrPLLIB.Item(row, 列.曜日).ToString
            StatusBarPanel5.Text = dgrPLLIB.Item(row, 列.録画時刻).ToString
            StatusBarPanel6.Text = dgrPLLIB.Item(row, 列.録画時間).ToString
            StatusBarPanel7.Text = dgrPLLIB.Item(row, 列.STREAM).ToString
            StatusBarPanel8.Text = dgrPLLIB.Item(row, 列.SIZE).ToString

            If bDgr一括処理 Then
                ShowCount()
                Exit Sub
            End If

            StatusBarPanel2.ToolTipText = StatusBarPanel2.Text
            StatusBarPanel7.ToolTipText = StatusBarPanel7.Text

            ' txtCell mirrors the value of whichever column holds the current cell, and its tool
            ' tip names that column through sColName.
            Dim col As Integer = dgrPLLIB.CurrentCell.ColumnNumber

            Dim vCellValue As Object
            vCellValue = dgrPLLIB.Item(row, col)
            If IsDBNull(vCellValue) Then
                txtCell.Text = ""
            Else
                txtCell.Text = CStr(vCellValue)
            End If

            txt番組名.Text = dgrPLLIB.Item(row, 列.番組名).ToString
            txtStream.Text = dgrPLLIB(row, 列.STREAM).ToString
            ToolTipPL.SetToolTip(txtCell, sColName(col))
            SetTextWidth()
        End If
        ' Only the non-batch paths of both branches reach here, so the 番組情報 text is rebuilt once
        ' per row change.
        ShowCount()
        Show番組情報()
    End Sub


    ''' <summary>
    ''' Builds lines in this order: 放送局; 番組名; date (曜日) start～end &lt;duration&gt; size [Packet];
    ''' 番組内容; PLAYLIST; STREAM; then an optional subtitle path. The grid tool tip gets the text
    ''' before 詳細情報 is appended, so that part appears only in the side window.
    ''' </summary>
    Private Sub Show番組情報()
        Dim row As Integer = dgrPLLIB.CurrentRowIndex
        If row < 0 Then
            If Not IsNothing(frm番組情報ins) Then frm番組情報ins.txt番組情報.Text = ""
            ToolTipDG.SetToolTip(dgrPLLIB, "")
            ToolTipDG.ShowAlways = False
            Exit Sub
        End If

        Dim b時刻 As Boolean
        Dim n文字数 As Integer

        Dim s開始時刻 As String = dgrPLLIB.Item(row, 列.録画時刻).ToString
        Dim s録画時間 As String = dgrPLLIB.Item(row, 列.録画時間).ToString

        ' The range checks compare strings character by character, so the hour needs two digits:
        ' "25:10" >= "24:00" fails, and so does "9:30", because '9' sorts after '2'.
        If s開始時刻 = "" Or s録画時間 = "" Then
            b時刻 = False

        ElseIf s開始時刻 < "00:00" Or s開始時刻 >= "24:00" Then
            b時刻 = False
        ElseIf s録画時間 < "00:00:00" Or s録画時間 >= "24:00:00" Then
            b時刻 = False
        Else
            b時刻 = True
            ' A five-character "HH:mm" start becomes "HH:mm:ss", e.g. "21:00" shows as "21:00:00",
            ' which matches the seconds in the end time.
            n文字数 = Len(s開始時刻)
            If n文字数 = 5 Then s開始時刻 = s開始時刻 & ":00"
        End If


        Dim s番組情報 As String = dgrPLLIB.Item(row, 列.放送局).ToString
        s番組情報 = s番組情報 & ControlChars.CrLf

        s番組情報 = s番組情報 & dgrPLLIB.Item(row, 列.番組名)
        s番組情報 = s番組情報 & ControlChars.CrLf

        s番組情報 = s番組情報 & dgrPLLIB.Item(row, 列.録画日)
        s番組情報 = s番組情報 & " ("
        s番組情報 = s番組情報 & dgrPLLIB.Item(row, 列.曜日)
        s番組情報 = s番組情報 & ") "
        s番組情報 = s番組情報 & s開始時刻

        Try
            ' The end time reparses the raw cells, adds the duration and keeps only the time of
            ' day, so 23:30 plus 01:00:00 shows as 00:30:00. A parse failure is swallowed and the
            ' text just goes on.
            If b時刻 AndAlso (IsDate(s開始時刻) And IsDate(s録画時間)) Then
                s番組情報 = s番組情報 & "～"
                Dim vTime As DateTime
                Dim vTime2 As TimeSpan
                vTime = DateTime.Parse(CStr(dgrPLLIB.Item(row, 列.録画時刻)))
                vTime2 = TimeSpan.Parse(CStr(dgrPLLIB.Item(row, 列.録画時間)))
                s番組情報 = s番組情報 & Format(vTime.Add(vTime2), "HH:mm:ss")
            End If
        Catch ex As System.Exception
        End Try

        s番組情報 = s番組情報 & " <"
        s番組情報 = s番組情報 & s録画時間
        s番組情報 = s番組情報 & ">  "
        s番組情報 = s番組情報 & dgrPLLIB.Item(row, 列.SIZE)
        s番組情報 = s番組情報 & " "

        ' CStr throws on DBNull, so this and the later CStr reads count on these columns holding
        ' strings, possibly empty.
        Dim sPacket As String = CStr(dgrPLLIB.Item(row, 列.Packet))
        If sPacket <> "" Then
            s番組情報 = s番組情報 & "["
            s番組情報 = s番組情報 & sPacket
            s番組情報 = s番組情報 & "]"
        End If
        s番組情報 = s番組情報 & ControlChars.CrLf

        Dim s番組説明 As String
        s番組説明 = CStr(dgrPLLIB.Item(row, 列.番組内容))
        If Trim(s番組説明) <> "" Then
            s番組情報 = s番組情報 & s番組説明
            s番組情報 = s番組情報 & ControlChars.CrLf
        End If

        Dim sPlayList As String
        sPlayList = CStr(dgrPLLIB.Item(row, 列.PLAYLIST))
        If Trim(sPlayList) <> "" Then
            s番組情報 = s番組情報 & sPlayList
            s番組情報 = s番組情報 & ControlChars.CrLf
        End If

        s番組情報 = s番組情報 & dgrPLLIB.Item(row, 列.STREAM)

        ' With b字幕 on, 字幕ファイル wins; 中間ファイル is used only when the first is blank, so at most one
        ' path is added.
        If b字幕 Then
            Dim s字幕 As String
            s字幕 = CStr(dgrPLLIB.Item(row, 列.字幕ファイル))
            If Trim(s字幕) <> "" Then
                s番組情報 = s番組情報 & ControlChars.CrLf
                s番組情報 = s番組情報 & s字幕
            Else
                s字幕 = CStr(dgrPLLIB.Item(row, 列.中間ファイル))
                If Trim(s字幕) <> "" Then
                    s番組情報 = s番組情報 & ControlChars.CrLf
                    s番組情報 = s番組情報 & s字幕
                End If
            End If
        End If

        ' And does not short-circuit, so CurrentCell is read even when tool tips are off. When the
        ' column is left of nツールチップ表示開始列, the previous tool tip stays as it was.
        If bToolTipPLLib And dgrPLLIB.CurrentCell.ColumnNumber >= nツールチップ表示開始列 Then
            ToolTipDG.Active = True
            If bToolTipCellOnly Then
                ToolTipDG.SetToolTip(dgrPLLIB, txtCell.Text)
            Else
                ToolTipDG.SetToolTip(dgrPLLIB, s番組情報)
            End If
        End If

        ' Appended after the tool tip was set, so the extra details reach only the 番組情報 window.
        Dim s追加情報 As String
        s追加情報 = CStr(dgrPLLIB(row, 列.詳細情報))
        If Trim(s追加情報) <> "" Then
            s番組情報 = s番組情報 & ControlChars.CrLf
            s番組情報 = s番組情報 & s追加情報
        End If

        If Not IsNothing(frm番組情報ins) Then frm番組情報ins.txt番組情報.Text = s番組情報
    End Sub


    ''' <summary>
    ''' Enter while editing commits the table when the current row is not selected. AcceptChanges
    ''' marks every row unchanged. Otherwise Enter closes the form when b子画面 is set, or opens the
    ''' row's stream. Cancel is never set here.
    ''' </summary>
    Private Sub dgrPLLIB_CmdKeyEvent(ByVal keyData As System.Windows.Forms.Keys, _
                                    ByRef Cancel As Boolean) Handles dgrPLLIB.CmdKeyEvent
        If keyData = Keys.Enter Then
            If dgrPLLIB.AllowEdit AndAlso Not dgrPLLIB.IsSelected(dgrPLLIB.CurrentRowIndex) Then
                DataTable1.AcceptChanges()
            Else
                If b子画面 Then
                    btnEnd_Click(Nothing, Nothing)
                Else
                    OpenStream()
                End If
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Runs the current row's file through RunTool with Process1 and then minimizes both windows. A
    ''' failure shows the full exception text and leaves the windows as they were.
    ''' </summary>
    Private Sub OpenStream()
        Dim nRow As Integer = Me.dgrPLLIB.CurrentRowIndex
        If nRow < 0 Then Exit Sub


        Dim sFileName As String
        sFileName = GetCurrentFileName()
        If Trim(sFileName) = "" Then Exit Sub
        Try
            RunTool("", sFileName, Process1)

            MinForm(True)

        Catch ex As System.Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' args(0) is the program path, so UBound &lt; 1 means no arguments. For a length-3 array,
    ''' aryLen is 1 and aryFile receives args(1) and args(2).
    ''' </summary>
    Private Sub CheckCommandLine()
        Dim args() As String
        args = System.Environment.GetCommandLineArgs

        If UBound(args) < 1 Then Exit Sub

        Dim aryFile() As String
        Dim aryLen As Integer
        Dim i As Integer

        aryLen = args.Length - 2
        ReDim aryFile(aryLen)
        For i = 0 To aryLen
            aryFile(i) = args(i + 1)
        Next

        OpenFile(aryFile)
    End Sub

    ''' <summary>
    ''' Paths that are neither files nor folders are skipped without a message. Despite its name,
    ''' sExt_Upper holds the lower-cased extension, so ".CSV" and ".csv" match alike.
    ''' </summary>
    Private Sub OpenFile(ByVal sFiles() As String, Optional ByVal bAdd As Boolean = False)
        Dim strFile As String
        Dim sExt As String
        Dim sExt_Upper As String
        Dim listFile As ArrayList
        Dim listFile2 As ArrayList
        Dim aryLen As Integer

        ' While True, ShowCurrentRowData fills only the status panels and the count. It is cleared
        ' before the final refresh below, or when loading fails.
        bDgr一括処理 = True

        If bAutoStreamInfo Then CancelFiter()

        Try
            aryLen = sFiles.Length
            ' bMultiOpen marks an adding or multi-path open. A single CSV then does not replace
            ' the current library name.
            If aryLen > 1 Or bAdd Then
                bMultiOpen = True
            Else
                bMultiOpen = False
            End If

            For Each strFile In sFiles
                If File.Exists(strFile) Then
                    sExt = Path.GetExtension(strFile)
                    sExt_Upper = sExt.ToLower()
                    If sExt_Upper = ".rpls" Then
                        listFile = New ArrayList
                        listFile.Add(strFile)
                        ShowPlayList(listFile, "", "", "")
                        SetCurrentFile(strFile, False)
                    ElseIf sExt_Upper = ".pllb" Or sExt_Upper = ".csv" Then
                        If CheckCsv(strFile) Then
                            ' When several paths come in, any CSV resets title and caption to the
                            ' bare TITLE. With bAdd and one CSV, neither branch runs and the
                            ' current name is kept.
                            If aryLen > 1 Then
                                SetCurrentFile("", False)
                            ElseIf bMultiOpen = False Then
                                SetCurrentFile(strFile, True)
                                b編集 = False
                            End If
                        End If
                    ElseIf sExt_Upper = ".bdav" Then
                        ' A .bdav file is read for its number and then its whole folder is
                        ' scanned.
                        GetInfoBdavNo(strFile)
                        FindFolder(Path.GetDirectoryName(strFile))
                    Else
                        listFile2 = New ArrayList
                        listFile2.Add(strFile)
                        ShowPlayList(listFile2, "", "", "")
                        SetCurrentFile(strFile, False)
                    End If
                ElseIf Directory.Exists(strFile) Then
                    FindFolder(strFile)
                End If
            Next strFile

            Dim cell As DataGridCell
            ' When the current row is past the first, the cell is moved to row 0, column 1, then
            ' row 0, column 0, which leaves the view at the top-left cell.
            If Me.dgrPLLIB.CurrentRowIndex > 0 Then
                cell = New DataGridCell(0, 1)
                dgrPLLIB.CurrentCell = cell
                cell = New DataGridCell(0, 0)
                dgrPLLIB.CurrentCell = cell
            End If
            ' Cleared before this refresh so it takes the full path once, filling txtCell, the
            ' tool tips and the 番組情報 text for the row now current.
            bDgr一括処理 = False
            Me.ShowCurrentRowData()
            AutoSizeCols()
        Catch ex As System.Exception
            bDgr一括処理 = False
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try
    End Sub


    ''' <summary>
    ''' An empty path resets everything. A library path sets the title to the full path and records
    ''' its folder and file name. Any other file updates the title and folder only while no library
    ''' is open, and appends to the caption; opening a.rpls then b.rpls gives "a.rpls + b.rpls".
    ''' </summary>
    Private Sub SetCurrentFile(ByVal sFile As String, ByVal bLib As Boolean)
        If sFile = "" Then
            Me.Text = TITLE
            sCurrentFolder = ""
            sCurrentLibFile = ""
            sFolders = ""

        Else
            Dim s As String
            s = Path.GetFileName(sFile)

            If bLib Then
                Me.Text = "PLAYLISTライブラリ 【PLLIB】 - " & sFile

                sCurrentLibFile = s

                sCurrentFolder = Path.GetDirectoryName(sFile)

                sFolders = sCurrentLibFile
            Else
                If sCurrentLibFile = "" Then
                    Me.Text = "PLAYLISTライブラリ 【PLLIB】 - " & sFile
                    sCurrentFolder = Path.GetDirectoryName(sFile)
                End If
                sFolders = sFolders & IIf(sFolders = "", "", " + ") & s
            End If

        End If
        dgrPLLIB.CaptionText = sFolders
    End Sub


    Private Sub MenuItemNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                    Handles MenuItemNew.Click
        ' CheckSave returning True means the user cancelled or saving failed, so the table is left
        ' as it is.
        If CheckSave() Then Exit Sub
        ' AllowNew is switched on only around Clear and the filter reset, and is set back to False
        ' afterwards.
        DataTable1.DefaultView.AllowNew = True
        DataTable1.Clear()
        DataTable1.DefaultView.RowFilter = ""
        DataTable1.DefaultView.AllowNew = False

        SetCurrentFile("", False)
        Show番組情報()

        ' After clearing, the handler passes its own sender and arguments on to the list-save
        ' button handler.
        btnListSave_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Returns True when the caller should abort, which happens on Cancel, a read-only library
    ''' file, a failed save, or an empty path from SaveList. No prompt is shown unless b編集 is set
    ''' and the table has rows, filtered out or not.
    ''' </summary>
    Private Function CheckSave() As Boolean
        Dim mgr As BindingManagerBase
        With dgrPLLIB
            mgr = .BindingContext.Item(.DataSource, .DataMember)
        End With

        Dim nCount As Integer
        nCount = DataTable1.Rows.Count

        ' Rows.Count counts the whole table, not the filtered view.
        If b編集 And nCount > 0 Then
            Dim retValue As MsgBoxResult
            retValue = MsgBox("ライブラリを保存しますか？", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question Or MsgBoxStyle.SystemModal)
            Select Case retValue
                Case MsgBoxResult.Yes

                    ' A known library is written back in place. A read-only file or a failed write
                    ' cancels the caller's action; otherwise SaveList asks for a path, and a blank
                    ' result cancels too.
                    If Not sCurrentFolder = "" And Not sCurrentLibFile = "" Then
                        Dim sFile As String
                        sFile = GetDir(sCurrentFolder) & sCurrentLibFile
                        If IsReadOnry(sFile, "") Then Return True
                        If Not SaveCsvFile(dgrPLLIB, sFile) Then Return True
                        Return False
                    Else
                        Dim sFile As String
                        sFile = SaveList(Nothing)
                        If Trim(sFile) = "" Then Return True
                    End If
                Case MsgBoxResult.No
                Case MsgBoxResult.Cancel
                    Return True

            End Select
        End If
        Return False
    End Function

    Private Sub MenuItemClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                    Handles MenuItemClose.Click
        ' Same reset as New, but Clear errors are reported and the reset goes on, and nothing is
        ' saved afterwards.
        If CheckSave() Then Exit Sub

        DataTable1.DefaultView.AllowNew = True
        Try
            DataTable1.Clear()
        Catch ex As System.Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)

        End Try
        DataTable1.DefaultView.RowFilter = ""
        DataTable1.DefaultView.AllowNew = False

        SetCurrentFile("", False)
        Show番組情報()
    End Sub

    Private Sub MenuItemSaveEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                        Handles MenuItemSaveEnd.Click
        ' Uses the same save path as CheckSave, without asking first; any failure keeps the form
        ' open.
        If Not sCurrentFolder = "" And Not sCurrentLibFile = "" Then
            Dim sFile As String
            sFile = GetDir(sCurrentFolder) & sCurrentLibFile
            If IsReadOnry(sFile, "") Then Exit Sub
            If Not SaveCsvFile(dgrPLLIB, sFile) Then Exit Sub
        Else
            If SaveList(sender) = "" Then Exit Sub
        End If


        ' Cleared before Close, because CheckSave prompts only while b編集 is set.
        b編集 = False

        Me.Close()
    End Sub

    Private Sub MenuItemListSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                        Handles MenuItemListSave.Click
        ' Same save as MenuItemSaveEnd_Click, but the form stays open.
        If Not sCurrentFolder = "" And Not sCurrentLibFile = "" Then
            Dim sFile As String
            sFile = GetDir(sCurrentFolder) & sCurrentLibFile
            If IsReadOnry(sFile, "") Then Exit Sub
            If Not SaveCsvFile(dgrPLLIB, sFile) Then Exit Sub
        Else
            If SaveList(sender) = "" Then Exit Sub
        End If
        b編集 = False
    End Sub

    Private Sub MenuItemAribGaiji_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                        Handles MenuItemAribGaiji.Click
        ' The 番組情報 window drops TopMost so it cannot cover the modal dialog; cc_gaiji.ini is
        ' loaded before the dialog and the PLLib table reloaded after. TopMost is then set to True
        ' whatever it was before.
        TopMost番組情報(False)
        Dim frmGaiji As New frmARIBGaiji
        LoadARIBGaiji("cc_gaiji.ini")
        frmGaiji.ShowDialog(Me)
        frmGaiji.Dispose()
        LoadARIBGaijiPLLib()
        TopMost番組情報(True)
    End Sub

    Private Sub MenuItemSelectChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                            Handles MenuItemSelectChange.Click, mniSelectChange.Click
        ' AllowEdit is forced on while rows are selected or unselected, then restored. The loop
        ' covers only rows visible through the current RowFilter.
        Dim bAllowEdit As Boolean
        bAllowEdit = dgrPLLIB.AllowEdit
        dgrPLLIB.AllowEdit = True

        Dim i As Integer
        For i = 0 To DataTable1.DefaultView.Count - 1
            If dgrPLLIB.IsSelected(i) Then
                dgrPLLIB.UnSelect(i)
            Else
                dgrPLLIB.Select(i)
            End If
        Next
        dgrPLLIB.Refresh()
        dgrPLLIB.AllowEdit = bAllowEdit
    End Sub

    'メインウィンドウが移動した時は、まとめて移動する
    Private Sub frmPLLIB_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Move
        Move番組情報()
    End Sub

    Private Sub Move番組情報()
        ' Runs only when position linking is on and the main window is not minimized. The window's
        ' right edge is aligned with the main window's. Its top is Top + Height + grid height −
        ' client height − its own height − 25; e.g. 100 + 600 + 400 − 560 − 200 − 25 = 315.
        If Not b番組情報画面表示位置連動 Then Exit Sub

        If Me.WindowState <> FormWindowState.Minimized Then

            If Not IsNothing(frm番組情報ins) Then
                frm番組情報ins.Location = New Point(Me.Left + Me.Width - frm番組情報ins.Width, Me.Top + Me.Height + Me.dgrPLLIB.Height - Me.ClientRectangle.Height - frm番組情報ins.Height - 25)
            End If
        End If
    End Sub

    'メインウィンドウと、番組情報ウィンドウを最小化
    Private Sub MinForm(Optional ByVal bMain As Boolean = True)
        ' With bMain False, only the 番組情報 window is minimized.
        If bMain Then Me.WindowState = FormWindowState.Minimized

        If Not IsNothing(frm番組情報ins) Then
            frm番組情報ins.WindowState = FormWindowState.Minimized
        End If
    End Sub

    'メインウィンドウと、番組情報ウィンドウを表示
    Private Sub ShowForm番組情報(Optional ByVal bMain As Boolean = True)
        ' With bMain False, only the 番組情報 window is restored.
        If bMain Then Me.WindowState = FormWindowState.Normal

        If Not IsNothing(frm番組情報ins) Then
            frm番組情報ins.WindowState = FormWindowState.Normal
        End If
    End Sub

    Private Sub TopMost番組情報(Optional ByVal bTopMost As Boolean = True)
        If Not IsNothing(frm番組情報ins) Then _
            frm番組情報ins.TopMost = bTopMost
    End Sub

    Private Sub MenuItemAllowEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                             Handles MenuItemAllowEdit.Click, mniAllowEdit.Click
        Dim bCheck As Boolean
        ' Setting chkAllowEdit.Checked raises its CheckedChanged, which applies the same values
        ' again. Setting Checked on the menu items raises no Click, so the two handlers do not
        ' loop.
        bCheck = Not MenuItemAllowEdit.Checked
        MenuItemAllowEdit.Checked = bCheck
        mniAllowEdit.Checked = bCheck
        chkAllowEdit.Checked = bCheck
        dgrPLLIB.AllowEdit = bCheck
        dgrPLLIB.ReadOnly = Not bCheck
    End Sub


    Private Sub chkAllowEdit_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
                                            Handles chkAllowEdit.CheckedChanged
        Dim bCheck As Boolean = chkAllowEdit.Checked
        MenuItemAllowEdit.Checked = bCheck
        mniAllowEdit.Checked = bCheck
        dgrPLLIB.AllowEdit = bCheck
        dgrPLLIB.ReadOnly = Not bCheck
    End Sub

    Public Sub MenuItemInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                Handles MenuItemInfo.Click, mniInfo.Click
        ' The menu item and its context-menu twin always share one checked state. Checking it
        ' fetches the window from frm番組情報.Instance and restores it if minimized.
        MenuItemInfo.Checked = Not MenuItemInfo.Checked
        mniInfo.Checked = MenuItemInfo.Checked

        If MenuItemInfo.Checked Then
            frm番組情報ins = frm番組情報.Instance
            If Not IsNothing(frm番組情報ins) Then
                If frm番組情報ins.WindowState = FormWindowState.Minimized Then
                    frm番組情報ins.WindowState = FormWindowState.Normal
                End If

                If nWid番組情報 > 0 And nHei番組情報 > 0 Then _
                    frm番組情報ins.Size = New Size(nWid番組情報, nHei番組情報)

                If Not bAddHandler番組情報 Then

                    AddHandler frm番組情報ins.Closed, AddressOf frm番組情報ins_Closed

                    AddHandler frm番組情報ins.DragEnter, AddressOf frmPLLIB_DragEnter
                    AddHandler frm番組情報ins.DragDrop, AddressOf frmPLLIB_DragDrop
                    bAddHandler番組情報 = True
                End If

                AddHandler frm番組情報ins.txt番組情報.MouseDown, AddressOf StatusBar1_MouseDown

                AddHandler frm番組情報ins.txt番組情報.MouseWheel, AddressOf StatusBar1_MouseWheel
            End If

            ' Without linking, the window sits at the bottom-right of the primary screen, 30 px
            ' above the bottom: on 1920×1080 a 400×300 window goes to (1520, 750).
            If b番組情報画面表示位置連動 Then
                Move番組情報()
            Else
                Dim nHeight As Integer = Screen.PrimaryScreen.Bounds.Height
                Dim nWidth As Integer = Screen.PrimaryScreen.Bounds.Width
                frm番組情報ins.Location = New Point(nWidth - frm番組情報ins.Width, nHeight - frm番組情報ins.Height - 30)
            End If
            frm番組情報ins.Show()


            ' Filled only after Show, so the new window opens with the current row's text.
            Show番組情報()
        Else
            frm番組情報ins.Close()
        End If
    End Sub

    Private Sub MenuItemToolTip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemToolTip.Click
        ' Turns the grid tool tip on or off; Show番組情報 checks the same flag before setting the
        ' text.
        bToolTipPLLib = Not bToolTipPLLib
        MenuItemToolTip.Checked = bToolTipPLLib
        ToolTipDG.Active = bToolTipPLLib
    End Sub


    Private Sub MenuItemFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                    Handles MenuItemFind.Click
        sFind = InputBox("検索文字列")
        ' The search starts one column right of the current cell, so the current cell is checked
        ' last, once the search wraps.
        FindString(dgrPLLIB.CurrentCell.ColumnNumber + 1, dgrPLLIB.CurrentCell.RowNumber)
    End Sub

    Private Sub MenuItemNextFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                        Handles MenuItemNextFind.Click
        If sFind = "" Then sFind = InputBox("検索文字列")
        FindString(dgrPLLIB.CurrentCell.ColumnNumber + 1, dgrPLLIB.CurrentCell.RowNumber)
    End Sub

    ''' <summary>
    ''' Two passes. The first runs from row y, column x to the end of the view, resetting x to 0
    ''' after the first row. The second wraps from row 0 to row y and stops in row y just before the
    ''' start column. With x = 3, y = 1 and three rows, row 1 from column 3 and row 2 are scanned,
    ''' then row 0 and row 1 columns 0–2.
    ''' </summary>
    Private Sub FindString(ByVal x As Integer, ByVal y As Integer)
        Dim nRow As Integer
        Dim nMax As Integer
        Dim nWork As Integer
        Dim nRepeat As Integer
        Dim nColumn, nColumnMax, nRowIndex, nRowMax As Integer
        Dim nStartColumn As Integer = x

        Dim sTemp As String

        nRow = dgrPLLIB.CurrentRowIndex

        Dim dt As DataTable = CType(dgrPLLIB.DataSource, System.Data.DataTable)
        nMax = dt.Columns.Count

        nWork = 0
        nColumnMax = nMax - 1
        ' Rows come from DefaultView, so filtered-out rows are skipped and indices match grid row
        ' positions.
        nRowMax = CInt(dgrPLLIB.DataSource.DefaultView.Count() - 1)
        For nRepeat = 0 To 1
            Dim dr As DataRow
            For nRowIndex = y To nRowMax
                dr = CType(dgrPLLIB.DataSource.DefaultView.Item(nRowIndex).Row, System.Data.DataRow)
                If nRepeat = 1 And nRowIndex = nRowMax Then
                    nColumnMax = nStartColumn - 1
                End If

                For nColumn = x To nColumnMax
                    sTemp = dr(nColumn).ToString
                    nWork = InStr(sTemp, sFind)
                    If nWork > 0 Then Exit For
                Next nColumn
                ' Exit For leaves nRowIndex and nColumn on the matching cell; they are used below.
                If nWork > 0 Then Exit For
                x = 0
            Next nRowIndex
            If nWork > 0 Then Exit For
            nRowMax = y
            y = 0
        Next nRepeat

        If nWork > 0 Then
            dgrPLLIB.UnSelect(nRow)
            dgrPLLIB.CurrentCell = New DataGridCell(nRowIndex, nColumn)

            Dim ts As DataGridTableStyle
            Dim col As DataGridTextBoxColumn
            Dim tb As System.Windows.Forms.TextBox = Nothing

            ts = dgrPLLIB.TableStyles.Item(0)
            ' The match column's text box is found through the same index in the first table
            ' style. This relies on the style order matching the table column order.
            col = CType(ts.GridColumnStyles.Item(nColumn), System.Windows.Forms.DataGridTextBoxColumn)
            tb = col.TextBox
            ' InStr is 1-based: finding "cd" in "abcdef" gives 3, so the selection starts at 2
            ' with length 2.
            tb.SelectionStart = nWork - 1
            tb.SelectionLength = Len(sFind)
        End If
    End Sub
End Class
