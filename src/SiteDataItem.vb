''' <summary>
''' An item of the navigation tree as the page binds it: the tree reads ID, ParentID and Text by name.
''' </summary>
Public Class SiteDataItem

    Public Property ID As Integer
    Public Property ParentID As Integer
    Public Property Text As String

    Public Sub New(ByVal id As Integer, ByVal parentId As Integer, ByVal text As String)
        Me.ID = id
        Me.ParentID = parentId
        Me.Text = text
    End Sub

End Class
