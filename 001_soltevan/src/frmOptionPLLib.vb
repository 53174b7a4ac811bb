' Lets the user edit the playlist-library options, which are kept in shared variables defined
' elsewhere: Load copies each value into its control, and only the OK button copies the controls
' back. Cancel and the window's close box leave the options unchanged. The Closing handler always
' saves the selected tab, so the dialog reopens on the same page. Two DataTables pair each
' checklist label with a column index, and both Load and OK use them to map list positions to
' entries of bAutoSize and bStreamInfo.
Option Strict On

Public Class frmOptionPLLib

    Private Sub frmOptionPLLib_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        ' nページ is written back in frmOptionPLLib_Closing, so the dialog reopens on the last tab
        ' shown.
        tabOption.SelectedIndex = nページ

        ' マージ方法
        Select Case uマージ方法
            Case マージ方法.新情報を残す
                rbt新.Checked = True
            Case マージ方法.旧情報を残す
                rbt旧.Checked = True
            Case マージ方法.新旧情報を残す
                rbt新旧.Checked = True
        End Select

        '----------------------------------------------------------
        ' Autoカラムサイズ選択リスト
        '----------------------------------------------------------
        With DataTable1
            ' Each row pairs a display label with a column index into bAutoSize. Row order sets
            ' the list position, for example position 2 ("SIZE") maps to bAutoSize(6).
            .Rows.Add(New Object() {"放送局", 0})
            .Rows.Add(New Object() {"番組名", 1})
            .Rows.Add(New Object() {"SIZE", 6})
            .Rows.Add(New Object() {"STREAM", 7})
            .Rows.Add(New Object() {"PLAYLIST", 8})
            .Rows.Add(New Object() {"字幕ファイル", 9})
            .Rows.Add(New Object() {"中間ファイル", 10})
            .Rows.Add(New Object() {"ログファイル", 11})
            .Rows.Add(New Object() {"番組内容", 12})
            .Rows.Add(New Object() {"詳細情報", 13})
            .Rows.Add(New Object() {"元ファイル名", 15})
        End With

        ' The bound 10 must match the 11 rows added above. List item i and table row i stay
        ' aligned, and btnOK_Click depends on that alignment.
        For i = 0 To 10
            lstAutoSize.Items.Add(DataTable1.Rows(i).ItemArray(0))
            lstAutoSize.SetItemCheckState(i, CType(IIf(bAutoSize(CType(DataTable1.Rows(i).ItemArray(1), Integer)), _
                                           CheckState.Checked, CheckState.Unchecked), CheckState))
        Next

        '----------------------------------------------------------
        ' Stream情報取得選択リスト
        '----------------------------------------------------------
        With DataTable2
            .Rows.Add(New Object() {"放送局", 0})
            .Rows.Add(New Object() {"番組名", 1})
            .Rows.Add(New Object() {"録画日", 2})
            .Rows.Add(New Object() {"曜日", 3})
            .Rows.Add(New Object() {"録画時刻", 4})
            .Rows.Add(New Object() {"録画時間", 5})
            .Rows.Add(New Object() {"SIZE", 6})
            .Rows.Add(New Object() {"番組内容", 12})
            .Rows.Add(New Object() {"詳細情報", 13})
            .Rows.Add(New Object() {"Packet", 16})
        End With

        ' The bound 9 must match the 10 rows in DataTable2.
        For i = 0 To 9
            lstStreamInfo.Items.Add(DataTable2.Rows(i).ItemArray(0))
            lstStreamInfo.SetItemCheckState(i, CType(IIf(bStreamInfo(CType(DataTable2.Rows(i).ItemArray(1), Integer)), _
                                            CheckState.Checked, CheckState.Unchecked), CheckState))
        Next

        chkファイル名一括変更通番抑止.Checked = bファイル名一括変更通番抑止
        chk番組情報画面表示位置連動.Checked = b番組情報画面表示位置連動

        chkToolTipCellOnly.Checked = bToolTipCellOnly
        chkAutoStreamInfo.Checked = bAutoStreamInfo

        cmbToolTip.SelectedIndex = nツールチップ表示開始列
        ' The track bar moves in 500 ms steps, so 2500 ms gives position 5 and the label shows
        ' "2.5 s". CType rounds the quotient rather than truncating it.
        TrackBar1.Value = CType(nツールチップ表示時間 / 500, Integer)
        lblToolTipTime.Text = Format(nツールチップ表示時間 / 1000, "0.0") & " s"

        Call SetFontFamilyToCmb(cmbFont, sFontPLLib)

        ' Int truncates to 5% steps, so a stored 37 puts the bar at 7 but the label still shows
        ' "37 %". Pressing OK then saves 35.
        TrackBarStreamInfo.Value = CType(Int(nSTREAM情報取得位置 / 5), Integer)
        lbl取得位置.Text = nSTREAM情報取得位置 & " %"

        TrackBar番組情報画面FontSize.Value = n番組情報画面FontSize
        lbl番組情報画面FontSize.Text = CType(n番組情報画面FontSize, String)

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim num As Integer

        ' The first checked radio button wins. If none is checked, uマージ方法 keeps its previous
        ' value.
        Select Case True
            Case rbt新.Checked
                uマージ方法 = マージ方法.新情報を残す
            Case rbt旧.Checked
                uマージ方法 = マージ方法.旧情報を残す
            Case rbt新旧.Checked
                uマージ方法 = マージ方法.新旧情報を残す
        End Select

        bファイル名一括変更通番抑止 = chkファイル名一括変更通番抑止.Checked
        b番組情報画面表示位置連動 = chk番組情報画面表示位置連動.Checked
        bAutoStreamInfo = chkAutoStreamInfo.Checked

        ' 一時配列クリア
        For num = 0 To COL_NUM
            bAutoSize(num) = False
            bStreamInfo(num) = False
        Next

        ' AutoCoumnSize
        For Each num In lstAutoSize.CheckedIndices
            bAutoSize(CType(DataTable1.Rows(num).ItemArray(1), Integer)) = True
        Next

        ' STREAM情報
        For Each num In lstStreamInfo.CheckedIndices
            bStreamInfo(CType(DataTable2.Rows(num).ItemArray(1), Integer)) = True
        Next

        sFontPLLib = cmbFont.Text

        bToolTipCellOnly = chkToolTipCellOnly.Checked
        nツールチップ表示開始列 = cmbToolTip.SelectedIndex
        ' This is the inverse of the load conversion, so bar position 5 becomes 2500 ms.
        nツールチップ表示時間 = TrackBar1.Value * 500

        nSTREAM情報取得位置 = TrackBarStreamInfo.Value * 5
        n番組情報画面FontSize = TrackBar番組情報画面FontSize.Value
        ' Closing fires here and records the current tab before the form goes away.
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' No settings are copied back, but the Closing handler still stores the selected tab.
        Me.Close()

    End Sub

    Private Sub TrackBar1_Scroll_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        ' Value / 2 equals Value * 500 / 1000, so the label matches the seconds shown at load.
        lblToolTipTime.Text = Format(TrackBar1.Value / 2, "0.0") & " s"
    End Sub


    Private Sub TrackBarStreamInfo_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBarStreamInfo.Scroll
        lbl取得位置.Text = String.Concat(CType(TrackBarStreamInfo.Value * 5, String), " %")
    End Sub

    Private Sub frmOptionPLLib_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        nページ = tabOption.SelectedIndex
    End Sub

    Private Sub TrackBar番組情報画面FontSize_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar番組情報画面FontSize.Scroll
        lbl番組情報画面FontSize.Text = CType(TrackBar番組情報画面FontSize.Value, String)
    End Sub
End Class
