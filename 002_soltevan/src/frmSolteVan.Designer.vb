Partial Class frmSolteVan
    Inherits System.Windows.Forms.Form

    'フォームは Dispose をオーバーライドして、コンポーネント一覧をクリーンアップします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents cmn As System.Windows.Forms.ContextMenu
    Friend WithEvents btn抽出 As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents Radiobtn抽出 As System.Windows.Forms.RadioButton
    Friend WithEvents chkARIB As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkDRCS As System.Windows.Forms.CheckBox
    Friend WithEvents btnEnd As System.Windows.Forms.Button
    Friend WithEvents chkふりがな As System.Windows.Forms.CheckBox
    Friend WithEvents chk矢印 As System.Windows.Forms.CheckBox
    Friend WithEvents sb As System.Windows.Forms.StatusBar
    Friend WithEvents StatusBarPanelProgressBar As System.Windows.Forms.StatusBarPanel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtByte As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents btnARIBGaiji As System.Windows.Forms.Button
    Friend WithEvents btnGaiji As System.Windows.Forms.Button
    Friend WithEvents lblPID As System.Windows.Forms.Label
    Friend WithEvents lblPMT_PID As System.Windows.Forms.Label
    Friend WithEvents txtPMT_PID As System.Windows.Forms.TextBox
    Friend WithEvents txtPID As System.Windows.Forms.TextBox
    Friend WithEvents btnToolPL As System.Windows.Forms.Button
    Friend WithEvents btnOpenPL As System.Windows.Forms.Button
    Friend WithEvents btnExpPL As System.Windows.Forms.Button
    Friend WithEvents chkLogFile As System.Windows.Forms.CheckBox
    Friend WithEvents btnPLAYLIST As System.Windows.Forms.Button
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents btnToolLog As System.Windows.Forms.Button
    Friend WithEvents StatusBarPanelProcess As System.Windows.Forms.StatusBarPanel
    Friend WithEvents btnTool3 As System.Windows.Forms.Button
    Friend WithEvents btnTool2 As System.Windows.Forms.Button
    Friend WithEvents StatusBarPanelCount As System.Windows.Forms.StatusBarPanel
    Friend WithEvents btnExp1 As System.Windows.Forms.Button
    Friend WithEvents btnTool1 As System.Windows.Forms.Button
    Friend WithEvents btnOpen1 As System.Windows.Forms.Button
    Friend WithEvents btnOpen2 As System.Windows.Forms.Button
    Friend WithEvents btnExpLog As System.Windows.Forms.Button
    Friend WithEvents btnOpenLog As System.Windows.Forms.Button
    Friend WithEvents btnOpen3 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnExp2 As System.Windows.Forms.Button
    Friend WithEvents txtふりがな左 As System.Windows.Forms.TextBox
    Friend WithEvents txtふりがな右 As System.Windows.Forms.TextBox
    Friend WithEvents cbo矢印 As System.Windows.Forms.ComboBox
    Friend WithEvents cboCS As System.Windows.Forms.ComboBox
    Friend WithEvents chkHTML As System.Windows.Forms.CheckBox
    Friend WithEvents btnPLLIB As System.Windows.Forms.Button
    Friend WithEvents cboAPS As System.Windows.Forms.ComboBox
    Friend WithEvents cboData As System.Windows.Forms.ComboBox
    Friend WithEvents btnExp3 As System.Windows.Forms.Button
    Friend WithEvents cboCSI As System.Windows.Forms.ComboBox
    Friend WithEvents cboMSZ As System.Windows.Forms.ComboBox
    Friend WithEvents chkCS As System.Windows.Forms.CheckBox
    Friend WithEvents chkCSI As System.Windows.Forms.CheckBox
    Friend WithEvents lblMSZ As System.Windows.Forms.Label
    Friend WithEvents chkAPS As System.Windows.Forms.CheckBox
    Friend WithEvents btnOption As System.Windows.Forms.Button
    Friend WithEvents chkData As System.Windows.Forms.CheckBox

    'Windows フォーム デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSolteVan))
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.btn抽出 = New System.Windows.Forms.Button()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.btnTool1 = New System.Windows.Forms.Button()
        Me.cmn = New System.Windows.Forms.ContextMenu()
        Me.btnTool2 = New System.Windows.Forms.Button()
        Me.btnTool3 = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.Radiobtn抽出 = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnOpen1 = New System.Windows.Forms.Button()
        Me.btnOpen2 = New System.Windows.Forms.Button()
        Me.btnOpen3 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnOption = New System.Windows.Forms.Button()
        Me.txtふりがな右 = New System.Windows.Forms.TextBox()
        Me.txtふりがな左 = New System.Windows.Forms.TextBox()
        Me.cboCSI = New System.Windows.Forms.ComboBox()
        Me.chkAPS = New System.Windows.Forms.CheckBox()
        Me.chkふりがな = New System.Windows.Forms.CheckBox()
        Me.chk矢印 = New System.Windows.Forms.CheckBox()
        Me.chkCS = New System.Windows.Forms.CheckBox()
        Me.chkCSI = New System.Windows.Forms.CheckBox()
        Me.chkData = New System.Windows.Forms.CheckBox()
        Me.cboData = New System.Windows.Forms.ComboBox()
        Me.cboAPS = New System.Windows.Forms.ComboBox()
        Me.cboCS = New System.Windows.Forms.ComboBox()
        Me.cbo矢印 = New System.Windows.Forms.ComboBox()
        Me.lblMSZ = New System.Windows.Forms.Label()
        Me.cboMSZ = New System.Windows.Forms.ComboBox()
        Me.chkHTML = New System.Windows.Forms.CheckBox()
        Me.sb = New System.Windows.Forms.StatusBar()
        Me.StatusBarPanelProgressBar = New System.Windows.Forms.StatusBarPanel()
        Me.StatusBarPanelCount = New System.Windows.Forms.StatusBarPanel()
        Me.StatusBarPanelProcess = New System.Windows.Forms.StatusBarPanel()
        Me.btnExp1 = New System.Windows.Forms.Button()
        Me.btnExp2 = New System.Windows.Forms.Button()
        Me.btnExp3 = New System.Windows.Forms.Button()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.btnOpenLog = New System.Windows.Forms.Button()
        Me.btnExpLog = New System.Windows.Forms.Button()
        Me.btnToolLog = New System.Windows.Forms.Button()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.btnExpPL = New System.Windows.Forms.Button()
        Me.btnOpenPL = New System.Windows.Forms.Button()
        Me.btnToolPL = New System.Windows.Forms.Button()
        Me.btnPLAYLIST = New System.Windows.Forms.Button()
        Me.chkLogFile = New System.Windows.Forms.CheckBox()
        Me.txtPID = New System.Windows.Forms.TextBox()
        Me.txtPMT_PID = New System.Windows.Forms.TextBox()
        Me.lblPMT_PID = New System.Windows.Forms.Label()
        Me.lblPID = New System.Windows.Forms.Label()
        Me.btnGaiji = New System.Windows.Forms.Button()
        Me.btnARIBGaiji = New System.Windows.Forms.Button()
        Me.txtByte = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.chkDRCS = New System.Windows.Forms.CheckBox()
        Me.chkARIB = New System.Windows.Forms.CheckBox()
        Me.btnPLLIB = New System.Windows.Forms.Button()
        Me.GroupBox2.SuspendLayout()
        CType(Me.StatusBarPanelProgressBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanelCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanelProcess, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.AllowDrop = True
        Me.TextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Location = New System.Drawing.Point(136, 8)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(464, 19)
        Me.TextBox1.TabIndex = 4
        Me.TextBox1.Text = ""
        '
        'btn抽出
        '
        Me.btn抽出.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn抽出.Location = New System.Drawing.Point(696, 136)
        Me.btn抽出.Name = "btn抽出"
        Me.btn抽出.Size = New System.Drawing.Size(96, 84)
        Me.btn抽出.TabIndex = 50
        Me.btn抽出.Text = "抽　　出"
        '
        'TextBox2
        '
        Me.TextBox2.AllowDrop = True
        Me.TextBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox2.Location = New System.Drawing.Point(136, 56)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(496, 19)
        Me.TextBox2.TabIndex = 6
        Me.TextBox2.Text = ""
        '
        'TextBox3
        '
        Me.TextBox3.AllowDrop = True
        Me.TextBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox3.Location = New System.Drawing.Point(136, 104)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(496, 19)
        Me.TextBox3.TabIndex = 8
        Me.TextBox3.Text = ""
        '
        'btnTool1
        '
        Me.btnTool1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTool1.ContextMenu = Me.cmn
        Me.btnTool1.Location = New System.Drawing.Point(696, 8)
        Me.btnTool1.Name = "btnTool1"
        Me.btnTool1.Size = New System.Drawing.Size(96, 20)
        Me.btnTool1.TabIndex = 21
        Me.btnTool1.TabStop = False
        '
        'btnTool2
        '
        Me.btnTool2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTool2.ContextMenu = Me.cmn
        Me.btnTool2.Location = New System.Drawing.Point(696, 56)
        Me.btnTool2.Name = "btnTool2"
        Me.btnTool2.Size = New System.Drawing.Size(96, 20)
        Me.btnTool2.TabIndex = 23
        Me.btnTool2.TabStop = False
        '
        'btnTool3
        '
        Me.btnTool3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTool3.ContextMenu = Me.cmn
        Me.btnTool3.Location = New System.Drawing.Point(696, 104)
        Me.btnTool3.Name = "btnTool3"
        Me.btnTool3.Size = New System.Drawing.Size(96, 20)
        Me.btnTool3.TabIndex = 25
        Me.btnTool3.TabStop = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(0, 228)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(800, 23)
        Me.ProgressBar1.TabIndex = 3
        '
        'RadioButton2
        '
        Me.RadioButton2.Location = New System.Drawing.Point(72, 80)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(64, 24)
        Me.RadioButton2.TabIndex = 3
        Me.RadioButton2.Text = "↓"
        '
        'RadioButton3
        '
        Me.RadioButton3.Checked = True
        Me.RadioButton3.Location = New System.Drawing.Point(16, 12)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(48, 112)
        Me.RadioButton3.TabIndex = 1
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "┌─│　│　│　│　│　│　│　└→"
        '
        'Radiobtn抽出
        '
        Me.Radiobtn抽出.Location = New System.Drawing.Point(72, 32)
        Me.Radiobtn抽出.Name = "Radiobtn抽出"
        Me.Radiobtn抽出.Size = New System.Drawing.Size(64, 24)
        Me.Radiobtn抽出.TabIndex = 2
        Me.Radiobtn抽出.Text = "↓"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(64, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 23)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "入力ファイル"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(64, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 23)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "中間ファイル"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(64, 108)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 23)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "字幕ファイル"
        '
        'btnOpen1
        '
        Me.btnOpen1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOpen1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOpen1.Image = CType(resources.GetObject("btnOpen1.Image"), System.Drawing.Image)
        Me.btnOpen1.Location = New System.Drawing.Point(632, 8)
        Me.btnOpen1.Name = "btnOpen1"
        Me.btnOpen1.Size = New System.Drawing.Size(24, 20)
        Me.btnOpen1.TabIndex = 11
        '
        'btnOpen2
        '
        Me.btnOpen2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOpen2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOpen2.Image = CType(resources.GetObject("btnOpen2.Image"), System.Drawing.Image)
        Me.btnOpen2.Location = New System.Drawing.Point(632, 56)
        Me.btnOpen2.Name = "btnOpen2"
        Me.btnOpen2.Size = New System.Drawing.Size(24, 20)
        Me.btnOpen2.TabIndex = 13
        '
        'btnOpen3
        '
        Me.btnOpen3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOpen3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOpen3.Image = CType(resources.GetObject("btnOpen3.Image"), System.Drawing.Image)
        Me.btnOpen3.Location = New System.Drawing.Point(632, 104)
        Me.btnOpen3.Name = "btnOpen3"
        Me.btnOpen3.Size = New System.Drawing.Size(24, 20)
        Me.btnOpen3.TabIndex = 15
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnOption)
        Me.GroupBox2.Controls.Add(Me.txtふりがな右)
        Me.GroupBox2.Controls.Add(Me.txtふりがな左)
        Me.GroupBox2.Controls.Add(Me.cboCSI)
        Me.GroupBox2.Controls.Add(Me.chkAPS)
        Me.GroupBox2.Controls.Add(Me.chkふりがな)
        Me.GroupBox2.Controls.Add(Me.chk矢印)
        Me.GroupBox2.Controls.Add(Me.chkCS)
        Me.GroupBox2.Controls.Add(Me.chkCSI)
        Me.GroupBox2.Controls.Add(Me.chkData)
        Me.GroupBox2.Controls.Add(Me.cboData)
        Me.GroupBox2.Controls.Add(Me.cboAPS)
        Me.GroupBox2.Controls.Add(Me.cboCS)
        Me.GroupBox2.Controls.Add(Me.cbo矢印)
        Me.GroupBox2.Controls.Add(Me.lblMSZ)
        Me.GroupBox2.Controls.Add(Me.cboMSZ)
        Me.GroupBox2.Controls.Add(Me.chkHTML)
        Me.GroupBox2.Location = New System.Drawing.Point(16, 132)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(672, 60)
        Me.GroupBox2.TabIndex = 34
        Me.GroupBox2.TabStop = False
        '
        'btnOption
        '
        Me.btnOption.Location = New System.Drawing.Point(576, 32)
        Me.btnOption.Name = "btnOption"
        Me.btnOption.Size = New System.Drawing.Size(88, 20)
        Me.btnOption.TabIndex = 41
        Me.btnOption.Text = "詳細設定"
        '
        'txtふりがな右
        '
        Me.txtふりがな右.Location = New System.Drawing.Point(40, 32)
        Me.txtふりがな右.Name = "txtふりがな右"
        Me.txtふりがな右.Size = New System.Drawing.Size(24, 19)
        Me.txtふりがな右.TabIndex = 28
        Me.txtふりがな右.Text = ">"
        '
        'txtふりがな左
        '
        Me.txtふりがな左.Location = New System.Drawing.Point(8, 32)
        Me.txtふりがな左.Name = "txtふりがな左"
        Me.txtふりがな左.Size = New System.Drawing.Size(24, 19)
        Me.txtふりがな左.TabIndex = 27
        Me.txtふりがな左.Text = "<"
        '
        'cboCSI
        '
        Me.cboCSI.Items.AddRange(New Object() {"", "改行", "空行", "TAB", "半角空白", "全角空白", "[CSI]"})
        Me.cboCSI.Location = New System.Drawing.Point(336, 32)
        Me.cboCSI.Name = "cboCSI"
        Me.cboCSI.Size = New System.Drawing.Size(80, 20)
        Me.cboCSI.TabIndex = 36
        '
        'chkAPS
        '
        Me.chkAPS.Location = New System.Drawing.Point(248, 12)
        Me.chkAPS.Name = "chkAPS"
        Me.chkAPS.Size = New System.Drawing.Size(80, 20)
        Me.chkAPS.TabIndex = 33
        Me.chkAPS.Text = "APS (1C)"
        '
        'chkふりがな
        '
        Me.chkふりがな.Location = New System.Drawing.Point(8, 12)
        Me.chkふりがな.Name = "chkふりがな"
        Me.chkふりがな.Size = New System.Drawing.Size(64, 20)
        Me.chkふりがな.TabIndex = 26
        Me.chkふりがな.Text = "ふりがな"
        '
        'chk矢印
        '
        Me.chk矢印.Location = New System.Drawing.Point(72, 12)
        Me.chk矢印.Name = "chk矢印"
        Me.chk矢印.Size = New System.Drawing.Size(80, 20)
        Me.chk矢印.TabIndex = 29
        Me.chk矢印.Text = "⇒ (9201)"
        '
        'chkCS
        '
        Me.chkCS.Location = New System.Drawing.Point(160, 12)
        Me.chkCS.Name = "chkCS"
        Me.chkCS.Size = New System.Drawing.Size(80, 20)
        Me.chkCS.TabIndex = 31
        Me.chkCS.Text = "CS (0B)"
        '
        'chkCSI
        '
        Me.chkCSI.Location = New System.Drawing.Point(336, 12)
        Me.chkCSI.Name = "chkCSI"
        Me.chkCSI.Size = New System.Drawing.Size(80, 20)
        Me.chkCSI.TabIndex = 35
        Me.chkCSI.Text = "CSI (9B)"
        '
        'chkData
        '
        Me.chkData.Location = New System.Drawing.Point(424, 12)
        Me.chkData.Name = "chkData"
        Me.chkData.Size = New System.Drawing.Size(80, 20)
        Me.chkData.TabIndex = 36
        Me.chkData.Text = "データ終端"
        '
        'cboData
        '
        Me.cboData.Items.AddRange(New Object() {"", "改行", "空行", "TAB", "半角空白", "全角空白", "[終端]"})
        Me.cboData.Location = New System.Drawing.Point(424, 32)
        Me.cboData.Name = "cboData"
        Me.cboData.Size = New System.Drawing.Size(80, 20)
        Me.cboData.TabIndex = 37
        '
        'cboAPS
        '
        Me.cboAPS.Items.AddRange(New Object() {"", "改行", "空行", "TAB", "半角空白", "全角空白", "[APS]"})
        Me.cboAPS.Location = New System.Drawing.Point(248, 32)
        Me.cboAPS.Name = "cboAPS"
        Me.cboAPS.Size = New System.Drawing.Size(80, 20)
        Me.cboAPS.TabIndex = 34
        '
        'cboCS
        '
        Me.cboCS.Items.AddRange(New Object() {"", "改行", "空行", "TAB", "半角空白", "全角空白", "[CS]"})
        Me.cboCS.Location = New System.Drawing.Point(160, 32)
        Me.cboCS.Name = "cboCS"
        Me.cboCS.Size = New System.Drawing.Size(80, 20)
        Me.cboCS.TabIndex = 32
        '
        'cbo矢印
        '
        Me.cbo矢印.Items.AddRange(New Object() {"", "改行", "TAB", "半角空白", "全角空白", "ARIB外字"})
        Me.cbo矢印.Location = New System.Drawing.Point(72, 32)
        Me.cbo矢印.Name = "cbo矢印"
        Me.cbo矢印.Size = New System.Drawing.Size(80, 20)
        Me.cbo矢印.TabIndex = 30
        '
        'lblMSZ
        '
        Me.lblMSZ.Location = New System.Drawing.Point(512, 16)
        Me.lblMSZ.Name = "lblMSZ"
        Me.lblMSZ.Size = New System.Drawing.Size(64, 12)
        Me.lblMSZ.TabIndex = 38
        Me.lblMSZ.Text = "中型ｻｲｽﾞ"
        '
        'cboMSZ
        '
        Me.cboMSZ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMSZ.Items.AddRange(New Object() {"全角", "半角"})
        Me.cboMSZ.Location = New System.Drawing.Point(512, 32)
        Me.cboMSZ.Name = "cboMSZ"
        Me.cboMSZ.Size = New System.Drawing.Size(56, 20)
        Me.cboMSZ.TabIndex = 39
        '
        'chkHTML
        '
        Me.chkHTML.Location = New System.Drawing.Point(576, 12)
        Me.chkHTML.Name = "chkHTML"
        Me.chkHTML.Size = New System.Drawing.Size(80, 20)
        Me.chkHTML.TabIndex = 40
        Me.chkHTML.Text = "HTML出力"
        '
        'sb
        '
        Me.sb.Location = New System.Drawing.Point(0, 232)
        Me.sb.Name = "sb"
        Me.sb.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanelProgressBar, Me.StatusBarPanelCount, Me.StatusBarPanelProcess})
        Me.sb.ShowPanels = True
        Me.sb.Size = New System.Drawing.Size(800, 22)
        Me.sb.TabIndex = 16
        '
        'StatusBarPanelProgressBar
        '
        Me.StatusBarPanelProgressBar.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarPanelProgressBar.MinWidth = 100
        Me.StatusBarPanelProgressBar.Style = System.Windows.Forms.StatusBarPanelStyle.OwnerDraw
        Me.StatusBarPanelProgressBar.Width = 604
        '
        'StatusBarPanelCount
        '
        Me.StatusBarPanelCount.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.StatusBarPanelCount.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.StatusBarPanelCount.MinWidth = 80
        Me.StatusBarPanelCount.Width = 80
        '
        'StatusBarPanelProcess
        '
        Me.StatusBarPanelProcess.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.StatusBarPanelProcess.MinWidth = 100
        '
        'btnExp1
        '
        Me.btnExp1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExp1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnExp1.Image = CType(resources.GetObject("btnExp1.Image"), System.Drawing.Image)
        Me.btnExp1.Location = New System.Drawing.Point(664, 8)
        Me.btnExp1.Name = "btnExp1"
        Me.btnExp1.Size = New System.Drawing.Size(24, 20)
        Me.btnExp1.TabIndex = 16
        Me.btnExp1.TabStop = False
        Me.btnExp1.Tag = ""
        Me.btnExp1.Text = "..."
        '
        'btnExp2
        '
        Me.btnExp2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExp2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnExp2.Image = CType(resources.GetObject("btnExp2.Image"), System.Drawing.Image)
        Me.btnExp2.Location = New System.Drawing.Point(664, 56)
        Me.btnExp2.Name = "btnExp2"
        Me.btnExp2.Size = New System.Drawing.Size(24, 20)
        Me.btnExp2.TabIndex = 18
        Me.btnExp2.TabStop = False
        Me.btnExp2.Tag = ""
        Me.btnExp2.Text = "..."
        '
        'btnExp3
        '
        Me.btnExp3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExp3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnExp3.Image = CType(resources.GetObject("btnExp3.Image"), System.Drawing.Image)
        Me.btnExp3.Location = New System.Drawing.Point(664, 104)
        Me.btnExp3.Name = "btnExp3"
        Me.btnExp3.Size = New System.Drawing.Size(24, 20)
        Me.btnExp3.TabIndex = 20
        Me.btnExp3.TabStop = False
        Me.btnExp3.Tag = ""
        Me.btnExp3.Text = "..."
        '
        'TextBox4
        '
        Me.TextBox4.AllowDrop = True
        Me.TextBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox4.Location = New System.Drawing.Point(136, 80)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(432, 19)
        Me.TextBox4.TabIndex = 7
        Me.TextBox4.Text = ""
        '
        'btnOpenLog
        '
        Me.btnOpenLog.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOpenLog.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOpenLog.Image = CType(resources.GetObject("btnOpenLog.Image"), System.Drawing.Image)
        Me.btnOpenLog.Location = New System.Drawing.Point(632, 80)
        Me.btnOpenLog.Name = "btnOpenLog"
        Me.btnOpenLog.Size = New System.Drawing.Size(24, 20)
        Me.btnOpenLog.TabIndex = 14
        '
        'btnExpLog
        '
        Me.btnExpLog.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExpLog.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnExpLog.Image = CType(resources.GetObject("btnExpLog.Image"), System.Drawing.Image)
        Me.btnExpLog.Location = New System.Drawing.Point(664, 80)
        Me.btnExpLog.Name = "btnExpLog"
        Me.btnExpLog.Size = New System.Drawing.Size(24, 20)
        Me.btnExpLog.TabIndex = 19
        Me.btnExpLog.TabStop = False
        Me.btnExpLog.Tag = ""
        Me.btnExpLog.Text = "..."
        '
        'btnToolLog
        '
        Me.btnToolLog.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnToolLog.ContextMenu = Me.cmn
        Me.btnToolLog.Location = New System.Drawing.Point(696, 80)
        Me.btnToolLog.Name = "btnToolLog"
        Me.btnToolLog.Size = New System.Drawing.Size(96, 20)
        Me.btnToolLog.TabIndex = 24
        Me.btnToolLog.TabStop = False
        '
        'TextBox5
        '
        Me.TextBox5.AllowDrop = True
        Me.TextBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox5.Location = New System.Drawing.Point(136, 32)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(432, 19)
        Me.TextBox5.TabIndex = 5
        Me.TextBox5.Text = ""
        '
        'btnExpPL
        '
        Me.btnExpPL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExpPL.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnExpPL.Image = CType(resources.GetObject("btnExpPL.Image"), System.Drawing.Image)
        Me.btnExpPL.Location = New System.Drawing.Point(664, 32)
        Me.btnExpPL.Name = "btnExpPL"
        Me.btnExpPL.Size = New System.Drawing.Size(24, 20)
        Me.btnExpPL.TabIndex = 17
        Me.btnExpPL.TabStop = False
        Me.btnExpPL.Tag = ""
        Me.btnExpPL.Text = "..."
        '
        'btnOpenPL
        '
        Me.btnOpenPL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOpenPL.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOpenPL.Image = CType(resources.GetObject("btnOpenPL.Image"), System.Drawing.Image)
        Me.btnOpenPL.Location = New System.Drawing.Point(632, 32)
        Me.btnOpenPL.Name = "btnOpenPL"
        Me.btnOpenPL.Size = New System.Drawing.Size(24, 20)
        Me.btnOpenPL.TabIndex = 12
        '
        'btnToolPL
        '
        Me.btnToolPL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnToolPL.ContextMenu = Me.cmn
        Me.btnToolPL.Location = New System.Drawing.Point(696, 32)
        Me.btnToolPL.Name = "btnToolPL"
        Me.btnToolPL.Size = New System.Drawing.Size(96, 20)
        Me.btnToolPL.TabIndex = 22
        Me.btnToolPL.TabStop = False
        '
        'btnPLAYLIST
        '
        Me.btnPLAYLIST.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPLAYLIST.Location = New System.Drawing.Point(568, 32)
        Me.btnPLAYLIST.Name = "btnPLAYLIST"
        Me.btnPLAYLIST.Size = New System.Drawing.Size(64, 20)
        Me.btnPLAYLIST.TabIndex = 9
        Me.btnPLAYLIST.TabStop = False
        Me.btnPLAYLIST.Text = "番組情報"
        '
        'chkLogFile
        '
        Me.chkLogFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkLogFile.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkLogFile.Checked = True
        Me.chkLogFile.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLogFile.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkLogFile.Location = New System.Drawing.Point(568, 80)
        Me.chkLogFile.Name = "chkLogFile"
        Me.chkLogFile.Size = New System.Drawing.Size(64, 20)
        Me.chkLogFile.TabIndex = 10
        Me.chkLogFile.TabStop = False
        Me.chkLogFile.Text = "ログファイル"
        Me.chkLogFile.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPID
        '
        Me.txtPID.Location = New System.Drawing.Point(288, 200)
        Me.txtPID.Name = "txtPID"
        Me.txtPID.ReadOnly = True
        Me.txtPID.Size = New System.Drawing.Size(40, 19)
        Me.txtPID.TabIndex = 44
        Me.txtPID.TabStop = False
        Me.txtPID.Text = ""
        Me.txtPID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtPMT_PID
        '
        Me.txtPMT_PID.Location = New System.Drawing.Point(192, 200)
        Me.txtPMT_PID.Name = "txtPMT_PID"
        Me.txtPMT_PID.ReadOnly = True
        Me.txtPMT_PID.Size = New System.Drawing.Size(40, 19)
        Me.txtPMT_PID.TabIndex = 43
        Me.txtPMT_PID.TabStop = False
        Me.txtPMT_PID.Text = ""
        Me.txtPMT_PID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblPMT_PID
        '
        Me.lblPMT_PID.Location = New System.Drawing.Point(136, 204)
        Me.lblPMT_PID.Name = "lblPMT_PID"
        Me.lblPMT_PID.Size = New System.Drawing.Size(56, 16)
        Me.lblPMT_PID.TabIndex = 35
        Me.lblPMT_PID.Text = "PMT PID"
        Me.lblPMT_PID.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPID
        '
        Me.lblPID.Location = New System.Drawing.Point(232, 204)
        Me.lblPID.Name = "lblPID"
        Me.lblPID.Size = New System.Drawing.Size(56, 16)
        Me.lblPID.TabIndex = 36
        Me.lblPID.Text = "字幕PID"
        Me.lblPID.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnGaiji
        '
        Me.btnGaiji.Location = New System.Drawing.Point(480, 200)
        Me.btnGaiji.Name = "btnGaiji"
        Me.btnGaiji.Size = New System.Drawing.Size(96, 20)
        Me.btnGaiji.TabIndex = 48
        Me.btnGaiji.Text = "DRCS 外字"
        '
        'btnARIBGaiji
        '
        Me.btnARIBGaiji.Location = New System.Drawing.Point(360, 200)
        Me.btnARIBGaiji.Name = "btnARIBGaiji"
        Me.btnARIBGaiji.Size = New System.Drawing.Size(96, 20)
        Me.btnARIBGaiji.TabIndex = 46
        Me.btnARIBGaiji.Text = "ARIB 外字"
        '
        'txtByte
        '
        Me.txtByte.Location = New System.Drawing.Point(96, 200)
        Me.txtByte.Name = "txtByte"
        Me.txtByte.ReadOnly = True
        Me.txtByte.Size = New System.Drawing.Size(40, 19)
        Me.txtByte.TabIndex = 42
        Me.txtByte.TabStop = False
        Me.txtByte.Text = ""
        Me.txtByte.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 204)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 16)
        Me.Label4.TabIndex = 35
        Me.Label4.Text = "パケットバイト数"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnEnd
        '
        Me.btnEnd.Location = New System.Drawing.Point(592, 200)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(96, 20)
        Me.btnEnd.TabIndex = 49
        Me.btnEnd.Text = "終了"
        '
        'chkDRCS
        '
        Me.chkDRCS.Checked = True
        Me.chkDRCS.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDRCS.Location = New System.Drawing.Point(464, 196)
        Me.chkDRCS.Name = "chkDRCS"
        Me.chkDRCS.Size = New System.Drawing.Size(16, 24)
        Me.chkDRCS.TabIndex = 47
        Me.chkDRCS.TabStop = False
        '
        'chkARIB
        '
        Me.chkARIB.Checked = True
        Me.chkARIB.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkARIB.Location = New System.Drawing.Point(344, 196)
        Me.chkARIB.Name = "chkARIB"
        Me.chkARIB.Size = New System.Drawing.Size(16, 24)
        Me.chkARIB.TabIndex = 45
        Me.chkARIB.TabStop = False
        '
        'btnPLLIB
        '
        Me.btnPLLIB.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPLLIB.Image = CType(resources.GetObject("btnPLLIB.Image"), System.Drawing.Image)
        Me.btnPLLIB.Location = New System.Drawing.Point(600, 8)
        Me.btnPLLIB.Name = "btnPLLIB"
        Me.btnPLLIB.Size = New System.Drawing.Size(32, 20)
        Me.btnPLLIB.TabIndex = 9
        Me.btnPLLIB.TabStop = False
        '
        'frmSolteVan
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(800, 254)
        Me.Controls.Add(Me.btnPLLIB)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.sb)
        Me.Controls.Add(Me.RadioButton3)
        Me.Controls.Add(Me.chkARIB)
        Me.Controls.Add(Me.chkDRCS)
        Me.Controls.Add(Me.txtPID)
        Me.Controls.Add(Me.txtPMT_PID)
        Me.Controls.Add(Me.txtByte)
        Me.Controls.Add(Me.chkLogFile)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.btn抽出)
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.Radiobtn抽出)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnPLAYLIST)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.lblPID)
        Me.Controls.Add(Me.lblPMT_PID)
        Me.Controls.Add(Me.btnGaiji)
        Me.Controls.Add(Me.btnARIBGaiji)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.btnTool1)
        Me.Controls.Add(Me.btnTool2)
        Me.Controls.Add(Me.btnTool3)
        Me.Controls.Add(Me.btnToolLog)
        Me.Controls.Add(Me.btnToolPL)
        Me.Controls.Add(Me.btnOpen1)
        Me.Controls.Add(Me.btnOpen2)
        Me.Controls.Add(Me.btnOpen3)
        Me.Controls.Add(Me.btnExp1)
        Me.Controls.Add(Me.btnExp2)
        Me.Controls.Add(Me.btnExp3)
        Me.Controls.Add(Me.btnOpenLog)
        Me.Controls.Add(Me.btnExpLog)
        Me.Controls.Add(Me.btnExpPL)
        Me.Controls.Add(Me.btnOpenPL)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSolteVan"
        Me.Text = "字幕抽出ツール 【C-Cats】 (Caption Capture for mpeg2-TS) ver.0.42"
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.StatusBarPanelProgressBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanelCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanelProcess, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
