' Stand-in for the Act! host program's command bars: each control is a real menu item whose Name is
' its urn; clicking a command item runs the handler registered for that urn.
Imports System.Drawing
Imports System.Windows.Forms

Namespace Act.UI.Core

    Public Class CommandBar
        Private ReadOnly _strip As ToolStrip

        Friend Sub New(ByVal strip As ToolStrip)
            _strip = strip
        End Sub

        ''' <summary>The menu item with this urn anywhere in the strip, or Nothing.</summary>
        Public Function ControlCollection(ByVal urn As String) As CommandBarControl
            Dim item As ToolStripMenuItem = Find(_strip.Items, urn)
            Return If(item Is Nothing, Nothing, New CommandBarControl(item))
        End Function

        Private Shared Function Find(ByVal items As ToolStripItemCollection, ByVal urn As String) As ToolStripMenuItem
            For Each entry As ToolStripItem In items
                Dim item As ToolStripMenuItem = TryCast(entry, ToolStripMenuItem)
                If item Is Nothing Then Continue For
                If item.Name = urn Then Return item
                Dim child As ToolStripMenuItem = Find(item.DropDownItems, urn)
                If child IsNot Nothing Then Return child
            Next
            Return Nothing
        End Function
    End Class

    Public Class CommandBarControl
        Public Enum ItemDisplayStyle
            Text
        End Enum

        Public ReadOnly MenuItem As ToolStripMenuItem

        Public Sub New(ByVal item As ToolStripMenuItem)
            MenuItem = item
        End Sub

        Public WriteOnly Property DisplayStyle As ItemDisplayStyle
            Set(ByVal value As ItemDisplayStyle)
                MenuItem.DisplayStyle = ToolStripItemDisplayStyle.Text
            End Set
        End Property

        Public Sub AddSubItem(ByVal control As CommandBarControl)
            MenuItem.DropDownItems.Add(control.MenuItem)
        End Sub

        Public Sub RemoveSubItem(ByVal control As CommandBarControl)
            MenuItem.DropDownItems.Remove(control.MenuItem)
        End Sub
    End Class

    Public Class CommandBarButton
        Inherits CommandBarControl

        Public Sub New(ByVal text As String, ByVal toolTipText As String, ByVal image As Image, ByVal urn As String, ByVal shortcut As Object, ByVal tag As Object)
            MyBase.New(New ToolStripMenuItem(text, image) With {.Name = urn, .ToolTipText = toolTipText})
            AddHandler MenuItem.Click, AddressOf Clicked
        End Sub

        ' Walks up from the item's drop-down to the host window's strip, then runs the urn's command.
        Private Sub Clicked(ByVal sender As Object, ByVal e As EventArgs)
            Dim strip As ToolStrip = MenuItem.Owner
            Do While TypeOf strip Is ToolStripDropDown
                strip = CType(strip, ToolStripDropDown).OwnerItem.Owner
            Loop
            CType(strip.FindForm(), Act.UI.ActApplication).RunCommand(MenuItem.Name, MenuItem.Text)
        End Sub
    End Class

End Namespace
