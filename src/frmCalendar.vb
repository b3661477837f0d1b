' A Windows Forms calendar window that keeps up to ten Xceed grids with a year recorded for each,
' plus a table of cell records and the position and date of one selected cell. The constructor
' sets the Xceed grid and SmartUI licence keys before InitializeComponent builds the controls.
' Dispose releases the designer's component container.
Imports System.Drawing.Image
Imports Xceed.Grid
Imports System
Imports System.Data.OleDb
Imports System.Threading
Imports WomenCalendar.My
Imports DevExpress
Imports DevExpress.Utils

Partial Public Class frmCalendar
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' With VB array bounds, 9 gives ten slots, indices 0 to 9, in both m_grid and gridYears.
    ''' </summary>
    Private Const intCountMonth As Integer = 9
    ''' <summary>
    ''' Unlike intCountMonth, this is a variable, so it can change at run time.
    ''' </summary>
    Private intCountShowMonth As Integer = 4


    Private m_grid(intCountMonth) As Xceed.Grid.GridControl
    ''' <summary>
    ''' Parallel to m_grid: slot i holds the year for the grid in slot i.
    ''' </summary>
    Private gridYears(intCountMonth) As Integer
    ''' <summary>
    ''' Upper bound 378 means 379 entries, indices 0 to 378.
    ''' </summary>
    Private m_Cells(378) As clsCellGridInfo

    Private blnFirstLoad As Boolean = True

    Private intUserID As Int16 = 0

    Private strUserLogin As String = ""
    Private strUserKey As String = ""

    ''' <summary>
    ''' These Int16 fields start at 0, the type default, until assigned.
    ''' </summary>
    Private GridIndex As Int16
    Private RowIndex As Int16
    Private CellIndex As Int16
    Private CellDate As Date
    ''' <summary>
    ''' Valid values run from 0 to 378, the bounds of m_Cells.
    ''' </summary>
    Private CellIndexInCells As Int16 = 0

    ''' <summary>
    ''' Assigning Nothing to a Date yields DateTime.MinValue rather than a null reference, so these
    ''' fields always hold a date value.
    ''' </summary>
    Private minDate As Date = Nothing
    Private maxDate As Date = Nothing

    Private NowTimeTick As Integer = 0

    ''' <summary>
    ''' The defaults 21 and 35 span 15 whole values inclusive (35 - 21 + 1).
    ''' </summary>
    Private intMinZiklDays As Integer = 21
    Private intMaxZiklDays As Integer = 35

    Private intMaxZikl As Integer
    Private intMinZikl As Integer
    Private intMidZikl As Integer

    Public Sub New()
        MyBase.New()

        ' The keys are assigned before InitializeComponent so that they are already set when the
        ' grid and menu controls are created.
        Xceed.Grid.Licenser.LicenseKey = "XXXXX-XXXXX-XXXXX-XXXX"
        Xceed.SmartUI.Licenser.LicenseKey = "XXXXX-XXXXX-XXXXX-XXXX"

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, not on the finalizer path.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form is disposed on both paths.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents imglIcons16x16 As System.Windows.Forms.ImageList
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnCloseDayMenu As System.Windows.Forms.Label
    Friend WithEvents lblStatusDay As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents SmMenu As Xceed.SmartUI.Controls.MenuBar.SmartMenuBar
    ''' <summary>
    ''' The alias binds to the ANSI entry point of shell32's ShellExecute.
    ''' </summary>
    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hWnd As Long, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Long) As Long
    Friend WithEvents MainMenuItem1 As Xceed.SmartUI.Controls.MenuBar.MainMenuItem
    Friend WithEvents MenuUser As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents SeparatorMenuItem1 As Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem
    Friend WithEvents MenuExit As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents MainMenuItem3 As Xceed.SmartUI.Controls.MenuBar.MainMenuItem
    Friend WithEvents MenuHelp As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents SeparatorMenuItem2 As Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem
    Friend WithEvents MenuUpdate As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents MenuSite As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents SeparatorMenuItem3 As Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem
    Friend WithEvents MenuAbout As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents SeparatorTool1 As Xceed.SmartUI.Controls.ToolBar.SeparatorTool
    Friend WithEvents lblCurrentPeriod As Xceed.SmartUI.Controls.ToolBar.LabelTool
    Friend WithEvents btnNextMonth As Xceed.SmartUI.Controls.ToolBar.Tool
    Friend WithEvents btnPrevMonth As Xceed.SmartUI.Controls.ToolBar.Tool
    Friend WithEvents tpnlMenus As VbPowerPack.TaskPane
    Friend WithEvents tfrUserInfo As VbPowerPack.TaskFrame
    Friend WithEvents lblMidZikl As System.Windows.Forms.Label
    Friend WithEvents lblMinZikl As System.Windows.Forms.Label
    Friend WithEvents lblMaxZikl As System.Windows.Forms.Label
    Friend WithEvents lblDayZikl As System.Windows.Forms.Label

End Class
