Partial Public Class AspNetMaker9_Travel_System_Centralized

    ' Table object of [dbo].[Client]
    Public Class cClient
        Inherits cTable

        ''' <summary>
        ''' One cField per column of [dbo].[Client]; the name string given to each cField below is
        ''' the column name used in SQL, in key URLs and in record dictionaries, while the caption
        ''' is display text only.
        ''' </summary>
        Public ClientID, CompanyID, RegisteredFromApplicationID, ClientName, ClientCityID, ClientMail, RegisterDate, UserID, UserID_Add, Date_Add, UserID_Edit, Date_Edit As cField

        Public Sub New(ByVal page As AspNetMakerPage)
            m_TableVar = "Client"
            m_TableCaption = "Client"
            m_SqlFrom = "[dbo].[Client]"
            ClientID = New cField(Me, "ClientID", "Client ID")
            CompanyID = New cField(Me, "CompanyID", "Company ID")
            RegisteredFromApplicationID = New cField(Me, "RegisteredFromApplicationID", "Registered From Application ID")
            ClientName = New cField(Me, "ClientName", "Client Name")
            ClientCityID = New cField(Me, "ClientCityID", "Client City ID")
            ' Only ClientMail passes the optional fourth argument, which becomes FldErrMsg; the
            ' other fields keep an empty error message.
            ClientMail = New cField(Me, "ClientMail", "Client Mail", "Incorrect email - Client Mail")
            RegisterDate = New cField(Me, "RegisterDate", "Register Date")
            UserID = New cField(Me, "UserID", "User ID")
            UserID_Add = New cField(Me, "UserID_Add", "User ID Add")
            Date_Add = New cField(Me, "Date_Add", "Date Add")
            UserID_Edit = New cField(Me, "UserID_Edit", "User ID Edit")
            Date_Edit = New cField(Me, "Date_Edit", "Date Edit")
            ' ClientID is the key, so with a CurrentValue of 42 KeyFilter gives [ClientID] = 42
            ' and ViewUrl gives Clientview.aspx?ClientID=42.
            m_KeyField = ClientID
        End Sub
    End Class

End Class
