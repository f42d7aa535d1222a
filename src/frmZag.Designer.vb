<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmZag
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblProduct = New System.Windows.Forms.Label()
        Me.lblAuthor = New System.Windows.Forms.Label()
        Me.lblLicence = New System.Windows.Forms.Label()
        Me.BtnOKControl1 = New KeeperConf.BtnOKControl()
        Me.SuspendLayout()
        '
        'lblName
        '
        Me.lblName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblName.Location = New System.Drawing.Point(12, 12)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(376, 20)
        Me.lblName.TabIndex = 1
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblProduct
        '
        Me.lblProduct.Location = New System.Drawing.Point(12, 40)
        Me.lblProduct.Name = "lblProduct"
        Me.lblProduct.Size = New System.Drawing.Size(376, 16)
        Me.lblProduct.TabIndex = 2
        Me.lblProduct.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblAuthor
        '
        Me.lblAuthor.Location = New System.Drawing.Point(12, 62)
        Me.lblAuthor.Name = "lblAuthor"
        Me.lblAuthor.Size = New System.Drawing.Size(376, 30)
        Me.lblAuthor.TabIndex = 3
        Me.lblAuthor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLicence
        '
        Me.lblLicence.Location = New System.Drawing.Point(12, 98)
        Me.lblLicence.Name = "lblLicence"
        Me.lblLicence.Size = New System.Drawing.Size(376, 30)
        Me.lblLicence.TabIndex = 4
        Me.lblLicence.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnOKControl1
        '
        Me.BtnOKControl1.Location = New System.Drawing.Point(161, 136)
        Me.BtnOKControl1.Name = "BtnOKControl1"
        Me.BtnOKControl1.Size = New System.Drawing.Size(78, 26)
        Me.BtnOKControl1.TabIndex = 0
        '
        'frmZag
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(400, 172)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.lblProduct)
        Me.Controls.Add(Me.lblAuthor)
        Me.Controls.Add(Me.lblLicence)
        Me.Controls.Add(Me.BtnOKControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmZag"
        Me.Text = "О программе"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblProduct As System.Windows.Forms.Label
    Friend WithEvents lblAuthor As System.Windows.Forms.Label
    Friend WithEvents lblLicence As System.Windows.Forms.Label
    Friend WithEvents BtnOKControl1 As KeeperConf.BtnOKControl
End Class
