Imports System.Data.SqlClient
Imports System.Collections.Specialized

Partial Public Class CompanyFAQDictionaryedit
    Inherits AspNetMaker9_Travel_System_Centralized

    ''' <summary>
    ''' Page object for this request. Page_Load creates it and Page_Unload disposes it; it stays
    ''' Nothing if Page_Load never reached its assignment.
    ''' </summary>
    Public CompanyFAQDictionary_edit As cCompanyFAQDictionary_edit

    ' Page main processing
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Page object
        CompanyFAQDictionary_edit = New cCompanyFAQDictionary_edit(Me)
        ' The page object is set as CurrentPage before Page_Init, so the security checks and hooks
        ' run with it as the current page.
        CurrentPage = CompanyFAQDictionary_edit

        ' Initialize
        CompanyFAQDictionary_edit.Page_Init()

        ' Enable response buffer
        Response.Buffer = True
        ' Buffering is switched on before ew_Header writes anything, so the Response.Clear in
        ' Page_Terminate can drop buffered output before a redirect.
        ew_Header(False)

        ' Page main processing
        CompanyFAQDictionary_edit.Page_Main()
    End Sub

    ' Page unload
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        If CompanyFAQDictionary_edit IsNot Nothing Then
            ' Dispose calls Page_Terminate with an empty URL, so unloading releases the connection
            ' and table object without redirecting.
            CompanyFAQDictionary_edit.Dispose()
        End If
    End Sub

    '
    ' Page class
    '
    Public Class cCompanyFAQDictionary_edit
        Inherits AspNetMakerPage
        Implements IDisposable

        ''' <summary>
        ''' Lookup rows for the LanguageID drop-down. RenderRow rebuilds them on each call and hands
        ''' them to the field as its EditValue.
        ''' </summary>
        Private alwrk As ArrayList
        ''' <summary>
        ''' Empty by default, so ShowPageHeader writes nothing unless this is set or
        ''' Page_DataRendering supplies text.
        ''' </summary>
        Public PageHeader As String = ""
        Public PageFooter As String = ""

        ' Properties
        ' Message

        Public Property Message() As String
            Get
                ' Each message lives in session under its own key, so it survives the redirect
                ' that Page_Terminate issues and can be shown by a later ShowMessage call.
                Return CStr(ew_Session("Travel_System_Centralized_Message"))
            End Get
            Set(ByVal v As String)
                ' The setter passes the stored text and the new value to ew_AddMessage and writes
                ' the result back. Clearing is therefore done by writing the session key directly,
                ' as ShowMessage does.
                Dim sMsg As String = Convert.ToString(ew_Session("Travel_System_Centralized_Message"))
                ew_AddMessage(sMsg, v)
                ew_Session("Travel_System_Centralized_Message") = sMsg
            End Set
        End Property

        ' Failure Message
        Public Property FailureMessage() As String
            Get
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
            ' Each of the three messages is read and passed by reference through Message_Showing.
            ' It is written in its own CSS class only when non-empty, then cleared from session so
            ' it appears once.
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

        ' Show Page Header
        Public Sub ShowPageHeader()
            ' The header text is passed by reference to Page_DataRendering, which may replace it
            ' before the empty check.
            Dim sHeader As String = PageHeader
            Page_DataRendering(sHeader)
            If ew_NotEmpty(sHeader) Then ' Header exists, display
                ew_Write("<p class=""aspnetmaker"">" & sHeader & "</p>")
            End If
        End Sub

        ' Show Page Footer
        Public Sub ShowPageFooter()
            ' Same pattern as the header, through Page_DataRendered.
            Dim sFooter As String = PageFooter
            Page_DataRendered(sFooter)
            If ew_NotEmpty(sFooter) Then ' Footer exists, display
                ew_Write("<p class=""aspnetmaker"">" & sFooter & "</p>")
            End If
        End Sub

        ''' <summary>
        ''' Reads and writes go to ParentPage, so the table object is shared with the outer page;
        ''' the constructor creates one only when the parent has none.
        ''' </summary>
        Public Property CompanyFAQDictionary() As cCompanyFAQDictionary
            Get
                Return ParentPage.CompanyFAQDictionary
            End Get
            Set(ByVal v As cCompanyFAQDictionary)
                ParentPage.CompanyFAQDictionary = v
            End Set
        End Property

        ' Constructor
        Public Sub New(ByRef APage As AspNetMaker9_Travel_System_Centralized)
            ' The page identity is set first. The language, table and connection objects below are
            ' created only when not already present.
            m_ParentPage = APage
            m_Page = Me
            m_PageID = "edit"
            m_PageObjName = "CompanyFAQDictionary_edit"
            m_PageObjTypeName = "cCompanyFAQDictionary_edit"

            ' Language object
            If Me.Language Is Nothing Then
                Me.Language = New cLanguage(Me)
            End If
            If CompanyFAQDictionary Is Nothing Then
                CompanyFAQDictionary = New cCompanyFAQDictionary(Me)
            End If
            ' The table name and object are recorded here, before Page_Init loads user-level
            ' permissions by Me.TableName.
            m_TableName = "CompanyFAQDictionary"
            m_Table = CompanyFAQDictionary

            ' Table object (CompanyFAQDictionary)
            CurrentTable = CompanyFAQDictionary

            ' Open connection
            If Me.Conn Is Nothing Then
                Me.Conn = New cConnection()
            End If
        End Sub

        ' Page_Init
        Public Sub Page_Init()

            ' Security
            Security = New cAdvancedSecurity(Me)
            ' Auto-login is tried once when no login exists. The login check is repeated after
            ' permissions are loaded.
            If Not Security.IsLoggedIn() Then Security.AutoLogin()
            If Not Security.IsLoggedIn() Then
                Security.SaveLastUrl()
                ' Page_Terminate redirects, and Response.Redirect ends the response, so the
                ' remaining checks do not run for a rejected user.
                Page_Terminate("login.aspx")
            End If
            Security.TablePermission_Loading()
            Security.LoadCurrentUserLevel(Me.TableName)
            Security.TablePermission_Loaded()
            If Not Security.IsLoggedIn() Then
                Security.SaveLastUrl()
                Page_Terminate("login.aspx")
            End If
            ' A logged-in user without edit permission is sent to the list page rather than the
            ' login page.
            If Not Security.CanEdit Then
                Security.SaveLastUrl()
                Page_Terminate("CompanyFAQDictionarylist.aspx")
            End If
            Security.UserID_Loading()
            ' The user ID is loaded only for a logged-in user, between its two hook calls.
            If Security.IsLoggedIn() Then Security.LoadUserID()
            Security.UserID_Loaded()

            ' Create form object
            ObjForm = New cFormObj

            ' The global Page_Loading hook runs before this page's own Page_Load hook, and both
            ' run after the security checks.
            ParentPage.Page_Loading()
            Page_Load()
        End Sub

        ' Page_Terminate
        Public Overloads Sub Dispose() Implements IDisposable.Dispose
            ' Calling Page_Terminate with an empty URL cleans up without redirecting.
            Page_Terminate("")
        End Sub

        ''' <summary>
        ''' Order matters here. Unload hooks run first, Page_Redirecting may change the target by
        ''' reference, and the connection and table object are disposed. Only then, for a non-empty
        ''' URL, is buffered output cleared and the browser redirected.
        ''' </summary>
        Public Sub Page_Terminate(ByVal url As String)

            ' Page Unload event
            Page_Unload()

            ' Global Page Unloaded event
            ParentPage.Page_Unloaded()

            ' Go to URL if specified
            Dim sRedirectUrl As String = url
            Page_Redirecting(sRedirectUrl)
            Me.Conn.Dispose()
            CompanyFAQDictionary.Dispose()

            ' Go to URL if specified
            If ew_NotEmpty(sRedirectUrl) Then
                ' Clearing the buffer drops anything already written, so only the redirect reaches
                ' the browser.
                System.Web.HttpContext.Current.Response.Clear()
                System.Web.HttpContext.Current.Response.Redirect(sRedirectUrl)
            End If
        End Sub

        ' Page Main
        Public Sub Page_Main()

            ' Load key from querystring
            If (ew_Get("DictionaryID") <> "") Then
                ' Only a non-empty query-string value is taken; the empty-key check below decides
                ' whether the page can continue.
                CompanyFAQDictionary.DictionaryID.QueryStringValue = ew_Get("DictionaryID") ' Get from querystring
            End If

            ' Process form if post back
            If (ObjForm.GetValue("a_edit") <> "") Then
                ' A post carries its action in a_edit, and the update path uses "U".
                ' LoadFormValues must run before ValidateForm, which checks each field's
                ' FormValue.
                CompanyFAQDictionary.CurrentAction = ObjForm.GetValue("a_edit") ' Get form action
                LoadFormValues() ' Load form values

                ' Validate Form
                If Not ValidateForm() Then
                    ' Resetting the action to "" makes the Select Case below match nothing. The
                    ' page then only re-renders with the failed values and the error text.
                    CompanyFAQDictionary.CurrentAction = "" ' Form error, reset action
                    FailureMessage = gsFormError
                    CompanyFAQDictionary.EventCancelled = True ' Event cancelled
                    RestoreFormValues()
                End If
            Else
                ' Without a posted action, the page shows the stored record.
                CompanyFAQDictionary.CurrentAction = "I" ' Default action is display
            End If

            ' Check if valid key
            If ew_Empty(CompanyFAQDictionary.DictionaryID.CurrentValue) Then
                ' With no key there is nothing to edit, so the user is returned to the list.
                Page_Terminate("CompanyFAQDictionarylist.aspx") ' Invalid key, return to list
            End If

            ' Perform action based on action code
            Select Case CompanyFAQDictionary.CurrentAction
                Case "I" ' Display form
                    ' On the display path, a key with no matching row or a query error sends the
                    ' user back to the list. The NoRecord message is kept in session.
                    If (Not LoadRow()) Then  ' Load record based on key
                        FailureMessage = Language.Phrase("NoRecord") ' No record found
                        Page_Terminate("CompanyFAQDictionarylist.aspx") ' No matching record, return to list
                    End If
                Case "U" ' Update
                    ' Set before EditRow, so the table object carries the flag through the update.
                    CompanyFAQDictionary.SendEmail = True ' Send email on update success
                    If (EditRow()) Then ' Update record based on key
                        SuccessMessage = Language.Phrase("UpdateSuccess") ' Update success
                        ' On success the message is stored in session and the browser goes to
                        ' ReturnUrl.
                        Page_Terminate(CompanyFAQDictionary.ReturnUrl) ' Return to caller
                    Else
                        CompanyFAQDictionary.EventCancelled = True ' Event cancelled
                        ' A failed update keeps the user on the form, showing the posted values
                        ' instead of the stored ones.
                        RestoreFormValues() ' Restore form values if update failed
                    End If
            End Select

            ' Render the record
            CompanyFAQDictionary.RowType = EW_ROWTYPE_EDIT ' Render as Edit
            ' The record is always rendered as an edit row after the action has run, so the form
            ' shows either stored or restored values.
            CompanyFAQDictionary.ResetAttrs()
            RenderRow()
        End Sub

        ' Load form values
        Public Sub LoadFormValues()

            ' Load from form
            If Not CompanyFAQDictionary.DictionaryID.FldIsDetailKey Then
                ' Fields flagged as detail keys keep their values and are not overwritten from the
                ' post.
                CompanyFAQDictionary.DictionaryID.FormValue = ObjForm.GetValue("x_DictionaryID")
            End If
            If Not CompanyFAQDictionary.FAQID.FldIsDetailKey Then
                CompanyFAQDictionary.FAQID.FormValue = ObjForm.GetValue("x_FAQID")
            End If
            If Not CompanyFAQDictionary.LanguageID.FldIsDetailKey Then
                CompanyFAQDictionary.LanguageID.FormValue = ObjForm.GetValue("x_LanguageID")
            End If
            If Not CompanyFAQDictionary.Question.FldIsDetailKey Then
                CompanyFAQDictionary.Question.FormValue = ObjForm.GetValue("x_Question")
            End If
            If Not CompanyFAQDictionary.Answer.FldIsDetailKey Then
                CompanyFAQDictionary.Answer.FormValue = ObjForm.GetValue("x_Answer")
            End If
        End Sub

        ' Restore form values
        Public Sub RestoreFormValues()
            ' The stored row is reloaded first, then each current value is replaced with the
            ' posted value, so the redisplayed form shows what the user entered.
            LoadRow()
            CompanyFAQDictionary.DictionaryID.CurrentValue = CompanyFAQDictionary.DictionaryID.FormValue
            CompanyFAQDictionary.FAQID.CurrentValue = CompanyFAQDictionary.FAQID.FormValue
            CompanyFAQDictionary.LanguageID.CurrentValue = CompanyFAQDictionary.LanguageID.FormValue
            CompanyFAQDictionary.Question.CurrentValue = CompanyFAQDictionary.Question.FormValue
            CompanyFAQDictionary.Answer.CurrentValue = CompanyFAQDictionary.Answer.FormValue
        End Sub

        ' Load row
        Public Function LoadRow() As Boolean
            Dim dr As SqlDataReader = Nothing

            ' Load Row
            Dim sFilter As String = CompanyFAQDictionary.KeyFilter
            ' The key filter passes through Row_Selecting before becoming CurrentFilter, so the
            ' SQL from the table object uses the filter as that hook leaves it.
            CompanyFAQDictionary.Row_Selecting(sFilter)
            CompanyFAQDictionary.CurrentFilter = sFilter
            Dim sSql As String = CompanyFAQDictionary.SQL
            Try
                ' Any error from the query or reader is caught and reported as False, the same as
                ' a missing row. Finally closes the temporary reader on every return path,
                ' including the early Return inside Try.
                dr = Conn.GetTempDataReader(sSql)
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
            If dr Is Nothing Then
                Exit Sub
            End If

            ' Get the field contents
            Dim row As OrderedDictionary = Conn.GetRow(dr)
            ' Row_Selected sees the whole row before the field DbValues are assigned from it.
            CompanyFAQDictionary.Row_Selected(row)
            CompanyFAQDictionary.DictionaryID.DbValue = row("DictionaryID")
            CompanyFAQDictionary.FAQID.DbValue = row("FAQID")
            CompanyFAQDictionary.LanguageID.DbValue = row("LanguageID")
            CompanyFAQDictionary.Question.DbValue = row("Question")
            CompanyFAQDictionary.Answer.DbValue = row("Answer")
        End Sub

        ' Render row values based on field settings
        Public Sub RenderRow()

            ' Call Row_Rendering event
            CompanyFAQDictionary.Row_Rendering()

            ' Page_Main always sets the edit row type, so this branch builds the LanguageID
            ' drop-down and the encoded text for Question and Answer.
            If (CompanyFAQDictionary.RowType = EW_ROWTYPE_EDIT) Then ' Edit row

                ' LanguageID
                CompanyFAQDictionary.LanguageID.EditCustomAttributes = ""

                ' Set up lookup SQL and connection
                alwrk = Conn.GetRows("SELECT [LanguageID], [LanguageName] AS [DispFld], '' AS [Disp2Fld], '' AS [Disp3Fld], '' AS [Disp4Fld], '' AS [SelectFilterFld]" & " FROM [dbo].[Language]")
                ' Row 0 is a blank choice: key "0" holds an empty value and key "1" the Please
                ' select caption. This matches the lookup query's column order of LanguageID then
                ' DispFld, so a Language table with two rows yields three entries.
                alwrk.Insert(0, New OrderedDictionary)
                CType(alwrk(0), OrderedDictionary).Add("0", "")
                CType(alwrk(0), OrderedDictionary).Add("1", Language.Phrase("PleaseSelect"))
                CompanyFAQDictionary.LanguageID.EditValue = alwrk

                ' Question
                CompanyFAQDictionary.Question.EditCustomAttributes = ""
                ' The current value is HTML-encoded before it becomes the edit value, so markup in
                ' stored text shows as text inside the form.
                CompanyFAQDictionary.Question.EditValue = ew_HtmlEncode(CompanyFAQDictionary.Question.CurrentValue)

                ' Answer
                CompanyFAQDictionary.Answer.EditCustomAttributes = ""
                CompanyFAQDictionary.Answer.EditValue = ew_HtmlEncode(CompanyFAQDictionary.Answer.CurrentValue)
            End If

            ' Set up field titles for add, edit and search rows
            If (CompanyFAQDictionary.RowType = EW_ROWTYPE_ADD) OrElse (CompanyFAQDictionary.RowType = EW_ROWTYPE_EDIT) OrElse (CompanyFAQDictionary.RowType = EW_ROWTYPE_SEARCH) Then
                ' Field titles are set up only for add, edit and search rows.
                CompanyFAQDictionary.SetupFieldTitles()
            End If

            ' Call Row Rendered event
            If CompanyFAQDictionary.RowType <> EW_ROWTYPE_AGGREGATEINIT Then
                CompanyFAQDictionary.Row_Rendered()
            End If
        End Sub

        ' Validate form
        Public Function ValidateForm() As Boolean

            ' Initialize
            gsFormError = ""
            ' LanguageID and Question are required, while Answer may be empty. A post missing both
            ' fields adds two messages to gsFormError.
            If ew_Empty(CompanyFAQDictionary.LanguageID.FormValue) Then ew_AddMessage(gsFormError, Language.Phrase("EnterRequiredField") & " - " & CompanyFAQDictionary.LanguageID.FldCaption)
            If ew_Empty(CompanyFAQDictionary.Question.FormValue) Then ew_AddMessage(gsFormError, Language.Phrase("EnterRequiredField") & " - " & CompanyFAQDictionary.Question.FldCaption)

            ' Return validate result
            Dim bValid As Boolean = ew_Empty(gsFormError)

            ' Call Form_CustomValidate event
            Dim sFormCustomError As String = ""
            ' AndAlso skips Form_CustomValidate when a required field is missing; sFormCustomError
            ' then stays empty when it is added to gsFormError.
            bValid = bValid AndAlso Form_CustomValidate(sFormCustomError)
            ew_AddMessage(gsFormError, sFormCustomError)

            ' When this returns False, Page_Main copies gsFormError into FailureMessage.
            Return bValid
        End Function

        ' Update record based on key values
        Public Function EditRow() As Boolean

            Dim bUpdateRow As Boolean = False
            Dim rsold As SqlDataReader = Nothing
            Dim rsnew As OrderedDictionary = New OrderedDictionary()
            Dim row As OrderedDictionary = Nothing

            ' Set up key filter
            CompanyFAQDictionary.CurrentFilter = CompanyFAQDictionary.KeyFilter

            ' The SQL is built from the key filter set just above, so the old row read below is
            ' the record being edited.
            Dim sSql As String = CompanyFAQDictionary.SQL
            Try
                ' GetDataReader returns a reader that this function closes itself on each exit
                ' path below.
                rsold = Conn.GetDataReader(sSql)
            Catch ex As Exception
                FailureMessage = ex.Message
                If rsold IsNot Nothing Then rsold.Close()
                Return False
            End Try
            ' A key that matches no row makes the update fail without setting a message here.
            If Not rsold.Read Then
                rsold.Close()
                Return False
            Else
                Try
                    ' row holds the old values for Row_Updating and Row_Updated, while rsnew
                    ' collects the new ones.
                    row = Conn.GetRow(rsold)

                    ' FAQID: the master's key when opened under the FAQ master
                    If ew_NotEmpty(CompanyFAQDictionary.FAQID.SessionValue) Then CompanyFAQDictionary.FAQID.CurrentValue = CompanyFAQDictionary.FAQID.SessionValue
                    ' Each field goes into rsnew through SetDbValue, with its current value,
                    ' DBNull as the default and its ReadOnly flag.
                    CompanyFAQDictionary.FAQID.SetDbValue(rsnew, CompanyFAQDictionary.FAQID.CurrentValue, DBNull.Value, CompanyFAQDictionary.FAQID.ReadOnly)

                    ' LanguageID
                    CompanyFAQDictionary.LanguageID.SetDbValue(rsnew, CompanyFAQDictionary.LanguageID.CurrentValue, DBNull.Value, CompanyFAQDictionary.LanguageID.ReadOnly)

                    ' Question
                    CompanyFAQDictionary.Question.SetDbValue(rsnew, CompanyFAQDictionary.Question.CurrentValue, DBNull.Value, CompanyFAQDictionary.Question.ReadOnly)

                    ' Answer
                    CompanyFAQDictionary.Answer.SetDbValue(rsnew, CompanyFAQDictionary.Answer.CurrentValue, DBNull.Value, CompanyFAQDictionary.Answer.ReadOnly)
                Catch ex As Exception
                    FailureMessage = ex.Message
                    rsold.Close()
                    Return False
                End Try
                ' The reader is closed before Row_Updating and the update run.
                rsold.Close()

                ' Update current values
                If CompanyFAQDictionary.Row_Updating(row, rsnew) Then
                    Try
                        ' When rsnew is empty, no update is issued and the edit counts as
                        ' successful. Otherwise success means Update reported at least one
                        ' affected row.
                        If rsnew.Count > 0 Then
                            bUpdateRow = CompanyFAQDictionary.Update(rsnew) > 0 ' Update
                        Else
                            bUpdateRow = True ' No field to update
                        End If
                    Catch ex As Exception
                        FailureMessage = ex.Message
                        ' A database error returns False with its text as the failure message, and
                        ' Row_Updated is not called.
                        Return False
                    End Try
                Else
                    ' A cancel message set on the table object is shown once and then cleared.
                    ' Otherwise the generic UpdateCancelled phrase is used.
                    If CompanyFAQDictionary.CancelMessage <> "" Then
                        FailureMessage = CompanyFAQDictionary.CancelMessage
                        CompanyFAQDictionary.CancelMessage = ""
                    Else
                        FailureMessage = Language.Phrase("UpdateCancelled")
                    End If
                    bUpdateRow = False
                End If

                ' Call Row_Updated event
                If bUpdateRow Then CompanyFAQDictionary.Row_Updated(row, rsnew)
                ' Row_Updated has run only after a successful update, with the old and new values.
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
