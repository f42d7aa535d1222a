<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BtnOKCancelControl
    Inherits System.Windows.Forms.UserControl

    'UserControl переопределяет метод Dispose для очистки списка компонентов.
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

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BtnOKControl1 = New KeeperConf.BtnOKControl()
        Me.BtnCancelControl1 = New KeeperConf.BtnCancelControl()
        Me.SuspendLayout()
        '
        'BtnOKControl1
        '
        Me.BtnOKControl1.AutoSize = True
        Me.BtnOKControl1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BtnOKControl1.Location = New System.Drawing.Point(3, 8)
        Me.BtnOKControl1.Name = "BtnOKControl1"
        Me.BtnOKControl1.Size = New System.Drawing.Size(78, 26)
        Me.BtnOKControl1.TabIndex = 0
        '
        'BtnCancelControl1
        '
        Me.BtnCancelControl1.AutoSize = True
        Me.BtnCancelControl1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BtnCancelControl1.Location = New System.Drawing.Point(85, 8)
        Me.BtnCancelControl1.Name = "BtnCancelControl1"
        Me.BtnCancelControl1.Size = New System.Drawing.Size(78, 26)
        Me.BtnCancelControl1.TabIndex = 1
        '
        'BtnOKCancelControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.BtnCancelControl1)
        Me.Controls.Add(Me.BtnOKControl1)
        Me.Name = "BtnOKCancelControl"
        Me.Size = New System.Drawing.Size(166, 37)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtnOKControl1 As KeeperConf.BtnOKControl
    Friend WithEvents BtnCancelControl1 As KeeperConf.BtnCancelControl

End Class
