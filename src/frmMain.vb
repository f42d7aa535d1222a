' Designer half of the main form: it declares the form's controls, releases the designer's
' component container when the form is disposed, and holds a worker-thread field, two public
' events and two image lists. The controls include a group tree view, a tree-list data view, an
' array of picture boxes, menus, a context menu, a status strip with a progress bar and labels,
' and a timer. The thread field and the events are declared next to each other, and the events can
' be raised from that worker thread.
Imports System.Management
Imports System.Threading
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Форма переопределяет dispose для очистки списка компонентов.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure MyBase.Dispose runs even if disposing the component container
        ' throws, so the form's own handle and resources are still released.
        Try
            ' When disposing is False, the call comes from the finalizer, and other managed
            ' objects must not be touched. The container is also Nothing when the designer added
            ' no components that need one, so both checks are needed before Dispose is called.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Отдельные переменные ДЛЯ Windows Forms Designer 
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets each of these controls be wired with a Handles clause. Assigning a new
    ''' control to a field detaches handlers from the old instance and attaches them to the new one.
    ''' </summary>
    Friend WithEvents txtIPComp As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    ''' <summary>
    ''' Each picture box is a separate WithEvents field, so each can have its own Handles clause
    ''' instead of sharing one handler through a list.
    ''' </summary>
    Friend WithEvents PctVariable As System.Windows.Forms.PictureBox
    Friend WithEvents PctShare As System.Windows.Forms.PictureBox
    Friend WithEvents PctAccount As System.Windows.Forms.PictureBox
    Friend WithEvents PctAutoStart As System.Windows.Forms.PictureBox
    Friend WithEvents PctAddInf As System.Windows.Forms.PictureBox
    Friend WithEvents PctDatabase As System.Windows.Forms.PictureBox
    Friend WithEvents PctProcess As System.Windows.Forms.PictureBox
    Friend WithEvents PctService As System.Windows.Forms.PictureBox
    Friend WithEvents PctProg As System.Windows.Forms.PictureBox
    Friend WithEvents PctGroup As System.Windows.Forms.PictureBox
    Friend WithEvents PctDevice As System.Windows.Forms.PictureBox
    Friend WithEvents PctUpdate As System.Windows.Forms.PictureBox
    Friend WithEvents PctFirewall As System.Windows.Forms.PictureBox
    Friend WithEvents PctModem As System.Windows.Forms.PictureBox
    Friend WithEvents PctPrinter As System.Windows.Forms.PictureBox
    Friend WithEvents PctSecurity As System.Windows.Forms.PictureBox
    Friend WithEvents PctWindows As System.Windows.Forms.PictureBox
    Friend WithEvents PctKeyboard As System.Windows.Forms.PictureBox
    Friend WithEvents PctSound As System.Windows.Forms.PictureBox
    Friend WithEvents PctNet As System.Windows.Forms.PictureBox
    Friend WithEvents PctHdd As System.Windows.Forms.PictureBox
    Friend WithEvents PctVideo As System.Windows.Forms.PictureBox
    Friend WithEvents PctMemory As System.Windows.Forms.PictureBox
    Friend WithEvents PctMotherboard As System.Windows.Forms.PictureBox
    Friend WithEvents PctProcessor As System.Windows.Forms.PictureBox
    Friend WithEvents PctComp As System.Windows.Forms.PictureBox
    Friend WithEvents TrvGroup As System.Windows.Forms.TreeView
    Friend WithEvents TLsvData As TList.TreeListView
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents MenuItemFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents MenuItemFileOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemSecurity As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemSecurityUser As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemHelpAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblError As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Pgr1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents lblTime As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handler can update status-strip
    ''' labels directly without Invoke.
    ''' </summary>
    Friend WithEvents TimerTime As System.Windows.Forms.Timer
    Friend WithEvents lblFile As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MenuStripTLsvData As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MenuItemPropertiesTLsvData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ItemPrintTableTLsvData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemSearchTLsvData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemSelectAllTLsvData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemFileSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItemHelpActivation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnCurrComp As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

#Region "Local variable"

    ''' <summary>
    ''' Only a reference to the worker is kept here. Because the field is Private, starting,
    ''' checking or joining this thread can only be done from inside frmMain.
    ''' </summary>
    Private ThreadGetConf As Thread ' Поток для выполнения задачи - получение конфигурации ПК
    ''' <summary>
    ''' RaiseEvent runs handlers synchronously on the thread that raises the event. If ThreadGetConf
    ''' raises it, handlers must marshal to the UI thread before touching controls such as Pgr1 or
    ''' lblError.
    ''' </summary>
    Public Event ThreadGetConfComplete As ThreadGetConfCompleteEventHandler
    Public Event ThreadLabel As ThreadLabelEventHandler
    ''' <summary>
    ''' This list is kept apart from ImageListData, so image indices in one list do not shift when
    ''' images are added to the other.
    ''' </summary>
    Private ImageListGroup As ImageList ' список иконок
    Private ImageListData As ImageList ' список иконок

    ' Разные строки, прочитанные из конфигурации

    ' Строки, прочитанные из файла конфигурации

#End Region

End Class
