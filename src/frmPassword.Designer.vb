<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPassword
    Inherits KeeperConf.Parent

    'Форма переопределяет dispose для очистки списка компонентов.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BtnOKCancelControl1 = New KeeperConf.BtnOKCancelControl()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tPass = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'BtnOKCancelControl1
        '
        Me.BtnOKCancelControl1.AutoSize = True
        Me.BtnOKCancelControl1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BtnOKCancelControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BtnOKCancelControl1.Location = New System.Drawing.Point(0, 76)
        Me.BtnOKCancelControl1.Name = "BtnOKCancelControl1"
        Me.BtnOKCancelControl1.Size = New System.Drawing.Size(216, 37)
        Me.BtnOKCancelControl1.TabIndex = 11
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(45, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Пароль к ключу"
        '
        'tPass
        '
        Me.tPass.Location = New System.Drawing.Point(32, 35)
        Me.tPass.Name = "tPass"
        Me.tPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.tPass.Size = New System.Drawing.Size(157, 20)
        Me.tPass.TabIndex = 15
        '
        'frmPassword
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(216, 113)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tPass)
        Me.Controls.Add(Me.BtnOKCancelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmPassword"
        Me.Text = "Введите пароль"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtnOKCancelControl1 As KeeperConf.BtnOKCancelControl
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tPass As System.Windows.Forms.TextBox
End Class
