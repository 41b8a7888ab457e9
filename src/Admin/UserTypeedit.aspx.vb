Imports System.Data.SqlClient
Imports System.Collections.Specialized

Public Partial Class UserTypeedit
    Inherits AspNetMaker9_Travel_System_Centralized

    ''' <summary>
    ''' Holds the page object built in Page_Load; Page_Unload disposes it only when it was created.
    ''' </summary>
    Public UserType_edit As cUserType_edit

    '
    ' Page_Load
    '
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The constructor takes this host page as its parent and creates the language, table and
        ' connection objects only when none exist yet.
        UserType_edit = New cUserType_edit(Me)
        ' Assigned before Page_Init runs, so it is already in place during the security checks and
        ' the load events that Page_Init triggers.
        CurrentPage = UserType_edit
        ' Page_Init must run before Page_Main because it creates Security and ObjForm, which
        ' Page_Main reads, and it may end the request with a redirect to the login or list page.
        UserType_edit.Page_Init()

        ' Page main processing
        Response.Buffer = True
        ew_Header(False)
        UserType_edit.Page_Main()
    End Sub

    '
    ' Page_Unload
    '
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Dispose calls Page_Terminate with an empty URL, so the unload hooks run and the
        ' connection and table object are released without any redirect.
        If UserType_edit IsNot Nothing Then UserType_edit.Dispose()
    End Sub

    '
    ' Page class
    '
    Public Class cUserType_edit
        Inherits AspNetMaker9_Travel_System_Centralized.AspNetMakerPage
        Implements IDisposable

        ' Page header
        Public PageHeader As String = ""

        ' Page footer
        Public PageFooter As String = ""

        ' Message
        Public Property Message() As String
            Get
                ' Returns the raw session value, which is Nothing until something has been stored;
                ' the setter appends text rather than replacing it.
                Return ew_Session("Travel_System_Centralized_Message")
            End Get
            Set(ByVal value As String)
                ' Reads what is already stored, appends the new text through ew_AddMessage and
                ' writes the result back, so several assignments in one request build up into one
                ' message until ShowMessage clears it.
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
                ' Same append-and-store pattern as Message, under the failure key; ValidateForm
                ' errors and EditRow exceptions arrive here.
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
                ' Same append-and-store pattern under the success key; Page_Main sets it after a
                ' successful update, just before redirecting.
                Dim msg As String = Convert.ToString(ew_Session("Travel_System_Centralized_Success_Message"))
                ew_AddMessage(msg, value)
                ew_Session("Travel_System_Centralized_Success_Message") = msg
            End Set
        End Property

        ' Show message
        Public Sub ShowMessage()
            ' Each of the three messages passes through Message_Showing, which receives it by
            ' reference and may rewrite it; a message that ends up empty writes nothing.
            Dim sMessage As String = Message
            Message_Showing(sMessage, "")
            If ew_NotEmpty(sMessage) Then ' Message in Session, display
                ew_Write("<p class=""ewMessage"">" & sMessage & "</p>")
                ' Clearing the key after writing makes each message show once, while a message
                ' stored before a redirect, such as NoRecord, stays in session until a page
                ' displays it.
                ew_Session("Travel_System_Centralized_Message") = "" ' Clear message in Session
            End If

            ' Success message
            Dim sSuccessMessage As String = SuccessMessage
            Message_Showing(sSuccessMessage, "success")
            If ew_NotEmpty(sSuccessMessage) Then ' Message in Session, display
                ew_Write("<p class=""ewSuccessMessage"">" & sSuccessMessage & "</p>")
                ew_Session("Travel_System_Centralized_Success_Message") = "" ' Clear message in Session
            End If

            ' Failure message
            Dim sErrorMessage As String = FailureMessage
            Message_Showing(sErrorMessage, "failure")
            If ew_NotEmpty(sErrorMessage) Then ' Message in Session, display
                ew_Write("<p class=""ewErrorMessage"">" & sErrorMessage & "</p>")
                ew_Session("Travel_System_Centralized_Failure_Message") = "" ' Clear message in Session
            End If
        End Sub

        ' Show Page Header
        Public Sub ShowPageHeader()
            ' The header goes through Page_DataRendering by reference, so the hook can set or
            ' blank it before the emptiness check.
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

        ' UserType
        Public Property UserType() As AspNetMaker9_Travel_System_Centralized.cUserType
            Get
                ' The table object lives on the parent page, so this page and its host share one
                ' instance; the constructor creates it only when the parent has none.
                Return ParentPage.UserType
            End Get
            Set(ByVal value As AspNetMaker9_Travel_System_Centralized.cUserType)
                ParentPage.UserType = value
            End Set
        End Property

        ' Page ID
        Public Sub New(ByRef APage As AspNetMaker9_Travel_System_Centralized)
            ' The parent must be set first, because the UserType property used further down reads
            ' and writes through ParentPage.
            m_ParentPage = APage
            m_Page = Me
            m_PageID = "edit"

            ' Page object name
            m_PageObjName = "UserType_edit"

            ' Page object type name
            m_PageObjTypeName = "cUserType_edit"
            ' Initialize language object
            If Language Is Nothing Then
                ' A language object is created only when the inherited Language is Nothing, so an
                ' existing one is reused.
                Language = New AspNetMaker9_Travel_System_Centralized.cLanguage(Me)
            End If

            ' Initialize table object
            If UserType Is Nothing Then
                UserType = New AspNetMaker9_Travel_System_Centralized.cUserType(Me)
            End If

            ' Table name
            m_TableName = "UserType"

            ' Initialize Table object
            m_Table = UserType
            ' The same table object is recorded as both m_Table and CurrentTable.
            CurrentTable = UserType
            ' Initialize connection object
            If Conn Is Nothing Then
                ' An existing connection is reused; Page_Terminate disposes whichever connection
                ' this page ends up holding.
                Conn = New AspNetMaker9_Travel_System_Centralized.cConnection()
            End If
        End Sub

        ' Initialize page
        Sub Page_Init()

            ' Security
            Security = New AspNetMaker9_Travel_System_Centralized.cAdvancedSecurity(Me)
            ' Auto-login is tried only for a visitor who is not logged in; if that still fails,
            ' the current URL is saved and the request goes to the login page.
            If Not Security.IsLoggedIn Then Security.AutoLogin()
            If Not Security.IsLoggedIn Then
                Security.SaveLastUrl()
                ' Response.Redirect with a single argument ends the response, so once this runs,
                ' the later checks and Page_Main do not run.
                Page_Terminate("login.aspx")
            End If
            ' The two permission hooks bracket loading the user level for this table; the CanEdit
            ' check below depends on that level.
            Security.TablePermission_Loading()
            Security.LoadCurrentUserLevel(Me.TableName)
            Security.TablePermission_Loaded()
            ' Login is checked again after the user level has been loaded.
            If Not Security.IsLoggedIn Then
                Security.SaveLastUrl()
                Page_Terminate("login.aspx")
            End If
            ' A user without edit permission is sent back to the list page, with the current URL
            ' saved first.
            If Not Security.CanEdit Then
                Security.SaveLastUrl()
                Page_Terminate("UserTypelist.aspx") ' No edit permission, return to list
            End If
            Security.UserID_Loading()
            ' The user ID is loaded only for a logged-in user, still between its two hooks.
            If Security.IsLoggedIn Then Security.LoadUserID()
            Security.UserID_Loaded()

            ' Create form object
            ObjForm = New AspNetMaker9_Travel_System_Centralized.cFormObj()
            ' The global Page_Loading and the local Page_Load hook run after ObjForm exists, so
            ' both can read the posted form.
            ParentPage.Page_Loading()
            Page_Load()

        End Sub

        '
        ' Page_Terminate
        '
        Public Sub Dispose() Implements IDisposable.Dispose
            ' An empty URL means termination without a redirect.
            Page_Terminate("")
        End Sub

        ''' <summary>
        ''' Runs the unload hooks, lets Page_Redirecting adjust the URL, disposes the connection and
        ''' the table object, and redirects only when a URL remains.
        ''' </summary>
        Sub Page_Terminate(ByVal url As String)

            ' Page Unload event
            Page_Unload()

            ' Global Page Unloaded event
            ParentPage.Page_Unloaded()

            ' Exit
            Dim sPageUrl As String = url
            ' Because the URL is passed by reference, the hook can change the target, or blank it
            ' so that no redirect takes place.
            Page_Redirecting(sPageUrl)

            ' Clean up connection object
            Conn.Dispose()

            ' Clean up other objects
            UserType.Dispose()
            ' Go to URL if specified
            If ew_NotEmpty(sPageUrl) Then
                ' Response.Buffer is set to True in Page_Load, so output written so far is still
                ' buffered, and Clear discards it before the redirect.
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
            If ew_Get("UserTypeID") <> "" Then
                ' The key from the query string feeds the emptiness check below and the key filter
                ' used by LoadRow and EditRow.
                UserType.UserTypeID.QueryStringValue = ew_Get("UserTypeID") ' Get from query string
            End If
            ' A posted a_edit value carries the action code, for example "U" for update; without
            ' it the request is a first display and the action becomes "I".
            If ObjForm.GetValue("a_edit") <> "" Then
                UserType.CurrentAction = ObjForm.GetValue("a_edit") ' Get action
                LoadFormValues() ' Load form values

                ' Validate form
                If Not ValidateForm() Then
                    ' Blanking the action makes the Select Case below match no branch, so the page
                    ' simply re-renders with the posted values and the validation error.
                    UserType.CurrentAction = "" ' Form error, reset action
                    FailureMessage = gsFormError
                    UserType.EventCancelled = True ' Event cancelled
                    ' The stored row is reloaded, then its values are overwritten with the posted
                    ' ones, so the user sees what they typed.
                    RestoreFormValues() ' Restore form values
                End If
            Else
                UserType.CurrentAction = "I" ' Display record
            End If

            ' Check parameters
            If ew_Empty(UserType.UserTypeID.CurrentValue) Then
                ' For example, opening the page with no UserTypeID in the query string and no
                ' posted key returns to the list.
                Page_Terminate("UserTypelist.aspx") ' Invalid key, return to list
            End If

            ' Perform action based on action code
            Select Case UserType.CurrentAction
                Case "I" ' Get a record to display
                    ' LoadRow returns False both when no row matches and when the query throws,
                    ' and either case ends with the NoRecord message.
                    If Not LoadRow() Then ' Load record based on key
                        FailureMessage = Language.Phrase("NoRecord") ' Set no record message
                        Page_Terminate("UserTypelist.aspx") ' No matching record, return to list
                    End If
                Case "U" ' Update
                    ' The flag is set before EditRow, so it is already in place while the update
                    ' runs.
                    UserType.SendEmail = True ' Send email on update success
                    If EditRow() Then ' Update record based on key
                        SuccessMessage = Language.Phrase("UpdateSuccess") ' Update success
                        ' On success the request goes to the table's ReturnUrl, and the success
                        ' message waits in session for that page.
                        Dim sReturnUrl As String = UserType.ReturnUrl
                        Page_Terminate(sReturnUrl) ' Return to caller
                    Else
                        ' After a failed or cancelled update, the page re-renders the posted input
                        ' alongside the FailureMessage that EditRow set.
                        UserType.EventCancelled = True ' Event cancelled
                        RestoreFormValues() ' Restore form values if update failed
                    End If
            End Select

            ' Render row
            UserType.RowType = EW_ROWTYPE_EDIT ' Render as Edit
            ' Reached only when no redirect happened; attributes are reset before RenderRow fills
            ' them for the edit row.
            UserType.ResetAttrs()
            RenderRow()
        End Sub

        ' Load form values
        Sub LoadFormValues()

            ' Load from form
            If Not UserType.UserTypeName.FldIsDetailKey Then
                ' A field flagged as a detail key is not read from the form, so its value is not
                ' taken from posted data.
                UserType.UserTypeName.FormValue = ObjForm.GetValue("x_UserTypeName")
            End If
            If Not UserType.Sort.FldIsDetailKey Then
                UserType.Sort.FormValue = ObjForm.GetValue("x_Sort")
            End If
            If Not UserType.Show.FldIsDetailKey Then
                UserType.Show.FormValue = ObjForm.GetValue("x_Show")
            End If
            If Not UserType.UserTypeID.FldIsDetailKey Then
                ' The key also comes from a posted field, and after RestoreFormValues it is this
                ' form value that becomes the current key.
                UserType.UserTypeID.FormValue = ObjForm.GetValue("x_UserTypeID")
            End If
        End Sub

        ' Restore form values
        Sub RestoreFormValues()
            ' The return value is ignored: even when no row matches, the posted values below are
            ' still applied as current values.
            LoadRow()
            UserType.UserTypeName.CurrentValue = UserType.UserTypeName.FormValue
            UserType.Sort.CurrentValue = UserType.Sort.FormValue
            UserType.Show.CurrentValue = UserType.Show.FormValue
            UserType.UserTypeID.CurrentValue = UserType.UserTypeID.FormValue
        End Sub

        ' Load row based on key values
        Function LoadRow() As Boolean
            ' Builds the key filter, lets Row_Selecting adjust it by reference, and sets it as
            ' CurrentFilter so that UserType.SQL selects only that record.
            Dim rs As SqlDataReader = Nothing
            Dim sFilter As String = UserType.KeyFilter
            UserType.Row_Selecting(sFilter)

            ' Load SQL based on filter
            UserType.CurrentFilter = sFilter
            Dim sSql As String = UserType.SQL
            Try
                rs = Conn.GetTempDataReader(sSql)
                ' Only the first returned row is used.
                If rs.Read Then
                    LoadRowValues(rs) ' Load row values
                    Return True
                Else
                    Return False
                End If
            Catch
                ' Any exception is reported simply as no row found; this method sets no message,
                ' and the caller decides what to show.
                Return False
            Finally
                ' The temporary reader is closed on every path, including the early Return
                ' statements inside the Try.
                Conn.CloseTempDataReader()
            End Try
        End Function

        ' Load row values from resultset
        Sub LoadRowValues(ByRef dr As SqlDataReader)
            Dim rs As OrderedDictionary
            ' With no reader, the field values stay as they were.
            If dr Is Nothing Then
                Return
            End If
            ' The current record is turned into an OrderedDictionary, which the lines below read
            ' by column name after Row_Selected has had a chance to change it.
            rs = Conn.GetRow(dr)

            ' Call Row Selected event
            UserType.Row_Selected(rs)
            UserType.UserTypeID.DbValue = rs("UserTypeID")
            UserType.UserTypeName.DbValue = rs("UserTypeName")
            UserType.Sort.DbValue = rs("Sort")
            ' Show is normalized to the text "1" or "0", which is the form RenderRow tests
            ' against; a value that converts to True becomes "1".
            UserType.Show.DbValue = IIf(ew_ConvertToBool(rs("Show")), "1", "0")
        End Sub

        ' Render row values based on field settings
        Sub RenderRow()
            ' Call Row_Rendering event
            UserType.Row_Rendering()

            '
            '  View  Row
            '

            If UserType.RowType = EW_ROWTYPE_VIEW Then ' View row

                ' UserTypeID
                UserType.UserTypeID.ViewValue = UserType.UserTypeID.CurrentValue
                UserType.UserTypeID.ViewCustomAttributes = ""

                ' UserTypeName
                UserType.UserTypeName.ViewValue = UserType.UserTypeName.CurrentValue
                UserType.UserTypeName.ViewCustomAttributes = ""

                ' Sort
                UserType.Sort.ViewValue = UserType.Sort.CurrentValue
                UserType.Sort.ViewCustomAttributes = ""

                ' Show
                If Convert.ToString(UserType.Show.CurrentValue) = "1" Then
                    ' Caption 1 labels the "1" state and caption 2 the other state; for example,
                    ' with Show "1" and an empty caption 1, the view value is "Y".
                    UserType.Show.ViewValue = IIf(Not (UserType.Show.FldTagCaption(1) = ""), UserType.Show.FldTagCaption(1), "Y")
                Else
                    UserType.Show.ViewValue = IIf(Not (UserType.Show.FldTagCaption(2) = ""), UserType.Show.FldTagCaption(2), "N")
                End If
                UserType.Show.ViewCustomAttributes = ""

                '
                '  Edit Row
                '

            ElseIf UserType.RowType = EW_ROWTYPE_EDIT Then ' Edit row

                ' UserTypeID (read-only)
                UserType.UserTypeID.EditCustomAttributes = ""
                ' The key is rendered for display only, and its edit value is its current value
                ' unchanged.
                UserType.UserTypeID.EditValue = UserType.UserTypeID.CurrentValue
                UserType.UserTypeID.ViewCustomAttributes = ""

                ' UserTypeName
                UserType.UserTypeName.EditCustomAttributes = ""
                ' Name and Sort edit values pass through ew_HtmlEncode before going into the form.
                UserType.UserTypeName.EditValue = ew_HtmlEncode(UserType.UserTypeName.CurrentValue)

                ' Sort
                UserType.Sort.EditCustomAttributes = ""
                UserType.Sort.EditValue = ew_HtmlEncode(UserType.Sort.CurrentValue)

                ' Show
                UserType.Show.EditCustomAttributes = ""
            End If
            ' Field titles are set up only for add, edit and search rows; on this page the row is
            ' always an edit row.
            If UserType.RowType = EW_ROWTYPE_ADD OrElse _
                UserType.RowType = EW_ROWTYPE_EDIT OrElse _
                UserType.RowType = EW_ROWTYPE_SEARCH Then ' Add / Edit / Search row
                UserType.SetupFieldTitles()
            End If

            ' Call Row Rendered event
            If Not (UserType.RowType = EW_ROWTYPE_AGGREGATEINIT) Then
                ' Row_Rendered fires for every row type except aggregate init.
                UserType.Row_Rendered()
            End If
        End Sub

        ' Validate form
        Function ValidateForm() As Boolean
            ' Initialize form error message
            gsFormError = ""

            ' Check if validation required
            If Not EW_SERVER_VALIDATE Then
                ' With server validation off, gsFormError has just been cleared, so this returns
                ' True and the custom validation hook is skipped.
                Return (ew_Empty(gsFormError))
            End If
            ' Sort must pass ew_CheckInteger; for example, "abc" fails and Sort's FldErrMsg is
            ' appended to gsFormError.
            If Not ew_CheckInteger(CStr(UserType.Sort.FormValue)) Then ew_AddMessage(gsFormError, UserType.Sort.FldErrMsg)

            ' Return validate result
            ValidateForm = ew_Empty(gsFormError)

            ' Call Form_CustomValidate event
            Dim sFormError As String = ""
            ' The result is valid only when both the built-in checks and Form_CustomValidate pass;
            ' any custom error text joins gsFormError, which Page_Main copies into FailureMessage.
            ValidateForm = ValidateForm And Form_CustomValidate(sFormError)
            ew_AddMessage(gsFormError, sFormError)

            Return ValidateForm
        End Function

        ' Update record based on key values
        Function EditRow() As Boolean
            ' EditRow rereads the row by key, builds a dictionary of new values, lets Row_Updating
            ' veto them, writes them, and then fires Row_Updated.
            EditRow = False
            Dim rs As SqlDataReader = Nothing
            Dim rsnew As OrderedDictionary = Nothing
            Dim rsold As OrderedDictionary = Nothing

            ' Load the record to update
            Dim sFilter As String = UserType.KeyFilter
            UserType.CurrentFilter = sFilter
            Dim sSql As String = UserType.SQL
            Try
                ' A regular reader, not the temporary one, so each path below closes it
                ' explicitly.
                rs = Conn.GetDataReader(sSql)
            Catch ex As Exception
                FailureMessage = ex.Message
                ' When GetDataReader throws, the assignment never happens and rs is still Nothing,
                ' so there is nothing to close.
                If rs IsNot Nothing Then rs.Close()
                Return False
            End Try
            If Not rs.Read Then
                rs.Close()
                ' With no matching row, the result is False and this method sets no failure
                ' message.
                Return False
            End If
            ' Each SetDbValue call below receives rsnew, the field's current value, DBNull as the
            ' alternative and the ReadOnly flag; Show is converted so that an empty value gives
            ' False and any other non-empty value gives True.
            rsnew = New OrderedDictionary
            Try
                ' Get old row
                rsold = Conn.GetRow(rs)

                ' Field UserTypeName
                UserType.UserTypeName.SetDbValue(rsnew, UserType.UserTypeName.CurrentValue, System.DBNull.Value, UserType.UserTypeName.ReadOnly)

                ' Field Sort
                UserType.Sort.SetDbValue(rsnew, UserType.Sort.CurrentValue, System.DBNull.Value, UserType.Sort.ReadOnly)

                ' Field Show
                UserType.Show.SetDbValue(rsnew, If(UserType.Show.CurrentValue <> "" AndAlso Not IsDBNull(UserType.Show.CurrentValue), True, False), System.DBNull.Value, UserType.Show.ReadOnly)
            Catch ex As Exception
                ' Any error while building the old or new row is reported through FailureMessage,
                ' and the reader is closed.
                FailureMessage = ex.Message
                rs.Close()
                Return False
            End Try
            ' The reader is closed before the update hooks and the write run.
            rs.Close()

            ' Call Row Update Event
            If UserType.Row_Updating(rsold, rsnew) Then
                ' When rsnew holds no entries, no update is issued and the edit counts as a
                ' success.
                If rsnew.Count > 0 Then
                    Try
                        ' Success requires the update to report at least one affected row; zero
                        ' rows gives False with no message set.
                        EditRow = UserType.Update(rsnew) > 0
                    Catch ex As Exception
                        FailureMessage = ex.Message
                        Return False
                    End Try
                Else
                    EditRow = True
                End If
            Else
                ' A cancel message from the hook is used once and then cleared; otherwise the
                ' generic UpdateCancelled phrase is shown.
                If UserType.CancelMessage <> "" Then
                    FailureMessage = UserType.CancelMessage
                    UserType.CancelMessage = ""
                Else
                    FailureMessage = Language.Phrase("UpdateCancelled")
                End If
                EditRow = False
            End If

            ' Call Row_Updated event
            If EditRow Then
                ' Row_Updated runs only after a successful edit, with the same old and new
                ' dictionaries that Row_Updating saw.
                UserType.Row_Updated(rsold, rsnew)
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
