' Stand-in for the Telerik.Web.UI library (tree context menus and node bindings), written from the passwords page's calls.
Namespace Telerik.Web.UI

Public Enum AnimationType
    None = 0
End Enum

Public Class AnimationSettings
    Public Property Type As AnimationType
End Class

Public Class RadMenuItem
    Inherits Control

    Public Property Text As String
    Public Property Value As String
    Public Property ImageUrl As String
End Class

Public Class RadMenuItemCollection
    Inherits Collection(Of RadMenuItem)
End Class

' Renders its items as a list while Visible (Control.RenderControl skips it otherwise).
Public Class RadTreeViewContextMenu
    Inherits Control

    Public Property Skin As String
    Public ReadOnly Property Items As New RadMenuItemCollection()
    Public ReadOnly Property CollapseAnimation As New AnimationSettings()

    Protected Overrides Sub Render(writer As HtmlTextWriter)
        writer.Write("<ul class=""rtContextMenu""")
        If ID IsNot Nothing Then writer.WriteAttribute("id", ClientID)
        writer.Write(">")
        For Each item In Items
            writer.Write("<li")
            writer.WriteAttribute("data-value", item.Value, True)
            writer.Write(">" & HttpUtility.HtmlEncode(item.Text) & "</li>")
        Next
        writer.Write("</ul>")
    End Sub
End Class

' The menus become child controls of the tree, which renders them after its nodes.
Public Class RadTreeViewContextMenuCollection
    Inherits Collection(Of RadTreeViewContextMenu)

    Private ReadOnly _tree As RadTreeView

    Friend Sub New(tree As RadTreeView)
        _tree = tree
    End Sub

    Protected Overrides Sub InsertItem(index As Integer, item As RadTreeViewContextMenu)
        MyBase.InsertItem(index, item)
        _tree.Controls.Add(item)
    End Sub
End Class

Public Class RadTreeNodeBinding
End Class

Public Class RadTreeNodeBindingCollection
    Inherits Collection(Of RadTreeNodeBinding)
End Class

End Namespace
