<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form は、Dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.BT_WordIVSSearch = New System.Windows.Forms.Button()
        Me.BT_End = New System.Windows.Forms.Button()
        Me.BT_WordClose = New System.Windows.Forms.Button()
        Me.BT_WordOpen = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.LB_Manual = New System.Windows.Forms.Label()
        Me.LB_Unicode = New System.Windows.Forms.Label()
        Me.TB_Unicode = New System.Windows.Forms.TextBox()
        Me.TB_BaseCode = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TB_MJNumber = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.BT_UnicodeToMJNum = New System.Windows.Forms.Button()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.ListBox2 = New System.Windows.Forms.ListBox()
        Me.TB_ClickCharacter = New System.Windows.Forms.TextBox()
        Me.LLabel_Version = New System.Windows.Forms.LinkLabel()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSM_CharacterCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.BT_WordIVSSearch)
        Me.GroupBox1.Controls.Add(Me.BT_End)
        Me.GroupBox1.Controls.Add(Me.BT_WordClose)
        Me.GroupBox1.Controls.Add(Me.BT_WordOpen)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 0)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(456, 83)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'BT_WordIVSSearch
        '
        Me.BT_WordIVSSearch.Font = New System.Drawing.Font("Yu Gothic UI Semibold", 11.25!, System.Drawing.FontStyle.Bold)
        Me.BT_WordIVSSearch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BT_WordIVSSearch.Location = New System.Drawing.Point(127, 21)
        Me.BT_WordIVSSearch.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BT_WordIVSSearch.Name = "BT_WordIVSSearch"
        Me.BT_WordIVSSearch.Size = New System.Drawing.Size(120, 48)
        Me.BT_WordIVSSearch.TabIndex = 114
        Me.BT_WordIVSSearch.Text = "検索"
        Me.BT_WordIVSSearch.UseVisualStyleBackColor = False
        '
        'BT_End
        '
        Me.BT_End.Font = New System.Drawing.Font("Yu Gothic UI", 11.25!)
        Me.BT_End.Location = New System.Drawing.Point(359, 21)
        Me.BT_End.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BT_End.Name = "BT_End"
        Me.BT_End.Size = New System.Drawing.Size(80, 48)
        Me.BT_End.TabIndex = 2
        Me.BT_End.Text = "終了"
        Me.BT_End.UseVisualStyleBackColor = True
        '
        'BT_WordClose
        '
        Me.BT_WordClose.Font = New System.Drawing.Font("Yu Gothic UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BT_WordClose.Location = New System.Drawing.Point(275, 21)
        Me.BT_WordClose.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BT_WordClose.Name = "BT_WordClose"
        Me.BT_WordClose.Size = New System.Drawing.Size(80, 48)
        Me.BT_WordClose.TabIndex = 1
        Me.BT_WordClose.Text = "閉じる"
        Me.BT_WordClose.UseVisualStyleBackColor = True
        '
        'BT_WordOpen
        '
        Me.BT_WordOpen.Font = New System.Drawing.Font("Yu Gothic UI", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BT_WordOpen.Location = New System.Drawing.Point(16, 21)
        Me.BT_WordOpen.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BT_WordOpen.Name = "BT_WordOpen"
        Me.BT_WordOpen.Size = New System.Drawing.Size(80, 48)
        Me.BT_WordOpen.TabIndex = 0
        Me.BT_WordOpen.Text = "開く"
        Me.BT_WordOpen.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel1.Location = New System.Drawing.Point(10, 132)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(455, 497)
        Me.Panel1.TabIndex = 115
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 139.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 293.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.LB_Manual, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 20
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 99.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 99.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 99.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 99.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 99.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 99.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 99.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 99.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 99.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 99.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 99.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 99.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 99.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 99.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 99.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 99.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 99.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 99.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 99.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 99.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(427, 499)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'LB_Manual
        '
        Me.LB_Manual.Font = New System.Drawing.Font("Yu Gothic UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LB_Manual.Location = New System.Drawing.Point(3, 0)
        Me.LB_Manual.Name = "LB_Manual"
        Me.LB_Manual.Size = New System.Drawing.Size(133, 99)
        Me.LB_Manual.TabIndex = 127
        Me.LB_Manual.Text = resources.GetString("LB_Manual.Text")
        '
        'LB_Unicode
        '
        Me.LB_Unicode.AutoSize = True
        Me.LB_Unicode.Location = New System.Drawing.Point(519, 41)
        Me.LB_Unicode.Name = "LB_Unicode"
        Me.LB_Unicode.Size = New System.Drawing.Size(86, 20)
        Me.LB_Unicode.TabIndex = 115
        Me.LB_Unicode.Text = "LB_Unicode"
        '
        'TB_Unicode
        '
        Me.TB_Unicode.BackColor = System.Drawing.SystemColors.Control
        Me.TB_Unicode.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TB_Unicode.Font = New System.Drawing.Font("Consolas", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_Unicode.ForeColor = System.Drawing.Color.Blue
        Me.TB_Unicode.Location = New System.Drawing.Point(47, 91)
        Me.TB_Unicode.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TB_Unicode.Name = "TB_Unicode"
        Me.TB_Unicode.Size = New System.Drawing.Size(293, 28)
        Me.TB_Unicode.TabIndex = 116
        Me.TB_Unicode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_BaseCode
        '
        Me.TB_BaseCode.Font = New System.Drawing.Font("Consolas", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_BaseCode.Location = New System.Drawing.Point(613, 131)
        Me.TB_BaseCode.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TB_BaseCode.Name = "TB_BaseCode"
        Me.TB_BaseCode.Size = New System.Drawing.Size(210, 35)
        Me.TB_BaseCode.TabIndex = 118
        Me.TB_BaseCode.Text = "[845B]"
        Me.TB_BaseCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Yu Gothic UI", 10.8!)
        Me.Label3.Location = New System.Drawing.Point(490, 141)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 25)
        Me.Label3.TabIndex = 117
        Me.Label3.Text = "Base Code"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Yu Gothic UI", 10.8!)
        Me.Label2.Location = New System.Drawing.Point(490, 92)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 25)
        Me.Label2.TabIndex = 119
        Me.Label2.Text = "Unicode"
        '
        'TB_MJNumber
        '
        Me.TB_MJNumber.Font = New System.Drawing.Font("Consolas", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TB_MJNumber.Location = New System.Drawing.Point(613, 179)
        Me.TB_MJNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TB_MJNumber.Name = "TB_MJNumber"
        Me.TB_MJNumber.Size = New System.Drawing.Size(210, 35)
        Me.TB_MJNumber.TabIndex = 121
        Me.TB_MJNumber.Text = "MJ000001"
        Me.TB_MJNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Yu Gothic UI", 10.8!)
        Me.Label5.Location = New System.Drawing.Point(490, 185)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(124, 25)
        Me.Label5.TabIndex = 120
        Me.Label5.Text = "MJ文字図形名"
        '
        'BT_UnicodeToMJNum
        '
        Me.BT_UnicodeToMJNum.Font = New System.Drawing.Font("Yu Gothic UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BT_UnicodeToMJNum.Location = New System.Drawing.Point(613, 227)
        Me.BT_UnicodeToMJNum.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BT_UnicodeToMJNum.Name = "BT_UnicodeToMJNum"
        Me.BT_UnicodeToMJNum.Size = New System.Drawing.Size(210, 56)
        Me.BT_UnicodeToMJNum.TabIndex = 122
        Me.BT_UnicodeToMJNum.Text = "UnicodeToMJNum"
        Me.BT_UnicodeToMJNum.UseVisualStyleBackColor = True
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("Yu Gothic UI", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 23
        Me.ListBox1.Location = New System.Drawing.Point(490, 307)
        Me.ListBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(501, 27)
        Me.ListBox1.TabIndex = 123
        '
        'ListBox2
        '
        Me.ListBox2.Font = New System.Drawing.Font("Yu Gothic UI", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.ItemHeight = 23
        Me.ListBox2.Location = New System.Drawing.Point(490, 440)
        Me.ListBox2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(501, 27)
        Me.ListBox2.TabIndex = 124
        '
        'TB_ClickCharacter
        '
        Me.TB_ClickCharacter.Font = New System.Drawing.Font("DWPI明朝", 48.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TB_ClickCharacter.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.TB_ClickCharacter.Location = New System.Drawing.Point(507, 613)
        Me.TB_ClickCharacter.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TB_ClickCharacter.Multiline = True
        Me.TB_ClickCharacter.Name = "TB_ClickCharacter"
        Me.TB_ClickCharacter.Size = New System.Drawing.Size(148, 121)
        Me.TB_ClickCharacter.TabIndex = 125
        '
        'LLabel_Version
        '
        Me.LLabel_Version.AutoSize = True
        Me.LLabel_Version.Location = New System.Drawing.Point(357, 93)
        Me.LLabel_Version.Name = "LLabel_Version"
        Me.LLabel_Version.Size = New System.Drawing.Size(93, 20)
        Me.LLabel_Version.TabIndex = 127
        Me.LLabel_Version.TabStop = True
        Me.LLabel_Version.Text = "バージョン情報"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSM_CharacterCopy})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(154, 28)
        '
        'TSM_CharacterCopy
        '
        Me.TSM_CharacterCopy.Name = "TSM_CharacterCopy"
        Me.TSM_CharacterCopy.Size = New System.Drawing.Size(153, 24)
        Me.TSM_CharacterCopy.Text = "コピー (文字)"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(474, 641)
        Me.Controls.Add(Me.LLabel_Version)
        Me.Controls.Add(Me.TB_ClickCharacter)
        Me.Controls.Add(Me.ListBox2)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.BT_UnicodeToMJNum)
        Me.Controls.Add(Me.TB_MJNumber)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TB_BaseCode)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TB_Unicode)
        Me.Controls.Add(Me.LB_Unicode)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.Text = "Word 異体字入力ツール 2.01"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents BT_End As Button
    Friend WithEvents BT_WordClose As Button
    Friend WithEvents BT_WordOpen As Button
    Friend WithEvents BT_WordIVSSearch As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents LB_Unicode As Label
    Friend WithEvents TB_Unicode As TextBox
    Friend WithEvents TB_BaseCode As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents TB_MJNumber As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents BT_UnicodeToMJNum As Button
    Friend WithEvents ListBox1 As ListBox
    Friend WithEvents ListBox2 As ListBox
    Friend WithEvents TB_ClickCharacter As TextBox
    Friend WithEvents LLabel_Version As LinkLabel
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents TSM_CharacterCopy As ToolStripMenuItem
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents LB_Manual As Label
End Class
