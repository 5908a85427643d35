''' <summary>
''' Starts the site as the README's start command does, on its own port, with its own database and rows, and
''' stops it when the tests are done.
''' </summary>
Public Class SiteFixture
    Implements IDisposable

    Public ReadOnly BaseUrl As String
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "navtests-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly host As Process

    ' User 1: folders 1, 3, 7, 10 and 11 with lists under them; no permission on 3 or 9 (9 shows in show-all
    ' only). Lists 4 and 5 are favourites; folder 10 holds only the folder 11, which holds a non-favourite.
    ' User 2: lists 6 and 13.
    Private Const Rows As String = "
INSERT INTO PasswordLists (PasswordListID, ParentListID, PasswordList, Folder, PrivatePasswordList, ManualFolderPermissions, PropagatePermissions, PreventDragDrop, ImageFileName) VALUES
 (1, 0, 'Infrastructure', 1, 0, 1, 0, 0, ''), (2, 1, 'Servers & Routers', 0, 0, 0, 0, 1, 'server.png'),
 (3, 1, 'Network', 1, 0, 1, 1, 0, ''), (4, 3, 'Switches', 0, 0, 0, 0, 1, ''), (5, 0, 'Personal', 0, 1, 0, 0, 0, ''),
 (6, 0, 'Web Sites', 0, 0, 0, 0, 0, ''), (7, 0, 'Archive', 1, 0, 0, 0, 0, ''), (8, 7, 'Old Keys', 0, 0, 0, 0, 0, ''),
 (9, 0, 'Other Team', 0, 0, 0, 0, 0, ''), (10, 0, 'Empty Parent', 1, 0, 0, 1, 0, ''), (11, 10, 'Empty Child', 1, 0, 0, 0, 0, ''),
 (12, 11, 'Unused', 0, 0, 0, 0, 0, ''), (13, 0, 'Équipe', 0, 0, 0, 0, 0, '');
INSERT INTO PasswordListPermissions VALUES (1, 1, 'A'), (1, 2, 'A'), (1, 4, 'V'), (1, 5, 'A'), (1, 6, 'M'), (1, 7, 'G'),
 (1, 8, 'V'), (1, 10, 'A'), (1, 11, 'A'), (1, 12, 'V'), (2, 6, 'A'), (2, 13, 'A');
INSERT INTO UserPasswordListSettings VALUES (1, 1, 1, 0), (1, 7, 0, 0), (1, 4, NULL, 1), (1, 5, NULL, 1);
INSERT INTO FeatureAccess VALUES (1, 'Add Folder'), (1, 'Create Folders in Passwords Home'), (1, 'Drag and Drop Password Lists in Navigation Tree');
"

    Public Sub New()
        Dim repo As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(repo, "start.sh"))
            repo = Path.GetDirectoryName(repo.TrimEnd("/"c))
        Loop
        Directory.CreateDirectory(Path.Combine(folder, "bin"))
        Directory.CreateDirectory(Path.Combine(folder, "App_Data"))
        File.Copy(Path.Combine(repo, "src/web.config"), Path.Combine(folder, "web.config"))
        For Each dll As String In Directory.GetFiles(Path.Combine(repo, "src/bin"), "*.dll")
            File.Copy(dll, Path.Combine(folder, "bin", Path.GetFileName(dll)))
        Next
        Run("sqlite3", Path.Combine(folder, "App_Data/passwords.db"), File.ReadAllText(Path.Combine(repo, "src/App_Data/schema.sql")) & Rows)

        Dim listener As New Sockets.TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        BaseUrl = "http://127.0.0.1:" & port

        Dim start As New ProcessStartInfo("setsid", "bash " & Path.Combine(repo, "start.sh")) With {.UseShellExecute = False}
        start.EnvironmentVariables("PORT") = port.ToString
        start.EnvironmentVariables("SITE") = folder
        host = Process.Start(start)
        For attempt As Integer = 1 To 120
            Try
                Dim request = CType(WebRequest.Create(BaseUrl & Browser.Page), HttpWebRequest)
                request.AllowAutoRedirect = False
                request.GetResponse().Close()
                Return
            Catch ex As WebException
                Threading.Thread.Sleep(500)
            End Try
        Next
        Dispose()
        Throw New TimeoutException("The site did not start at " & BaseUrl)
    End Sub

    Private Shared Sub Run(program As String, arguments As String, input As String)
        Dim info As New ProcessStartInfo(program, arguments) With {.UseShellExecute = False, .RedirectStandardInput = True}
        Using p As Process = Process.Start(info)
            p.StandardInput.Write(input)
            p.StandardInput.Close()
            p.WaitForExit()
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Process.Start("kill", "-TERM -- -" & host.Id).WaitForExit()
        host.WaitForExit(10000)
        Directory.Delete(folder, True)
    End Sub

End Class

<CollectionDefinition("site")>
Public Class SiteCollection
    Implements ICollectionFixture(Of SiteFixture)
End Class

''' <summary>
''' A node of the tree as the page renders it.
''' </summary>
Public Class TreeNode
    Public Value, Text, Tag As String
    Public Parent As TreeNode
    Public HasExpandLink As Boolean

    Public Function Attribute(name As String) As String
        Dim found As Match = Regex.Match(Tag, "\s" & name & "=""([^""]*)""")
        Return If(found.Success, found.Groups(1).Value, Nothing)
    End Function
End Class

''' <summary>
''' A user of the site: signs in through the sign-in stand-in, opens the page and posts it back as its
''' controls do, keeping the session cookie.
''' </summary>
Public Class Browser
    Public Const Page As String = "/navigation/passwords.aspx"
    Public Html As String
    Public FollowRedirects As Boolean = True
    Public Location As String ' where the last response sent the browser, when FollowRedirects is off
    Private ReadOnly site As SiteFixture
    Private ReadOnly cookies As New CookieContainer

    Public Sub New(site As SiteFixture)
        Me.site = site
    End Sub

    ''' <summary>
    ''' Signs in user 1 with the values a sign-in sets, as changed by the given query-string values, and opens
    ''' the page.
    ''' </summary>
    Public Function SignIn(Optional changes As String = "") As Browser
        Dim values = Web.HttpUtility.ParseQueryString("UserID=1&BrowserHeight=900&LogoHeight=50&NavTreeNodeLimit=0&PasswordsLoadOnDemand=False&HideNodes=False&CollapseTree=False&UserAccountSiteID=0&ImpersonatingUser=False&PassiveNode=False&PasswordListID=2&ParentNodeID=0&AllowViewPasswordListPermissions=True&NestedPasswordLists=True")
        Dim changed = Web.HttpUtility.ParseQueryString(changes)
        For Each name As String In changed
            values(name) = changed(name)
        Next
        Open("/logon.aspx?" & values.ToString & "&ReturnUrl=" & Page)
        Return Me
    End Function

    Public Function Open(path As String, Optional form As String = Nothing) As String
        Dim request = CType(WebRequest.Create(site.BaseUrl & path), HttpWebRequest)
        request.CookieContainer = cookies
        request.AllowAutoRedirect = FollowRedirects
        If form IsNot Nothing Then
            Dim bytes = Text.Encoding.UTF8.GetBytes(form)
            request.Method = "POST"
            request.ContentType = "application/x-www-form-urlencoded"
            Using body = request.GetRequestStream()
                body.Write(bytes, 0, bytes.Length)
            End Using
        End If
        Using response = request.GetResponse(), reader As New StreamReader(response.GetResponseStream())
            Location = response.Headers("Location")
            Html = reader.ReadToEnd()
        End Using
        Return Html
    End Function

    ''' <summary>
    ''' Posts the page back with its fields, as __doPostBack(target, argument) does, with the given fields
    ''' ("name=value&...") changed or added.
    ''' </summary>
    Public Function PostBack(target As String, Optional argument As String = "", Optional fields As String = "") As Browser
        Dim values As New Specialized.NameValueCollection
        For Each input As Match In Regex.Matches(Html, "<input [^>]*>")
            Dim name = Regex.Match(input.Value, "name=""([^""]*)""").Groups(1).Value
            If Regex.IsMatch(input.Value, "type=""(hidden|text)""") Then values(name) = Web.HttpUtility.HtmlDecode(Regex.Match(input.Value, "value=""([^""]*)""").Groups(1).Value)
        Next
        values("__EVENTTARGET") = target
        values("__EVENTARGUMENT") = argument
        Dim changed = Web.HttpUtility.ParseQueryString(fields)
        For Each name As String In changed
            values(name) = changed(name)
        Next
        Dim form As String = String.Join("&", values.AllKeys.Select(Function(k) k & "=" & Uri.EscapeDataString(values(k))))
        Open(Page, form)
        Return Me
    End Function

    ''' <summary>
    ''' Clicks an image button, which posts its name with the click's coordinates.
    ''' </summary>
    Public Function Click(imageButton As String) As Browser
        Return PostBack("", "", imageButton & ".x=5&" & imageButton & ".y=5")
    End Function

    ''' <summary>
    ''' The tree's nodes by value, each with its parent, text and rendered tags (the node's, its image's and its text's).
    ''' </summary>
    Public Function Tree() As Dictionary(Of String, TreeNode)
        Dim nodes As New Dictionary(Of String, TreeNode)
        Dim open As New Stack(Of TreeNode)
        For Each token As Match In Regex.Matches(Html, "<li class=""rtLI""[^>]*>|</li>|<span class=""rtIn""[^>]*>([^<]*)</span>|<a class=""rtPlus""|<img class=""rtImg""[^>]*>")
            If token.Value.StartsWith("<li") Then
                Dim node As New TreeNode With {.Tag = token.Value, .Parent = If(open.Count > 0, open.Peek, Nothing)}
                node.Value = node.Attribute("data-value")
                nodes(node.Value) = node
                open.Push(node)
            ElseIf token.Value = "</li>" Then
                If open.Count > 0 Then open.Pop()
            ElseIf token.Value.StartsWith("<a") Then
                open.Peek.HasExpandLink = True
            Else
                If token.Value.StartsWith("<span") Then open.Peek.Text = token.Groups(1).Value
                open.Peek.Tag &= token.Value
            End If
        Next
        Return nodes
    End Function

    ''' <summary>
    ''' The values of the tree's nodes other than the root, in the order rendered.
    ''' </summary>
    Public Function Lists() As String
        Return String.Join(",", Tree.Keys.Where(Function(v) v <> "0"))
    End Function

End Class
