' Serves the edit form for one Currency record. Page_Load builds a cCurrency_edit object and runs
' its Page_Init, which checks login and edit permission, and then its Page_Main. Page_Main reads
' the key from the query string. A plain request (action "I") shows the stored row. A post
' carrying a_edit loads, validates and saves the posted values through EditRow (action "U").
' Messages survive a redirect in three session entries that the property setters add to and
' ShowMessage empties. Page_Terminate is the one exit: it runs the unload hooks, disposes the
' connection and table objects, and redirects when it is given a URL.
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Collections
Imports System.Collections.Specialized
Imports System.Web.UI.WebControls
Imports System.Diagnostics

Public Partial Class Currencyedit
    Inherits AspNetMaker9_Travel_System_Centralized

    ''' <summary>
    ''' Page object for the current request, created in Page_Load and disposed in Page_Unload.
    ''' </summary>
    Public Currency_edit As cCurrency_edit

    '
    ' Page_Load
    '
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The constructor attaches the shared language, table and connection objects, so they
        ' exist before Page_Init and Page_Main use them.
        Currency_edit = New cCurrency_edit(Me)
        CurrentPage = Currency_edit
        ' Page_Init runs the security checks and can redirect to the login or list page before any
        ' record is loaded.
        Currency_edit.Page_Init()

        ' Page main processing
        Response.Buffer = True
        ew_Header(False)
        ' Response.Buffer is set first so that output written before a later Page_Terminate
        ' redirect is still held on the server, where Response.Clear can discard it.
        Currency_edit.Page_Main()
    End Sub

    '
    ' Page_Unload
    '
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Dispose calls Page_Terminate with an empty URL, so unloading releases the objects but
        ' never redirects.
        If Currency_edit IsNot Nothing Then Currency_edit.Dispose()
    End Sub

    '
    ' Page class
    '
    Public Class cCurrency_edit
        Inherits AspNetMaker9_Travel_System_Centralized.AspNetMakerPage
        Implements IDisposable

        ' Used by system generated functions
        Private RsWrk As ArrayList

        ''' <summary>
        ''' Work fields shared by the user-name lookups in RenderRow, which reuse them for each
        ''' lookup rather than declaring locals.
        ''' </summary>
        Private drWrk As System.Data.Common.DbDataReader

        Private sSqlWrk As String

        Private sWhereWrk As String

        Private sFilterWrk As String

        Private arwrk() As String

        Private alwrk As ArrayList

        ''' <summary>
        ''' alwrk and odwrk hold the option list that RenderRow builds for the Show field.
        ''' </summary>
        Private odwrk As OrderedDictionary

        Private armultiwrk() As String

        ' Page header
        Public PageHeader As String = ""

        ' Page footer
        Public PageFooter As String = ""

        Public DbMasterFilter As String

        Public DbDetailFilter As String

        ' Message
        Public Property Message() As String
            Get
                Return ew_Session("Travel_System_Centralized_Message")
            End Get
            Set(ByVal value As String)
                ' The setter does not overwrite: the existing session text and the new value go
                ' through ew_AddMessage, and whatever msg holds afterwards is stored back. A
                ' pending message therefore stays until ShowMessage clears it.
                Dim msg As String = Convert.ToString(ew_Session("Travel_System_Centralized_Message"))
                ew_AddMessage(msg, value)
                ew_Session("Travel_System_Centralized_Message") = msg
            End Set
        End Property

        ' Failure message
        Public Property FailureMessage() As String
            Get
                Return ew_Session("Travel_System_Centralized_Failure_Message")
            End Get
            Set(ByVal value As String)
                ' Same merge-and-store pattern as Message, kept under its own session key so
                ' failures are shown with their own style.
                Dim msg As String = Convert.ToString(ew_Session("Travel_System_Centralized_Failure_Message"))
                ew_AddMessage(msg, value)
                ew_Session("Travel_System_Centralized_Failure_Message") = msg
            End Set
        End Property

        ' Success message
        Public Property SuccessMessage() As String
            Get
                Return ew_Session("Travel_System_Centralized_Success_Message")
            End Get
            Set(ByVal value As String)
                ' Same merge-and-store pattern, under the success key.
                Dim msg As String = Convert.ToString(ew_Session("Travel_System_Centralized_Success_Message"))
                ew_AddMessage(msg, value)
                ew_Session("Travel_System_Centralized_Success_Message") = msg
            End Set
        End Property

        ' Show message
        Public Sub ShowMessage()
            Dim sErrorMessage As String
            Dim sMessage As String = Message
            ' Message_Showing receives the text by reference and may change or blank it before the
            ' emptiness test. Blanking it both hides the message and leaves the session entry
            ' uncleared.
            Message_Showing(sMessage, "")
            If ew_NotEmpty(sMessage) Then ' Message in Session, display
                ew_Write("<p class=""ewMessage"">" & sMessage & "</p>")
                ' Clearing the entry after writing it means each message is shown once, on the
                ' first response that calls ShowMessage.
                ew_Session("Travel_System_Centralized_Message") = "" ' Clear message in Session
            End If

            ' Success message
            Dim sSuccessMessage As String = SuccessMessage
            ' The three kinds are handled alike, each with its own CSS class and session key, in
            ' the order general, success, failure.
            Message_Showing(sSuccessMessage, "success")
            If ew_NotEmpty(sSuccessMessage) Then ' Message in Session, display
                ew_Write("<p class=""ewSuccessMessage"">" & sSuccessMessage & "</p>")
                ew_Session("Travel_System_Centralized_Success_Message") = "" ' Clear message in Session
            End If

            ' Failure message
            sErrorMessage = FailureMessage
            Message_Showing(sErrorMessage, "failure")
            If ew_NotEmpty(sErrorMessage) Then ' Message in Session, display
                ew_Write("<p class=""ewErrorMessage"">" & sErrorMessage & "</p>")
                ew_Session("Travel_System_Centralized_Failure_Message") = "" ' Clear message in Session
            End If
        End Sub

        ' Page URL
        Public ReadOnly Property PageUrl() As String
            Get
                ' The result always ends in "?" or "&", so a caller can append "name=value"
                ' directly. With the token on and TableVar "X" it gives "page.aspx?t=X&".
                Dim sUrl As String = ew_CurrentPage() & "?"
                If Currency.UseTokenInUrl Then sUrl = sUrl & "t=" & Currency.TableVar & "&" ' Add page token
                Return sUrl
            End Get
        End Property

        ' Show Page Header
        Public Sub ShowPageHeader()
            Dim sHeader As String = PageHeader
            Page_DataRendering(sHeader)
            If ew_NotEmpty(sHeader) Then ew_Write("<p class=""aspnetmaker"">" & sHeader & "</p>")
        End Sub

        ' Show Page Footer
        Public Sub ShowPageFooter()
            Dim sFooter As String = PageFooter
            Page_DataRendered(sFooter)
            If ew_NotEmpty(sFooter) Then ew_Write("<p class=""aspnetmaker"">" & sFooter & "</p>")
        End Sub

        ' Validate page request
        Public Function IsPageRequest() As Boolean
            ' With URL tokens on, the request belongs to this page only if its "t" value equals
            ' Currency.TableVar. A query-string "t" is checked last and so overrides a posted one.
            If Currency.UseTokenInUrl Then
                Dim result As Boolean = False
                If ObjForm IsNot Nothing Then result = (Currency.TableVar = ObjForm.GetValue("t"))
                If ew_Get("t") <> "" Then result = (Currency.TableVar = ew_Get("t"))
                Return result
            Else
                ' Without tokens every request is accepted.
                Return True
            End If
        End Function

        ' ASP.NET page object
        Public ReadOnly Property AspNetPage() As Currencyedit
            Get
                ' m_ParentPage is stored as the base page type, so this cast exposes the concrete
                ' Currencyedit page.
                Return CType(m_ParentPage, Currencyedit)
            End Get
        End Property

        ' Currency
        Public Property Currency() As AspNetMaker9_Travel_System_Centralized.cCurrency
            Get
                ' Table objects live on the parent page, so every page object of the same request
                ' sees the same cCurrency and cUsers instances.
                Return ParentPage.Currency
            End Get
            Set(ByVal value As AspNetMaker9_Travel_System_Centralized.cCurrency)
                ParentPage.Currency = value
            End Set
        End Property

        ' Users
        Public Property Users() As AspNetMaker9_Travel_System_Centralized.cUsers
            Get
                Return ParentPage.Users
            End Get
            Set(ByVal value As AspNetMaker9_Travel_System_Centralized.cUsers)
                ParentPage.Users = value
            End Set
        End Property

        ' Page ID
        Public Sub New(ByRef APage As AspNetMaker9_Travel_System_Centralized)
            ' ByRef on APage does not matter here because the parameter is only read.
            m_ParentPage = APage
            m_Page = Me
            m_PageID = "edit"

            ' Page object name
            m_PageObjName = "Currency_edit"

            ' Page object type name
            m_PageObjTypeName = "cCurrency_edit"
            ' Initialize language object
            If Language Is Nothing Then
                ' Language, Currency, Users and Conn are created only when not already set, so
                ' objects made earlier in the request are reused rather than replaced.
                Language = New AspNetMaker9_Travel_System_Centralized.cLanguage(Me)
            End If

            ' Initialize table object
            If Currency Is Nothing Then
                Currency = New AspNetMaker9_Travel_System_Centralized.cCurrency(Me)
            End If
            ' Initialize other table object
            If Users Is Nothing Then
                Users = New AspNetMaker9_Travel_System_Centralized.cUsers(Me)
            End If

            ' Table name
            m_TableName = "Currency"

            ' Initialize Table object
            m_Table = Currency
            ' CurrentTable and m_Table both point at Currency, making it the table the base page
            ' acts on.
            CurrentTable = Currency
            ' Initialize connection object
            If Conn Is Nothing Then
                Conn = New AspNetMaker9_Travel_System_Centralized.cConnection()
            End If
        End Sub

        ' Initialize page
        Sub Page_Init()

            ' Security
            Security = New AspNetMaker9_Travel_System_Centralized.cAdvancedSecurity(Me)
            ' AutoLogin gets one chance to restore a session before the user is sent to
            ' login.aspx. SaveLastUrl records this address first, so the login page can return
            ' here.
            If Not Security.IsLoggedIn Then Security.AutoLogin()
            If Not Security.IsLoggedIn Then
                Security.SaveLastUrl()
                Page_Terminate("login.aspx")
            End If
            ' The table permission hooks run around LoadCurrentUserLevel, so overrides in them
            ' affect the CanEdit result checked below.
            Security.TablePermission_Loading()
            Security.LoadCurrentUserLevel(Me.TableName)
            Security.TablePermission_Loaded()
            ' Login is checked a second time after loading the user level, because that step can
            ' leave the user logged out.
            If Not Security.IsLoggedIn Then
                Security.SaveLastUrl()
                Page_Terminate("login.aspx")
            End If
            ' A logged-in user without edit rights goes back to Currencylist.aspx rather than to
            ' login.
            If Not Security.CanEdit Then
                Security.SaveLastUrl()
                Page_Terminate("Currencylist.aspx") ' No edit permission, return to list
            End If
            Security.UserID_Loading()
            ' The user ID is loaded only for a logged-in user. The loading and loaded hooks still
            ' run either way.
            If Security.IsLoggedIn Then Security.LoadUserID()
            Security.UserID_Loaded()

            ' Create form object
            ObjForm = New AspNetMaker9_Travel_System_Centralized.cFormObj()
            ' ObjForm must exist before these hooks and Page_Main, which read posted values
            ' through it.
            ParentPage.Page_Loading()
            Page_Load()

        End Sub

        '
        ' Page_Terminate
        '
        Public Sub Dispose() Implements IDisposable.Dispose
            Page_Terminate("")
        End Sub

        ''' <summary>
        ''' Steps run in a fixed order: unload hooks, then Page_Redirecting, which can rewrite or
        ''' blank the URL, then disposal, then the optional redirect. Nothing may touch Conn,
        ''' Currency or Users after this method.
        ''' </summary>
        Sub Page_Terminate(ByVal url As String)

            ' Page Unload event
            Page_Unload()

            ' Global Page Unloaded event
            ParentPage.Page_Unloaded()

            ' Exit
            Dim sPageUrl As String = url
            Page_Redirecting(sPageUrl)

            ' Clean up connection object
            Conn.Dispose()

            ' Clean up other objects
            Currency.Dispose()
            ' Currency and Users are disposed here even though they live on the parent page and
            ' are shared with it.
            Users.Dispose()
            ' Go to URL if specified
            If ew_NotEmpty(sPageUrl) Then
                ' Clear drops the buffered page output so only the redirect reaches the browser.
                ' Response.Redirect(url) also ends the response, so code after a redirecting
                ' Page_Terminate call does not run.
                System.Web.HttpContext.Current.Response.Clear()
                System.Web.HttpContext.Current.Response.Redirect(sPageUrl)
            End If
        End Sub ' Terminate page


        '
        ' Page Main
        ' - Entry point of page
        '
        Public Sub Page_Main()

            ' Load key from query string
            If ew_Get("CurrencyID") <> "" Then
                ' The key comes from the query string on every request. On a post, LoadFormValues
                ' can replace it with the hidden x_CurrencyID value.
                Currency.CurrencyID.QueryStringValue = ew_Get("CurrencyID") ' Get from query string
            End If
            ' A posted a_edit value selects the action, normally "U". Without it the page only
            ' displays the record.
            If ObjForm.GetValue("a_edit") <> "" Then
                Currency.CurrentAction = ObjForm.GetValue("a_edit") ' Get action
                LoadFormValues() ' Load form values

                ' Validate form
                If Not ValidateForm() Then
                    ' After a validation failure the action is blanked, so the Select below
                    ' matches no case. Nothing is loaded or saved, and the form is shown again
                    ' with the posted values.
                    Currency.CurrentAction = "" ' Form error, reset action
                    FailureMessage = gsFormError
                    Currency.EventCancelled = True ' Event cancelled
                    RestoreFormValues() ' Restore form values
                End If
            Else
                Currency.CurrentAction = "I" ' Display record
            End If

            ' Check parameters
            If ew_Empty(Currency.CurrencyID.CurrentValue) Then
                ' The key is tested after LoadFormValues, so both the query-string and the posted
                ' source count. With neither, the user is sent to the list.
                Page_Terminate("Currencylist.aspx") ' Invalid key, return to list
            End If

            ' Perform action based on action code
            Select Case Currency.CurrentAction
                Case "I" ' Get a record to display
                    ' A key with no matching row sets a failure message that survives the redirect
                    ' in session and appears on the list page.
                    If Not LoadRow() Then ' Load record based on key
                        FailureMessage = Language.Phrase("NoRecord") ' Set no record message
                        Page_Terminate("Currencylist.aspx") ' No matching record, return to list
                    End If
                Case "U" ' Update
                    ' SendEmail is set before EditRow so the table's update handling can see it.
                    Currency.SendEmail = True ' Send email on update success
                    If EditRow() Then ' Update record based on key
                        SuccessMessage = Language.Phrase("UpdateSuccess") ' Update success
                        ' On success the user goes to Currency.ReturnUrl. The success message
                        ' waits in session for that page.
                        Dim sReturnUrl As String = Currency.ReturnUrl
                        Page_Terminate(sReturnUrl) ' Return to caller
                    Else
                        ' On a failed update the page renders again with the user's input, and
                        ' FailureMessage already holds the reason EditRow set.
                        Currency.EventCancelled = True ' Event cancelled
                        RestoreFormValues() ' Restore form values if update failed
                    End If
            End Select

            ' Render row
            Currency.RowType = EW_ROWTYPE_EDIT ' Render as Edit
            ' ResetAttrs clears earlier attribute settings before RenderRow fills the edit
            ' attributes again.
            Currency.ResetAttrs()
            RenderRow()
        End Sub

        ' Get upload files
        Sub GetUploadFiles()

            ' Process confirm
            Dim nIndex As Integer = ObjForm.Index
            ' ObjForm.Index is saved and restored around reading a_confirm at index 0, so the
            ' caller's form position is unchanged.
            ObjForm.Index = 0
            Dim bValidate As Boolean = ew_NotEmpty(ObjForm.GetValue("a_confirm"))
            ObjForm.Index = nIndex
        End Sub

        ' Load form values
        Sub LoadFormValues()

            ' Load from form
            If Not Currency.Name_Unused.FldIsDetailKey Then
                Currency.Name_Unused.FormValue = ObjForm.GetValue("x_Name_Unused")
            End If
            If Not Currency.ISO_Name.FldIsDetailKey Then
                Currency.ISO_Name.FormValue = ObjForm.GetValue("x_ISO_Name")
            End If
            If Not Currency.Symbol.FldIsDetailKey Then
                Currency.Symbol.FormValue = ObjForm.GetValue("x_Symbol")
            End If
            If Not Currency.Show.FldIsDetailKey Then
                Currency.Show.FormValue = ObjForm.GetValue("x_Show")
            End If
            If Not Currency.UserID_Add.FldIsDetailKey Then
                Currency.UserID_Add.FormValue = ObjForm.GetValue("x_UserID_Add")
            End If
            If Not Currency.Date_Add.FldIsDetailKey Then
                Currency.Date_Add.FormValue = ObjForm.GetValue("x_Date_Add")
                ' The date is converted with format 11 only when the field was actually posted. A
                ' missing field is left as is.
                If ObjForm.HasValue("x_Date_Add") Then
                    Currency.Date_Add.CurrentValue = ew_UnformatDateTime(Currency.Date_Add.CurrentValue, 11)
                End If
            End If
            If Not Currency.UserID_Edit.FldIsDetailKey Then
                Currency.UserID_Edit.FormValue = ObjForm.GetValue("x_UserID_Edit")
            End If
            If Not Currency.Date_Edit.FldIsDetailKey Then
                Currency.Date_Edit.FormValue = ObjForm.GetValue("x_Date_Edit")
                If ObjForm.HasValue("x_Date_Edit") Then
                    Currency.Date_Edit.CurrentValue = ew_UnformatDateTime(Currency.Date_Edit.CurrentValue, 11)
                End If
            End If
            If Not Currency.CurrencyID.FldIsDetailKey Then
                Currency.CurrencyID.FormValue = ObjForm.GetValue("x_CurrencyID")
            End If
        End Sub

        ' Restore form values
        Sub RestoreFormValues()
            ' LoadRow runs first so fields absent from the form keep their database values. The
            ' posted values then overwrite the rest, letting the user see their input after an
            ' error.
            LoadRow()
            Currency.Name_Unused.CurrentValue = Currency.Name_Unused.FormValue
            Currency.ISO_Name.CurrentValue = Currency.ISO_Name.FormValue
            Currency.Symbol.CurrentValue = Currency.Symbol.FormValue
            Currency.Show.CurrentValue = Currency.Show.FormValue
            Currency.UserID_Add.CurrentValue = Currency.UserID_Add.FormValue
            Currency.Date_Add.CurrentValue = Currency.Date_Add.FormValue
            ' The raw form text was just assigned, so the date is converted with format 11 again,
            ' as in LoadFormValues.
            Currency.Date_Add.CurrentValue = ew_UnformatDateTime(Currency.Date_Add.CurrentValue, 11)
            Currency.UserID_Edit.CurrentValue = Currency.UserID_Edit.FormValue
            Currency.Date_Edit.CurrentValue = Currency.Date_Edit.FormValue
            Currency.Date_Edit.CurrentValue = ew_UnformatDateTime(Currency.Date_Edit.CurrentValue, 11)
            Currency.CurrencyID.CurrentValue = Currency.CurrencyID.FormValue
        End Sub

        ' Load row based on key values
        Function LoadRow() As Boolean
            Dim rs As SqlDataReader = Nothing
            ' Row_Selecting receives the key filter by reference and may narrow or replace it
            ' before it becomes CurrentFilter.
            Dim sFilter As String = Currency.KeyFilter
            Currency.Row_Selecting(sFilter)

            ' Load SQL based on filter
            Currency.CurrentFilter = sFilter
            ' Currency.SQL is read after CurrentFilter is set, so the query includes the filter.
            Dim sSql As String = Currency.SQL
            Try
                ' Any exception while reading counts as "no record", so the caller cannot tell a
                ' database error from a missing row.
                rs = Conn.GetTempDataReader(sSql)
                If rs.Read Then
                    LoadRowValues(rs) ' Load row values
                    Return True
                Else
                    Return False
                End If
            Catch
                Return False
            Finally
                ' The temporary reader is closed on every path, including after the Return True
                ' above.
                Conn.CloseTempDataReader()
            End Try
        End Function

        ' Load row values from resultset
        Sub LoadRowValues(ByRef dr As SqlDataReader)
            Dim rs As OrderedDictionary
            ' A Nothing reader leaves all field values unchanged.
            If dr Is Nothing Then
                Return
            End If
            ' The row is copied into an OrderedDictionary before Row_Selected, so that hook can
            ' change values before they reach the fields.
            rs = Conn.GetRow(dr)

            ' Call Row Selected event
            Currency.Row_Selected(rs)
            Currency.CurrencyID.DbValue = rs("CurrencyID")
            Currency.Name_Unused.DbValue = rs("Name_Unused")
            Currency.ISO_Name.DbValue = rs("ISO_Name")
            Currency.Symbol.DbValue = rs("Symbol")
            ' Show is normalised to the strings "1" or "0". RenderRow compares against "1" and
            ' offers "1"/"0" options, so both depend on this.
            Currency.Show.DbValue = IIf(ew_ConvertToBool(rs("Show")), "1", "0")
            Currency.UserID_Add.DbValue = rs("UserID_Add")
            Currency.Date_Add.DbValue = rs("Date_Add")
            Currency.UserID_Edit.DbValue = rs("UserID_Edit")
            Currency.Date_Edit.DbValue = rs("Date_Edit")
        End Sub

        ' Render row values based on field settings
        Sub RenderRow()
            ' Call Row_Rendering event
            Currency.Row_Rendering()

            '
            '  View  Row
            '

            If Currency.RowType = EW_ROWTYPE_VIEW Then ' View row

                ' Name_Unused
                Currency.Name_Unused.ViewValue = Currency.Name_Unused.CurrentValue
                ' The view branch only runs when RowType is EW_ROWTYPE_VIEW. Page_Main sets
                ' EW_ROWTYPE_EDIT before calling RenderRow.
                Currency.Name_Unused.ViewCustomAttributes = ""

                ' ISO_Name
                Currency.ISO_Name.ViewValue = Currency.ISO_Name.CurrentValue
                Currency.ISO_Name.ViewCustomAttributes = ""

                ' Symbol
                Currency.Symbol.ViewValue = Currency.Symbol.CurrentValue
                Currency.Symbol.ViewCustomAttributes = ""

                ' Show
                If Convert.ToString(Currency.Show.CurrentValue) = "1" Then
                    ' An empty tag caption falls back to "Y" for "1" and "N" for every other
                    ' value, including an empty one.
                    Currency.Show.ViewValue = IIf(Not (Currency.Show.FldTagCaption(1) = ""), Currency.Show.FldTagCaption(1), "Y")
                Else
                    Currency.Show.ViewValue = IIf(Not (Currency.Show.FldTagCaption(2) = ""), Currency.Show.FldTagCaption(2), "N")
                End If
                Currency.Show.ViewCustomAttributes = ""

                ' UserID_Add
                If ew_NotEmpty(Currency.UserID_Add.CurrentValue) Then
                    ' Example: UserID_Add 5 gives the filter "[UserID] = 5". Joined below, the
                    ' query is "SELECT [FullName] FROM [dbo].[Users] WHERE ([UserID] = 5)".
                    sFilterWrk = "[UserID] = " & ew_AdjustSql(Currency.UserID_Add.CurrentValue) & ""
                    sSqlWrk = "SELECT [FullName] FROM [dbo].[Users]"
                    sWhereWrk = ""
                    If (sFilterWrk <> "") Then
                        ' The AND join is kept for a second condition. With only the one filter
                        ' here, the clause is that filter in parentheses.
                        If (sWhereWrk <> "") Then sWhereWrk = sWhereWrk & " AND "
                        sWhereWrk = sWhereWrk & "(" & sFilterWrk & ")"
                    End If
                    If (sWhereWrk <> "") Then
                        sSqlWrk = sSqlWrk & " WHERE " & sWhereWrk
                    End If
                    drWrk = Conn.GetTempDataReader(sSqlWrk)
                    ' A match shows the user's full name. With no matching user, the raw ID is
                    ' shown instead.
                    If drWrk.Read() Then
                        Currency.UserID_Add.ViewValue = drWrk("FullName")
                    Else
                        Currency.UserID_Add.ViewValue = Currency.UserID_Add.CurrentValue
                    End If
                    ' The reader is closed before the next lookup reuses drWrk.
                    Conn.CloseTempDataReader()
                Else
                    ' An empty user ID shows DBNull, with no database call.
                    Currency.UserID_Add.ViewValue = System.DBNull.Value
                End If
                Currency.UserID_Add.ViewCustomAttributes = ""

                ' Date_Add
                Currency.Date_Add.ViewValue = Currency.Date_Add.CurrentValue
                ' Format 11 is the same code LoadFormValues uses to convert the posted date back,
                ' so display and input agree.
                Currency.Date_Add.ViewValue = ew_FormatDateTime(Currency.Date_Add.ViewValue, 11)
                Currency.Date_Add.ViewCustomAttributes = ""

                ' UserID_Edit
                If ew_NotEmpty(Currency.UserID_Edit.CurrentValue) Then
                    ' Same full-name lookup as UserID_Add, for the last editor.
                    sFilterWrk = "[UserID] = " & ew_AdjustSql(Currency.UserID_Edit.CurrentValue) & ""
                    sSqlWrk = "SELECT [FullName] FROM [dbo].[Users]"
                    sWhereWrk = ""
                    If (sFilterWrk <> "") Then
                        If (sWhereWrk <> "") Then sWhereWrk = sWhereWrk & " AND "
                        sWhereWrk = sWhereWrk & "(" & sFilterWrk & ")"
                    End If
                    If (sWhereWrk <> "") Then
                        sSqlWrk = sSqlWrk & " WHERE " & sWhereWrk
                    End If
                    drWrk = Conn.GetTempDataReader(sSqlWrk)
                    If drWrk.Read() Then
                        Currency.UserID_Edit.ViewValue = drWrk("FullName")
                    Else
                        Currency.UserID_Edit.ViewValue = Currency.UserID_Edit.CurrentValue
                    End If
                    Conn.CloseTempDataReader()
                Else
                    Currency.UserID_Edit.ViewValue = System.DBNull.Value
                End If
                Currency.UserID_Edit.ViewCustomAttributes = ""

                ' Date_Edit
                Currency.Date_Edit.ViewValue = Currency.Date_Edit.CurrentValue
                ' Converted with the same format 11 as Date_Add.
                Currency.Date_Edit.ViewValue = ew_FormatDateTime(Currency.Date_Edit.ViewValue, 11)
                Currency.Date_Edit.ViewCustomAttributes = ""

                ' Name_Unused
                Currency.Name_Unused.LinkCustomAttributes = ""
                Currency.Name_Unused.HrefValue = ""
                Currency.Name_Unused.TooltipValue = ""

                ' ISO_Name
                Currency.ISO_Name.LinkCustomAttributes = ""
                Currency.ISO_Name.HrefValue = ""
                Currency.ISO_Name.TooltipValue = ""

                ' Symbol
                Currency.Symbol.LinkCustomAttributes = ""
                Currency.Symbol.HrefValue = ""
                Currency.Symbol.TooltipValue = ""

                ' Show
                Currency.Show.LinkCustomAttributes = ""
                Currency.Show.HrefValue = ""
                Currency.Show.TooltipValue = ""

                ' UserID_Add
                Currency.UserID_Add.LinkCustomAttributes = ""
                Currency.UserID_Add.HrefValue = ""
                Currency.UserID_Add.TooltipValue = ""

                ' Date_Add
                Currency.Date_Add.LinkCustomAttributes = ""
                Currency.Date_Add.HrefValue = ""
                Currency.Date_Add.TooltipValue = ""

                ' UserID_Edit
                Currency.UserID_Edit.LinkCustomAttributes = ""
                Currency.UserID_Edit.HrefValue = ""
                Currency.UserID_Edit.TooltipValue = ""

                ' Date_Edit
                Currency.Date_Edit.LinkCustomAttributes = ""
                Currency.Date_Edit.HrefValue = ""
                Currency.Date_Edit.TooltipValue = ""

                '
                '  Edit Row
                '

            ElseIf Currency.RowType = EW_ROWTYPE_EDIT Then ' Edit row

                ' Name_Unused
                Currency.Name_Unused.EditCustomAttributes = ""
                ' Edit values are HTML-encoded because they end up inside form input markup.
                Currency.Name_Unused.EditValue = ew_HtmlEncode(Currency.Name_Unused.CurrentValue)

                ' ISO_Name
                Currency.ISO_Name.EditCustomAttributes = ""
                Currency.ISO_Name.EditValue = ew_HtmlEncode(Currency.ISO_Name.CurrentValue)

                ' Symbol
                Currency.Symbol.EditCustomAttributes = ""
                Currency.Symbol.EditValue = ew_HtmlEncode(Currency.Symbol.CurrentValue)

                ' Show
                Currency.Show.EditCustomAttributes = ""
                ' Each option is an OrderedDictionary whose key "0" holds the stored value and key
                ' "1" the caption. Its "1"/"0" values match the strings LoadRowValues produces.
                alwrk = New ArrayList
                odwrk = New OrderedDictionary
                odwrk.Add("0", "1")
                ' Missing tag captions fall back to "Yes" and "No" here, unlike the "Y"/"N" of the
                ' view branch.
                odwrk.Add("1", IIf(ew_NotEmpty(Currency.Show.FldTagCaption(1)), Currency.Show.FldTagCaption(1), "Yes"))
                alwrk.Add(odwrk)
                odwrk = New OrderedDictionary
                odwrk.Add("0", "0")
                odwrk.Add("1", IIf(ew_NotEmpty(Currency.Show.FldTagCaption(2)), Currency.Show.FldTagCaption(2), "No"))
                alwrk.Add(odwrk)
                Currency.Show.EditValue = alwrk

                ' Name_Unused
                Currency.Name_Unused.HrefValue = ""

                ' ISO_Name
                Currency.ISO_Name.HrefValue = ""

                ' Symbol
                Currency.Symbol.HrefValue = ""

                ' Show
                Currency.Show.HrefValue = ""

                ' UserID_Add
                Currency.UserID_Add.HrefValue = ""

                ' Date_Add
                Currency.Date_Add.HrefValue = ""

                ' UserID_Edit
                Currency.UserID_Edit.HrefValue = ""

                ' Date_Edit
                Currency.Date_Edit.HrefValue = ""
            End If
            ' Field titles are set for input rows only: add, edit or search.
            If Currency.RowType = EW_ROWTYPE_ADD OrElse _
                Currency.RowType = EW_ROWTYPE_EDIT OrElse _
                Currency.RowType = EW_ROWTYPE_SEARCH Then ' Add / Edit / Search row
                Currency.SetupFieldTitles()
            End If

            ' Call Row Rendered event
            If Not (Currency.RowType = EW_ROWTYPE_AGGREGATEINIT) Then
                ' Row_Rendered runs for every row type except EW_ROWTYPE_AGGREGATEINIT.
                Currency.Row_Rendered()
            End If
        End Sub

        ' Validate form
        Function ValidateForm() As Boolean
            ' Initialize form error message
            gsFormError = ""

            ' Check if validation required
            If Not EW_SERVER_VALIDATE Then
                ' With server validation switched off, the method returns without calling
                ' Form_CustomValidate.
                Return (ew_Empty(gsFormError))
            End If
            ' The result starts as True and is ANDed with each check. A single failure makes it
            ' False.
            ValidateForm = True
            Dim sFormError As String
            ' Return validate result
            ValidateForm = ValidateForm And ew_Empty(gsFormError)

            ' Call Form_CustomValidate event
            sFormError = ""
            ' Form_CustomValidate can veto the save and return its text in sFormError. That text
            ' is merged into gsFormError, which Page_Main turns into FailureMessage.
            ValidateForm = ValidateForm And Form_CustomValidate(sFormError)
            ew_AddMessage(gsFormError, sFormError)

            Return ValidateForm
        End Function

        ' Update record based on key values
        Function EditRow() As Boolean
            ' EditRow starts as False, so any early Return leaves the update reported as failed.
            EditRow = False
            Dim rs As SqlDataReader = Nothing
            Dim rsnew As OrderedDictionary = Nothing
            Dim rsold As OrderedDictionary = Nothing

            ' Load the record to update
            Dim sFilter As String = Currency.KeyFilter
            Currency.CurrentFilter = sFilter
            Dim sSql As String = Currency.SQL
            Try
                ' A plain data reader is used here, so each exit path below closes rs itself.
                rs = Conn.GetDataReader(sSql)
            Catch ex As Exception
                FailureMessage = ex.Message
                If rs IsNot Nothing Then rs.Close()
                Return False
            End Try
            ' No row for the key means it was removed since the form loaded, and the update fails
            ' without a message.
            If Not rs.Read Then
                rs.Close()
                Return False
            End If
            rsnew = New OrderedDictionary
            Try
                ' Get old row
                rsold = Conn.GetRow(rs)

                ' Field Name_Unused
                Currency.Name_Unused.SetDbValue(rsnew, Currency.Name_Unused.CurrentValue, System.DBNull.Value, Currency.Name_Unused.ReadOnly)

                ' Field ISO_Name
                Currency.ISO_Name.SetDbValue(rsnew, Currency.ISO_Name.CurrentValue, System.DBNull.Value, Currency.ISO_Name.ReadOnly)

                ' Field Symbol
                Currency.Symbol.SetDbValue(rsnew, Currency.Symbol.CurrentValue, System.DBNull.Value, Currency.Symbol.ReadOnly)

                ' Field Show
                Currency.Show.SetDbValue(rsnew, If(Currency.Show.CurrentValue <> "" AndAlso Not IsDBNull(Currency.Show.CurrentValue), True, False), System.DBNull.Value, Currency.Show.ReadOnly)

                ' Field UserID_Edit
                Currency.UserID_Edit.DbValue = CurrentUserID()
                ' The editor ID and the edit time are put into rsnew directly, bypassing
                ' SetDbValue, so every save that reaches Update writes them. UserID_Add and
                ' Date_Add are never added here, so posted values for them do not change the
                ' stored row.
                rsnew("UserID_Edit") = Currency.UserID_Edit.DbValue

                ' Field Date_Edit
                Currency.Date_Edit.DbValue = ew_CurrentDateTime()
                rsnew("Date_Edit") = Currency.Date_Edit.DbValue
            Catch ex As Exception
                FailureMessage = ex.Message
                rs.Close()
                Return False
            End Try
            ' The reader is closed before the update hooks and Update run.
            rs.Close()

            ' Call Row Update Event
            If Currency.Row_Updating(rsold, rsnew) Then
                ' An empty rsnew counts as success without a database call. Otherwise success
                ' means Update reports at least one affected row.
                If rsnew.Count > 0 Then
                    Try
                        EditRow = Currency.Update(rsnew) > 0
                    Catch ex As Exception
                        ' An exception from Update becomes the failure message, and Row_Updated is
                        ' skipped.
                        FailureMessage = ex.Message
                        Return False
                    End Try
                Else
                    EditRow = True
                End If
            Else
                If Currency.CancelMessage <> "" Then
                    FailureMessage = Currency.CancelMessage
                    Currency.CancelMessage = ""
                Else
                    FailureMessage = Language.Phrase("UpdateCancelled")
                End If
                EditRow = False
            End If

            ' Call Row_Updated event
            If EditRow Then
                ' Row_Updated runs only after a successful update, with the same old and new
                ' values Row_Updating saw.
                Currency.Row_Updated(rsold, rsnew)
            End If
            Return EditRow
        End Function

        ' Page Load event
        Sub Page_Load()
        End Sub

        ' Page Unload event
        Sub Page_Unload()
        End Sub

        ' Page Redirecting event
        Sub Page_Redirecting(ByRef url As String)
        End Sub

        ' Message Showing event
        ' type = ''|'success'|'failure'
        Sub Message_Showing(ByRef msg As String, ByVal type As String)
        End Sub

        ' Page Data Rendering event
        Sub Page_DataRendering(ByRef header As String)
        End Sub

        ' Page Data Rendered event
        Sub Page_DataRendered(ByRef footer As String)
        End Sub

        ' Form Custom Validate event
        Function Form_CustomValidate(ByRef CustomError As String) As Boolean
            ' Return error message in CustomError
            Form_CustomValidate = True
        End Function
    End Class
End Class
