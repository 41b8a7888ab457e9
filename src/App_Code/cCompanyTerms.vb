Partial Public Class AspNetMaker9_Travel_System_Centralized

    ' Table object of [dbo].[CompanyTerms]
    Public Class cCompanyTerms
        Inherits cTable

        ''' <summary>
        ''' Three fields, each added to Fields by its constructor in the order created below.
        ''' </summary>
        Public CompanyTermsID, CompanyID, Title As cField

        Public Sub New(ByVal page As AspNetMakerPage)
            m_TableVar = "CompanyTerms"
            m_TableCaption = "Company Terms"
            m_SqlFrom = "[dbo].[CompanyTerms]"
            CompanyTermsID = New cField(Me, "CompanyTermsID", "Company Terms ID")
            CompanyID = New cField(Me, "CompanyID", "Company ID")
            Title = New cField(Me, "Title", "Title")
            ' CompanyTermsID is the key, so KeyFilter and the key URLs are built from this column
            ' name.
            m_KeyField = CompanyTermsID
        End Sub
    End Class

End Class
