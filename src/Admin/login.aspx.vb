Partial Public Class login
    Inherits AspNetMaker9_Travel_System_Centralized

    ''' <summary>
    ''' Created in Page_Load and also stored as CurrentPage, so shared code reading the per-request
    ''' CurrentPage item reaches this same object; Page_Unload disposes it.
    ''' </summary>
    Public Login_login As cLogin_login

    ' Page main processing
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Page object
        Login_login = New cLogin_login(Me)
        ' CurrentPage is kept in HttpContext.Items, so it refers to this page object only for the
        ' current request.
        CurrentPage = Login_login

        ' Initialize
        Login_login.Page_Init()

        ' Enable response buffer
        Response.Buffer = True
        ' Runs after Page_Init, which created the Security and ObjForm objects that Page_Main
        ' reads; passing False turns off caching, so each visit to the sign-in page reaches the
        ' server.
        ew_Header(False)

        ' Page main processing
        Login_login.Page_Main()
    End Sub

    ' Page unload
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Guards the case where Page_Load ended before the page object was constructed.
        If Login_login IsNot Nothing Then
            ' Dispose calls Page_Terminate with an empty URL, so it raises the unload event and
            ' disposes the connection without redirecting.
            Login_login.Dispose()
        End If
    End Sub

    '
    ' Page class
    '
    Public Class cLogin_login
        Inherits AspNetMakerPage
        Implements IDisposable

        ' User name shown in the form again after a failed sign-in
        Public Username As String = ""

        ' Message
        Public Property Message() As String
            Get
                ' Returns Nothing when no message has been stored yet.
                Return ew_Session("Travel_System_Centralized_Message")
            End Get
            Set(ByVal v As String)
                Dim msg As String = Convert.ToString(ew_Session("Travel_System_Centralized_Message"))
                ' Setting appends rather than replaces: with "A" stored, setting "B" stores "A<br
                ' />B", and setting an empty value leaves the stored text unchanged.
                ew_AddMessage(msg, v)
                ew_Session("Travel_System_Centralized_Message") = msg
            End Set
        End Property

        ' Failure message
        Public Property FailureMessage() As String
            Get
                Return ew_Session("Travel_System_Centralized_Failure_Message")
            End Get
            Set(ByVal v As String)
                Dim msg As String = Convert.ToString(ew_Session("Travel_System_Centralized_Failure_Message"))
                ' Same append rule as Message, under its own session key.
                ew_AddMessage(msg, v)
                ew_Session("Travel_System_Centralized_Failure_Message") = msg
            End Set
        End Property

        ' Success message
        Public Property SuccessMessage() As String
            Get
                Return ew_Session("Travel_System_Centralized_Success_Message")
            End Get
            Set(ByVal v As String)
                Dim msg As String = Convert.ToString(ew_Session("Travel_System_Centralized_Success_Message"))
                ' Same append rule as Message, under its own session key.
                ew_AddMessage(msg, v)
                ew_Session("Travel_System_Centralized_Success_Message") = msg
            End Set
        End Property

        ' Show Message
        Public Sub ShowMessage()
            Dim sMessage As String = Message
            If ew_NotEmpty(sMessage) Then ' Message in Session, display
                ew_Write("<p class=""ewMessage"">" & sMessage & "</p>")
                ' Cleared by writing the session directly, because the property setter would
                ' append to the old text instead of emptying it; each message is therefore shown
                ' once.
                ew_Session("Travel_System_Centralized_Message") = "" ' Clear message in Session
            End If

            ' Success message
            Dim sSuccessMessage As String = SuccessMessage
            If ew_NotEmpty(sSuccessMessage) Then ' Message in Session, display
                ew_Write("<p class=""ewSuccessMessage"">" & sSuccessMessage & "</p>")
                ew_Session("Travel_System_Centralized_Success_Message") = "" ' Clear message in Session
            End If

            ' Failure message
            Dim sErrorMessage As String = FailureMessage
            If ew_NotEmpty(sErrorMessage) Then ' Message in Session, display
                ew_Write("<p class=""ewErrorMessage"">" & sErrorMessage & "</p>")
                ew_Session("Travel_System_Centralized_Failure_Message") = "" ' Clear message in Session
            End If
        End Sub

        ' Constructor
        Public Sub New(ByRef APage As AspNetMaker9_Travel_System_Centralized)
            m_ParentPage = APage
            m_Page = Me
            m_PageID = "login"
            m_PageObjName = "Login_login"
            m_PageObjTypeName = "cLogin_login"
            ' Language and Conn are per-request items shared by every page object of the request,
            ' so they are created only if nothing earlier in the request made them.
            If Me.Language Is Nothing Then
                Me.Language = New cLanguage(Me)
            End If

            ' Open connection
            If Me.Conn Is Nothing Then
                Me.Conn = New cConnection()
            End If
        End Sub

        ' Page_Init
        Public Sub Page_Init()

            ' Security
            Security = New cAdvancedSecurity(Me)

            ' Create form object
            ObjForm = New cFormObj
            ' The global Page_Loading hook runs only after Security and the form object exist.
            ParentPage.Page_Loading()
        End Sub

        ' Page_Terminate
        Public Sub Dispose() Implements IDisposable.Dispose
            Page_Terminate("")
        End Sub

        Public Sub Page_Terminate(ByVal url As String)

            ' Global Page Unloaded event (in userfn9.vb)
            ParentPage.Page_Unloaded()
            ' The connection is disposed before any redirect, because Redirect stops the rest of
            ' the request.
            Me.Conn.Dispose()

            ' Go to URL if specified
            If ew_NotEmpty(url) Then
                ' Response.Buffer is on, so Clear drops any buffered output before the redirect is
                ' sent.
                System.Web.HttpContext.Current.Response.Clear()
                System.Web.HttpContext.Current.Response.Redirect(url)
            End If
        End Sub

        ' Page Main
        Public Sub Page_Main()
            ' GetValue returns Nothing when the field was not posted, and VB compares Nothing
            ' equal to "", so a plain GET leaves here and the empty form is shown.
            If ObjForm.GetValue("btnAction") = "" Then Exit Sub
            ' Kept in a public field so the form can show the typed name again after a failure.
            Username = Convert.ToString(ObjForm.GetValue("username"))
            Dim sPassword As String = Convert.ToString(ObjForm.GetValue("password"))

            ' An empty user name or password is reported, not checked
            If Username = "" Then
                FailureMessage = Language.Phrase("EnterUid")
            ElseIf sPassword = "" Then
                FailureMessage = Language.Phrase("EnterPwd")
            ElseIf Security.ValidateUser(Username, sPassword, ObjForm.GetValue("rememberme") = "1") Then

                ' Back to the page that sent the user here
                If Security.LastUrl <> "" Then
                    ' On success Page_Terminate redirects, so no message is set.
                    Page_Terminate(Security.LastUrl)
                Else
                    ' Default destination when no earlier URL is recorded.
                    Page_Terminate("TransportCompanylist.aspx")
                End If
            Else
                ' The message waits in the session until ShowMessage writes it into the
                ' re-rendered form.
                FailureMessage = Language.Phrase("InvalidUidPwd")
            End If
        End Sub
    End Class
End Class
