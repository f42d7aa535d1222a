Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Переменные уровня класса"
    ''' <summary>
    ''' fN stays empty until a configuration file for this computer is found in the program folder.
    ''' </summary>
    Dim fN As String = ""

    Dim SCfkError As String = "Формат файла не распознан"
    Dim SCfkFileNotFound As String = "Файл с конфигурацией компьютера не найден"
    Dim SSelectFile As String = "Выберите файл с конфигурацией компьютера"

    Dim SSaveFile As String = "Сохранение файла"
    Dim SNoSave As String = "Нет данных для сохранения"

    Dim StartGetConfErr As String = "Введите IP адрес или имя удаленного компьютера"

    Dim sErrMaxCompForTrial As String = "Для демо-режима ограничено максимальное число компьютеров - "
#End Region
    'Массивы данных
#Region " Переменные уровня класса"
    Dim MaxLArrPar As Integer = 400                     ' Максимальное количество строк в массиве
    Dim MaxWArrPar As Integer = 4                       ' Максимальное количество столбцов в массиве
    ''' <summary>
    ''' VB upper bounds are inclusive, so this gives 401 rows (0..400) by 5 columns (0..4). The
    ''' array is sized when the field is initialized, so changing MaxLArrPar or MaxWArrPar later
    ''' does not resize it.
    ''' </summary>
    Dim ArrPar(0 To MaxLArrPar, 0 To MaxWArrPar) As String

    Dim SData1 As String = "Параметр"
    Dim SData2 As String = "Значение"

    ''' <summary>
    ''' These are Russian defaults. Init_Comp replaces them with English captions when Lang is "2".
    ''' </summary>
    Dim STCompAll As String = "Общие сведения"
    Dim STComputer As String = "компьютер"
    Dim STProcessor As String = "процессор"
    Dim STMotherboard As String = "материнская плата"
    Dim STMemory As String = "память"
    Dim STVideo As String = "видео"
    Dim STHdd As String = "диски"
    Dim STNet As String = "сетевые адаптеры"
    Dim STPrinter As String = "принтеры"
    Dim STModem As String = "модемы"
    Dim STSound As String = "мультимедиа"
    Dim STKeyboard As String = "устройства ввода"
    Dim STWindows As String = "Windows"
    Dim STSecurity As String = "безопасность"
    Dim STDevice As String = "устройства"
    Dim STProgram As String = "программные продукты"
    Dim STGroupProgram As String = "группы программ"
    Dim STAutoStart As String = "автозагрузка"
    Dim STUpdate As String = "обновления Windows"
    Dim STProcess As String = "процессы"
    Dim STService As String = "службы"
    Dim STDatabase As String = "базы данных"
    Dim STAddInf As String = "Сведения о системе"
    Dim STVariable As String = "переменные среды"
    Dim STShare As String = "доступные ресурсы"
    Dim STAccount As String = "учётные записи"

    ''' <summary>
    ''' Unlike the ST captions, Init_Comp leaves these tag values unchanged in both languages.
    ''' </summary>
    Dim STag_compall As String = "compall"
    Dim STag_comp As String = "comp"
    Dim STag_cpu As String = "cpu"
    Dim STag_mboard As String = "mboard"
    Dim STag_memory As String = "memory"
    Dim STag_video As String = "video"
    Dim STag_disk As String = "disk"
    Dim STag_net As String = "net"
    Dim STag_printer As String = "printer"
    Dim STag_modem As String = "modem"
    Dim STag_sound As String = "sound"
    Dim STag_keyboard As String = "keyboard"
    Dim STag_windows As String = "windows"
    Dim STag_security As String = "security"
    Dim STag_device As String = "device"
    Dim STag_program As String = "program"
    Dim STag_group As String = "group"
    Dim STag_autostart As String = "autostart"
    Dim STag_update As String = "update"
    Dim STag_process As String = "process"
    Dim STag_service As String = "service"
    Dim STag_database As String = "database"
    Dim STag_addinf As String = "addinf"
    Dim STag_variable As String = "variable"
    Dim STag_share As String = "share"
    Dim STag_account As String = "account"

#End Region

    Public Sub New()
        InitializeComponent()
        ' Init_Comp must run after InitializeComponent, because it writes to TabPage4, Label4, the
        ' menu items and ToolTip1, which only exist once the designer code has created them.
        Init_Comp()
    End Sub

#Region " Процедуры уровня класса"
    '------------------------------------------------------------------------------
    Private Sub Init_Comp()
        'Локализация
        If Lang = "" Then
            Dim SiteId As String = System.Globalization.CultureInfo.CurrentCulture.Name.Substring(0, 2)
            If SiteId = "ru" Then
                Lang = "1"
            Else
                Lang = "2"
            End If
        End If
        ' Only "2" switches the texts to English. Any other value keeps the Russian defaults
        ' declared in the fields above.
        If Lang = "2" Then
            sName = "Configuration Keeper"
            SCfkError = "The file format isn't recognized"
            SCfkFileNotFound = "The file with a computer configuration isn't found"
            SSelectFile = "Choose a file with a computer configuration"
            SSaveFile = "File saving"
            SNoSave = "There isn't data for saving"

            StartGetConfErr = "Enter the IP address or the name of the remote computer"

            SData1 = "Parameter"
            SData2 = "Value"
            STCompAll = "General information"
            STComputer = "computer"
            STProcessor = "processor"
            STMotherboard = "motherboard"
            STMemory = "memory"
            STVideo = "video"
            STHdd = "disks"
            STNet = "network adapters"
            STPrinter = "printers"
            STModem = "modems"
            STSound = "multimedia"
            STKeyboard = "input devices"
            STWindows = "Windows"
            STSecurity = "security"
            STDevice = "devices"
            STProgram = "software products"
            STGroupProgram = "groups of programs"
            STAutoStart = "autoload"
            STUpdate = "updatings Windows"
            STProcess = "processes"
            STService = "services"
            STDatabase = "databases"
            STAddInf = "Data on system"
            STVariable = "variable environments"
            STShare = "shared resources"
            STAccount = "accounts"

            TabPage4.Text = "Configuration"
            Label4.Text = "IP address or computers name"

            btnStart.Text = "Get configuration of the remote computer"

            MenuItemFile.Text = "File"
            MenuItemFileOpen.Text = "Open"
            MenuItemFileSave.Text = "Save"
            MenuItemExit.Text = "Exit"
            MenuItemSecurity.Text = "Security"
            MenuItemSecurityUser.Text = "User parameters"
            MenuItemHelp.Text = "Help"
            MenuItemHelpAbout.Text = "About"
            MenuItemHelpActivation.Text = "Activation"
            MenuItemPropertiesTLsvData.Text = "Properties"
            MenuItemSearchTLsvData.Text = "Search"
            MenuItemSelectAllTLsvData.Text = "Select all rows"

            sAttention = "Attention ..."
            SM_Err_NotFoundHost = "The computer isn't found"
            SM_OK_FoundHost = "The computer is found"
            SM_Wait = "Wait please ..."
            SM_Err_Scan = "There was an error at scanning"
            SM_OK_Scan = "The configuration is successfully got"

            ToolTip1.ToolTipTitle = "Purpose of the button"
            ' The tooltip is assigned only in the English branch.
            ToolTip1.SetToolTip(btnCurrComp, "Get configuration ot the current computer")

            sErrMaxCompForTrial = "For the trial period, the maximum quantity of computers is limited - "
        End If

        ' The language folder falls back to "\eng\" for any value other than "1". So the folder
        ' and the interface texts can differ when Lang is neither "1" nor "2".
        Select Case Lang
            Case "2"
                agree_file = Setup_Dir & "\eng\"
            Case "1"
                agree_file = Setup_Dir & "\rus\"
            Case Else
                agree_file = Setup_Dir & "\eng\"
        End Select

        user_fio = System.Security.Principal.WindowsIdentity.GetCurrent().Name
        ' A blank account name is replaced before it is split below.
        If Trim(user_fio).Length = 0 Then
            user_fio = Err_User
        End If
        ' An account without a domain part (not on Windows) gets the Windows form MACHINE\user.
        If user_fio.IndexOf("\") < 0 Then user_fio = Environment.MachineName & "\" & user_fio
        s_n1 = Trim(user_fio.Substring(user_fio.IndexOf("\") + 1).ToUpper)
        s_n2 = Trim(user_fio.Substring(0, user_fio.IndexOf("\")).ToUpper)

        ' The folder is created if needed before PCfkDir is set, so later file operations under
        ' PCfkDir have an existing directory. CreateDirectory would also succeed if the folder
        ' already existed.
        Dim fDir As String = Path.Combine(App_Dir, Manufacturer, Product)
        If Not Directory.Exists(fDir) Then
            Directory.CreateDirectory(fDir)
        End If
        PCfkDir = fDir 'путь к папку с файлами программы


        'Есть активация программы
        bool_reg = reg()
        If bool_reg = False Then
            Me.Text = sName & sTrial
        Else
            Me.Text = sName & sHyphen & POwnerAct
        End If

        ' Both handlers are attached before any collection can start, so the worker's events
        ' always reach a subscriber.
        AddHandler ThreadGetConfComplete, AddressOf HandlerThreadGetConfAllComplete
        AddHandler ThreadLabel, AddressOf HandlerThreadLabel

        'Подготовка TreeView
        SetTrvGroup()
        LoadArrPar()

        'Получение необходимых IP-адресов
        Dim hostInfo As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry("127.0.0.1")
        ' Upper-cased as Cfk names the file, so it is found where names are case-sensitive too.
        Dim hostname As String = hostInfo.HostName.ToUpper

        If File.Exists(PCfkDir & "\" & hostname & RCfk) Then
            ' fN is assigned before the refresh, because RefrConfData receives only the tree and
            ' the list, not a file path.
            fN = PCfkDir & "\" & hostname & RCfk
            RefrConfData(TrvGroup, TLsvData)
        End If
    End Sub
    '------------------------------------------------------------------------------
#End Region
#Region " Делегаты"

    '------------------------------------------------------------------------------
    Protected Sub HandlerThreadGetConfAllComplete()
        'При вызове прерывания его код исполняется в потоке главной формы
        Me.BeginInvoke(New HThreadGetConfComplete(AddressOf HThreadGetConfComplete1))
    End Sub
    '------------------------------------------------------------------------------
    Protected Sub HandlerThreadLabel(ByVal s As String, ByVal v As Integer)
        ' вызывается обратный вызов в потоке, работающем в фоне
        ' мы не можем использовать его в качестве процедуры обратного вызова, потому 
        ' что её код исполнялся бы в том же потоке, что и она сама. Это бы 
        ' не решило проблему пересечения потоков, когда процедура обратного
        ' вызова обращается, например, к элементу управления формы. В этом 
        ' случае поток управления исполняет эту процедуру внутри основного 
        ' потока. Процедура тогда блокируется до её окончания, а поток, работающий 
        ' в фоне продолжает исполняться. Но при этом процедура выполняется в главном 
        ' потоке, а не в фоновом. Это как-раз и одна из причин, вследствие 
        ' которой мы не можем выводить диалоги , или изменять значения элементов 
        ' управления из фоновых потоков. Если мы попробуем сделать это, 
        ' то будет фиксироваться ошибка программы из-за пересечения потоков 
        ' (расы). Вместо этого мы используем вызов BeginInvoke, чтобы инициировать 
        ' прерывание, которое вызывает собственно процедуру обратного вызова 
        ' в главном потоке. Так фоновый поток, который вызвал прерывание 
        ' заканчивается, а не блокируется, и процедура обратного вызова исполняется 
        ' в потоке, ассоциированном с моделью объекта COM, с которой работает 
        ' её объявление (например, в нашем случае формой). Следовательно, 
        ' безопасно вызывать методы этой процедуры из обратного вызова.


        Dim MyArray(1) As Object
        ' The element order must match the parameter order of HThreadLabel1. BeginInvoke passes
        ' the array elements as the delegate's arguments: the text first, then the number.
        MyArray(0) = s
        MyArray(1) = v
        ' BeginInvoke returns without waiting, so the background thread is not blocked while the
        ' label is updated on the form's thread.
        Me.BeginInvoke(New HThreadLabel(AddressOf HThreadLabel1), MyArray)
    End Sub
    '------------------------------------------------------------------------------
#End Region
End Class
