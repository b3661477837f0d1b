' Stand-in for the Xceed SmartUI library (menu bar and toolbar), built on Windows Forms.
' It has only the members that this program calls. The bar hosts one ToolStrip that shows
' the menus and the tools on a single row. The bar also runs item shortcuts from its
' form's KeyDown event.
Imports System.ComponentModel

Namespace Global.Xceed.SmartUI

    ' Keeps the key that the program assigns. No key is checked or created.
    Public NotInheritable Class Licenser
        Private Sub New()
        End Sub

        Public Shared Property LicenseKey As String
    End Class

    Public Class SmartItemClickEventArgs
        Inherits EventArgs
    End Class

    ' Base class for every menu item and tool. Each item owns the ToolStripItem that shows it.
    ' A property change updates that ToolStripItem.
    Public MustInherit Class SmartItem
        Private m_view As ToolStripItem
        Private m_text As String = ""
        Private m_image As Image
        Private m_toolTipText As String = ""
        Private m_cursor As Cursor
        Private m_font As Font
        Private m_width As Integer = 100
        Private m_shortcut As Shortcut = Shortcut.None
        Private m_showShortcut As Boolean = True

        Public Event Click(ByVal sender As Object, ByVal e As SmartItemClickEventArgs)

        Protected Sub New(ByVal text As String)
            m_text = text
        End Sub

        Public Property Text As String
            Get
                Return m_text
            End Get
            Set(ByVal value As String)
                m_text = value
                Refresh()
            End Set
        End Property

        Public Property Image As Image
            Get
                Return m_image
            End Get
            Set(ByVal value As Image)
                m_image = value
                Refresh()
            End Set
        End Property

        Public Property ToolTipText As String
            Get
                Return m_toolTipText
            End Get
            Set(ByVal value As String)
                m_toolTipText = value
                Refresh()
            End Set
        End Property

        Public Property Cursor As Cursor
            Get
                Return m_cursor
            End Get
            Set(ByVal value As Cursor)
                m_cursor = value
            End Set
        End Property

        Public Property Font As Font
            Get
                Return m_font
            End Get
            Set(ByVal value As Font)
                m_font = value
                Refresh()
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return m_width
            End Get
            Set(ByVal value As Integer)
                m_width = value
                Refresh()
            End Set
        End Property

        Public Property Shortcut As Shortcut
            Get
                Return m_shortcut
            End Get
            Set(ByVal value As Shortcut)
                m_shortcut = value
                Refresh()
            End Set
        End Property

        Public Property ShowShortcut As Boolean
            Get
                Return m_showShortcut
            End Get
            Set(ByVal value As Boolean)
                m_showShortcut = value
                Refresh()
            End Set
        End Property

        ' Kept but have no effect: the ToolStrip sizes each item.
        Public Property FitHeightToLayout As Boolean
        Public Property FitWidthToLayout As Boolean

        Public Sub PerformClick()
            RaiseEvent Click(Me, New SmartItemClickEventArgs())
        End Sub

        ' Creates the ToolStripItem when it is first needed.
        Friend ReadOnly Property View As ToolStripItem
            Get
                If m_view Is Nothing Then
                    m_view = CreateView()
                    AddHandler m_view.Click, AddressOf View_Click
                    AddHandler m_view.MouseEnter, AddressOf View_MouseEnter
                    AddHandler m_view.MouseLeave, AddressOf View_MouseLeave
                    UpdateView(m_view)
                End If
                Return m_view
            End Get
        End Property

        Protected MustOverride Function CreateView() As ToolStripItem

        Protected Overridable Sub UpdateView(ByVal view As ToolStripItem)
            view.Text = m_text
            view.Image = m_image
            view.ToolTipText = m_toolTipText
            If m_font IsNot Nothing Then view.Font = m_font
        End Sub

        Protected Sub Refresh()
            If m_view IsNot Nothing Then UpdateView(m_view)
        End Sub

        ' The text of the shortcut, such as "F5" or "Ctrl+S". It is empty when the item hides its shortcut.
        Protected Function ShortcutText() As String
            If Not m_showShortcut OrElse m_shortcut = Shortcut.None Then Return ""
            Return TypeDescriptor.GetConverter(GetType(Keys)).ConvertToString(CType(m_shortcut, Keys))
        End Function

        Private Sub View_Click(ByVal sender As Object, ByVal e As EventArgs)
            PerformClick()
        End Sub

        Private Sub View_MouseEnter(ByVal sender As Object, ByVal e As EventArgs)
            If m_cursor IsNot Nothing AndAlso m_view.Owner IsNot Nothing Then m_view.Owner.Cursor = m_cursor
        End Sub

        Private Sub View_MouseLeave(ByVal sender As Object, ByVal e As EventArgs)
            If m_cursor IsNot Nothing AndAlso m_view.Owner IsNot Nothing Then m_view.Owner.Cursor = Cursors.Default
        End Sub

        ' Returns the first item, in display order and submenus included, whose shortcut is keyData.
        ' Returns Nothing when no item has that shortcut.
        Friend Shared Function FindShortcut(ByVal items As SmartItemCollection, ByVal keyData As Keys) As SmartItem
            For Each item As SmartItem In items
                If item.Shortcut <> Shortcut.None AndAlso CInt(item.Shortcut) = CInt(keyData) Then Return item
                Dim popup As Controls.MenuBar.PopupMenuItem = TryCast(item, Controls.MenuBar.PopupMenuItem)
                If popup IsNot Nothing Then
                    Dim found As SmartItem = FindShortcut(popup.Items, keyData)
                    If found IsNot Nothing Then Return found
                End If
            Next
            Return Nothing
        End Function
    End Class

    ' A list of items that tells its owner when the list changes.
    Public Class SmartItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of SmartItem)

        Private ReadOnly m_changed As Action

        Friend Sub New(ByVal changed As Action)
            m_changed = changed
        End Sub

        Public Sub AddRange(ByVal items As Object())
            For Each item As Object In items
                MyBase.InsertItem(Count, CType(item, SmartItem))
            Next
            m_changed()
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As SmartItem)
            MyBase.InsertItem(index, item)
            m_changed()
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As SmartItem)
            MyBase.SetItem(index, item)
            m_changed()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            m_changed()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            m_changed()
        End Sub
    End Class

End Namespace

Namespace Global.Xceed.SmartUI.UIStyle

    Public Enum UIStyle
        WinXPLunaSilver
    End Enum

End Namespace

Namespace Global.Xceed.SmartUI.Controls.MenuBar

    ' The bar. It holds one ToolStrip and docks to the top of its form by default.
    Public Class SmartMenuBar
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly m_strip As New ToolStrip()
        Private ReadOnly m_items As SmartItemCollection
        Private m_form As Form

        Public Sub New(ByVal container As IContainer)
            m_items = New SmartItemCollection(AddressOf RebuildStrip)
            m_strip.Dock = DockStyle.Fill
            m_strip.AutoSize = False
            m_strip.GripStyle = ToolStripGripStyle.Hidden
            m_strip.ShowItemToolTips = True
            Me.Controls.Add(m_strip)
            Me.Dock = DockStyle.Top
            Me.Height = 33
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public ReadOnly Property Items As SmartItemCollection
            Get
                Return m_items
            End Get
        End Property

        ''' <summary>
        ''' UIStyle is only stored here. The stub paints every bar in the plain ToolStrip look
        ''' whatever style is set, while SmartUI draws the bar in the chosen style.
        ''' </summary>
        Public Property UIStyle As Global.Xceed.SmartUI.UIStyle.UIStyle

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            m_strip.SuspendLayout()
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            m_strip.ResumeLayout(True)
        End Sub

        Private Sub RebuildStrip()
            m_strip.SuspendLayout()
            m_strip.Items.Clear()
            For Each item As SmartItem In m_items
                m_strip.Items.Add(item.View)
            Next
            m_strip.ResumeLayout(True)
        End Sub

        Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
            MyBase.OnParentChanged(e)
            AttachForm(FindForm())
        End Sub

        Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
            MyBase.OnHandleCreated(e)
            AttachForm(FindForm())
        End Sub

        ' Moves the KeyDown handler to the form that now holds the bar.
        Private Sub AttachForm(ByVal form As Form)
            If form Is m_form Then Return
            If m_form IsNot Nothing Then RemoveHandler m_form.KeyDown, AddressOf Form_KeyDown
            m_form = form
            If m_form IsNot Nothing Then AddHandler m_form.KeyDown, AddressOf Form_KeyDown
        End Sub

        ' Only the first item with the pressed shortcut runs, even when several items share it.
        Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            If e.Handled Then Return
            Dim item As SmartItem = SmartItem.FindShortcut(m_items, e.KeyData)
            If item Is Nothing Then Return
            e.Handled = True
            item.PerformClick()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then AttachForm(Nothing)
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class MenuItem
        Inherits SmartItem

        Public Sub New(ByVal text As String)
            MyBase.New(text)
        End Sub

        Protected Overrides Function CreateView() As ToolStripItem
            Return New ToolStripMenuItem()
        End Function

        Protected Overrides Sub UpdateView(ByVal view As ToolStripItem)
            MyBase.UpdateView(view)
            CType(view, ToolStripMenuItem).ShortcutKeyDisplayString = ShortcutText()
        End Sub
    End Class

    ' A menu item that opens a submenu of its Items.
    Public Class PopupMenuItem
        Inherits MenuItem

        Private ReadOnly m_items As SmartItemCollection

        Public Sub New(ByVal text As String)
            MyBase.New(text)
            m_items = New SmartItemCollection(AddressOf Refresh)
        End Sub

        Public ReadOnly Property Items As SmartItemCollection
            Get
                Return m_items
            End Get
        End Property

        Protected Overrides Sub UpdateView(ByVal view As ToolStripItem)
            MyBase.UpdateView(view)
            Dim menu As ToolStripMenuItem = CType(view, ToolStripMenuItem)
            menu.DropDownItems.Clear()
            For Each item As SmartItem In m_items
                menu.DropDownItems.Add(item.View)
            Next
            menu.DropDown.ShowItemToolTips = True
        End Sub
    End Class

    ' A top-level menu on the bar.
    Public Class MainMenuItem
        Inherits PopupMenuItem

        Public Sub New(ByVal text As String)
            MyBase.New(text)
        End Sub
    End Class

    Public Class CheckMenuItem
        Inherits MenuItem

        Private m_checked As Boolean

        Public Sub New(ByVal text As String)
            MyBase.New(text)
        End Sub

        Public Property Checked As Boolean
            Get
                Return m_checked
            End Get
            Set(ByVal value As Boolean)
                m_checked = value
                Refresh()
            End Set
        End Property

        Protected Overrides Function CreateView() As ToolStripItem
            Dim menu As New ToolStripMenuItem()
            menu.CheckOnClick = True
            AddHandler menu.CheckedChanged, AddressOf Menu_CheckedChanged
            Return menu
        End Function

        Protected Overrides Sub UpdateView(ByVal view As ToolStripItem)
            MyBase.UpdateView(view)
            CType(view, ToolStripMenuItem).Checked = m_checked
        End Sub

        Private Sub Menu_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
            m_checked = CType(sender, ToolStripMenuItem).Checked
        End Sub
    End Class

    Public Class SeparatorMenuItem
        Inherits SmartItem

        Public Sub New()
            MyBase.New("")
        End Sub

        Protected Overrides Function CreateView() As ToolStripItem
            Return New ToolStripSeparator()
        End Function
    End Class

End Namespace

Namespace Global.Xceed.SmartUI.Controls.ToolBar

    ' A button. It shows its image, and its text too when it has one.
    Public Class Tool
        Inherits SmartItem

        Public Sub New()
            MyBase.New("")
        End Sub

        Public Sub New(ByVal text As String)
            MyBase.New(text)
        End Sub

        Protected Overrides Function CreateView() As ToolStripItem
            Dim button As New ToolStripButton()
            button.ImageScaling = ToolStripItemImageScaling.None
            Return button
        End Function

        Protected Overrides Sub UpdateView(ByVal view As ToolStripItem)
            MyBase.UpdateView(view)
            If view.Image Is Nothing Then
                view.DisplayStyle = ToolStripItemDisplayStyle.Text
            ElseIf String.IsNullOrEmpty(view.Text) Then
                view.DisplayStyle = ToolStripItemDisplayStyle.Image
            Else
                view.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            End If
        End Sub
    End Class

    ' Text on the bar, at least Width pixels wide and wider when the text needs it.
    ' The text sits at the left. Space on the right makes up the rest of Width.
    Public Class LabelTool
        Inherits SmartItem

        Public Sub New(ByVal text As String)
            MyBase.New(text)
        End Sub

        Protected Overrides Function CreateView() As ToolStripItem
            Dim label As New ToolStripLabel()
            label.TextAlign = ContentAlignment.MiddleLeft
            Return label
        End Function

        Protected Overrides Sub UpdateView(ByVal view As ToolStripItem)
            MyBase.UpdateView(view)
            view.Padding = Padding.Empty
            Dim needed As Integer = view.GetPreferredSize(Size.Empty).Width
            view.Padding = New Padding(0, 0, Math.Max(0, Width - needed), 0)
        End Sub
    End Class

    Public Class SeparatorTool
        Inherits SmartItem

        Public Sub New()
            MyBase.New("")
        End Sub

        Protected Overrides Function CreateView() As ToolStripItem
            Return New ToolStripSeparator()
        End Function
    End Class

End Namespace
