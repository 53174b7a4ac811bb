' Settings dialog that copies shared setting variables into its controls on load, writes them back
' only when OK is pressed, and keeps dependent controls enabled in step with their check boxes.
' Load builds the txt and btn arrays, so the OK and colour-button handlers rely on Load having run
' first. Colour slots 0 to 7 are text colours, slot 8 is the background shared by txt0 to txt7,
' and slots 9 and 10 are txt9's text and background colours. Closing remembers the selected tab
' for the next opening.
Option Strict Off
Option Explicit On
Public Class frmOption
#Region "Windows フォーム デザイナで生成されたコード "

	Public Sub New()
		MyBase.New()

		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub

	''' <summary>
	''' Filled in Load; for indexes 0 to 7, txt(i) shows the colour chosen with btn(i).
	''' </summary>
	Private txt(9) As System.Windows.Forms.TextBox
	Private btn(10) As System.Windows.Forms.Button
#End Region

	''' <summary>
	''' Copies every control back to the shared variables; leaving by any other path keeps the old
	''' values.
	''' </summary>
	Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
		s出力コード = cboCode.SelectedItem
		Set文字コード(s出力コード)	'文字変換用テーブルの更新
		sふりがなサイズ = cboふりがなサイズ.SelectedItem
		Setふりがなサイズ(sふりがなサイズ)	'文字変換用テーブルの更新
		b句点 = chk句点.Checked
		s句点設定値 = cbo句点.SelectedItem
		b読点 = chk読点.Checked
		s読点設定値 = cbo読点.SelectedItem
		bPAPF = chkPAPF.Checked
		sPAPF設定値 = cboPAPF.SelectedItem
		bFLC = chkFLC.Checked
		bHLC = chkHLC.Checked
		sFLC = txtFLC.Text
		sHLC左 = txtHLC左.Text
		sHLC右 = txtHLC右.Text
		bHLC枠 = chk枠.Checked
		b横位置制御 = chk横位置制御.Checked
		bカラー = chkカラー.Checked
		bカスタムカラー = chkカスタムカラー.Checked
		bカラーコントロール = chkCOL.Checked
		b時間 = chk時間.Checked
		b連続ふりがな改行抑止 = chk連続ふりがな改行抑止.Checked
		bPID手動設定 = chkPID手動設定.Checked
		b字幕ファイル自動オープン = chk字幕File.Checked
		bログファイル自動オープン = chkLogFile.Checked
		b番組情報自動表示 = chkPlayList.Checked
		bPLLIB自動表示 = chkPLLIB自動表示.Checked
		Dim i As Integer
		' Colours are saved as HTML colour strings, the same form that FromHtml reads back in
		' Load.
		For i = 0 To 7
			sCol(i) = txt(i).ForeColor.ToString
			sCol(i) = ColorTranslator.ToHtml(txt(i).ForeColor)
		Next
		' One background is stored, read from txt(0), because btn8 gives all eight boxes the same
		' background.
		sCol(8) = ColorTranslator.ToHtml(txt(0).BackColor)
		sCol(9) = ColorTranslator.ToHtml(txt(9).ForeColor)
		sCol(10) = ColorTranslator.ToHtml(txt(9).BackColor)
		sFontHTML = cmbFont.Text
		nFontSizeHTML = CInt(cmbFontSizeHTML.Text)
		Me.Close()
	End Sub

	Private Sub frmOption_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Dim i As Integer
		Try
			' Reopens on the tab that was selected when the dialog last closed.
			Me.TabOption.SelectedIndex = nページ詳細設定
			'文字コード
			Me.cboCode.SelectedItem = s出力コード
			Me.cboふりがなサイズ.SelectedItem = sふりがなサイズ
			Me.chk句点.Checked = b句点
			Me.cbo句点.SelectedItem = s句点設定値
			Me.chk読点.Checked = b読点
			Me.cbo読点.SelectedItem = s読点設定値
			Me.chkPAPF.Checked = bPAPF
			Me.cboPAPF.SelectedItem = sPAPF設定値
			Me.chkFLC.Checked = bFLC
			Me.chkHLC.Checked = bHLC
			Me.txtFLC.Text = sFLC
			Me.txtHLC左.Text = sHLC左
			Me.txtHLC右.Text = sHLC右
			Me.chk枠.Checked = bHLC枠
			Me.chk横位置制御.Checked = b横位置制御
			Me.chkカラー.Checked = bカラー
			Me.chkカスタムカラー.Checked = bカスタムカラー
			Me.chkCOL.Checked = bカラーコントロール
			Me.chkカスタムカラー.Enabled = bカラー
			Me.chk時間.Checked = b時間
			Me.chk連続ふりがな改行抑止.Checked = b連続ふりがな改行抑止
			Me.chkPID手動設定.Checked = bPID手動設定
			Me.chk字幕File.Checked = b字幕ファイル自動オープン
			Me.chkLogFile.Checked = bログファイル自動オープン
			Me.chkPlayList.Checked = b番組情報自動表示
			Me.chkPLLIB自動表示.Checked = bPLLIB自動表示
			Me.chkCOL.Enabled = bカラー
			' The custom colour group needs both colour and custom colour on, and txt9, btn9 and
			' btn10 need both HLC and colour on, matching the CheckedChanged handlers below.
			Me.grbColor.Enabled = bカラー And bカスタムカラー
			Me.txt9.Enabled = bHLC And bカラー
			Me.btn9.Enabled = bHLC And bカラー
			Me.btn10.Enabled = bHLC And bカラー
			Me.cbo句点.Enabled = b句点
			Me.cbo読点.Enabled = b読点
			Me.cboPAPF.Enabled = bPAPF
			Me.txtFLC.Enabled = bFLC
			Me.txtHLC左.Enabled = bHLC
			Me.txtHLC右.Enabled = bHLC
			' The arrays are built here, after the designer controls exist, so index i maps to the
			' controls named with digit i.
			txt = New TextBox() {txt0, txt1, txt2, txt3, txt4, txt5, txt6, txt7, txt8, txt9}
			btn = New Button() {btn0, btn1, btn2, btn3, btn4, btn5, btn6, btn7, btn8, btn9, btn10}
			For i = 0 To 7
				' The inner Try reports a bad colour string for one slot and goes on with the
				' rest.
				Try
					txt(i).BackColor = ColorTranslator.FromHtml(sCol(8))
					btn(i).ForeColor = ColorTranslator.FromHtml(sCol(i))
					txt(i).ForeColor = ColorTranslator.FromHtml(sCol(i))
					' The mask 16777215 keeps the low 24 RGB bits and drops alpha, so opaque red
					' &HFFFF0000 becomes &HFF0000 before it is formatted to six places.
					txt(i).Text = Hex0(txt(i).ForeColor.ToArgb And 16777215, 6)
				Catch ex As Exception
					MsgBox(ex.ToString, MsgBoxStyle.Critical)
				End Try
			Next
			txt(9).ForeColor = ColorTranslator.FromHtml(sCol(9))
			txt(9).BackColor = ColorTranslator.FromHtml(sCol(10))
			SetFontFamilyToCmb(cmbFont, sFontHTML)
			cmbFontSizeHTML.Text = nFontSizeHTML
		Catch ex As Exception
			MsgBox(ex.ToString, MsgBoxStyle.Critical)
			' Half-loaded settings must not be saved with OK, so the window closes as with Cancel.
			Me.Close()
		End Try
	End Sub

	Private Sub chkカスタムカラー_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkカスタムカラー.CheckedChanged
		grbColor.Enabled = chkカスタムカラー.Checked
	End Sub

	''' <summary>
	''' All eleven colour buttons share this handler and are told apart by sender.
	''' </summary>
	Private Sub btn0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn0.Click, btn1.Click, btn10.Click, btn2.Click, btn3.Click, btn4.Click, btn5.Click, btn6.Click, btn7.Click, btn8.Click, btn9.Click
		Dim Dlg As New ColorDialog()
		Dlg.SolidColorOnly = True
		Dlg.AnyColor = True
		' The dialog opens on the stored colour: the text colour of btn0 to btn7, the background
		' of the others.
		Dlg.Color = IIf(sender Is btn8 Or sender Is btn9 Or sender Is btn10, sender.BackColor, sender.ForeColor)
		Dlg.AllowFullOpen = True			'色定義可能
		Dlg.SolidColorOnly = False			'単色限定無し
		Dlg.CustomColors = New Integer(15) {4210752, _
			192, 49152, 49344, _
			12582912, 12583104, 12632064, 14737632, _
			2105376, 128, 32768, 32896, _
			8388608, 8388736, 8421376, 12632256}
		If (Dlg.ShowDialog = DialogResult.OK) Then
			Dim i As Integer
			Dim t As TextBox
			' btn8 recolours the shared background of txt0 to txt7 and shows its value in txt8.
			If sender Is btn8 Then
				For i = 0 To 7
					txt(i).BackColor = Dlg.Color
				Next
				txt8.Text = Hex0(Dlg.Color.ToArgb And 16777215, 6)
			ElseIf sender Is btn10 Then
				txt9.BackColor = Dlg.Color
			Else
				' For btn0 to btn7 and btn9, the last character of the button name picks the text
				' box, for example btn3 picks txt(3). The button's own text colour also changes,
				' so the dialog reopens on this colour next time.
				sender.ForeColor = Dlg.Color
				t = txt(CInt(Microsoft.VisualBasic.Right(sender.Name, 1)))
				t.ForeColor = Dlg.Color
				t.Text = Hex0(Dlg.Color.ToArgb And 16777215, 6)
				t = Nothing
			End If
		End If
	End Sub

	Private Sub chkカラー_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkカラー.CheckedChanged
		Dim b As Boolean
		b = chkカラー.Checked
		Me.chkCOL.Enabled = b
		Me.chkカスタムカラー.Enabled = b
		' Re-enabling colour restores the custom group only if custom colour is still checked.
		Me.grbColor.Enabled = b And chkカスタムカラー.Checked
		Me.txt9.Enabled = (Me.chkHLC.Checked And b)
		Me.btn9.Enabled = (Me.chkHLC.Checked And b)
		Me.btn10.Enabled = (Me.chkHLC.Checked And b)
	End Sub

	Private Sub chk句点_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk句点.CheckedChanged
		Me.cbo句点.Enabled = Me.chk句点.Checked
	End Sub

	Private Sub chk読点_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk読点.CheckedChanged
		Me.cbo読点.Enabled = Me.chk読点.Checked
	End Sub

	Private Sub chkPAPF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPAPF.CheckedChanged
		Me.cboPAPF.Enabled = Me.chkPAPF.Checked
	End Sub

	Private Sub chkFLC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFLC.CheckedChanged
		Me.txtFLC.Enabled = Me.chkFLC.Checked
	End Sub

	Private Sub chkHLC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHLC.CheckedChanged
		Dim b As Boolean
		' txt9, btn9 and btn10 follow HLC and colour together, the same rule as in Load and the
		' colour handler.
		b = chkカラー.Checked
		Me.txtHLC左.Enabled = chkHLC.Checked
		Me.txtHLC右.Enabled = chkHLC.Checked
		Me.chk枠.Enabled = chkHLC.Checked
		Me.txt9.Enabled = (Me.chkHLC.Checked And b)
		Me.btn9.Enabled = (Me.chkHLC.Checked And b)
		Me.btn10.Enabled = (Me.chkHLC.Checked And b)
	End Sub

	Private Sub frmOption_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
		' Runs on every close, whether by OK, Cancel or the error path in Load, so the tab is
		' always remembered.
		nページ詳細設定 = TabOption.SelectedIndex
	End Sub
End Class
