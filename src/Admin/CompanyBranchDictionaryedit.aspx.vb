Imports System.Data.SqlClient
Imports System.Collections.Specialized

Partial Public Class CompanyBranchDictionaryedit
    Inherits AspNetMaker9_Travel_System_Centralized

    ''' <summary>
    ''' Page object for the edit screen, created in Page_Load and disposed in Page_Unload.
    ''' </summary>
    Public CompanyBranchDictionary_edit As cCompanyBranchDictionary_edit

    ' Page main processing
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Page object
        CompanyBranchDictionary_edit = New cCompanyBranchDictionary_edit(Me)
        ' Registering the page object as the current page lets shared helpers reach this instance
        ' during the rest of the request.
        CurrentPage = CompanyBranchDictionary_edit

        ' Initialize
        CompanyBranchDictionary_edit.Page_Init()

        ' Enable response buffer
        Response.Buffer = True
        ' Buffering is switched on before any output, so a later Response.Clear and Redirect can
        ' still discard what was written.
        ew_Header(False)

        ' Page main processing
        CompanyBranchDictionary_edit.Page_Main()
    End Sub

    ' Page unload
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Page_Load may stop before the page object is built, so the guard avoids calling Dispose
        ' on Nothing. Dispose ends in Page_Terminate with an empty URL, which releases the
        ' connection and table object without redirecting.
        If CompanyBranchDictionary_edit IsNot Nothing Then
            CompanyBranchDictionary_edit.Dispose()
        End If
    End Sub

    '
    ' Page class
    '
    Public Class cCompanyBranchDictionary_edit
        Inherits AspNetMakerPage
        Implements IDisposable

        ''' <summary>
        ''' Lookup rows for the LanguageID drop-down, rebuilt on each RenderRow call for an edit
        ''' row.
        ''' </summary>
        Private alwrk As ArrayList
        ''' <summary>
        ''' Header and footer text start empty, so nothing is written unless the rendering hooks
        ''' fill them in.
        ''' </summary>
        Public PageHeader As String = ""
        Public PageFooter As String = ""

        ' Properties
        ' Message

        Public Property Message() As String
            Get
                Return CStr(ew_Session("Travel_System_Centralized_Message"))
            End Get
            Set(ByVal v As String)
                ' The stored text and the new value both go to ew_AddMessage, and whatever sMsg
                ' holds afterwards is written back. The getter returns the stored session text
                ' unchanged.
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
            ' Each message type is read from session, passed through the Message_Showing hook,
            ' written, and only then cleared. A message therefore survives a redirect and appears
            ' once on the next page that calls ShowMessage. If the hook blanks it, nothing is
            ' written and the session value is left in place.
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
            ' The Page_DataRendering hook may change the header text before the empty check, so a
            ' hook alone can make a header appear.
            Dim sHeader As String = PageHeader
            Page_DataRendering(sHeader)
            If ew_NotEmpty(sHeader) Then ' Header exists, display
                ew_Write("<p class=""aspnetmaker"">" & sHeader & "</p>")
            End If
        End Sub

        ' Show Page Footer
        Public Sub ShowPageFooter()
            ' The footer follows the same pattern, using the Page_DataRendered hook.
            Dim sFooter As String = PageFooter
            Page_DataRendered(sFooter)
            If ew_NotEmpty(sFooter) Then ' Footer exists, display
                ew_Write("<p class=""aspnetmaker"">" & sFooter & "</p>")
            End If
        End Sub

        ''' <summary>
        ''' The table object lives on the outer page, not here, so both page objects share one
        ''' instance. Getting and setting this property reads and writes that shared instance.
        ''' </summary>
        Public Property CompanyBranchDictionary() As cCompanyBranchDictionary
            Get
                Return ParentPage.CompanyBranchDictionary
            End Get
            Set(ByVal v As cCompanyBranchDictionary)
                ParentPage.CompanyBranchDictionary = v
            End Set
        End Property

        ' Constructor
        Public Sub New(ByRef APage As AspNetMaker9_Travel_System_Centralized)
            ' The parent page and the identifiers are set first, because the property calls below
            ' depend on ParentPage.
            m_ParentPage = APage
            m_Page = Me
            m_PageID = "edit"
            m_PageObjName = "CompanyBranchDictionary_edit"
            m_PageObjTypeName = "cCompanyBranchDictionary_edit"

            ' Language object
            If Me.Language Is Nothing Then
                Me.Language = New cLanguage(Me)
            End If
            ' A table object is created only if the parent has none yet. It is also recorded as
            ' this page's table and as the current table.
            If CompanyBranchDictionary Is Nothing Then
                CompanyBranchDictionary = New cCompanyBranchDictionary(Me)
            End If
            m_TableName = "CompanyBranchDictionary"
            m_Table = CompanyBranchDictionary

            ' Table object (CompanyBranchDictionary)
            CurrentTable = CompanyBranchDictionary

            ' Open connection
            If Me.Conn Is Nothing Then
                ' The connection is opened lazily and is disposed again in Page_Terminate.
                Me.Conn = New cConnection()
            End If
        End Sub

        ' Page_Init
        Public Sub Page_Init()

            ' Security
            Security = New cAdvancedSecurity(Me)
            ' An automatic login is tried once before the user is treated as logged out.
            ' Page_Terminate with a URL calls Response.Redirect, which ends the response, so the
            ' checks below only run for a logged-in user.
            If Not Security.IsLoggedIn() Then Security.AutoLogin()
            If Not Security.IsLoggedIn() Then
                Security.SaveLastUrl()
                Page_Terminate("login.aspx")
            End If
            ' The user level is loaded for this table between the two permission hooks. The login
            ' check is then repeated, because loading can change the login state.
            Security.TablePermission_Loading()
            Security.LoadCurrentUserLevel(Me.TableName)
            Security.TablePermission_Loaded()
            If Not Security.IsLoggedIn() Then
                Security.SaveLastUrl()
                Page_Terminate("login.aspx")
            End If
            ' A user who lacks edit rights is sent back to the list page.
            If Not Security.CanEdit Then
                Security.SaveLastUrl()
                Page_Terminate("CompanyBranchDictionarylist.aspx")
            End If
            Security.UserID_Loading()
            ' The user ID is loaded only when logged in, wrapped by its own pair of hooks.
            If Security.IsLoggedIn() Then Security.LoadUserID()
            Security.UserID_Loaded()

            ' Create form object
            ObjForm = New cFormObj

            ' The global loading hook runs before this page's own Page_Load hook, and both run
            ' after the form object exists.
            ParentPage.Page_Loading()
            Page_Load()
        End Sub

        ' Page_Terminate
        Public Overloads Sub Dispose() Implements IDisposable.Dispose
            Page_Terminate("")
        End Sub

        ''' <summary>
        ''' Cleanup runs in a fixed order: the unload hooks first, then Page_Redirecting (which may
        ''' change or blank the target), then the connection and table object are disposed. A
        ''' redirect happens only if a URL is left.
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
            CompanyBranchDictionary.Dispose()

            ' Go to URL if specified
            If ew_NotEmpty(sRedirectUrl) Then
                ' Clearing the buffered output first means none of the half-rendered page reaches
                ' the client before the redirect.
                System.Web.HttpContext.Current.Response.Clear()
                System.Web.HttpContext.Current.Response.Redirect(sRedirectUrl)
            End If
        End Sub

        ' Page Main
        Public Sub Page_Main()

            ' Load key from querystring
            If (ew_Get("DictionaryID") <> "") Then
                ' The record key comes from the DictionaryID query-string parameter. It is checked
                ' for emptiness further down, after any form values are loaded.
                CompanyBranchDictionary.DictionaryID.QueryStringValue = ew_Get("DictionaryID") ' Get from querystring
            End If

            ' Process form if post back
            If (ObjForm.GetValue("a_edit") <> "") Then
                ' The presence of the a_edit field marks a postback, and its value becomes the
                ' action code, for example "U" for update.
                CompanyBranchDictionary.CurrentAction = ObjForm.GetValue("a_edit") ' Get form action
                LoadFormValues() ' Load form values

                ' Validate Form
                If Not ValidateForm() Then
                    ' When validation fails, the action is blanked so the Select Case below
                    ' matches neither branch. The page then just re-renders with the posted values
                    ' and the error text.
                    CompanyBranchDictionary.CurrentAction = "" ' Form error, reset action
                    FailureMessage = gsFormError
                    CompanyBranchDictionary.EventCancelled = True ' Event cancelled
                    RestoreFormValues()
                End If
            Else
                ' A plain GET displays the stored record.
                CompanyBranchDictionary.CurrentAction = "I" ' Default action is display
            End If

            ' Check if valid key
            If ew_Empty(CompanyBranchDictionary.DictionaryID.CurrentValue) Then
                ' With no key there is nothing to edit, so the user is returned to the list page
                ' and the response ends there.
                Page_Terminate("CompanyBranchDictionarylist.aspx") ' Invalid key, return to list
            End If

            ' Perform action based on action code
            Select Case CompanyBranchDictionary.CurrentAction
                Case "I" ' Display form
                    ' The key is unknown or the read failed, because LoadRow returns False on an
                    ' exception as well. The NoRecord phrase stays in session, so the list page
                    ' can show it.
                    If (Not LoadRow()) Then  ' Load record based on key
                        FailureMessage = Language.Phrase("NoRecord") ' No record found
                        Page_Terminate("CompanyBranchDictionarylist.aspx") ' No matching record, return to list
                    End If
                Case "U" ' Update
                    ' The SendEmail flag is set on the shared table object before EditRow runs.
                    CompanyBranchDictionary.SendEmail = True ' Send email on update success
                    ' On success, the success message is stored in session and the user is
                    ' redirected to the table's ReturnUrl. The message is then shown by whichever
                    ' page loads next.
                    If (EditRow()) Then ' Update record based on key
                        SuccessMessage = Language.Phrase("UpdateSuccess") ' Update success
                        Page_Terminate(CompanyBranchDictionary.ReturnUrl) ' Return to caller
                    Else
                        ' On failure, EditRow has usually set FailureMessage. RestoreFormValues
                        ' keeps the user's input so it is shown again.
                        CompanyBranchDictionary.EventCancelled = True ' Event cancelled
                        RestoreFormValues() ' Restore form values if update failed
                    End If
            End Select

            ' Render the record
            CompanyBranchDictionary.RowType = EW_ROWTYPE_EDIT ' Render as Edit
            ' Attributes are reset before rendering, so values left from an earlier render do not
            ' carry over.
            CompanyBranchDictionary.ResetAttrs()
            RenderRow()
        End Sub

        ' Load form values
        Public Sub LoadFormValues()

            ' Load from form
            If Not CompanyBranchDictionary.DictionaryID.FldIsDetailKey Then
                ' A field that the table marks as a detail key is not read from the form. It keeps
                ' its value from elsewhere, such as a master record.
                CompanyBranchDictionary.DictionaryID.FormValue = ObjForm.GetValue("x_DictionaryID")
            End If
            If Not CompanyBranchDictionary.BranchID.FldIsDetailKey Then
                CompanyBranchDictionary.BranchID.FormValue = ObjForm.GetValue("x_BranchID")
            End If
            If Not CompanyBranchDictionary.LanguageID.FldIsDetailKey Then
                CompanyBranchDictionary.LanguageID.FormValue = ObjForm.GetValue("x_LanguageID")
            End If
            If Not CompanyBranchDictionary.zName.FldIsDetailKey Then
                CompanyBranchDictionary.zName.FormValue = ObjForm.GetValue("x_zName")
            End If
            If Not CompanyBranchDictionary.Address.FldIsDetailKey Then
                CompanyBranchDictionary.Address.FormValue = ObjForm.GetValue("x_Address")
            End If
        End Sub

        ' Restore form values
        Public Sub RestoreFormValues()
            ' The stored row is reloaded first, then the five posted values overwrite the current
            ' values. The redisplayed form therefore shows what the user typed, not what is in the
            ' database.
            LoadRow()
            CompanyBranchDictionary.DictionaryID.CurrentValue = CompanyBranchDictionary.DictionaryID.FormValue
            CompanyBranchDictionary.BranchID.CurrentValue = CompanyBranchDictionary.BranchID.FormValue
            CompanyBranchDictionary.LanguageID.CurrentValue = CompanyBranchDictionary.LanguageID.FormValue
            CompanyBranchDictionary.zName.CurrentValue = CompanyBranchDictionary.zName.FormValue
            CompanyBranchDictionary.Address.CurrentValue = CompanyBranchDictionary.Address.FormValue
        End Sub

        ' Load row
        Public Function LoadRow() As Boolean
            Dim dr As SqlDataReader = Nothing

            ' Load Row
            Dim sFilter As String = CompanyBranchDictionary.KeyFilter
            ' The Row_Selecting hook may rewrite the key filter before it becomes the table's
            ' current filter and shapes the generated SQL.
            CompanyBranchDictionary.Row_Selecting(sFilter)
            CompanyBranchDictionary.CurrentFilter = sFilter
            Dim sSql As String = CompanyBranchDictionary.SQL
            Try
                dr = Conn.GetTempDataReader(sSql)
                ' Only the first matching row is used. Any exception is swallowed and also
                ' reported as False, and Finally closes the temporary reader on every path,
                ' including the early returns.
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
            ' A Nothing reader is ignored, leaving the field values as they were.
            If dr Is Nothing Then
                Exit Sub
            End If

            ' Get the field contents
            Dim row As OrderedDictionary = Conn.GetRow(dr)
            ' Row_Selected sees the row dictionary before the field values are copied out of it.
            ' Note that the zName field maps to the "Name" column.
            CompanyBranchDictionary.Row_Selected(row)
            CompanyBranchDictionary.DictionaryID.DbValue = row("DictionaryID")
            CompanyBranchDictionary.BranchID.DbValue = row("BranchID")
            CompanyBranchDictionary.LanguageID.DbValue = row("LanguageID")
            CompanyBranchDictionary.zName.DbValue = row("Name")
            CompanyBranchDictionary.Address.DbValue = row("Address")
        End Sub

        ' Render row values based on field settings
        Public Sub RenderRow()

            ' Call Row_Rendering event
            CompanyBranchDictionary.Row_Rendering()

            ' Edit rendering only applies to edit rows. DictionaryID is shown read-only, so only
            ' its current value is copied into EditValue.
            If (CompanyBranchDictionary.RowType = EW_ROWTYPE_EDIT) Then ' Edit row

                ' DictionaryID (read-only)
                CompanyBranchDictionary.DictionaryID.EditCustomAttributes = ""
                CompanyBranchDictionary.DictionaryID.EditValue = CompanyBranchDictionary.DictionaryID.CurrentValue
                CompanyBranchDictionary.DictionaryID.ViewCustomAttributes = ""

                ' LanguageID
                CompanyBranchDictionary.LanguageID.EditCustomAttributes = ""

                ' Set up lookup SQL and connection
                alwrk = Conn.GetRows("SELECT [LanguageID], [LanguageName] AS [DispFld], '' AS [Disp2Fld], '' AS [Disp3Fld], '' AS [Disp4Fld], '' AS [SelectFilterFld]" & " FROM [dbo].[Language]")
                ' A placeholder entry is put in front of the lookup rows, with an empty value and
                ' the PleaseSelect prompt. For example, three Language rows produce four entries,
                ' and the blank one is listed first.
                alwrk.Insert(0, New OrderedDictionary)
                CType(alwrk(0), OrderedDictionary).Add("0", "")
                CType(alwrk(0), OrderedDictionary).Add("1", Language.Phrase("PleaseSelect"))
                CompanyBranchDictionary.LanguageID.EditValue = alwrk

                ' zName
                CompanyBranchDictionary.zName.EditCustomAttributes = ""
                ' Free-text values are HTML-encoded before they are placed in the edit inputs.
                CompanyBranchDictionary.zName.EditValue = ew_HtmlEncode(CompanyBranchDictionary.zName.CurrentValue)

                ' Address
                CompanyBranchDictionary.Address.EditCustomAttributes = ""
                CompanyBranchDictionary.Address.EditValue = ew_HtmlEncode(CompanyBranchDictionary.Address.CurrentValue)
            End If

            ' Set up field titles for add, edit and search rows
            If (CompanyBranchDictionary.RowType = EW_ROWTYPE_ADD) OrElse (CompanyBranchDictionary.RowType = EW_ROWTYPE_EDIT) OrElse (CompanyBranchDictionary.RowType = EW_ROWTYPE_SEARCH) Then
                ' Field titles are set up for add, edit and search rows. Row_Rendered is skipped
                ' only for aggregate-init rows.
                CompanyBranchDictionary.SetupFieldTitles()
            End If

            ' Call Row Rendered event
            If CompanyBranchDictionary.RowType <> EW_ROWTYPE_AGGREGATEINIT Then
                CompanyBranchDictionary.Row_Rendered()
            End If
        End Sub

        ' Validate form
        Public Function ValidateForm() As Boolean

            ' Initialize
            gsFormError = ""
            ' LanguageID, zName and Address are required. BranchID and DictionaryID are not
            ' checked here. For example, if zName and Address are both empty, two
            ' "EnterRequiredField - caption" messages are combined into gsFormError and the result
            ' is False.
            If ew_Empty(CompanyBranchDictionary.LanguageID.FormValue) Then ew_AddMessage(gsFormError, Language.Phrase("EnterRequiredField") & " - " & CompanyBranchDictionary.LanguageID.FldCaption)
            If ew_Empty(CompanyBranchDictionary.zName.FormValue) Then ew_AddMessage(gsFormError, Language.Phrase("EnterRequiredField") & " - " & CompanyBranchDictionary.zName.FldCaption)
            If ew_Empty(CompanyBranchDictionary.Address.FormValue) Then ew_AddMessage(gsFormError, Language.Phrase("EnterRequiredField") & " - " & CompanyBranchDictionary.Address.FldCaption)

            ' Return validate result
            Dim bValid As Boolean = ew_Empty(gsFormError)

            ' Call Form_CustomValidate event
            Dim sFormCustomError As String = ""
            ' Because of AndAlso, Form_CustomValidate is called only if the built-in checks
            ' passed. Its error text is added to gsFormError either way, and stays empty if the
            ' hook did not run.
            bValid = bValid AndAlso Form_CustomValidate(sFormCustomError)
            ew_AddMessage(gsFormError, sFormCustomError)

            ' Page_Main reads gsFormError as the failure message when this returns False.
            Return bValid
        End Function

        ' Update record based on key values
        Public Function EditRow() As Boolean

            ' rsnew collects only the field values handed to SetDbValue, and row keeps the old
            ' values for the update hooks.
            Dim bUpdateRow As Boolean = False
            Dim rsold As SqlDataReader = Nothing
            Dim rsnew As OrderedDictionary = New OrderedDictionary()
            Dim row As OrderedDictionary = Nothing

            ' Set up key filter
            CompanyBranchDictionary.CurrentFilter = CompanyBranchDictionary.KeyFilter

            ' The key filter set just above limits the generated SQL to the record being edited.
            Dim sSql As String = CompanyBranchDictionary.SQL
            Try
                rsold = Conn.GetDataReader(sSql)
            Catch ex As Exception
                ' A failed query is reported through FailureMessage, and the method returns before
                ' any update.
                FailureMessage = ex.Message
                If rsold IsNot Nothing Then rsold.Close()
                Return False
            End Try
            ' If the record no longer exists, the method returns False without setting any failure
            ' message.
            If Not rsold.Read Then
                rsold.Close()
                Return False
            Else
                Try
                    ' Old values are captured before the reader is closed, so that Row_Updating
                    ' and Row_Updated can compare old and new values.
                    row = Conn.GetRow(rsold)

                    ' BranchID: the master's key when opened under the branch master
                    If ew_NotEmpty(CompanyBranchDictionary.BranchID.SessionValue) Then CompanyBranchDictionary.BranchID.CurrentValue = CompanyBranchDictionary.BranchID.SessionValue
                    ' When BranchID has a session value, it replaces the posted value. Each
                    ' SetDbValue call receives the field's ReadOnly flag and DBNull as its
                    ' default.
                    CompanyBranchDictionary.BranchID.SetDbValue(rsnew, CompanyBranchDictionary.BranchID.CurrentValue, DBNull.Value, CompanyBranchDictionary.BranchID.ReadOnly)

                    ' LanguageID
                    CompanyBranchDictionary.LanguageID.SetDbValue(rsnew, CompanyBranchDictionary.LanguageID.CurrentValue, DBNull.Value, CompanyBranchDictionary.LanguageID.ReadOnly)

                    ' zName
                    CompanyBranchDictionary.zName.SetDbValue(rsnew, CompanyBranchDictionary.zName.CurrentValue, DBNull.Value, CompanyBranchDictionary.zName.ReadOnly)

                    ' Address
                    CompanyBranchDictionary.Address.SetDbValue(rsnew, CompanyBranchDictionary.Address.CurrentValue, DBNull.Value, CompanyBranchDictionary.Address.ReadOnly)
                Catch ex As Exception
                    ' A failure while building the new values closes the reader and aborts without
                    ' touching the database.
                    FailureMessage = ex.Message
                    rsold.Close()
                    Return False
                End Try
                ' The reader is closed before the update is issued, so only the update runs
                ' against the record from here on.
                rsold.Close()

                ' Update current values
                If CompanyBranchDictionary.Row_Updating(row, rsnew) Then
                    ' The Row_Updating hook can veto the update. An update counts as successful
                    ' only if at least one row was affected.
                    Try
                        If rsnew.Count > 0 Then
                            bUpdateRow = CompanyBranchDictionary.Update(rsnew) > 0 ' Update
                        Else
                            ' An empty rsnew means there is nothing to write, and this is treated
                            ' as success rather than failure.
                            bUpdateRow = True ' No field to update
                        End If
                    Catch ex As Exception
                        ' If the update throws, the method returns at once, so Row_Updated is not
                        ' called.
                        FailureMessage = ex.Message
                        Return False
                    End Try
                Else
                    ' A cancel message set by the hook is shown once and then cleared on the table
                    ' object. Without one, the generic UpdateCancelled phrase is used.
                    If CompanyBranchDictionary.CancelMessage <> "" Then
                        FailureMessage = CompanyBranchDictionary.CancelMessage
                        CompanyBranchDictionary.CancelMessage = ""
                    Else
                        FailureMessage = Language.Phrase("UpdateCancelled")
                    End If
                    bUpdateRow = False
                End If

                ' Call Row_Updated event
                If bUpdateRow Then CompanyBranchDictionary.Row_Updated(row, rsnew)
                ' Row_Updated runs only after a successful update, and the result decides between
                ' redirecting and redisplaying the form.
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
