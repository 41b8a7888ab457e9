Partial Public Class AspNetMaker9_Travel_System_Centralized

    ' Table object of [dbo].[CompanyApplicationServices]
    Public Class cCompanyApplicationServices
        Inherits cTable

        ''' <summary>
        ''' The member zEmail is tied to the column Email; only the string passed to cField reaches
        ''' SQL, so lookups by column name, such as GetKey or SetDbValue, must use "Email".
        ''' </summary>
        Public CompanyApplicationServiceID, CompanyID, ApplicationID, ApplicationServiceID, FromDate, ToDate, IsActive, IsPaid, zEmail As cField

        Public Sub New(ByVal page As AspNetMakerPage)
            m_TableVar = "CompanyApplicationServices"
            m_TableCaption = "Company Application Services"
            m_SqlFrom = "[dbo].[CompanyApplicationServices]"
            CompanyApplicationServiceID = New cField(Me, "CompanyApplicationServiceID", "Company Application Service ID")
            CompanyID = New cField(Me, "CompanyID", "Company ID")
            ApplicationID = New cField(Me, "ApplicationID", "Application ID")
            ApplicationServiceID = New cField(Me, "ApplicationServiceID", "Application Service ID")
            FromDate = New cField(Me, "FromDate", "From Date")
            ToDate = New cField(Me, "ToDate", "To Date")
            IsActive = New cField(Me, "IsActive", "Is Active")
            IsPaid = New cField(Me, "IsPaid", "Is Paid")
            ' FldName is "Email" here, not the member name.
            zEmail = New cField(Me, "Email", "Email")
            ' Delete removes the row whose CompanyApplicationServiceID equals the value stored
            ' under that column name in the record it is given.
            m_KeyField = CompanyApplicationServiceID
        End Sub
    End Class

End Class
