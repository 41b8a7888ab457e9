Partial Public Class AspNetMaker9_Travel_System_Centralized

    ' Table object of [dbo].[CompanyBranchDictionary]
    Public Class cCompanyBranchDictionary
        Inherits cTable

        ''' <summary>
        ''' Fields are created in New in this order, which is also their order in the inherited
        ''' Fields list walked by ResetAttrs and GetKey.
        ''' </summary>
        Public DictionaryID, BranchID, LanguageID, zName, Address As cField

        Public Sub New(ByVal page As AspNetMakerPage)
            m_TableVar = "CompanyBranchDictionary"
            m_TableCaption = "Company Branch Dictionary"
            m_SqlFrom = "[dbo].[CompanyBranchDictionary]"
            DictionaryID = New cField(Me, "DictionaryID", "Dictionary ID")
            BranchID = New cField(Me, "BranchID", "Branch ID")
            LanguageID = New cField(Me, "LanguageID", "Language ID")
            ' zName maps to the column Name; FldName is "Name".
            zName = New cField(Me, "Name", "Name")
            Address = New cField(Me, "Address", "Address")
            ' DictionaryID is the key used by KeyFilter, the key URLs and Delete.
            m_KeyField = DictionaryID
        End Sub
    End Class

End Class
