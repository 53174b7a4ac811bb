<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptionPLLib
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.dsAutoSize = New System.Data.DataSet
        Me.DataTable1 = New System.Data.DataTable
        Me.DataColumn1 = New System.Data.DataColumn
        Me.DataColumn2 = New System.Data.DataColumn
        Me.tabOption = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.lbl番組情報画面FontSize = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.TrackBar番組情報画面FontSize = New System.Windows.Forms.TrackBar
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbFont = New System.Windows.Forms.ComboBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lblToolTipTime = New System.Windows.Forms.Label
        Me.cmbToolTip = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkToolTipCellOnly = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TrackBar1 = New System.Windows.Forms.TrackBar
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkファイル名一括変更通番抑止 = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rbt新旧 = New System.Windows.Forms.RadioButton
        Me.rbt旧 = New System.Windows.Forms.RadioButton
        Me.rbt新 = New System.Windows.Forms.RadioButton
        Me.lstAutoSize = New System.Windows.Forms.CheckedListBox
        Me.chk番組情報画面表示位置連動 = New System.Windows.Forms.CheckBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.lstStreamInfo = New System.Windows.Forms.CheckedListBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.lbl取得位置 = New System.Windows.Forms.Label
        Me.chkAutoStreamInfo = New System.Windows.Forms.CheckBox
        Me.lbl取得位置見出し = New System.Windows.Forms.Label
        Me.TrackBarStreamInfo = New System.Windows.Forms.TrackBar
        Me.dsStreamInfo = New System.Data.DataSet
        Me.DataTable2 = New System.Data.DataTable
        Me.DataColumn3 = New System.Data.DataColumn
        Me.DataColumn4 = New System.Data.DataColumn
        CType(Me.dsAutoSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabOption.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.TrackBar番組情報画面FontSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.TrackBarStreamInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsStreamInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataTable2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(76, 460)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 100
        Me.btnCancel.Text = "ｷｬﾝｾﾙ"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(156, 460)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 101
        Me.btnOK.Text = "保存"
        '
        'dsAutoSize
        '
        Me.dsAutoSize.DataSetName = "NewDataSet"
        Me.dsAutoSize.Locale = New System.Globalization.CultureInfo("ja-JP")
        Me.dsAutoSize.Tables.AddRange(New System.Data.DataTable() {Me.DataTable1})
        '
        'DataTable1
        '
        Me.DataTable1.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2})
        Me.DataTable1.TableName = "Table1"
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "列名"
        '
        'DataColumn2
        '
        Me.DataColumn2.ColumnName = "インデックス"
        '
        'tabOption
        '
        Me.tabOption.Controls.Add(Me.TabPage1)
        Me.tabOption.Controls.Add(Me.TabPage2)
        Me.tabOption.Location = New System.Drawing.Point(8, 8)
        Me.tabOption.Name = "tabOption"
        Me.tabOption.SelectedIndex = 0
        Me.tabOption.Size = New System.Drawing.Size(288, 444)
        Me.tabOption.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lbl番組情報画面FontSize)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.TrackBar番組情報画面FontSize)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.cmbFont)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.chkファイル名一括変更通番抑止)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.lstAutoSize)
        Me.TabPage1.Controls.Add(Me.chk番組情報画面表示位置連動)
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(280, 419)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "表示"
        '
        'lbl番組情報画面FontSize
        '
        Me.lbl番組情報画面FontSize.Location = New System.Drawing.Point(240, 228)
        Me.lbl番組情報画面FontSize.Name = "lbl番組情報画面FontSize"
        Me.lbl番組情報画面FontSize.Size = New System.Drawing.Size(24, 16)
        Me.lbl番組情報画面FontSize.TabIndex = 114
        Me.lbl番組情報画面FontSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(16, 228)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(152, 16)
        Me.Label7.TabIndex = 113
        Me.Label7.Text = "番組情報画面フォントサイズ"
        '
        'TrackBar番組情報画面FontSize
        '
        Me.TrackBar番組情報画面FontSize.Location = New System.Drawing.Point(16, 244)
        Me.TrackBar番組情報画面FontSize.Maximum = 50
        Me.TrackBar番組情報画面FontSize.Minimum = 5
        Me.TrackBar番組情報画面FontSize.Name = "TrackBar番組情報画面FontSize"
        Me.TrackBar番組情報画面FontSize.Size = New System.Drawing.Size(256, 45)
        Me.TrackBar番組情報画面FontSize.TabIndex = 112
        Me.TrackBar番組情報画面FontSize.Value = 5
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(16, 200)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 16)
        Me.Label4.TabIndex = 111
        Me.Label4.Text = "フォント"
        '
        'cmbFont
        '
        Me.cmbFont.Location = New System.Drawing.Point(64, 196)
        Me.cmbFont.Name = "cmbFont"
        Me.cmbFont.Size = New System.Drawing.Size(200, 20)
        Me.cmbFont.TabIndex = 30
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblToolTipTime)
        Me.GroupBox2.Controls.Add(Me.cmbToolTip)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.chkToolTipCellOnly)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.TrackBar1)
        Me.GroupBox2.Location = New System.Drawing.Point(16, 288)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(248, 120)
        Me.GroupBox2.TabIndex = 40
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "ツールチップ"
        '
        'lblToolTipTime
        '
        Me.lblToolTipTime.Location = New System.Drawing.Point(56, 92)
        Me.lblToolTipTime.Name = "lblToolTipTime"
        Me.lblToolTipTime.Size = New System.Drawing.Size(40, 16)
        Me.lblToolTipTime.TabIndex = 61
        Me.lblToolTipTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbToolTip
        '
        Me.cmbToolTip.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbToolTip.Items.AddRange(New Object() {"放送局", "番組名", "録画日", "曜日", "録画時刻", "録画時間", "SIZE", "STREAM", "PLAYLIST", "字幕ファイル", "中間ファイル", "ログファイル", "番組内容", "詳細情報", "No", "元ファイル名"})
        Me.cmbToolTip.Location = New System.Drawing.Point(120, 44)
        Me.cmbToolTip.Name = "cmbToolTip"
        Me.cmbToolTip.Size = New System.Drawing.Size(112, 20)
        Me.cmbToolTip.TabIndex = 51
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(24, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 16)
        Me.Label2.TabIndex = 60
        Me.Label2.Text = "表示開始列"
        '
        'chkToolTipCellOnly
        '
        Me.chkToolTipCellOnly.Location = New System.Drawing.Point(8, 16)
        Me.chkToolTipCellOnly.Name = "chkToolTipCellOnly"
        Me.chkToolTipCellOnly.Size = New System.Drawing.Size(144, 24)
        Me.chkToolTipCellOnly.TabIndex = 50
        Me.chkToolTipCellOnly.Text = "セルの内容のみを表示"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(24, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 16)
        Me.Label3.TabIndex = 59
        Me.Label3.Text = "表示時間"
        '
        'TrackBar1
        '
        Me.TrackBar1.Location = New System.Drawing.Point(104, 68)
        Me.TrackBar1.Maximum = 20
        Me.TrackBar1.Minimum = 1
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(136, 45)
        Me.TrackBar1.TabIndex = 52
        Me.TrackBar1.Value = 1
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(160, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 16)
        Me.Label1.TabIndex = 110
        Me.Label1.Text = "カラム幅自動調節"
        '
        'chkファイル名一括変更通番抑止
        '
        Me.chkファイル名一括変更通番抑止.Location = New System.Drawing.Point(16, 99)
        Me.chkファイル名一括変更通番抑止.Name = "chkファイル名一括変更通番抑止"
        Me.chkファイル名一括変更通番抑止.Size = New System.Drawing.Size(144, 36)
        Me.chkファイル名一括変更通番抑止.TabIndex = 10
        Me.chkファイル名一括変更通番抑止.Text = "ファイル名一括変更時に通番を付加しない"
        Me.chkファイル名一括変更通番抑止.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbt新旧)
        Me.GroupBox1.Controls.Add(Me.rbt旧)
        Me.GroupBox1.Controls.Add(Me.rbt新)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 15)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(136, 84)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "マージ方法"
        '
        'rbt新旧
        '
        Me.rbt新旧.Location = New System.Drawing.Point(8, 56)
        Me.rbt新旧.Name = "rbt新旧"
        Me.rbt新旧.Size = New System.Drawing.Size(120, 20)
        Me.rbt新旧.TabIndex = 4
        Me.rbt新旧.TabStop = True
        Me.rbt新旧.Text = "新旧の情報を残す"
        '
        'rbt旧
        '
        Me.rbt旧.Location = New System.Drawing.Point(8, 36)
        Me.rbt旧.Name = "rbt旧"
        Me.rbt旧.Size = New System.Drawing.Size(120, 20)
        Me.rbt旧.TabIndex = 3
        Me.rbt旧.TabStop = True
        Me.rbt旧.Text = "旧情報を残す"
        '
        'rbt新
        '
        Me.rbt新.Location = New System.Drawing.Point(8, 16)
        Me.rbt新.Name = "rbt新"
        Me.rbt新.Size = New System.Drawing.Size(120, 20)
        Me.rbt新.TabIndex = 2
        Me.rbt新.TabStop = True
        Me.rbt新.Text = "新情報を残す"
        '
        'lstAutoSize
        '
        Me.lstAutoSize.CheckOnClick = True
        Me.lstAutoSize.Location = New System.Drawing.Point(160, 27)
        Me.lstAutoSize.Name = "lstAutoSize"
        Me.lstAutoSize.Size = New System.Drawing.Size(112, 158)
        Me.lstAutoSize.TabIndex = 20
        '
        'chk番組情報画面表示位置連動
        '
        Me.chk番組情報画面表示位置連動.Location = New System.Drawing.Point(16, 136)
        Me.chk番組情報画面表示位置連動.Name = "chk番組情報画面表示位置連動"
        Me.chk番組情報画面表示位置連動.Size = New System.Drawing.Size(152, 36)
        Me.chk番組情報画面表示位置連動.TabIndex = 11
        Me.chk番組情報画面表示位置連動.Text = "番組情報画面表示位置連動"
        Me.chk番組情報画面表示位置連動.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.lstStreamInfo)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.lbl取得位置)
        Me.TabPage2.Controls.Add(Me.chkAutoStreamInfo)
        Me.TabPage2.Controls.Add(Me.lbl取得位置見出し)
        Me.TabPage2.Controls.Add(Me.TrackBarStreamInfo)
        Me.TabPage2.Location = New System.Drawing.Point(4, 21)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(280, 419)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "STREAM情報取得"
        Me.TabPage2.Visible = False
        '
        'lstStreamInfo
        '
        Me.lstStreamInfo.CheckOnClick = True
        Me.lstStreamInfo.Location = New System.Drawing.Point(160, 28)
        Me.lstStreamInfo.Name = "lstStreamInfo"
        Me.lstStreamInfo.Size = New System.Drawing.Size(112, 144)
        Me.lstStreamInfo.TabIndex = 61
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(160, 12)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(112, 16)
        Me.Label5.TabIndex = 116
        Me.Label5.Text = "取得対象カラム"
        '
        'lbl取得位置
        '
        Me.lbl取得位置.Location = New System.Drawing.Point(48, 220)
        Me.lbl取得位置.Name = "lbl取得位置"
        Me.lbl取得位置.Size = New System.Drawing.Size(40, 16)
        Me.lbl取得位置.TabIndex = 114
        Me.lbl取得位置.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkAutoStreamInfo
        '
        Me.chkAutoStreamInfo.Location = New System.Drawing.Point(8, 12)
        Me.chkAutoStreamInfo.Name = "chkAutoStreamInfo"
        Me.chkAutoStreamInfo.Size = New System.Drawing.Size(152, 24)
        Me.chkAutoStreamInfo.TabIndex = 60
        Me.chkAutoStreamInfo.Text = "自動取得 (追加時)"
        '
        'lbl取得位置見出し
        '
        Me.lbl取得位置見出し.Location = New System.Drawing.Point(24, 200)
        Me.lbl取得位置見出し.Name = "lbl取得位置見出し"
        Me.lbl取得位置見出し.Size = New System.Drawing.Size(80, 16)
        Me.lbl取得位置見出し.TabIndex = 113
        Me.lbl取得位置見出し.Text = "取得位置"
        '
        'TrackBarStreamInfo
        '
        Me.TrackBarStreamInfo.Location = New System.Drawing.Point(104, 196)
        Me.TrackBarStreamInfo.Maximum = 19
        Me.TrackBarStreamInfo.Name = "TrackBarStreamInfo"
        Me.TrackBarStreamInfo.Size = New System.Drawing.Size(168, 45)
        Me.TrackBarStreamInfo.SmallChange = 5
        Me.TrackBarStreamInfo.TabIndex = 62
        Me.TrackBarStreamInfo.Value = 1
        '
        'dsStreamInfo
        '
        Me.dsStreamInfo.DataSetName = "NewDataSet"
        Me.dsStreamInfo.Locale = New System.Globalization.CultureInfo("ja-JP")
        Me.dsStreamInfo.Tables.AddRange(New System.Data.DataTable() {Me.DataTable2})
        '
        'DataTable2
        '
        Me.DataTable2.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn3, Me.DataColumn4})
        Me.DataTable2.TableName = "Table1"
        '
        'DataColumn3
        '
        Me.DataColumn3.ColumnName = "列名"
        '
        'DataColumn4
        '
        Me.DataColumn4.ColumnName = "インデックス"
        '
        'frmOptionPLLib
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(306, 492)
        Me.Controls.Add(Me.tabOption)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmOptionPLLib"
        Me.Text = "オプション"
        CType(Me.dsAutoSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabOption.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.TrackBar番組情報画面FontSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        CType(Me.TrackBarStreamInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsStreamInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataTable2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents dsAutoSize As System.Data.DataSet
    Friend WithEvents DataTable1 As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents tabOption As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbFont As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblToolTipTime As System.Windows.Forms.Label
    Friend WithEvents cmbToolTip As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkToolTipCellOnly As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkファイル名一括変更通番抑止 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbt新旧 As System.Windows.Forms.RadioButton
    Friend WithEvents rbt旧 As System.Windows.Forms.RadioButton
    Friend WithEvents rbt新 As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lbl取得位置 As System.Windows.Forms.Label
    Friend WithEvents chkAutoStreamInfo As System.Windows.Forms.CheckBox
    Friend WithEvents lbl取得位置見出し As System.Windows.Forms.Label
    Friend WithEvents TrackBarStreamInfo As System.Windows.Forms.TrackBar
    Friend WithEvents dsStreamInfo As System.Data.DataSet
    Friend WithEvents DataTable2 As System.Data.DataTable
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents lstStreamInfo As System.Windows.Forms.CheckedListBox
    Friend WithEvents lstAutoSize As System.Windows.Forms.CheckedListBox
    Friend WithEvents chk番組情報画面表示位置連動 As System.Windows.Forms.CheckBox
    Friend WithEvents lbl番組情報画面FontSize As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TrackBar番組情報画面FontSize As System.Windows.Forms.TrackBar
End Class
