Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.txtIPComp = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.PctVariable = New System.Windows.Forms.PictureBox()
        Me.PctShare = New System.Windows.Forms.PictureBox()
        Me.PctAccount = New System.Windows.Forms.PictureBox()
        Me.PctAutoStart = New System.Windows.Forms.PictureBox()
        Me.PctAddInf = New System.Windows.Forms.PictureBox()
        Me.PctDatabase = New System.Windows.Forms.PictureBox()
        Me.PctProcess = New System.Windows.Forms.PictureBox()
        Me.PctService = New System.Windows.Forms.PictureBox()
        Me.PctProg = New System.Windows.Forms.PictureBox()
        Me.PctGroup = New System.Windows.Forms.PictureBox()
        Me.PctDevice = New System.Windows.Forms.PictureBox()
        Me.PctUpdate = New System.Windows.Forms.PictureBox()
        Me.PctFirewall = New System.Windows.Forms.PictureBox()
        Me.PctModem = New System.Windows.Forms.PictureBox()
        Me.PctPrinter = New System.Windows.Forms.PictureBox()
        Me.PctSecurity = New System.Windows.Forms.PictureBox()
        Me.PctWindows = New System.Windows.Forms.PictureBox()
        Me.PctKeyboard = New System.Windows.Forms.PictureBox()
        Me.PctSound = New System.Windows.Forms.PictureBox()
        Me.PctNet = New System.Windows.Forms.PictureBox()
        Me.PctHdd = New System.Windows.Forms.PictureBox()
        Me.PctVideo = New System.Windows.Forms.PictureBox()
        Me.PctMemory = New System.Windows.Forms.PictureBox()
        Me.PctMotherboard = New System.Windows.Forms.PictureBox()
        Me.PctProcessor = New System.Windows.Forms.PictureBox()
        Me.PctComp = New System.Windows.Forms.PictureBox()
        Me.TrvGroup = New System.Windows.Forms.TreeView()
        Me.MenuStripTLsvData = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MenuItemPropertiesTLsvData = New System.Windows.Forms.ToolStripMenuItem()
        Me.ItemPrintTableTLsvData = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemSearchTLsvData = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemSelectAllTLsvData = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.MenuItemFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemFileOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemFileSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemSecurity = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemSecurityUser = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemHelpAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemHelpActivation = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblError = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Pgr1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.lblFile = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblTime = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TimerTime = New System.Windows.Forms.Timer(Me.components)
        Me.btnCurrComp = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TLsvData = New KeeperConf.TList.TreeListView()
        Me.TabControl2.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.PctVariable, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PctShare, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PctAccount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PctAutoStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PctAddInf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PctDatabase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PctProcess, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PctService, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PctProg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PctGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PctDevice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PctUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PctFirewall, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PctModem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PctPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PctSecurity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PctWindows, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PctKeyboard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PctSound, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PctNet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PctHdd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PctVideo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PctMemory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PctMotherboard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PctProcessor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PctComp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStripTLsvData.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.TLsvData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtIPComp
        '
        Me.txtIPComp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtIPComp.Location = New System.Drawing.Point(142, 22)
        Me.txtIPComp.Name = "txtIPComp"
        Me.txtIPComp.Size = New System.Drawing.Size(251, 20)
        Me.txtIPComp.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(160, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(160, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "IP адрес или имя компьютера"
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage4)
        Me.TabControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl2.Location = New System.Drawing.Point(0, 67)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(739, 504)
        Me.TabControl2.TabIndex = 10
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.SplitContainer2)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(731, 478)
        Me.TabPage4.TabIndex = 0
        Me.TabPage4.Text = "Конфигурация"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.PctVariable)
        Me.SplitContainer2.Panel1.Controls.Add(Me.PctShare)
        Me.SplitContainer2.Panel1.Controls.Add(Me.PctAccount)
        Me.SplitContainer2.Panel1.Controls.Add(Me.PctAutoStart)
        Me.SplitContainer2.Panel1.Controls.Add(Me.PctAddInf)
        Me.SplitContainer2.Panel1.Controls.Add(Me.PctDatabase)
        Me.SplitContainer2.Panel1.Controls.Add(Me.PctProcess)
        Me.SplitContainer2.Panel1.Controls.Add(Me.PctService)
        Me.SplitContainer2.Panel1.Controls.Add(Me.PctProg)
        Me.SplitContainer2.Panel1.Controls.Add(Me.PctGroup)
        Me.SplitContainer2.Panel1.Controls.Add(Me.PctDevice)
        Me.SplitContainer2.Panel1.Controls.Add(Me.PctUpdate)
        Me.SplitContainer2.Panel1.Controls.Add(Me.PctFirewall)
        Me.SplitContainer2.Panel1.Controls.Add(Me.PctModem)
        Me.SplitContainer2.Panel1.Controls.Add(Me.PctPrinter)
        Me.SplitContainer2.Panel1.Controls.Add(Me.PctSecurity)
        Me.SplitContainer2.Panel1.Controls.Add(Me.PctWindows)
        Me.SplitContainer2.Panel1.Controls.Add(Me.PctKeyboard)
        Me.SplitContainer2.Panel1.Controls.Add(Me.PctSound)
        Me.SplitContainer2.Panel1.Controls.Add(Me.PctNet)
        Me.SplitContainer2.Panel1.Controls.Add(Me.PctHdd)
        Me.SplitContainer2.Panel1.Controls.Add(Me.PctVideo)
        Me.SplitContainer2.Panel1.Controls.Add(Me.PctMemory)
        Me.SplitContainer2.Panel1.Controls.Add(Me.PctMotherboard)
        Me.SplitContainer2.Panel1.Controls.Add(Me.PctProcessor)
        Me.SplitContainer2.Panel1.Controls.Add(Me.PctComp)
        Me.SplitContainer2.Panel1.Controls.Add(Me.TrvGroup)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.TLsvData)
        Me.SplitContainer2.Size = New System.Drawing.Size(725, 472)
        Me.SplitContainer2.SplitterDistance = 201
        Me.SplitContainer2.TabIndex = 1
        '
        'PctVariable
        '
        Me.PctVariable.Image = CType(resources.GetObject("PctVariable.Image"), System.Drawing.Image)
        Me.PctVariable.Location = New System.Drawing.Point(25, 201)
        Me.PctVariable.Name = "PctVariable"
        Me.PctVariable.Size = New System.Drawing.Size(16, 16)
        Me.PctVariable.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PctVariable.TabIndex = 29
        Me.PctVariable.TabStop = False
        Me.PctVariable.Visible = False
        '
        'PctShare
        '
        Me.PctShare.Image = CType(resources.GetObject("PctShare.Image"), System.Drawing.Image)
        Me.PctShare.Location = New System.Drawing.Point(47, 201)
        Me.PctShare.Name = "PctShare"
        Me.PctShare.Size = New System.Drawing.Size(16, 16)
        Me.PctShare.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PctShare.TabIndex = 28
        Me.PctShare.TabStop = False
        Me.PctShare.Visible = False
        '
        'PctAccount
        '
        Me.PctAccount.Image = CType(resources.GetObject("PctAccount.Image"), System.Drawing.Image)
        Me.PctAccount.Location = New System.Drawing.Point(69, 201)
        Me.PctAccount.Name = "PctAccount"
        Me.PctAccount.Size = New System.Drawing.Size(16, 16)
        Me.PctAccount.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PctAccount.TabIndex = 27
        Me.PctAccount.TabStop = False
        Me.PctAccount.Visible = False
        '
        'PctAutoStart
        '
        Me.PctAutoStart.Image = CType(resources.GetObject("PctAutoStart.Image"), System.Drawing.Image)
        Me.PctAutoStart.Location = New System.Drawing.Point(113, 122)
        Me.PctAutoStart.Name = "PctAutoStart"
        Me.PctAutoStart.Size = New System.Drawing.Size(16, 16)
        Me.PctAutoStart.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PctAutoStart.TabIndex = 26
        Me.PctAutoStart.TabStop = False
        Me.PctAutoStart.Visible = False
        '
        'PctAddInf
        '
        Me.PctAddInf.Image = CType(resources.GetObject("PctAddInf.Image"), System.Drawing.Image)
        Me.PctAddInf.Location = New System.Drawing.Point(3, 201)
        Me.PctAddInf.Name = "PctAddInf"
        Me.PctAddInf.Size = New System.Drawing.Size(16, 16)
        Me.PctAddInf.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PctAddInf.TabIndex = 25
        Me.PctAddInf.TabStop = False
        Me.PctAddInf.Visible = False
        '
        'PctDatabase
        '
        Me.PctDatabase.Image = CType(resources.GetObject("PctDatabase.Image"), System.Drawing.Image)
        Me.PctDatabase.Location = New System.Drawing.Point(157, 144)
        Me.PctDatabase.Name = "PctDatabase"
        Me.PctDatabase.Size = New System.Drawing.Size(16, 16)
        Me.PctDatabase.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PctDatabase.TabIndex = 24
        Me.PctDatabase.TabStop = False
        Me.PctDatabase.Visible = False
        '
        'PctProcess
        '
        Me.PctProcess.Image = CType(resources.GetObject("PctProcess.Image"), System.Drawing.Image)
        Me.PctProcess.Location = New System.Drawing.Point(157, 122)
        Me.PctProcess.Name = "PctProcess"
        Me.PctProcess.Size = New System.Drawing.Size(16, 16)
        Me.PctProcess.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PctProcess.TabIndex = 23
        Me.PctProcess.TabStop = False
        Me.PctProcess.Visible = False
        '
        'PctService
        '
        Me.PctService.Image = CType(resources.GetObject("PctService.Image"), System.Drawing.Image)
        Me.PctService.Location = New System.Drawing.Point(135, 144)
        Me.PctService.Name = "PctService"
        Me.PctService.Size = New System.Drawing.Size(16, 16)
        Me.PctService.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PctService.TabIndex = 22
        Me.PctService.TabStop = False
        Me.PctService.Visible = False
        '
        'PctProg
        '
        Me.PctProg.Image = CType(resources.GetObject("PctProg.Image"), System.Drawing.Image)
        Me.PctProg.Location = New System.Drawing.Point(69, 122)
        Me.PctProg.Name = "PctProg"
        Me.PctProg.Size = New System.Drawing.Size(16, 16)
        Me.PctProg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PctProg.TabIndex = 21
        Me.PctProg.TabStop = False
        Me.PctProg.Visible = False
        '
        'PctGroup
        '
        Me.PctGroup.Image = CType(resources.GetObject("PctGroup.Image"), System.Drawing.Image)
        Me.PctGroup.Location = New System.Drawing.Point(91, 122)
        Me.PctGroup.Name = "PctGroup"
        Me.PctGroup.Size = New System.Drawing.Size(16, 16)
        Me.PctGroup.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PctGroup.TabIndex = 20
        Me.PctGroup.TabStop = False
        Me.PctGroup.Visible = False
        '
        'PctDevice
        '
        Me.PctDevice.Image = CType(resources.GetObject("PctDevice.Image"), System.Drawing.Image)
        Me.PctDevice.Location = New System.Drawing.Point(47, 122)
        Me.PctDevice.Name = "PctDevice"
        Me.PctDevice.Size = New System.Drawing.Size(16, 16)
        Me.PctDevice.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PctDevice.TabIndex = 19
        Me.PctDevice.TabStop = False
        Me.PctDevice.Visible = False
        '
        'PctUpdate
        '
        Me.PctUpdate.Image = CType(resources.GetObject("PctUpdate.Image"), System.Drawing.Image)
        Me.PctUpdate.Location = New System.Drawing.Point(135, 122)
        Me.PctUpdate.Name = "PctUpdate"
        Me.PctUpdate.Size = New System.Drawing.Size(16, 16)
        Me.PctUpdate.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PctUpdate.TabIndex = 18
        Me.PctUpdate.TabStop = False
        Me.PctUpdate.Visible = False
        '
        'PctFirewall
        '
        Me.PctFirewall.Image = CType(resources.GetObject("PctFirewall.Image"), System.Drawing.Image)
        Me.PctFirewall.Location = New System.Drawing.Point(69, 173)
        Me.PctFirewall.Name = "PctFirewall"
        Me.PctFirewall.Size = New System.Drawing.Size(16, 16)
        Me.PctFirewall.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PctFirewall.TabIndex = 17
        Me.PctFirewall.TabStop = False
        Me.PctFirewall.Visible = False
        '
        'PctModem
        '
        Me.PctModem.Image = CType(resources.GetObject("PctModem.Image"), System.Drawing.Image)
        Me.PctModem.Location = New System.Drawing.Point(113, 73)
        Me.PctModem.Name = "PctModem"
        Me.PctModem.Size = New System.Drawing.Size(16, 16)
        Me.PctModem.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PctModem.TabIndex = 16
        Me.PctModem.TabStop = False
        Me.PctModem.Visible = False
        '
        'PctPrinter
        '
        Me.PctPrinter.Image = CType(resources.GetObject("PctPrinter.Image"), System.Drawing.Image)
        Me.PctPrinter.Location = New System.Drawing.Point(157, 51)
        Me.PctPrinter.Name = "PctPrinter"
        Me.PctPrinter.Size = New System.Drawing.Size(16, 16)
        Me.PctPrinter.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PctPrinter.TabIndex = 15
        Me.PctPrinter.TabStop = False
        Me.PctPrinter.Visible = False
        '
        'PctSecurity
        '
        Me.PctSecurity.Image = CType(resources.GetObject("PctSecurity.Image"), System.Drawing.Image)
        Me.PctSecurity.Location = New System.Drawing.Point(25, 122)
        Me.PctSecurity.Name = "PctSecurity"
        Me.PctSecurity.Size = New System.Drawing.Size(16, 16)
        Me.PctSecurity.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PctSecurity.TabIndex = 14
        Me.PctSecurity.TabStop = False
        Me.PctSecurity.Visible = False
        '
        'PctWindows
        '
        Me.PctWindows.Image = CType(resources.GetObject("PctWindows.Image"), System.Drawing.Image)
        Me.PctWindows.Location = New System.Drawing.Point(3, 122)
        Me.PctWindows.Name = "PctWindows"
        Me.PctWindows.Size = New System.Drawing.Size(16, 16)
        Me.PctWindows.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PctWindows.TabIndex = 13
        Me.PctWindows.TabStop = False
        Me.PctWindows.Visible = False
        '
        'PctKeyboard
        '
        Me.PctKeyboard.Image = CType(resources.GetObject("PctKeyboard.Image"), System.Drawing.Image)
        Me.PctKeyboard.Location = New System.Drawing.Point(157, 73)
        Me.PctKeyboard.Name = "PctKeyboard"
        Me.PctKeyboard.Size = New System.Drawing.Size(16, 16)
        Me.PctKeyboard.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PctKeyboard.TabIndex = 12
        Me.PctKeyboard.TabStop = False
        Me.PctKeyboard.Visible = False
        '
        'PctSound
        '
        Me.PctSound.Image = CType(resources.GetObject("PctSound.Image"), System.Drawing.Image)
        Me.PctSound.Location = New System.Drawing.Point(135, 73)
        Me.PctSound.Name = "PctSound"
        Me.PctSound.Size = New System.Drawing.Size(16, 16)
        Me.PctSound.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PctSound.TabIndex = 11
        Me.PctSound.TabStop = False
        Me.PctSound.Visible = False
        '
        'PctNet
        '
        Me.PctNet.Image = CType(resources.GetObject("PctNet.Image"), System.Drawing.Image)
        Me.PctNet.Location = New System.Drawing.Point(135, 51)
        Me.PctNet.Name = "PctNet"
        Me.PctNet.Size = New System.Drawing.Size(16, 16)
        Me.PctNet.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PctNet.TabIndex = 10
        Me.PctNet.TabStop = False
        Me.PctNet.Visible = False
        '
        'PctHdd
        '
        Me.PctHdd.Image = CType(resources.GetObject("PctHdd.Image"), System.Drawing.Image)
        Me.PctHdd.Location = New System.Drawing.Point(113, 51)
        Me.PctHdd.Name = "PctHdd"
        Me.PctHdd.Size = New System.Drawing.Size(16, 16)
        Me.PctHdd.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PctHdd.TabIndex = 9
        Me.PctHdd.TabStop = False
        Me.PctHdd.Visible = False
        '
        'PctVideo
        '
        Me.PctVideo.Image = CType(resources.GetObject("PctVideo.Image"), System.Drawing.Image)
        Me.PctVideo.Location = New System.Drawing.Point(91, 51)
        Me.PctVideo.Name = "PctVideo"
        Me.PctVideo.Size = New System.Drawing.Size(16, 16)
        Me.PctVideo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PctVideo.TabIndex = 8
        Me.PctVideo.TabStop = False
        Me.PctVideo.Visible = False
        '
        'PctMemory
        '
        Me.PctMemory.Image = CType(resources.GetObject("PctMemory.Image"), System.Drawing.Image)
        Me.PctMemory.Location = New System.Drawing.Point(69, 51)
        Me.PctMemory.Name = "PctMemory"
        Me.PctMemory.Size = New System.Drawing.Size(16, 16)
        Me.PctMemory.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PctMemory.TabIndex = 7
        Me.PctMemory.TabStop = False
        Me.PctMemory.Visible = False
        '
        'PctMotherboard
        '
        Me.PctMotherboard.Image = CType(resources.GetObject("PctMotherboard.Image"), System.Drawing.Image)
        Me.PctMotherboard.Location = New System.Drawing.Point(47, 51)
        Me.PctMotherboard.Name = "PctMotherboard"
        Me.PctMotherboard.Size = New System.Drawing.Size(16, 16)
        Me.PctMotherboard.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PctMotherboard.TabIndex = 6
        Me.PctMotherboard.TabStop = False
        Me.PctMotherboard.Visible = False
        '
        'PctProcessor
        '
        Me.PctProcessor.Image = CType(resources.GetObject("PctProcessor.Image"), System.Drawing.Image)
        Me.PctProcessor.Location = New System.Drawing.Point(25, 51)
        Me.PctProcessor.Name = "PctProcessor"
        Me.PctProcessor.Size = New System.Drawing.Size(16, 16)
        Me.PctProcessor.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PctProcessor.TabIndex = 5
        Me.PctProcessor.TabStop = False
        Me.PctProcessor.Visible = False
        '
        'PctComp
        '
        Me.PctComp.Image = CType(resources.GetObject("PctComp.Image"), System.Drawing.Image)
        Me.PctComp.Location = New System.Drawing.Point(3, 51)
        Me.PctComp.Name = "PctComp"
        Me.PctComp.Size = New System.Drawing.Size(16, 16)
        Me.PctComp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PctComp.TabIndex = 3
        Me.PctComp.TabStop = False
        Me.PctComp.Visible = False
        '
        'TrvGroup
        '
        Me.TrvGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TrvGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.TrvGroup.FullRowSelect = True
        Me.TrvGroup.HideSelection = False
        Me.TrvGroup.HotTracking = True
        Me.TrvGroup.Location = New System.Drawing.Point(0, 0)
        Me.TrvGroup.Name = "TrvGroup"
        Me.TrvGroup.Size = New System.Drawing.Size(201, 472)
        Me.TrvGroup.TabIndex = 4
        '
        'MenuStripTLsvData
        '
        Me.MenuStripTLsvData.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItemPropertiesTLsvData, Me.ItemPrintTableTLsvData, Me.MenuItemSearchTLsvData, Me.MenuItemSelectAllTLsvData})
        Me.MenuStripTLsvData.Name = "MenuStripTLsvData"
        Me.MenuStripTLsvData.Size = New System.Drawing.Size(233, 92)
        '
        'MenuItemPropertiesTLsvData
        '
        Me.MenuItemPropertiesTLsvData.Image = CType(resources.GetObject("MenuItemPropertiesTLsvData.Image"), System.Drawing.Image)
        Me.MenuItemPropertiesTLsvData.Name = "MenuItemPropertiesTLsvData"
        Me.MenuItemPropertiesTLsvData.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.MenuItemPropertiesTLsvData.Size = New System.Drawing.Size(232, 22)
        Me.MenuItemPropertiesTLsvData.Text = "Свойства"
        '
        'ItemPrintTableTLsvData
        '
        Me.ItemPrintTableTLsvData.Image = CType(resources.GetObject("ItemPrintTableTLsvData.Image"), System.Drawing.Image)
        Me.ItemPrintTableTLsvData.Name = "ItemPrintTableTLsvData"
        Me.ItemPrintTableTLsvData.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.ItemPrintTableTLsvData.Size = New System.Drawing.Size(232, 22)
        Me.ItemPrintTableTLsvData.Text = "Печать таблицы"
        Me.ItemPrintTableTLsvData.Visible = False
        '
        'MenuItemSearchTLsvData
        '
        Me.MenuItemSearchTLsvData.Image = CType(resources.GetObject("MenuItemSearchTLsvData.Image"), System.Drawing.Image)
        Me.MenuItemSearchTLsvData.Name = "MenuItemSearchTLsvData"
        Me.MenuItemSearchTLsvData.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.MenuItemSearchTLsvData.Size = New System.Drawing.Size(232, 22)
        Me.MenuItemSearchTLsvData.Text = "Поиск"
        '
        'MenuItemSelectAllTLsvData
        '
        Me.MenuItemSelectAllTLsvData.Image = CType(resources.GetObject("MenuItemSelectAllTLsvData.Image"), System.Drawing.Image)
        Me.MenuItemSelectAllTLsvData.Name = "MenuItemSelectAllTLsvData"
        Me.MenuItemSelectAllTLsvData.ShortcutKeyDisplayString = "Ctrl+A"
        Me.MenuItemSelectAllTLsvData.Size = New System.Drawing.Size(232, 22)
        Me.MenuItemSelectAllTLsvData.Text = "Пометить все строки"
        '
        'btnStart
        '
        Me.btnStart.Location = New System.Drawing.Point(420, 21)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(282, 23)
        Me.btnStart.TabIndex = 11
        Me.btnStart.Text = "Определить конфигурацию удаленного компьютера"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItemFile, Me.MenuItemSecurity, Me.MenuItemHelp})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(739, 24)
        Me.MenuStrip1.TabIndex = 14
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'MenuItemFile
        '
        Me.MenuItemFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItemFileOpen, Me.MenuItemFileSave, Me.MenuItemExit})
        Me.MenuItemFile.Image = CType(resources.GetObject("MenuItemFile.Image"), System.Drawing.Image)
        Me.MenuItemFile.Name = "MenuItemFile"
        Me.MenuItemFile.Size = New System.Drawing.Size(64, 20)
        Me.MenuItemFile.Text = "Файл"
        '
        'MenuItemFileOpen
        '
        Me.MenuItemFileOpen.Image = CType(resources.GetObject("MenuItemFileOpen.Image"), System.Drawing.Image)
        Me.MenuItemFileOpen.Name = "MenuItemFileOpen"
        Me.MenuItemFileOpen.Size = New System.Drawing.Size(132, 22)
        Me.MenuItemFileOpen.Text = "Открыть"
        '
        'MenuItemFileSave
        '
        Me.MenuItemFileSave.Image = CType(resources.GetObject("MenuItemFileSave.Image"), System.Drawing.Image)
        Me.MenuItemFileSave.Name = "MenuItemFileSave"
        Me.MenuItemFileSave.Size = New System.Drawing.Size(132, 22)
        Me.MenuItemFileSave.Text = "Сохранить"
        '
        'MenuItemExit
        '
        Me.MenuItemExit.Image = CType(resources.GetObject("MenuItemExit.Image"), System.Drawing.Image)
        Me.MenuItemExit.Name = "MenuItemExit"
        Me.MenuItemExit.Size = New System.Drawing.Size(132, 22)
        Me.MenuItemExit.Text = "Выход"
        '
        'MenuItemSecurity
        '
        Me.MenuItemSecurity.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItemSecurityUser})
        Me.MenuItemSecurity.Image = CType(resources.GetObject("MenuItemSecurity.Image"), System.Drawing.Image)
        Me.MenuItemSecurity.Name = "MenuItemSecurity"
        Me.MenuItemSecurity.Size = New System.Drawing.Size(110, 20)
        Me.MenuItemSecurity.Text = "Безопасность"
        '
        'MenuItemSecurityUser
        '
        Me.MenuItemSecurityUser.Image = CType(resources.GetObject("MenuItemSecurityUser.Image"), System.Drawing.Image)
        Me.MenuItemSecurityUser.Name = "MenuItemSecurityUser"
        Me.MenuItemSecurityUser.Size = New System.Drawing.Size(216, 22)
        Me.MenuItemSecurityUser.Text = "Параметры пользователя"
        '
        'MenuItemHelp
        '
        Me.MenuItemHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItemHelpAbout, Me.MenuItemHelpActivation})
        Me.MenuItemHelp.Image = CType(resources.GetObject("MenuItemHelp.Image"), System.Drawing.Image)
        Me.MenuItemHelp.Name = "MenuItemHelp"
        Me.MenuItemHelp.Size = New System.Drawing.Size(84, 20)
        Me.MenuItemHelp.Text = "Помощь"
        '
        'MenuItemHelpAbout
        '
        Me.MenuItemHelpAbout.Image = CType(resources.GetObject("MenuItemHelpAbout.Image"), System.Drawing.Image)
        Me.MenuItemHelpAbout.Name = "MenuItemHelpAbout"
        Me.MenuItemHelpAbout.Size = New System.Drawing.Size(202, 22)
        Me.MenuItemHelpAbout.Text = "Сведения о программе"
        '
        'MenuItemHelpActivation
        '
        Me.MenuItemHelpActivation.Image = CType(resources.GetObject("MenuItemHelpActivation.Image"), System.Drawing.Image)
        Me.MenuItemHelpActivation.Name = "MenuItemHelpActivation"
        Me.MenuItemHelpActivation.Size = New System.Drawing.Size(202, 22)
        Me.MenuItemHelpActivation.Text = "Активация программы"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblError, Me.Pgr1, Me.lblFile, Me.lblTime})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 571)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.StatusStrip1.Size = New System.Drawing.Size(739, 22)
        Me.StatusStrip1.TabIndex = 15
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblError
        '
        Me.lblError.AutoSize = False
        Me.lblError.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(348, 17)
        Me.lblError.Spring = True
        Me.lblError.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Pgr1
        '
        Me.Pgr1.AutoSize = False
        Me.Pgr1.Name = "Pgr1"
        Me.Pgr1.Size = New System.Drawing.Size(100, 16)
        '
        'lblFile
        '
        Me.lblFile.AutoSize = False
        Me.lblFile.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.lblFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.lblFile.Name = "lblFile"
        Me.lblFile.Size = New System.Drawing.Size(220, 17)
        '
        'lblTime
        '
        Me.lblTime.AutoSize = False
        Me.lblTime.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.lblTime.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(54, 17)
        Me.lblTime.Text = "00:00:00"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnCurrComp)
        Me.Panel1.Controls.Add(Me.txtIPComp)
        Me.Panel1.Controls.Add(Me.btnStart)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 24)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(739, 43)
        Me.Panel1.TabIndex = 16
        '
        'TimerTime
        '
        Me.TimerTime.Enabled = True
        Me.TimerTime.Interval = 1000
        '
        'btnCurrComp
        '
        Me.btnCurrComp.Image = CType(resources.GetObject("btnCurrComp.Image"), System.Drawing.Image)
        Me.btnCurrComp.Location = New System.Drawing.Point(7, 5)
        Me.btnCurrComp.Name = "btnCurrComp"
        Me.btnCurrComp.Size = New System.Drawing.Size(36, 36)
        Me.btnCurrComp.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.btnCurrComp, "Определить конфигурацию текущего компьютера")
        Me.btnCurrComp.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "Назначание кнопки"
        '
        'TLsvData
        '
        Me.TLsvData.BackColor = System.Drawing.SystemColors.Window
        Me.TLsvData.ContextMenuStrip = Me.MenuStripTLsvData
        Me.TLsvData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TLsvData.Images = Nothing
        Me.TLsvData.Location = New System.Drawing.Point(0, 0)
        Me.TLsvData.Name = "TLsvData"
        Me.TLsvData.RowOptions.HeaderWidth = 24
        Me.TLsvData.RowOptions.ItemHeight = 18
        Me.TLsvData.RowOptions.ShowHeader = False
        Me.TLsvData.Size = New System.Drawing.Size(520, 472)
        Me.TLsvData.TabIndex = 0
        Me.TLsvData.Text = "TreeListView1"
        Me.TLsvData.ViewOptions.ShowGridLines = False
        Me.TLsvData.ViewOptions.ShowLine = False
        Me.TLsvData.ViewOptions.ShowPlusMinus = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(739, 593)
        Me.Controls.Add(Me.TabControl2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(600, 400)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Определение конфигурации компьютера"
        Me.TabControl2.ResumeLayout(false)
        Me.TabPage4.ResumeLayout(false)
        Me.SplitContainer2.Panel1.ResumeLayout(false)
        Me.SplitContainer2.Panel1.PerformLayout
        Me.SplitContainer2.Panel2.ResumeLayout(false)
        CType(Me.SplitContainer2,System.ComponentModel.ISupportInitialize).EndInit
        Me.SplitContainer2.ResumeLayout(false)
        CType(Me.PctVariable,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.PctShare,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.PctAccount,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.PctAutoStart,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.PctAddInf,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.PctDatabase,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.PctProcess,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.PctService,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.PctProg,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.PctGroup,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.PctDevice,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.PctUpdate,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.PctFirewall,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.PctModem,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.PctPrinter,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.PctSecurity,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.PctWindows,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.PctKeyboard,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.PctSound,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.PctNet,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.PctHdd,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.PctVideo,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.PctMemory,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.PctMotherboard,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.PctProcessor,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.PctComp,System.ComponentModel.ISupportInitialize).EndInit
        Me.MenuStripTLsvData.ResumeLayout(false)
        Me.MenuStrip1.ResumeLayout(false)
        Me.MenuStrip1.PerformLayout
        Me.StatusStrip1.ResumeLayout(false)
        Me.StatusStrip1.PerformLayout
        Me.Panel1.ResumeLayout(false)
        Me.Panel1.PerformLayout
        CType(Me.TLsvData,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
End Class
