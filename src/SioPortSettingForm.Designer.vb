<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SioPortSettingForm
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.PortNoNumericUpDown = New System.Windows.Forms.NumericUpDown
        Me.OkButton = New System.Windows.Forms.Button
        Me.CancelButton1 = New System.Windows.Forms.Button
        CType(Me.PortNoNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "ポート番号"
        '
        'PortNoNumericUpDown
        '
        Me.PortNoNumericUpDown.Location = New System.Drawing.Point(90, 15)
        Me.PortNoNumericUpDown.Maximum = New Decimal(New Integer() {256, 0, 0, 0})
        Me.PortNoNumericUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.PortNoNumericUpDown.Name = "PortNoNumericUpDown"
        Me.PortNoNumericUpDown.Size = New System.Drawing.Size(80, 19)
        Me.PortNoNumericUpDown.TabIndex = 1
        Me.PortNoNumericUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'OkButton
        '
        Me.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OkButton.Location = New System.Drawing.Point(14, 50)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(75, 23)
        Me.OkButton.TabIndex = 2
        Me.OkButton.Text = "OK"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'CancelButton1
        '
        Me.CancelButton1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton1.Location = New System.Drawing.Point(95, 50)
        Me.CancelButton1.Name = "CancelButton1"
        Me.CancelButton1.Size = New System.Drawing.Size(75, 23)
        Me.CancelButton1.TabIndex = 3
        Me.CancelButton1.Text = "キャンセル"
        Me.CancelButton1.UseVisualStyleBackColor = True
        '
        'SioPortSettingForm
        '
        Me.AcceptButton = Me.OkButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CancelButton1
        Me.ClientSize = New System.Drawing.Size(184, 86)
        Me.Controls.Add(Me.CancelButton1)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.PortNoNumericUpDown)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SioPortSettingForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "シリアルポート設定"
        CType(Me.PortNoNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PortNoNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton1 As System.Windows.Forms.Button

End Class
