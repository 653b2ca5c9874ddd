Namespace appron
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class menufrm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.Statuslbl00_1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Statuslbl00_2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Statuslbl01 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Statuslbl00_3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Statuslbl02 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Statuslbl00_4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Statuslbl00_5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Statuslbl03 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MenuTab = New System.Windows.Forms.TabControl()
        Me.ContextMenus = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.StatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Statuslbl00_1, Me.Statuslbl00_2, Me.Statuslbl01, Me.Statuslbl00_3, Me.Statuslbl02, Me.Statuslbl00_4, Me.Statuslbl00_5, Me.Statuslbl03})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 312)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Padding = New System.Windows.Forms.Padding(1, 0, 16, 0)
        Me.StatusStrip.Size = New System.Drawing.Size(514, 29)
        Me.StatusStrip.TabIndex = 0
        Me.StatusStrip.Text = "StatusStrip1"
        '
        'Statuslbl00_1
        '
        Me.Statuslbl00_1.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Statuslbl00_1.Name = "Statuslbl00_1"
        Me.Statuslbl00_1.Size = New System.Drawing.Size(52, 24)
        Me.Statuslbl00_1.Text = "STATUS "
        '
        'Statuslbl00_2
        '
        Me.Statuslbl00_2.Font = New System.Drawing.Font("Meiryo UI", 9.0!)
        Me.Statuslbl00_2.Name = "Statuslbl00_2"
        Me.Statuslbl00_2.Size = New System.Drawing.Size(60, 24)
        Me.Statuslbl00_2.Text = "総献立数:"
        '
        'Statuslbl01
        '
        Me.Statuslbl01.AutoSize = False
        Me.Statuslbl01.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.Statuslbl01.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.Statuslbl01.Font = New System.Drawing.Font("Meiryo UI", 9.0!)
        Me.Statuslbl01.Name = "Statuslbl01"
        Me.Statuslbl01.Size = New System.Drawing.Size(33, 24)
        Me.Statuslbl01.Text = "0"
        Me.Statuslbl01.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Statuslbl00_3
        '
        Me.Statuslbl00_3.Font = New System.Drawing.Font("Meiryo UI", 9.0!)
        Me.Statuslbl00_3.Name = "Statuslbl00_3"
        Me.Statuslbl00_3.Size = New System.Drawing.Size(56, 24)
        Me.Statuslbl00_3.Text = "  総重量:"
        '
        'Statuslbl02
        '
        Me.Statuslbl02.AutoSize = False
        Me.Statuslbl02.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.Statuslbl02.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.Statuslbl02.Font = New System.Drawing.Font("Meiryo UI", 9.0!)
        Me.Statuslbl02.Name = "Statuslbl02"
        Me.Statuslbl02.Size = New System.Drawing.Size(49, 24)
        Me.Statuslbl02.Text = "0.0"
        Me.Statuslbl02.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Statuslbl00_4
        '
        Me.Statuslbl00_4.Font = New System.Drawing.Font("Meiryo UI", 9.0!)
        Me.Statuslbl00_4.Name = "Statuslbl00_4"
        Me.Statuslbl00_4.Size = New System.Drawing.Size(14, 24)
        Me.Statuslbl00_4.Text = "g"
        '
        'Statuslbl00_5
        '
        Me.Statuslbl00_5.Font = New System.Drawing.Font("Meiryo UI", 9.0!)
        Me.Statuslbl00_5.Name = "Statuslbl00_5"
        Me.Statuslbl00_5.Size = New System.Drawing.Size(68, 24)
        Me.Statuslbl00_5.Text = "  総素材数:"
        '
        'Statuslbl03
        '
        Me.Statuslbl03.AutoSize = False
        Me.Statuslbl03.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.Statuslbl03.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.Statuslbl03.Font = New System.Drawing.Font("Meiryo UI", 9.0!)
        Me.Statuslbl03.Name = "Statuslbl03"
        Me.Statuslbl03.Size = New System.Drawing.Size(33, 24)
        Me.Statuslbl03.Text = "0"
        Me.Statuslbl03.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MenuTab
        '
        Me.MenuTab.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.MenuTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MenuTab.Location = New System.Drawing.Point(0, 0)
        Me.MenuTab.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MenuTab.Name = "MenuTab"
        Me.MenuTab.SelectedIndex = 0
        Me.MenuTab.Size = New System.Drawing.Size(514, 312)
        Me.MenuTab.TabIndex = 1
        '
        'ContextMenus
        '
        Me.ContextMenus.Name = "ContextMenus"
        Me.ContextMenus.Size = New System.Drawing.Size(61, 4)
        '
        'menufrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(514, 341)
        Me.Controls.Add(Me.MenuTab)
        Me.Controls.Add(Me.StatusStrip)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Meiryo UI", 9.0!)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "menufrm"
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip As StatusStrip
    Friend WithEvents Statuslbl00_1 As ToolStripStatusLabel
    Friend WithEvents MenuTab As TabControl
    Friend WithEvents ContextMenus As ContextMenuStrip
    Friend WithEvents Statuslbl00_2 As ToolStripStatusLabel
    Friend WithEvents Statuslbl01 As ToolStripStatusLabel
    Friend WithEvents Statuslbl00_3 As ToolStripStatusLabel
    Friend WithEvents Statuslbl02 As ToolStripStatusLabel
    Friend WithEvents Statuslbl00_4 As ToolStripStatusLabel
    Friend WithEvents Statuslbl00_5 As ToolStripStatusLabel
    Friend WithEvents Statuslbl03 As ToolStripStatusLabel
End Class
End Namespace
