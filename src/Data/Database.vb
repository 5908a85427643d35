Imports System.Configuration
Imports System.Data
Imports Mono.Data.Sqlite

Namespace Passwordstate

    ''' <summary>
    ''' Runs the data layer's queries on the SQLite database named by the connection string "Passwords" in
    ''' web.config. Values are passed as the parameters @p0, @p1, ... in the order given.
    ''' </summary>
    Friend Module Database

        ' SQLite's own lower() changes only ASCII letters. The page lowers a search with .NET's ToLower, so the
        ' names searched are lowered the same way.
        Sub New()
            SqliteFunction.RegisterFunction(GetType(Lower))
        End Sub

        <SqliteFunction(Name:="lower", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Private Class Lower
            Inherits SqliteFunction

            Public Overrides Function Invoke(ByVal args() As Object) As Object
                Return args(0).ToString.ToLower
            End Function
        End Class

        Function Query(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
            Dim table As New DataTable
            Using connection As New SqliteConnection(ConfigurationManager.ConnectionStrings("Passwords").ConnectionString)
                Using command As New SqliteCommand(sql, connection)
                    For i As Integer = 0 To values.Length - 1
                        command.Parameters.AddWithValue("@p" & i, values(i))
                    Next
                    Using adapter As New SqliteDataAdapter(command)
                        adapter.Fill(table)
                    End Using
                End Using
            End Using
            Return table
        End Function

        ''' <summary>
        ''' The signed-in user, as sign-in keeps it in the session.
        ''' </summary>
        Function SessionUserID() As Object
            Return HttpContext.Current.Session("UserID")
        End Function

    End Module

End Namespace
