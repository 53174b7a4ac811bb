' Runs the playlist library window. On load it restores each column's width, visibility, auto-size
' and stream-info flags, the window size, display toggles and options from PLLib.ini in the
' application folder, then places the window around the mouse pointer. Toolbar buttons and menu
' items share handlers that act on the grid's current row: opening, showing the file in Explorer,
' choosing a program, filtering and adding a folder's .rpls files. The arrays sColName, nColWid,
' bColHide and bAutoSize are indexed by column number and read by SetColumnWidth,
' AutoSizeColumnWidth and AutoSizeCols. In child mode (b子画面) the end button hides the window and
' raises a flag instead of closing it.
Option Strict Off
Option Explicit On 

Imports System.Runtime.InteropServices
Imports System.IO

Partial Public Class frmPLLIB
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnPgm As System.Windows.Forms.Button
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents btnExp As System.Windows.Forms.Button
    Friend WithEvents btnAllSelect As System.Windows.Forms.Button
    Friend WithEvents btnFolder As System.Windows.Forms.Button
    Friend WithEvents btnListSave As System.Windows.Forms.Button
    Friend WithEvents btnFilter As System.Windows.Forms.Button
    Friend WithEvents btnFilterCancel As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnEnd As System.Windows.Forms.Button
    Friend WithEvents btnListOpen As System.Windows.Forms.Button


#Region " Windows フォーム デザイナで生成されたコード "

    ''' <summary>
    ''' Set to True only by btnEnd_Click in child mode, just before the form is hidden, so the code
    ''' that showed the form can tell a selection from a plain close.
    ''' </summary>
    Public b番組情報選択 As Boolean
    ''' <summary>
    ''' Makes CheckCommandLine run only on the first Load, even if Load runs again.
    ''' </summary>
    Public bCommandLineChecked As Boolean

#Region "コンストラクタ"

    ''' <summary>
    ''' Resets the info window to Normal first, so the Width and Height stored below are its
    ''' restored size and not a minimized or maximized one; both menu checks are cleared to match
    ''' the closed window.
    ''' </summary>
    Private Sub frm番組情報ins_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles frm番組情報ins.Closed
        If (frm番組情報ins.WindowState <> FormWindowState.Normal) Then
            frm番組情報ins.WindowState = FormWindowState.Normal
        End If
        MenuItemInfo.Checked = False
        mniInfo.Checked = False
        nWid番組情報 = frm番組情報ins.Width
        nHei番組情報 = frm番組情報ins.Height
    End Sub

#End Region

    Private sFolder As String
    ''' <summary>
    ''' Filled in Load and laid out in Resize; it is Nothing until Load runs, which is why Resize
    ''' checks it first.
    ''' </summary>
    Private btn() As Windows.Forms.Control

#End Region

#Region "Formイベント"

#Region "Form_Load"
    Private Sub frmPLLIB_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ctl As Windows.Forms.Control
        Dim i, L, T, H, W As Integer
        ' Upper index for the per-column loops below, so every DataTable column except the last is
        ' covered; with 10 columns the loops run from 0 to 8.
        Dim c As Integer = DataTable1.Columns.Count - 2

        ' The order here is the left-to-right order Resize uses, and each control's own caption
        ' becomes its tooltip.
        btn = New Windows.Forms.Control() {btnFolder, btnOpen, btnPgm, btnExp, btnFilter, btnFilterCancel, btnAllSelect, btnDelete, btnListOpen, btnListSave, chkAllowEdit, btnEnd}
        For i = 0 To btn.Length - 1
            ctl = btn(i)
            ToolTipPL.SetToolTip(ctl, ctl.Text)
        Next

        ' Any exception while reading the ini file skips the remaining settings and shows a
        ' message, but the rest of Load still runs.
        Try
            oIni = New cIni(GetAppPath() & "\PLLib.ini")

            'カラム幅
            oIni.Section = "カラム幅"
            ' A positive stored width overrides the designer width; a missing or non-numeric value
            ' gives 0 through Val and keeps the designer width. nColWid holds the effective width
            ' either way, and header names are captured here before SetColumnWidth can blank them.
            For i = 0 To COL_NUM
                Dim Target As DataGridColumnStyle = Me.dgrPLLIB.TableStyles(DataTable1.TableName).GridColumnStyles(i)
                sColName(i) = Target.HeaderText
                Dim wid As Integer = Val(oIni.GetIniString(sColName(i)))
                If wid > 0 Then
                    Target.Width = wid
                    nColWid(i) = wid
                Else
                    nColWid(i) = Target.Width
                End If
                sColName(i) = Target.HeaderText
                Target = Nothing
            Next

            ' Outside child mode the subtitle, intermediate and log file columns start hidden at
            ' zero width.
            If b子画面 Then
                btnEnd.Text = "選択"
                b字幕 = True
            Else
                b字幕 = False
                SetColumnWidth(Me.dgrPLLIB, 列.字幕ファイル, 0)
                SetColumnWidth(Me.dgrPLLIB, 列.中間ファイル, 0)
                SetColumnWidth(Me.dgrPLLIB, 列.ログファイル, 0)
            End If

            Dim mnuCol As ContextMenu = Me.cmnCol
            ' Menu checks follow the current widths: a zero-width column is shown as unchecked.
            For i = 0 To c
                Dim Target As DataGridColumnStyle = Me.dgrPLLIB.TableStyles(DataTable1.TableName).GridColumnStyles(i)
                mnuCol.MenuItems(i).Checked = IIf(Target.Width = 0, False, True)
                Target = Nothing
            Next

            'ウィンドウサイズ
            oIni.Section = "ウィンドウサイズ"
            nWid = Val(oIni.GetIniString("幅"))
            nHei = Val(oIni.GetIniString("高さ"))
            nWid番組情報 = Val(oIni.GetIniString("番組情報_幅"))
            nHei番組情報 = Val(oIni.GetIniString("番組情報_高さ"))
            ' Both dimensions must be positive to be applied; otherwise the current form size is
            ' recorded so later placement has real values.
            If nWid > 0 And nHei > 0 Then
                Me.Size = New Size(nWid, nHei)
            Else
                nWid = Me.Width
                nHei = Me.Height
            End If

            '表示
            oIni.Section = "表示"
            ' Each nonzero display flag calls the same handler as its menu item, so the state
            ' changes exactly as a click would.
            If Val(oIni.GetIniString("編集モード")) <> 0 Then
                Call MenuItemAllowEdit_Click(sender, e)
            End If
            If Val(oIni.GetIniString("番組情報")) <> 0 Then
                Call MenuItemInfo_Click(sender, e)
            End If
            If Val(oIni.GetIniString("ツールチップ")) <> 0 Then
                Call MenuItemToolTip_Click(sender, e)
            End If
            If Val(oIni.GetIniString("ARIB外字表示")) <> 0 Then
                Call MenuItemAribGaijiOut_Click(sender, e)
            End If
            If Val(oIni.GetIniString("ファイル名タイトルのみ")) <> 0 Then
                Call MenuItemTitleOnly_Click(sender, e)
            End If

            'オプション
            oIni.Section = "オプション"
            uマージ方法 = CInt(Val(oIni.GetIniString("マージ方法")))
            bファイル名一括変更通番抑止 = Val(oIni.GetIniString("ファイル名一括変更通番抑止")) <> 0
            b番組情報画面表示位置連動 = Val(oIni.GetIniString("番組情報画面表示位置連動")) <> 0
            sFontPLLib = oIni.GetIniString("フォント")
            SetFont(sFontPLLib)
            n番組情報画面FontSize = Val(oIni.GetIniString("番組情報画面フォントサイズ"))
            ' Font sizes outside 1 to 100, including a missing value, fall back to 12.
            If n番組情報画面FontSize <= 0 Or n番組情報画面FontSize > 100 Then
                n番組情報画面FontSize = 12
            End If

            bToolTipCellOnly = Val(oIni.GetIniString("ツールチップにセルの内容のみを表示")) <> 0
            nツールチップ表示開始列 = Val(oIni.GetIniString("ツールチップ表示開始列"))

            nツールチップ表示時間 = Val(oIni.GetIniString("ツールチップ表示時間"))
            ' The delay is kept to 500–10000 ms; any other value, including 0 from a missing key,
            ' becomes 5000.
            If nツールチップ表示時間 < 500 OrElse nツールチップ表示時間 > 10000 Then
                nツールチップ表示時間 = 5000
            End If
            ToolTipDG.AutoPopDelay = nツールチップ表示時間

            bAutoStreamInfo = Val(oIni.GetIniString("STREAM情報自動取得")) <> 0
            nSTREAM情報取得位置 = Val(oIni.GetIniString("STREAM情報取得位置"))
            ' Accepted range is 0 to 99; anything else becomes 50.
            If nSTREAM情報取得位置 < 0 OrElse nSTREAM情報取得位置 >= 100 Then
                nSTREAM情報取得位置 = 50
            End If

            'カラム表示
            oIni.Section = "カラム表示"
            ' Runs after the width-based checks above, so the stored hidden flag has the last word
            ' on both the menu check and the width.
            For i = 0 To c
                bColHide(i) = Val(oIni.GetIniString(sColName(i))) <> 0
                mnuCol.MenuItems(i).Checked = Not bColHide(i)
                If bColHide(i) Then
                    SetColumnWidth(Me.dgrPLLIB, i, 0)
                End If
            Next

            'カラム幅自動調節有効
            oIni.Section = "カラム幅自動調節"
            For i = 0 To c
                bAutoSize(i) = Val(oIni.GetIniString(sColName(i))) <> 0
            Next

            'STREAM情報取得対象カラム
            oIni.Section = "STREAM情報取得対象カラム"
            For i = 0 To c
                bStreamInfo(i) = Val(oIni.GetIniString(sColName(i))) <> 0
            Next

        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try

        ' ARIB external characters are loaded only when this is not the child window.
        If b子画面 = False Then
            LoadARIBGaijiPLLib()
        End If

        If bCommandLineChecked = False Then
            bCommandLineChecked = True
            CheckCommandLine()
        End If

        ' Stops the grid from showing an empty new row at the end.
        DataTable1.DefaultView.AllowNew = False

        'PLLIBの表示位置
        With System.Windows.Forms.Screen.PrimaryScreen.Bounds
            H = .Height
            W = .Width
        End With

        ' If the window is wider than the info window, it is centred on the mouse and kept at x ≥
        ' 0. Otherwise, for example with width 800, info width 1000 and mouse x 1200, L =
        ' 1200-400+500-800 = 500, bounded below by 1000-800 = 200.
        If nWid > nWid番組情報 Then
            L = Control.MousePosition.X - nWid / 2
            L = IIf(L < 0, 0, L)
        Else
            L = Control.MousePosition.X - nWid / 2 + nWid番組情報 / 2 - nWid
            L = IIf(L < nWid番組情報 - nWid, nWid番組情報 - nWid, L)
        End If
        ' Keeps the right edge on screen: with screen width 1920 and width 800, any L above 1120
        ' becomes 1120.
        L = IIf(L + nWid > W, W - nWid, L)

        ' The same rule applies vertically, except the lower bound in the second branch is the
        ' info window's full height.
        If nHei > nHei番組情報 Then
            T = Control.MousePosition.Y - nHei / 2
            T = IIf(T < 0, 0, T)
        Else
            T = Control.MousePosition.Y - nHei / 2 + nHei番組情報 / 2 - nHei
            T = IIf(T < nHei番組情報, nHei番組情報, T)
        End If
        ' The bottom bound also leaves 30 pixels spare: with screen height 1080, height 600 and T
        ' 700, T becomes 1080-600-30 = 450.
        T = IIf(T + nHei > H, H - nHei - 30, T)

        Me.Location = New Point(L, T)

        ' Ensures the Gaiji folder exists; CreateDirectory does nothing if it already exists.
        Directory.CreateDirectory(GetAppPath() & "\Gaiji")

        If Not frm番組情報ins Is Nothing Then
            frm番組情報ins.SetFont()
        End If
    End Sub
#End Region

#Region "ヘルパー関数"

    ''' <summary>
    ''' Measures every row in the current view, so filtered rows count, and keeps the widest text.
    ''' It compares that plus 10 with the header width and sets width = max × 1.015 + 8. For
    ''' example, a widest cell of 100 and a header of 60 give max(60, 110) × 1.015 + 8 ≈ 120. It
    ''' also restores the header text that SetColumnWidth blanks.
    ''' </summary>
    Private Sub AutoSizeColumnWidth(ByVal grid As DataGrid, ByVal column As Integer)
        Dim g As Graphics = Graphics.FromHwnd(grid.Handle)
        Dim sf As New StringFormat(StringFormat.GenericTypographic)
        Dim CS As DataGridColumnStyle
        Dim dt As DataTable = CType(grid.DataSource, DataTable)

        Dim rownum As Integer = dt.DefaultView.Count

        Dim larg As Single = 0.0
        Dim i As Integer
        Dim n As Integer
        Dim str As String
        Dim size1, size2 As SizeF

        For i = 0 To rownum - 1
            str = grid(i, column).ToString

            ' Only the first line of a multi-line cell counts toward the width.
            n = InStr(str, vbCrLf)
            If n > 0 Then
                str = Strings.Left(str, n - 1)
            End If

            size1 = g.MeasureString(str, grid.Font, grid.Width, sf)
            larg = Math.Max(size1.Width, larg)
        Next

        CS = grid.TableStyles(dt.TableName).GridColumnStyles(column)
        CS.HeaderText = sColName(column)

        size2 = g.MeasureString(CS.HeaderText, grid.Font, grid.Width, sf)

        larg = Math.Max(size2.Width, larg + 10)

        g.Dispose()
        CS.Width = (larg * 1.015) + 8
    End Sub

    ''' <summary>
    ''' A width of 0 hides the column: the header is blanked and the column's current width is kept
    ''' in nColWid before it is zeroed. Any other width brings back the name from sColName.
    ''' </summary>
    Private Sub SetColumnWidth(ByVal grid As DataGrid, ByVal column As Integer, ByVal Width As Integer)
        Dim CS As DataGridColumnStyle
        Dim dt As DataTable = CType(grid.DataSource, DataTable)
        CS = grid.TableStyles(dt.TableName).GridColumnStyles(column)
        If Width = 0 Then
            CS.HeaderText = ""
            nColWid(column) = dgrPLLIB.TableStyles(DataTable1.TableName).GridColumnStyles(column).Width
        Else
            CS.HeaderText = sColName(column)
        End If
        CS.Width = Width
    End Sub

#End Region

#Region "btnOpen_Click"
    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemOpen.Click, btnOpen.Click, mniOpen.Click
        Call OpenStream()
    End Sub
#End Region

#Region "btnExp_Click"
    Private Sub btnExp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemExp.Click, btnExp.Click, mniExp.Click
        Dim sFileName As String
        Dim r As Integer = dgrPLLIB.CurrentRowIndex
        ' Does nothing when the grid has no current row.
        If r < 0 Then
            Exit Sub
        End If

        sFileName = GetCurrentFileName()
        If (Trim(sFileName) = "") Then Exit Sub

        Try
            ' For an existing file Explorer opens with the file selected; otherwise it opens the
            ' folder that would contain it.
            If File.Exists(sFileName) Then
                Shell("explorer /e,/select,""" & sFileName & """", AppWinStyle.NormalFocus)
            Else
                Shell("explorer /e,""" & Path.GetDirectoryName(sFileName) & """", AppWinStyle.NormalFocus)
            End If
            MinForm(False)
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try


    End Sub
#End Region

#Region "btnPgm_Click"
    Private Sub btnPgm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemPgm.Click, btnPgm.Click, mniPgm.Click
        Dim r As Integer = dgrPLLIB.CurrentRowIndex
        If r < 0 Then
            Exit Sub
        End If

        Dim sFileName As String = GetCurrentFileName()
        If (Trim(sFileName) = "") Then Exit Sub

        Try
            ' Opens the Windows "Open with" dialog for the file.
            Shell("RUNDLL32.EXE shell32.dll,OpenAs_RunDLL " & sFileName, AppWinStyle.NormalFocus)
            MinForm(True)
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Returns "" when there is no current row. If the current cell is in one of the file-path
    ''' columns, its value is used, falling back to the STREAM column when it is empty; any other
    ''' column uses STREAM directly.
    ''' </summary>
    Private Function GetCurrentFileName() As String
        Dim c As Integer
        Dim r As Integer = dgrPLLIB.CurrentRowIndex
        If r < 0 Then
            Return ""
        End If

        c = dgrPLLIB.CurrentCell.ColumnNumber
        Select Case c
            Case 列.STREAM, 列.PLAYLIST, 列.字幕ファイル, 列.中間ファイル, 列.ログファイル
                GetCurrentFileName = dgrPLLIB.Item(r, c)
                If GetCurrentFileName = "" Then
                    GetCurrentFileName = dgrPLLIB.Item(r, 列.STREAM)
                End If
            Case Else
                GetCurrentFileName = dgrPLLIB.Item(r, 列.STREAM)
        End Select
    End Function

#Region "btnEnd_Click"

    ''' <summary>
    ''' In child mode the form is hidden rather than closed, so it stays alive while the selection
    ''' flag is read.
    ''' </summary>
    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemEnd.Click, btnEnd.Click
        If b子画面 Then
            b番組情報選択 = True
            Me.Visible = False
        Else
            Me.Close()
        End If
    End Sub
#End Region

    Private Sub dgrPLLIB_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgrPLLIB.CurrentCellChanged
        ShowCurrentRowData()
    End Sub

#Region "FORM:サイズ変更イベント"

    Private Sub frmPLLIB_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        SetTextWidth()

        Move番組情報()

        If Not btn Is Nothing Then
            Dim ctl As Windows.Forms.Control
            Dim i, w As Integer
            ' Splits the form width evenly: with width 1200 and 12 controls each gets 99 pixels,
            ' placed at x = 0, 99, 198 and so on, keeping its top and height.
            w = Me.Width / btn.Length - 1
            For i = 0 To btn.Length - 1
                ctl = btn(i)
                ctl.SetBounds(i * w, ctl.Top, w, ctl.Height)
            Next
        End If

        If Not frm番組情報ins Is Nothing Then
            ' The info window stays topmost only while this form is not minimized.
            frm番組情報ins.TopMost = Not WindowState = FormWindowState.Minimized
        End If

        Exit Sub
    End Sub

#End Region

#End Region

#Region "フィルター処理"

    ''' <summary>
    ''' Columns from the subtitle column to the log column are skipped unless b字幕 is set; among the
    ''' rest, only visible columns flagged for auto-size are resized.
    ''' </summary>
    Private Sub AutoSizeCols()
        Dim i As Integer
        For i = 0 To COL_NUM
            If i < 列.字幕ファイル Or i > 列.ログファイル Or b字幕 Then
                If bColHide(i) = False And bAutoSize(i) Then
                    AutoSizeColumnWidth(Me.dgrPLLIB, i)
                End If
            End If
        Next
    End Sub

#Region "SetTextWidth"
    ''' <summary>
    ''' txtStream is sized to its measured text plus 5 and aligned to the form's right edge, txt番組名
    ''' takes the width left over after both measured boxes, and txtCell is placed at x equal to
    ''' that width.
    ''' </summary>
    Private Sub SetTextWidth()
        Dim g As Graphics = Graphics.FromHwnd(txtCell.Handle)
        Dim sf As New StringFormat(StringFormat.GenericTypographic)
        Dim str As String = txtCell.Text
        Dim w1 As Single = g.MeasureString(str, txtCell.Font).Width + 5
        g.Dispose()

        g = Graphics.FromHwnd(txtStream.Handle)
        str = txtStream.Text
        Dim w2 As Single = g.MeasureString(str, txtStream.Font).Width + 5
        g.Dispose()
        sf.Dispose()
        txtStream.SetBounds(Me.Width - w2, txtStream.Top, w2, txtStream.Height)

        txt番組名.Width = Me.Width - w2 - w1

        txtCell.SetBounds(txt番組名.Width, txtCell.Top, w1, txtStream.Height)
    End Sub
#End Region

    Private Sub txt番組名_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt番組名.GotFocus

    End Sub

    Private Sub txtStream_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStream.Click

    End Sub

#Region "btnAllSelect_Click"

    ''' <summary>
    ''' Selects each row of the current view one at a time, so only rows passing the filter are
    ''' selected.
    ''' </summary>
    Private Sub btnAllSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemAllSelect.Click, btnAllSelect.Click, mniAllSelect.Click
        '全行選択
        Dim lngRowCount As Integer
        For lngRowCount = 0 To DataTable1.DefaultView.Count - 1
            dgrPLLIB.Select(lngRowCount)
        Next
        dgrPLLIB.Focus()
    End Sub
#End Region

#Region "btnFilter_Click"
    ''' <summary>
    ''' The filter key is the text selected in the current cell's edit box; with no selection
    ''' nothing happens. Each use adds an AND clause, so filters narrow step by step, and CONVERT
    ''' lets non-text columns be matched as strings.
    ''' </summary>
    Private Sub btnFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemFilter.Click, btnFilter.Click, mniFilter.Click
        Dim CT As DataGridTableStyle
        Dim colNo As Integer
        Dim r As Integer = dgrPLLIB.CurrentRowIndex
        If r < 0 Then
            Exit Sub
        End If
        Dim TextB As DataGridTextBoxColumn
        Dim tb As TextBox
        Dim sKey As String

        CT = dgrPLLIB.TableStyles(0)
        colNo = dgrPLLIB.CurrentCell.ColumnNumber
        TextB = CT.GridColumnStyles(colNo)
        tb = TextB.TextBox
        sKey = tb.SelectedText
        If sKey = Nothing Then Exit Sub

        ' "[" must be escaped first so that the brackets added for % and _ are not escaped again;
        ' selecting 50%_a gives Like '%50[%][_]a%'.
        sKey = sKey.Replace("[", "[[]")     'replaceメソッドの戻り値が
        sKey = sKey.Replace("%", "[%]")     'String型なのか、あらかじめ戻り値を
        sKey = sKey.Replace("_", "[_]")     'String型に設定しなければならない。
        DataTable1.DefaultView.RowFilter = DataTable1.DefaultView.RowFilter & IIf(DataTable1.DefaultView.RowFilter = "", "", " AND ") & "(CONVERT(" & CT.GridColumnStyles(colNo).MappingName & ", System.String) Like '%" & sKey.Replace("'", "''") & "%')"
        ' The caption records the chain of filter keys; CancelFiter puts back the folder list.
        dgrPLLIB.CaptionText = dgrPLLIB.CaptionText & " > " & sKey
        ShowCount()
        dgrPLLIB.Focus()
    End Sub
#End Region

#Region "btnFilterCancel_Click"
    Private Sub btnFilterCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemFilterCancel.Click, btnFilterCancel.Click, mniFilterCancel.Click
        CancelFiter()
        ShowCount()
        dgrPLLIB.Focus()
    End Sub
#End Region

#Region "CancelFiter"

    ''' <summary>
    ''' Clears both the filter and the sort, resets the caption to the folder list, and leaves
    ''' AllowNew False as Load set it.
    ''' </summary>
    Private Sub CancelFiter()
        DataTable1.DefaultView.AllowNew = True
        DataTable1.DefaultView.RowFilter = ""
        DataTable1.DefaultView.AllowNew = False

        dgrPLLIB.CaptionText = sFolders
        DataTable1.DefaultView.Sort = ""
        dgrPLLIB.Refresh()
    End Sub
#End Region

#End Region

#Region "フォルダ再帰検索処理"

#Region "btnFolder_Click"
    Private Sub btnFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFolder.Click, MenuItemFolder.Click
        Dim s As String
        ' Topmost is dropped for the info window while the folder dialog is open, then restored.
        TopMost番組情報(False)
        s = SelectFolder()
        TopMost番組情報(True)

        ' In VB an empty string equals Nothing, so a cancelled dialog returning "" exits here.
        If s = Nothing Then
            Exit Sub
        End If

        ' The bulk flag stays True only while the folder's files are loaded.
        bDgr一括処理 = True
        If bAutoStreamInfo = True Then
            CancelFiter()
        End If
        FindFolder(s)
        bDgr一括処理 = False

        ' Folders build up in the caption, joined by " + ".
        sFolders = sFolders & IIf(sFolders = "", "", " + ") & s

        dgrPLLIB.CaptionText = sFolders

        ShowCurrentRowData()
        AutoSizeCols()
    End Sub
#End Region

#Region "フォルダ選択プロシージャ"
    ''' <summary>
    ''' Opens at the last chosen folder, which is kept in sFolder between calls. Returns "" on
    ''' cancel; if an exception occurs it shows the message and returns the previous folder.
    ''' </summary>
    Private Function SelectFolder() As String
        Dim FBD As New System.Windows.Forms.FolderBrowserDialog

        Try
            FBD.Description = "フォルダを指定してください。"
            'フォルダを指定する
            FBD.SelectedPath = sFolder
            'ユーザーが新しいフォルダを作成できるようにする
            'デフォルトでTrue
            FBD.ShowNewFolderButton = False
            'ダイアログを表示する
            If FBD.ShowDialog(Me) = DialogResult.OK Then
                'OKボタンがクリックされたとき、選択されたフォルダを表示する
                sFolder = FBD.SelectedPath
            Else
                Return ""
            End If
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        Finally
            FBD.Dispose()
        End Try

        Return sFolder
    End Function
#End Region

#Region "フォルダ/サブフォルダ検索"

    ''' <summary>
    ''' The parameter shadows the sFolder field. It gathers the folder's .rpls files through
    ''' GetAllFiles into a list and passes them to ShowPlayList with three empty strings.
    ''' </summary>
    Private Function FindFolder(ByVal sFolder As String) As String
        'メイン処理

        Dim colFI As New ArrayList

        GetAllFiles(sFolder, "*.rpls", colFI)

        ShowPlayList(colFI, "", "", "")
    End Function

#End Region

#End Region

End Class
