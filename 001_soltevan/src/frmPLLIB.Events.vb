' Event handlers for the playlist library form. On close, if the table has been edited, the form
' offers to save the rows to CSV; it then writes window sizes, display options and per-column
' settings through oIni, and a child instance hides instead of closing. Other handlers rename
' stream files one at a time or in bulk, toggle column visibility, pick the grid's context menu,
' and fetch stream info for the selected rows. The DataTable1 change events set b編集, which the
' close handler reads, and TopMost番組情報(False)/(True) surround each dialog so the info window does
' not cover it.
Option Strict Off
Option Explicit On 
Imports System.Data.OleDb
Imports System.IO
Imports soltevan.common

Partial Public Class frmPLLIB
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When true, a child instance still gets the save prompt on close; otherwise the prompt is
    ''' skipped for child windows (see the condition in frmPLLIB_Closing).
    ''' </summary>
    Public b親画面閉じる As Boolean
    ''' <summary>
    ''' Set true on every path where the save prompt cancels the close, and false once the prompt
    ''' has been answered, so callers can tell whether the close went ahead.
    ''' </summary>
    Public bCancelClose As Boolean
    ''' <summary>
    ''' Toggled by MenuItemTitleOnly; picks the naming pattern in MenuItemRenameBatch_Click and is
    ''' saved on close as 0 or -1.
    ''' </summary>
    Private bファイル名称タイトルのみ As Boolean
    ''' <summary>
    ''' Holds the settings writer; when Nothing, frmPLLIB_Closing returns without prompting or
    ''' saving.
    ''' </summary>
    Private oIni As cIni

    Private nWid As Integer
    Private nHei As Integer

    ''' <summary>
    ''' Widths restored by mniCol00_Click when a hidden column is shown again, indexed like
    ''' bColHide.
    ''' </summary>
    Private nColWid(COL_NUM) As Integer
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents cmn As System.Windows.Forms.ContextMenu

    Private Sub frmPLLIB_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim r As Integer
        ' A child window that was never shown has not loaded its settings, and .NET closes it
        ' without this event; Mono raises it, so it ends here.
        If oIni Is Nothing Then Exit Sub
        Try
            ' All rows of the table count, so a filter that shows none still gets the save prompt.
            r = Me.DataTable1.Rows.Count
            ' The prompt appears only if something was edited, the table has rows, and this is not
            ' a child window whose parent is still open. For example, b子画面 True with b親画面閉じる False
            ' skips the prompt and goes straight to saving settings.
            If b編集 And r > 0 AndAlso Not (b子画面 And Not b親画面閉じる) Then

                Dim result As MsgBoxResult = MsgBox("ライブラリを保存して終了しますか？", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton1)
                bCancelClose = False
                If result = MsgBoxResult.Yes Then
                    Dim sFile As String
                    ' With a known folder and file name, the save goes straight to that path.
                    ' Otherwise SaveList asks for a name, and an empty result cancels the close.
                    If sCurrentFolder <> "" And sCurrentLibFile <> "" Then
                        sFile = common.GetDir(sCurrentFolder) & sCurrentLibFile
                        ' A read-only file or a failed save cancels the close to keep the edits.
                        If Trim(sFile) = "" OrElse common.IsReadOnry(sFile, "") OrElse Not modFile.SaveCsvFile(Me.dgrPLLIB, sFile) Then
                            bCancelClose = True
                            e.Cancel = True
                            Exit Sub
                        End If
                    Else
                        sFile = SaveList(sender)    'CSVへ保存
                        If Trim(sFile) = "" Then
                            bCancelClose = True
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If

                ElseIf result = MsgBoxResult.No Then
                Else
                    ' Cancel in the prompt, or closing the message box, keeps the form open and
                    ' its edits unsaved.
                    e.Cancel = True
                    bCancelClose = True
                    Return
                End If
            End If

            ' The window is restored to Normal before its size is read, so the saved width and
            ' height are the restored bounds rather than the maximized ones; DoEvents lets the
            ' state change take effect first.
            If Me.WindowState <> FormWindowState.Normal Then
                If Me.Visible = False Then Me.Show()
                WindowState = FormWindowState.Normal
            End If
            Windows.Forms.Application.DoEvents()

            oIni.Section = "ウィンドウサイズ"
            nWid = Me.Width
            nHei = Me.Height

            ' The info window's size is read only while it exists; otherwise the module-level
            ' nWid番組情報/nHei番組情報 keep their earlier values and are still written below.
            If frm番組情報ins IsNot Nothing Then
                If Me.frm番組情報ins.WindowState <> FormWindowState.Normal Then frm番組情報ins.WindowState = FormWindowState.Normal
                nWid番組情報 = Me.frm番組情報ins.Width
                nHei番組情報 = Me.frm番組情報ins.Height
            End If

            'Normalの時のみサイズを保存
            If Me.WindowState = FormWindowState.Normal Then
                oIni.SetIniString("幅", CStr(nWid))
                oIni.SetIniString("高さ", CStr(nHei))
            End If

            oIni.SetIniString("番組情報_幅", CStr(nWid番組情報))
            oIni.SetIniString("番組情報_高さ", CStr(nHei番組情報))

            oIni.Section = "表示"
            ' Booleans are stored through CInt, so a checked item is written as -1 and an
            ' unchecked one as 0.
            oIni.SetIniString("編集モード", CInt(MenuItemAllowEdit.Checked))
            oIni.SetIniString("番組情報", CInt(MenuItemInfo.Checked))
            oIni.SetIniString("ツールチップ", CInt(bToolTipPLLib))
            oIni.SetIniString("ARIB外字表示", CInt(MenuItemAribGaijiOut.Checked))
            oIni.SetIniString("ファイル名タイトルのみ", CInt(bファイル名称タイトルのみ))

            oIni.Section = "オプション"
            oIni.SetIniString("マージ方法", CStr(uマージ方法))
            oIni.SetIniString("ファイル名一括変更通番抑止", CInt(bファイル名一括変更通番抑止))
            oIni.SetIniString("番組情報画面表示位置連動", CInt(b番組情報画面表示位置連動))

            oIni.SetIniString("フォント", sFontPLLib)
            oIni.SetIniString("番組情報画面フォントサイズ", CStr(n番組情報画面FontSize))
            oIni.SetIniString("ツールチップにセルの内容のみを表示", CInt(bToolTipCellOnly))
            oIni.SetIniString("ツールチップ表示開始列", CStr(nツールチップ表示開始列))
            oIni.SetIniString("ツールチップ表示時間", CStr(nツールチップ表示時間))
            oIni.SetIniString("STREAM情報自動取得", CInt(bAutoStreamInfo))
            oIni.SetIniString("STREAM情報取得位置", CStr(nSTREAM情報取得位置))


            ' The upper bound is Columns.Count - 2, so every column except the last one in the
            ' table is saved; with 18 columns the loops run over indexes 0 to 16.
            Dim nColCount As Integer = Me.DataTable1.Columns.Count - 2
            Dim i As Integer
            oIni.Section = "カラム表示"
            For i = 0 To nColCount
                oIni.SetIniString(sColName(i), CInt(bColHide(i)))
            Next i

            oIni.Section = "カラム幅自動調節"
            For i = 0 To nColCount
                oIni.SetIniString(sColName(i), CInt(bAutoSize(i)))
            Next i

            oIni.Section = "カラム幅"
            For i = 0 To nColCount
                Dim nWidth As Integer = Me.dgrPLLIB.TableStyles(DataTable1.TableName).GridColumnStyles(i).Width
                ' A hidden column has width 0 and is not written, so the last visible width stays
                ' in the file for when the column is shown again.
                If nWidth > 0 Then
                    oIni.SetIniString(sColName(i), CStr(nWidth))
                End If
            Next i

            oIni.Section = "STREAM情報取得対象カラム"
            For i = 0 To nColCount
                oIni.SetIniString(sColName(i), CInt(bStreamInfo(i)))
            Next i

            ' A child window cancels its own close and only hides, so the same instance can be
            ' shown again; its settings are still saved each time.
            If b子画面 Then
                e.Cancel = True
                Me.Hide()
            End If

        Catch ex As Exception
            ' An error while saving settings is reported and does not cancel the close, since
            ' e.Cancel is set only on the earlier paths.
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub frmPLLIB_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
    End Sub

    Private Sub MenuItemVer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemVer.Click
        TopMost番組情報(False)
        MsgBox("PLAYLISTライブラリ 【PLLIB】 ver.0.51", MsgBoxStyle.Information)
        TopMost番組情報(True)
    End Sub

    Private Sub frmPLLIB_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragEnter
        Try
            ' Only file drops get the Copy effect; any other data leaves the effect at None, so
            ' the drop is refused.
            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                e.Effect = DragDropEffects.Copy
            End If
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub frmPLLIB_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragDrop
        Try
            Dim myFiles() As String
            myFiles = DirectCast(e.Data.GetData(DataFormats.FileDrop), String())
            OpenFile(myFiles, False)
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' MenuItem does not toggle its own check mark, so the handler flips it and mirrors the new
    ''' value into common.bARIB外字出力; the close handler saves the check mark.
    ''' </summary>
    Private Sub MenuItemAribGaijiOut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemAribGaijiOut.Click
        Dim bFlg As Boolean = Not (MenuItemAribGaijiOut.Checked)
        MenuItemAribGaijiOut.Checked = bFlg
        common.bARIB外字出力 = bFlg
    End Sub

    Private Sub frmPLLIB_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
    End Sub

    ''' <summary>
    ''' Renames the file named in the current cell. Columns 字幕ファイル through ログファイル are used as they
    ''' are, and any other column falls back to STREAM.
    ''' </summary>
    Private Sub MenuItemRename_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemRename.Click, mniRename.Click
        Dim n As Integer = Me.dgrPLLIB.CurrentRowIndex
        If n < 0 Then
            Exit Sub
        End If

        Dim m As Integer = Me.dgrPLLIB.CurrentCell.ColumnNumber

        If m < 列.字幕ファイル Or m > 列.ログファイル Then
            m = 列.STREAM
        End If

        Dim dt1 As DataTable = Me.dgrPLLIB.DataSource
        Dim tsc As DataGridColumnStyle = Me.dgrPLLIB.TableStyles(dt1.TableName).GridColumnStyles(m)
        Dim sEdit As String
        Dim sDir As String
        Dim sPath As String = dgrPLLIB.Item(n, m)
        ' The source file must exist on disk before the new name is asked for.
        If File.Exists(sPath) = False Then
            MsgBox("変更元のファイルが存在しません。" & vbCrLf & sPath & vbCrLf, MsgBoxStyle.Exclamation + MsgBoxStyle.SystemModal)
            Exit Sub
        End If

        TopMost番組情報(False)
        ' The input box starts with the current path. An empty result (Cancel) or an unchanged
        ' path leaves the file and the cell untouched.
        sEdit = InputBox("【" & tsc.HeaderText & "】" & vbCrLf & sPath & vbCrLf & vbCrLf & "新しいファイル名を入力してください。", "", sPath)
        Try
            If sEdit <> "" AndAlso sEdit <> sPath Then
                If File.Exists(sEdit) = True Then
                    MsgBox("ファイルは既に存在します。ファイル名を変更できません。" & vbCrLf & vbCrLf & "元：" & sPath & vbCrLf & "新：" & sEdit & vbCrLf, MsgBoxStyle.Exclamation + MsgBoxStyle.SystemModal)
                Else
                    sDir = System.IO.Path.GetDirectoryName(sEdit)
                    ' A missing target folder is created only after confirmation; No jumps to
                    ' END_SUB, which still restores the info window's topmost state.
                    If Directory.Exists(sDir) = False Then
                        If MsgBox("フォルダが存在しません。フォルダを作成しますか？" & vbCrLf & vbCrLf & sDir, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal) = MsgBoxResult.Yes Then
                            Directory.CreateDirectory(sDir)
                        Else
                            GoTo END_SUB
                        End If
                    End If

                    ' After the file is moved, the cell is updated. The write raises
                    ' ColumnChanged, which sets b編集, so the next close offers to save the list.
                    Rename(sPath, sEdit)
                    dgrPLLIB.Item(n, m) = sEdit
                    Me.DataTable1.AcceptChanges()
                    MsgBox("ファイル名を変更しました。" & vbCrLf & vbCrLf & "元：" & sPath & vbCrLf & "新：" & sEdit & vbCrLf, MsgBoxStyle.Information + MsgBoxStyle.SystemModal)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try

END_SUB:

        TopMost番組情報(True)
    End Sub

    Private Sub MenuItemRenameBatch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemRenameBatch.Click, MenuItemRenameEx.Click

        Dim sFilter As String
        Dim sSort As String
        Dim sPath As String

        sSort = Me.DataTable1.DefaultView.Sort
        sFilter = Me.DataTable1.DefaultView.RowFilter

        TopMost番組情報(False)

        ' A sort or filter on STREAM is refused because the loop below rewrites STREAM cells while
        ' walking view positions, and each write could move rows or drop them from the view
        ' mid-loop. Yes clears both but renames nothing; the command has to be run again.
        If InStr(sSort, "STREAM") > 0 OrElse InStr(sFilter, "STREAM") > 0 Then
            Dim msgret As MsgBoxResult = MsgBox("フィルタまたはソート条件に「STREAM」のカラムが含まれているためリネームできません。" & vbCrLf & _
            "フィルタ及びソートを解除します。よろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.SystemModal)
            If msgret = MsgBoxResult.Yes Then
                btnFilterCancel_Click(sender, e)
            Else
                GoTo END_SUB
            End If
        Else
            Dim sDir As String
            Dim sExt As String
            Dim sFile As String
            Dim sNewFile As String
            Dim bRegFlg As Boolean
            Dim msg As Integer
            Dim bExt As Boolean
            Dim sExtension As String

            ' The mode comes from the menu text. In extension mode msg stays 0, so the check below
            ' passes without the Yes/No question.
            If sender.Text = "ファイル名一括変更(&R)" Then
                msg = MsgBox("選択行のファイル名を【タイトルあり⇔なし】に一括変更します。よろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.SystemModal)
                bExt = False
            ElseIf sender.Text = "拡張子一括変更(&X)" Then
                sExtension = InputBox("選択行のファイルの拡張子を一括変更します。拡張子を指定してください。", , "m2ts")
                If sExtension = "" Then GoTo END_SUB
                bExt = True
            End If

            If msg <> MsgBoxResult.No Then
                ' The count is the number of rows the grid currently shows after sort and filter,
                ' and IsSelected and Item use the same positions.
                Dim nRowCount As Integer = Me.dgrPLLIB.BindingContext(Me.dgrPLLIB.DataSource, Me.dgrPLLIB.DataMember).Count
                Dim bSelected(nRowCount - 1) As Boolean
                Dim x As Integer
                Dim i As Integer
                Dim sFileTitle As String

                x = 0
                For i = 0 To nRowCount - 1
                    Try
                        If Me.dgrPLLIB.IsSelected(i) Then
                            sPath = dgrPLLIB.Item(i, 列.STREAM)
                            If File.Exists(sPath) = True Then
                                sDir = System.IO.Path.GetDirectoryName(sPath)
                                sDir = common.GetDir(sDir)
                                sExt = System.IO.Path.GetExtension(sPath)
                                sFile = System.IO.Path.GetFileName(sPath)
                                ' Base name without extension, e.g. file "rec.ts" gives sNewFile
                                ' "rec"; extension mode with "m2ts" then builds the folder prefix
                                ' plus "rec.m2ts".
                                sNewFile = Strings.Left(sFile, Len(sFile) - Len(sExt))
                                If bExt = True Then
                                    sNewFile = sDir & sNewFile & "." & sExtension
                                Else
                                    sFileTitle = Me.dgrPLLIB.Item(i, 列.元ファイル名)
                                    ' When 元ファイル名 is empty or equal to the current name, the file
                                    ' still carries its original name and gets a new one built
                                    ' from 番組名, with bRegFlg set so the old name is recorded.
                                    ' Otherwise it is renamed back to 元ファイル名.
                                    If bファイル名称タイトルのみ Then
                                        If Trim(sFileTitle) = "" OrElse sFile = Me.dgrPLLIB.Item(i, 列.元ファイル名) Then
                                            Dim nCount As Integer
                                            ' The serial number comes from the last three
                                            ' characters of No and is appended only when greater
                                            ' than 1: "002" gives "Title2.ts", while "001" gives
                                            ' "Title.ts".
                                            nCount = Val(Strings.Right(Me.dgrPLLIB.Item(i, 列.No), 3))

                                            sNewFile = sDir & Me.dgrPLLIB.Item(i, 列.番組名)
                                            If bファイル名一括変更通番抑止 = False Then
                                                sNewFile = sNewFile & IIf(nCount > 1, nCount, "")
                                            End If
                                            sNewFile = sNewFile & sExt
                                            bRegFlg = True
                                        Else
                                            sNewFile = sDir & sFileTitle
                                            bRegFlg = False
                                        End If
                                    Else
                                        If Trim(sFileTitle) = "" OrElse sFile = Me.dgrPLLIB.Item(i, 列.元ファイル名) Then
                                            ' Without title-only mode, the program name is
                                            ' appended to the original base name, e.g. "rec.ts"
                                            ' becomes "rec_Title.ts".
                                            sNewFile = sDir & sNewFile & "_" & Me.dgrPLLIB.Item(i, 列.番組名) & sExt
                                            bRegFlg = True
                                        Else
                                            sNewFile = sDir & sFileTitle
                                            bRegFlg = False
                                        End If
                                    End If
                                End If

                                ' Renames that would change nothing are skipped. An existing
                                ' target is reported. A name built from an empty 番組名 is skipped
                                ' silently so the file is not renamed to just a number or
                                ' extension.
                                If sNewFile <> sPath AndAlso sNewFile <> "" Then
                                    If File.Exists(sNewFile) = True Then
                                        MsgBox("ファイルは既に存在します。ファイル名を変更できません。" & vbCrLf & vbCrLf & "元：" & sPath & vbCrLf & "新：" & sNewFile & vbCrLf, MsgBoxStyle.Exclamation + MsgBoxStyle.SystemModal)
                                    ElseIf bRegFlg AndAlso Trim(dgrPLLIB.Item(i, 列.番組名)) = "" Then
                                    Else
                                        Rename(sPath, sNewFile)
                                        dgrPLLIB.Item(i, 列.STREAM) = sNewFile
                                        If bRegFlg Then
                                            ' Recording the original name makes the next run take
                                            ' the restore branch above, so repeated runs toggle
                                            ' between the two names.
                                            dgrPLLIB.Item(i, 列.元ファイル名) = sFile
                                        End If
                                        x = x + 1
                                    End If
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        ' Each row has its own Try, so one failed rename is reported and the loop
                        ' goes on; x counts only completed renames.
                        MsgBox(ex.ToString, MsgBoxStyle.Critical)
                    End Try
                Next i
                Me.DataTable1.AcceptChanges()
                MsgBox(x & " 個のファイルを変更しました。", MsgBoxStyle.Information + MsgBoxStyle.SystemModal)

                ShowCurrentRowData()
            End If
        End If
END_SUB:
        TopMost番組情報(True)
    End Sub

    Private Sub DataTable1_RowDeleting(ByVal sender As Object, ByVal e As System.Data.DataRowChangeEventArgs) Handles DataTable1.RowDeleting
        b編集 = True
        ' During RowDeleting the row is still counted, so a count of 1 or less means the table is
        ' about to become empty and the grid is disabled.
        If DataTable1.Rows.Count <= 1 Then
            Me.dgrPLLIB.Enabled = False
        End If
    End Sub

    Private Sub DataTable1_RowChanged(ByVal sender As Object, ByVal e As System.Data.DataRowChangeEventArgs) Handles DataTable1.RowChanged
        b編集 = True
        ' A row added to an empty or shortened list can break off the grid's current-cell change
        ' under Mono; the grid then takes the next ones again.
        If e.Action = DataRowAction.Add Then Me.dgrPLLIB.ResetCurrentCell()
        ' The first row added after the table was emptied re-enables the grid that RowDeleting
        ' disabled.
        If Me.dgrPLLIB.Enabled = False Then
            Me.dgrPLLIB.Enabled = True
            Me.dgrPLLIB.Focus()
        End If
    End Sub

    Private Sub DataTable1_ColumnChanged(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) Handles DataTable1.ColumnChanged
        b編集 = True
    End Sub

    Private Sub MenuItemTitleOnly_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemTitleOnly.Click
        Me.MenuItemTitleOnly.Checked = Not (MenuItemTitleOnly.Checked)
        Me.bファイル名称タイトルのみ = Me.MenuItemTitleOnly.Checked
    End Sub

    Private Sub Process1_Exited(ByVal sender As Object, ByVal e As System.EventArgs) Handles Process1.Exited
        ' Runs when Process1 ends, and brings a minimized main window back to Normal.
        ShowForm番組情報(False)
        If Me.WindowState = FormWindowState.Minimized Then
            Me.WindowState = FormWindowState.Normal
        End If
    End Sub

    Private Sub MenuItemOption_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemOption.Click
        Dim f As New frmOptionPLLib
        ' The font is captured before the dialog so a change can be detected afterwards; only a
        ' change reloads the ARIB gaiji data.
        Dim sFont As String = modPLLib.sFontPLLib

        TopMost番組情報(False)
        f.ShowDialog(Me)
        TopMost番組情報(True)

        If sFont <> modPLLib.sFontPLLib Then
            modARIBGaiji.LoadARIBGaijiPLLib()
        End If
        ' The options dialog may have changed the tooltip time, the main font and the info
        ' window's font size, so all of them are applied again here.
        Me.ToolTipDG.AutoPopDelay = modPLLib.nツールチップ表示時間

        Me.SetFont(modPLLib.sFontPLLib)
        If frm番組情報ins IsNot Nothing Then
            frm番組情報ins.SetFont()
        End If
    End Sub

    Private Sub SetFont(ByVal sFont As String)
        Try
            ' An empty font name falls back to a fixed default. The grid keeps its current size,
            ' while the info window uses n番組情報画面FontSize.
            If Trim(sFont) = "" Then sFont = "MS UI Gothic"
            Dim f As New Font(sFont, Me.dgrPLLIB.Font.Size)
            Me.dgrPLLIB.Font = f
            Me.txt番組名.Font = f
            Me.txtCell.Font = f
            Me.StatusBar1.Font = f
            If frm番組情報ins IsNot Nothing Then
                f = New Font(sFont, n番組情報画面FontSize)
                Me.frm番組情報ins.txt番組情報.Font = f
            End If
        Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Critical)
                ' A font that cannot be created clears the stored name, so the fallback is used
                ' next time and an empty value is saved on close.
                modPLLib.sFontPLLib = ""
        End Try
    End Sub

    Private Sub MenuItemFile_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemEdit.Popup, MenuItemExe.Popup, MenuItemView.Popup, MenuItemFile.Popup
        Dim n As Integer = Me.dgrPLLIB.CurrentRowIndex
        If n < 0 Then
            Exit Sub
        End If
        Dim cs As DataGridColumnStyle = Me.dgrPLLIB.TableStyles(0).GridColumnStyles(0)
        ' Before any main menu opens, the edit in the current row is committed (shouldAbort
        ' False), so menu commands see the typed value.
        Me.dgrPLLIB.EndEdit(cs, n, False)
    End Sub

    Private Sub mniCol00_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mniCol02.Click, mniCol03.Click, mniCol04.Click, mniCol05.Click, mniCol07.Click, mniCol08.Click, mniCol09.Click, mniCol10.Click, mniCol11.Click, mniCol12.Click, mniCol00.Click, mniCol13.Click, mniCol14.Click, mniCol15.Click, mniCol06.Click, mniCol16.Click
        ' The menu item's position is used as the column index, so the order of items in the
        ' column menu must match the 列 numbering.
        Dim idx As Common.列 = CByte(sender.index)
        ' The check mark before the click tells whether the column was shown. A checked item sets
        ' bColHide True, is unchecked, and its column width becomes 0; clicking again restores
        ' nColWid.
        bColHide(idx) = CBool(sender.Checked)
        sender.Checked = Not (bColHide(idx))
        SetColumnWidth(Me.dgrPLLIB, idx, IIf(sender.Checked, nColWid(idx), 0))
    End Sub

    Private Sub dgrPLLIB_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgrPLLIB.MouseDown
        ' マウスのクリック座標を取得する  
        ' 列見出しを右クリックしたかどうか調べる  
        If Me.dgrPLLIB.HitTest(New Point(e.X, e.Y)).Type = DataGrid.HitTestType.ColumnHeader _
        OrElse Me.dgrPLLIB.HitTest(New Point(e.X, e.Y)).Type = DataGrid.HitTestType.ColumnResize Then
            Me.dgrPLLIB.ContextMenu = Me.cmnCol
        Else
            Me.dgrPLLIB.ContextMenu = Me.cmn
        End If
    End Sub

    Private Sub MenuItemStreamInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemStreamInfo.Click, mniStreamInfo.Click, MenuItemPlayList.Click, mniPlayList.Click
        Dim bStream As Boolean
        Dim nRowIndex As Integer
        Dim n As Integer
        Dim b As Boolean
        Dim sFilter As String
        Dim sSort As String
        Dim nRowCount As Integer

        ' The menu text picks stream-info mode; the play-list items run SetInfo with bStream
        ' False.
        If sender.text = "STREAM情報取得(&G)" Then
            bStream = True
        Else
            bStream = False
        End If

        nRowCount = Me.dgrPLLIB.BindingContext(Me.dgrPLLIB.DataSource, Me.dgrPLLIB.DataMember).Count

        bDgr一括処理 = True

        ' Selected rows are first marked in the 選択 column by view position, because clearing the
        ' sort and filter below changes those positions.
        For n = 0 To nRowCount - 1
            If Me.dgrPLLIB.IsSelected(n) Then
                Me.dgrPLLIB.Item(n, 列.選択) = True
                b = True
            End If
        Next

        ' If no row is selected, only the current row is processed, at its view position.
        If b = False Then
            nRowIndex = Me.dgrPLLIB.CurrentRowIndex
            SetInfo(nRowIndex, bStream)

        Else

            sSort = Me.DataTable1.DefaultView.Sort
            sFilter = Me.DataTable1.DefaultView.RowFilter

            Me.DataTable1.DefaultView.Sort = ""
            Me.DataTable1.DefaultView.RowFilter = ""

            nRowCount = Me.dgrPLLIB.BindingContext(Me.dgrPLLIB.DataSource, Me.dgrPLLIB.DataMember).Count

            ' With sort and filter cleared, each marked row is processed, unmarked, and counted in
            ' the status bar as "position/total"; the old sort and filter are restored afterwards.
            For n = 0 To nRowCount - 1
                If CBool(Me.dgrPLLIB.Item(n, 列.選択)) = True Then
                    SetInfo(n, bStream)
                    Me.DataTable1.Rows(n).Item(列.選択) = False
                    Me.StatusBarPanel9.Text = n + 1 & "/" & nRowCount
                End If
            Next

            Me.DataTable1.DefaultView.Sort = sSort
            Me.DataTable1.DefaultView.RowFilter = sFilter
        End If

        Me.dgrPLLIB.ResumeLayout(False)
        ' bDgr一括処理 stays true for the whole batch and is reset before the current row's data is
        ' shown again.
        bDgr一括処理 = False
        ShowCurrentRowData()
    End Sub
End Class
