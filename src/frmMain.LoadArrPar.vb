' Builds a fixed table of report rows by calling SetRowArrPar once per row, top to bottom, with no
' loops or branches. Each row pairs a section tag (one of the STag_ values), a group name, a
' property name and a caption. The caption is chosen from a Russian and an English text according
' to the shared Lang field. The integer i starts at 0 and is passed to every call, so the order of
' the calls is the only thing that fixes the order in which rows reach SetRowArrPar. No values are
' read here; the method only supplies keys and labels.
Imports System.Management
Imports System.IO
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.Threading

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments and returns nothing; its whole effect is the run of SetRowArrPar calls
    ''' below. Each call re-creates i at 0, so running it again hands SetRowArrPar the same rows
    ''' from the same starting index. What happens to rows stored by an earlier run depends entirely
    ''' on SetRowArrPar.
    ''' </summary>
    Private Sub LoadArrPar()
        ' i is local and no statement in this method ever assigns it after this line. Rows can get
        ' distinct positions only if SetRowArrPar acts on the argument it receives. An assignment
        ' to i inserted between calls here would shift every row after it.
        Dim i As Integer = 0

        ' Every caption comes from IIf with the test Lang = "1". That value picks the Russian
        ' text; any other value of Lang picks the English text. For this row, Lang = "1" passes
        ' "Версия модуля" and any other setting passes "Module version". IIf is an ordinary
        ' function, so both strings are evaluated before the test and the chosen one comes back
        ' typed as Object. The caption is fixed at the moment of the call, so a later change to
        ' Lang does not alter what this method already passed.
        SetRowArrPar(i, STag_compall, "Configuration Keeper", "Version", IIf(Lang = "1", "Версия модуля", "Module version"))
        ' Date and Time finish the three opening rows of the summary tag, all in the same group.
        ' Their captions are lower-case, while Version's caption is capitalised.
        SetRowArrPar(i, STag_compall, "Configuration Keeper", "Date", IIf(Lang = "1", "дата", "date"))
        SetRowArrPar(i, STag_compall, "Configuration Keeper", "Time", IIf(Lang = "1", "время", "time"))

        ' A row whose property name is empty carries a capitalised caption and comes first in its
        ' group; the rows after it repeat the group with real property names. The same shape opens
        ' OperatingSystem, Bios, BaseBoard, AutomaticUpdate, Firewall, WindowsDefender,
        ' InternetExplorer and DirectX later on.
        SetRowArrPar(i, STag_compall, "ComputerSystem", "", IIf(Lang = "1", "Компьютер", "Computer"))
        SetRowArrPar(i, STag_compall, "ComputerSystem", "Name", IIf(Lang = "1", "имя компьютера в сети", "network computer"))
        SetRowArrPar(i, STag_compall, "ComputerSystem", "UserName", IIf(Lang = "1", "пользователь", "user name"))
        SetRowArrPar(i, STag_compall, "ComputerSystem", "Domain", IIf(Lang = "1", "домен", "domain"))
        SetRowArrPar(i, STag_compall, "ComputerSystem", "Manufacturer", IIf(Lang = "1", "производитель", "manufacturer"))
        SetRowArrPar(i, STag_compall, "ComputerSystem", "Model", IIf(Lang = "1", "модель", "model"))
        SetRowArrPar(i, STag_compall, "ComputerSystem", "SystemType", IIf(Lang = "1", "тип системы", "system type"))
        ' The caption is the only place in this table that records the unit, megabytes here. If
        ' the scaling of this value changes, both language strings need the matching unit.
        SetRowArrPar(i, STag_compall, "ComputerSystem", "TotalPhysicalMemory", IIf(Lang = "1", "Физическая память, Мб", "physical memory, Mb"))

        ' Groups under one tag need not be contiguous. Here one Processor row sits between the
        ' ComputerSystem rows, and ComputerSystem resumes with IPAddress on the next call. Within
        ' STag_compall the rows follow the call order exactly, whatever their group.
        SetRowArrPar(i, STag_compall, "Processor", "Name", IIf(Lang = "1", "процессор", "processor"))

        ' IPAddress is keyed to the ComputerSystem group here, while under STag_net further down
        ' the same property name belongs to NetworkAdapterConfiguration. The group name, not the
        ' property name alone, tells them apart.
        SetRowArrPar(i, STag_compall, "ComputerSystem", "IPAddress", IIf(Lang = "1", "IP адрес", "IP address"))

        ' OperatingSystem appears again under STag_windows with a fuller set of properties. Pairs
        ' such as OperatingSystem/Caption or OperatingSystem/FreePhysicalMemory occur under both
        ' tags, so only the tag separates those rows.
        SetRowArrPar(i, STag_compall, "OperatingSystem", "", IIf(Lang = "1", "Операционная система", "Operating system"))
        SetRowArrPar(i, STag_compall, "OperatingSystem", "Caption", IIf(Lang = "1", "наименование", "caption"))
        SetRowArrPar(i, STag_compall, "OperatingSystem", "Version", IIf(Lang = "1", "версия", "version"))
        SetRowArrPar(i, STag_compall, "OperatingSystem", "CSDVersion", IIf(Lang = "1", "пакет обновления", "updating package"))
        ' The four memory rows of the summary use megabyte captions. They repeat word for word in
        ' the Windows section, apart from the English captions of the last two, which add "size".
        SetRowArrPar(i, STag_compall, "OperatingSystem", "FreePhysicalMemory", IIf(Lang = "1", "свободная физич. память, Мб", "free physical memory, Mb"))
        SetRowArrPar(i, STag_compall, "OperatingSystem", "FreeVirtualMemory", IIf(Lang = "1", "свободная вирт. память, Мб", "free virtual memory, Mb"))
        SetRowArrPar(i, STag_compall, "OperatingSystem", "TotalVirtualMemorySize", IIf(Lang = "1", "всего вирт. памяти, Мб", "total virtual memory, Mb"))
        SetRowArrPar(i, STag_compall, "OperatingSystem", "TotalVisibleMemorySize", IIf(Lang = "1", "всего видимой памяти, Мб", "total visible memory, Mb"))

        ' A single row with no heading row before it. Under STag_addinf the same group opens with
        ' an empty-property heading and has three property rows.
        SetRowArrPar(i, STag_compall, "InternetExplorer", "Version", IIf(Lang = "1", "Версия Internet Explorer", "Internet Explorer version"))

        ' STag_comp repeats the ComputerSystem group of the summary with more properties and a
        ' different order. Manufacturer, Model, Description, SystemType and memory come first, and
        ' Name, UserName and Domain follow. In the summary, Name, UserName and Domain lead.
        SetRowArrPar(i, STag_comp, "ComputerSystem", "", IIf(Lang = "1", "Компьютер", "Computer"))
        SetRowArrPar(i, STag_comp, "ComputerSystem", "Manufacturer", IIf(Lang = "1", "производитель", "manufacturer"))
        SetRowArrPar(i, STag_comp, "ComputerSystem", "Model", IIf(Lang = "1", "модель", "model"))
        SetRowArrPar(i, STag_comp, "ComputerSystem", "Description", IIf(Lang = "1", "описание", "description"))
        SetRowArrPar(i, STag_comp, "ComputerSystem", "SystemType", IIf(Lang = "1", "тип системы", "system type"))
        ' Same megabyte unit as the summary row. Here the Russian caption starts lower-case
        ' ("физическая") where the summary's is capitalised, so the two rows differ only in
        ' caption text.
        SetRowArrPar(i, STag_comp, "ComputerSystem", "TotalPhysicalMemory", IIf(Lang = "1", "физическая память, Мб", "physical memory, Mb"))
        SetRowArrPar(i, STag_comp, "ComputerSystem", "Name", IIf(Lang = "1", "имя компьютера в сети", "network computer name"))
        SetRowArrPar(i, STag_comp, "ComputerSystem", "UserName", IIf(Lang = "1", "пользователь", "user name"))
        SetRowArrPar(i, STag_comp, "ComputerSystem", "Domain", IIf(Lang = "1", "домен", "domain"))
        SetRowArrPar(i, STag_comp, "ComputerSystem", "IPAddress", IIf(Lang = "1", "IP адрес", "IP address"))
        ' CurrentTimeZone is listed for ComputerSystem here and again for OperatingSystem under
        ' STag_windows. The Russian captions differ ("временная зона" and "часовой пояс"), though
        ' both English captions read "time zone".
        SetRowArrPar(i, STag_comp, "ComputerSystem", "CurrentTimeZone", IIf(Lang = "1", "временная зона", "time zone"))
        SetRowArrPar(i, STag_comp, "ComputerSystem", "AdminPasswordStatus", IIf(Lang = "1", "пароль администратора", "admin password status"))
        SetRowArrPar(i, STag_comp, "ComputerSystem", "DomainRole", IIf(Lang = "1", "роль компьютера", "computer role"))
        SetRowArrPar(i, STag_comp, "ComputerSystem", "InfraredSupported", IIf(Lang = "1", "инфракрасный порт", "infrared port"))
        SetRowArrPar(i, STag_comp, "ComputerSystem", "WakeUpType", IIf(Lang = "1", "тип включения", "wake up type"))
        ' The property key OEMStringArray is passed as a plain string like every other key.
        ' Nothing in this method treats array-valued properties differently from scalar ones.
        SetRowArrPar(i, STag_comp, "ComputerSystem", "OEMStringArray", IIf(Lang = "1", "данные массива", "dimension data"))
        SetRowArrPar(i, STag_comp, "ComputerSystem", "Status", IIf(Lang = "1", "статус", "status"))

        ' Under this tag the Bios group is headed "Additional information" and carries only
        ' SerialNumber. Under STag_mboard the same group is headed "BIOS" and has eight property
        ' rows after its heading.
        SetRowArrPar(i, STag_comp, "Bios", "", IIf(Lang = "1", "Дополнительная информация", "Additional information"))
        SetRowArrPar(i, STag_comp, "Bios", "SerialNumber", IIf(Lang = "1", "Серийный номер", "Serial number"))

        ' The Processor group has no heading row and starts with DeviceID. Its caption is empty in
        ' both languages, because this IIf chooses between two empty strings. Many per-device
        ' groups below open the same way: Name, Model, DeviceLocator, ServiceName, Tag, FName and
        ' GroupName rows with blank captions.
        SetRowArrPar(i, STag_cpu, "Processor", "DeviceID", IIf(Lang = "1", "", ""))
        SetRowArrPar(i, STag_cpu, "Processor", "Name", IIf(Lang = "1", "наименование", "name"))
        SetRowArrPar(i, STag_cpu, "Processor", "Description", IIf(Lang = "1", "описание", "discription"))
        ' Clock speeds are captioned in megahertz, as is ExtClock three rows down; the rows
        ' between and after carry no unit.
        SetRowArrPar(i, STag_cpu, "Processor", "CurrentClockSpeed", IIf(Lang = "1", "текущая частота, МГц", "current frequency, MHz"))
        SetRowArrPar(i, STag_cpu, "Processor", "MaxClockSpeed", IIf(Lang = "1", "максимальная частота, МГц", "maximum frequency, MHz"))
        SetRowArrPar(i, STag_cpu, "Processor", "Manufacturer", IIf(Lang = "1", "производитель", "manufacturer"))
        SetRowArrPar(i, STag_cpu, "Processor", "ExtClock", IIf(Lang = "1", "внешняя частота, МГц", "external frequency, MHz"))
        SetRowArrPar(i, STag_cpu, "Processor", "SocketDesignation", IIf(Lang = "1", "тип корпуса", "socket designation"))
        ' The address and data width rows state the unit "бит" only in their Russian captions. The
        ' English texts carry no unit, so an edit to one language does not update the other.
        SetRowArrPar(i, STag_cpu, "Processor", "AddressWidth", IIf(Lang = "1", "ширина шины адреса, бит", "address width"))
        SetRowArrPar(i, STag_cpu, "Processor", "DataWidth", IIf(Lang = "1", "ширина шины данных, бит", "data width"))
        SetRowArrPar(i, STag_cpu, "Processor", "ProcessorId", IIf(Lang = "1", "идентификатор", "identifier"))
        SetRowArrPar(i, STag_cpu, "Processor", "Version", IIf(Lang = "1", "версия", "version"))
        SetRowArrPar(i, STag_cpu, "Processor", "CurrentVoltage", IIf(Lang = "1", "напряжение, В", "current voltage, V"))
        SetRowArrPar(i, STag_cpu, "Processor", "ProcessorType", IIf(Lang = "1", "тип процессора", "processor type"))
        SetRowArrPar(i, STag_cpu, "Processor", "Architecture", IIf(Lang = "1", "архитектура", "architecture"))
        SetRowArrPar(i, STag_cpu, "Processor", "Level", IIf(Lang = "1", "уровень", "level"))
        SetRowArrPar(i, STag_cpu, "Processor", "UpgradeMethod", IIf(Lang = "1", "данные о сокет", "upgrade method"))
        ' NumberOfCores and NumberOfLogicalProcessors are plain counts, so their captions carry no
        ' unit.
        SetRowArrPar(i, STag_cpu, "Processor", "NumberOfCores", IIf(Lang = "1", "число ядер", "number of cores"))
        SetRowArrPar(i, STag_cpu, "Processor", "NumberOfLogicalProcessors", IIf(Lang = "1", "число логических процессоров", "number of logical processors"))
        ' The cache size rows give kilobytes in Russian only. The speed rows give no unit in
        ' either language.
        SetRowArrPar(i, STag_cpu, "Processor", "L2CacheSize", IIf(Lang = "1", "размер кэша L2, Кб", "L2 cache size"))
        SetRowArrPar(i, STag_cpu, "Processor", "L2CacheSpeed", IIf(Lang = "1", "частота кэша L2", "L2 cache speed"))
        SetRowArrPar(i, STag_cpu, "Processor", "L3CacheSize", IIf(Lang = "1", "размер кэша L3, Кб", "L3 cache size"))
        SetRowArrPar(i, STag_cpu, "Processor", "L3CacheSpeed", IIf(Lang = "1", "частота кэша L3", "L3 cache speed"))
        SetRowArrPar(i, STag_cpu, "Processor", "CpuStatus", IIf(Lang = "1", "использование процессора", "cpu status"))
        ' Status closes the Processor group. Status rows also end the ComputerSystem, Bios,
        ' SystemSlot, DiskDrive, LogicalDisk, Printer, keyboard and pointing groups, among others.
        SetRowArrPar(i, STag_cpu, "Processor", "Status", IIf(Lang = "1", "статус", "status"))

        ' STag_mboard gathers four groups in order: BaseBoard and Bios, each with a heading row,
        ' then SystemSlot and PortConnector, which have none.
        SetRowArrPar(i, STag_mboard, "BaseBoard", "", IIf(Lang = "1", "Системная плата", "Base board"))
        SetRowArrPar(i, STag_mboard, "BaseBoard", "Name", IIf(Lang = "1", "наименование", "name"))
        SetRowArrPar(i, STag_mboard, "BaseBoard", "Manufacturer", IIf(Lang = "1", "производитель", "manufacturer"))
        SetRowArrPar(i, STag_mboard, "BaseBoard", "Model", IIf(Lang = "1", "модель", "model"))
        SetRowArrPar(i, STag_mboard, "BaseBoard", "Product", IIf(Lang = "1", "продукт", "product"))
        SetRowArrPar(i, STag_mboard, "BaseBoard", "SerialNumber", IIf(Lang = "1", "серийный номер", "serial number"))
        SetRowArrPar(i, STag_mboard, "BaseBoard", "Version", IIf(Lang = "1", "версия", "version"))

        ' The heading caption is "Данные BIOS" in Russian and plain "BIOS" in English. Under
        ' STag_comp the same group and empty property carry a different heading.
        SetRowArrPar(i, STag_mboard, "Bios", "", IIf(Lang = "1", "Данные BIOS", "BIOS"))
        SetRowArrPar(i, STag_mboard, "Bios", "Name", IIf(Lang = "1", "наименование", "name"))
        SetRowArrPar(i, STag_mboard, "Bios", "Manufacturer", IIf(Lang = "1", "производитель", "manufacturer"))
        SetRowArrPar(i, STag_mboard, "Bios", "ReleaseDate", IIf(Lang = "1", "дата релиза", "release date"))
        SetRowArrPar(i, STag_mboard, "Bios", "SerialNumber", IIf(Lang = "1", "серийный номер", "serial number"))
        ' SMBIOSBIOSVersion gets the same caption text "SMBIOS" in both languages, so its IIf
        ' returns that string whatever Lang holds.
        SetRowArrPar(i, STag_mboard, "Bios", "SMBIOSBIOSVersion", IIf(Lang = "1", "SMBIOS", "SMBIOS"))
        SetRowArrPar(i, STag_mboard, "Bios", "Version", IIf(Lang = "1", "версия", "version"))
        SetRowArrPar(i, STag_mboard, "Bios", "CurrentLanguage", IIf(Lang = "1", "язык", "language"))
        SetRowArrPar(i, STag_mboard, "Bios", "Status", IIf(Lang = "1", "статус", "status"))

        ' SystemSlot has no heading and starts with Tag, captioned empty in both languages.
        ' Caption, the next row, is what carries a visible label for each slot.
        SetRowArrPar(i, STag_mboard, "SystemSlot", "Tag", IIf(Lang = "1", "", ""))
        SetRowArrPar(i, STag_mboard, "SystemSlot", "Caption", IIf(Lang = "1", "наименование", "caption"))
        SetRowArrPar(i, STag_mboard, "SystemSlot", "ConnectorType", IIf(Lang = "1", "тип разъёма", "connector type"))
        SetRowArrPar(i, STag_mboard, "SystemSlot", "CurrentUsage", IIf(Lang = "1", "статус использования", "current usage"))
        ' Width is captioned in bits in Russian ("ширина шины, бит") and without a unit in
        ' English.
        SetRowArrPar(i, STag_mboard, "SystemSlot", "MaxDataWidth", IIf(Lang = "1", "ширина шины, бит", "data width"))
        SetRowArrPar(i, STag_mboard, "SystemSlot", "Number", IIf(Lang = "1", "номер", "number"))
        SetRowArrPar(i, STag_mboard, "SystemSlot", "PMESignal", IIf(Lang = "1", "сигнал управления питанием", "PME signal"))
        SetRowArrPar(i, STag_mboard, "SystemSlot", "Shared", IIf(Lang = "1", "общий", "shared"))
        SetRowArrPar(i, STag_mboard, "SystemSlot", "SlotDesignation", IIf(Lang = "1", "назначение", "designation"))
        SetRowArrPar(i, STag_mboard, "SystemSlot", "SupportsHotPlug", IIf(Lang = "1", "горячее включение", "hot plug"))
        SetRowArrPar(i, STag_mboard, "SystemSlot", "Status", IIf(Lang = "1", "статус", "status"))

        ' PortConnector opens on a captioned row ("Connector") rather than an empty one. Its group
        ' has only three rows: the designator, ConnectorType and PortType.
        SetRowArrPar(i, STag_mboard, "PortConnector", "InternalReferenceDesignator", IIf(Lang = "1", "Коннектор", "Connector"))
        SetRowArrPar(i, STag_mboard, "PortConnector", "ConnectorType", IIf(Lang = "1", "тип коннектора", "connector type"))
        SetRowArrPar(i, STag_mboard, "PortConnector", "PortType", IIf(Lang = "1", "тип порта", "port type"))

        ' The memory section is one group, PhysicalMemory, of fifteen rows. It starts with
        ' DeviceLocator, whose caption is empty in both languages.
        SetRowArrPar(i, STag_memory, "PhysicalMemory", "DeviceLocator", IIf(Lang = "1", "", ""))
        SetRowArrPar(i, STag_memory, "PhysicalMemory", "BankLabel", IIf(Lang = "1", "метка банка", "bank label"))
        ' Capacity is captioned in megabytes. Datawidth and TotalWidth on the next two rows are in
        ' bits, and Speed further down is in megahertz.
        SetRowArrPar(i, STag_memory, "PhysicalMemory", "Capacity", IIf(Lang = "1", "объём, Мб", "capacity, Mb"))
        ' The key here is spelled "Datawidth", which differs in case from the "DataWidth" key of
        ' the Processor group. Each call passes its key exactly as written.
        SetRowArrPar(i, STag_memory, "PhysicalMemory", "Datawidth", IIf(Lang = "1", "ширина данных, бит", "data width, bit"))
        SetRowArrPar(i, STag_memory, "PhysicalMemory", "TotalWidth", IIf(Lang = "1", "ширина модуля, бит", "total width, bit"))
        SetRowArrPar(i, STag_memory, "PhysicalMemory", "FormFactor", IIf(Lang = "1", "форм-фактор", "form factor"))
        SetRowArrPar(i, STag_memory, "PhysicalMemory", "MemoryType", IIf(Lang = "1", "тип памяти", "memory type"))
        SetRowArrPar(i, STag_memory, "PhysicalMemory", "Speed", IIf(Lang = "1", "скорость памяти, МГц", "speed, MHz"))
        SetRowArrPar(i, STag_memory, "PhysicalMemory", "TypeDetail", IIf(Lang = "1", "вид памяти", "type detail"))
        SetRowArrPar(i, STag_memory, "PhysicalMemory", "Manufacturer", IIf(Lang = "1", "производитель", "manufacturer"))
        SetRowArrPar(i, STag_memory, "PhysicalMemory", "InterleavePosition", IIf(Lang = "1", "позиция в чередовании", "interleave position"))
        SetRowArrPar(i, STag_memory, "PhysicalMemory", "InterleaveDataDepth", IIf(Lang = "1", "глубина чередования", "interleave data depth"))
        SetRowArrPar(i, STag_memory, "PhysicalMemory", "PositionInRow", IIf(Lang = "1", "позиция в строке", "position in row"))
        SetRowArrPar(i, STag_memory, "PhysicalMemory", "SerialNumber", IIf(Lang = "1", "серийный номер", "serial number"))
        SetRowArrPar(i, STag_memory, "PhysicalMemory", "Tag", IIf(Lang = "1", "тэг", "tag"))

        ' STag_video holds two groups, VideoController then DesktopMonitor. The controller group
        ' starts with an uncaptioned Name.
        SetRowArrPar(i, STag_video, "VideoController", "Name", IIf(Lang = "1", "", ""))
        SetRowArrPar(i, STag_video, "VideoController", "AdapterDACType", IIf(Lang = "1", "тип", "type"))
        ' AdapterRAM is captioned in megabytes. The refresh rate rows further down are in hertz
        ' and CurrentBitsPerPixel is in bits.
        SetRowArrPar(i, STag_video, "VideoController", "AdapterRAM", IIf(Lang = "1", "память, Мб", "RAM, Mb"))
        SetRowArrPar(i, STag_video, "VideoController", "CurrentHorizontalResolution", IIf(Lang = "1", "горизонтальное разрешение", "current horizontal resolution"))
        SetRowArrPar(i, STag_video, "VideoController", "CurrentVerticalResolution", IIf(Lang = "1", "вертикальное разрешение", "current vertical resolution"))
        SetRowArrPar(i, STag_video, "VideoController", "CurrentRefreshRate", IIf(Lang = "1", "текущая частота, Гц", "current refresh rate, Hz"))
        SetRowArrPar(i, STag_video, "VideoController", "MaxRefreshRate", IIf(Lang = "1", "максимальная частота, Гц", "max refresh rate, Hz"))
        SetRowArrPar(i, STag_video, "VideoController", "MinRefreshRate", IIf(Lang = "1", "минимальная частота, Гц", "min refresh rate, Hz"))
        SetRowArrPar(i, STag_video, "VideoController", "DriverVersion", IIf(Lang = "1", "версия драйвера", "driver version"))
        SetRowArrPar(i, STag_video, "VideoController", "InfFileName", IIf(Lang = "1", "файл драйвера", "file name"))
        SetRowArrPar(i, STag_video, "VideoController", "DriverDate", IIf(Lang = "1", "дата драйвера", "driver date"))
        SetRowArrPar(i, STag_video, "VideoController", "VideoProcessor", IIf(Lang = "1", "видеопроцессор", "video processor"))
        SetRowArrPar(i, STag_video, "VideoController", "VideoArchitecture", IIf(Lang = "1", "видеоархитектура", "video architecture"))
        SetRowArrPar(i, STag_video, "VideoController", "CurrentBitsPerPixel", IIf(Lang = "1", "глубина цвета, бит", "bits per pixel, bit"))
        SetRowArrPar(i, STag_video, "VideoController", "VideoMemoryType", IIf(Lang = "1", "тип видеопамяти", "video memory type"))
        ' InstalledDisplayDrivers is passed as a single key like any other, with the caption
        ' "display drivers" in English.
        SetRowArrPar(i, STag_video, "VideoController", "InstalledDisplayDrivers", IIf(Lang = "1", "драйвер дисплея", "display drivers"))
        SetRowArrPar(i, STag_video, "VideoController", "Availability", IIf(Lang = "1", "доступность", "availability"))
        SetRowArrPar(i, STag_video, "VideoController", "AdapterCompatibility", IIf(Lang = "1", "совместимость", "compatibility"))
        SetRowArrPar(i, STag_video, "VideoController", "Status", IIf(Lang = "1", "статус", "status"))

        ' Unlike VideoController, the monitor group's first Name row has a capitalised caption,
        ' "Монитор"/"Monitor", so it starts with a label instead of a blank.
        SetRowArrPar(i, STag_video, "DesktopMonitor", "Name", IIf(Lang = "1", "Монитор", "Monitor"))
        SetRowArrPar(i, STag_video, "DesktopMonitor", "MonitorManufacturer", IIf(Lang = "1", "производитель", "manufacturer"))
        SetRowArrPar(i, STag_video, "DesktopMonitor", "MonitorID", IIf(Lang = "1", "идентификатор", "identifier"))
        SetRowArrPar(i, STag_video, "DesktopMonitor", "VideoInput", IIf(Lang = "1", "видео вход", "video input"))
        SetRowArrPar(i, STag_video, "DesktopMonitor", "ScreenSize", IIf(Lang = "1", "размер экрана", "screen size"))
        SetRowArrPar(i, STag_video, "DesktopMonitor", "AspectRatio", IIf(Lang = "1", "соотношение сторон", "aspect ratio"))
        SetRowArrPar(i, STag_video, "DesktopMonitor", "Gamma", IIf(Lang = "1", "гамма", "gamma"))
        SetRowArrPar(i, STag_video, "DesktopMonitor", "FeatureSupport", IIf(Lang = "1", "управление питанием", "feature support"))
        ' VerticalRate and HorizontalRate carry no unit in either language, unlike the
        ' controller's refresh rate captions.
        SetRowArrPar(i, STag_video, "DesktopMonitor", "VerticalRate", IIf(Lang = "1", "частота кадров", "vertical rate"))
        SetRowArrPar(i, STag_video, "DesktopMonitor", "HorizontalRate", IIf(Lang = "1", "частота строк", "horizontal rate"))
        SetRowArrPar(i, STag_video, "DesktopMonitor", "MaxPixelClock", IIf(Lang = "1", "максимальная частота точек", "max pixel clock"))
        SetRowArrPar(i, STag_video, "DesktopMonitor", "MaxResolution", IIf(Lang = "1", "максимальное разрешение", "max resolution"))
        SetRowArrPar(i, STag_video, "DesktopMonitor", "ManufactureDate", IIf(Lang = "1", "дата изготовления", "manufacture date"))
        SetRowArrPar(i, STag_video, "DesktopMonitor", "SerialNumber", IIf(Lang = "1", "серийный номер", "serial number"))
        SetRowArrPar(i, STag_video, "DesktopMonitor", "ProductSerialNumber", IIf(Lang = "1", "серийный номер продукта", "product serial number"))
        SetRowArrPar(i, STag_video, "DesktopMonitor", "Timings", IIf(Lang = "1", "видеорежимы", "timings"))
        SetRowArrPar(i, STag_video, "DesktopMonitor", "Version", IIf(Lang = "1", "версия", "version"))

        ' STag_disk covers four groups in this order: DiskDrive, Device_CDROM, Device_Floppy and
        ' LogicalDisk. DiskDrive starts with an uncaptioned Model row.
        SetRowArrPar(i, STag_disk, "DiskDrive", "Model", IIf(Lang = "1", "", ""))
        ' Disk Size is captioned in megabytes; the geometry rows that follow are plain counts.
        SetRowArrPar(i, STag_disk, "DiskDrive", "Size", IIf(Lang = "1", "общий объём, Мб", "size, Mb"))
        SetRowArrPar(i, STag_disk, "DiskDrive", "Partitions", IIf(Lang = "1", "разделов", "partitions"))
        SetRowArrPar(i, STag_disk, "DiskDrive", "MediaType", IIf(Lang = "1", "тип носителя", "media type"))
        SetRowArrPar(i, STag_disk, "DiskDrive", "TotalCylinders", IIf(Lang = "1", "цилиндров", "cylinders"))
        SetRowArrPar(i, STag_disk, "DiskDrive", "TotalHeads", IIf(Lang = "1", "головок", "heads"))
        SetRowArrPar(i, STag_disk, "DiskDrive", "TotalSectors", IIf(Lang = "1", "секторов", "sectors"))
        SetRowArrPar(i, STag_disk, "DiskDrive", "TotalTracks", IIf(Lang = "1", "дорожек", "tracks"))
        SetRowArrPar(i, STag_disk, "DiskDrive", "TracksPerCylinder", IIf(Lang = "1", "дорожек в цилиндре", "tracks per cylinder"))
        SetRowArrPar(i, STag_disk, "DiskDrive", "SectorsPerTrack", IIf(Lang = "1", "секторов в треке", "sectors per track"))
        SetRowArrPar(i, STag_disk, "DiskDrive", "Manufacturer", IIf(Lang = "1", "производитель", "manufacturer"))
        SetRowArrPar(i, STag_disk, "DiskDrive", "Signature", IIf(Lang = "1", "сигнатура", "signature"))
        SetRowArrPar(i, STag_disk, "DiskDrive", "InterfaceType", IIf(Lang = "1", "тип интерфейса", "interface type"))
        SetRowArrPar(i, STag_disk, "DiskDrive", "PNPDeviceID", IIf(Lang = "1", "идентификатор", "identifier"))
        SetRowArrPar(i, STag_disk, "DiskDrive", "SerialNumber", IIf(Lang = "1", "серийный номер", "serial number"))
        SetRowArrPar(i, STag_disk, "DiskDrive", "Status", IIf(Lang = "1", "статус", "status"))

        ' CDROM, Floppy and Modem groups share the same three rows: an uncaptioned Name, then
        ' Manufacturer and Status.
        SetRowArrPar(i, STag_disk, "Device_CDROM", "Name", IIf(Lang = "1", "", ""))
        SetRowArrPar(i, STag_disk, "Device_CDROM", "Manufacturer", IIf(Lang = "1", "производитель", "manufacturer"))
        ' In the CDROM, Floppy and Modem groups the English caption for Status is "state", while
        ' the Russian is "статус" as elsewhere. The key passed is still "Status".
        SetRowArrPar(i, STag_disk, "Device_CDROM", "Status", IIf(Lang = "1", "статус", "state"))

        SetRowArrPar(i, STag_disk, "Device_Floppy", "Name", IIf(Lang = "1", "", ""))
        SetRowArrPar(i, STag_disk, "Device_Floppy", "Manufacturer", IIf(Lang = "1", "производитель", "manufacturer"))
        SetRowArrPar(i, STag_disk, "Device_Floppy", "Status", IIf(Lang = "1", "статус", "state"))

        ' LogicalDisk starts with an uncaptioned Name and has twelve rows in all. Its Size and
        ' FreeSpace rows use the same megabyte caption style as DiskDrive.
        SetRowArrPar(i, STag_disk, "LogicalDisk", "Name", IIf(Lang = "1", "", ""))
        SetRowArrPar(i, STag_disk, "LogicalDisk", "Description", IIf(Lang = "1", "описание", "description"))
        SetRowArrPar(i, STag_disk, "LogicalDisk", "DriveType", IIf(Lang = "1", "тип привода", "drive type"))
        SetRowArrPar(i, STag_disk, "LogicalDisk", "FileSystem", IIf(Lang = "1", "файловая система", "file system"))
        SetRowArrPar(i, STag_disk, "LogicalDisk", "Size", IIf(Lang = "1", "общий объём, Мб", "size, Mb"))
        SetRowArrPar(i, STag_disk, "LogicalDisk", "FreeSpace", IIf(Lang = "1", "свободно, Мб", "free space, Mb"))
        ' FreeSpacePercent is captioned with a percent sign, while Size and FreeSpace just above
        ' are in megabytes. The three rows sit together in this order.
        SetRowArrPar(i, STag_disk, "LogicalDisk", "FreeSpacePercent", IIf(Lang = "1", "свободно, %", "free space, %"))
        SetRowArrPar(i, STag_disk, "LogicalDisk", "VolumeName", IIf(Lang = "1", "метка тома", "volume name"))
        SetRowArrPar(i, STag_disk, "LogicalDisk", "VolumeSerialNumber", IIf(Lang = "1", "серийным номер тома", "volume serial number"))
        SetRowArrPar(i, STag_disk, "LogicalDisk", "Compressed", IIf(Lang = "1", "сжатие", "compressed"))
        SetRowArrPar(i, STag_disk, "LogicalDisk", "SupportsDiskQuotas", IIf(Lang = "1", "поддержка дисковых квот", "supports disk quotas"))
        SetRowArrPar(i, STag_disk, "LogicalDisk", "Status", IIf(Lang = "1", "статус", "status"))

        ' The network section is one group, NetworkAdapterConfiguration, led by an uncaptioned
        ' ServiceName. Description, MACAddress and IPAddress follow as the next three rows.
        SetRowArrPar(i, STag_net, "NetworkAdapterConfiguration", "ServiceName", IIf(Lang = "1", "", ""))
        SetRowArrPar(i, STag_net, "NetworkAdapterConfiguration", "Description", IIf(Lang = "1", "описание", "description"))
        SetRowArrPar(i, STag_net, "NetworkAdapterConfiguration", "MACAddress", IIf(Lang = "1", "MAC адрес", "MAC address"))
        SetRowArrPar(i, STag_net, "NetworkAdapterConfiguration", "IPAddress", IIf(Lang = "1", "IP адрес", "IP address"))
        SetRowArrPar(i, STag_net, "NetworkAdapterConfiguration", "DNSDomain", IIf(Lang = "1", "DNS домен", "DNS domain"))
        SetRowArrPar(i, STag_net, "NetworkAdapterConfiguration", "IPSubnet", IIf(Lang = "1", "IP подсеть", "IP subnet"))
        SetRowArrPar(i, STag_net, "NetworkAdapterConfiguration", "DHCPEnabled", IIf(Lang = "1", "DHCP разрешено", "DHCP enabled"))
        SetRowArrPar(i, STag_net, "NetworkAdapterConfiguration", "DHCPServer", IIf(Lang = "1", "имя DHCP сервера", "DHCP server"))
        SetRowArrPar(i, STag_net, "NetworkAdapterConfiguration", "DNSHostName", IIf(Lang = "1", "имя DNS хоста", "DNS host name"))
        SetRowArrPar(i, STag_net, "NetworkAdapterConfiguration", "TcpipNetbiosOptions", IIf(Lang = "1", "опции NetBIOS", "net bios options"))
        ' DatabasePath is the last network row, captioned "путь"/"path". The Share group later
        ' also has a row captioned "path", under the key Path.
        SetRowArrPar(i, STag_net, "NetworkAdapterConfiguration", "DatabasePath", IIf(Lang = "1", "путь", "path"))

        ' The printer section is one group of seventeen rows, starting with an uncaptioned Name.
        ' Default, Local, NetWork, Shared, WorkOffline and Hidden follow in their given order.
        SetRowArrPar(i, STag_printer, "Printer", "Name", IIf(Lang = "1", "", ""))
        SetRowArrPar(i, STag_printer, "Printer", "PrinterStatus", IIf(Lang = "1", "состояние", "printer status"))
        SetRowArrPar(i, STag_printer, "Printer", "Default", IIf(Lang = "1", "используется по умолчанию", "default"))
        SetRowArrPar(i, STag_printer, "Printer", "PrintProcessor", IIf(Lang = "1", "процессор печати", "print processor"))
        SetRowArrPar(i, STag_printer, "Printer", "HorizontalResolution", IIf(Lang = "1", "горизонтальное разрешение", "horizontal resolution"))
        SetRowArrPar(i, STag_printer, "Printer", "VerticalResolution", IIf(Lang = "1", "вертикальное разрешение", "vertical resolution"))
        SetRowArrPar(i, STag_printer, "Printer", "Attributes", IIf(Lang = "1", "атрибуты", "attributes"))
        SetRowArrPar(i, STag_printer, "Printer", "CapabilityDescriptions", IIf(Lang = "1", "режимы", "capability"))
        SetRowArrPar(i, STag_printer, "Printer", "PrinterPaperNames", IIf(Lang = "1", "форматы бумаги", "paper names"))
        SetRowArrPar(i, STag_printer, "Printer", "Local", IIf(Lang = "1", "локальный", "local"))
        SetRowArrPar(i, STag_printer, "Printer", "PortName", IIf(Lang = "1", "порт", "port name"))
        ' The key is spelled "NetWork" with a capital W. It is passed as written, like every other
        ' key.
        SetRowArrPar(i, STag_printer, "Printer", "NetWork", IIf(Lang = "1", "сетевой", "network"))
        SetRowArrPar(i, STag_printer, "Printer", "Shared", IIf(Lang = "1", "общий", "shared"))
        SetRowArrPar(i, STag_printer, "Printer", "ShareName", IIf(Lang = "1", "общее имя", "share name"))
        SetRowArrPar(i, STag_printer, "Printer", "WorkOffline", IIf(Lang = "1", "автономный", "workoffline"))
        SetRowArrPar(i, STag_printer, "Printer", "Hidden", IIf(Lang = "1", "скрытый", "hidden"))
        SetRowArrPar(i, STag_printer, "Printer", "Status", IIf(Lang = "1", "статус", "status"))

        ' The modem rows have their own tag, STag_modem, yet keep the same three-row shape as the
        ' CDROM and Floppy groups under STag_disk.
        SetRowArrPar(i, STag_modem, "Device_Modem", "Name", IIf(Lang = "1", "", ""))
        SetRowArrPar(i, STag_modem, "Device_Modem", "Manufacturer", IIf(Lang = "1", "производитель", "manufacturer"))
        SetRowArrPar(i, STag_modem, "Device_Modem", "Status", IIf(Lang = "1", "статус", "state"))

        ' STag_sound holds SoundDevice and then CodecFile. Each starts with a blank-caption
        ' identifying row: Name for SoundDevice, FName for CodecFile.
        SetRowArrPar(i, STag_sound, "SoundDevice", "Name", IIf(Lang = "1", "", ""))
        SetRowArrPar(i, STag_sound, "SoundDevice", "Manufacturer", IIf(Lang = "1", "производитель", "manufacturer"))
        SetRowArrPar(i, STag_sound, "SoundDevice", "ConfigManagerErrorCode", IIf(Lang = "1", "состояние", "error code"))
        SetRowArrPar(i, STag_sound, "SoundDevice", "ConfigManagerUserConfig", IIf(Lang = "1", "настройки", "user config"))
        SetRowArrPar(i, STag_sound, "SoundDevice", "PowerManagementSupported", IIf(Lang = "1", "управление питанием", "power management"))
        SetRowArrPar(i, STag_sound, "SoundDevice", "Status", IIf(Lang = "1", "статус", "status"))
        ' CodecFile starts with the key "FName", not "Name". Its Caption row is labelled
        ' "расположение" in Russian and "caption" in English.
        SetRowArrPar(i, STag_sound, "CodecFile", "FName", IIf(Lang = "1", "", ""))
        SetRowArrPar(i, STag_sound, "CodecFile", "Group", IIf(Lang = "1", "группа", "group"))
        SetRowArrPar(i, STag_sound, "CodecFile", "Caption", IIf(Lang = "1", "расположение", "caption"))
        SetRowArrPar(i, STag_sound, "CodecFile", "Description", IIf(Lang = "1", "описание", "description"))
        SetRowArrPar(i, STag_sound, "CodecFile", "InstallDate", IIf(Lang = "1", "дата установки", "install date"))
        SetRowArrPar(i, STag_sound, "CodecFile", "Manufacturer", IIf(Lang = "1", "производитель", "manufacturer"))
        SetRowArrPar(i, STag_sound, "CodecFile", "Version", IIf(Lang = "1", "версия", "version"))
        SetRowArrPar(i, STag_sound, "CodecFile", "LastAccessed", IIf(Lang = "1", "последний доступ", "last accessed"))
        SetRowArrPar(i, STag_sound, "CodecFile", "LastModified", IIf(Lang = "1", "дата изменения", "last modified"))
        SetRowArrPar(i, STag_sound, "CodecFile", "Status", IIf(Lang = "1", "статус", "status"))

        ' STag_keyboard holds two groups, Keyboard then PointingDevice, each with an uncaptioned
        ' Name first and Status last.
        SetRowArrPar(i, STag_keyboard, "Keyboard", "Name", IIf(Lang = "1", "", ""))
        SetRowArrPar(i, STag_keyboard, "Keyboard", "Description", IIf(Lang = "1", "описание", "description"))
        SetRowArrPar(i, STag_keyboard, "Keyboard", "Manufacturer", IIf(Lang = "1", "производитель", "manufacturer"))
        SetRowArrPar(i, STag_keyboard, "Keyboard", "NumberOfFunctionKeys", IIf(Lang = "1", "количество функц. клавиш", "number of function keys"))
        SetRowArrPar(i, STag_keyboard, "Keyboard", "PowerManagementSupported", IIf(Lang = "1", "управление питанием", "power management"))
        SetRowArrPar(i, STag_keyboard, "Keyboard", "Status", IIf(Lang = "1", "статус", "status"))

        SetRowArrPar(i, STag_keyboard, "PointingDevice", "Name", IIf(Lang = "1", "", ""))
        SetRowArrPar(i, STag_keyboard, "PointingDevice", "Manufacturer", IIf(Lang = "1", "производитель", "manufacturer"))
        SetRowArrPar(i, STag_keyboard, "PointingDevice", "NumberOfButtons", IIf(Lang = "1", "количество кнопок", "number of buttons"))
        SetRowArrPar(i, STag_keyboard, "PointingDevice", "Handedness", IIf(Lang = "1", "настройка", "handedness"))
        ' InfFileName is captioned "драйвер" in Russian and "file name" in English. The same key
        ' under VideoController is captioned "файл драйвера"/"file name".
        SetRowArrPar(i, STag_keyboard, "PointingDevice", "InfFileName", IIf(Lang = "1", "драйвер", "file name"))
        SetRowArrPar(i, STag_keyboard, "PointingDevice", "DeviceInterface", IIf(Lang = "1", "интерфейс", "interface"))
        SetRowArrPar(i, STag_keyboard, "PointingDevice", "DoubleSpeedThreshold", IIf(Lang = "1", "чувствительность", "threshold"))
        SetRowArrPar(i, STag_keyboard, "PointingDevice", "PointingType", IIf(Lang = "1", "тип", "type"))
        SetRowArrPar(i, STag_keyboard, "PointingDevice", "PowerManagementSupported", IIf(Lang = "1", "управление питанием", "power management"))
        SetRowArrPar(i, STag_keyboard, "PointingDevice", "Status", IIf(Lang = "1", "статус", "status"))

        ' The heading caption is "Windows" in both languages, so this IIf returns the same text
        ' whatever Lang holds.
        SetRowArrPar(i, STag_windows, "OperatingSystem", "", IIf(Lang = "1", "Windows", "Windows"))
        SetRowArrPar(i, STag_windows, "OperatingSystem", "Caption", IIf(Lang = "1", "наименование", "caption"))
        SetRowArrPar(i, STag_windows, "OperatingSystem", "Version", IIf(Lang = "1", "версия", "version"))
        SetRowArrPar(i, STag_windows, "OperatingSystem", "BuildNumber", IIf(Lang = "1", "сборка", "build number"))
        SetRowArrPar(i, STag_windows, "OperatingSystem", "OSType", IIf(Lang = "1", "тип ОС", "OS type"))
        SetRowArrPar(i, STag_windows, "OperatingSystem", "BuildType", IIf(Lang = "1", "тип сборки", "build type"))
        SetRowArrPar(i, STag_windows, "OperatingSystem", "OSArchitecture", IIf(Lang = "1", "архитектура ОС", "OS architecture"))
        SetRowArrPar(i, STag_windows, "OperatingSystem", "CSDVersion", IIf(Lang = "1", "пакет обновления", "CSD version"))
        SetRowArrPar(i, STag_windows, "OperatingSystem", "ProductType", IIf(Lang = "1", "тип продукта", "product type"))
        SetRowArrPar(i, STag_windows, "OperatingSystem", "OSLanguage", IIf(Lang = "1", "язык ОС", "OS language"))
        SetRowArrPar(i, STag_windows, "OperatingSystem", "CodeSet", IIf(Lang = "1", "кодировка", "code set"))
        SetRowArrPar(i, STag_windows, "OperatingSystem", "CountryCode", IIf(Lang = "1", "регион", "country code"))
        SetRowArrPar(i, STag_windows, "OperatingSystem", "Organization", IIf(Lang = "1", "организация", "organization"))
        SetRowArrPar(i, STag_windows, "OperatingSystem", "CSName", IIf(Lang = "1", "имя компьютера", "CS name"))
        SetRowArrPar(i, STag_windows, "OperatingSystem", "SerialNumber", IIf(Lang = "1", "серийный номер", "serial number"))
        SetRowArrPar(i, STag_windows, "OperatingSystem", "ProductKey", IIf(Lang = "1", "ключ продукта", "product key"))
        SetRowArrPar(i, STag_windows, "OperatingSystem", "ProductId", IIf(Lang = "1", "идентификатор продукта", "product identifier"))
        ' NETFramework is keyed under the OperatingSystem group like the rows around it. Its
        ' caption speaks of versions in the plural in both languages.
        SetRowArrPar(i, STag_windows, "OperatingSystem", "NETFramework", IIf(Lang = "1", "версии .Net Framework", "version .Net Framework"))
        SetRowArrPar(i, STag_windows, "OperatingSystem", "Manufacturer", IIf(Lang = "1", "производитель", "Manufacturer"))
        SetRowArrPar(i, STag_windows, "OperatingSystem", "InstallDate", IIf(Lang = "1", "дата установки", "install date"))
        SetRowArrPar(i, STag_windows, "OperatingSystem", "RegisteredUser", IIf(Lang = "1", "пользователь регистрации", "registered user"))
        SetRowArrPar(i, STag_windows, "OperatingSystem", "LastBootUpTime", IIf(Lang = "1", "дата загрузки", "last boot up time"))
        SetRowArrPar(i, STag_windows, "OperatingSystem", "LocalDateTime", IIf(Lang = "1", "локальная дата", "local date time"))
        SetRowArrPar(i, STag_windows, "OperatingSystem", "WindowsDirectory", IIf(Lang = "1", "папка Windows", "windows directory"))
        SetRowArrPar(i, STag_windows, "OperatingSystem", "SystemDevice", IIf(Lang = "1", "системное устройство", "system device"))
        SetRowArrPar(i, STag_windows, "OperatingSystem", "SystemDirectory", IIf(Lang = "1", "системная папка", "system directory"))
        ' These four memory rows repeat the summary's captions in megabytes.
        ' SizeStoredInPagingFiles a few rows down is captioned in kilobytes, so units change
        ' within this group.
        SetRowArrPar(i, STag_windows, "OperatingSystem", "FreePhysicalMemory", IIf(Lang = "1", "свободная физич. память, Мб", "free physical memory, Mb"))
        SetRowArrPar(i, STag_windows, "OperatingSystem", "FreeVirtualMemory", IIf(Lang = "1", "свободная вирт. память, Мб", "free virtual memory, Mb"))
        SetRowArrPar(i, STag_windows, "OperatingSystem", "TotalVirtualMemorySize", IIf(Lang = "1", "всего вирт. памяти, Мб", "total virtual memory size, Mb"))
        SetRowArrPar(i, STag_windows, "OperatingSystem", "TotalVisibleMemorySize", IIf(Lang = "1", "всего видимой памяти, Мб", "total visible memory size, Mb"))
        SetRowArrPar(i, STag_windows, "OperatingSystem", "NumberOfUsers", IIf(Lang = "1", "число сессий", "number of users"))
        SetRowArrPar(i, STag_windows, "OperatingSystem", "NumberOfProcesses", IIf(Lang = "1", "число процессов", "number of processes"))
        SetRowArrPar(i, STag_windows, "OperatingSystem", "EncryptionLevel", IIf(Lang = "1", "уровень шифрования, бит", "encryption level"))
        SetRowArrPar(i, STag_windows, "OperatingSystem", "CurrentTimeZone", IIf(Lang = "1", "часовой пояс", "time zone"))
        SetRowArrPar(i, STag_windows, "OperatingSystem", "SizeStoredInPagingFiles", IIf(Lang = "1", "страница файла подкачки, Кб", "paging files, Kb"))
        ' The two service pack rows split the version into major and minor parts. The combined
        ' CSDVersion row earlier in the group carries the caption "пакет обновления"/"CSD
        ' version".
        SetRowArrPar(i, STag_windows, "OperatingSystem", "ServicePackMajorVersion", IIf(Lang = "1", "старший пакет обновления", "service pack major version"))
        SetRowArrPar(i, STag_windows, "OperatingSystem", "ServicePackMinorVersion", IIf(Lang = "1", "младший пакет обновления", "service pack minor version"))
        SetRowArrPar(i, STag_windows, "OperatingSystem", "Status", IIf(Lang = "1", "статус", "status"))

        ' STag_security holds four groups in this order: AutomaticUpdate, Firewall and
        ' WindowsDefender, each opened by an empty-property heading, and then AntiVirus, which has
        ' none.
        SetRowArrPar(i, STag_security, "AutomaticUpdate", "", IIf(Lang = "1", "Автоматическое обновление", "Automatic update"))
        SetRowArrPar(i, STag_security, "AutomaticUpdate", "AutoUpdateState", IIf(Lang = "1", "статус службы", "auto update state"))
        SetRowArrPar(i, STag_security, "AutomaticUpdate", "UpdateOptions", IIf(Lang = "1", "опции обновления", "update options"))
        SetRowArrPar(i, STag_security, "AutomaticUpdate", "InstallDay", IIf(Lang = "1", "запланированный день недели", "install day"))
        ' InstallTime is captioned in hours in Russian ("час") only. FrequencyDetection below is
        ' described as hours between searches in Russian as well.
        SetRowArrPar(i, STag_security, "AutomaticUpdate", "InstallTime", IIf(Lang = "1", "запланированное время, час", "install time"))
        SetRowArrPar(i, STag_security, "AutomaticUpdate", "DetectionTime", IIf(Lang = "1", "время следующего обнаружения", "detection time"))
        SetRowArrPar(i, STag_security, "AutomaticUpdate", "InstallDate", IIf(Lang = "1", "запланированная дата", "install date"))
        SetRowArrPar(i, STag_security, "AutomaticUpdate", "DetectionEnabled", IIf(Lang = "1", "разрешить поиск обновлений", "detection enabled"))
        SetRowArrPar(i, STag_security, "AutomaticUpdate", "FrequencyDetection", IIf(Lang = "1", "время в часах между поиском", "frequency detection"))
        SetRowArrPar(i, STag_security, "AutomaticUpdate", "NoUpdate", IIf(Lang = "1", "отключить обновление", "no update"))

        SetRowArrPar(i, STag_security, "Firewall", "", IIf(Lang = "1", "Брандмауэр Windows", "Firewall Windows"))
        SetRowArrPar(i, STag_security, "Firewall", "FirewallState", IIf(Lang = "1", "статус службы", "firewall state"))
        SetRowArrPar(i, STag_security, "Firewall", "FirewallEnable", IIf(Lang = "1", "брандмауэр включен", "firewall enable"))
        SetRowArrPar(i, STag_security, "Firewall", "NotificationsDisable", IIf(Lang = "1", "уведомления отключены", "notifications disable"))
        SetRowArrPar(i, STag_security, "Firewall", "DoNotExceptions", IIf(Lang = "1", "блокировать все подключения", "do not allow exceptions"))

        SetRowArrPar(i, STag_security, "WindowsDefender", "", IIf(Lang = "1", "Защитник Windows", "Windows defender"))
        SetRowArrPar(i, STag_security, "WindowsDefender", "DefenderState", IIf(Lang = "1", "статус службы", "state"))
        SetRowArrPar(i, STag_security, "WindowsDefender", "DefenderWorking", IIf(Lang = "1", "защитник включен", "working"))
        SetRowArrPar(i, STag_security, "WindowsDefender", "VersionSignature", IIf(Lang = "1", "версия определений", "version signature"))
        SetRowArrPar(i, STag_security, "WindowsDefender", "VersionEngine", IIf(Lang = "1", "версия модуля", "engine version"))

        ' AntiVirus starts on a captioned Name row, "Антивирус"/"Antivirus", instead of a heading
        ' row with an empty property.
        SetRowArrPar(i, STag_security, "AntiVirus", "Name", IIf(Lang = "1", "Антивирус", "Antivirus"))
        SetRowArrPar(i, STag_security, "AntiVirus", "Version", IIf(Lang = "1", "версия", "version"))
        SetRowArrPar(i, STag_security, "AntiVirus", "Vendor", IIf(Lang = "1", "производитель", "vendor"))
        SetRowArrPar(i, STag_security, "AntiVirus", "State", IIf(Lang = "1", "статус службы", "state"))
        SetRowArrPar(i, STag_security, "AntiVirus", "StateUpdate", IIf(Lang = "1", "требуется обновление", "state update"))

        ' The device section is one group, PnPEntity, of five rows, starting with an uncaptioned
        ' Name.
        SetRowArrPar(i, STag_device, "PnPEntity", "Name", IIf(Lang = "1", "", ""))
        SetRowArrPar(i, STag_device, "PnPEntity", "Manufacturer", IIf(Lang = "1", "производитель", "manufacturer"))
        SetRowArrPar(i, STag_device, "PnPEntity", "Service", IIf(Lang = "1", "служба", "service"))
        SetRowArrPar(i, STag_device, "PnPEntity", "ClassGuid", IIf(Lang = "1", "GUID класса", "class Guid"))
        SetRowArrPar(i, STag_device, "PnPEntity", "Status", IIf(Lang = "1", "статус", "status"))

        ' The program section is one group, Product, of fourteen rows. It runs from an uncaptioned
        ' Name to ClassGuid, whose caption "GUID" is the same in both languages.
        SetRowArrPar(i, STag_program, "Product", "Name", IIf(Lang = "1", "", ""))
        SetRowArrPar(i, STag_program, "Product", "Version", IIf(Lang = "1", "версия", "version"))
        SetRowArrPar(i, STag_program, "Product", "Vendor", IIf(Lang = "1", "производитель", "vendor"))
        SetRowArrPar(i, STag_program, "Product", "InstallDate", IIf(Lang = "1", "дата установки", "install date"))
        SetRowArrPar(i, STag_program, "Product", "Help", IIf(Lang = "1", "поддержка", "help"))
        SetRowArrPar(i, STag_program, "Product", "Location", IIf(Lang = "1", "папка программы", "location"))
        SetRowArrPar(i, STag_program, "Product", "Source", IIf(Lang = "1", "папка установки", "source"))
        SetRowArrPar(i, STag_program, "Product", "Uninstall", IIf(Lang = "1", "строка деинсталляции", "uninstall"))
        SetRowArrPar(i, STag_program, "Product", "Size", IIf(Lang = "1", "размер", "size"))
        SetRowArrPar(i, STag_program, "Product", "Update", IIf(Lang = "1", "обновление", "update"))
        SetRowArrPar(i, STag_program, "Product", "Language", IIf(Lang = "1", "язык", "language"))
        SetRowArrPar(i, STag_program, "Product", "ProductKey", IIf(Lang = "1", "ключ продукта", "product key"))
        SetRowArrPar(i, STag_program, "Product", "ProductId", IIf(Lang = "1", "идентификатор продукта", "product identifier"))
        SetRowArrPar(i, STag_program, "Product", "ClassGuid", IIf(Lang = "1", "GUID", "GUID"))

        ' LogicalProgramGroup starts with the key GroupName, captioned empty in both languages,
        ' then two captioned rows.
        SetRowArrPar(i, STag_group, "LogicalProgramGroup", "GroupName", IIf(Lang = "1", "", ""))
        SetRowArrPar(i, STag_group, "LogicalProgramGroup", "InstallDate", IIf(Lang = "1", "дата установки", "install date"))
        SetRowArrPar(i, STag_group, "LogicalProgramGroup", "UserName", IIf(Lang = "1", "имя пользователя", "user name"))

        ' StartupCommand has four rows: an uncaptioned Name, then Command, Location and User.
        SetRowArrPar(i, STag_autostart, "StartupCommand", "Name", IIf(Lang = "1", "", ""))
        SetRowArrPar(i, STag_autostart, "StartupCommand", "Command", IIf(Lang = "1", "команда", "command"))
        SetRowArrPar(i, STag_autostart, "StartupCommand", "Location", IIf(Lang = "1", "расположение", "location"))
        SetRowArrPar(i, STag_autostart, "StartupCommand", "User", IIf(Lang = "1", "пользователь", "user"))

        ' The Update group repeats the Product group's keys and captions in the same order but
        ' without ProductKey and ProductId, giving twelve rows against fourteen.
        SetRowArrPar(i, STag_update, "Update", "Name", IIf(Lang = "1", "", ""))
        SetRowArrPar(i, STag_update, "Update", "Version", IIf(Lang = "1", "версия", "version"))
        SetRowArrPar(i, STag_update, "Update", "Vendor", IIf(Lang = "1", "производитель", "vendor"))
        SetRowArrPar(i, STag_update, "Update", "InstallDate", IIf(Lang = "1", "дата установки", "install date"))
        SetRowArrPar(i, STag_update, "Update", "Help", IIf(Lang = "1", "поддержка", "help"))
        SetRowArrPar(i, STag_update, "Update", "Location", IIf(Lang = "1", "папка программы", "location"))
        SetRowArrPar(i, STag_update, "Update", "Source", IIf(Lang = "1", "папка установки", "source"))
        SetRowArrPar(i, STag_update, "Update", "Uninstall", IIf(Lang = "1", "строка деинсталляции", "uninstall"))
        SetRowArrPar(i, STag_update, "Update", "Size", IIf(Lang = "1", "размер", "size"))
        ' The group and the property are both named "Update" here. The two strings are separate
        ' arguments, so the row is told apart from Version, Vendor and the others by its property
        ' key alone.
        SetRowArrPar(i, STag_update, "Update", "Update", IIf(Lang = "1", "обновление", "update"))
        SetRowArrPar(i, STag_update, "Update", "Language", IIf(Lang = "1", "язык", "language"))
        SetRowArrPar(i, STag_update, "Update", "ClassGuid", IIf(Lang = "1", "GUID", "GUID"))

        ' Process has six rows. WorkingSetSize is captioned in kilobytes; the other rows carry no
        ' unit.
        SetRowArrPar(i, STag_process, "Process", "Name", IIf(Lang = "1", "", ""))
        SetRowArrPar(i, STag_process, "Process", "CommandLine", IIf(Lang = "1", "командная строка", "command line"))
        SetRowArrPar(i, STag_process, "Process", "WorkingSetSize", IIf(Lang = "1", "память, Кб", "working set size, Kb"))
        SetRowArrPar(i, STag_process, "Process", "CreationDate", IIf(Lang = "1", "дата запуска", "creation date"))
        SetRowArrPar(i, STag_process, "Process", "ThreadCount", IIf(Lang = "1", "число потоков", "thread count"))
        SetRowArrPar(i, STag_process, "Process", "Priority", IIf(Lang = "1", "приоритет", "priority"))

        ' The service section is one group, Service, of twelve rows. An uncaptioned Name comes
        ' first and State last.
        SetRowArrPar(i, STag_service, "Service", "Name", IIf(Lang = "1", "", ""))
        SetRowArrPar(i, STag_service, "Service", "DisplayName", IIf(Lang = "1", "наименование", "display name"))
        SetRowArrPar(i, STag_service, "Service", "PathName", IIf(Lang = "1", "командная строка", "path name"))
        SetRowArrPar(i, STag_service, "Service", "Started", IIf(Lang = "1", "работает", "started"))
        SetRowArrPar(i, STag_service, "Service", "AcceptPause", IIf(Lang = "1", "допускает паузу", "accept pause"))
        SetRowArrPar(i, STag_service, "Service", "AcceptStop", IIf(Lang = "1", "допускает остановку", "accept stop"))
        SetRowArrPar(i, STag_service, "Service", "Description", IIf(Lang = "1", "описание", "description"))
        SetRowArrPar(i, STag_service, "Service", "DesktopInteract", IIf(Lang = "1", "интерактивность", "desktop interact"))
        SetRowArrPar(i, STag_service, "Service", "ErrorControl", IIf(Lang = "1", "управление ошибками", "error control"))
        SetRowArrPar(i, STag_service, "Service", "ServiceType", IIf(Lang = "1", "тип службы", "service type"))
        SetRowArrPar(i, STag_service, "Service", "StartMode", IIf(Lang = "1", "режим запуска", "start mode"))
        SetRowArrPar(i, STag_service, "Service", "State", IIf(Lang = "1", "состояние", "state"))

        ' STag_database holds two groups, DataBase then ODBCDriver. DataBase has only an
        ' uncaptioned Name and a Version.
        SetRowArrPar(i, STag_database, "DataBase", "Name", IIf(Lang = "1", "", ""))
        SetRowArrPar(i, STag_database, "DataBase", "Version", IIf(Lang = "1", "версия", "version"))
        ' Only the English caption here is non-empty ("name"). With Lang = "1" this row gets a
        ' blank caption like other first rows; with any other value it gets a label.
        SetRowArrPar(i, STag_database, "ODBCDriver", "Name", IIf(Lang = "1", "", "name"))
        SetRowArrPar(i, STag_database, "ODBCDriver", "Driver", IIf(Lang = "1", "файл", "driver"))
        SetRowArrPar(i, STag_database, "ODBCDriver", "Version", IIf(Lang = "1", "версия", "version"))

        ' STag_addinf holds two groups, each opened by an empty-property heading whose caption is
        ' the same in both languages.
        SetRowArrPar(i, STag_addinf, "InternetExplorer", "", IIf(Lang = "1", "Internet Explorer", "Internet Explorer"))
        SetRowArrPar(i, STag_addinf, "InternetExplorer", "Version", IIf(Lang = "1", "версия", "version"))
        SetRowArrPar(i, STag_addinf, "InternetExplorer", "ProductKey", IIf(Lang = "1", "ключ продукта", "product key"))
        SetRowArrPar(i, STag_addinf, "InternetExplorer", "ProductId", IIf(Lang = "1", "идентификатор продукта", "product identifier"))

        SetRowArrPar(i, STag_addinf, "DirectX", "", IIf(Lang = "1", "DirectX", "DirectX"))
        SetRowArrPar(i, STag_addinf, "DirectX", "Version", IIf(Lang = "1", "версия", "version"))

        ' STag_variable holds UserEnvironment and Environment, each a Name/Value pair. In
        ' UserEnvironment, Name is captioned empty in both languages.
        SetRowArrPar(i, STag_variable, "UserEnvironment", "Name", IIf(Lang = "1", "", ""))
        SetRowArrPar(i, STag_variable, "UserEnvironment", "Value", IIf(Lang = "1", "значение", "value"))

        ' As with the ODBCDriver row, the English caption "name" is non-empty while the Russian
        ' one is empty. Only the English table labels this Name row.
        SetRowArrPar(i, STag_variable, "Environment", "Name", IIf(Lang = "1", "", "name"))
        SetRowArrPar(i, STag_variable, "Environment", "Value", IIf(Lang = "1", "значение", "value"))

        ' The share section is one group of six rows, from an uncaptioned Name to Status.
        SetRowArrPar(i, STag_share, "Share", "Name", IIf(Lang = "1", "", ""))
        SetRowArrPar(i, STag_share, "Share", "Path", IIf(Lang = "1", "путь", "path"))
        SetRowArrPar(i, STag_share, "Share", "Description", IIf(Lang = "1", "описание", "description"))
        SetRowArrPar(i, STag_share, "Share", "Type", IIf(Lang = "1", "тип", "type"))
        SetRowArrPar(i, STag_share, "Share", "AllowMaximum", IIf(Lang = "1", "максимум подключений", "allow maximum"))
        SetRowArrPar(i, STag_share, "Share", "Status", IIf(Lang = "1", "статус", "status"))

        ' UserAccount starts with Caption as its uncaptioned row, and Name appears later as an
        ' ordinary captioned row. In this group the identifying first row is not the one keyed
        ' Name.
        SetRowArrPar(i, STag_account, "UserAccount", "Caption", IIf(Lang = "1", "", ""))
        SetRowArrPar(i, STag_account, "UserAccount", "Description", IIf(Lang = "1", "описание", "description"))
        SetRowArrPar(i, STag_account, "UserAccount", "Disabled", IIf(Lang = "1", "отключена", "disabled"))
        SetRowArrPar(i, STag_account, "UserAccount", "Domain", IIf(Lang = "1", "домен", "domain"))
        SetRowArrPar(i, STag_account, "UserAccount", "FullName", IIf(Lang = "1", "полное имя", "full name"))
        SetRowArrPar(i, STag_account, "UserAccount", "Name", IIf(Lang = "1", "имя", "name"))
        SetRowArrPar(i, STag_account, "UserAccount", "Lockout", IIf(Lang = "1", "блокирована", "lockout"))
        SetRowArrPar(i, STag_account, "UserAccount", "PasswordChangeable", IIf(Lang = "1", "можно изменить пароль", "password changeable"))
        SetRowArrPar(i, STag_account, "UserAccount", "PasswordExpires", IIf(Lang = "1", "пароль истек", "password expires"))
        SetRowArrPar(i, STag_account, "UserAccount", "PasswordRequired", IIf(Lang = "1", "требуется пароль", "password required"))
        SetRowArrPar(i, STag_account, "UserAccount", "LocalAccount", IIf(Lang = "1", "локальная запись", "local account"))
        ' This is the last call, so STag_account's rows are the last ones passed to SetRowArrPar.
        ' A new section placed after it follows every existing row in call order.
        SetRowArrPar(i, STag_account, "UserAccount", "Status", IIf(Lang = "1", "статус", "status"))

    End Sub
End Class
