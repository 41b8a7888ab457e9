Partial Public Class AspNetMaker9_Travel_System_Centralized

    ' Table object of [dbo].[CompanyTermsDictionary]
    Public Class cCompanyTermsDictionary
        Inherits cTable

        Public DictionaryID, CompanyTermsID, LanguageID, Terms As cField

        Public Sub New(ByVal page As AspNetMakerPage)
            m_TableVar = "CompanyTermsDictionary"
            m_TableCaption = "Company Terms Dictionary"
            m_SqlFrom = "[dbo].[CompanyTermsDictionary]"
            DictionaryID = New cField(Me, "DictionaryID", "Dictionary ID")
            CompanyTermsID = New cField(Me, "CompanyTermsID", "Company Terms ID")
            LanguageID = New cField(Me, "LanguageID", "Language ID")
            Terms = New cField(Me, "Terms", "Terms")
            m_KeyField = DictionaryID
        End Sub
    End Class

End Class
