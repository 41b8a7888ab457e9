Imports System.Data.Common
Imports System.Collections.Specialized

Partial Public Class AspNetMaker9_Travel_System_Centralized

    '
    ' Table object: the generic part of every table class
    '
    Public Class cTable
        ''' <summary>
        ''' Set by each subclass constructor; it prefixes the page names (list, view, edit, add,
        ''' delete) and is part of every session key of the table.
        ''' </summary>
        Protected m_TableVar As String
        Protected m_TableCaption As String
        Protected m_SqlFrom As String ' [dbo].[Table]
        ''' <summary>
        ''' Must be set by the subclass before KeyFilter, the key URLs or Delete are used, since
        ''' they all read it.
        ''' </summary>
        Protected m_KeyField As cField
        ''' <summary>
        ''' Filled by the cField constructor, so it lists fields in the order the subclass created
        ''' them.
        ''' </summary>
        Public Fields As New List(Of cField)

        Public UseTokenInUrl As Boolean = False
        Public RowType As Integer
        Public RowAttrs As New cAttributes
        Public CssClass As String = ""
        Public CssStyle As String = ""
        Public CurrentAction As String = ""
        Public EventCancelled As Boolean = False
        Public Export As String = ""
        Public ExportAll As Boolean = False
        Public ExportReturnUrl As String = ""
        ''' <summary>
        ''' Per-request filter: SQL uses it alone, ListSQL and SelectCountSQL join it with
        ''' SessionWhere, and Update limits its rows with it.
        ''' </summary>
        Public CurrentFilter As String = ""
        Public CurrentOrder As String = ""
        Public CurrentOrderType As String = ""
        Public GridAddRowCount As Integer = 5
        Public AllowAddDeleteRow As Boolean = True
        Public SendEmail As Boolean = False
        Public CancelMessage As String = ""
        Public TableCustomInnerHtml As String = ""
        Private m_ReturnUrl As String = ""

        Public ReadOnly Property TableVar As String
            Get
                Return m_TableVar
            End Get
        End Property

        Public ReadOnly Property TableCaption As String
            Get
                Return m_TableCaption
            End Get
        End Property

        ' Page to return to: the table's list page unless set
        Public Property ReturnUrl As String
            Get
                ' An empty string counts as not set, so assigning "" restores the default, e.g.
                ' Currencylist.aspx.
                If m_ReturnUrl <> "" Then Return m_ReturnUrl
                Return m_TableVar & "list.aspx"
            End Get
            Set(ByVal v As String)
                m_ReturnUrl = v
            End Set
        End Property

        ' Session-backed settings of the table
        Protected Property TableSession(ByVal name As String) As Object
            Get
                ' Keys carry the TableVar, so two tables never share a setting of the same name,
                ' e.g. Travel_System_Centralized_Client_OrderBy.
                Return ew_Session("Travel_System_Centralized_" & m_TableVar & "_" & name)
            End Get
            Set(ByVal v As Object)
                ew_Session("Travel_System_Centralized_" & m_TableVar & "_" & name) = v
            End Set
        End Property

        Public Property SessionOrderBy As String
            Get
                ' A missing session entry converts to an empty string, which ListSQL treats as no
                ' ORDER BY.
                Return Convert.ToString(TableSession("OrderBy"))
            End Get
            Set(ByVal v As String)
                TableSession("OrderBy") = v
            End Set
        End Property

        Public Property SessionWhere As String
            Get
                Return Convert.ToString(TableSession("Where"))
            End Get
            Set(ByVal v As String)
                TableSession("Where") = v
            End Set
        End Property

        Public Property StartRecordNumber As Integer
            Get
                Return ew_ConvertToInt(TableSession("start"))
            End Get
            Set(ByVal v As Integer)
                TableSession("start") = v
            End Set
        End Property

        ' -1 = all records, 0 = not set
        Public Property RecordsPerPage As Integer
            Get
                Return ew_ConvertToInt(TableSession("RecPerPage"))
            End Get
            Set(ByVal v As Integer)
                TableSession("RecPerPage") = v
            End Set
        End Property

        Public Property CurrentMasterTable As String
            Get
                Return Convert.ToString(TableSession("MasterTable"))
            End Get
            Set(ByVal v As String)
                TableSession("MasterTable") = v
            End Set
        End Property

        Public ReadOnly Property SqlOrderBy As String
            Get
                ' Returns an empty string; list ordering comes only from SessionOrderBy in
                ' ListSQL.
                Return ""
            End Get
        End Property

        Private Shared Function SqlWhere(ByVal filter As String) As String
            ' An empty filter gives no WHERE clause at all rather than a WHERE with nothing after
            ' it.
            If ew_NotEmpty(filter) Then Return " WHERE " & filter
            Return ""
        End Function

        Public ReadOnly Property SQL As String
            Get
                ' Uses only CurrentFilter, not the stored session filter, so it reads the rows the
                ' caller picks, for example with KeyFilter.
                Return "SELECT * FROM " & m_SqlFrom & SqlWhere(CurrentFilter)
            End Get
        End Property

        Private ReadOnly Property ListWhere As String
            Get
                ' Starts from the stored filter and combines CurrentFilter into it with
                ' ew_AddFilter, so both limit the list and the count.
                Dim sWhere As String = SessionWhere
                ew_AddFilter(sWhere, CurrentFilter)
                Return SqlWhere(sWhere)
            End Get
        End Property

        Public ReadOnly Property ListSQL As String
            Get
                ' Shares ListWhere with SelectCountSQL, so the count matches the rows listed.
                Dim sSql As String = "SELECT * FROM " & m_SqlFrom & ListWhere
                ' SessionOrderBy is written by UpdateSort, e.g. [ClientName] DESC.
                If SessionOrderBy <> "" Then sSql &= " ORDER BY " & SessionOrderBy
                Return sSql
            End Get
        End Property

        Public ReadOnly Property SelectCountSQL As String
            Get
                Return "SELECT COUNT(*) FROM " & m_SqlFrom & ListWhere
            End Get
        End Property

        ' Filter on the key field's current value
        Public ReadOnly Property KeyFilter As String
            Get
                ' An empty or non-numeric key gives a filter that matches no row; e.g. "abc" gives
                ' 0=1.
                If Not IsNumeric(m_KeyField.CurrentValue) Then Return "0=1"
                ' CLng puts the number straight into the SQL text: 42 gives [ClientID] = 42, and a
                ' numeric string such as "7.6" is rounded to 8.
                Return "[" & m_KeyField.FldName & "] = " & CLng(m_KeyField.CurrentValue)
            End Get
        End Property

        Public Function GetKey(ByVal name As String) As Object
            ' Matches on FldName, the column name passed to cField, not on the member name.
            Return Fields.Find(Function(f) f.FldName = name).CurrentValue
        End Function

        Private ReadOnly Property KeyUrl(ByVal page As String) As String
            Get
                ' The page prefix already ends in ? or &; the key value is URL-encoded, e.g.
                ' ClientID=42.
                Return page & m_KeyField.FldName & "=" & HttpUtility.UrlEncode(Convert.ToString(m_KeyField.CurrentValue))
            End Get
        End Property

        Public ReadOnly Property ViewUrl As String
            Get
                Return KeyUrl(m_TableVar & "view.aspx?")
            End Get
        End Property

        Public ReadOnly Property EditUrl As String
            Get
                Return KeyUrl(m_TableVar & "edit.aspx?")
            End Get
        End Property

        Public ReadOnly Property InlineEditUrl As String
            Get
                ' Points back to the current page with a=edit placed before the key pair.
                Return KeyUrl(ew_CurrentPage() & "?a=edit&")
            End Get
        End Property

        Public ReadOnly Property CopyUrl As String
            Get
                Return KeyUrl(m_TableVar & "add.aspx?")
            End Get
        End Property

        Public ReadOnly Property InlineCopyUrl As String
            Get
                ' Same as InlineEditUrl but with a=copy.
                Return KeyUrl(ew_CurrentPage() & "?a=copy&")
            End Get
        End Property

        Public ReadOnly Property DeleteUrl As String
            Get
                Return KeyUrl(m_TableVar & "delete.aspx?")
            End Get
        End Property

        ' Sort URL of a field: the opposite of its current sort order
        Public Function SortUrl(ByVal fld As cField) As String
            ' No sort links while an action is in progress or the table is being exported.
            If CurrentAction <> "" OrElse Export <> "" Then Return ""
            ' Requests the opposite of the field's stored sort; an unsorted field gets ASC,
            ' because only ASC flips to DESC.
            Return ew_CurrentPage() & "?order=" & HttpUtility.UrlEncode(fld.FldName) & "&ordertype=" & If(fld.Sort = "ASC", "DESC", "ASC")
        End Function

        ' Sort by the field named in CurrentOrder; other fields lose their sort
        Public Sub UpdateSort(ByVal fld As cField)
            ' Only the field named by CurrentOrder keeps a sort, so calling this for every field
            ' leaves at most one sorted field.
            If CurrentOrder = fld.FldName Then
                ' Anything other than DESC becomes ASC, so the stored ORDER BY holds only ASC or
                ' DESC.
                Dim sType As String = If(ew_SameText(CurrentOrderType, "DESC"), "DESC", "ASC")
                fld.Sort = sType
                ' The ORDER BY is stored in the session; the other fields lose their Sort in the
                ' Else branch when they are passed in.
                SessionOrderBy = "[" & fld.FldName & "] " & sType
            Else
                fld.Sort = ""
            End If
        End Sub

        ' Row attributes
        Public Sub ResetAttrs()
            ' Clears the row and every field's attribute sets, so attributes set for one row do
            ' not carry over to the next.
            RowAttrs.Clear()
            CssClass = ""
            CssStyle = ""
            For Each fld As cField In Fields
                fld.ViewAttrs.Clear()
                fld.EditAttrs.Clear()
                fld.CellAttrs.Clear()
                fld.LinkAttrs.Clear()
            Next
        End Sub

        Public ReadOnly Property RowAttributes As String
            Get
                ' class and style follow the collected attributes; e.g. CssClass "ewRow" appends
                ' class="ewRow".
                Dim s As String = RowAttrs.ToString()
                If CssClass <> "" Then s &= " class=""" & CssClass & """"
                If CssStyle <> "" Then s &= " style=""" & CssStyle & """"
                Return s
            End Get
        End Property

        ' Field titles: these tables define none
        Public Sub SetupFieldTitles()
        End Sub

        Public Function Update(ByVal rsnew As OrderedDictionary) As Integer
            Dim sets As New List(Of String), args As New List(Of Object)
            For Each name As String In rsnew.Keys
                ' args.Count is read before the value is added, so numbering starts at @p0 and
                ' follows the list.
                sets.Add("[" & name & "] = @p" & args.Count)
                args.Add(rsnew(name))
            Next
            Return Conn.Execute("UPDATE " & m_SqlFrom & " SET " & String.Join(", ", sets) & SqlWhere(CurrentFilter), args.ToArray())
        End Function

        Public Function Insert(ByVal rsnew As OrderedDictionary) As Integer
            Dim cols As New List(Of String), vals As New List(Of String), args As New List(Of Object)
            For Each name As String In rsnew.Keys
                cols.Add("[" & name & "]")
                vals.Add("@p" & args.Count)
                args.Add(rsnew(name))
            Next
            Return Conn.Execute("INSERT INTO " & m_SqlFrom & " (" & String.Join(", ", cols) & ") VALUES (" & String.Join(", ", vals) & ")", args.ToArray())
        End Function

        ' Delete the row whose key is in rs
        Public Function Delete(ByVal rs As OrderedDictionary) As Integer
            ' The key value is read from rs under the key field's column name and passed as @p0,
            ' so rs must contain that column.
            Return Conn.Execute("DELETE FROM " & m_SqlFrom & " WHERE [" & m_KeyField.FldName & "] = @p0", rs(m_KeyField.FldName))
        End Function

        ' Row and recordset events: a table overrides them to act
        Public Overridable Sub Row_Rendering()
        End Sub

        Public Overridable Sub Row_Rendered()
        End Sub

        ''' <summary>
        ''' ByRef lets an override replace the caller's filter.
        ''' </summary>
        Public Overridable Sub Row_Selecting(ByRef filter As String)
        End Sub

        Public Overridable Sub Row_Selected(ByRef row As OrderedDictionary)
        End Sub

        ''' <summary>
        ''' The base returns True; an override can return False, and can change rsnew because it is
        ''' passed ByRef.
        ''' </summary>
        Public Overridable Function Row_Updating(ByVal rsold As OrderedDictionary, ByRef rsnew As OrderedDictionary) As Boolean
            Return True
        End Function

        Public Overridable Sub Row_Updated(ByVal rsold As OrderedDictionary, ByVal rsnew As OrderedDictionary)
        End Sub

        ''' <summary>
        ''' Same contract as Row_Updating.
        ''' </summary>
        Public Overridable Function Row_Inserting(ByVal rsold As OrderedDictionary, ByRef rsnew As OrderedDictionary) As Boolean
            Return True
        End Function

        Public Overridable Sub Row_Inserted(ByVal rsold As OrderedDictionary, ByVal rsnew As OrderedDictionary)
        End Sub

        ''' <summary>
        ''' The base returns True for every row.
        ''' </summary>
        Public Overridable Function Row_Deleting(ByVal rs As OrderedDictionary) As Boolean
            Return True
        End Function

        Public Overridable Sub Row_Deleted(ByVal rs As OrderedDictionary)
        End Sub

        ''' <summary>
        ''' ByRef lets an override replace the caller's recordset filter.
        ''' </summary>
        Public Overridable Sub Recordset_Selecting(ByRef filter As String)
        End Sub

        Public Overridable Sub Recordset_Selected(ByVal rs As DbDataReader)
        End Sub

        Public Sub Dispose()
        End Sub
    End Class

    '
    ' Field of a table object
    '
    Public Class cField
        ''' <summary>
        ''' Owning table, whose TableVar goes into this field's session keys.
        ''' </summary>
        Private m_Table As cTable
        ''' <summary>
        ''' Column name used in SQL, key URLs and record dictionaries.
        ''' </summary>
        Public FldName As String
        Private m_FldCaption As String
        Private m_FldErrMsg As String
        Public FldIsDetailKey As Boolean = False
        Public Visible As Boolean = True
        Public [ReadOnly] As Boolean = False
        ''' <summary>
        ''' Working value: setting DbValue, FormValue or QueryStringValue each overwrites it, so the
        ''' last one assigned wins.
        ''' </summary>
        Public CurrentValue As Object
        Public OldValue As Object
        Public EditValue As Object
        Public ViewValue As Object
        Public HrefValue As Object = ""
        Public TooltipValue As String = ""
        Public CustomMsg As String = ""
        Public ViewAttrs As New cAttributes
        Public EditAttrs As New cAttributes
        Public CellAttrs As New cAttributes
        Public LinkAttrs As New cAttributes
        Public ViewCustomAttributes As String = ""
        Public EditCustomAttributes As String = ""
        Public CellCustomAttributes As String = ""
        Public LinkCustomAttributes As String = ""
        Private m_DbValue As Object
        Private m_FormValue As String

        ''' <summary>
        ''' Adds itself to table.Fields, so creating a field registers it; creating the same field
        ''' twice would list it twice.
        ''' </summary>
        Public Sub New(ByVal table As cTable, ByVal name As String, ByVal caption As String, Optional ByVal errMsg As String = "")
            m_Table = table
            FldName = name
            m_FldCaption = caption
            m_FldErrMsg = errMsg
            table.Fields.Add(Me)
        End Sub

        Public ReadOnly Property FldCaption As String
            Get
                Return m_FldCaption
            End Get
        End Property

        Public ReadOnly Property FldErrMsg As String
            Get
                Return m_FldErrMsg
            End Get
        End Property

        ' Captions of the checkbox values: none, the pages fall back to Yes/No
        Public Function FldTagCaption(ByVal i As Integer) As String
            Return ""
        End Function

        Public Property DbValue As Object
            Get
                Return m_DbValue
            End Get
            Set(ByVal v As Object)
                ' Setting DbValue also resets CurrentValue, so load the database value before
                ' applying form input.
                m_DbValue = v
                CurrentValue = v
            End Set
        End Property

        Public Property FormValue As String
            Get
                Return m_FormValue
            End Get
            Set(ByVal v As String)
                ' After DbValue = 5 and then FormValue = "6", CurrentValue is "6" while DbValue
                ' stays 5.
                m_FormValue = v
                CurrentValue = v
            End Set
        End Property

        Public WriteOnly Property QueryStringValue As String
            Set(ByVal v As String)
                ' No getter; the query string value is kept only in CurrentValue.
                CurrentValue = v
            End Set
        End Property

        ' Master key value kept in the session; non-empty fixes the field
        Public Property SessionValue As Object
            Get
                ' The key includes table and field, e.g.
                ' Travel_System_Centralized_CompanyTermsDictionary_CompanyTermsID_SessionValue.
                Return ew_Session("Travel_System_Centralized_" & m_Table.TableVar & "_" & FldName & "_SessionValue")
            End Get
            Set(ByVal v As Object)
                ew_Session("Travel_System_Centralized_" & m_Table.TableVar & "_" & FldName & "_SessionValue") = v
            End Set
        End Property

        ' "ASC", "DESC" or "", kept in the session
        Public Property Sort As String
            Get
                ' Stored per table and field; a missing entry reads as empty, meaning unsorted.
                Return Convert.ToString(ew_Session("Travel_System_Centralized_" & m_Table.TableVar & "_" & FldName & "_Sort"))
            End Get
            Set(ByVal v As String)
                ew_Session("Travel_System_Centralized_" & m_Table.TableVar & "_" & FldName & "_Sort") = v
            End Set
        End Property

        Public ReadOnly Property ListViewValue As String
            Get
                ' Empty or whitespace-only values render as a non-breaking space, so the cell
                ' still has content.
                If ew_Empty(ViewValue) OrElse Convert.ToString(ViewValue).Trim() = "" Then Return "&nbsp;"
                Return Convert.ToString(ViewValue)
            End Get
        End Property

        Public ReadOnly Property ViewAttributes As String
            Get
                ' Custom attributes follow the collected ones after one space and are added as
                ' written, without encoding.
                Return ViewAttrs.ToString() & If(ViewCustomAttributes <> "", " " & ViewCustomAttributes, "")
            End Get
        End Property

        Public ReadOnly Property EditAttributes As String
            Get
                Return EditAttrs.ToString() & If(EditCustomAttributes <> "", " " & EditCustomAttributes, "")
            End Get
        End Property

        Public ReadOnly Property CellAttributes As String
            Get
                Return CellAttrs.ToString() & If(CellCustomAttributes <> "", " " & CellCustomAttributes, "")
            End Get
        End Property

        Public ReadOnly Property LinkAttributes As String
            Get
                ' Without an href no link attributes are written at all, so LinkAttrs and the
                ' tooltip are dropped too.
                If ew_Empty(HrefValue) Then Return ""
                ' href and title are HTML-encoded; the custom link attributes are not.
                Dim s As String = " href=""" & ew_HtmlEncode(HrefValue) & """" & LinkAttrs.ToString()
                If TooltipValue <> "" Then s &= " title=""" & ew_HtmlEncode(TooltipValue) & """"
                Return s & If(LinkCustomAttributes <> "", " " & LinkCustomAttributes, "")
            End Get
        End Property

        ' rs(field name) = value, or the default when the value is empty, unless skipped
        Public Sub SetDbValue(ByRef rs As OrderedDictionary, ByVal value As Object, ByVal [default] As Object, ByVal skip As Boolean)
            ' skip leaves rs untouched, so when rs is later given to Update or Insert this column
            ' is not written.
            If skip Then Exit Sub
            ' An empty value is replaced by the default, e.g. value "" with default 0 stores 0;
            ' whatever ew_Empty counts as empty gets the default.
            rs(FldName) = If(ew_Empty(value), [default], value)
        End Sub
    End Class

End Class
