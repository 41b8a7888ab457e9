Partial Public Class AspNetMaker9_Travel_System_Centralized

    ' Table object of [dbo].[UserType]
    Public Class cUserType
        Inherits cTable

        Public UserTypeID, UserTypeName, Sort, Show As cField

        Public Sub New(ByVal page As AspNetMakerPage)
            m_TableVar = "UserType"
            m_TableCaption = "User Type"
            m_SqlFrom = "[dbo].[UserType]"
            UserTypeID = New cField(Me, "UserTypeID", "User Type ID")
            UserTypeName = New cField(Me, "UserTypeName", "User Type Name")
            Sort = New cField(Me, "Sort", "Sort", "Incorrect integer - Sort")
            Show = New cField(Me, "Show", "Show")
            m_KeyField = UserTypeID
        End Sub
    End Class

End Class
