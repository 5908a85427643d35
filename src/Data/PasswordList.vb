Namespace Passwordstate

    ''' <summary>
    ''' The navigation tree's rows for the signed-in user: lists and folders with the user's permission
    ''' (A, M, V, G or "") and, for folders, the user's saved Expanded state.
    ''' </summary>
    Public Class PasswordList

        ' The lists and folders on which the user holds a permission, and every folder above them.
        Private Const UserTree As String =
            "WITH RECURSIVE UserTree(PasswordListID) AS (" &
            " SELECT PasswordListID FROM PasswordListPermissions WHERE UserID = @p0" &
            " UNION SELECT l.ParentListID FROM PasswordLists l JOIN UserTree t ON l.PasswordListID = t.PasswordListID WHERE l.ParentListID <> 0) "

        Private Const Columns As String =
            "SELECT l.PasswordListID, l.ParentListID, l.PasswordList, l.Folder, l.PrivatePasswordList, l.ManualFolderPermissions," &
            " l.PropagatePermissions, l.PreventDragDrop, l.SiteID, l.ImageFileName, COALESCE(p.Permissions, '') AS Permissions, s.Expanded" &
            " FROM PasswordLists l" &
            " LEFT JOIN PasswordListPermissions p ON p.PasswordListID = l.PasswordListID AND p.UserID = @p0" &
            " LEFT JOIN UserPasswordListSettings s ON s.PasswordListID = l.PasswordListID AND s.UserID = @p0" &
            " WHERE 1 = 1"

        ' The rows of the user's tree.
        Private Const UserTreeRows As String = UserTree & Columns & " AND l.PasswordListID IN (SELECT PasswordListID FROM UserTree)"

        ''' <summary>
        ''' The user's tree. The filter keeps the rows whose name holds the phrase, or every word of it; with
        ''' showFavorites "True" only the favourite lists and the folders come back; nodeLimit above 0 caps
        ''' the rows.
        ''' </summary>
        Public Shared Function QueryPasswordListsNavTree(ByVal filter As String, ByVal isPhrase As Boolean, ByVal showFavorites As String, ByVal nodeLimit As Integer) As DataTable
            Dim conditions As String = ""
            If showFavorites = "True" Then
                conditions &= " AND (l.Folder = 1 OR s.Favorite = 1)"
            ElseIf filter = "" And HttpContext.Current.Session("PasswordsLoadOnDemand") = "True" Then
                ' Loaded on demand, the tree starts with its top level: the page fetches a folder's rows as it expands.
                conditions &= " AND l.ParentListID = 0"
            End If
            Return QueryRows(UserTreeRows & conditions, filter, isPhrase, nodeLimit)
        End Function

        ''' <summary>
        ''' Every list and folder, with the user's permission or "", filtered as the user's tree is.
        ''' </summary>
        Public Shared Function QueryPasswordListAccess_All(ByVal filter As String, ByVal isPhrase As Boolean) As DataTable
            Return QueryRows(Columns, filter, isPhrase, 0)
        End Function

        ''' <summary>
        ''' The rows of the user's tree directly under parentId.
        ''' </summary>
        Public Shared Function GetPasswordsChildNodes(ByVal parentId As Object) As DataTable
            Return QueryRows(UserTreeRows & " AND l.ParentListID = @p1", "", False, 0, Val(parentId))
        End Function

        ''' <summary>
        ''' The folders of the user's tree directly under parentId (0, or unset, is the top).
        ''' </summary>
        Public Shared Function GetTopLevelFolderStructure(ByVal parentId As Object) As DataTable
            Return QueryRows(UserTreeRows & " AND l.Folder = 1 AND l.ParentListID = @p1", "", False, 0, Val(parentId))
        End Function

        Private Shared Function QueryRows(ByVal sql As String, ByVal filter As String, ByVal isPhrase As Boolean, ByVal nodeLimit As Integer, ByVal ParamArray more() As Object) As DataTable
            Dim values As New List(Of Object) From {Database.SessionUserID()}
            values.AddRange(more)

            Dim words As String() = If(isPhrase, New String() {filter}, filter.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries))
            For Each word As String In words
                sql &= " AND instr(lower(l.PasswordList), @p" & values.Count & ") > 0"
                values.Add(word)
            Next

            sql &= " ORDER BY l.PasswordList COLLATE NOCASE"
            If nodeLimit > 0 Then
                sql &= " LIMIT @p" & values.Count
                values.Add(nodeLimit)
            End If
            Return Database.Query(sql, values.ToArray)
        End Function

    End Class

End Namespace
