Partial Class frmGaiji
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents chkOutput As System.Windows.Forms.CheckBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents picGaiji As System.Windows.Forms.PictureBox
    Friend WithEvents txtGaijiName As System.Windows.Forms.TextBox
    Friend WithEvents txtGaijiText As System.Windows.Forms.TextBox
    Friend WithEvents txtHash As System.Windows.Forms.TextBox
    Friend WithEvents btnPrev As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents chkAll As System.Windows.Forms.CheckBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtGaijiName = New System.Windows.Forms.TextBox()
        Me.picGaiji = New System.Windows.Forms.PictureBox()
        Me.txtGaijiText = New System.Windows.Forms.TextBox()
        Me.btnPrev = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.chkOutput = New System.Windows.Forms.CheckBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtHash = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkAll = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'txtGaijiName
        '
        Me.txtGaijiName.Location = New System.Drawing.Point(48, 24)
        Me.txtGaijiName.Name = "txtGaijiName"
        Me.txtGaijiName.ReadOnly = True
        Me.txtGaijiName.TabIndex = 0
        Me.txtGaijiName.TabStop = False
        Me.txtGaijiName.Text = ""
        '
        'picGaiji
        '
        Me.picGaiji.Location = New System.Drawing.Point(8, 8)
        Me.picGaiji.Name = "picGaiji"
        Me.picGaiji.Size = New System.Drawing.Size(36, 36)
        Me.picGaiji.TabIndex = 1
        Me.picGaiji.TabStop = False
        '
        'txtGaijiText
        '
        Me.txtGaijiText.Location = New System.Drawing.Point(152, 24)
        Me.txtGaijiText.Name = "txtGaijiText"
        Me.txtGaijiText.TabIndex = 1
        Me.txtGaijiText.Text = ""
        '
        'btnPrev
        '
        Me.btnPrev.Location = New System.Drawing.Point(8, 72)
        Me.btnPrev.Name = "btnPrev"
        Me.btnPrev.TabIndex = 4
        Me.btnPrev.Text = "＜"
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(88, 72)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.TabIndex = 5
        Me.btnNext.Text = "＞"
        '
        'chkOutput
        '
        Me.chkOutput.Location = New System.Drawing.Point(256, 24)
        Me.chkOutput.Name = "chkOutput"
        Me.chkOutput.Size = New System.Drawing.Size(48, 24)
        Me.chkOutput.TabIndex = 2
        Me.chkOutput.Text = "出力"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(168, 72)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "ｷｬﾝｾﾙ"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(248, 72)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "保存"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(48, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 16)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "代用字省略時表記"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(152, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 16)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "代用字"
        '
        'txtHash
        '
        Me.txtHash.Font = New System.Drawing.Font("ＭＳ ゴシック", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtHash.Location = New System.Drawing.Point(88, 48)
        Me.txtHash.Name = "txtHash"
        Me.txtHash.ReadOnly = True
        Me.txtHash.Size = New System.Drawing.Size(232, 21)
        Me.txtHash.TabIndex = 3
        Me.txtHash.TabStop = False
        Me.txtHash.Text = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 52)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 16)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "ハッシュコード"
        '
        'chkAll
        '
        Me.chkAll.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkAll.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkAll.Location = New System.Drawing.Point(256, 4)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Size = New System.Drawing.Size(64, 20)
        Me.chkAll.TabIndex = 8
        Me.chkAll.Text = "全て表示"
        Me.chkAll.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmGaiji
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(328, 102)
        Me.Controls.Add(Me.chkAll)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnPrev)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkOutput)
        Me.Controls.Add(Me.picGaiji)
        Me.Controls.Add(Me.txtGaijiName)
        Me.Controls.Add(Me.txtGaijiText)
        Me.Controls.Add(Me.txtHash)
        Me.Controls.Add(Me.Label3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmGaiji"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "【C-Cats】 DRCS 外字"
        Me.ResumeLayout(False)

    End Sub

End Class
