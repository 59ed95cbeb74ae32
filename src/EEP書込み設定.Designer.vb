<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EEP書込み設定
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
        Me.GroupBox_EEP書込み速度 = New System.Windows.Forms.GroupBox()
        Me.RadioButton_高速 = New System.Windows.Forms.RadioButton()
        Me.RadioButton_中速 = New System.Windows.Forms.RadioButton()
        Me.RadioButton_低速 = New System.Windows.Forms.RadioButton()
        Me.Button_OK = New System.Windows.Forms.Button()
        Me.GroupBox_EEP書込み速度.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox_EEP書込み速度
        '
        Me.GroupBox_EEP書込み速度.Controls.Add(Me.RadioButton_高速)
        Me.GroupBox_EEP書込み速度.Controls.Add(Me.RadioButton_中速)
        Me.GroupBox_EEP書込み速度.Controls.Add(Me.RadioButton_低速)
        Me.GroupBox_EEP書込み速度.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox_EEP書込み速度.Name = "GroupBox_EEP書込み速度"
        Me.GroupBox_EEP書込み速度.Size = New System.Drawing.Size(200, 88)
        Me.GroupBox_EEP書込み速度.TabIndex = 0
        Me.GroupBox_EEP書込み速度.TabStop = False
        Me.GroupBox_EEP書込み速度.Text = "EEPROM書込み速度"
        '
        'RadioButton_低速
        '
        Me.RadioButton_低速.AutoSize = True
        Me.RadioButton_低速.Location = New System.Drawing.Point(12, 18)
        Me.RadioButton_低速.Name = "RadioButton_低速"
        Me.RadioButton_低速.Size = New System.Drawing.Size(47, 16)
        Me.RadioButton_低速.TabIndex = 0
        Me.RadioButton_低速.Text = "低速"
        Me.RadioButton_低速.UseVisualStyleBackColor = True
        '
        'RadioButton_中速
        '
        Me.RadioButton_中速.AutoSize = True
        Me.RadioButton_中速.Location = New System.Drawing.Point(12, 40)
        Me.RadioButton_中速.Name = "RadioButton_中速"
        Me.RadioButton_中速.Size = New System.Drawing.Size(47, 16)
        Me.RadioButton_中速.TabIndex = 1
        Me.RadioButton_中速.Text = "中速"
        Me.RadioButton_中速.UseVisualStyleBackColor = True
        '
        'RadioButton_高速
        '
        Me.RadioButton_高速.AutoSize = True
        Me.RadioButton_高速.Location = New System.Drawing.Point(12, 62)
        Me.RadioButton_高速.Name = "RadioButton_高速"
        Me.RadioButton_高速.Size = New System.Drawing.Size(47, 16)
        Me.RadioButton_高速.TabIndex = 2
        Me.RadioButton_高速.Text = "高速"
        Me.RadioButton_高速.UseVisualStyleBackColor = True
        '
        'Button_OK
        '
        Me.Button_OK.Location = New System.Drawing.Point(137, 106)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(75, 23)
        Me.Button_OK.TabIndex = 1
        Me.Button_OK.Text = "OK"
        Me.Button_OK.UseVisualStyleBackColor = True
        '
        'EEP書込み設定
        '
        Me.AcceptButton = Me.Button_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(224, 141)
        Me.Controls.Add(Me.Button_OK)
        Me.Controls.Add(Me.GroupBox_EEP書込み速度)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EEP書込み設定"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "設定"
        Me.GroupBox_EEP書込み速度.ResumeLayout(False)
        Me.GroupBox_EEP書込み速度.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox_EEP書込み速度 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton_低速 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_中速 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_高速 As System.Windows.Forms.RadioButton
    Friend WithEvents Button_OK As System.Windows.Forms.Button
End Class
