Namespace Passwordstate

    Public Class FeaturePermission

        ''' <summary>
        ''' Whether the user may use the named feature.
        ''' </summary>
        Public Shared Function QueryFeaturesAccess(ByVal feature As String, ByVal userID As Object) As Boolean
            Return Database.Query("SELECT Feature FROM FeatureAccess WHERE UserID = @p0 AND Feature = @p1", userID, feature).Rows.Count > 0
        End Function

        ''' <summary>
        ''' The signed-in user's features, a row each, in the column Feature.
        ''' </summary>
        Public Shared Function QueryAllFeaturesAccess() As DataTable
            Return Database.Query("SELECT Feature FROM FeatureAccess WHERE UserID = @p0", Database.SessionUserID())
        End Function

    End Class

End Namespace
