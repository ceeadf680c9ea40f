<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.txtPi = New System.Windows.Forms.TextBox
        Me.btnStart = New System.Windows.Forms.Button
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker
        Me.lblPrompt = New System.Windows.Forms.Label
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FilefToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AgainAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CloseCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.情報IToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MyMemoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ReferenceRToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtPi
        '
        Me.txtPi.Location = New System.Drawing.Point(37, 139)
        Me.txtPi.Multiline = True
        Me.txtPi.Name = "txtPi"
        Me.txtPi.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPi.Size = New System.Drawing.Size(347, 314)
        Me.txtPi.TabIndex = 8
        '
        'btnStart
        '
        Me.btnStart.Location = New System.Drawing.Point(37, 94)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(75, 23)
        Me.btnStart.TabIndex = 7
        Me.btnStart.Text = "計算開始"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'BackgroundWorker1
        '
        '
        'lblPrompt
        '
        Me.lblPrompt.AutoSize = True
        Me.lblPrompt.Location = New System.Drawing.Point(37, 43)
        Me.lblPrompt.Name = "lblPrompt"
        Me.lblPrompt.Size = New System.Drawing.Size(53, 12)
        Me.lblPrompt.TabIndex = 14
        Me.lblPrompt.Text = "lblPrompt"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FilefToolStripMenuItem, Me.情報IToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(420, 26)
        Me.MenuStrip1.TabIndex = 15
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FilefToolStripMenuItem
        '
        Me.FilefToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AgainAToolStripMenuItem, Me.CloseCToolStripMenuItem})
        Me.FilefToolStripMenuItem.Name = "FilefToolStripMenuItem"
        Me.FilefToolStripMenuItem.Size = New System.Drawing.Size(85, 22)
        Me.FilefToolStripMenuItem.Text = "ファイル(&F)"
        '
        'AgainAToolStripMenuItem
        '
        Me.AgainAToolStripMenuItem.Name = "AgainAToolStripMenuItem"
        Me.AgainAToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.AgainAToolStripMenuItem.Text = "もう一度(&A)"
        '
        'CloseCToolStripMenuItem
        '
        Me.CloseCToolStripMenuItem.Name = "CloseCToolStripMenuItem"
        Me.CloseCToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.CloseCToolStripMenuItem.Text = "閉じる(&C)"
        '
        '情報IToolStripMenuItem
        '
        Me.情報IToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MyMemoToolStripMenuItem, Me.ReferenceRToolStripMenuItem})
        Me.情報IToolStripMenuItem.Name = "情報IToolStripMenuItem"
        Me.情報IToolStripMenuItem.Size = New System.Drawing.Size(59, 22)
        Me.情報IToolStripMenuItem.Text = "情報(&I)"
        '
        'MyMemoToolStripMenuItem
        '
        Me.MyMemoToolStripMenuItem.Name = "MyMemoToolStripMenuItem"
        Me.MyMemoToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.MyMemoToolStripMenuItem.Text = "覚書(&M)"
        '
        'ReferenceRToolStripMenuItem
        '
        Me.ReferenceRToolStripMenuItem.Name = "ReferenceRToolStripMenuItem"
        Me.ReferenceRToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.ReferenceRToolStripMenuItem.Text = "参考文献(&R)"
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"　　　　１００桁", "　　　１０００桁", "　　　５０００桁", "　　１００００桁", "　　５００００桁", "　　　　１０万桁", "　　　　５０万桁", "　　　１００万桁"})
        Me.ComboBox1.Location = New System.Drawing.Point(39, 58)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(93, 20)
        Me.ComboBox1.TabIndex = 16
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 490)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.lblPrompt)
        Me.Controls.Add(Me.txtPi)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.Text = "マチンの円周率"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtPi As System.Windows.Forms.TextBox
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblPrompt As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FilefToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AgainAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 情報IToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MyMemoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReferenceRToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseCToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox

End Class
