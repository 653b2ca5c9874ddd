Namespace appron
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dispset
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.SetDefaultButton = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.ComponentsCheckedListBox = New System.Windows.Forms.CheckedListBox()
        Me.Titlelbl = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.SetDefaultButton, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 321)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(250, 36)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'SetDefaultButton
        '
        Me.SetDefaultButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.SetDefaultButton.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SetDefaultButton.Location = New System.Drawing.Point(6, 4)
        Me.SetDefaultButton.Name = "SetDefaultButton"
        Me.SetDefaultButton.Size = New System.Drawing.Size(87, 28)
        Me.SetDefaultButton.TabIndex = 3
        Me.SetDefaultButton.Text = "既定値とする"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Font = New System.Drawing.Font("Meiryo UI", 9.0!)
        Me.Cancel_Button.Location = New System.Drawing.Point(179, 4)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 28)
        Me.Cancel_Button.TabIndex = 2
        Me.Cancel_Button.Text = "キャンセル"
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Font = New System.Drawing.Font("Meiryo UI", 9.0!)
        Me.OK_Button.Location = New System.Drawing.Point(104, 4)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 28)
        Me.OK_Button.TabIndex = 1
        Me.OK_Button.Text = "OK"
        '
        'ComponentsCheckedListBox
        '
        Me.ComponentsCheckedListBox.Font = New System.Drawing.Font("Meiryo UI", 9.0!)
        Me.ComponentsCheckedListBox.FormattingEnabled = True
        Me.ComponentsCheckedListBox.Location = New System.Drawing.Point(12, 26)
        Me.ComponentsCheckedListBox.Name = "ComponentsCheckedListBox"
        Me.ComponentsCheckedListBox.Size = New System.Drawing.Size(250, 292)
        Me.ComponentsCheckedListBox.TabIndex = 0
        '
        'Titlelbl
        '
        Me.Titlelbl.AutoSize = True
        Me.Titlelbl.Font = New System.Drawing.Font("Meiryo UI", 9.0!)
        Me.Titlelbl.Location = New System.Drawing.Point(12, 9)
        Me.Titlelbl.Name = "Titlelbl"
        Me.Titlelbl.Size = New System.Drawing.Size(104, 15)
        Me.Titlelbl.TabIndex = 2
        Me.Titlelbl.Text = "表示･印刷する項目"
        '
        'dispset
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(273, 360)
        Me.Controls.Add(Me.Titlelbl)
        Me.Controls.Add(Me.ComponentsCheckedListBox)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dispset"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "印刷･表示項目選択"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents ComponentsCheckedListBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents SetDefaultButton As System.Windows.Forms.Button
    Friend WithEvents Titlelbl As System.Windows.Forms.Label

End Class
End Namespace
