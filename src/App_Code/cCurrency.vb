Partial Public Class AspNetMaker9_Travel_System_Centralized

    ' Table object of [dbo].[Currency]
    Public Class cCurrency
        Inherits cTable

        ''' <summary>
        ''' Name_Unused reads the column Name_Unused but shows the caption Name; captions never
        ''' appear in SQL.
        ''' </summary>
        Public CurrencyID, Name_Unused, ISO_Name, Symbol, Show, UserID_Add, Date_Add, UserID_Edit, Date_Edit As cField

        Public Sub New(ByVal page As AspNetMakerPage)
            m_TableVar = "Currency"
            m_TableCaption = "Currency"
            m_SqlFrom = "[dbo].[Currency]"
            CurrencyID = New cField(Me, "CurrencyID", "Currency ID")
            Name_Unused = New cField(Me, "Name_Unused", "Name")
            ISO_Name = New cField(Me, "ISO_Name", "ISO Name")
            Symbol = New cField(Me, "Symbol", "Symbol")
            Show = New cField(Me, "Show", "Show")
            UserID_Add = New cField(Me, "UserID_Add", "User ID Add")
            Date_Add = New cField(Me, "Date_Add", "Date Add")
            UserID_Edit = New cField(Me, "UserID_Edit", "User ID Edit")
            Date_Edit = New cField(Me, "Date_Edit", "Date Edit")
            ' CurrencyID is the key; a non-numeric CurrentValue such as "abc" makes KeyFilter
            ' return 0=1, which matches no row.
            m_KeyField = CurrencyID
        End Sub
    End Class

End Class
