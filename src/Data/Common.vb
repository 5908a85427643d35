Namespace Passwordstate

    Public Class Common

        ''' <summary>
        ''' Sends a request whose session has no signed-in user to the sign-in page, which returns to path.
        ''' </summary>
        Public Shared Sub QuerySessionStatus(ByVal path As String)
            If Database.SessionUserID() Is Nothing Then
                HttpContext.Current.Response.Redirect("/logon.aspx?ReturnUrl=" & HttpUtility.UrlEncode(path))
            End If
        End Sub

        ''' <summary>
        ''' The head's style block, made from the setting CSSStyling; "" when none is set.
        ''' </summary>
        Public Shared Function ReturnCSSStyling() As String
            Dim dtStyling As DataTable = Database.Query("SELECT Value FROM Settings WHERE Name = @p0", "CSSStyling")
            If dtStyling.Rows.Count = 0 Then Return ""
            Return "<style type=""text/css"">" & System.Environment.NewLine & dtStyling.Rows(0)("Value").ToString & System.Environment.NewLine & "</style>"
        End Function

    End Class

End Namespace
