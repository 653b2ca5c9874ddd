Namespace appron
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class foodlistfrm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FoodListBox = New System.Windows.Forms.ListBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.FoodCheckBox = New System.Windows.Forms.CheckBox()
        Me.FoodOKButton = New System.Windows.Forms.Button()
        Me.FoodCancelButton = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'FoodListBox
        '
        Me.FoodListBox.Dock = System.Windows.Forms.DockStyle.Top
        Me.FoodListBox.Font = New System.Drawing.Font("Meiryo UI", 9.0!)
        Me.FoodListBox.FormattingEnabled = True
        Me.FoodListBox.ItemHeight = 15
        Me.FoodListBox.Location = New System.Drawing.Point(0, 0)
        Me.FoodListBox.Name = "FoodListBox"
        Me.FoodListBox.Size = New System.Drawing.Size(234, 529)
        Me.FoodListBox.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.FoodCheckBox)
        Me.Panel1.Controls.Add(Me.FoodOKButton)
        Me.Panel1.Controls.Add(Me.FoodCancelButton)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 529)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(234, 55)
        Me.Panel1.TabIndex = 0
        '
        'FoodCheckBox
        '
        Me.FoodCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FoodCheckBox.AutoSize = True
        Me.FoodCheckBox.Checked = True
        Me.FoodCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.FoodCheckBox.Font = New System.Drawing.Font("Meiryo UI", 9.0!)
        Me.FoodCheckBox.Location = New System.Drawing.Point(93, 34)
        Me.FoodCheckBox.Name = "FoodCheckBox"
        Me.FoodCheckBox.Size = New System.Drawing.Size(111, 19)
        Me.FoodCheckBox.TabIndex = 3
        Me.FoodCheckBox.Text = "いつも手前に表示"
        Me.FoodCheckBox.UseVisualStyleBackColor = True
        '
        'FoodOKButton
        '
        Me.FoodOKButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FoodOKButton.Font = New System.Drawing.Font("Meiryo UI", 9.0!)
        Me.FoodOKButton.Location = New System.Drawing.Point(71, 6)
        Me.FoodOKButton.Name = "FoodOKButton"
        Me.FoodOKButton.Size = New System.Drawing.Size(75, 27)
        Me.FoodOKButton.TabIndex = 1
        Me.FoodOKButton.Text = "選択"
        Me.FoodOKButton.UseVisualStyleBackColor = True
        '
        'FoodCancelButton
        '
        Me.FoodCancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FoodCancelButton.Font = New System.Drawing.Font("Meiryo UI", 9.0!)
        Me.FoodCancelButton.Location = New System.Drawing.Point(152, 6)
        Me.FoodCancelButton.Name = "FoodCancelButton"
        Me.FoodCancelButton.Size = New System.Drawing.Size(75, 27)
        Me.FoodCancelButton.TabIndex = 2
        Me.FoodCancelButton.Text = "キャンセル"
        Me.FoodCancelButton.UseVisualStyleBackColor = True
        '
        'foodlistfrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(234, 584)
        Me.Controls.Add(Me.FoodListBox)
        Me.Controls.Add(Me.Panel1)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "foodlistfrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FoodListBox As System.Windows.Forms.ListBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents FoodOKButton As System.Windows.Forms.Button
    Friend WithEvents FoodCancelButton As System.Windows.Forms.Button
    Friend WithEvents FoodCheckBox As System.Windows.Forms.CheckBox
End Class
End Namespace
