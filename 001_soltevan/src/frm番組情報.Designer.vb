<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm番組情報
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents txt番組情報 As System.Windows.Forms.TextBox

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txt番組情報 = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'txt番組情報
        '
        Me.txt番組情報.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt番組情報.BackColor = System.Drawing.Color.White
        Me.txt番組情報.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt番組情報.Location = New System.Drawing.Point(0, 0)
        Me.txt番組情報.Multiline = True
        Me.txt番組情報.Name = "txt番組情報"
        Me.txt番組情報.ReadOnly = True
        Me.txt番組情報.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt番組情報.Size = New System.Drawing.Size(388, 116)
        Me.txt番組情報.TabIndex = 0
        Me.txt番組情報.Text = ""
        '
        'frm番組情報
        '
        Me.AllowDrop = True
        Me.ClientSize = New System.Drawing.Size(384, 114)
        Me.Controls.Add(Me.txt番組情報)
        Me.Name = "frm番組情報"
        Me.Opacity = 0.9
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "番組情報"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

End Class
