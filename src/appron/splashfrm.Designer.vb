Namespace appron
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class splashfrm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(splashfrm))
        Me.Version = New System.Windows.Forms.Label()
        Me.ApplicationTitle = New System.Windows.Forms.Label()
        Me.ApplicationSubtitle = New System.Windows.Forms.Label()
        Me.splashOKButton = New System.Windows.Forms.Button()
        Me.Copyright = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Version
        '
        Me.Version.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Version.BackColor = System.Drawing.Color.Transparent
        Me.Version.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Version.Location = New System.Drawing.Point(71, 161)
        Me.Version.Name = "Version"
        Me.Version.Size = New System.Drawing.Size(74, 20)
        Me.Version.TabIndex = 4
        Me.Version.Text = "Version 6.0"
        '
        'ApplicationTitle
        '
        Me.ApplicationTitle.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ApplicationTitle.BackColor = System.Drawing.Color.Transparent
        Me.ApplicationTitle.Font = New System.Drawing.Font("Arial Black", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ApplicationTitle.Location = New System.Drawing.Point(12, 98)
        Me.ApplicationTitle.Name = "ApplicationTitle"
        Me.ApplicationTitle.Size = New System.Drawing.Size(172, 35)
        Me.ApplicationTitle.TabIndex = 3
        Me.ApplicationTitle.Text = "APPRON"
        Me.ApplicationTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ApplicationSubtitle
        '
        Me.ApplicationSubtitle.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ApplicationSubtitle.AutoSize = True
        Me.ApplicationSubtitle.BackColor = System.Drawing.Color.Transparent
        Me.ApplicationSubtitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ApplicationSubtitle.Location = New System.Drawing.Point(71, 133)
        Me.ApplicationSubtitle.Name = "ApplicationSubtitle"
        Me.ApplicationSubtitle.Size = New System.Drawing.Size(103, 18)
        Me.ApplicationSubtitle.TabIndex = 6
        Me.ApplicationSubtitle.Text = "for Windows"
        '
        'splashOKButton
        '
        Me.splashOKButton.FlatAppearance.BorderSize = 2
        Me.splashOKButton.Font = New System.Drawing.Font("Meiryo UI", 9.0!)
        Me.splashOKButton.Location = New System.Drawing.Point(306, 25)
        Me.splashOKButton.Name = "splashOKButton"
        Me.splashOKButton.Size = New System.Drawing.Size(75, 27)
        Me.splashOKButton.TabIndex = 7
        Me.splashOKButton.Text = "OK"
        Me.splashOKButton.UseVisualStyleBackColor = True
        Me.splashOKButton.Visible = False
        '
        'Copyright
        '
        Me.Copyright.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Copyright.BackColor = System.Drawing.Color.Transparent
        Me.Copyright.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Copyright.Location = New System.Drawing.Point(100, 198)
        Me.Copyright.Name = "Copyright"
        Me.Copyright.Size = New System.Drawing.Size(294, 54)
        Me.Copyright.TabIndex = 5
        Me.Copyright.Text = "Copyright 2016 Contoso Bureau and" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Contoso Research Laboratory" & _
    " of" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Fabrikam Studies, All right re" & _
    "served"
        '
        'splashfrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(406, 261)
        Me.ControlBox = False
        Me.Controls.Add(Me.splashOKButton)
        Me.Controls.Add(Me.ApplicationSubtitle)
        Me.Controls.Add(Me.Copyright)
        Me.Controls.Add(Me.Version)
        Me.Controls.Add(Me.ApplicationTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "splashfrm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Version As System.Windows.Forms.Label
    Friend WithEvents ApplicationTitle As System.Windows.Forms.Label
    Friend WithEvents ApplicationSubtitle As System.Windows.Forms.Label
    Friend WithEvents splashOKButton As System.Windows.Forms.Button
    Friend WithEvents Copyright As System.Windows.Forms.Label

End Class
End Namespace
