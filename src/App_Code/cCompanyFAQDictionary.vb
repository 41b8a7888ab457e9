Partial Public Class AspNetMaker9_Travel_System_Centralized

    ' Table object of [dbo].[CompanyFAQDictionary]
    Public Class cCompanyFAQDictionary
        Inherits cTable

        ''' <summary>
        ''' Each field registers itself in Fields when constructed; a field declared here but not
        ''' created in New would stay Nothing and be absent from Fields.
        ''' </summary>
        Public DictionaryID, FAQID, LanguageID, Question, Answer As cField

        Public Sub New(ByVal page As AspNetMakerPage)
            m_TableVar = "CompanyFAQDictionary"
            m_TableCaption = "Company FAQ Dictionary"
            m_SqlFrom = "[dbo].[CompanyFAQDictionary]"
            DictionaryID = New cField(Me, "DictionaryID", "Dictionary ID")
            FAQID = New cField(Me, "FAQID", "FAQID")
            LanguageID = New cField(Me, "LanguageID", "Language ID")
            Question = New cField(Me, "Question", "Question")
            Answer = New cField(Me, "Answer", "Answer")
            ' With DictionaryID as key and a value of 7, DeleteUrl is
            ' CompanyFAQDictionarydelete.aspx?DictionaryID=7.
            m_KeyField = DictionaryID
        End Sub
    End Class

End Class
