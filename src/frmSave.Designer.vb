<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSave
    Inherits KeeperConf.Parent

    'Форма переопределяет dispose для очистки списка компонентов.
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
        Me.BtnOKCancelControl1 = New KeeperConf.BtnOKCancelControl()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.PageMain = New System.Windows.Forms.TabPage()
        Me.TrvGroup = New System.Windows.Forms.TreeView()
        Me.TabControl1.SuspendLayout()
        Me.PageMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnOKCancelControl1
        '
        Me.BtnOKCancelControl1.AutoSize = True
        Me.BtnOKCancelControl1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BtnOKCancelControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BtnOKCancelControl1.Location = New System.Drawing.Point(6, 470)
        Me.BtnOKCancelControl1.Name = "BtnOKCancelControl1"
        Me.BtnOKCancelControl1.Size = New System.Drawing.Size(302, 37)
        Me.BtnOKCancelControl1.TabIndex = 12
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.PageMain)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(6, 6)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(302, 464)
        Me.TabControl1.TabIndex = 13
        '
        'PageMain
        '
        Me.PageMain.Controls.Add(Me.TrvGroup)
        Me.PageMain.Location = New System.Drawing.Point(4, 22)
        Me.PageMain.Name = "PageMain"
        Me.PageMain.Padding = New System.Windows.Forms.Padding(3)
        Me.PageMain.Size = New System.Drawing.Size(294, 438)
        Me.PageMain.TabIndex = 0
        Me.PageMain.Text = "Основное"
        Me.PageMain.UseVisualStyleBackColor = True
        '
        'TrvGroup
        '
        Me.TrvGroup.CheckBoxes = True
        Me.TrvGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TrvGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.TrvGroup.FullRowSelect = True
        Me.TrvGroup.HideSelection = False
        Me.TrvGroup.HotTracking = True
        Me.TrvGroup.Location = New System.Drawing.Point(3, 3)
        Me.TrvGroup.Name = "TrvGroup"
        Me.TrvGroup.Size = New System.Drawing.Size(288, 432)
        Me.TrvGroup.TabIndex = 5
        '
        'frmSave
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(314, 513)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.BtnOKCancelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmSave"
        Me.Padding = New System.Windows.Forms.Padding(6)
        Me.Text = "Выбор группы параметров"
        Me.TabControl1.ResumeLayout(False)
        Me.PageMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtnOKCancelControl1 As KeeperConf.BtnOKCancelControl
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents PageMain As System.Windows.Forms.TabPage
    Friend WithEvents TrvGroup As System.Windows.Forms.TreeView
End Class
