Partial Class frmPLAYLIST
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents txtFolder2 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents lbl3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lbl1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents lbl2 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtSep As System.Windows.Forms.TextBox
    Friend WithEvents txt録画時間編集 As System.Windows.Forms.TextBox
    Friend WithEvents txt録画時刻編集 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt録画時間書式 As System.Windows.Forms.TextBox
    Friend WithEvents txt録画時刻書式 As System.Windows.Forms.TextBox
    Friend WithEvents txt録画時間 As System.Windows.Forms.TextBox
    Friend WithEvents txt録画時刻 As System.Windows.Forms.TextBox
    Friend WithEvents txtFolder3 As System.Windows.Forms.TextBox
    Friend WithEvents btn書式リセット As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnSteamInfo As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnPlayListInfo As System.Windows.Forms.Button
    Friend WithEvents btnOpen1 As System.Windows.Forms.Button
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents btnFileName As System.Windows.Forms.Button
    Friend WithEvents btnClipBoard As System.Windows.Forms.Button
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents chk1 As System.Windows.Forms.CheckBox
    Friend WithEvents chk2 As System.Windows.Forms.CheckBox
    Friend WithEvents chk3 As System.Windows.Forms.CheckBox
    Friend WithEvents txtFolder1 As System.Windows.Forms.TextBox
    Friend WithEvents chk4 As System.Windows.Forms.CheckBox
    Friend WithEvents txt録画日編集 As System.Windows.Forms.TextBox
    Friend WithEvents chk5 As System.Windows.Forms.CheckBox
    Friend WithEvents txt録画日 As System.Windows.Forms.TextBox
    Friend WithEvents txt録画日書式 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label

    'この呼び出しは、Windows フォーム デザイナで必要です。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPLAYLIST))
        Me.chk1 = New System.Windows.Forms.CheckBox
        Me.chk2 = New System.Windows.Forms.CheckBox
        Me.chk3 = New System.Windows.Forms.CheckBox
        Me.chk4 = New System.Windows.Forms.CheckBox
        Me.chk5 = New System.Windows.Forms.CheckBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.txt録画日 = New System.Windows.Forms.TextBox
        Me.txt録画時刻 = New System.Windows.Forms.TextBox
        Me.txt録画時間 = New System.Windows.Forms.TextBox
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.btnFileName = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnClipBoard = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtSep = New System.Windows.Forms.TextBox
        Me.txt録画日書式 = New System.Windows.Forms.TextBox
        Me.txt録画時刻書式 = New System.Windows.Forms.TextBox
        Me.txt録画時間書式 = New System.Windows.Forms.TextBox
        Me.txt録画日編集 = New System.Windows.Forms.TextBox
        Me.txt録画時刻編集 = New System.Windows.Forms.TextBox
        Me.txt録画時間編集 = New System.Windows.Forms.TextBox
        Me.btn書式リセット = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnOpen1 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.lbl2 = New System.Windows.Forms.Label
        Me.lbl1 = New System.Windows.Forms.Label
        Me.lbl3 = New System.Windows.Forms.Label
        Me.txtFolder1 = New System.Windows.Forms.TextBox
        Me.txtFolder2 = New System.Windows.Forms.TextBox
        Me.txtFolder3 = New System.Windows.Forms.TextBox
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnSteamInfo = New System.Windows.Forms.Button
        Me.btnPlayListInfo = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'chk1
        '
        Me.chk1.Location = New System.Drawing.Point(16, 12)
        Me.chk1.Name = "chk1"
        Me.chk1.Size = New System.Drawing.Size(80, 24)
        Me.chk1.TabIndex = 0
        Me.chk1.Text = "放送局"
        '
        'chk2
        '
        Me.chk2.Location = New System.Drawing.Point(16, 68)
        Me.chk2.Name = "chk2"
        Me.chk2.Size = New System.Drawing.Size(80, 24)
        Me.chk2.TabIndex = 2
        Me.chk2.Text = "録画日"
        '
        'chk3
        '
        Me.chk3.Location = New System.Drawing.Point(16, 96)
        Me.chk3.Name = "chk3"
        Me.chk3.Size = New System.Drawing.Size(80, 24)
        Me.chk3.TabIndex = 3
        Me.chk3.Text = "録画時刻"
        '
        'chk4
        '
        Me.chk4.Location = New System.Drawing.Point(16, 124)
        Me.chk4.Name = "chk4"
        Me.chk4.Size = New System.Drawing.Size(80, 24)
        Me.chk4.TabIndex = 4
        Me.chk4.Text = "録画時間"
        '
        'chk5
        '
        Me.chk5.Location = New System.Drawing.Point(16, 40)
        Me.chk5.Name = "chk5"
        Me.chk5.Size = New System.Drawing.Size(80, 24)
        Me.chk5.TabIndex = 1
        Me.chk5.Text = "番組名"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(96, 16)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(184, 19)
        Me.TextBox1.TabIndex = 5
        Me.TextBox1.Text = ""
        '
        'txt録画日
        '
        Me.txt録画日.Location = New System.Drawing.Point(96, 72)
        Me.txt録画日.Name = "txt録画日"
        Me.txt録画日.ReadOnly = True
        Me.txt録画日.Size = New System.Drawing.Size(72, 19)
        Me.txt録画日.TabIndex = 7
        Me.txt録画日.TabStop = False
        Me.txt録画日.Text = ""
        '
        'txt録画時刻
        '
        Me.txt録画時刻.Location = New System.Drawing.Point(96, 100)
        Me.txt録画時刻.Name = "txt録画時刻"
        Me.txt録画時刻.ReadOnly = True
        Me.txt録画時刻.Size = New System.Drawing.Size(48, 19)
        Me.txt録画時刻.TabIndex = 9
        Me.txt録画時刻.TabStop = False
        Me.txt録画時刻.Text = ""
        '
        'txt録画時間
        '
        Me.txt録画時間.Location = New System.Drawing.Point(96, 128)
        Me.txt録画時間.Name = "txt録画時間"
        Me.txt録画時間.ReadOnly = True
        Me.txt録画時間.Size = New System.Drawing.Size(48, 19)
        Me.txt録画時間.TabIndex = 12
        Me.txt録画時間.TabStop = False
        Me.txt録画時間.Text = ""
        '
        'TextBox5
        '
        Me.TextBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox5.Location = New System.Drawing.Point(96, 44)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(304, 19)
        Me.TextBox5.TabIndex = 6
        Me.TextBox5.Text = ""
        '
        'TextBox6
        '
        Me.TextBox6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox6.Location = New System.Drawing.Point(16, 176)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(384, 19)
        Me.TextBox6.TabIndex = 17
        Me.TextBox6.Text = ""
        '
        'btnFileName
        '
        Me.btnFileName.Location = New System.Drawing.Point(216, 204)
        Me.btnFileName.Name = "btnFileName"
        Me.btnFileName.Size = New System.Drawing.Size(184, 23)
        Me.btnFileName.TabIndex = 19
        Me.btnFileName.Text = "番組情報を出力ファイル名にコピー"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 156)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(128, 20)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "↓ 選択した情報を結合"
        '
        'btnClipBoard
        '
        Me.btnClipBoard.Location = New System.Drawing.Point(16, 204)
        Me.btnClipBoard.Name = "btnClipBoard"
        Me.btnClipBoard.Size = New System.Drawing.Size(184, 23)
        Me.btnClipBoard.TabIndex = 18
        Me.btnClipBoard.Text = "番組情報をクリップボードにコピー"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(304, 136)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 12)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "区切り文字"
        '
        'txtSep
        '
        Me.txtSep.Location = New System.Drawing.Point(376, 132)
        Me.txtSep.Name = "txtSep"
        Me.txtSep.Size = New System.Drawing.Size(24, 19)
        Me.txtSep.TabIndex = 16
        Me.txtSep.Text = "_"
        '
        'txt録画日書式
        '
        Me.txt録画日書式.Location = New System.Drawing.Point(176, 72)
        Me.txt録画日書式.Name = "txt録画日書式"
        Me.txt録画日書式.Size = New System.Drawing.Size(96, 19)
        Me.txt録画日書式.TabIndex = 8
        Me.txt録画日書式.TabStop = False
        Me.txt録画日書式.Text = "yyMMdd(ddd)"
        '
        'txt録画時刻書式
        '
        Me.txt録画時刻書式.Location = New System.Drawing.Point(152, 100)
        Me.txt録画時刻書式.Name = "txt録画時刻書式"
        Me.txt録画時刻書式.Size = New System.Drawing.Size(56, 19)
        Me.txt録画時刻書式.TabIndex = 10
        Me.txt録画時刻書式.TabStop = False
        Me.txt録画時刻書式.Text = "HHmm"
        '
        'txt録画時間書式
        '
        Me.txt録画時間書式.Location = New System.Drawing.Point(152, 128)
        Me.txt録画時間書式.Name = "txt録画時間書式"
        Me.txt録画時間書式.Size = New System.Drawing.Size(56, 19)
        Me.txt録画時間書式.TabIndex = 13
        Me.txt録画時間書式.TabStop = False
        Me.txt録画時間書式.Text = "HHmmss"
        '
        'txt録画日編集
        '
        Me.txt録画日編集.Location = New System.Drawing.Point(280, 72)
        Me.txt録画日編集.Name = "txt録画日編集"
        Me.txt録画日編集.Size = New System.Drawing.Size(96, 19)
        Me.txt録画日編集.TabIndex = 9
        Me.txt録画日編集.Text = ""
        '
        'txt録画時刻編集
        '
        Me.txt録画時刻編集.Location = New System.Drawing.Point(216, 100)
        Me.txt録画時刻編集.Name = "txt録画時刻編集"
        Me.txt録画時刻編集.Size = New System.Drawing.Size(56, 19)
        Me.txt録画時刻編集.TabIndex = 11
        Me.txt録画時刻編集.Text = ""
        '
        'txt録画時間編集
        '
        Me.txt録画時間編集.Location = New System.Drawing.Point(216, 128)
        Me.txt録画時間編集.Name = "txt録画時間編集"
        Me.txt録画時間編集.Size = New System.Drawing.Size(56, 19)
        Me.txt録画時間編集.TabIndex = 14
        Me.txt録画時間編集.Text = ""
        '
        'btn書式リセット
        '
        Me.btn書式リセット.Location = New System.Drawing.Point(280, 100)
        Me.btn書式リセット.Name = "btn書式リセット"
        Me.btn書式リセット.Size = New System.Drawing.Size(96, 23)
        Me.btn書式リセット.TabIndex = 15
        Me.btn書式リセット.TabStop = False
        Me.btn書式リセット.Text = "日時書式リセット"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(168, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(8, 19)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "/"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(272, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(8, 19)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = ">"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(144, 100)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(8, 19)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "/"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(208, 100)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(8, 19)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = ">"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(144, 128)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(8, 19)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "/"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(208, 128)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(8, 19)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = ">"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.btnOpen1)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.lbl2)
        Me.GroupBox1.Controls.Add(Me.lbl1)
        Me.GroupBox1.Controls.Add(Me.lbl3)
        Me.GroupBox1.Controls.Add(Me.txtFolder1)
        Me.GroupBox1.Controls.Add(Me.txtFolder2)
        Me.GroupBox1.Controls.Add(Me.txtFolder3)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 240)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(392, 100)
        Me.GroupBox1.TabIndex = 21
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "出力ファイル格納フォルダ"
        '
        'btnOpen1
        '
        Me.btnOpen1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOpen1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOpen1.Image = CType(resources.GetObject("btnOpen1.Image"), System.Drawing.Image)
        Me.btnOpen1.Location = New System.Drawing.Point(352, 20)
        Me.btnOpen1.Name = "btnOpen1"
        Me.btnOpen1.Size = New System.Drawing.Size(24, 20)
        Me.btnOpen1.TabIndex = 23
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(352, 44)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(24, 20)
        Me.Button1.TabIndex = 24
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(352, 68)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(24, 20)
        Me.Button2.TabIndex = 25
        '
        'lbl2
        '
        Me.lbl2.Location = New System.Drawing.Point(16, 48)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.Size = New System.Drawing.Size(64, 13)
        Me.lbl2.TabIndex = 22
        Me.lbl2.Text = "字幕ファイル"
        '
        'lbl1
        '
        Me.lbl1.Location = New System.Drawing.Point(16, 24)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(64, 13)
        Me.lbl1.TabIndex = 21
        Me.lbl1.Text = "中間ファイル"
        '
        'lbl3
        '
        Me.lbl3.Location = New System.Drawing.Point(16, 72)
        Me.lbl3.Name = "lbl3"
        Me.lbl3.Size = New System.Drawing.Size(64, 13)
        Me.lbl3.TabIndex = 22
        Me.lbl3.Text = "ログファイル"
        '
        'txtFolder1
        '
        Me.txtFolder1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFolder1.Location = New System.Drawing.Point(88, 20)
        Me.txtFolder1.Name = "txtFolder1"
        Me.txtFolder1.Size = New System.Drawing.Size(264, 19)
        Me.txtFolder1.TabIndex = 20
        Me.txtFolder1.Text = ""
        '
        'txtFolder2
        '
        Me.txtFolder2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFolder2.Location = New System.Drawing.Point(88, 44)
        Me.txtFolder2.Name = "txtFolder2"
        Me.txtFolder2.Size = New System.Drawing.Size(264, 19)
        Me.txtFolder2.TabIndex = 21
        Me.txtFolder2.Text = ""
        '
        'txtFolder3
        '
        Me.txtFolder3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFolder3.Location = New System.Drawing.Point(88, 68)
        Me.txtFolder3.Name = "txtFolder3"
        Me.txtFolder3.Size = New System.Drawing.Size(264, 19)
        Me.txtFolder3.TabIndex = 22
        Me.txtFolder3.Text = ""
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(280, 348)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(120, 23)
        Me.btnClose.TabIndex = 50
        Me.btnClose.Text = "閉じる"
        '
        'btnSteamInfo
        '
        Me.btnSteamInfo.Location = New System.Drawing.Point(144, 348)
        Me.btnSteamInfo.Name = "btnSteamInfo"
        Me.btnSteamInfo.Size = New System.Drawing.Size(128, 23)
        Me.btnSteamInfo.TabIndex = 31
        Me.btnSteamInfo.Text = "STREAM情報取得"
        '
        'btnPlayListInfo
        '
        Me.btnPlayListInfo.Location = New System.Drawing.Point(8, 348)
        Me.btnPlayListInfo.Name = "btnPlayListInfo"
        Me.btnPlayListInfo.Size = New System.Drawing.Size(128, 23)
        Me.btnPlayListInfo.TabIndex = 30
        Me.btnPlayListInfo.Text = "PLAYLIST情報取得"
        '
        'frmPLAYLIST
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(416, 378)
        Me.Controls.Add(Me.btnSteamInfo)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btn書式リセット)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnFileName)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.txt録画日)
        Me.Controls.Add(Me.txt録画時刻)
        Me.Controls.Add(Me.txt録画時間)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.txtSep)
        Me.Controls.Add(Me.txt録画日書式)
        Me.Controls.Add(Me.txt録画時刻書式)
        Me.Controls.Add(Me.txt録画時間書式)
        Me.Controls.Add(Me.txt録画日編集)
        Me.Controls.Add(Me.txt録画時刻編集)
        Me.Controls.Add(Me.txt録画時間編集)
        Me.Controls.Add(Me.chk5)
        Me.Controls.Add(Me.chk4)
        Me.Controls.Add(Me.chk3)
        Me.Controls.Add(Me.chk2)
        Me.Controls.Add(Me.chk1)
        Me.Controls.Add(Me.btnClipBoard)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.btnPlayListInfo)
        Me.Name = "frmPLAYLIST"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " 【C-Cats】 番組情報"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
