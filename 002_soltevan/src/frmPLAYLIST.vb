' Shows a recording's program details, read either from its playlist file or from the stream
' itself, and builds an output file name from the fields the user ticks. Load takes the owner form
' and restores folders, checkboxes, format strings and the separator from the INI section
' PLAYLIST. It then reads the details and passes them to ShowPLAYLIST, which fills the raw and
' formatted boxes and calls 番組情報結合 to join the ticked fields into TextBox6. btnFileName writes
' three output paths back to the owner and closes the form. Closing then saves the settings.
Imports System.IO
Partial Public Class frmPLAYLIST
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Owner form. Its TextBox5 holds the playlist path and its TextBox1 the recording file, and
    ''' btnFileName fills its TextBox2 to TextBox4.
    ''' </summary>
    Dim frmPar As frmSolteVan
    ''' <summary>
    ''' Designed title, kept so the " - STREAM" or " - PLAYLIST" suffix replaces the previous one
    ''' instead of piling up.
    ''' </summary>
    Dim sTitle As String
    Private Sub frmPLAYLIST_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form must be shown with an frmSolteVan owner; every later read of frmPar depends on it.
        frmPar = CType(CType(sender, frmPLAYLIST).Owner, frmSolteVan)
        Dim oPLLib As New clsPLAYLIST取得
        sTitle = Me.Text
        Dim oPLAYLIST As clsPLAYLIST取得.番組
        Try
            ' ▼▼▼570b
            oIni.Section = "PLAYLIST"

            txtFolder1.Text = oIni.GetIniString("中間ファイルフォルダ")
            txtFolder2.Text = oIni.GetIniString("字幕ファイルフォルダ")
            txtFolder3.Text = oIni.GetIniString("ログファイルフォルダ")
            ' Val makes the stored text a number, and any nonzero value means ticked. Closing
            ' stores CInt(True), which is -1, so "-1" reads back as ticked and "0" or a missing
            ' key as unticked.
            chk1.Checked = Val(oIni.GetIniString("放送局"))
            chk2.Checked = Val(oIni.GetIniString("録画日"))
            chk3.Checked = Val(oIni.GetIniString("録画時刻"))
            chk4.Checked = Val(oIni.GetIniString("録画時間"))
            chk5.Checked = Val(oIni.GetIniString("番組名"))

            txt録画日書式.Text = oIni.GetIniString("録画日書式")
            txt録画時刻書式.Text = oIni.GetIniString("録画時刻書式")
            txt録画時間書式.Text = oIni.GetIniString("録画時間書式")
            txtSep.Text = oIni.GetIniString("区切り文字")
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try

        Try
            Dim sPLAYLIST As String = frmPar.TextBox5.Text
            Dim s録画ファイル As String = frmPar.TextBox1.Text
            ' With no playlist the details come from the recording file, and the playlist button
            ' is disabled because it would have nothing to read.
            If Trim(sPLAYLIST) = "" Then
                oPLAYLIST = TS番組情報取得(s録画ファイル, True)
                btnPlayListInfo.Enabled = False
                Me.Text = sTitle & " - STREAM"
            Else
                oPLAYLIST = oPLLib.番組情報取得(sPLAYLIST)
                Me.Text = sTitle & " - PLAYLIST"
            End If
            ' Without a recording file the stream button has nothing to read either.
            If Trim(s録画ファイル) = "" Then
                btnSteamInfo.Enabled = False
            End If
            ShowPLAYLIST(oPLAYLIST)
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try
        '▲▲▲570b
        ' フォントを探す
        Call SetFontPLLib(TextBox5)
        Call SetFontPLLib(TextBox6)

    End Sub

    ''' <summary>
    ''' Copies each non-empty field into its raw box and formats date, time and duration with the
    ''' user's format strings. It then rebuilds the joined name, because the change handlers skip
    ''' that while the form is hidden.
    ''' </summary>
    Private Sub ShowPLAYLIST(ByVal u番組 As clsPLAYLIST取得.番組)

        ' An empty or missing field leaves the box's earlier text, so after switching source,
        ' fields the new source lacks keep the old values.
        If Not (u番組.放送局 Is Nothing) AndAlso u番組.放送局 <> "" Then
            Me.TextBox1.Text = u番組.放送局
        End If
        Dim dtDATE As DateTime
        If Not (u番組.録画日 Is Nothing) AndAlso u番組.録画日 <> "" Then
            txt録画日.Text = u番組.録画日
            ' A value that does not parse throws out of this method. The caller's Try shows the
            ' error, and the later fields and the name rebuild are skipped.
            dtDATE = DateTime.Parse(u番組.録画日)
            txt録画日編集.Text = Format(dtDATE, txt録画日書式.Text)
        End If
        If Not (u番組.録画時刻 Is Nothing) AndAlso u番組.録画時刻 <> "" Then
            txt録画時刻.Text = u番組.録画時刻
            dtDATE = CDate(u番組.録画時刻)
            txt録画時刻編集.Text = Format(dtDATE, txt録画時刻書式.Text)
        End If
        If Not (u番組.録画時間 Is Nothing) AndAlso u番組.録画時間 <> "" Then
            txt録画時間.Text = u番組.録画時間
            ' The duration is read as a time of day, so "1:30:00" with format "HHmmss" gives
            ' "013000".
            dtDATE = CDate(u番組.録画時間)
            txt録画時間編集.Text = Format(dtDATE, txt録画時間書式.Text)
        End If
        If Not (u番組.番組名 Is Nothing) AndAlso u番組.番組名 <> "" Then
            Me.TextBox5.Text = u番組.番組名
        End If
        Call 番組情報結合()
        Return
    End Sub
    ''' <summary>
    ''' Writes through oIni's current section, which Load set to PLAYLIST. The folders also go into
    ''' the shared variables s中間ファイルフォルダ and the others, so other code sees them.
    ''' </summary>
    Private Sub frmPLAYLIST_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            s中間ファイルフォルダ = txtFolder1.Text
            s字幕ファイルフォルダ = txtFolder2.Text
            sログファイルフォルダ = txtFolder3.Text
            ' CInt of a Boolean gives -1 for ticked and 0 for unticked, the values Load reads back
            ' with Val.
            oIni.SetIniString("放送局", CInt(chk1.Checked))
            oIni.SetIniString("録画日", CInt(chk2.Checked))
            oIni.SetIniString("録画時刻", CInt(chk3.Checked))
            oIni.SetIniString("録画時間", CInt(chk4.Checked))
            oIni.SetIniString("番組名", CInt(chk5.Checked))
            oIni.SetIniString("録画日書式", txt録画日書式.Text)
            oIni.SetIniString("録画時刻書式", txt録画時刻書式.Text)
            oIni.SetIniString("録画時間書式", txt録画時間書式.Text)
            ' The separator is stored between double-quote characters.
            oIni.SetIniString("区切り文字", """" & txtSep.Text & """")
            oIni.SetIniString("中間ファイルフォルダ", s中間ファイルフォルダ)
            oIni.SetIniString("字幕ファイルフォルダ", s字幕ファイルフォルダ)
            oIni.SetIniString("ログファイルフォルダ", sログファイルフォルダ)
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub chk1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk1.CheckedChanged, chk3.CheckedChanged, chk5.CheckedChanged, chk2.CheckedChanged, chk4.CheckedChanged
        ' While Load sets the boxes the form is not yet visible, so these events do not rebuild
        ' the name before ShowPLAYLIST has filled the fields.
        If Me.Visible Then Call 番組情報結合()
    End Sub

    ''' <summary>
    ''' Joins the ticked fields in the fixed order station, program name, date, time, duration,
    ''' which is not the chk1 to chk5 order. A separator goes in only once the result is non-empty.
    ''' </summary>
    Private Sub 番組情報結合()
        Dim sSep As String = txtSep.Text
        Dim s出力ファイル名 As String
        s出力ファイル名 = IIf(chk1.Checked, Me.TextBox1.Text, "")
        ' Example: chk1 off, chk5 on with "News", chk2 on with "100405", separator "_" gives
        ' "News_100405". If the first ticked field is empty, the next field also gets no
        ' separator.
        s出力ファイル名 &= IIf(chk5.Checked, _
        IIf(s出力ファイル名 = "", "", sSep) & Me.TextBox5.Text, "")       '番組名
        s出力ファイル名 &= IIf(chk2.Checked, _
        IIf(s出力ファイル名 = "", "", sSep) & txt録画日編集.Text, "")    '録画日
        s出力ファイル名 &= IIf(chk3.Checked, _
        IIf(s出力ファイル名 = "", "", sSep) & txt録画時刻編集.Text, "")  '録画時刻
        s出力ファイル名 &= IIf(chk4.Checked, _
        IIf(s出力ファイル名 = "", "", sSep) & txt録画時間編集.Text, "")
        Me.TextBox6.Text = s出力ファイル名
        Return
    End Sub

    Private Sub btnClipBoard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClipBoard.Click
        Try
            ' The True argument keeps the text on the clipboard after the application exits.
            System.Windows.Forms.Clipboard.SetDataObject(TextBox6.Text, True)
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try
        Return
    End Sub

    Private Sub btnFileName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFileName.Click
        Dim sSep As String = txtSep.Text

        ' Each path is the GetDir result for a folder, then the joined name, the separator and a
        ' fixed suffix. For example, the name "News_100405" with "_" gives "News_100405_中間.bin".
        frmPar.TextBox2.Text = GetDir(txtFolder1.Text) _
                                & TextBox6.Text & sSep & "中間.bin"

        frmPar.TextBox3.Text = GetDir(txtFolder2.Text) & TextBox6.Text & sSep & "字幕.txt"
        frmPar.TextBox4.Text = GetDir(txtFolder3.Text) & TextBox6.Text & sSep & "ログ.log"

        ' Closing the form runs frmPLAYLIST_Closing, so the settings are saved as well.
        Me.Close()
        Return
    End Sub

    Private Sub TextBox1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox1.Validating

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged, TextBox1.TextChanged, TextBox5.TextChanged, txt録画時刻編集.TextChanged, txt録画日編集.TextChanged, txt録画時間編集.TextChanged, txtSep.TextChanged
        ' Only the formatted boxes, the station, the program name and the separator trigger this.
        ' The raw date, time and duration boxes reach the name only through their formatted boxes.
        If Me.Visible Then Call 番組情報結合()
    End Sub

    Private Sub btn書式リセット_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn書式リセット.Click
        ' Default formats: two-digit year, month and day with the day-name abbreviation, hours and
        ' minutes for the start time, and hours, minutes and seconds for the duration.
        txt録画日書式.Text = "yyMMdd(ddd)"
        txt録画時刻書式.Text = "HHmm"
        txt録画時間書式.Text = "HHmmss"
        ' Called directly, with each format box as sender, so the Select on its name refreshes the
        ' matching formatted box. The handler never reads e, so Nothing is accepted.
        txt録画日書式_Validating(txt録画日書式, Nothing)
        txt録画日書式_Validating(txt録画時刻書式, Nothing)
        txt録画日書式_Validating(txt録画時間書式, Nothing)
    End Sub

    Private Sub txt録画日書式_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt録画日書式.Validating, txt録画時刻書式.Validating, txt録画時間書式.Validating
        Dim dtDATE As DateTime
        Dim tmp As DateTime
        ' Dispatches on the control's Name string through late binding, so renaming any of the
        ' three format boxes silently stops its refresh.
        ' A source box that is empty or does not parse leaves its edit box as it is.
        Try
            Select Case sender.name
                Case "txt録画日書式"
                    ' The date text is read as ShowPLAYLIST reads it, so a date with a time (from a
                    ' stream) works too.
                    tmp = DateTime.Parse(txt録画日.Text)
                    ' Formatting to yyyy/MM/dd and parsing back drops the time of day, so a time
                    ' part such as HH in the date format always shows 00.
                    dtDATE = CDate(tmp.ToString("yyyy/MM/dd"))
                    txt録画日編集.Text = Format(dtDATE, txt録画日書式.Text)
                Case "txt録画時刻書式"
                    ' The same Format rules as in ShowPLAYLIST apply, so the preview matches what
                    ' a reload would give.
                    dtDATE = CDate(txt録画時刻.Text)
                    txt録画時刻編集.Text = Format(dtDATE, txt録画時刻書式.Text)
                Case "txt録画時間書式"
                    dtDATE = CDate(txt録画時間.Text)
                    txt録画時間編集.Text = Format(dtDATE, txt録画時間書式.Text)
            End Select
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnOpen1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen1.Click, Button1.Click, Button2.Click
        Dim folderDlg As New FolderBrowserDialog()
        Try
            'ダイアログの説明文を指定する
            folderDlg.Description = "フォルダを指定してください。"
            ' The dialog opens at the folder currently in the matching box. The names btnOpen2 and
            ' btnOpen3 are matched too, but only btnOpen1, Button1 and Button2 are wired here.
            Select Case sender.name
                Case "btnOpen1"
                    folderDlg.SelectedPath = txtFolder1.Text
                Case "btnOpen2", "Button1"
                    folderDlg.SelectedPath = txtFolder2.Text
                Case "btnOpen3", "Button2"
                    folderDlg.SelectedPath = txtFolder3.Text
            End Select

            '[新しいフォルダ作成]ボタンを表示する
            folderDlg.ShowNewFolderButton = True

            'ダイアログを表示する
            If folderDlg.ShowDialog(Me) = _
                DialogResult.OK Then

                'OKボタンがクリックされたとき、選択された
                'フォルダを表示する
                Select Case sender.name
                    ' On Cancel no box changes, and any error is swallowed silently.
                    Case "btnOpen1"
                        txtFolder1.Text = folderDlg.SelectedPath
                    Case "btnOpen2", "Button1"
                        txtFolder2.Text = folderDlg.SelectedPath
                    Case "btnOpen3", "Button2"
                        txtFolder3.Text = folderDlg.SelectedPath
                End Select
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reloads the details from the source whose button was pressed, reusing the display path that
    ''' Load uses.
    ''' </summary>
    Private Sub btnSteamInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSteamInfo.Click, btnPlayListInfo.Click
        Try
            Dim oPLAYLIST As clsPLAYLIST取得.番組
            Dim s録画ファイル As String
            If sender.Name = "btnSteamInfo" Then
                s録画ファイル = frmPar.TextBox1.Text
                oPLAYLIST = TS番組情報取得(s録画ファイル, True)
                Me.Text = sTitle & " - STREAM"
            Else
                s録画ファイル = frmPar.TextBox5.Text
                Dim oPLLib As New clsPLAYLIST取得
                oPLAYLIST = oPLLib.番組情報取得(frmPar.TextBox5.Text)
                Me.Text = sTitle & " - PLAYLIST"
            End If

            ' Fields the chosen source leaves empty keep their current values, and the joined name
            ' is rebuilt from the result.
            ShowPLAYLIST(oPLAYLIST)
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try
    End Sub

End Class
