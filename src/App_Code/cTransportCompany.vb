Partial Public Class AspNetMaker9_Travel_System_Centralized

    ' Table object of [dbo].[TransportCompany]
    Public Class cTransportCompany
        Inherits cTable

        Public TransportCompanyID, TransportCompanyName, Sort, Show, UserID_Add, Date_Add, UserID_Edit, Date_Edit As cField

        Public Sub New(ByVal page As AspNetMakerPage)
            m_TableVar = "TransportCompany"
            m_TableCaption = "Transport Company"
            m_SqlFrom = "[dbo].[TransportCompany]"
            TransportCompanyID = New cField(Me, "TransportCompanyID", "Transport Company ID")
            TransportCompanyName = New cField(Me, "TransportCompanyName", "Transport Company Name")
            Sort = New cField(Me, "Sort", "Sort")
            Show = New cField(Me, "Show", "Show")
            UserID_Add = New cField(Me, "UserID_Add", "User ID Add")
            Date_Add = New cField(Me, "Date_Add", "Date Add")
            UserID_Edit = New cField(Me, "UserID_Edit", "User ID Edit")
            Date_Edit = New cField(Me, "Date_Edit", "Date Edit")
            m_KeyField = TransportCompanyID
        End Sub
    End Class

End Class
