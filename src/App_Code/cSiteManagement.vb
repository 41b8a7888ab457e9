Partial Public Class AspNetMaker9_Travel_System_Centralized

    ' Table object of [dbo].[SiteManagement]
    Public Class cSiteManagement
        Inherits cTable

        ''' <summary>
        ''' AR and EN pairs for title, sort and views are separate fields; the table object does not
        ''' link the two of a pair.
        ''' </summary>
        Public SiteManagementID, TitleAR, TitleEN, SortAR, SortEN, ViewsAR, ViewsEN As cField

        Public Sub New(ByVal page As AspNetMakerPage)
            m_TableVar = "SiteManagement"
            m_TableCaption = "Site Management"
            m_SqlFrom = "[dbo].[SiteManagement]"
            SiteManagementID = New cField(Me, "SiteManagementID", "Site Management ID")
            TitleAR = New cField(Me, "TitleAR", "Title AR")
            TitleEN = New cField(Me, "TitleEN", "Title EN")
            SortAR = New cField(Me, "SortAR", "Sort AR")
            SortEN = New cField(Me, "SortEN", "Sort EN")
            ViewsAR = New cField(Me, "ViewsAR", "Views AR")
            ViewsEN = New cField(Me, "ViewsEN", "Views EN")
            ' SiteManagementID is the key; with no stored or current filter, ListSQL is SELECT *
            ' FROM [dbo].[SiteManagement] with no WHERE.
            m_KeyField = SiteManagementID
        End Sub
    End Class

End Class
