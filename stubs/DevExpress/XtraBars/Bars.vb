' Stand-in for the DevExpress bar manager and popup menus (DevExpress.XtraBars): a PopupMenu is a ContextMenuStrip built from its links, and a click on an entry raises the BarButtonItem's ItemClick.
Imports DevExpress.Utils

Namespace DevExpress.XtraBars

    Public Enum BarMdiMenuMergeStyle
        [Default]
        Always
        Never
    End Enum

    Public Class BarItemAppearances
        Public ReadOnly Property Normal As New AppearanceObject()
    End Class

    Public Class ItemClickEventArgs
        Inherits EventArgs

        Public Sub New(ByVal item As BarItem)
            Me.Item = item
        End Sub

        Public ReadOnly Property Item As BarItem
    End Class

    Public Delegate Sub ItemClickEventHandler(ByVal sender As Object, ByVal e As ItemClickEventArgs)

    ''' <summary>A command shown as a menu entry (Caption, Enabled); ItemClick is raised when the entry is clicked.</summary>
    Public Class BarItem
        Inherits Component

        Public Event ItemClick As ItemClickEventHandler

        Public Property Caption As String = ""
        Public Property Description As String = ""
        Public Property Enabled As Boolean = True
        Public Property Id As Integer
        Public Property Name As String = ""
        Public ReadOnly Property ItemAppearance As New BarItemAppearances()

        ''' <summary>Raises ItemClick as a click on the item's menu entry does.</summary>
        Friend Sub PerformClick()
            If Enabled Then RaiseEvent ItemClick(Me, New ItemClickEventArgs(Me))
        End Sub
    End Class

    Public Class BarButtonItem
        Inherits BarItem
    End Class

    Public Class LinkPersistInfo
        Public Sub New(ByVal item As BarItem)
            Me.Item = item
        End Sub

        Public ReadOnly Property Item As BarItem
    End Class

    Public Class LinksInfo
        Inherits System.Collections.ObjectModel.Collection(Of LinkPersistInfo)

        Public Sub AddRange(ByVal links As LinkPersistInfo())
            For Each link As LinkPersistInfo In links
                Add(link)
            Next
        End Sub
    End Class

    Public Class BarItems
        Inherits System.Collections.ObjectModel.Collection(Of BarItem)

        Public Sub AddRange(ByVal items As BarItem())
            For Each item As BarItem In items
                Add(item)
            Next
        End Sub
    End Class

    ''' <summary>An empty strip at a form edge, where the bars of the manager would dock.</summary>
    Public Class BarDockControl
        Inherits Control

        Public Property Manager As BarManager
    End Class

    Public Class BarDockControls
        Inherits System.Collections.ObjectModel.Collection(Of BarDockControl)
    End Class

    Public Class MenuAppearance
        Public ReadOnly Property AppearanceMenu As New MenuAppearances()
        Public ReadOnly Property MenuBar As New AppearanceObject()
    End Class

    ''' <summary>Holds the bar items of a form and attaches popup menus to controls as their context menus.</summary>
    Public Class BarManager
        Inherits Component
        Implements ISupportInitialize

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public ReadOnly Property DockControls As New BarDockControls()
        Public ReadOnly Property Items As New BarItems()
        Public Property Form As Control
        Public Property MaxItemId As Integer
        Public Property MdiMenuMergeStyle As BarMdiMenuMergeStyle = BarMdiMenuMergeStyle.Default
        Public Property ShowCloseButton As Boolean
        Public Property ShowFullMenus As Boolean
        Public Property ShowFullMenusAfterDelay As Boolean = True

        ''' <summary>Makes the menu open on a right-click on the control.</summary>
        Public Sub SetPopupContextMenu(ByVal control As Control, ByVal menu As PopupMenu)
            control.ContextMenuStrip = If(menu Is Nothing, Nothing, menu.Menu)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A context menu of bar items. Popup is raised as it opens, before its entries are built, so handlers can enable or disable items.</summary>
    Public Class PopupMenu
        Inherits Component
        Implements ISupportInitialize

        Public Event Popup As EventHandler

        Public Sub New()
            AddHandler Menu.Opening, AddressOf MenuOpening
        End Sub

        Public Sub New(ByVal container As IContainer)
            Me.New()
            container.Add(Me)
        End Sub

        Public ReadOnly Property LinksPersistInfo As New LinksInfo()
        Public Property Manager As BarManager
        Public ReadOnly Property MenuAppearance As New MenuAppearance()
        Public Property Name As String = ""

        ''' <summary>The WinForms menu that shows the entries.</summary>
        Friend ReadOnly Property Menu As New ContextMenuStrip()

        ''' <summary>Opens the menu at a point of a control.</summary>
        Friend Sub ShowPopup(ByVal control As Control, ByVal location As Point)
            Menu.Show(control, location)
        End Sub

        Private Sub MenuOpening(ByVal sender As Object, ByVal e As CancelEventArgs)
            RaiseEvent Popup(Me, EventArgs.Empty)
            Menu.Items.Clear()
            For Each link As LinkPersistInfo In LinksPersistInfo
                Dim item As BarItem = link.Item
                Dim entry As New ToolStripMenuItem(item.Caption)
                entry.Enabled = item.Enabled
                entry.ToolTipText = item.Description
                Dim app As AppearanceObject = item.ItemAppearance.Normal
                If app.Options.UseFont AndAlso app.Font IsNot Nothing Then entry.Font = app.Font
                AddHandler entry.Click, Sub(s, args) item.PerformClick()
                Menu.Items.Add(entry)
            Next
            e.Cancel = (Menu.Items.Count = 0)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Menu.Dispose()
            MyBase.Dispose(disposing)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
