Namespace appron
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class calculator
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
        Me.Equal_Button = New System.Windows.Forms.Button()
        Me.Button_0 = New System.Windows.Forms.Button()
        Me.Button_P = New System.Windows.Forms.Button()
        Me.Button_1 = New System.Windows.Forms.Button()
        Me.Button_2 = New System.Windows.Forms.Button()
        Me.Button_3 = New System.Windows.Forms.Button()
        Me.Button_4 = New System.Windows.Forms.Button()
        Me.Button_5 = New System.Windows.Forms.Button()
        Me.Button_6 = New System.Windows.Forms.Button()
        Me.Button_7 = New System.Windows.Forms.Button()
        Me.Button_8 = New System.Windows.Forms.Button()
        Me.Button_9 = New System.Windows.Forms.Button()
        Me.Button_A = New System.Windows.Forms.Button()
        Me.Button_S = New System.Windows.Forms.Button()
        Me.Button_M = New System.Windows.Forms.Button()
        Me.Button_D = New System.Windows.Forms.Button()
        Me.Button_C = New System.Windows.Forms.Button()
        Me.AddRefuseButton = New System.Windows.Forms.Button()
        Me.SubRefuseButton = New System.Windows.Forms.Button()
        Me.Enter_Button = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Operatorlbl = New System.Windows.Forms.Label()
        Me.CalDisplay = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Equal_Button
        '
        Me.Equal_Button.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Equal_Button.Location = New System.Drawing.Point(120, 114)
        Me.Equal_Button.Name = "Equal_Button"
        Me.Equal_Button.Size = New System.Drawing.Size(30, 30)
        Me.Equal_Button.TabIndex = 17
        Me.Equal_Button.Text = "＝"
        '
        'Button_0
        '
        Me.Button_0.Font = New System.Drawing.Font("Arial Black", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_0.Location = New System.Drawing.Point(12, 185)
        Me.Button_0.Name = "Button_0"
        Me.Button_0.Size = New System.Drawing.Size(66, 30)
        Me.Button_0.TabIndex = 1
        Me.Button_0.Text = "0"
        Me.Button_0.UseVisualStyleBackColor = True
        '
        'Button_P
        '
        Me.Button_P.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button_P.Location = New System.Drawing.Point(84, 185)
        Me.Button_P.Name = "Button_P"
        Me.Button_P.Size = New System.Drawing.Size(30, 30)
        Me.Button_P.TabIndex = 2
        Me.Button_P.Text = "・"
        Me.Button_P.UseVisualStyleBackColor = True
        '
        'Button_1
        '
        Me.Button_1.Font = New System.Drawing.Font("Arial Black", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_1.Location = New System.Drawing.Point(12, 149)
        Me.Button_1.Name = "Button_1"
        Me.Button_1.Size = New System.Drawing.Size(30, 30)
        Me.Button_1.TabIndex = 3
        Me.Button_1.Text = "1"
        Me.Button_1.UseVisualStyleBackColor = True
        '
        'Button_2
        '
        Me.Button_2.Font = New System.Drawing.Font("Arial Black", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_2.Location = New System.Drawing.Point(48, 149)
        Me.Button_2.Name = "Button_2"
        Me.Button_2.Size = New System.Drawing.Size(30, 30)
        Me.Button_2.TabIndex = 4
        Me.Button_2.Text = "2"
        Me.Button_2.UseVisualStyleBackColor = True
        '
        'Button_3
        '
        Me.Button_3.Font = New System.Drawing.Font("Arial Black", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_3.Location = New System.Drawing.Point(84, 149)
        Me.Button_3.Name = "Button_3"
        Me.Button_3.Size = New System.Drawing.Size(30, 30)
        Me.Button_3.TabIndex = 5
        Me.Button_3.Text = "3"
        Me.Button_3.UseVisualStyleBackColor = True
        '
        'Button_4
        '
        Me.Button_4.Font = New System.Drawing.Font("Arial Black", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_4.Location = New System.Drawing.Point(12, 113)
        Me.Button_4.Name = "Button_4"
        Me.Button_4.Size = New System.Drawing.Size(30, 30)
        Me.Button_4.TabIndex = 6
        Me.Button_4.Text = "4"
        Me.Button_4.UseVisualStyleBackColor = True
        '
        'Button_5
        '
        Me.Button_5.Font = New System.Drawing.Font("Arial Black", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_5.Location = New System.Drawing.Point(48, 113)
        Me.Button_5.Name = "Button_5"
        Me.Button_5.Size = New System.Drawing.Size(30, 30)
        Me.Button_5.TabIndex = 7
        Me.Button_5.Text = "5"
        Me.Button_5.UseVisualStyleBackColor = True
        '
        'Button_6
        '
        Me.Button_6.Font = New System.Drawing.Font("Arial Black", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_6.Location = New System.Drawing.Point(84, 113)
        Me.Button_6.Name = "Button_6"
        Me.Button_6.Size = New System.Drawing.Size(30, 30)
        Me.Button_6.TabIndex = 8
        Me.Button_6.Text = "6"
        Me.Button_6.UseVisualStyleBackColor = True
        '
        'Button_7
        '
        Me.Button_7.Font = New System.Drawing.Font("Arial Black", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_7.Location = New System.Drawing.Point(12, 77)
        Me.Button_7.Name = "Button_7"
        Me.Button_7.Size = New System.Drawing.Size(30, 30)
        Me.Button_7.TabIndex = 9
        Me.Button_7.Text = "7"
        Me.Button_7.UseVisualStyleBackColor = True
        '
        'Button_8
        '
        Me.Button_8.Font = New System.Drawing.Font("Arial Black", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_8.Location = New System.Drawing.Point(48, 77)
        Me.Button_8.Name = "Button_8"
        Me.Button_8.Size = New System.Drawing.Size(30, 30)
        Me.Button_8.TabIndex = 10
        Me.Button_8.Text = "8"
        Me.Button_8.UseVisualStyleBackColor = True
        '
        'Button_9
        '
        Me.Button_9.Font = New System.Drawing.Font("Arial Black", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_9.Location = New System.Drawing.Point(84, 77)
        Me.Button_9.Name = "Button_9"
        Me.Button_9.Size = New System.Drawing.Size(30, 30)
        Me.Button_9.TabIndex = 11
        Me.Button_9.Text = "9"
        Me.Button_9.UseVisualStyleBackColor = True
        '
        'Button_A
        '
        Me.Button_A.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button_A.Location = New System.Drawing.Point(120, 77)
        Me.Button_A.Name = "Button_A"
        Me.Button_A.Size = New System.Drawing.Size(30, 30)
        Me.Button_A.TabIndex = 16
        Me.Button_A.Text = "＋"
        Me.Button_A.UseVisualStyleBackColor = True
        '
        'Button_S
        '
        Me.Button_S.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button_S.Location = New System.Drawing.Point(120, 41)
        Me.Button_S.Name = "Button_S"
        Me.Button_S.Size = New System.Drawing.Size(30, 30)
        Me.Button_S.TabIndex = 15
        Me.Button_S.Text = "－"
        Me.Button_S.UseVisualStyleBackColor = True
        '
        'Button_M
        '
        Me.Button_M.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button_M.Location = New System.Drawing.Point(85, 41)
        Me.Button_M.Name = "Button_M"
        Me.Button_M.Size = New System.Drawing.Size(30, 30)
        Me.Button_M.TabIndex = 14
        Me.Button_M.Text = "×"
        Me.Button_M.UseVisualStyleBackColor = True
        '
        'Button_D
        '
        Me.Button_D.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button_D.Location = New System.Drawing.Point(49, 41)
        Me.Button_D.Name = "Button_D"
        Me.Button_D.Size = New System.Drawing.Size(30, 30)
        Me.Button_D.TabIndex = 13
        Me.Button_D.Text = "÷"
        Me.Button_D.UseVisualStyleBackColor = True
        '
        'Button_C
        '
        Me.Button_C.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button_C.Location = New System.Drawing.Point(12, 41)
        Me.Button_C.Name = "Button_C"
        Me.Button_C.Size = New System.Drawing.Size(30, 30)
        Me.Button_C.TabIndex = 12
        Me.Button_C.Text = "C"
        Me.Button_C.UseVisualStyleBackColor = True
        '
        'AddRefuseButton
        '
        Me.AddRefuseButton.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AddRefuseButton.Location = New System.Drawing.Point(11, 235)
        Me.AddRefuseButton.Name = "AddRefuseButton"
        Me.AddRefuseButton.Size = New System.Drawing.Size(67, 25)
        Me.AddRefuseButton.TabIndex = 18
        Me.AddRefuseButton.Text = "廃棄量＋"
        '
        'SubRefuseButton
        '
        Me.SubRefuseButton.Font = New System.Drawing.Font("Meiryo UI", 9.0!)
        Me.SubRefuseButton.Location = New System.Drawing.Point(84, 235)
        Me.SubRefuseButton.Name = "SubRefuseButton"
        Me.SubRefuseButton.Size = New System.Drawing.Size(67, 25)
        Me.SubRefuseButton.TabIndex = 19
        Me.SubRefuseButton.Text = "廃棄量－"
        '
        'Enter_Button
        '
        Me.Enter_Button.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Enter_Button.Location = New System.Drawing.Point(120, 150)
        Me.Enter_Button.Name = "Enter_Button"
        Me.Enter_Button.Size = New System.Drawing.Size(30, 65)
        Me.Enter_Button.TabIndex = 0
        Me.Enter_Button.Text = "OK"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(17, 220)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(126, 15)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "廃棄率による加算と減算"
        '
        'Operatorlbl
        '
        Me.Operatorlbl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Operatorlbl.Location = New System.Drawing.Point(8, 10)
        Me.Operatorlbl.Name = "Operatorlbl"
        Me.Operatorlbl.Size = New System.Drawing.Size(20, 21)
        Me.Operatorlbl.TabIndex = 4
        Me.Operatorlbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CalDisplay
        '
        Me.CalDisplay.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CalDisplay.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalDisplay.Location = New System.Drawing.Point(31, 9)
        Me.CalDisplay.Name = "CalDisplay"
        Me.CalDisplay.Size = New System.Drawing.Size(120, 24)
        Me.CalDisplay.TabIndex = 2
        Me.CalDisplay.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'calculator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(162, 267)
        Me.Controls.Add(Me.Operatorlbl)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CalDisplay)
        Me.Controls.Add(Me.Button_C)
        Me.Controls.Add(Me.Button_D)
        Me.Controls.Add(Me.Button_M)
        Me.Controls.Add(Me.Button_S)
        Me.Controls.Add(Me.Button_A)
        Me.Controls.Add(Me.Button_P)
        Me.Controls.Add(Me.Button_9)
        Me.Controls.Add(Me.Button_8)
        Me.Controls.Add(Me.Button_7)
        Me.Controls.Add(Me.Button_6)
        Me.Controls.Add(Me.Button_5)
        Me.Controls.Add(Me.Button_4)
        Me.Controls.Add(Me.Button_3)
        Me.Controls.Add(Me.Button_2)
        Me.Controls.Add(Me.Button_1)
        Me.Controls.Add(Me.Button_0)
        Me.Controls.Add(Me.SubRefuseButton)
        Me.Controls.Add(Me.AddRefuseButton)
        Me.Controls.Add(Me.Enter_Button)
        Me.Controls.Add(Me.Equal_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "calculator"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "電卓"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Equal_Button As Button
    Friend WithEvents Button_0 As Button
    Friend WithEvents Button_P As Button
    Friend WithEvents Button_1 As Button
    Friend WithEvents Button_2 As Button
    Friend WithEvents Button_3 As Button
    Friend WithEvents Button_4 As Button
    Friend WithEvents Button_5 As Button
    Friend WithEvents Button_6 As Button
    Friend WithEvents Button_7 As Button
    Friend WithEvents Button_8 As Button
    Friend WithEvents Button_9 As Button
    Friend WithEvents Button_A As Button
    Friend WithEvents Button_S As Button
    Friend WithEvents Button_M As Button
    Friend WithEvents Button_D As Button
    Friend WithEvents Button_C As Button
    Friend WithEvents AddRefuseButton As Button
    Friend WithEvents SubRefuseButton As Button
    Friend WithEvents Enter_Button As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Operatorlbl As Label
    Friend WithEvents CalDisplay As Label
End Class
End Namespace
