<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Version
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LB_Version = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'LB_Version
        '
        Me.LB_Version.AutoSize = True
        Me.LB_Version.Font = New System.Drawing.Font("Yu Gothic UI", 12.0!)
        Me.LB_Version.Location = New System.Drawing.Point(24, 24)
        Me.LB_Version.Name = "LB_Version"
        Me.LB_Version.Text = "Word 異体字入力ツール 2.01"
        '
        'Form_Version
        '
        Me.ClientSize = New System.Drawing.Size(320, 80)
        Me.Controls.Add(Me.LB_Version)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_Version"
        Me.Text = "バージョン情報"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LB_Version As Label
End Class
