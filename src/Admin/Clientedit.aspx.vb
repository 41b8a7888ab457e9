' Serves the admin edit form for one Client record. The outer page creates a cClient_edit object
' on load, runs its login and permission checks in Page_Init, calls Page_Main, and disposes the
' object on unload. Page_Main takes the ClientID key from the query string and the action from the
' posted a_edit value, then validates the posted fields. It then either loads the stored row for
' display or saves the update and redirects to the return URL. The Client and Users table objects
' live on the parent page, and the message texts live in session, so messages survive the redirect
' to the next page.
Imports System.Data.SqlClient
Imports System.Collections.Specialized

Partial Public Class Clientedit
    Inherits AspNetMaker9_Travel_System_Centralized

    ''' <summary>
    ''' Created on each Page_Load and released in Page_Unload; CurrentPage is pointed at the same
    ''' object, so code that reads CurrentPage gets this edit page.
    ''' </summary>
    Public Client_edit As cClient_edit

    ' Page main processing
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Page object
        Client_edit = New cClient_edit(Me)
        ' Assigned before Page_Init, so the security checks and the global Page_Loading hook can
        ' already reach this page object through CurrentPage.
        CurrentPage = Client_edit

        ' Initialize
        Client_edit.Page_Init()

        ' Enable response buffer
        Response.Buffer = True

        ' Headers are emitted after buffering is switched on and before Page_Main writes output or
        ' redirects.
        ew_Header(False)

        ' Page main processing
        Client_edit.Page_Main()
    End Sub

    ' Page unload
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Guards against the field being Nothing, as it is if construction in Page_Load did not
        ' complete. Dispose calls Page_Terminate with an empty URL, so it releases the connection
        ' and table objects without redirecting.
        If Client_edit IsNot Nothing Then
            Client_edit.Dispose()
        End If
    End Sub

    '
    ' Page class
    '
    Public Class cClient_edit
        Inherits AspNetMakerPage
        Implements IDisposable

        ''' <summary>
        ''' Scratch fields shared by the lookups in RenderRow. Each lookup block overwrites
        ''' sFilterWrk, sSqlWrk and sWhereWrk, and drWrk holds the open temporary reader until
        ''' CloseTempDataReader, so their values only matter inside one block.
        ''' </summary>
        Private RsWrk As ArrayList
        Private drWrk As System.Data.Common.DbDataReader
        Private sSqlWrk As String
        Private sWhereWrk As String
        Private sFilterWrk As String
        Private arwrk() As String
        Private alwrk As ArrayList
        Private odwrk As OrderedDictionary
        Private armultiwrk() As String
        ''' <summary>
        ''' Both start empty; ShowPageHeader and ShowPageFooter print them only if the rendering
        ''' hooks leave them non-empty.
        ''' </summary>
        Public PageHeader As String = ""
        Public PageFooter As String = ""
        Public DbMasterFilter As String
        Public DbDetailFilter As String

        ' Properties
        ' Message

        Public Property Message() As String
            Get
                ' Messages are kept in session rather than on the page object, so text set just
                ' before a redirect, such as the update success phrase, is still there for the
                ' page shown next.
                Return CStr(ew_Session("Travel_System_Centralized_Message"))
            End Get
            Set(ByVal v As String)
                ' The setter does not simply overwrite. It reads the current session text, where
                ' Convert.ToString turns a missing entry into an empty string, merges the new text
                ' into it with ew_AddMessage, and stores the result back under the same key.
                Dim sMsg As String = Convert.ToString(ew_Session("Travel_System_Centralized_Message"))
                ew_AddMessage(sMsg, v)
                ew_Session("Travel_System_Centralized_Message") = sMsg
            End Set
        End Property

        ' Failure Message
        Public Property FailureMessage() As String
            Get
                ' Same session pattern as Message but under its own key, so failure text is kept
                ' apart and rendered with its own CSS class.
                Return CStr(ew_Session("Travel_System_Centralized_Failure_Message"))
            End Get
            Set(ByVal v As String)
                Dim sMsg As String = Convert.ToString(ew_Session("Travel_System_Centralized_Failure_Message"))
                ew_AddMessage(sMsg, v)
                ew_Session("Travel_System_Centralized_Failure_Message") = sMsg
            End Set
        End Property

        ' Success Message
        Public Property SuccessMessage() As String
            Get
                ' Success text follows the same read, merge and store pattern under a third
                ' session key.
                Return CStr(ew_Session("Travel_System_Centralized_Success_Message"))
            End Get
            Set(ByVal v As String)
                Dim sMsg As String = Convert.ToString(ew_Session("Travel_System_Centralized_Success_Message"))
                ew_AddMessage(sMsg, v)
                ew_Session("Travel_System_Centralized_Success_Message") = sMsg
            End Set
        End Property

        ' Show message
        Public Sub ShowMessage()
            ' Each of the three messages passes through the Message_Showing hook with its type and
            ' is written in its own paragraph class. Its session key is cleared only inside the
            ' If, so a message is shown once. If the hook blanks the text, nothing is written and
            ' the stored text stays in session.
            Dim sMessage As String = Message
            Message_Showing(sMessage, "")
            If ew_NotEmpty(sMessage) Then
                ew_Write("<p class=""ewMessage"">" & sMessage & "</p>")
                ew_Session("Travel_System_Centralized_Message") = ""
            End If
            Dim sSuccessMessage As String = SuccessMessage
            Message_Showing(sSuccessMessage, "success")
            If ew_NotEmpty(sSuccessMessage) Then
                ew_Write("<p class=""ewSuccessMessage"">" & sSuccessMessage & "</p>")
                ew_Session("Travel_System_Centralized_Success_Message") = ""
            End If
            Dim sErrorMessage As String = FailureMessage
            Message_Showing(sErrorMessage, "failure")
            If ew_NotEmpty(sErrorMessage) Then
                ew_Write("<p class=""ewErrorMessage"">" & sErrorMessage & "</p>")
                ew_Session("Travel_System_Centralized_Failure_Message") = ""
            End If
        End Sub

        ' url
        Public ReadOnly Property PageUrl() As String
            Get
                ' Builds this page's URL with a trailing separator ready for more parameters. With
                ' tokens on and a table variable of T, the result is the current page followed by
                ' "?t=T&"; with tokens off it ends in "?" alone.
                PageUrl = ew_CurrentPage() & "?"
                If Client.UseTokenInUrl Then PageUrl &= "t=" & Client.TableVar & "&" ' Add page token
            End Get
        End Property

        ' Show Page Header
        Public Sub ShowPageHeader()
            ' Page_DataRendering receives the header by reference and may change or fill it before
            ' the emptiness check decides whether anything is written.
            Dim sHeader As String = PageHeader
            Page_DataRendering(sHeader)
            If ew_NotEmpty(sHeader) Then ' Header exists, display
                ew_Write("<p class=""aspnetmaker"">" & sHeader & "</p>")
            End If
        End Sub

        ' Show Page Footer
        Public Sub ShowPageFooter()
            Dim sFooter As String = PageFooter
            ' The footer goes through Page_DataRendered the same way, so that hook alone can add
            ' or suppress the footer text.
            Page_DataRendered(sFooter)
            If ew_NotEmpty(sFooter) Then ' Footer exists, display
                ew_Write("<p class=""aspnetmaker"">" & sFooter & "</p>")
            End If
        End Sub

        ' Validate page request
        Public Function IsPageRequest() As Boolean
            ' With URL tokens on, a request belongs to this page only when its t value equals
            ' Client.TableVar. The query string is checked after the posted form, so it wins when
            ' both are present: form t=A and query t=B with TableVar A gives False. No t in either
            ' place also gives False, and with tokens off every request is accepted.
            If Client.UseTokenInUrl Then
                Dim bPageRequest As Boolean = False
                If ObjForm IsNot Nothing Then
                    bPageRequest = (Client.TableVar = ObjForm.GetValue("t"))
                End If
                If ew_Get("t") <> "" Then
                    bPageRequest = (Client.TableVar = ew_Get("t"))
                End If
                Return bPageRequest
            Else
                Return True
            End If
        End Function

        ' Page ID
        Public ReadOnly Property AspNetPage() As Clientedit
            Get
                ' Casts the parent page stored by the constructor back to the concrete Clientedit
                ' type.
                Return CType(m_ParentPage, Clientedit)
            End Get
        End Property

        ''' <summary>
        ''' Client and Users are stored on the parent page, not on this object. The constructor's
        ''' create-if-missing checks therefore reuse instances already attached to the parent, and
        ''' Page_Terminate disposes those same instances.
        ''' </summary>
        Public Property Client() As cClient
            Get
                Return ParentPage.Client
            End Get
            Set(ByVal v As cClient)
                ParentPage.Client = v
            End Set
        End Property


        Public Property Users() As cUsers
            Get
                Return ParentPage.Users
            End Get
            Set(ByVal v As cUsers)
                ParentPage.Users = v
            End Set
        End Property

        ' Constructor
        Public Sub New(ByRef APage As AspNetMaker9_Travel_System_Centralized)
            ' The parent is stored first because the Client and Users accessors used a few lines
            ' below go through the parent page.
            m_ParentPage = APage
            m_Page = Me
            m_PageID = "edit"
            m_PageObjName = "Client_edit"
            m_PageObjTypeName = "cClient_edit"

            ' Table name (for backward compatibility only)
            If Me.Language Is Nothing Then
                ' A language object is created only if none is attached yet; Page_Main, RenderRow
                ' and ValidateForm read their phrases from it.
                Me.Language = New cLanguage(Me)
            End If
            If Client Is Nothing Then
                ' Created only when the parent does not already hold one, so a table object set up
                ' earlier in the request is reused rather than replaced.
                Client = New cClient(Me)
            End If
            If Users Is Nothing Then
                Users = New cUsers(Me)
            End If
            m_TableName = "Client"
            ' Table name and table object are fixed to Client here; Page_Init passes this table
            ' name when loading the user's permission level.
            m_Table = Client

            ' Table object (Client)
            CurrentTable = Client

            ' Open connection
            If Me.Conn Is Nothing Then
                ' A connection is created only if none exists; Page_Terminate disposes it.
                Me.Conn = New cConnection()
            End If
        End Sub

        ' Page_Init
        Public Sub Page_Init()

            ' Security
            Security = New cAdvancedSecurity(Me)
            ' Auto-login is tried once before giving up. For a user still not logged in, the
            ' current URL is saved so login can come back here, and the redirect in Page_Terminate
            ' ends the request, so the checks below do not run.
            If Not Security.IsLoggedIn() Then Security.AutoLogin()
            If Not Security.IsLoggedIn() Then
                Security.SaveLastUrl()
                Page_Terminate("login.aspx")
            End If
            ' Permission loading is bracketed by the TablePermission_Loading and
            ' TablePermission_Loaded hooks, and the login check is repeated after they run.
            Security.TablePermission_Loading()
            Security.LoadCurrentUserLevel(Me.TableName)
            Security.TablePermission_Loaded()
            If Not Security.IsLoggedIn() Then
                Security.SaveLastUrl()
                Page_Terminate("login.aspx")
            End If
            ' A logged-in user without edit permission on this table is sent to the Client list
            ' page instead of the login page.
            If Not Security.CanEdit Then
                Security.SaveLastUrl()
                Page_Terminate("Clientlist.aspx")
            End If
            Security.UserID_Loading()
            ' The user id is loaded only for a logged-in user, while both UserID hooks run either
            ' way.
            If Security.IsLoggedIn() Then Security.LoadUserID()
            Security.UserID_Loaded()

            ' Create form object
            ObjForm = New cFormObj

            ' The global page-loading hook runs only after security and the form object are ready,
            ' followed by this page's own Page_Load hook.
            ParentPage.Page_Loading()
            Page_Load()
        End Sub

        ' Page_Terminate
        Public Overloads Sub Dispose() Implements IDisposable.Dispose
            ' Dispose is Page_Terminate with no URL: it runs the unload hooks and releases the
            ' connection and table objects, but does not redirect.
            Page_Terminate("")
        End Sub

        ''' <summary>
        ''' Steps run in a fixed order: the unload hooks first, then Page_Redirecting, which may
        ''' change the target, then disposal of the connection, Client and Users, and last the
        ''' redirect. Because Response.Redirect ends the request, no code after a Page_Terminate
        ''' call that has a non-empty URL runs.
        ''' </summary>
        Public Sub Page_Terminate(ByVal url As String)

            ' Page Unload event
            Page_Unload()

            ' Global Page Unloaded event (in userfn9.vb)
            ParentPage.Page_Unloaded()

            ' Go to URL if specified
            Dim sRedirectUrl As String = url
            ' The hook gets the URL by reference, so it can turn an empty URL into a redirect or
            ' change or clear a given one.
            Page_Redirecting(sRedirectUrl)
            ' Resources are released before the redirect because Response.Redirect ends the
            ' request and anything placed after it would be skipped.
            Me.Conn.Dispose()
            Client.Dispose()
            Users.Dispose()

            ' Go to URL if specified
            If ew_NotEmpty(sRedirectUrl) Then
                ' Clearing drops any output already buffered, since Response.Buffer is on, so the
                ' browser receives only the redirect.
                System.Web.HttpContext.Current.Response.Clear()
                System.Web.HttpContext.Current.Response.Redirect(sRedirectUrl)
            End If
        End Sub

        ' Page Main
        Public Sub Page_Main()

            ' Load key from querystring
            If (ew_Get("ClientID") <> "") Then
                ' On first display the key comes from the query string; on a post back
                ' LoadFormValues also sets ClientID from the posted x_ClientID field.
                Client.ClientID.QueryStringValue = ew_Get("ClientID") ' Get from querystring
            End If

            ' Process form if post back
            If (ObjForm.GetValue("a_edit") <> "") Then
                ' A non-empty a_edit marks a post back, and its value becomes the action code; "U"
                ' is the update case handled below.
                Client.CurrentAction = ObjForm.GetValue("a_edit") ' Get form action
                LoadFormValues() ' Load form values

                ' Validate Form
                If Not ValidateForm() Then
                    ' On a validation failure the action is blanked, so the Select below matches
                    ' no case. Nothing is saved, the collected errors go to FailureMessage, and
                    ' the form is redrawn with the user's input restored.
                    Client.CurrentAction = "" ' Form error, reset action
                    FailureMessage = gsFormError
                    Client.EventCancelled = True ' Event cancelled
                    RestoreFormValues()
                End If
            Else
                ' Without a posted action, the page shows the stored record.
                Client.CurrentAction = "I" ' Default action is display
            End If

            ' Check if valid key
            If ew_Empty(Client.ClientID.CurrentValue) Then
                ' An empty key means there is no record to edit, so the user returns to the list
                ' before any database read.
                Page_Terminate("Clientlist.aspx") ' Invalid key, return to list
            End If

            ' Perform action based on action code
            Select Case Client.CurrentAction
                Case "I" ' Display form
                    ' When no row matches, the failure message is kept in session so the list page
                    ' can show it after the redirect.
                    If (Not LoadRow()) Then  ' Load record based on key
                        FailureMessage = Language.Phrase("NoRecord") ' No record found
                        Page_Terminate("Clientlist.aspx") ' No matching record, return to list
                    End If
                Case "U" ' Update
                    ' Set before EditRow runs, so the flag is already in place while the update
                    ' and its events execute.
                    Client.SendEmail = True ' Send email on update success
                    If (EditRow()) Then ' Update record based on key
                        SuccessMessage = Language.Phrase("UpdateSuccess") ' Update success
                        ' On success the user is redirected to Client.ReturnUrl, and this page
                        ' renders nothing further.
                        Page_Terminate(Client.ReturnUrl) ' Return to caller
                    Else
                        ' On failure the user's input is put back over the reloaded row, so the
                        ' form shows what they typed next to the error set by EditRow.
                        Client.EventCancelled = True ' Event cancelled
                        RestoreFormValues() ' Restore form values if update failed
                    End If
            End Select

            ' Render the record
            Client.RowType = EW_ROWTYPE_EDIT ' Render as Edit
            ' Attributes are reset just before rendering; RowType was set to edit on the line
            ' above, so RenderRow takes its edit branch, not the view branch.
            Client.ResetAttrs()
            RenderRow()
        End Sub

        ' Get upload files
        Public Sub GetUploadFiles()

            ' Get upload data
            Dim nOriginalIndex As Integer = ObjForm.Index
            ' The form index is saved and restored around the read of a_confirm at index 0, so a
            ' caller positioned on another form row is not disturbed.
            ObjForm.Index = 0
            Dim bConfirm As Boolean = ew_NotEmpty(ObjForm.GetValue("a_confirm"))
            ObjForm.Index = nOriginalIndex
        End Sub

        ' Load form values
        Public Sub LoadFormValues()

            ' Load from form
            If Not Client.CompanyID.FldIsDetailKey Then
                ' Each field is read from its posted name with an "x_" prefix unless it is flagged
                ' as a detail key, in which case its existing value is left as it was.
                Client.CompanyID.FormValue = ObjForm.GetValue("x_CompanyID")
            End If
            If Not Client.RegisteredFromApplicationID.FldIsDetailKey Then
                Client.RegisteredFromApplicationID.FormValue = ObjForm.GetValue("x_RegisteredFromApplicationID")
            End If
            If Not Client.ClientName.FldIsDetailKey Then
                Client.ClientName.FormValue = ObjForm.GetValue("x_ClientName")
            End If
            If Not Client.ClientCityID.FldIsDetailKey Then
                Client.ClientCityID.FormValue = ObjForm.GetValue("x_ClientCityID")
            End If
            If Not Client.ClientMail.FldIsDetailKey Then
                Client.ClientMail.FormValue = ObjForm.GetValue("x_ClientMail")
            End If
            If Not Client.RegisterDate.FldIsDetailKey Then
                Client.RegisterDate.FormValue = ObjForm.GetValue("x_RegisterDate")
                ' A date is converted back from its display form only when the field was actually
                ' posted. The format code (7 for RegisterDate, 11 for Date_Add and Date_Edit) is
                ' the same one the view rendering uses to format it.
                If ObjForm.HasValue("x_RegisterDate") Then Client.RegisterDate.CurrentValue = ew_UnformatDateTime(Client.RegisterDate.CurrentValue, 7)
            End If
            If Not Client.UserID.FldIsDetailKey Then
                Client.UserID.FormValue = ObjForm.GetValue("x_UserID")
            End If
            If Not Client.UserID_Add.FldIsDetailKey Then
                Client.UserID_Add.FormValue = ObjForm.GetValue("x_UserID_Add")
            End If
            If Not Client.Date_Add.FldIsDetailKey Then
                Client.Date_Add.FormValue = ObjForm.GetValue("x_Date_Add")
                If ObjForm.HasValue("x_Date_Add") Then Client.Date_Add.CurrentValue = ew_UnformatDateTime(Client.Date_Add.CurrentValue, 11)
            End If
            If Not Client.UserID_Edit.FldIsDetailKey Then
                Client.UserID_Edit.FormValue = ObjForm.GetValue("x_UserID_Edit")
            End If
            If Not Client.Date_Edit.FldIsDetailKey Then
                Client.Date_Edit.FormValue = ObjForm.GetValue("x_Date_Edit")
                If ObjForm.HasValue("x_Date_Edit") Then Client.Date_Edit.CurrentValue = ew_UnformatDateTime(Client.Date_Edit.CurrentValue, 11)
            End If
            If Not Client.ClientID.FldIsDetailKey Then
                Client.ClientID.FormValue = ObjForm.GetValue("x_ClientID")
            End If
        End Sub

        ' Restore form values
        Public Sub RestoreFormValues()
            ' The stored row is reloaded first and only then is each CurrentValue overwritten with
            ' the posted FormValue; the reverse order would let database values replace the user's
            ' input. Dates are unformatted with the same codes as in LoadFormValues.
            LoadRow()
            Client.CompanyID.CurrentValue = Client.CompanyID.FormValue
            Client.RegisteredFromApplicationID.CurrentValue = Client.RegisteredFromApplicationID.FormValue
            Client.ClientName.CurrentValue = Client.ClientName.FormValue
            Client.ClientCityID.CurrentValue = Client.ClientCityID.FormValue
            Client.ClientMail.CurrentValue = Client.ClientMail.FormValue
            Client.RegisterDate.CurrentValue = Client.RegisterDate.FormValue
            Client.RegisterDate.CurrentValue = ew_UnformatDateTime(Client.RegisterDate.CurrentValue, 7)
            Client.UserID.CurrentValue = Client.UserID.FormValue
            Client.UserID_Add.CurrentValue = Client.UserID_Add.FormValue
            Client.Date_Add.CurrentValue = Client.Date_Add.FormValue
            Client.Date_Add.CurrentValue = ew_UnformatDateTime(Client.Date_Add.CurrentValue, 11)
            Client.UserID_Edit.CurrentValue = Client.UserID_Edit.FormValue
            Client.Date_Edit.CurrentValue = Client.Date_Edit.FormValue
            Client.Date_Edit.CurrentValue = ew_UnformatDateTime(Client.Date_Edit.CurrentValue, 11)
            Client.ClientID.CurrentValue = Client.ClientID.FormValue
        End Sub

        ' Load row
        Public Function LoadRow() As Boolean
            Dim dr As SqlDataReader = Nothing

            ' Load Row
            Dim sFilter As String = Client.KeyFilter
            ' Row_Selecting receives the key filter by reference and may narrow or replace it
            ' before it becomes the CurrentFilter from which Client.SQL is built.
            Client.Row_Selecting(sFilter)
            Client.CurrentFilter = sFilter
            Dim sSql As String = Client.SQL
            Try
                dr = Conn.GetTempDataReader(sSql)
                ' No matching row gives False, and any exception from the query is also turned
                ' into False. Finally closes the temporary reader on every path, including the
                ' early returns.
                If Not dr.Read() Then Return False
                LoadRowValues(dr) ' Load row values
                Return True
            Catch
                Return False
            Finally
                Conn.CloseTempDataReader()
            End Try
        End Function

        ' Load row values from recordset
        Public Sub LoadRowValues(ByRef dr As SqlDataReader)
            ' A Nothing reader leaves every field value untouched.
            If dr Is Nothing Then
                Exit Sub
            End If

            ' Get the field contents
            Dim row As OrderedDictionary = Conn.GetRow(dr)
            ' Row_Selected receives the dictionary before the values are copied, so any entries it
            ' changes flow into the DbValue of the matching fields.
            Client.Row_Selected(row)
            Client.ClientID.DbValue = row("ClientID")
            Client.CompanyID.DbValue = row("CompanyID")
            Client.RegisteredFromApplicationID.DbValue = row("RegisteredFromApplicationID")
            Client.ClientName.DbValue = row("ClientName")
            Client.ClientCityID.DbValue = row("ClientCityID")
            Client.ClientMail.DbValue = row("ClientMail")
            Client.RegisterDate.DbValue = row("RegisterDate")
            Client.UserID.DbValue = row("UserID")
            Client.UserID_Add.DbValue = row("UserID_Add")
            Client.Date_Add.DbValue = row("Date_Add")
            Client.UserID_Edit.DbValue = row("UserID_Edit")
            Client.Date_Edit.DbValue = row("Date_Edit")
        End Sub

        ' Render row values based on field settings
        Public Sub RenderRow()

            ' Call Row_Rendering event
            Client.Row_Rendering()

            ' -----------
            '   View  Row
            ' -----------

            If (Client.RowType = EW_ROWTYPE_VIEW) Then ' View row

                ' CompanyID
                If ew_NotEmpty(Client.CompanyID.CurrentValue) Then
                    ' Each foreign key is shown through the same lookup pattern. The id is placed
                    ' in a filter, wrapped in parentheses and appended as a WHERE clause. If
                    ' ew_AdjustSql returns 5, the query becomes SELECT [Name_Unused] FROM
                    ' [dbo].[Company] WHERE ([CompanyID] = 5) ORDER BY [Name_Unused] Asc. The
                    ' first row's column becomes the ViewValue, no match shows the raw id, and an
                    ' empty id gives DBNull.
                    sFilterWrk = "[CompanyID] = " & ew_AdjustSql(Client.CompanyID.CurrentValue) & ""
                    sSqlWrk = "SELECT [Name_Unused] FROM [dbo].[Company]"
                    sWhereWrk = ""
                    ' sWhereWrk was cleared on the line above, so no AND is added in this block.
                    If sFilterWrk <> "" Then
                        If sWhereWrk <> "" Then sWhereWrk &= " AND "
                        sWhereWrk &= "(" & sFilterWrk & ")"
                    End If
                    If sWhereWrk <> "" Then sSqlWrk &= " WHERE " & sWhereWrk
                    sSqlWrk &= " ORDER BY [Name_Unused] Asc"
                    drWrk = Conn.GetTempDataReader(sSqlWrk)
                    If drWrk.Read Then
                        Client.CompanyID.ViewValue = drWrk("Name_Unused")
                    Else
                        Client.CompanyID.ViewValue = Client.CompanyID.CurrentValue
                    End If
                    Conn.CloseTempDataReader()
                Else
                    Client.CompanyID.ViewValue = System.DBNull.Value
                End If
                Client.CompanyID.ViewCustomAttributes = ""

                ' RegisteredFromApplicationID
                If ew_NotEmpty(Client.RegisteredFromApplicationID.CurrentValue) Then
                    ' Same lookup against the Application table keyed by ApplicationID, without an
                    ' ORDER BY, so with several matches the first row returned is used.
                    sFilterWrk = "[ApplicationID] = " & ew_AdjustSql(Client.RegisteredFromApplicationID.CurrentValue) & ""
                    sSqlWrk = "SELECT [ApplicationName] FROM [dbo].[Application]"
                    sWhereWrk = ""
                    If sFilterWrk <> "" Then
                        If sWhereWrk <> "" Then sWhereWrk &= " AND "
                        sWhereWrk &= "(" & sFilterWrk & ")"
                    End If
                    If sWhereWrk <> "" Then sSqlWrk &= " WHERE " & sWhereWrk
                    drWrk = Conn.GetTempDataReader(sSqlWrk)
                    If drWrk.Read Then
                        Client.RegisteredFromApplicationID.ViewValue = drWrk("ApplicationName")
                    Else
                        Client.RegisteredFromApplicationID.ViewValue = Client.RegisteredFromApplicationID.CurrentValue
                    End If
                    Conn.CloseTempDataReader()
                Else
                    Client.RegisteredFromApplicationID.ViewValue = System.DBNull.Value
                End If
                Client.RegisteredFromApplicationID.ViewCustomAttributes = ""

                ' ClientName
                Client.ClientName.ViewValue = Client.ClientName.CurrentValue
                Client.ClientName.ViewCustomAttributes = ""

                ' ClientCityID
                If ew_NotEmpty(Client.ClientCityID.CurrentValue) Then
                    ' City lookup keyed by CityID, also without an ORDER BY.
                    sFilterWrk = "[CityID] = " & ew_AdjustSql(Client.ClientCityID.CurrentValue) & ""
                    sSqlWrk = "SELECT [Name_Unused] FROM [dbo].[City]"
                    sWhereWrk = ""
                    If sFilterWrk <> "" Then
                        If sWhereWrk <> "" Then sWhereWrk &= " AND "
                        sWhereWrk &= "(" & sFilterWrk & ")"
                    End If
                    If sWhereWrk <> "" Then sSqlWrk &= " WHERE " & sWhereWrk
                    drWrk = Conn.GetTempDataReader(sSqlWrk)
                    If drWrk.Read Then
                        Client.ClientCityID.ViewValue = drWrk("Name_Unused")
                    Else
                        Client.ClientCityID.ViewValue = Client.ClientCityID.CurrentValue
                    End If
                    Conn.CloseTempDataReader()
                Else
                    Client.ClientCityID.ViewValue = System.DBNull.Value
                End If
                Client.ClientCityID.ViewCustomAttributes = ""

                ' ClientMail
                Client.ClientMail.ViewValue = Client.ClientMail.CurrentValue
                Client.ClientMail.ViewCustomAttributes = ""

                ' RegisterDate
                Client.RegisterDate.ViewValue = Client.RegisterDate.CurrentValue
                ' Display formatting uses code 7 here and code 11 for Date_Add and Date_Edit,
                ' matching the codes used when posted dates are unformatted.
                Client.RegisterDate.ViewValue = ew_FormatDateTime(Client.RegisterDate.ViewValue, 7)
                Client.RegisterDate.ViewCustomAttributes = ""

                ' UserID
                If ew_NotEmpty(Client.UserID.CurrentValue) Then
                    ' UserID, UserID_Add and UserID_Edit each look up FullName in Users by their
                    ' own id in turn, reusing the same scratch fields, so each block clears
                    ' sWhereWrk before building its clause.
                    sFilterWrk = "[UserID] = " & ew_AdjustSql(Client.UserID.CurrentValue) & ""
                    sSqlWrk = "SELECT [FullName] FROM [dbo].[Users]"
                    sWhereWrk = ""
                    If sFilterWrk <> "" Then
                        If sWhereWrk <> "" Then sWhereWrk &= " AND "
                        sWhereWrk &= "(" & sFilterWrk & ")"
                    End If
                    If sWhereWrk <> "" Then sSqlWrk &= " WHERE " & sWhereWrk
                    drWrk = Conn.GetTempDataReader(sSqlWrk)
                    If drWrk.Read Then
                        Client.UserID.ViewValue = drWrk("FullName")
                    Else
                        Client.UserID.ViewValue = Client.UserID.CurrentValue
                    End If
                    Conn.CloseTempDataReader()
                Else
                    Client.UserID.ViewValue = System.DBNull.Value
                End If
                Client.UserID.ViewCustomAttributes = ""

                ' UserID_Add
                If ew_NotEmpty(Client.UserID_Add.CurrentValue) Then
                    sFilterWrk = "[UserID] = " & ew_AdjustSql(Client.UserID_Add.CurrentValue) & ""
                    sSqlWrk = "SELECT [FullName] FROM [dbo].[Users]"
                    sWhereWrk = ""
                    If sFilterWrk <> "" Then
                        If sWhereWrk <> "" Then sWhereWrk &= " AND "
                        sWhereWrk &= "(" & sFilterWrk & ")"
                    End If
                    If sWhereWrk <> "" Then sSqlWrk &= " WHERE " & sWhereWrk
                    drWrk = Conn.GetTempDataReader(sSqlWrk)
                    If drWrk.Read Then
                        Client.UserID_Add.ViewValue = drWrk("FullName")
                    Else
                        Client.UserID_Add.ViewValue = Client.UserID_Add.CurrentValue
                    End If
                    Conn.CloseTempDataReader()
                Else
                    Client.UserID_Add.ViewValue = System.DBNull.Value
                End If
                Client.UserID_Add.ViewCustomAttributes = ""

                ' Date_Add
                Client.Date_Add.ViewValue = Client.Date_Add.CurrentValue
                Client.Date_Add.ViewValue = ew_FormatDateTime(Client.Date_Add.ViewValue, 11)
                Client.Date_Add.ViewCustomAttributes = ""

                ' UserID_Edit
                If ew_NotEmpty(Client.UserID_Edit.CurrentValue) Then
                    sFilterWrk = "[UserID] = " & ew_AdjustSql(Client.UserID_Edit.CurrentValue) & ""
                    sSqlWrk = "SELECT [FullName] FROM [dbo].[Users]"
                    sWhereWrk = ""
                    If sFilterWrk <> "" Then
                        If sWhereWrk <> "" Then sWhereWrk &= " AND "
                        sWhereWrk &= "(" & sFilterWrk & ")"
                    End If
                    If sWhereWrk <> "" Then sSqlWrk &= " WHERE " & sWhereWrk
                    drWrk = Conn.GetTempDataReader(sSqlWrk)
                    If drWrk.Read Then
                        Client.UserID_Edit.ViewValue = drWrk("FullName")
                    Else
                        Client.UserID_Edit.ViewValue = Client.UserID_Edit.CurrentValue
                    End If
                    Conn.CloseTempDataReader()
                Else
                    Client.UserID_Edit.ViewValue = System.DBNull.Value
                End If
                Client.UserID_Edit.ViewCustomAttributes = ""

                ' Date_Edit
                Client.Date_Edit.ViewValue = Client.Date_Edit.CurrentValue
                Client.Date_Edit.ViewValue = ew_FormatDateTime(Client.Date_Edit.ViewValue, 11)
                Client.Date_Edit.ViewCustomAttributes = ""

                ' CompanyID
                Client.CompanyID.LinkCustomAttributes = ""
                Client.CompanyID.HrefValue = ""
                Client.CompanyID.TooltipValue = ""

                ' RegisteredFromApplicationID
                Client.RegisteredFromApplicationID.LinkCustomAttributes = ""
                Client.RegisteredFromApplicationID.HrefValue = ""
                Client.RegisteredFromApplicationID.TooltipValue = ""

                ' ClientName
                Client.ClientName.LinkCustomAttributes = ""
                Client.ClientName.HrefValue = ""
                Client.ClientName.TooltipValue = ""

                ' ClientCityID
                Client.ClientCityID.LinkCustomAttributes = ""
                Client.ClientCityID.HrefValue = ""
                Client.ClientCityID.TooltipValue = ""

                ' ClientMail
                Client.ClientMail.LinkCustomAttributes = ""
                ' The mail link uses ViewValue when it is non-empty and CurrentValue otherwise,
                ' prefixed with mailto: and opened in a new window; during export it is converted
                ' to a full URL. A DBNull address gets an empty link.
                If Not IsDBNull(Client.ClientMail.CurrentValue) Then
                    Client.ClientMail.HrefValue = "mailto:" & IIf(ew_NotEmpty(Client.ClientMail.ViewValue), Convert.ToString(Client.ClientMail.ViewValue), Convert.ToString(Client.ClientMail.CurrentValue))
                    Client.ClientMail.LinkAttrs("target") = "_blank"
                    If Client.Export <> "" Then Client.ClientMail.HrefValue = ew_ConvertFullUrl(Convert.ToString(Client.ClientMail.HrefValue))
                Else
                    Client.ClientMail.HrefValue = ""
                End If
                Client.ClientMail.TooltipValue = ""

                ' RegisterDate
                Client.RegisterDate.LinkCustomAttributes = ""
                Client.RegisterDate.HrefValue = ""
                Client.RegisterDate.TooltipValue = ""

                ' UserID
                Client.UserID.LinkCustomAttributes = ""
                Client.UserID.HrefValue = ""
                Client.UserID.TooltipValue = ""

                ' UserID_Add
                Client.UserID_Add.LinkCustomAttributes = ""
                Client.UserID_Add.HrefValue = ""
                Client.UserID_Add.TooltipValue = ""

                ' Date_Add
                Client.Date_Add.LinkCustomAttributes = ""
                Client.Date_Add.HrefValue = ""
                Client.Date_Add.TooltipValue = ""

                ' UserID_Edit
                Client.UserID_Edit.LinkCustomAttributes = ""
                Client.UserID_Edit.HrefValue = ""
                Client.UserID_Edit.TooltipValue = ""

                ' Date_Edit
                Client.Date_Edit.LinkCustomAttributes = ""
                Client.Date_Edit.HrefValue = ""
                Client.Date_Edit.TooltipValue = ""

                ' -----------
                '   Edit Row
                ' -----------

            ElseIf (Client.RowType = EW_ROWTYPE_EDIT) Then ' Edit row

                ' RegisteredFromApplicationID
                Client.RegisteredFromApplicationID.EditCustomAttributes = ""

                ' Lookup filters
                sFilterWrk = ""

                ' Set up lookup SQL and connection
                sSqlWrk = "SELECT [ApplicationID], [ApplicationName] AS [DispFld], '' AS [Disp2Fld], '' AS [Disp3Fld], '' AS [Disp4Fld], '' AS [SelectFilterFld]" & " FROM [dbo].[Application]"
                ' Edit lookups select the key plus a display column aliased DispFld, padded with
                ' empty Disp2Fld to SelectFilterFld columns. The lookup filter is empty here, so
                ' no WHERE clause is added and every Application row is listed.
                sWhereWrk = ""
                If sFilterWrk <> "" Then
                    If sWhereWrk <> "" Then sWhereWrk &= " AND "
                    sWhereWrk &= "(" & sFilterWrk & ")"
                End If
                If sWhereWrk <> "" Then sSqlWrk &= " WHERE " & sWhereWrk
                ' A placeholder entry keyed "0" (empty) and "1" (the PleaseSelect phrase) is
                ' inserted at the front of the rows from GetRows. N Application rows therefore
                ' give a list of N+1 entries with the blank choice first, and that whole list
                ' becomes the EditValue.
                alwrk = Conn.GetRows(sSqlWrk)
                alwrk.Insert(0, New OrderedDictionary)
                CType(alwrk(0), OrderedDictionary).Add("0", "")
                CType(alwrk(0), OrderedDictionary).Add("1", Language.Phrase("PleaseSelect"))
                Client.RegisteredFromApplicationID.EditValue = alwrk

                ' ClientName
                Client.ClientName.EditCustomAttributes = ""
                ' Text values are HTML-encoded before being placed in the edit control.
                Client.ClientName.EditValue = ew_HtmlEncode(Client.ClientName.CurrentValue)

                ' ClientCityID
                Client.ClientCityID.EditCustomAttributes = ""

                ' Lookup filters
                sFilterWrk = ""

                ' Set up lookup SQL and connection
                sSqlWrk = "SELECT [CityID], [Name_Unused] AS [DispFld], '' AS [Disp2Fld], '' AS [Disp3Fld], '' AS [Disp4Fld], '' AS [SelectFilterFld]" & " FROM [dbo].[City]"
                sWhereWrk = ""
                If sFilterWrk <> "" Then
                    If sWhereWrk <> "" Then sWhereWrk &= " AND "
                    sWhereWrk &= "(" & sFilterWrk & ")"
                End If
                If sWhereWrk <> "" Then sSqlWrk &= " WHERE " & sWhereWrk
                ' The city list is built the same way, with the placeholder entry first and no
                ' WHERE clause.
                alwrk = Conn.GetRows(sSqlWrk)
                alwrk.Insert(0, New OrderedDictionary)
                CType(alwrk(0), OrderedDictionary).Add("0", "")
                CType(alwrk(0), OrderedDictionary).Add("1", Language.Phrase("PleaseSelect"))
                Client.ClientCityID.EditValue = alwrk

                ' ClientMail
                Client.ClientMail.EditCustomAttributes = ""
                Client.ClientMail.EditValue = ew_HtmlEncode(Client.ClientMail.CurrentValue)

                ' UserID
                Client.UserID.EditCustomAttributes = ""

                ' Lookup filters
                sFilterWrk = ""

                ' Set up lookup SQL and connection
                sSqlWrk = "SELECT [UserID], [FullName] AS [DispFld], '' AS [Disp2Fld], '' AS [Disp3Fld], '' AS [Disp4Fld], '' AS [SelectFilterFld]" & " FROM [dbo].[Users]"
                sWhereWrk = ""
                If sFilterWrk <> "" Then
                    If sWhereWrk <> "" Then sWhereWrk &= " AND "
                    sWhereWrk &= "(" & sFilterWrk & ")"
                End If
                ' Only the Users list passes its WHERE text through Users.AddUserIDFilter, and the
                ' text that comes back decides whether a WHERE clause is appended at all.
                sWhereWrk = Users.AddUserIDFilter(sWhereWrk) ' Call AddUserIDFilter
                If sWhereWrk <> "" Then sSqlWrk &= " WHERE " & sWhereWrk
                alwrk = Conn.GetRows(sSqlWrk)
                alwrk.Insert(0, New OrderedDictionary)
                CType(alwrk(0), OrderedDictionary).Add("0", "")
                CType(alwrk(0), OrderedDictionary).Add("1", Language.Phrase("PleaseSelect"))
                ' CompanyID, RegisterDate and the add and edit stamp fields get no EditValue in
                ' this branch; EditRow sets CompanyID, RegisterDate, UserID_Edit and Date_Edit
                ' itself when saving.
                Client.UserID.EditValue = alwrk

                ' CompanyID
                Client.CompanyID.HrefValue = ""

                ' RegisteredFromApplicationID
                Client.RegisteredFromApplicationID.HrefValue = ""

                ' ClientName
                Client.ClientName.HrefValue = ""

                ' ClientCityID
                Client.ClientCityID.HrefValue = ""

                ' ClientMail
                If Not IsDBNull(Client.ClientMail.CurrentValue) Then
                    ' Same mailto rule as the view branch, except that the encoded EditValue is
                    ' preferred over CurrentValue.
                    Client.ClientMail.HrefValue = "mailto:" & IIf(ew_NotEmpty(Client.ClientMail.EditValue), Convert.ToString(Client.ClientMail.EditValue), Convert.ToString(Client.ClientMail.CurrentValue))
                    Client.ClientMail.LinkAttrs("target") = "_blank"
                    If Client.Export <> "" Then Client.ClientMail.HrefValue = ew_ConvertFullUrl(Convert.ToString(Client.ClientMail.HrefValue))
                Else
                    Client.ClientMail.HrefValue = ""
                End If

                ' RegisterDate
                Client.RegisterDate.HrefValue = ""

                ' UserID
                Client.UserID.HrefValue = ""

                ' UserID_Add
                Client.UserID_Add.HrefValue = ""

                ' Date_Add
                Client.Date_Add.HrefValue = ""

                ' UserID_Edit
                Client.UserID_Edit.HrefValue = ""

                ' Date_Edit
                Client.Date_Edit.HrefValue = ""
            End If

            ' Set up field titles for add, edit and search rows
            If (Client.RowType = EW_ROWTYPE_ADD) OrElse (Client.RowType = EW_ROWTYPE_EDIT) OrElse (Client.RowType = EW_ROWTYPE_SEARCH) Then
                ' Field titles are set only for add, edit and search rows, which on this page
                ' means after the edit branch.
                Client.SetupFieldTitles()
            End If

            ' Call Row Rendered event
            If Client.RowType <> EW_ROWTYPE_AGGREGATEINIT Then
                ' Row_Rendered runs for every row type except aggregate initialisation.
                Client.Row_Rendered()
            End If
        End Sub

        ' Validate form
        Public Function ValidateForm() As Boolean

            ' Initialize
            gsFormError = ""
            ' The required fields are RegisteredFromApplicationID, ClientName, ClientCityID,
            ' ClientMail and UserID; each empty one adds the EnterRequiredField phrase with that
            ' field's caption to gsFormError.
            If ew_Empty(Client.RegisteredFromApplicationID.FormValue) Then ew_AddMessage(gsFormError, Language.Phrase("EnterRequiredField") & " - " & Client.RegisteredFromApplicationID.FldCaption)
            If ew_Empty(Client.ClientName.FormValue) Then ew_AddMessage(gsFormError, Language.Phrase("EnterRequiredField") & " - " & Client.ClientName.FldCaption)
            If ew_Empty(Client.ClientCityID.FormValue) Then ew_AddMessage(gsFormError, Language.Phrase("EnterRequiredField") & " - " & Client.ClientCityID.FldCaption)
            If ew_Empty(Client.ClientMail.FormValue) Then ew_AddMessage(gsFormError, Language.Phrase("EnterRequiredField") & " - " & Client.ClientMail.FldCaption)
            ' The e-mail format check runs separately from the required check, so one address can
            ' add both messages.
            If Not ew_CheckEmail(CStr(Client.ClientMail.FormValue)) Then ew_AddMessage(gsFormError, Client.ClientMail.FldErrMsg)
            If ew_Empty(Client.UserID.FormValue) Then ew_AddMessage(gsFormError, Language.Phrase("EnterRequiredField") & " - " & Client.UserID.FldCaption)

            ' Return validate result
            Dim bValid As Boolean = ew_Empty(gsFormError)

            ' Call Form_CustomValidate event
            Dim sFormCustomError As String = ""
            ' AndAlso runs Form_CustomValidate only when the built-in checks passed. Its error
            ' text is merged into gsFormError either way and stays empty when the hook is not
            ' called.
            bValid = bValid AndAlso Form_CustomValidate(sFormCustomError)
            ew_AddMessage(gsFormError, sFormCustomError)

            ' When this returns False, Page_Main copies gsFormError to FailureMessage and restores
            ' the form.
            Return bValid
        End Function

        ' Update record based on key values
        Public Function EditRow() As Boolean

            Dim bUpdateRow As Boolean = False
            Dim rsold As SqlDataReader = Nothing
            Dim rs As SqlDataReader = Nothing
            Dim rsnew As OrderedDictionary = New OrderedDictionary()
            Dim row As OrderedDictionary = Nothing
            Dim strFilter As String
            Dim sDbWhere, sDbDetailFilter, sDbMasterFilter As String

            ' Set up key filter
            strFilter = Client.KeyFilter
            ' Unlike LoadRow, no Row_Selecting hook is applied here: the key filter alone selects
            ' the row to update.
            Client.CurrentFilter = strFilter

            Dim sSql As String = Client.SQL
            Try
                ' A query failure puts the exception text in FailureMessage and returns False. A
                ' key that matches no row also returns False, but no message is set here.
                rsold = Conn.GetDataReader(sSql)
            Catch ex As Exception
                FailureMessage = ex.Message
                If rsold IsNot Nothing Then rsold.Close()
                Return False
            End Try
            If Not rsold.Read Then
                rsold.Close()
                Return False
            Else
                Try
                    ' row keeps the old values for the Row_Updating and Row_Updated hooks, while
                    ' rsnew collects only the columns to be written.
                    row = Conn.GetRow(rsold)

                    ' CompanyID
                    Client.CompanyID.DbValue = CurrentParentUserID()
                    ' CompanyID is taken from CurrentParentUserID on every save rather than from
                    ' the form. UserID_Add and Date_Add are never put in rsnew, so their stored
                    ' values are kept.
                    rsnew("CompanyID") = Client.CompanyID.DbValue

                    ' RegisteredFromApplicationID
                    Client.RegisteredFromApplicationID.SetDbValue(rsnew, Client.RegisteredFromApplicationID.CurrentValue, DBNull.Value, Client.RegisteredFromApplicationID.ReadOnly)

                    ' ClientName
                    Client.ClientName.SetDbValue(rsnew, Client.ClientName.CurrentValue, DBNull.Value, Client.ClientName.ReadOnly)

                    ' ClientCityID
                    Client.ClientCityID.SetDbValue(rsnew, Client.ClientCityID.CurrentValue, DBNull.Value, Client.ClientCityID.ReadOnly)

                    ' ClientMail
                    Client.ClientMail.SetDbValue(rsnew, Client.ClientMail.CurrentValue, DBNull.Value, Client.ClientMail.ReadOnly)

                    ' RegisterDate
                    Client.RegisterDate.DbValue = ew_CurrentDateTime()
                    ' RegisterDate is overwritten with the current date and time on every update,
                    ' just like Date_Edit.
                    rsnew("RegisterDate") = Client.RegisterDate.DbValue

                    ' UserID
                    Client.UserID.SetDbValue(rsnew, Client.UserID.CurrentValue, DBNull.Value, Client.UserID.ReadOnly)

                    ' UserID_Edit
                    Client.UserID_Edit.DbValue = CurrentUserID()
                    ' The editing user's id is stamped from CurrentUserID, whatever was posted in
                    ' x_UserID_Edit.
                    rsnew("UserID_Edit") = Client.UserID_Edit.DbValue

                    ' Date_Edit
                    Client.Date_Edit.DbValue = ew_CurrentDateTime()
                    rsnew("Date_Edit") = Client.Date_Edit.DbValue
                Catch ex As Exception
                    FailureMessage = ex.Message
                    rsold.Close()
                    Return False
                End Try
                ' The old reader is closed before the update runs.
                rsold.Close()

                ' Update current values
                If Client.Row_Updating(row, rsnew) Then
                    Try
                        If rsnew.Count > 0 Then
                            ' Success means at least one affected row. An empty rsnew, for example
                            ' after Row_Updating removed every entry, counts as success without
                            ' any database call.
                            bUpdateRow = Client.Update(rsnew) > 0 ' Update
                        Else
                            bUpdateRow = True ' No field to update
                        End If
                    Catch ex As Exception
                        FailureMessage = ex.Message
                        Return False
                    End Try
                Else
                    If Client.CancelMessage <> "" Then
                        FailureMessage = Client.CancelMessage
                        Client.CancelMessage = ""
                    Else
                        FailureMessage = Language.Phrase("UpdateCancelled")
                    End If
                    bUpdateRow = False
                End If

                ' Call Row_Updated event
                If bUpdateRow Then Client.Row_Updated(row, rsnew)
                ' Row_Updated runs only after a successful update, and the result decides whether
                ' Page_Main redirects or redraws the form.
                Return bUpdateRow
            End If
        End Function

        ' Page Load event
        Public Sub Page_Load()
        End Sub

        ' Page Unload event
        Public Sub Page_Unload()
        End Sub

        ' Page Redirecting event
        Public Sub Page_Redirecting(ByRef url As String)
        End Sub

        ' Message Showing event
        ' type = ""|"success"|"failure"
        Public Sub Message_Showing(ByRef msg As String, ByVal type As String)
        End Sub

        ' Page Data Rendering event
        Public Sub Page_DataRendering(ByRef header As String)
        End Sub

        ' Page Data Rendered event
        Public Sub Page_DataRendered(ByRef footer As String)
        End Sub

        ' Form Custom Validate event
        Public Function Form_CustomValidate(ByRef CustomError As String) As Boolean

            ' Return error message in CustomError
            Return True
        End Function
    End Class

End Class
