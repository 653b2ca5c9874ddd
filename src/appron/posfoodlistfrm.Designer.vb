Namespace appron
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class posfoodlistfrm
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
        Me.FoodListBox = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'FoodListBox
        '
        Me.FoodListBox.Dock = System.Windows.Forms.DockStyle.Top
        Me.FoodListBox.Font = New System.Drawing.Font("Meiryo UI", 9.0!)
        Me.FoodListBox.HorizontalScrollbar = True
        Me.FoodListBox.ItemHeight = 15
        Me.FoodListBox.Location = New System.Drawing.Point(0, 0)
        Me.FoodListBox.Name = "FoodListBox"
        Me.FoodListBox.Size = New System.Drawing.Size(205, 184)
        Me.FoodListBox.TabIndex = 2
        '
        'posfoodlistfrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(205, 183)
        Me.ControlBox = False
        Me.Controls.Add(Me.FoodListBox)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "posfoodlistfrm"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FoodListBox As Windows.Forms.ListBox
End Class
End Namespace
