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

        ' Filter of the master CompanyTerms record kept in the session; its rows here match the same text
        Public ReadOnly Property MasterFilter As String
            Get
                Return "[CompanyTermsID] = " & ew_ConvertToInt(CompanyTermsID.SessionValue)
            End Get
        End Property
    End Class

End Class
