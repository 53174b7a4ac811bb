<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOption
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.btnCancel = New System.Windows.Forms.Button
		Me.btnOK = New System.Windows.Forms.Button
		Me.TabOption = New System.Windows.Forms.TabControl
		Me.TabPage1 = New System.Windows.Forms.TabPage
		Me.chkPAPF = New System.Windows.Forms.CheckBox
		Me.cboPAPF = New System.Windows.Forms.ComboBox
		Me.chkHLC = New System.Windows.Forms.CheckBox
		Me.txtFLC = New System.Windows.Forms.TextBox
		Me.txtHLC左 = New System.Windows.Forms.TextBox
		Me.chk連続ふりがな改行抑止 = New System.Windows.Forms.CheckBox
		Me.lblふりがなサイズ = New System.Windows.Forms.Label
		Me.cboふりがなサイズ = New System.Windows.Forms.ComboBox
		Me.lblCode = New System.Windows.Forms.Label
		Me.cboCode = New System.Windows.Forms.ComboBox
		Me.chkFLC = New System.Windows.Forms.CheckBox
		Me.chkPID手動設定 = New System.Windows.Forms.CheckBox
		Me.chkLogFile = New System.Windows.Forms.CheckBox
		Me.chk字幕File = New System.Windows.Forms.CheckBox
		Me.cbo句点 = New System.Windows.Forms.ComboBox
		Me.chk句点 = New System.Windows.Forms.CheckBox
		Me.cbo読点 = New System.Windows.Forms.ComboBox
		Me.chk読点 = New System.Windows.Forms.CheckBox
		Me.chk横位置制御 = New System.Windows.Forms.CheckBox
		Me.chkカラー = New System.Windows.Forms.CheckBox
		Me.chk時間 = New System.Windows.Forms.CheckBox
		Me.grbColor = New System.Windows.Forms.GroupBox
		Me.btn8 = New System.Windows.Forms.Button
		Me.txt8 = New System.Windows.Forms.TextBox
		Me.txt0 = New System.Windows.Forms.TextBox
		Me.btn0 = New System.Windows.Forms.Button
		Me.txt1 = New System.Windows.Forms.TextBox
		Me.btn1 = New System.Windows.Forms.Button
		Me.btn2 = New System.Windows.Forms.Button
		Me.txt2 = New System.Windows.Forms.TextBox
		Me.txt3 = New System.Windows.Forms.TextBox
		Me.btn3 = New System.Windows.Forms.Button
		Me.btn6 = New System.Windows.Forms.Button
		Me.txt5 = New System.Windows.Forms.TextBox
		Me.btn5 = New System.Windows.Forms.Button
		Me.txt4 = New System.Windows.Forms.TextBox
		Me.btn4 = New System.Windows.Forms.Button
		Me.txt7 = New System.Windows.Forms.TextBox
		Me.btn7 = New System.Windows.Forms.Button
		Me.txt6 = New System.Windows.Forms.TextBox
		Me.chkカスタムカラー = New System.Windows.Forms.CheckBox
		Me.chkCOL = New System.Windows.Forms.CheckBox
		Me.btn9 = New System.Windows.Forms.Button
		Me.btn10 = New System.Windows.Forms.Button
		Me.txt9 = New System.Windows.Forms.TextBox
		Me.txtHLC右 = New System.Windows.Forms.TextBox
		Me.chk枠 = New System.Windows.Forms.CheckBox
		Me.chkPlayList = New System.Windows.Forms.CheckBox
		Me.chkPLLIB自動表示 = New System.Windows.Forms.CheckBox
		Me.TabPage2 = New System.Windows.Forms.TabPage
		Me.Label4 = New System.Windows.Forms.Label
		Me.cmbFont = New System.Windows.Forms.ComboBox
		Me.Label7 = New System.Windows.Forms.Label
		Me.cmbFontSizeHTML = New System.Windows.Forms.ComboBox
		Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
		Me.TabOption.SuspendLayout()
		Me.TabPage1.SuspendLayout()
		Me.grbColor.SuspendLayout()
		Me.TabPage2.SuspendLayout()
		Me.SuspendLayout()
		'
		'btnCancel
		'
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.Location = New System.Drawing.Point(176, 264)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.TabIndex = 1000
		Me.btnCancel.Text = "ｷｬﾝｾﾙ"
		'
		'btnOK
		'
		Me.btnOK.Location = New System.Drawing.Point(256, 264)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.TabIndex = 1001
		Me.btnOK.Text = "保存"
		'
		'TabOption
		'
		Me.TabOption.Controls.Add(Me.TabPage1)
		Me.TabOption.Controls.Add(Me.TabPage2)
		Me.TabOption.Location = New System.Drawing.Point(8, 8)
		Me.TabOption.Name = "TabOption"
		Me.TabOption.SelectedIndex = 0
		Me.TabOption.Size = New System.Drawing.Size(488, 248)
		Me.TabOption.TabIndex = 0
		'
		'TabPage1
		'
		Me.TabPage1.Controls.Add(Me.chkPAPF)
		Me.TabPage1.Controls.Add(Me.cboPAPF)
		Me.TabPage1.Controls.Add(Me.chkHLC)
		Me.TabPage1.Controls.Add(Me.txtFLC)
		Me.TabPage1.Controls.Add(Me.txtHLC左)
		Me.TabPage1.Controls.Add(Me.chk連続ふりがな改行抑止)
		Me.TabPage1.Controls.Add(Me.lblふりがなサイズ)
		Me.TabPage1.Controls.Add(Me.cboふりがなサイズ)
		Me.TabPage1.Controls.Add(Me.lblCode)
		Me.TabPage1.Controls.Add(Me.cboCode)
		Me.TabPage1.Controls.Add(Me.chkFLC)
		Me.TabPage1.Controls.Add(Me.chkPID手動設定)
		Me.TabPage1.Controls.Add(Me.chkLogFile)
		Me.TabPage1.Controls.Add(Me.chk字幕File)
		Me.TabPage1.Controls.Add(Me.cbo句点)
		Me.TabPage1.Controls.Add(Me.chk句点)
		Me.TabPage1.Controls.Add(Me.cbo読点)
		Me.TabPage1.Controls.Add(Me.chk読点)
		Me.TabPage1.Controls.Add(Me.chk横位置制御)
		Me.TabPage1.Controls.Add(Me.chkカラー)
		Me.TabPage1.Controls.Add(Me.chk時間)
		Me.TabPage1.Controls.Add(Me.grbColor)
		Me.TabPage1.Controls.Add(Me.chkカスタムカラー)
		Me.TabPage1.Controls.Add(Me.chkCOL)
		Me.TabPage1.Controls.Add(Me.btn9)
		Me.TabPage1.Controls.Add(Me.btn10)
		Me.TabPage1.Controls.Add(Me.txt9)
		Me.TabPage1.Controls.Add(Me.txtHLC右)
		Me.TabPage1.Controls.Add(Me.chk枠)
		Me.TabPage1.Controls.Add(Me.chkPlayList)
		Me.TabPage1.Controls.Add(Me.chkPLLIB自動表示)
		Me.TabPage1.Location = New System.Drawing.Point(4, 21)
		Me.TabPage1.Name = "TabPage1"
		Me.TabPage1.Size = New System.Drawing.Size(480, 223)
		Me.TabPage1.TabIndex = 0
		Me.TabPage1.Text = "設定1"
		'
		'chkPAPF
		'
		Me.chkPAPF.Location = New System.Drawing.Point(8, 99)
		Me.chkPAPF.Name = "chkPAPF"
		Me.chkPAPF.Size = New System.Drawing.Size(80, 20)
		Me.chkPAPF.TabIndex = 53
		Me.chkPAPF.Text = "PAPF (16)"
		'
		'cboPAPF
		'
		Me.cboPAPF.ItemHeight = 12
		Me.cboPAPF.Items.AddRange(New Object() {"", "改行", "空行", "TAB", "半角空白", "全角空白", "[PAPF]"})
		Me.cboPAPF.Location = New System.Drawing.Point(104, 99)
		Me.cboPAPF.Name = "cboPAPF"
		Me.cboPAPF.Size = New System.Drawing.Size(88, 20)
		Me.cboPAPF.TabIndex = 54
		'
		'chkHLC
		'
		Me.chkHLC.Location = New System.Drawing.Point(8, 147)
		Me.chkHLC.Name = "chkHLC"
		Me.chkHLC.Size = New System.Drawing.Size(128, 20)
		Me.chkHLC.TabIndex = 57
		Me.chkHLC.Text = "HLC (97) 囲み指定"
		'
		'txtFLC
		'
		Me.txtFLC.Location = New System.Drawing.Point(136, 123)
		Me.txtFLC.Name = "txtFLC"
		Me.txtFLC.Size = New System.Drawing.Size(56, 19)
		Me.txtFLC.TabIndex = 56
		Me.txtFLC.Text = ""
		'
		'txtHLC左
		'
		Me.txtHLC左.Location = New System.Drawing.Point(136, 147)
		Me.txtHLC左.Name = "txtHLC左"
		Me.txtHLC左.Size = New System.Drawing.Size(24, 19)
		Me.txtHLC左.TabIndex = 58
		Me.txtHLC左.Text = ""
		'
		'chk連続ふりがな改行抑止
		'
		Me.chk連続ふりがな改行抑止.Location = New System.Drawing.Point(208, 75)
		Me.chk連続ふりがな改行抑止.Name = "chk連続ふりがな改行抑止"
		Me.chk連続ふりがな改行抑止.Size = New System.Drawing.Size(152, 20)
		Me.chk連続ふりがな改行抑止.TabIndex = 68
		Me.chk連続ふりがな改行抑止.Text = "連続ふりがな改行抑止"
		'
		'lblふりがなサイズ
		'
		Me.lblふりがなサイズ.Location = New System.Drawing.Point(8, 31)
		Me.lblふりがなサイズ.Name = "lblふりがなサイズ"
		Me.lblふりがなサイズ.Size = New System.Drawing.Size(72, 12)
		Me.lblふりがなサイズ.TabIndex = 76
		Me.lblふりがなサイズ.Text = "ふりがなサイズ"
		'
		'cboふりがなサイズ
		'
		Me.cboふりがなサイズ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboふりがなサイズ.ItemHeight = 12
		Me.cboふりがなサイズ.Items.AddRange(New Object() {"全角", "半角(一部)", "全角カタカナ", "半角ｶﾀｶﾅ"})
		Me.cboふりがなサイズ.Location = New System.Drawing.Point(104, 27)
		Me.cboふりがなサイズ.Name = "cboふりがなサイズ"
		Me.cboふりがなサイズ.Size = New System.Drawing.Size(88, 20)
		Me.cboふりがなサイズ.TabIndex = 48
		'
		'lblCode
		'
		Me.lblCode.Location = New System.Drawing.Point(8, 7)
		Me.lblCode.Name = "lblCode"
		Me.lblCode.Size = New System.Drawing.Size(64, 12)
		Me.lblCode.TabIndex = 75
		Me.lblCode.Text = "文字コード"
		'
		'cboCode
		'
		Me.cboCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboCode.ItemHeight = 12
		Me.cboCode.Items.AddRange(New Object() {"シフトJIS", "EUC", "UTF-16 LE", "UTF-16 BE", "UTF-8", "UTF-7"})
		Me.cboCode.Location = New System.Drawing.Point(104, 3)
		Me.cboCode.Name = "cboCode"
		Me.cboCode.Size = New System.Drawing.Size(88, 20)
		Me.cboCode.TabIndex = 47
		'
		'chkFLC
		'
		Me.chkFLC.Location = New System.Drawing.Point(8, 123)
		Me.chkFLC.Name = "chkFLC"
		Me.chkFLC.Size = New System.Drawing.Size(128, 20)
		Me.chkFLC.TabIndex = 55
		Me.chkFLC.Text = "FLC (91) フラッシング"
		'
		'chkPID手動設定
		'
		Me.chkPID手動設定.Location = New System.Drawing.Point(208, 99)
		Me.chkPID手動設定.Name = "chkPID手動設定"
		Me.chkPID手動設定.Size = New System.Drawing.Size(152, 20)
		Me.chkPID手動設定.TabIndex = 69
		Me.chkPID手動設定.Text = "字幕PID手動設定"
		'
		'chkLogFile
		'
		Me.chkLogFile.Location = New System.Drawing.Point(208, 147)
		Me.chkLogFile.Name = "chkLogFile"
		Me.chkLogFile.Size = New System.Drawing.Size(152, 20)
		Me.chkLogFile.TabIndex = 71
		Me.chkLogFile.Text = "ログファイル自動オープン"
		'
		'chk字幕File
		'
		Me.chk字幕File.Location = New System.Drawing.Point(208, 123)
		Me.chk字幕File.Name = "chk字幕File"
		Me.chk字幕File.Size = New System.Drawing.Size(152, 20)
		Me.chk字幕File.TabIndex = 70
		Me.chk字幕File.Text = "字幕ファイル自動オープン"
		'
		'cbo句点
		'
		Me.cbo句点.ItemHeight = 12
		Me.cbo句点.Items.AddRange(New Object() {"", "改行", "空行", "TAB", "半角空白", "全角空白"})
		Me.cbo句点.Location = New System.Drawing.Point(104, 51)
		Me.cbo句点.Name = "cbo句点"
		Me.cbo句点.Size = New System.Drawing.Size(88, 20)
		Me.cbo句点.TabIndex = 50
		'
		'chk句点
		'
		Me.chk句点.Location = New System.Drawing.Point(8, 51)
		Me.chk句点.Name = "chk句点"
		Me.chk句点.Size = New System.Drawing.Size(96, 20)
		Me.chk句点.TabIndex = 49
		Me.chk句点.Text = "句点「。」後"
		'
		'cbo読点
		'
		Me.cbo読点.ItemHeight = 12
		Me.cbo読点.Items.AddRange(New Object() {"", "改行", "空行", "TAB", "半角空白", "全角空白"})
		Me.cbo読点.Location = New System.Drawing.Point(104, 75)
		Me.cbo読点.Name = "cbo読点"
		Me.cbo読点.Size = New System.Drawing.Size(88, 20)
		Me.cbo読点.TabIndex = 52
		'
		'chk読点
		'
		Me.chk読点.Location = New System.Drawing.Point(8, 75)
		Me.chk読点.Name = "chk読点"
		Me.chk読点.Size = New System.Drawing.Size(96, 20)
		Me.chk読点.TabIndex = 51
		Me.chk読点.Text = "読点「、」後"
		'
		'chk横位置制御
		'
		Me.chk横位置制御.Location = New System.Drawing.Point(208, 3)
		Me.chk横位置制御.Name = "chk横位置制御"
		Me.chk横位置制御.Size = New System.Drawing.Size(152, 20)
		Me.chk横位置制御.TabIndex = 65
		Me.chk横位置制御.Text = "横位置制御"
		'
		'chkカラー
		'
		Me.chkカラー.Location = New System.Drawing.Point(208, 27)
		Me.chkカラー.Name = "chkカラー"
		Me.chkカラー.Size = New System.Drawing.Size(152, 20)
		Me.chkカラー.TabIndex = 66
		Me.chkカラー.Text = "カラー表示(HTML出力時)"
		'
		'chk時間
		'
		Me.chk時間.Location = New System.Drawing.Point(8, 195)
		Me.chk時間.Name = "chk時間"
		Me.chk時間.Size = New System.Drawing.Size(184, 20)
		Me.chk時間.TabIndex = 64
		Me.chk時間.Text = "TIME (9D) 字幕持続時間出力"
		'
		'grbColor
		'
		Me.grbColor.Controls.Add(Me.btn8)
		Me.grbColor.Controls.Add(Me.txt8)
		Me.grbColor.Controls.Add(Me.txt0)
		Me.grbColor.Controls.Add(Me.btn0)
		Me.grbColor.Controls.Add(Me.txt1)
		Me.grbColor.Controls.Add(Me.btn1)
		Me.grbColor.Controls.Add(Me.btn2)
		Me.grbColor.Controls.Add(Me.txt2)
		Me.grbColor.Controls.Add(Me.txt3)
		Me.grbColor.Controls.Add(Me.btn3)
		Me.grbColor.Controls.Add(Me.btn6)
		Me.grbColor.Controls.Add(Me.txt5)
		Me.grbColor.Controls.Add(Me.btn5)
		Me.grbColor.Controls.Add(Me.txt4)
		Me.grbColor.Controls.Add(Me.btn4)
		Me.grbColor.Controls.Add(Me.txt7)
		Me.grbColor.Controls.Add(Me.btn7)
		Me.grbColor.Controls.Add(Me.txt6)
		Me.grbColor.ForeColor = System.Drawing.Color.White
		Me.grbColor.Location = New System.Drawing.Point(368, 19)
		Me.grbColor.Name = "grbColor"
		Me.grbColor.Size = New System.Drawing.Size(104, 204)
		Me.grbColor.TabIndex = 81
		Me.grbColor.TabStop = False
		'
		'btn8
		'
		Me.btn8.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
		Me.btn8.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.btn8.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.btn8.ForeColor = System.Drawing.SystemColors.WindowText
		Me.btn8.Location = New System.Drawing.Point(64, 176)
		Me.btn8.Name = "btn8"
		Me.btn8.Size = New System.Drawing.Size(32, 17)
		Me.btn8.TabIndex = 48
		Me.btn8.Text = "BG"
		'
		'txt8
		'
		Me.txt8.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txt8.Location = New System.Drawing.Point(8, 176)
		Me.txt8.Name = "txt8"
		Me.txt8.ReadOnly = True
		Me.txt8.Size = New System.Drawing.Size(48, 19)
		Me.txt8.TabIndex = 47
		Me.txt8.TabStop = False
		Me.txt8.Text = "000000"
		'
		'txt0
		'
		Me.txt0.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
		Me.txt0.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txt0.ForeColor = System.Drawing.Color.Black
		Me.txt0.Location = New System.Drawing.Point(8, 16)
		Me.txt0.Name = "txt0"
		Me.txt0.ReadOnly = True
		Me.txt0.Size = New System.Drawing.Size(48, 19)
		Me.txt0.TabIndex = 31
		Me.txt0.TabStop = False
		Me.txt0.Text = "000000"
		'
		'btn0
		'
		Me.btn0.BackColor = System.Drawing.Color.Black
		Me.btn0.ForeColor = System.Drawing.Color.White
		Me.btn0.Location = New System.Drawing.Point(64, 16)
		Me.btn0.Name = "btn0"
		Me.btn0.Size = New System.Drawing.Size(32, 17)
		Me.btn0.TabIndex = 32
		Me.btn0.Text = "■"
		'
		'txt1
		'
		Me.txt1.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
		Me.txt1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txt1.ForeColor = System.Drawing.Color.Red
		Me.txt1.Location = New System.Drawing.Point(8, 36)
		Me.txt1.Name = "txt1"
		Me.txt1.ReadOnly = True
		Me.txt1.Size = New System.Drawing.Size(48, 19)
		Me.txt1.TabIndex = 33
		Me.txt1.TabStop = False
		Me.txt1.Text = "FF0000"
		'
		'btn1
		'
		Me.btn1.BackColor = System.Drawing.Color.Red
		Me.btn1.ForeColor = System.Drawing.Color.White
		Me.btn1.Location = New System.Drawing.Point(64, 36)
		Me.btn1.Name = "btn1"
		Me.btn1.Size = New System.Drawing.Size(32, 17)
		Me.btn1.TabIndex = 34
		Me.btn1.Text = "■"
		'
		'btn2
		'
		Me.btn2.BackColor = System.Drawing.Color.Lime
		Me.btn2.ForeColor = System.Drawing.Color.White
		Me.btn2.Location = New System.Drawing.Point(64, 56)
		Me.btn2.Name = "btn2"
		Me.btn2.Size = New System.Drawing.Size(32, 17)
		Me.btn2.TabIndex = 36
		Me.btn2.Text = "■"
		'
		'txt2
		'
		Me.txt2.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
		Me.txt2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txt2.ForeColor = System.Drawing.Color.Lime
		Me.txt2.Location = New System.Drawing.Point(8, 56)
		Me.txt2.Name = "txt2"
		Me.txt2.ReadOnly = True
		Me.txt2.Size = New System.Drawing.Size(48, 19)
		Me.txt2.TabIndex = 35
		Me.txt2.TabStop = False
		Me.txt2.Text = "00FF00"
		'
		'txt3
		'
		Me.txt3.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
		Me.txt3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txt3.ForeColor = System.Drawing.Color.Yellow
		Me.txt3.Location = New System.Drawing.Point(8, 76)
		Me.txt3.Name = "txt3"
		Me.txt3.ReadOnly = True
		Me.txt3.Size = New System.Drawing.Size(48, 19)
		Me.txt3.TabIndex = 37
		Me.txt3.TabStop = False
		Me.txt3.Text = "FFFF00"
		'
		'btn3
		'
		Me.btn3.BackColor = System.Drawing.Color.Yellow
		Me.btn3.ForeColor = System.Drawing.Color.White
		Me.btn3.Location = New System.Drawing.Point(64, 76)
		Me.btn3.Name = "btn3"
		Me.btn3.Size = New System.Drawing.Size(32, 17)
		Me.btn3.TabIndex = 38
		Me.btn3.Text = "■"
		'
		'btn6
		'
		Me.btn6.BackColor = System.Drawing.Color.Aqua
		Me.btn6.ForeColor = System.Drawing.Color.White
		Me.btn6.Location = New System.Drawing.Point(64, 136)
		Me.btn6.Name = "btn6"
		Me.btn6.Size = New System.Drawing.Size(32, 17)
		Me.btn6.TabIndex = 44
		Me.btn6.Text = "■"
		'
		'txt5
		'
		Me.txt5.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
		Me.txt5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txt5.ForeColor = System.Drawing.Color.Magenta
		Me.txt5.Location = New System.Drawing.Point(8, 116)
		Me.txt5.Name = "txt5"
		Me.txt5.ReadOnly = True
		Me.txt5.Size = New System.Drawing.Size(48, 19)
		Me.txt5.TabIndex = 41
		Me.txt5.TabStop = False
		Me.txt5.Text = "FF00FF"
		'
		'btn5
		'
		Me.btn5.BackColor = System.Drawing.Color.Magenta
		Me.btn5.ForeColor = System.Drawing.Color.White
		Me.btn5.Location = New System.Drawing.Point(64, 116)
		Me.btn5.Name = "btn5"
		Me.btn5.Size = New System.Drawing.Size(32, 17)
		Me.btn5.TabIndex = 42
		Me.btn5.Text = "■"
		'
		'txt4
		'
		Me.txt4.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
		Me.txt4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txt4.ForeColor = System.Drawing.Color.Blue
		Me.txt4.Location = New System.Drawing.Point(8, 96)
		Me.txt4.Name = "txt4"
		Me.txt4.ReadOnly = True
		Me.txt4.Size = New System.Drawing.Size(48, 19)
		Me.txt4.TabIndex = 39
		Me.txt4.TabStop = False
		Me.txt4.Text = "0000FF"
		'
		'btn4
		'
		Me.btn4.BackColor = System.Drawing.Color.Blue
		Me.btn4.ForeColor = System.Drawing.Color.White
		Me.btn4.Location = New System.Drawing.Point(64, 96)
		Me.btn4.Name = "btn4"
		Me.btn4.Size = New System.Drawing.Size(32, 17)
		Me.btn4.TabIndex = 40
		Me.btn4.Text = "■"
		'
		'txt7
		'
		Me.txt7.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
		Me.txt7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txt7.ForeColor = System.Drawing.Color.White
		Me.txt7.Location = New System.Drawing.Point(8, 156)
		Me.txt7.Name = "txt7"
		Me.txt7.ReadOnly = True
		Me.txt7.Size = New System.Drawing.Size(48, 19)
		Me.txt7.TabIndex = 45
		Me.txt7.TabStop = False
		Me.txt7.Text = "FFFFFF"
		'
		'btn7
		'
		Me.btn7.BackColor = System.Drawing.Color.White
		Me.btn7.ForeColor = System.Drawing.Color.White
		Me.btn7.Location = New System.Drawing.Point(64, 156)
		Me.btn7.Name = "btn7"
		Me.btn7.Size = New System.Drawing.Size(32, 17)
		Me.btn7.TabIndex = 46
		Me.btn7.Text = "■"
		'
		'txt6
		'
		Me.txt6.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
		Me.txt6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txt6.ForeColor = System.Drawing.Color.Aqua
		Me.txt6.Location = New System.Drawing.Point(8, 136)
		Me.txt6.Name = "txt6"
		Me.txt6.ReadOnly = True
		Me.txt6.Size = New System.Drawing.Size(48, 19)
		Me.txt6.TabIndex = 43
		Me.txt6.TabStop = False
		Me.txt6.Text = "00FFFF"
		'
		'chkカスタムカラー
		'
		Me.chkカスタムカラー.Location = New System.Drawing.Point(368, -1)
		Me.chkカスタムカラー.Name = "chkカスタムカラー"
		Me.chkカスタムカラー.Size = New System.Drawing.Size(120, 24)
		Me.chkカスタムカラー.TabIndex = 80
		Me.chkカスタムカラー.Text = "カスタムカラー使用"
		'
		'chkCOL
		'
		Me.chkCOL.Location = New System.Drawing.Point(208, 51)
		Me.chkCOL.Name = "chkCOL"
		Me.chkCOL.Size = New System.Drawing.Size(160, 20)
		Me.chkCOL.TabIndex = 67
		Me.chkCOL.Text = "COL (90) カラーコントロール"
		'
		'btn9
		'
		Me.btn9.BackColor = System.Drawing.Color.White
		Me.btn9.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.btn9.Location = New System.Drawing.Point(128, 171)
		Me.btn9.Name = "btn9"
		Me.btn9.Size = New System.Drawing.Size(32, 17)
		Me.btn9.TabIndex = 62
		Me.btn9.Text = "FG"
		'
		'btn10
		'
		Me.btn10.BackColor = System.Drawing.Color.Black
		Me.btn10.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.btn10.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.btn10.ForeColor = System.Drawing.SystemColors.WindowText
		Me.btn10.Location = New System.Drawing.Point(160, 171)
		Me.btn10.Name = "btn10"
		Me.btn10.Size = New System.Drawing.Size(32, 17)
		Me.btn10.TabIndex = 63
		Me.btn10.Text = "BG"
		'
		'txt9
		'
		Me.txt9.BackColor = System.Drawing.Color.FromArgb(CType(64, Byte), CType(64, Byte), CType(64, Byte))
		Me.txt9.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txt9.ForeColor = System.Drawing.Color.White
		Me.txt9.Location = New System.Drawing.Point(72, 171)
		Me.txt9.Name = "txt9"
		Me.txt9.ReadOnly = True
		Me.txt9.Size = New System.Drawing.Size(48, 19)
		Me.txt9.TabIndex = 61
		Me.txt9.TabStop = False
		Me.txt9.Text = "FFFFFF"
		'
		'txtHLC右
		'
		Me.txtHLC右.Location = New System.Drawing.Point(168, 147)
		Me.txtHLC右.Name = "txtHLC右"
		Me.txtHLC右.Size = New System.Drawing.Size(24, 19)
		Me.txtHLC右.TabIndex = 59
		Me.txtHLC右.Text = ""
		'
		'chk枠
		'
		Me.chk枠.Location = New System.Drawing.Point(24, 171)
		Me.chk枠.Name = "chk枠"
		Me.chk枠.Size = New System.Drawing.Size(40, 20)
		Me.chk枠.TabIndex = 60
		Me.chk枠.Text = "枠"
		'
		'chkPlayList
		'
		Me.chkPlayList.Location = New System.Drawing.Point(208, 171)
		Me.chkPlayList.Name = "chkPlayList"
		Me.chkPlayList.Size = New System.Drawing.Size(152, 20)
		Me.chkPlayList.TabIndex = 72
		Me.chkPlayList.Text = "番組情報自動表示"
		'
		'chkPLLIB自動表示
		'
		Me.chkPLLIB自動表示.Location = New System.Drawing.Point(208, 196)
		Me.chkPLLIB自動表示.Name = "chkPLLIB自動表示"
		Me.chkPLLIB自動表示.Size = New System.Drawing.Size(152, 20)
		Me.chkPLLIB自動表示.TabIndex = 73
		Me.chkPLLIB自動表示.Text = "PLLIB自動表示"
		'
		'TabPage2
		'
		Me.TabPage2.Controls.Add(Me.Label4)
		Me.TabPage2.Controls.Add(Me.cmbFont)
		Me.TabPage2.Controls.Add(Me.Label7)
		Me.TabPage2.Controls.Add(Me.cmbFontSizeHTML)
		Me.TabPage2.Location = New System.Drawing.Point(4, 21)
		Me.TabPage2.Name = "TabPage2"
		Me.TabPage2.Size = New System.Drawing.Size(480, 223)
		Me.TabPage2.TabIndex = 1
		Me.TabPage2.Text = "設定2"
		'
		'Label4
		'
		Me.Label4.Location = New System.Drawing.Point(8, 12)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(72, 16)
		Me.Label4.TabIndex = 116
		Me.Label4.Text = "HTMLフォント"
		'
		'cmbFont
		'
		Me.cmbFont.Location = New System.Drawing.Point(80, 8)
		Me.cmbFont.Name = "cmbFont"
		Me.cmbFont.Size = New System.Drawing.Size(200, 20)
		Me.cmbFont.TabIndex = 114
		'
		'Label7
		'
		Me.Label7.Location = New System.Drawing.Point(8, 40)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(160, 16)
		Me.Label7.TabIndex = 117
		Me.Label7.Text = "HTMLフォントサイズ （標準：3）"
		'
		'cmbFontSizeHTML
		'
		Me.cmbFontSizeHTML.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbFontSizeHTML.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7"})
		Me.cmbFontSizeHTML.Location = New System.Drawing.Point(168, 36)
		Me.cmbFontSizeHTML.Name = "cmbFontSizeHTML"
		Me.cmbFontSizeHTML.Size = New System.Drawing.Size(40, 20)
		Me.cmbFontSizeHTML.TabIndex = 115
		'
		'frmOption
		'
		Me.AcceptButton = Me.btnOK
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
		Me.CancelButton = Me.btnCancel
		Me.ClientSize = New System.Drawing.Size(506, 296)
		Me.Controls.Add(Me.TabOption)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.btnOK)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MaximizeBox = False
		Me.Name = "frmOption"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "【C-Cats】 詳細設定"
		Me.TabOption.ResumeLayout(False)
		Me.TabPage1.ResumeLayout(False)
		Me.grbColor.ResumeLayout(False)
		Me.TabPage2.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	'Form は Dispose をオーバーライドしてコンポーネント一覧をクリーンアップします。
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents lblCode As System.Windows.Forms.Label
	Friend WithEvents cboCode As System.Windows.Forms.ComboBox
	Friend WithEvents chkFLC As System.Windows.Forms.CheckBox
	Friend WithEvents cboふりがなサイズ As System.Windows.Forms.ComboBox
	Friend WithEvents chk連続ふりがな改行抑止 As System.Windows.Forms.CheckBox
	Friend WithEvents txtHLC左 As System.Windows.Forms.TextBox
	Friend WithEvents txtFLC As System.Windows.Forms.TextBox
	Friend WithEvents chkHLC As System.Windows.Forms.CheckBox
	Friend WithEvents cboPAPF As System.Windows.Forms.ComboBox
	Friend WithEvents lblふりがなサイズ As System.Windows.Forms.Label
	Friend WithEvents chkPAPF As System.Windows.Forms.CheckBox
	Friend WithEvents chkPID手動設定 As System.Windows.Forms.CheckBox
	Friend WithEvents chkLogFile As System.Windows.Forms.CheckBox
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents btnOK As System.Windows.Forms.Button
	Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
	Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
	Friend WithEvents chk横位置制御 As System.Windows.Forms.CheckBox
	Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
	Friend WithEvents txt0 As System.Windows.Forms.TextBox
	Friend WithEvents chk読点 As System.Windows.Forms.CheckBox
	Friend WithEvents chk字幕File As System.Windows.Forms.CheckBox
	Friend WithEvents cbo読点 As System.Windows.Forms.ComboBox
	Friend WithEvents chk句点 As System.Windows.Forms.CheckBox
	Friend WithEvents btn0 As System.Windows.Forms.Button
	Friend WithEvents btn8 As System.Windows.Forms.Button
	Friend WithEvents grbColor As System.Windows.Forms.GroupBox
	Friend WithEvents cbo句点 As System.Windows.Forms.ComboBox
	Friend WithEvents chk時間 As System.Windows.Forms.CheckBox
	Friend WithEvents TabOption As System.Windows.Forms.TabControl
	Friend WithEvents cmbFontSizeHTML As System.Windows.Forms.ComboBox
	Friend WithEvents chkPLLIB自動表示 As System.Windows.Forms.CheckBox
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents cmbFont As System.Windows.Forms.ComboBox
	Friend WithEvents chkPlayList As System.Windows.Forms.CheckBox
	Friend WithEvents chk枠 As System.Windows.Forms.CheckBox
	Friend WithEvents txtHLC右 As System.Windows.Forms.TextBox
	Friend WithEvents txt9 As System.Windows.Forms.TextBox
	Friend WithEvents btn10 As System.Windows.Forms.Button
	Friend WithEvents btn9 As System.Windows.Forms.Button
	Friend WithEvents chkCOL As System.Windows.Forms.CheckBox
	Friend WithEvents chkカスタムカラー As System.Windows.Forms.CheckBox
	Friend WithEvents txt6 As System.Windows.Forms.TextBox
	Friend WithEvents btn7 As System.Windows.Forms.Button
	Friend WithEvents txt7 As System.Windows.Forms.TextBox
	Friend WithEvents btn4 As System.Windows.Forms.Button
	Friend WithEvents txt4 As System.Windows.Forms.TextBox
	Friend WithEvents btn5 As System.Windows.Forms.Button
	Friend WithEvents txt5 As System.Windows.Forms.TextBox
	Friend WithEvents btn6 As System.Windows.Forms.Button
	Friend WithEvents btn3 As System.Windows.Forms.Button
	Friend WithEvents txt3 As System.Windows.Forms.TextBox
	Friend WithEvents txt2 As System.Windows.Forms.TextBox
	Friend WithEvents btn2 As System.Windows.Forms.Button
	Friend WithEvents btn1 As System.Windows.Forms.Button
	Friend WithEvents chkカラー As System.Windows.Forms.CheckBox
	Friend WithEvents txt1 As System.Windows.Forms.TextBox
	Friend WithEvents txt8 As System.Windows.Forms.TextBox
#End Region
End Class
