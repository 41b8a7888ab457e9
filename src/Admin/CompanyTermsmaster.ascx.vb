Partial Public Class CompanyTermsmaster
    Inherits System.Web.UI.UserControl

    ' The master CompanyTerms record, loaded by the page
    Public ReadOnly Property CompanyTerms As AspNetMaker9_Travel_System_Centralized.cCompanyTerms
        Get
            Return CType(Page, AspNetMaker9_Travel_System_Centralized).CompanyTerms
        End Get
    End Property

End Class
