<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCapture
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCapture))
        Me.CmdAll = New System.Windows.Forms.Button()
        Me.CmdForm = New System.Windows.Forms.Button()
        Me.CmdClose = New System.Windows.Forms.Button()
        Me.objToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.CmdMSPaint = New System.Windows.Forms.Button()
        Me.ChkPaint = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'CmdAll
        '
        Me.CmdAll.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmdAll.Location = New System.Drawing.Point(3, 5)
        Me.CmdAll.Name = "CmdAll"
        Me.CmdAll.Size = New System.Drawing.Size(36, 21)
        Me.CmdAll.TabIndex = 0
        Me.CmdAll.TabStop = False
        Me.CmdAll.Text = "All"
        Me.objToolTip.SetToolTip(Me.CmdAll, "全体をキャプチャーします")
        Me.CmdAll.UseVisualStyleBackColor = True
        '
        'CmdForm
        '
        Me.CmdForm.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmdForm.Location = New System.Drawing.Point(42, 5)
        Me.CmdForm.Name = "CmdForm"
        Me.CmdForm.Size = New System.Drawing.Size(36, 21)
        Me.CmdForm.TabIndex = 1
        Me.CmdForm.TabStop = False
        Me.CmdForm.Text = "Act"
        Me.objToolTip.SetToolTip(Me.CmdForm, "カレントをキャプチャーします")
        Me.CmdForm.UseVisualStyleBackColor = True
        '
        'CmdClose
        '
        Me.CmdClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CmdClose.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmdClose.Location = New System.Drawing.Point(100, 5)
        Me.CmdClose.Name = "CmdClose"
        Me.CmdClose.Size = New System.Drawing.Size(21, 21)
        Me.CmdClose.TabIndex = 2
        Me.CmdClose.TabStop = False
        Me.CmdClose.Text = "e"
        Me.objToolTip.SetToolTip(Me.CmdClose, "終わるよ")
        Me.CmdClose.UseVisualStyleBackColor = False
        '
        'CmdMSPaint
        '
        Me.CmdMSPaint.Location = New System.Drawing.Point(80, 5)
        Me.CmdMSPaint.Name = "CmdMSPaint"
        Me.CmdMSPaint.Size = New System.Drawing.Size(17, 21)
        Me.CmdMSPaint.TabIndex = 4
        Me.CmdMSPaint.Text = "P"
        Me.objToolTip.SetToolTip(Me.CmdMSPaint, "MS Paintを起動します")
        Me.CmdMSPaint.UseVisualStyleBackColor = True
        '
        'ChkPaint
        '
        Me.ChkPaint.AutoSize = True
        Me.ChkPaint.Location = New System.Drawing.Point(60, 32)
        Me.ChkPaint.Name = "ChkPaint"
        Me.ChkPaint.Size = New System.Drawing.Size(84, 16)
        Me.ChkPaint.TabIndex = 3
        Me.ChkPaint.Text = "ペイント起動"
        Me.ChkPaint.UseVisualStyleBackColor = True
        '
        'frmCapture
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(122, 30)
        Me.Controls.Add(Me.CmdMSPaint)
        Me.Controls.Add(Me.ChkPaint)
        Me.Controls.Add(Me.CmdClose)
        Me.Controls.Add(Me.CmdForm)
        Me.Controls.Add(Me.CmdAll)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCapture"
        Me.Text = "Capture"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CmdAll As System.Windows.Forms.Button
    Friend WithEvents CmdForm As System.Windows.Forms.Button
    Friend WithEvents CmdClose As System.Windows.Forms.Button
    Friend WithEvents objToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ChkPaint As System.Windows.Forms.CheckBox
    Friend WithEvents CmdMSPaint As System.Windows.Forms.Button

End Class
