Partial Public Class AspNetMaker9_Travel_System_Centralized

    ' Table object of [dbo].[Users]
    Public Class cUsers
        Inherits cTable

        Public UserID, UserName, FullName, UserTypeID, CompanyID As cField

        Public Sub New(ByVal page As AspNetMakerPage)
            m_TableVar = "Users"
            m_TableCaption = "Users"
            m_SqlFrom = "[dbo].[Users]"
            UserID = New cField(Me, "UserID", "User ID")
            UserName = New cField(Me, "UserName", "User Name")
            FullName = New cField(Me, "FullName", "Full Name")
            UserTypeID = New cField(Me, "UserTypeID", "User Type ID")
            CompanyID = New cField(Me, "CompanyID", "Company ID")
            m_KeyField = UserID
        End Sub

        ' Limit a WHERE text to the users of the signed-in user's company
        Public Function AddUserIDFilter(ByVal sWhere As String) As String
            ew_AddFilter(sWhere, "[CompanyID] = " & ew_ConvertToInt(CurrentParentUserID()))
            Return sWhere
        End Function
    End Class

End Class
