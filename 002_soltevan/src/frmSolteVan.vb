''' <summary>
''' Main window that gathers five file paths (input stream, playlist, intermediate, subtitle and
''' log), checks them, and runs a one- or two-stage extraction through the mod字幕抽出 procedures
''' 中間ファイル作成 and 字幕抽出, then passes the paths of the run to the shared frmPLLIB window through
''' AddPlayList. Choosing a source path by dialog, drag-and-drop, typing, command line or a frmPLLIB
''' selection funnels into SetOutFiles or SetOutFiles2, which derive the remaining paths from it.
''' Load reads soltevan.ini and PLLib.ini into controls and module flags, and Closing writes the
''' same soltevan.ini keys back, so the two lists must stay in step. The context menu cmn and the
''' sToolPath array are parallel lists of external tools, kept index-aligned by Load, OnNewTool,
''' OnSelect, OnUpdatePath and Closing.
''' </summary>
Public Class frmSolteVan

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '    InitializeComponent() 呼び出しの後で初期化処理を追加します。

    End Sub

#Region "定数・変数定義"

    ''' <summary>
    ''' Text of TextBox1, TextBox2 and TextBox5 captured in GotFocus. Validated derives other paths
    ''' only when the captured value was blank, so editing a box that was already filled leaves the
    ''' derived boxes alone.
    ''' </summary>
    Private sText1Wk As String
    Private sText2Wk As String
    Private sText5Wk As String

    ''' <summary>
    ''' Program paths of external tools, parallel to the first UBound(sToolPath)+1 items of cmn:
    ''' index n holds the path for menu item n. Load allocates it, OnNewTool grows it, OnUpdatePath
    ''' replaces entries and Closing saves each entry under its menu caption.
    ''' </summary>
    Private sToolPath() As String
    ''' <summary>
    ''' Snapshot of TextBox1 and TextBox5 taken by btnPLLIB_Click. frmPLLIB_VisibleChanged compares
    ''' the boxes against it to see whether a selection changed the stream or playlist. btn抽出_Click
    ''' declares locals with the same names, so it never touches these.
    ''' </summary>
    Private sIn As String
    Private sPL As String
#End Region

#Region "クラス一覧"

    ''' <summary>
    ''' Single frmPLLIB instance created with this form and never reassigned. It is shown and hidden
    ''' rather than recreated, and its VisibleChanged event is how a selection made there flows back
    ''' into this form.
    ''' </summary>
    Private WithEvents frmPLLIB As New frmPLLIB

#End Region

    ''' <summary>
    ''' 抽出ボタン　クリック時
    ''' </summary>
    Private Sub btn抽出_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn抽出.Click
        ' Runs the mode of the checked radio button (Radiobtn抽出: input to intermediate;
        ' RadioButton2: intermediate to subtitle; RadioButton3: both in sequence) on the paths
        ' read here. Control leaves by one of three labels. The normal path resets the status
        ' display and falls into add_playlist. end0 resets with its own caption when a stage wrote
        ' nothing. process_error only restores the button after a failure. Validation failures
        ' exit before the button is disabled, so they need no reset.
        Dim sIn As String = TextBox1.Text
        Dim sMid As String = TextBox2.Text
        Dim sOut As String = TextBox3.Text
        Dim sPL As String = TextBox5.Text

        Dim sMsg As String = ""
        ' The log path and log flag are copied into module fields before any check. The
        ' RadioButton2 and RadioButton3 checks below read sLogFile back from the module, not from
        ' TextBox4.
        mod字幕抽出.sLogFile = TextBox4.Text

        mod字幕抽出.bLog = chkLogFile.Checked
        ' Clears the PID boxes and the progress display left by a previous run. The stage
        ' procedures receive these same controls for the new run.
        txtPMT_PID.Text = ""
        txtPID.Text = ""
        btn抽出.Text = "抽　　出"

        ProgressBar1.Value = 0
        StatusBarPanelCount.Text = ""
        StatusBarPanelProcess.Text = ""

        'チェック
        If Microsoft.VisualBasic.Right(sMid, 5) = ".m2ts" Then
            sMsg = "中間ファイルに *.m2ts ファイルが指定されています。" & vbCrLf & vbCrLf & "処理を実行できません。"
        End If
        If Microsoft.VisualBasic.Right(sOut, 5) = ".m2ts" Then
            sMsg = "字幕ファイルに *.m2ts ファイルが指定されています。" & vbCrLf & vbCrLf & "処理を実行できません。"
        End If
        If Microsoft.VisualBasic.Right(TextBox4.Text, 5) = ".m2ts" Then
            sMsg = "ログファイルに *.m2ts ファイルが指定されています。" & vbCrLf & vbCrLf & "処理を実行できません。"
        End If

        If Microsoft.VisualBasic.Right(sMid, 5) = ".rpls" Then
            sMsg = "中間ファイルに *.rpls ファイルが指定されています。" & vbCrLf & vbCrLf & "処理を実行できません。"
        End If
        If Microsoft.VisualBasic.Right(sOut, 5) = ".rpls" Then
            sMsg = "字幕ファイルに *.rpls ファイルが指定されています。" & vbCrLf & vbCrLf & "処理を実行できません。"
        End If
        If Microsoft.VisualBasic.Right(TextBox4.Text, 5) = ".rpls" Then
            sMsg = "ログファイルに *.rpls ファイルが指定されています。" & vbCrLf & vbCrLf & "処理を実行できません。"
        End If

        ' A non-empty sMsg means one of the guards fired. The run stops before any file is touched
        ' or the button is disabled.
        If sMsg <> "" Then
            MsgBox(sMsg, MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        '出力条件設定
        Set出力条件()

        ' Set出力条件 has already pushed the current option boxes into mod字幕抽出. The subtitle extension
        ' follows the HTML flag. With bHTML set, the name goes through Change拡張子 with ".html".
        ' Otherwise only a name already ending in ".html" is sent back to ".txt", so an extension
        ' such as ".srt" is kept. btnTool_Click applies the same rule, so its tool opens the file
        ' written here.
        Try
            If mod字幕抽出.bHTML Then
                sOut = common.Change拡張子(sOut, ".html")
            Else
                If System.IO.Path.GetExtension(sOut) = ".html" Then
                    sOut = common.Change拡張子(sOut, ".txt")
                End If
            End If

            ' Select Case True runs the branch of the first checked radio button. If none is
            ' checked, no branch runs and control falls through to the normal reset and
            ' add_playlist.
            Select Case True
                Case Radiobtn抽出.Checked
                    '中間ファイル作成
                    sMsg = ""

                    ' IsPathRooted rejects blank or relative entries before File.Exists is tried,
                    ' so an empty box gets the "specify a file" message instead of "not found".
                    If System.IO.Path.IsPathRooted(sIn) = False Then
                        sMsg = "入力ファイルを指定してください。"
                        MsgBox(sMsg, MsgBoxStyle.Exclamation, "中間ファイル作成")
                        Exit Sub
                    End If
                    If System.IO.Path.IsPathRooted(sMid) = False Then
                        sMsg = "中間ファイルを指定してください。"
                        MsgBox(sMsg, MsgBoxStyle.Exclamation, "中間ファイル作成")
                        Exit Sub
                    End If
                    If System.IO.File.Exists(sIn) = False Then
                        sMsg = "入力ファイル '" & sIn & "' が見つかりません。"
                        MsgBox(sMsg, MsgBoxStyle.Exclamation, "中間ファイル作成")
                        Exit Sub
                    End If
                    ' When IsReadOnry returns True, nothing is written, yet the paths still reach
                    ' frmPLLIB through add_playlist. The button is never disabled on this route.
                    If common.IsReadOnry(sMid, "中間ファイル") Then GoTo add_playlist

                    ' DefaultButton2 makes No the default answer, so pressing Enter keeps the
                    ' existing file. Declining also goes to add_playlist rather than exiting.
                    If System.IO.File.Exists(sMid) Then
                        sMsg = "入力ファイル → 中間ファイル" & vbCrLf & vbCrLf & "中間ファイル '" & sMid & "' は既に存在します。" & vbCrLf & "上書きしてもよろしいですか？"
                        Dim n As MsgBoxResult = MsgBox(sMsg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "中間ファイル作成")
                        If n = MsgBoxResult.No Then GoTo add_playlist
                    End If

                    common.MkDir(sMid)

                    ' The button is disabled and recaptioned while the stage runs. Every exit
                    ' after this point re-enables it, through the normal reset, end0 or
                    ' process_error.
                    btn抽出.Enabled = False
                    btn抽出.Text = "抽出中..."

                    ' A False return goes to process_error, which restores the button but leaves
                    ' the progress bar and status panels as the stage left them.
                    If 中間ファイル作成(sIn, sMid, ProgressBar1, StatusBarPanelCount, StatusBarPanelProcess, txtPMT_PID, txtPID, txtByte) = False Then GoTo process_error

                    ' lMidFileLen is read back from the module after the stage. Zero means nothing
                    ' was written, and end0 resets the display without passing the run to
                    ' frmPLLIB.
                    If mod字幕抽出.lMidFileLen = 0 Then GoTo end0

                Case RadioButton2.Checked
                    '字幕ファイル作成
                    sMsg = ""

                    ' This mode starts from an existing intermediate file, so sIn is neither
                    ' required nor checked. It is still passed to 字幕抽出 and AddPlayList as TextBox1
                    ' holds it.
                    If System.IO.Path.IsPathRooted(sMid) = False Then
                        sMsg = "中間ファイルを指定してください。"
                        MsgBox(sMsg, MsgBoxStyle.Exclamation, "字幕ファイル作成")
                        Exit Sub
                    End If
                    If System.IO.Path.IsPathRooted(sOut) = False Then
                        sMsg = "字幕ファイルを指定してください。"
                        MsgBox(sMsg, MsgBoxStyle.Exclamation, "字幕ファイル作成")
                        Exit Sub
                    End If
                    ' The log path is checked only while chkLogFile is ticked.
                    If (chkLogFile.Checked) And (System.IO.Path.IsPathRooted(mod字幕抽出.sLogFile) = False) Then
                        sMsg = "ログファイルを指定してください。"
                        MsgBox(sMsg, MsgBoxStyle.Exclamation, "字幕ファイル作成")
                        Exit Sub
                    End If

                    ' The read-only checks come before the intermediate file's existence check. A
                    ' read-only subtitle or log target therefore routes to add_playlist even when
                    ' the intermediate file is missing.
                    If common.IsReadOnry(sOut, "字幕ファイル") Then GoTo add_playlist
                    If chkLogFile.Checked Then
                        If common.IsReadOnry(mod字幕抽出.sLogFile, "ログファイル") Then GoTo add_playlist
                    End If

                    If System.IO.File.Exists(sMid) = False Then
                        sMsg = "中間ファイル '" & sMid & "' が見つかりません。"
                        MsgBox(sMsg, MsgBoxStyle.Exclamation, "字幕ファイル作成")
                        Exit Sub
                    End If

                    If System.IO.File.Exists(sOut) Then
                        sMsg = "中間ファイル → 字幕ファイル" & vbCrLf & vbCrLf & "字幕ファイル '" & sOut & "' は既に存在します。" & vbCrLf & "上書きしてもよろしいですか？"
                        Dim n As MsgBoxResult = MsgBox(sMsg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "字幕ファイル作成")
                        If n = MsgBoxResult.No Then GoTo add_playlist
                    End If

                    ' MkDir is called for each output path, and for the log only when logging is
                    ' on, matching the conditions of the checks above.
                    common.MkDir(sOut)
                    If chkLogFile.Checked Then
                        common.MkDir(mod字幕抽出.sLogFile)
                    End If

                    btn抽出.Enabled = False
                    btn抽出.Text = "抽出中..."

                    ' Extraction runs with the table loaded by LoadARIBGaijiSolteVan. On success,
                    ' LoadARIBGaijiPLLib loads the table used elsewhere, as at form load. The
                    ' failure path reloads the SolteVan table and jumps to process_error.
                    LoadARIBGaijiSolteVan()

                    If 字幕抽出(sIn, sMid, sOut, ProgressBar1, StatusBarPanelCount, StatusBarPanelProcess, txtPID, txtByte) = False Then
                        LoadARIBGaijiSolteVan()
                        GoTo process_error
                    End If
                    LoadARIBGaijiPLLib()

                    ' The log opens with the program assigned to btnToolLog, whose Tag holds the
                    ' path set by Load, OnSelect, OnNewTool or OnUpdatePath. This happens only
                    ' when logging and the auto-open setting are both on.
                    If (chkLogFile.Checked) And (mod字幕抽出.bログファイル自動オープン) Then
                        common.RunTool(CType(btnToolLog.Tag, String), mod字幕抽出.sLogFile, Nothing)
                    End If

                    ' lOutFileLen tells whether 字幕抽出 wrote any subtitle text. Zero goes to end0,
                    ' so an empty result is neither opened nor passed to frmPLLIB.
                    If mod字幕抽出.lOutFileLen > 0 Then
                        If mod字幕抽出.b字幕ファイル自動オープン Then
                            common.RunTool(CType(btnTool3.Tag, String), sOut, Nothing)
                        End If
                    Else
                        GoTo end0
                    End If
                Case RadioButton3.Checked
                    '中間ファイル＆字幕ファイル作成
                    sMsg = ""

                    ' This mode combines the checks of both single-stage modes, and all of them
                    ' run before anything is written. A bad subtitle or log path is therefore
                    ' reported before the intermediate file is produced.
                    If System.IO.Path.IsPathRooted(sIn) = False Then
                        sMsg = "入力ファイルを指定してください。"
                        MsgBox(sMsg, MsgBoxStyle.Exclamation, "中間ファイル＆字幕ファイル作成")
                        Exit Sub
                    End If
                    If System.IO.Path.IsPathRooted(sMid) = False Then
                        sMsg = "中間ファイルを指定してください。"
                        MsgBox(sMsg, MsgBoxStyle.Exclamation, "中間ファイル＆字幕ファイル作成")
                        Exit Sub
                    End If
                    If System.IO.Path.IsPathRooted(sOut) = False Then
                        sMsg = "字幕ファイルを指定してください。"
                        MsgBox(sMsg, MsgBoxStyle.Exclamation, "中間ファイル＆字幕ファイル作成")
                        Exit Sub
                    End If
                    If (chkLogFile.Checked) And (System.IO.Path.IsPathRooted(mod字幕抽出.sLogFile) = False) Then
                        sMsg = "ログファイルを指定してください。"
                        MsgBox(sMsg, MsgBoxStyle.Exclamation, "中間ファイル＆字幕ファイル作成")
                        Exit Sub
                    End If

                    If System.IO.File.Exists(sIn) = False Then
                        sMsg = "入力ファイル '" & sIn & "' が見つかりません。"
                        MsgBox(sMsg, MsgBoxStyle.Exclamation, "中間ファイル＆字幕ファイル作成")
                        Exit Sub
                    End If

                    If common.IsReadOnry(sMid, "中間ファイル") Then GoTo add_playlist
                    If common.IsReadOnry(sOut, "字幕ファイル") Then GoTo add_playlist
                    If chkLogFile.Checked Then
                        If common.IsReadOnry(mod字幕抽出.sLogFile, "ログファイル") Then GoTo add_playlist
                    End If
                    ' Both overwrite prompts are asked up front. Declining either one skips the
                    ' whole run, including the first stage.
                    If System.IO.File.Exists(sMid) Then
                        sMsg = "入力ファイル → 中間ファイル → 字幕ファイル" & vbCrLf & vbCrLf & "中間ファイル '" & sMid & "' は既に存在します。" & vbCrLf & "上書きしてもよろしいですか？"
                        Dim n As MsgBoxResult = MsgBox(sMsg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "中間ファイル＆字幕ファイル作成")
                        If n = MsgBoxResult.No Then GoTo add_playlist
                    End If

                    If System.IO.File.Exists(sOut) Then
                        sMsg = "入力ファイル → 中間ファイル → 字幕ファイル" & vbCrLf & vbCrLf & "字幕ファイル '" & sOut & "' は既に存在します。" & vbCrLf & "上書きしてもよろしいですか？"
                        Dim n As MsgBoxResult = MsgBox(sMsg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "中間ファイル＆字幕ファイル作成")
                        If n = MsgBoxResult.No Then GoTo add_playlist
                    End If

                    common.MkDir(sMid)
                    common.MkDir(sOut)
                    If chkLogFile.Checked Then
                        common.MkDir(mod字幕抽出.sLogFile)
                    End If

                    btn抽出.Enabled = False
                    btn抽出.Text = "抽出中..."

                    If 中間ファイル作成(sIn, sMid, ProgressBar1, StatusBarPanelCount, StatusBarPanelProcess, txtPMT_PID, txtPID, txtByte) = False Then GoTo process_error

                    ' The second stage runs only when the first wrote data. The gaiji table swaps
                    ' around 字幕抽出 follow the same pattern as in the RadioButton2 branch.
                    If mod字幕抽出.lMidFileLen > 0 Then
                        LoadARIBGaijiSolteVan()

                        If 字幕抽出(sIn, sMid, sOut, ProgressBar1, StatusBarPanelCount, StatusBarPanelProcess, txtPID, txtByte) = False Then
                            LoadARIBGaijiSolteVan()
                            GoTo process_error
                        End If
                        LoadARIBGaijiPLLib()
                    Else
                        GoTo end0
                    End If

                    If (chkLogFile.Checked) And (mod字幕抽出.bログファイル自動オープン) Then
                        common.RunTool(CType(btnToolLog.Tag, String), mod字幕抽出.sLogFile, Nothing)
                    End If

                    If mod字幕抽出.lOutFileLen > 0 Then
                        If mod字幕抽出.b字幕ファイル自動オープン Then
                            common.RunTool(CType(btnTool3.Tag, String), sOut, Nothing)
                        End If
                    Else
                        GoTo end0
                    End If
            End Select

        Catch ex As Exception
            ' Any exception inside the modes, including one raised by the module procedures, is
            ' shown in full and handled like a False return.
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
            GoTo process_error
        Finally

        End Try

        ' Normal completion clears progress, shows the completion caption and re-enables the
        ' button, then falls into add_playlist.
        ProgressBar1.Value = 0
        StatusBarPanelCount.Text = ""
        StatusBarPanelProcess.Text = ""
        btn抽出.Text = "抽　　　出　　　　　　　　∧ ∧ 　　　(*ﾟーﾟ)　　　　　　　／|￣∪∪￣|＼"

        btn抽出.Enabled = True

' Reached by normal completion and by the read-only and declined-overwrite branches. It passes
' AddPlayList this click's sIn and sPL (read from TextBox1 and TextBox5), sMid, the possibly
' re-extended sOut and the module log path, after marking frmPLLIB as a child window.
add_playlist:

        frmPLLIB.b子画面 = True
        frmPLLIB.AddPlayList(sIn, sPL, sMid, sOut, mod字幕抽出.sLogFile, False)

        ' frmPLLIB is shown only when bPLLIB自動表示 was loaded as non-zero. Setting WindowState to
        ' Normal restores it if it had been minimized.
        If bPLLIB自動表示 Then
            frmPLLIB.Show()
            frmPLLIB.WindowState = FormWindowState.Normal
        End If

        Exit Sub

' A stage produced nothing. The display is reset as on the normal path but with its own caption,
' and AddPlayList is skipped.
end0:
        ProgressBar1.Value = 0
        StatusBarPanelCount.Text = ""
        StatusBarPanelProcess.Text = ""
        btn抽出.Text = "抽　　　出　　　　　　／|￣￣￣￣|＼"

        btn抽出.Enabled = True
        Exit Sub

' Restores only the idle caption and the button. The progress bar and status text keep whatever
' the failed stage last showed.
process_error:
        btn抽出.Text = "抽　　出"
        btn抽出.Enabled = True
        Exit Sub


    End Sub

    ''' <summary>
    ''' Accepts a drag over any of the five path boxes only when it carries files. For other data
    ''' the effect stays at its default, so the drop is refused.
    ''' </summary>
    Private Sub TextBox1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TextBox1.DragEnter, TextBox2.DragEnter, TextBox3.DragEnter, TextBox4.DragEnter, TextBox5.DragEnter
        Try
            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                e.Effect = DragDropEffects.Copy
            End If
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the first dropped file into whichever box received it; with several files the rest are
    ''' ignored. Drops on TextBox1, TextBox2 or TextBox5 also derive the other paths, while TextBox3
    ''' and TextBox4 only take the name.
    ''' </summary>
    Private Sub TextBox1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TextBox1.DragDrop, TextBox2.DragDrop, TextBox3.DragDrop, TextBox4.DragDrop, TextBox5.DragDrop
        Dim s As String
        Try
            s = e.Data.GetData(DataFormats.FileDrop)(0)

            sender.Text = s

            If sender Is TextBox1 Then
                SetOutFiles(s, True)
            ElseIf sender Is TextBox2 Then
                SetOutFiles2(s)
            ElseIf sender Is TextBox5 Then
                SetOutFiles(s, False)
            End If

        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the intermediate, subtitle and log boxes from a stream path (bTS True) or a playlist
    ''' path (bTS False), then looks for the matching partner file. Each name is the source without
    ''' its extension plus a fixed suffix, moved into the configured folder when one is set. For
    ''' example, "D:\rec\abc.m2ts" gives "D:\rec\abc_中間.bin", or "E:\mid\abc_中間.bin" when
    ''' s中間ファイルフォルダ is "E:\mid".
    ''' </summary>
    Private Sub SetOutFiles(ByVal s As String, ByVal bTS As Boolean)
        Dim sExt As String
        Dim sIn As String = s

        sExt = s
        sExt = System.IO.Path.GetExtension(s)

        ' Cutting by the length of GetExtension's result drops exactly that extension. A name with
        ' no extension has a zero-length suffix and is kept whole.
        s = Microsoft.VisualBasic.Left(s, Len(s) - Len(sExt))
        Dim s2 As String = s & "_中間.bin"
        If common.s中間ファイルフォルダ <> "" Then s2 = common.s中間ファイルフォルダ & "\" & System.IO.Path.GetFileName(s2)
        TextBox2.Text = s2

        s2 = s & "_字幕.txt"
        If common.s字幕ファイルフォルダ <> "" Then s2 = common.s字幕ファイルフォルダ & "\" & System.IO.Path.GetFileName(s2)
        TextBox3.Text = s2

        s2 = s & "_ログ.log"
        If common.sログファイルフォルダ <> "" Then s2 = common.sログファイルフォルダ & "\" & System.IO.Path.GetFileName(s2)
        TextBox4.Text = s2

        '関連する入力ファイルを入れる
        s = common.GetOtherFile(sIn, bTS)
        ' GetOtherFile's result is used only if that file exists, and it goes into the opposite
        ' box. A stream source fills the playlist box TextBox5, and a playlist source fills
        ' TextBox1. The caller sets the source box itself.
        If System.IO.File.Exists(s) Then
            If bTS Then
                TextBox5.Text = s
            Else
                TextBox1.Text = s
            End If
        End If

        ' With 番組情報自動表示 on and CheckFile accepting either box, the form is shown first, since it
        ' may not yet be on screen when this runs from Load through CheckGetCommandLine.
        ' frmPLAYLIST then opens modally over it.
        If mod字幕抽出.b番組情報自動表示 Then
            If CheckFile(TextBox5.Text) OrElse CheckFile(TextBox1.Text) Then
                Me.Show()
                OpenPLAYLIST()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Derives the subtitle and log names from an intermediate file and switches to RadioButton2,
    ''' leaving TextBox1, TextBox2 and TextBox5 alone. A trailing "_中間" added by SetOutFiles is
    ''' stripped first. For example, "D:\rec\abc_中間.bin" gives "D:\rec\abc_字幕.txt" and
    ''' "D:\rec\abc_ログ.log", while a name without the suffix is used as is.
    ''' </summary>
    Private Sub SetOutFiles2(ByVal s As String)
        Dim sExt As String
        sExt = s
        sExt = System.IO.Path.GetExtension(s)

        s = Microsoft.VisualBasic.Left(s, Len(s) - Len(sExt))

        If Microsoft.VisualBasic.Right(s, 3) = "_中間" Then
            s = Microsoft.VisualBasic.Left(s, Len(s) - 3)
        End If

        Dim s2 As String = s & "_字幕.txt"
        If common.s字幕ファイルフォルダ <> "" Then s2 = common.s字幕ファイルフォルダ & "\" & System.IO.Path.GetFileName(s2)
        TextBox3.Text = s2

        s2 = s & "_ログ.log"
        If common.sログファイルフォルダ <> "" Then s2 = common.sログファイルフォルダ & "\" & System.IO.Path.GetFileName(s2)
        TextBox4.Text = s2

        RadioButton2.Checked = True
    End Sub

    ''' <summary>
    ''' This and the five checkbox handlers below mirror a checkbox into its mod字幕抽出 flag and enable
    ''' the box that holds the matching output text.
    ''' </summary>
    Private Sub chkふりがな_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkふりがな.CheckedChanged
        mod字幕抽出.bふりがな = chkふりがな.Checked
        txtふりがな左.Enabled = mod字幕抽出.bふりがな
        txtふりがな右.Enabled = mod字幕抽出.bふりがな
    End Sub

    Private Sub chk矢印_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk矢印.CheckedChanged
        mod字幕抽出.b矢印 = chk矢印.Checked
        cbo矢印.Enabled = mod字幕抽出.b矢印
    End Sub

    Private Sub chkCS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCS.CheckedChanged
        mod字幕抽出.bCS = chkCS.Checked
        cboCS.Enabled = mod字幕抽出.bCS
    End Sub

    Private Sub chkAPS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAPS.CheckedChanged
        mod字幕抽出.bAPS = chkAPS.Checked
        cboAPS.Enabled = mod字幕抽出.bAPS
    End Sub

    Private Sub chkCSI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCSI.CheckedChanged
        mod字幕抽出.bCSI = chkCSI.Checked
        cboCSI.Enabled = mod字幕抽出.bCSI
    End Sub

    Private Sub chkData_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkData.CheckedChanged
        mod字幕抽出.bデータ終端 = chkData.Checked
        cboData.Enabled = mod字幕抽出.bデータ終端
    End Sub

    ''' <summary>
    ''' One handler serves the five browse buttons, dispatched on the late-bound sender name. Only
    ''' the input stream dialog insists that the file exists; the other four accept new names, so an
    ''' output path can be chosen there. After OK, the input, intermediate and playlist choices
    ''' derive the other paths, as a drop would.
    ''' </summary>
    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen3.Click, btnOpen2.Click, btnOpen1.Click, btnOpenLog.Click, btnOpenPL.Click
        Dim ofd As New OpenFileDialog
        Dim sFile As String

        Try
            Select Case sender.name
                Case "btnOpen1"
                    ofd.Filter = "tsファイル(*.m2t*;*.ts)|*.m2t*;*.ts|mpegファイル(*.m*)|*.m*|すべてのファイル(*.*)|*.*"
                    ofd.Title = "入力ファイルを選択してください"
                    ofd.FileName = TextBox1.Text
                    ofd.CheckFileExists = True
                    ofd.CheckPathExists = True
                Case "btnOpen2"
                    ofd.Filter = "binファイル(*.bin)|*.bin|すべてのファイル(*.*)|*.*"
                    ofd.Title = "中間ファイルを選択してください"
                    SetFile(ofd, TextBox2.Text, common.s中間ファイルフォルダ)
                    ofd.CheckFileExists = False
                    ofd.CheckPathExists = False
                Case "btnOpen3"
                    ofd.Filter = "txtファイル(*.txt)|*.txt|すべてのファイル(*.*)|*.*"
                    ofd.Title = "字幕ファイルを選択してください"
                    SetFile(ofd, TextBox3.Text, common.s字幕ファイルフォルダ)
                    ofd.CheckFileExists = False
                    ofd.CheckPathExists = False
                Case "btnOpenLog"
                    ofd.Filter = "logファイル(*.log)|*.log|txtファイル(*.txt)|*.txt|すべてのファイル(*.*)|*.*"
                    ofd.Title = "ログファイルを選択してください"
                    SetFile(ofd, TextBox4.Text, common.sログファイルフォルダ)
                    ofd.CheckFileExists = False
                    ofd.CheckPathExists = False
                Case "btnOpenPL"
                    ofd.Filter = "PLAYLISTファイル(*.rpls)|*.rpls|すべてのファイル(*.*)|*.*"
                    ofd.Title = "PLAYLISTファイルを選択してください"
                    ofd.FileName = TextBox5.Text
                    ofd.CheckFileExists = False
                    ofd.CheckPathExists = False
            End Select

            If ofd.ShowDialog() = DialogResult.OK Then
                sFile = ofd.FileName
                Select Case sender.name
                    Case "btnOpen1"
                        TextBox1.Text = sFile
                        SetOutFiles(sFile, True)
                    Case "btnOpen2"
                        TextBox2.Text = sFile
                        SetOutFiles2(sFile)
                    Case "btnOpen3"
                        TextBox3.Text = sFile
                    Case "btnOpenLog"
                        TextBox4.Text = sFile
                    Case "btnOpenPL"
                        TextBox5.Text = sFile
                        SetOutFiles(sFile, False)

                End Select
            End If

        Catch ex As Exception
            MsgBox(vbCrLf & ex.ToString, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Prepares a dialog for an output path. An existing rooted file is preselected. Otherwise the
    ''' dialog opens in common.GetDir of the configured folder with no name, so an empty, relative
    ''' or missing entry never reaches FileName.
    ''' </summary>
    Private Sub SetFile(ByVal ofd As OpenFileDialog, ByVal sFile As String, ByVal sPath As String)
        If Trim(sFile) = "" Then
            ofd.InitialDirectory = common.GetDir(sPath)
        Else
            If System.IO.Path.IsPathRooted(sFile) Then
                If System.IO.File.Exists(sFile) Then
                    ofd.FileName = sFile
                Else
                    ofd.InitialDirectory = common.GetDir(sPath)
                    ofd.FileName = ""
                End If
            Else
                ofd.InitialDirectory = common.GetDir(sPath)
                ofd.FileName = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shared by the Exp buttons, which open Explorer at a path box, and the Tool buttons, which
    ''' launch the program assigned to that box. The two kinds are told apart by name prefix. For a
    ''' Tool button, its Tag (set by Load, OnSelect, OnNewTool or OnUpdatePath) is the program
    ''' passed to RunTool.
    ''' </summary>
    Private Sub btnTool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExp3.Click, btnExp2.Click, btnExp1.Click, btnToolPL.Click, btnToolLog.Click, btnTool3.Click, btnTool2.Click, btnTool1.Click, btnExpLog.Click, btnExpPL.Click

        Dim sFile As String

        Try
            Select Case sender.name
                Case "btnTool1", "btnExp1"
                    sFile = TextBox1.Text
                Case "btnTool2", "btnExp2"
                    sFile = TextBox2.Text
                Case "btnTool3", "btnExp3"
                    sFile = TextBox3.Text
                    ' The subtitle path gets the same HTML extension rule as in btn抽出_Click, so
                    ' the opened file is the one extraction writes.
                    If mod字幕抽出.bHTML Then
                        sFile = common.Change拡張子(sFile, ".html")
                    Else
                        If System.IO.Path.GetExtension(sFile) = ".html" Then
                            sFile = common.Change拡張子(sFile, ".txt")
                        End If
                    End If
                Case "btnToolLog", "btnExpLog"
                    sFile = TextBox4.Text
                Case "btnToolPL", "btnExpPL"
                    sFile = TextBox5.Text
            End Select

            If Microsoft.VisualBasic.Left(sender.name, 6) = "btnExp" Then
                ' Explorer targets: an empty box opens the application folder, an existing file is
                ' selected in its folder, and any other path opens its directory part. The path is
                ' wrapped in quotes so spaces survive the Shell command line.
                If sFile = "" Then
                    Shell("explorer /e," & common.GetAppPath, AppWinStyle.NormalFocus)
                    Exit Sub
                End If

                If System.IO.File.Exists(sFile) Then
                    Shell("explorer /e,/select,""" & sFile & """", AppWinStyle.NormalFocus)
                Else
                    Shell("explorer /e,""" & System.IO.Path.GetDirectoryName(sFile) & """", AppWinStyle.NormalFocus)
                End If
                Exit Sub
            End If

            common.RunTool(CType(sender.tag, String), sFile, Nothing)

        Catch ex As Exception
            MsgBox(vbCrLf & ex.ToString, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Enables the path boxes a mode uses. Radiobtn抽出 uses input and intermediate, RadioButton2
    ''' uses intermediate, subtitle and log, and RadioButton3 uses all of them. TextBox4 follows
    ''' chkLogFile, which is itself disabled in the first mode because that mode does not use the
    ''' log path. No mode changes TextBox5.
    ''' </summary>
    Private Sub Radiobtn抽出_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radiobtn抽出.CheckedChanged, RadioButton2.CheckedChanged, RadioButton3.CheckedChanged

        Select Case sender.name
            Case "Radiobtn抽出"
                TextBox1.Enabled = True : TextBox2.Enabled = True : TextBox3.Enabled = False : TextBox4.Enabled = False
                Label1.Enabled = True : Label2.Enabled = True : Label3.Enabled = False
                chkLogFile.Enabled = False
            Case "RadioButton2"
                TextBox1.Enabled = False : TextBox2.Enabled = True : TextBox3.Enabled = True : TextBox4.Enabled = chkLogFile.Checked
                Label1.Enabled = False : Label2.Enabled = True : Label3.Enabled = True
                chkLogFile.Enabled = True
            Case "RadioButton3"
                TextBox1.Enabled = True : TextBox2.Enabled = True : TextBox3.Enabled = True : TextBox4.Enabled = chkLogFile.Checked
                Label1.Enabled = True : Label2.Enabled = True : Label3.Enabled = True
                chkLogFile.Enabled = True
        End Select

    End Sub

    ''' <summary>
    ''' Startup order matters. Settings are read into controls and module flags, the tool menu is
    ''' built, folder settings and PLLib.ini options follow, the gaiji tables load, and only then is
    ''' the command line handled, so any paths it derives already see the configured folders. Each
    ''' block has its own Try, so a failure in one still lets the later ones run.
    ''' </summary>
    Private Sub frmSolteVan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Default for cboMSZ, later replaced by whatever the 中型サイズ key of 出力内容 yields.
        cboMSZ.SelectedItem = "全角"

        ' The Gaiji folder under the application path is created up front; CreateDirectory does
        ' nothing if it already exists.
        IO.Directory.CreateDirectory(GetAppPath() & "\Gaiji")

        Try
            oIni = New cIni(GetAppPath() & "\soltevan.ini") '初期設定

            ' Two-step lookup. 外部プログラム_割り当て maps each path box to a tool name, and 外部プログラム_パス maps
            ' that name to its program path. The name becomes the button caption and the path its
            ' Tag.
            oIni.Section = "外部プログラム_割り当て"
            Dim vIn As String = oIni.GetIniString("入力ファイル")
            Dim vMid As String = oIni.GetIniString("中間ファイル")
            Dim vOut As String = oIni.GetIniString("字幕ファイル")
            Dim vLogFile As String = oIni.GetIniString("ログファイル")
            Dim vPL As String = oIni.GetIniString("PLAYLISTファイル")

            oIni.Section = "外部プログラム_パス"
            Dim zLogFile As String = oIni.GetIniString(vLogFile)
            Dim zIn As String = oIni.GetIniString(vIn)
            Dim zMid As String = oIni.GetIniString(vMid)
            Dim zOut As String = oIni.GetIniString(vOut)

            Dim zPL As String = oIni.GetIniString(vPL)

            oIni.Section = "設定"
            ' Flags are read as Val(...) <> 0, so a missing or blank key gives False and any
            ' non-zero number gives True. Closing writes them back with CInt, where True becomes
            ' -1, which reads back as True.
            chkLogFile.Checked = Val(oIni.GetIniString("ログファイル出力")) <> 0
            mod字幕抽出.b連続ふりがな改行抑止 = Val(oIni.GetIniString("連続ふりがな改行抑止")) <> 0
            mod字幕抽出.bPID手動設定 = Val(oIni.GetIniString("PID手動設定")) <> 0
            mod字幕抽出.b字幕ファイル自動オープン = Val(oIni.GetIniString("字幕ファイル自動オープン")) <> 0
            mod字幕抽出.bログファイル自動オープン = Val(oIni.GetIniString("ログファイル自動オープン")) <> 0
            mod字幕抽出.b番組情報自動表示 = Val(oIni.GetIniString("番組情報自動表示")) <> 0
            mod字幕抽出.bPLLIB自動表示 = Val(oIni.GetIniString("PLLIB自動表示")) <> 0
            chkHTML.Checked = Val(oIni.GetIniString("HTML出力")) <> 0
            mod字幕抽出.b横位置制御 = Val(oIni.GetIniString("横位置制御")) <> 0
            mod字幕抽出.bカラー = Val(oIni.GetIniString("カラー表示")) <> 0
            mod字幕抽出.bカスタムカラー = Val(oIni.GetIniString("カスタムカラー使用")) <> 0
            mod字幕抽出.bカラーコントロール = Val(oIni.GetIniString("カラーコントロール")) <> 0

            mod字幕抽出.sFontHTML = oIni.GetIniString("HTMLフォント")
            ' The font falls back when its key is empty. The size must lie in 1..7, and anything
            ' else, such as 0 from a missing key or 9, becomes 3.
            If mod字幕抽出.sFontHTML = "" Then mod字幕抽出.sFontHTML = "ＭＳ ゴシック"
            mod字幕抽出.nFontSizeHTML = Val(oIni.GetIniString("HTMLフォントサイズ"))
            If mod字幕抽出.nFontSizeHTML < 1 Or mod字幕抽出.nFontSizeHTML > 7 Then mod字幕抽出.nFontSizeHTML = 3

            btnTool1.Text = vIn
            btnTool2.Text = vMid
            btnTool3.Text = vOut
            btnToolLog.Text = vLogFile
            btnToolPL.Text = vPL

            btnTool1.Tag = zIn
            btnTool2.Tag = zMid
            btnTool3.Tag = zOut
            btnToolLog.Tag = zLogFile
            btnToolPL.Tag = zPL

        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try

        Try
            oIni.Section = "出力可否"
            chkふりがな.Checked = Val(oIni.GetIniString("ふりがな")) <> 0
            chk矢印.Checked = Val(oIni.GetIniString("矢印")) <> 0
            chkCS.Checked = Val(oIni.GetIniString("CS")) <> 0
            chkAPS.Checked = Val(oIni.GetIniString("APS")) <> 0
            chkCSI.Checked = Val(oIni.GetIniString("CSI")) <> 0
            chkData.Checked = Val(oIni.GetIniString("データ終端")) <> 0

            bFLC = Val(oIni.GetIniString("FLC")) <> 0
            bHLC = Val(oIni.GetIniString("HLC")) <> 0
            bHLC枠 = Val(oIni.GetIniString("HLC枠")) <> 0
            b句点 = Val(oIni.GetIniString("句点後")) <> 0
            b読点 = Val(oIni.GetIniString("読点後")) <> 0
            bPAPF = Val(oIni.GetIniString("PAPF")) <> 0
            b時間 = Val(oIni.GetIniString("字幕持続時間出力")) <> 0

            ' Enabled is set directly because the CheckedChanged handlers do not run when a loaded
            ' value equals the box's current state.
            txtふりがな左.Enabled = chkふりがな.Checked
            txtふりがな右.Enabled = chkふりがな.Checked
            cbo矢印.Enabled = chk矢印.Checked
            cboCS.Enabled = chkCS.Checked
            cboAPS.Enabled = chkAPS.Checked
            cboCSI.Enabled = chkCSI.Checked
            cboData.Enabled = chkData.Checked

            ' 出力内容 holds the text each option outputs. It shares key names with 出力可否, which holds
            ' the on/off state.
            oIni.Section = "出力内容"

            txtふりがな左.Text = oIni.GetIniString("ふりがな左")
            txtふりがな右.Text = oIni.GetIniString("ふりがな右")
            cbo矢印.Text = oIni.GetIniString("矢印")
            cboCS.Text = oIni.GetIniString("CS")
            cboAPS.Text = oIni.GetIniString("APS")
            cboCSI.Text = oIni.GetIniString("CSI")
            cboData.Text = oIni.GetIniString("データ終端")
            cboMSZ.Text = oIni.GetIniString("中型サイズ")

            sFLC = oIni.GetIniString("FLC")
            sHLC左 = oIni.GetIniString("HLC")
            sHLC右 = oIni.GetIniString("HLC右")
            s出力コード = oIni.GetIniString("文字コード")
            sふりがなサイズ = oIni.GetIniString("ふりがなサイズ")

            ' An empty character code or furigana size falls back to a default before being handed
            ' to the module setters, so those setters receive a non-blank value.
            If Trim(s出力コード) = "" Then s出力コード = "シフトJIS"
            mod字幕抽出.Set文字コード(s出力コード)
            If Trim(sふりがなサイズ) = "" Then sふりがなサイズ = "全角"
            mod字幕抽出.Setふりがなサイズ(sふりがなサイズ)

            s句点設定値 = oIni.GetIniString("句点後")
            s読点設定値 = oIni.GetIniString("読点後")
            sPAPF設定値 = oIni.GetIniString("PAPF")

            Getカスタムカラー()

        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try

        Try
            ' Each key line "name=path" becomes one menu item and one sToolPath entry at the same
            ' index. OnSelect, OnNewTool and frmSolteVan_Closing all rely on tool items staying at
            ' indices 0..UBound(sToolPath), ahead of the fixed items added below.
            Dim sList() As Object = oIni.GetKeys("外部プログラム_パス")

            ' With no keys, sToolPath is still allocated, so later UBound calls in OnNewTool and
            ' Closing have an array to work on.
            If sList Is Nothing Then
                ReDim sList(0)
                ReDim sToolPath(0)
            Else
                ReDim sToolPath(UBound(sList))

                Dim va As Object
                Dim mnu1 As MenuItem
                Dim s1 As String
                Dim s2() As String
                Dim n As Integer
                For Each va In sList
                    s1 = va

                    ' Each entry is split on "=": s2(0) becomes the menu caption and s2(1) the
                    ' stored path, both at index n.
                    s2 = Split(s1, "=")
                    mnu1 = New MenuItem(s2(0))
                    AddHandler mnu1.Click, AddressOf OnSelect
                    cmn.MenuItems.Add(mnu1)
                    sToolPath(n) = s2(1)
                    n = n + 1
                Next
            End If

            Dim mnu As MenuItem

            ' Fixed items follow the tools: a separator, (指定なし) to clear a button, another
            ' separator, 新規登録 to add a tool, and パス変更 to change the path of the tool on the source
            ' button.
            mnu = New MenuItem("-")
            cmn.MenuItems.Add(mnu)
            mnu = New MenuItem("(指定なし)")
            AddHandler mnu.Click, AddressOf OnNothing
            cmn.MenuItems.Add(mnu)

            mnu = New MenuItem("-")
            cmn.MenuItems.Add(mnu)

            mnu = New MenuItem("新規登録")
            AddHandler mnu.Click, AddressOf OnNewTool
            cmn.MenuItems.Add(mnu)

            mnu = New MenuItem("パス変更")
            AddHandler mnu.Click, AddressOf OnUpdatePath
            cmn.MenuItems.Add(mnu)

        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try

        Try
            oIni.Section = "PLAYLIST"
            ' Output folders that SetOutFiles and SetOutFiles2 use to relocate derived names. An
            ' empty value keeps each derived file beside its source.
            common.s中間ファイルフォルダ = oIni.GetIniString("中間ファイルフォルダ")
            common.s字幕ファイルフォルダ = oIni.GetIniString("字幕ファイルフォルダ")
            common.sログファイルフォルダ = oIni.GetIniString("ログファイルフォルダ")

        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try

        Try
            ' STREAM情報取得位置 is read from 表示 and then from オプション, and the later read is what
            ' remains. Values outside 0..99 become 50, so 120 or -1 both end up as 50.
            Dim oIni2 As cIni = New cIni(GetAppPath() & "\PLLib.ini")

            oIni2.Section = "表示"
            nSTREAM情報取得位置 = Val(oIni2.GetIniString("STREAM情報取得位置"))
            If nSTREAM情報取得位置 < 0 OrElse nSTREAM情報取得位置 >= 100 Then
                nSTREAM情報取得位置 = 50
            End If

            oIni2.Section = "オプション"
            sFontPLLib = oIni2.GetIniString("フォント")
            nSTREAM情報取得位置 = Val(oIni2.GetIniString("STREAM情報取得位置"))
            If nSTREAM情報取得位置 < 0 OrElse nSTREAM情報取得位置 >= 100 Then
                nSTREAM情報取得位置 = 50
            End If

        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)

        End Try

        ' Seeds the module log path from TextBox4 as it stands after load, before any run has
        ' copied it.
        mod字幕抽出.sLogFile = TextBox4.Text

        LoadGaiji()
        LoadARIBGaijiPLLib()

        CheckGetCommandLine()

    End Sub


    ''' <summary>
    ''' Disposal sets b強制終了 True, while btnEnd_Click clears it just before closing, so the flag
    ''' tells the two exits apart for code that reads it.
    ''' </summary>
    Private Sub frmSolteVan_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        common.b強制終了 = True
    End Sub

    ''' <summary>
    ''' frmPLLIB is closed first, with b親画面閉じる raised for the duration of its Close. If it reports
    ''' bCancelClose, this form stays open and nothing is saved. Otherwise every setting read in
    ''' Load is written back to the same section and key, so a key added to one must be added to the
    ''' other.
    ''' </summary>
    Private Sub frmSolteVan_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If Not frmPLLIB Is Nothing Then
            frmPLLIB.b親画面閉じる = True
            frmPLLIB.Close()
            frmPLLIB.b親画面閉じる = False
            If frmPLLIB.bCancelClose Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        oIni.Section = "外部プログラム_割り当て"
        oIni.SetIniString("入力ファイル", btnTool1.Text)
        oIni.SetIniString("中間ファイル", btnTool2.Text)
        oIni.SetIniString("字幕ファイル", btnTool3.Text)
        oIni.SetIniString("ログファイル", btnToolLog.Text)
        oIni.SetIniString("PLAYLISTファイル", btnToolPL.Text)

        oIni.Section = "外部プログラム_パス"
        Dim n As Integer
        ' Tool paths are saved under the caption of the menu item at the same index, which relies
        ' on the tools occupying cmn items 0..UBound(sToolPath).
        For n = 0 To UBound(sToolPath)
            oIni.SetIniString(cmn.MenuItems(n).Text, sToolPath(n))
        Next n

        oIni.Section = "設定"
        oIni.SetIniString("ログファイル出力", CInt(chkLogFile.Checked))
        oIni.SetIniString("連続ふりがな改行抑止", CInt(b連続ふりがな改行抑止))
        oIni.SetIniString("PID手動設定", CInt(bPID手動設定))
        oIni.SetIniString("字幕ファイル自動オープン", CInt(b字幕ファイル自動オープン))
        oIni.SetIniString("ログファイル自動オープン", CInt(bログファイル自動オープン))
        oIni.SetIniString("番組情報自動表示", CInt(b番組情報自動表示))
        oIni.SetIniString("PLLIB自動表示", CInt(bPLLIB自動表示))
        oIni.SetIniString("HTML出力", CInt(chkHTML.Checked))

        oIni.SetIniString("横位置制御", CInt(b横位置制御))
        oIni.SetIniString("カラー表示", CInt(bカラー))
        oIni.SetIniString("カスタムカラー使用", CInt(bカスタムカラー))
        oIni.SetIniString("カラーコントロール", CInt(bカラーコントロール))

        oIni.SetIniString("HTMLフォント", sFontHTML)
        ' nFontSizeHTML is written as its number; Load clamps it to 1..7 when reading it back.
        oIni.SetIniString("HTMLフォントサイズ", nFontSizeHTML)

        oIni.Section = "出力可否"
        oIni.SetIniString("ふりがな", CInt(chkふりがな.Checked))
        oIni.SetIniString("矢印", CInt(chk矢印.Checked))
        oIni.SetIniString("CS", CInt(chkCS.Checked))
        oIni.SetIniString("APS", CInt(chkAPS.Checked))
        oIni.SetIniString("CSI", CInt(chkCSI.Checked))
        oIni.SetIniString("データ終端", CInt(chkData.Checked))

        oIni.SetIniString("FLC", CInt(bFLC))
        oIni.SetIniString("HLC", CInt(bHLC))
        oIni.SetIniString("HLC枠", CInt(bHLC枠))
        oIni.SetIniString("句点後", CInt(b句点))
        oIni.SetIniString("読点後", CInt(b読点))
        oIni.SetIniString("PAPF", CInt(bPAPF))
        oIni.SetIniString("字幕持続時間出力", CInt(b時間))

        oIni.Section = "出力内容"

        oIni.SetIniString("ふりがな左", txtふりがな左.Text)
        oIni.SetIniString("ふりがな右", txtふりがな右.Text)
        oIni.SetIniString("矢印", cbo矢印.Text)
        oIni.SetIniString("CS", cboCS.Text)
        oIni.SetIniString("APS", cboAPS.Text)
        oIni.SetIniString("CSI", cboCSI.Text)
        oIni.SetIniString("データ終端", cboData.Text)
        oIni.SetIniString("中型サイズ", cboMSZ.Text)

        oIni.SetIniString("FLC", sFLC)
        oIni.SetIniString("HLC", sHLC左)
        oIni.SetIniString("HLC右", sHLC右)
        oIni.SetIniString("文字コード", s出力コード)
        oIni.SetIniString("ふりがなサイズ", sふりがなサイズ)

        oIni.SetIniString("句点後", s句点設定値)
        oIni.SetIniString("読点後", s読点設定値)
        oIni.SetIniString("PAPF", sPAPF設定値)

        Setカスタムカラー()

    End Sub


    ''' <summary>
    ''' cmn.SourceControl is the tool button the context menu was opened on. The clicked item's
    ''' Index doubles as the sToolPath index, which holds because tool items are the first entries
    ''' of cmn.
    ''' </summary>
    Private Sub OnSelect(ByVal sender As Object, ByVal e As System.EventArgs)
        cmn.SourceControl.Text = sender.Text
        cmn.SourceControl.Tag = sToolPath(sender.Index)
    End Sub

    ''' <summary>
    ''' Clears both caption and Tag, so the button has no assigned program and OnUpdatePath finds no
    ''' menu item matching its empty caption.
    ''' </summary>
    Private Sub OnNothing(ByVal sender As Object, ByVal e As System.EventArgs)
        cmn.SourceControl.Text = ""
        cmn.SourceControl.Tag = "" 'ver.0.41
    End Sub

    ''' <summary>
    ''' Adds a tool in several steps. It asks for a name and rejects a blank one or one already used
    ''' among the tool items. It then lets the user pick a program and inserts the item and its path
    ''' at the same index m + 1, right after the last tool and ahead of the fixed items. With tools
    ''' at 0..2, the new one lands at 3 in both cmn and sToolPath, and the separator moves to 4.
    ''' </summary>
    Private Sub OnNewTool(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim i As Integer
        Dim m As Integer
        Dim ItemName As String

        ItemName = InputBox("外部プログラムの登録名称を入力してください。" & vbCrLf & "例)メモ帳")
        ItemName = Trim(ItemName)
        If ItemName = "" Then Exit Sub

        m = UBound(sToolPath)
        For i = 0 To m
            If ItemName = cmn.MenuItems(i).Text Then
                MsgBox("既に登録されている名称です。", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        Next i

        Dim ofd As New OpenFileDialog

        ofd.Filter = "実行形式ファイル(*.exe*;*.bat)|*.exe;*.bat|すべてのファイル(*.*)|*.*"
        ofd.Title = "外部プログラムを選択してください"
        ofd.CheckFileExists = True
        ofd.CheckPathExists = True

        If ofd.ShowDialog() = DialogResult.OK Then
            Dim mnu1 As MenuItem

            i = m + 1
            mnu1 = New MenuItem(ItemName)
            AddHandler mnu1.Click, AddressOf OnSelect
            ' Inserting by position keeps menu index and array index equal; appending with Add
            ' would put the tool after the fixed items and break OnSelect's lookup.
            cmn.MenuItems.Add(i, mnu1)
            ReDim Preserve sToolPath(i)
            sToolPath(i) = ofd.FileName

            ' The new tool is assigned to the button the menu was opened on at once.
            cmn.SourceControl.Text = ItemName
            cmn.SourceControl.Tag = sToolPath(i)

        End If
    End Sub

    ''' <summary>
    ''' Changes the program path of the tool shown on the source button. The tool is found by
    ''' caption and its sToolPath entry is replaced. Every path button showing that caption gets the
    ''' new Tag too, since several boxes can share one tool.
    ''' </summary>
    Private Sub OnUpdatePath(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim i As Integer = -1
        Dim s1 As String = cmn.SourceControl.Text
        Dim mnu As MenuItem

        ' The first item whose caption matches wins; its Index is its position in cmn and serves
        ' as the sToolPath index.
        For Each mnu In cmn.MenuItems
            If mnu.Text = s1 Then
                i = mnu.Index
                Exit For
            End If
        Next
        ' A button with no tool has no path to change.
        If i < 0 Then Exit Sub

        Dim ofd As New OpenFileDialog

        ofd.Filter = "実行形式ファイル(*.exe*;*.bat)|*.exe;*.bat|すべてのファイル(*.*)|*.*"
        ofd.Title = "外部プログラムを選択してください"
        ofd.FileName = ""
        ofd.CheckFileExists = True
        ofd.CheckPathExists = True

        If ofd.ShowDialog() = DialogResult.OK Then
            sToolPath(i) = ofd.FileName
            cmn.SourceControl.Tag = sToolPath(i)

            If btnTool1.Text = s1 Then btnTool1.Tag = sToolPath(i)
            If btnTool2.Text = s1 Then btnTool2.Tag = sToolPath(i)
            If btnTool3.Text = s1 Then btnTool3.Tag = sToolPath(i)
            If btnToolLog.Text = s1 Then btnToolLog.Tag = sToolPath(i)
            If btnToolPL.Text = s1 Then btnToolPL.Tag = sToolPath(i)

        End If

    End Sub

    ''' <summary>
    ''' The progress bar is a separate control, not part of the status bar. Each time the
    ''' owner-drawn panel is drawn, the bar is moved over the panel's bounds. Those bounds are
    ''' relative to the status bar, so its Location is added to place the bar in the coordinates of
    ''' the status bar's parent.
    ''' </summary>
    Private Sub sb_DrawItem(ByVal sender As System.Object, ByVal sbdevent As System.Windows.Forms.StatusBarDrawItemEventArgs) Handles sb.DrawItem

        'ステータスバーのDrawイベント
        Dim sbar As StatusBar = CType(sender, StatusBar)

        If sbdevent.Panel Is StatusBarPanelProgressBar Then
            'カスタムドロー用のパネル(0番目)
            Dim r As Rectangle = sbdevent.Bounds

            ProgressBar1.SetBounds(sbar.Location.X + r.X, _
                       sbar.Location.Y + r.Y, _
                       r.Width, r.Height)
        End If
    End Sub

    Private Sub btnPLAYLIST_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPLAYLIST.Click
        OpenPLAYLIST()
    End Sub

    ''' <summary>
    ''' A new frmPLAYLIST is created for each call and shown modally with this form as owner.
    ''' </summary>
    Private Sub OpenPLAYLIST()
        Dim o As New frmPLAYLIST
        o.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Only toggles TextBox4. Whether a log is written is decided in btn抽出_Click from
    ''' chkLogFile.Checked, which Load restores from ログファイル出力.
    ''' </summary>
    Private Sub chkLogFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLogFile.CheckedChanged
        TextBox4.Enabled = chkLogFile.Checked
    End Sub

    Private Sub btnGaiji_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGaiji.Click

        Dim o As New frmGaiji
        o.ShowDialog(Me)

    End Sub

    ''' <summary>
    ''' Loads the cc_gaiji.ini table for the editor before showing it, then reloads the PLLib table
    ''' afterwards, so the table in place outside extraction is the same as after Load.
    ''' </summary>
    Private Sub btnARIBGaiji_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnARIBGaiji.Click

        Dim o As New frmARIBGaiji
        LoadARIBGaiji("cc_gaiji.ini")
        o.ShowDialog(Me)
        LoadARIBGaijiPLLib()

    End Sub

    ''' <summary>
    ''' b強制終了 is cleared before closing. A confirmation is asked only while frmPLLIB.b編集 is False,
    ''' and Cancel keeps the application running. Close then runs frmSolteVan_Closing, where
    ''' frmPLLIB can still cancel.
    ''' </summary>
    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click

        b強制終了 = False
        If frmPLLIB.b編集 = False Then
            Dim sMsg As String = "アプリケーションを終了します。"
            Dim iRet As Integer = MsgBox(sMsg, MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, Nothing)
            If iRet = MsgBoxResult.Cancel Then Exit Sub
        End If

        Me.Close()
    End Sub

    ''' <summary>
    ''' Each flag enables the editor button for its table: ARIB output enables btnARIBGaiji, and
    ''' DRCS output enables btnGaiji.
    ''' </summary>
    Private Sub chkARIB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkARIB.CheckedChanged
        bARIB外字出力 = chkARIB.Checked
        btnARIBGaiji.Enabled = bARIB外字出力
    End Sub

    Private Sub chkDRCS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDRCS.CheckedChanged
        bDRCS外字出力 = chkDRCS.Checked
        btnGaiji.Enabled = bDRCS外字出力
    End Sub

    ''' <summary>
    ''' Acts on the first command-line argument when it names an existing file. GetCommandLineArgs
    ''' puts the program itself at index 0, so UBound &lt; 1 means no argument. The extension
    ''' chooses which box to fill. frmPLLIB opens in every case and is hidden again for .bin and
    ''' stream inputs. That hide copies nothing back, because btnPLLIB_Click has just set b番組情報選択
    ''' False and frmPLLIB_VisibleChanged acts only when it is True.
    ''' </summary>
    Private Sub CheckGetCommandLine()

        Dim aArgs() As String = System.Environment.GetCommandLineArgs

        If UBound(aArgs) < 1 Then
            Exit Sub
        End If

        Dim obj As Object = aArgs(1) 'パス名を取得

        If Trim(CStr(obj)) = "" Then Exit Sub

        If System.IO.File.Exists(obj) Then

            Dim s As String = System.IO.Path.GetExtension(obj)
            ' Lower-casing makes the match ignore case, so ".RPLS" is treated as a playlist. Any
            ' unlisted extension is taken as a stream input.
            Select Case s.ToLower
                Case ".pllb", ".csv"
                    btnPLLIB_Click(Nothing, Nothing)
                Case ".rpls"
                    TextBox5.Text = obj
                    SetOutFiles(obj, False)

                    btnPLLIB_Click(Nothing, Nothing)
                Case ".bin"

                    TextBox2.Text = obj
                    SetOutFiles2(obj)

                    btnPLLIB_Click(Nothing, Nothing)
                    frmPLLIB.Hide()
                Case Else

                    TextBox1.Text = obj
                    SetOutFiles(obj, True)

                    btnPLLIB_Click(Nothing, Nothing)
                    frmPLLIB.Hide()
            End Select

        End If


    End Sub

    ''' <summary>
    ''' Derives paths after the user types or pastes into TextBox1, TextBox2 or TextBox5. It acts
    ''' only for a rooted path to an existing file, and only if the box was blank when it got focus.
    ''' A box that already held text is left to the user, even if its text changed.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated, TextBox2.Validated, TextBox5.Validated
        Try
            'パス指定の場合のみ
            If System.IO.Path.IsPathRooted(sender.Text) = False Then
                Exit Sub
            End If

            If System.IO.File.Exists(sender.Text) = False Then
                Exit Sub
            End If

            Select Case sender.name
                Case "TextBox1"
                    If Trim(sText1Wk) <> "" Then
                        ' 前回入力済み

                    Else
                        SetOutFiles(sender.Text, True)
                    End If
                Case "TextBox2"
                    If Trim(sText2Wk) <> "" Then
                        ' 前回入力済み
                    Else
                        SetOutFiles2(sender.Text)
                    End If
                Case "TextBox5"
                    If Trim(sText5Wk) <> "" Then
                        ' 前回入力済み
                    Else
                        SetOutFiles(sender.Text, False)
                    End If
            End Select
        Catch ex As Exception
            MsgBox(vbCrLf & ex.ToString, MsgBoxStyle.Critical)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' The snapshot is taken on entry and read by Validated after the box is left.
    ''' </summary>
    Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus, TextBox2.GotFocus, TextBox5.GotFocus
        Select Case sender.name
            Case "TextBox1"
                sText1Wk = sender.Text
            Case "TextBox2"
                sText2Wk = sender.Text
            Case "TextBox5"
                sText5Wk = sender.Text
        End Select

    End Sub

    ''' <summary>
    ''' Copies the option boxes into mod字幕抽出 just before a run, turning keyword entries into
    ''' characters through Get出力内容. With b横位置制御 set, the furigana brackets are forced empty whatever
    ''' the boxes hold. b中型半角 is True only when cboMSZ reads exactly 半角.
    ''' </summary>
    Private Sub Set出力条件()
        If mod字幕抽出.b横位置制御 Then
            mod字幕抽出.sふりがな左 = ""
            mod字幕抽出.sふりがな右 = ""
        Else
            mod字幕抽出.sふりがな左 = Get出力内容(txtふりがな左.Text)
            mod字幕抽出.sふりがな右 = Get出力内容(txtふりがな右.Text)
        End If

        mod字幕抽出.s矢印 = Get出力内容(cbo矢印.Text)
        mod字幕抽出.sCS = Get出力内容(cboCS.Text)
        mod字幕抽出.sAPS = Get出力内容(cboAPS.Text)
        mod字幕抽出.sPAPF = Get出力内容(mod字幕抽出.sPAPF設定値)
        mod字幕抽出.sCSI = Get出力内容(cboCSI.Text)
        mod字幕抽出.sデータ終端 = Get出力内容(cboData.Text)

        mod字幕抽出.b中型半角 = (cboMSZ.Text = "半角")

        '連続する句点・読点対応
        mod字幕抽出.s句点 = Get出力内容(mod字幕抽出.s句点設定値)
        mod字幕抽出.s読点 = Get出力内容(mod字幕抽出.s読点設定値)

    End Sub

    ''' <summary>
    ''' Maps keyword choices to the characters they stand for: 改行 gives CRLF, 空行 two CRLFs, TAB a
    ''' tab character, and 半角空白 and 全角空白 a single space of that width. Any other text is returned as
    ''' typed, so "abc" outputs "abc".
    ''' </summary>
    Private Function Get出力内容(ByVal sText As String) As String
        Select Case sText
            Case "改行" : Return vbCrLf
            Case "空行" : Return vbCrLf & vbCrLf
            Case "TAB" : Return Chr(&H9)
            Case "半角空白" : Return " "
            Case "全角空白" : Return "　"
            Case Else : Return sText
        End Select

    End Function

    Private Sub btnOption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOption.Click
        Dim o As New frmOption
        o.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Mirrors chkHTML into bHTML, which btn抽出_Click and btnTool_Click read to choose the subtitle
    ''' extension. Load sets the box from HTML出力 and Closing saves it there.
    ''' </summary>
    Private Sub chkHTML_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHTML.CheckedChanged
        bHTML = chkHTML.Checked
    End Sub

    ''' <summary>
    ''' Reads the eleven colour keys into sCol(0) to sCol(10), in the same order Setカスタムカラー writes
    ''' them. A missing or empty key keeps the value sCol already holds.
    ''' </summary>
    Private Sub Getカスタムカラー()
        oIni.Section = "カスタムカラー"
        sCol(0) = Checkカスタムカラー("黒", sCol(0))
        sCol(1) = Checkカスタムカラー("赤", sCol(1))
        sCol(2) = Checkカスタムカラー("緑", sCol(2))
        sCol(3) = Checkカスタムカラー("黄", sCol(3))
        sCol(4) = Checkカスタムカラー("青", sCol(4))
        sCol(5) = Checkカスタムカラー("マゼンダ", sCol(5))
        sCol(6) = Checkカスタムカラー("シアン", sCol(6))
        sCol(7) = Checkカスタムカラー("白", sCol(7))
        sCol(8) = Checkカスタムカラー("背景", sCol(8))
        sCol(9) = Checkカスタムカラー("HLC前景", sCol(9))
        sCol(10) = Checkカスタムカラー("HLC背景", sCol(10))
    End Sub

    ''' <summary>
    ''' Returns the stored value for the key in the section the caller selected, or sDef when that
    ''' value is empty.
    ''' </summary>
    Private Function Checkカスタムカラー(ByVal sIniKey As String, ByVal sDef As String) As String
        Dim s As String = oIni.GetIniString(sIniKey)
        If s = "" Then s = sDef
        Return s
    End Function

    Private Sub Setカスタムカラー()
        oIni.Section = "カスタムカラー"
        oIni.SetIniString("黒", sCol(0))
        oIni.SetIniString("赤", sCol(1))
        oIni.SetIniString("緑", sCol(2))
        oIni.SetIniString("黄", sCol(3))
        oIni.SetIniString("青", sCol(4))
        oIni.SetIniString("マゼンダ", sCol(5))
        oIni.SetIniString("シアン", sCol(6))
        oIni.SetIniString("白", sCol(7))

        oIni.SetIniString("背景", sCol(8))
        oIni.SetIniString("HLC前景", sCol(9))
        oIni.SetIniString("HLC背景", sCol(10))
    End Sub

    ''' <summary>
    ''' Snapshots TextBox1 and TextBox5 into the class fields and shows frmPLLIB with b番組情報選択 False,
    ''' so hiding it copies nothing back unless that flag is set in the meantime. Toggling TopMost
    ''' on and off brings the window to the front without leaving it always on top.
    ''' </summary>
    Private Sub btnPLLIB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPLLIB.Click
        sIn = TextBox1.Text
        sPL = TextBox5.Text

        frmPLLIB.b子画面 = True
        frmPLLIB.b番組情報選択 = False
        frmPLLIB.Show()
        frmPLLIB.TopMost = True
        frmPLLIB.TopMost = False
        frmPLLIB.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' When frmPLLIB is hidden after a row selection, copies that row's stream and playlist into
    ''' TextBox1 and TextBox5. Stored subtitle, intermediate and log names are used if any is
    ''' non-blank. Otherwise names are derived afresh, from the stream when it differs from the
    ''' snapshot, else from the playlist when that differs. An existing intermediate file finally
    ''' switches the mode to RadioButton2.
    ''' </summary>
    Private Sub frmPLLIB_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles frmPLLIB.VisibleChanged

        If frmPLLIB.Visible = False Then
            If frmPLLIB.b番組情報選択 Then

                Dim n As Integer = frmPLLIB.dgrPLLIB.CurrentRowIndex

                ' A negative index means there is no row to read, and the whole copy is skipped.
                If n >= 0 Then

                    TextBox1.Text = frmPLLIB.dgrPLLIB.Item(n, 列.STREAM)
                    TextBox5.Text = frmPLLIB.dgrPLLIB.Item(n, 列.PLAYLIST)
                    Me.WindowState = FormWindowState.Normal

                    Dim bPrg As Boolean
                    Dim s As String

                    s = frmPLLIB.dgrPLLIB.Item(n, 列.字幕ファイル)

                    If Trim(s) <> "" Then
                        TextBox3.Text = s
                        bPrg = True
                    End If

                    s = frmPLLIB.dgrPLLIB.Item(n, 列.中間ファイル)
                    If Trim(s) <> "" Then
                        TextBox2.Text = s
                        bPrg = True
                    End If
                    s = frmPLLIB.dgrPLLIB.Item(n, 列.ログファイル)
                    If Trim(s) <> "" Then
                        TextBox4.Text = s
                        bPrg = True
                    End If

                    If bPrg = False Then
                        ' sIn and sPL are the class fields, set by btnPLLIB_Click (not the
                        ' locals of btn抽出_Click).
                        If sIn <> TextBox1.Text Then
                            SetOutFiles(TextBox1.Text, True)
                        Else
                            If sPL <> TextBox5.Text Then
                                SetOutFiles(TextBox5.Text, False)
                            End If
                        End If
                    End If

                    ' The mode switch checks the intermediate box after all copying and deriving,
                    ' so it also covers a name just produced by SetOutFiles when that file already
                    ' exists.
                    s = Trim(TextBox2.Text)
                    Try
                        If s <> "" AndAlso System.IO.Path.IsPathRooted(s) AndAlso System.IO.File.Exists(s) Then
                            RadioButton2.Checked = True
                        End If
                    Catch ex As Exception
                        MsgBox(ex.ToString, MsgBoxStyle.Critical)
                    End Try
                End If
            End If
        End If

    End Sub

End Class
