Partial Public Class AspNetMaker9_Travel_System_Centralized

    ' Table object of [dbo].[BookingClients]
    Public Class cBookingClients
        Inherits cTable

        ''' <summary>
        ''' Only two fields; each is created in New, which also appends it to the inherited Fields
        ''' list in creation order.
        ''' </summary>
        Public BookingClientID, ClientMail As cField

        Public Sub New(ByVal page As AspNetMakerPage)
            m_TableVar = "BookingClients"
            m_TableCaption = "Booking Clients"
            m_SqlFrom = "[dbo].[BookingClients]"
            BookingClientID = New cField(Me, "BookingClientID", "Booking Client ID")
            ClientMail = New cField(Me, "ClientMail", "Client Mail")
            ' The key field drives KeyFilter, the key URLs and Delete, so it must be set after
            ' BookingClientID is created.
            m_KeyField = BookingClientID
        End Sub
    End Class

End Class
