Option Strict Off
Option Explicit On

Namespace ASP

    ''' <summary>
    ''' Page class for ~/Admin/CompanyApplicationServicesdelete.aspx. It lists the records picked
    ''' for deletion read-only and posts their keys back with a delete action.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class CompanyApplicationServicesdelete
        Inherits Global.CompanyApplicationServicesdelete

        Private Shared __initialized As Boolean

        ''' <summary>
        ''' Holds the page's string resource. It is read once in the constructor and pointed at in
        ''' FrameworkInitialize, and WriteUTF8ResourceString copies byte ranges out of it into the
        ''' response.
        ''' </summary>
        Private Shared __stringResource As Object

        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/Admin/CompanyApplicationServicesdelete.aspx"
            ' Only the first instance reads the resource and builds the six-entry dependency list.
            ' Later instances reuse both shared fields.
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                Dim dependencies(5) As String
                dependencies(0) = "~/Admin/CompanyApplicationServicesdelete.aspx"
                dependencies(1) = "~/Admin/ewmenu.ascx"
                dependencies(2) = "~/Admin/ewmenu.ascx.vb"
                dependencies(3) = "~/Admin/masterpage.master"
                dependencies(4) = "~/Admin/masterpage.master.vb"
                dependencies(5) = "~/Admin/CompanyApplicationServicesdelete.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' The timeout is 30,000,000 seconds, roughly 347 days, so the script timeout in effect
            ' never applies here.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlContent(ByVal __ctrl As System.Web.UI.Control)
            __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf Me.__RenderContent))
        End Sub

        Private Sub __RenderContent(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            ' Writes 665 bytes of the resource starting at offset 20111, flagged as ASCII-only.
            ' The second block starts at 20776 = 20111 + 665, so the two blocks sit side by side
            ' in the resource with the ValidateRequired line written between them.
            Me.WriteUTF8ResourceString(__w, 20111, 665, True)
            __w.Write(vbCrLf & "CompanyApplicationServices_delete.ValidateRequired = true; // uses JavaScript validation" & vbCrLf)
            Me.WriteUTF8ResourceString(__w, 20776, 376, True)
            ' The recordset is loaded before any title or table markup, so an empty result is
            ' handled before the page body is written.
            CompanyApplicationServices_delete.Recordset = CompanyApplicationServices_delete.LoadRecordset()
            ' A TotalRecs of zero or less means nothing to delete. The reader is closed and
            ' disposed, then Page_Terminate is given the list page's URL.
            If CompanyApplicationServices_delete.TotalRecs <= 0 Then
                If CompanyApplicationServices_delete.Recordset IsNot Nothing Then
                    CompanyApplicationServices_delete.Recordset.Close()
                    CompanyApplicationServices_delete.Recordset.Dispose()
                End If
                CompanyApplicationServices_delete.Page_Terminate("CompanyApplicationServiceslist.aspx")
            End If
            __w.Write(vbCrLf & "<p class=""aspnetmaker ewTitle"">")
            __w.Write(Language.Phrase("Delete"))
            __w.Write("&nbsp;")
            __w.Write(Language.Phrase("TblTypeTABLE"))
            __w.Write(CompanyApplicationServices.TableCaption)
            __w.Write("</p>" & vbCrLf & "<p class=""aspnetmaker""><a href=""")
            __w.Write(CompanyApplicationServices.ReturnUrl)
            __w.Write(""">")
            __w.Write(Language.Phrase("GoBack"))
            __w.Write("</a></p>" & vbCrLf)
            CompanyApplicationServices_delete.ShowPageHeader()
            CompanyApplicationServices_delete.ShowMessage()
            __w.Write(vbCrLf & "<form method=""post"">" & vbCrLf & "<p />" & vbCrLf & "<input type=""hidden"" name=""t"" id=""t"" value=""CompanyApplicationServices"" />" & vbCrLf & "<input type=""hidden"" name=""a_delete"" id=""a_delete"" value=""D"" />" & vbCrLf)
            Dim keyValue As String
            ' Each selected record's key becomes a hidden key_m input. The post then carries one
            ' key_m value per record, in RecKeys order.
            For Each recKey As Object In CompanyApplicationServices_delete.RecKeys
                ' Composite keys arrive as arrays and are joined with commas, so {"4","12"}
                ' becomes "4,12". Single keys go through Convert.ToString. The CType to String()
                ' throws if an array is of another element type.
                If IsArray(recKey) Then keyValue = String.Join(",", CType(recKey, String())) Else keyValue = Convert.ToString(recKey)
                __w.Write(vbCrLf & "<input type=""hidden"" name=""key_m"" id=""key_m"" value=""")
                ' The key is HTML-encoded because it is written inside a value attribute.
                __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(keyValue))
                __w.Write(""" />" & vbCrLf)
            Next
            __w.Write(vbCrLf & "<table class=""ewGrid""><tr><td class=""ewGridContent"">" & vbCrLf & "<div class=""ewGridMiddlePanel"">" & vbCrLf & "<table cellspacing=""0"" class=""ewTable ewTableSeparate"">" & vbCrLf)
            ' TableCustomInnerHtml is written right after the table start tag and before thead.
            __w.Write(CompanyApplicationServices.TableCustomInnerHtml)
            __w.Write(vbCrLf & vbTab & "<thead>" & vbCrLf & vbTab & "<tr class=""ewTableHeader"">" & vbCrLf & vbTab & vbTab & "<td valign=""top"">")
            __w.Write(CompanyApplicationServices.CompanyID.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td valign=""top"">")
            __w.Write(CompanyApplicationServices.ApplicationID.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td valign=""top"">")
            __w.Write(CompanyApplicationServices.ApplicationServiceID.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td valign=""top"">")
            __w.Write(CompanyApplicationServices.FromDate.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td valign=""top"">")
            __w.Write(CompanyApplicationServices.ToDate.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td valign=""top"">")
            __w.Write(CompanyApplicationServices.IsActive.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td valign=""top"">")
            __w.Write(CompanyApplicationServices.IsPaid.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td valign=""top"">")
            __w.Write(CompanyApplicationServices.zEmail.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf & vbTab & "</thead>" & vbCrLf & vbTab & "<tbody>" & vbCrLf)
            ' RecCnt starts at 0 and rises by one per row read, so after the loop it equals the
            ' number of rows written.
            CompanyApplicationServices_delete.RecCnt = 0
            While CompanyApplicationServices_delete.Recordset.Read()
                CompanyApplicationServices_delete.RecCnt += 1
                ' The order matters for each row. Attributes are reset so the previous row's don't
                ' carry over, RowType is set to view, the current reader row is loaded, and
                ' RenderRow then fills the view values written below.
                CompanyApplicationServices.ResetAttrs()
                CompanyApplicationServices.RowType = EW_ROWTYPE_VIEW
                CompanyApplicationServices_delete.LoadRowValues(CompanyApplicationServices_delete.Recordset)
                CompanyApplicationServices_delete.RenderRow()
                __w.Write(vbCrLf & vbTab & "<tr")
                __w.Write(CompanyApplicationServices.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(CompanyApplicationServices.CompanyID.CellAttributes)
                __w.Write(">" & vbCrLf & "<div")
                __w.Write(CompanyApplicationServices.CompanyID.ViewAttributes)
                __w.Write(">")
                __w.Write(CompanyApplicationServices.CompanyID.ListViewValue)
                __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(CompanyApplicationServices.ApplicationID.CellAttributes)
                __w.Write(">" & vbCrLf & "<div")
                __w.Write(CompanyApplicationServices.ApplicationID.ViewAttributes)
                __w.Write(">")
                __w.Write(CompanyApplicationServices.ApplicationID.ListViewValue)
                __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(CompanyApplicationServices.ApplicationServiceID.CellAttributes)
                __w.Write(">" & vbCrLf & "<div")
                __w.Write(CompanyApplicationServices.ApplicationServiceID.ViewAttributes)
                __w.Write(">")
                __w.Write(CompanyApplicationServices.ApplicationServiceID.ListViewValue)
                __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(CompanyApplicationServices.FromDate.CellAttributes)
                __w.Write(">" & vbCrLf & "<div")
                __w.Write(CompanyApplicationServices.FromDate.ViewAttributes)
                __w.Write(">")
                __w.Write(CompanyApplicationServices.FromDate.ListViewValue)
                __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(CompanyApplicationServices.ToDate.CellAttributes)
                __w.Write(">" & vbCrLf & "<div")
                __w.Write(CompanyApplicationServices.ToDate.ViewAttributes)
                __w.Write(">")
                __w.Write(CompanyApplicationServices.ToDate.ListViewValue)
                __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(CompanyApplicationServices.IsActive.CellAttributes)
                __w.Write(">" & vbCrLf)
                ' The box is checked only when CurrentValue converts to the string "1". For
                ' example, the number 1 gives "1" and is checked, while a Boolean True gives
                ' "True" and is not.
                If Convert.ToString(CompanyApplicationServices.IsActive.CurrentValue) = "1" Then
                    __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
                    __w.Write(CompanyApplicationServices.IsActive.ListViewValue)
                    ' The box is disabled and its onclick resets the form, so it only shows the
                    ' stored state and cannot be toggled.
                    __w.Write(""" checked onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
                Else
                    __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
                    __w.Write(CompanyApplicationServices.IsActive.ListViewValue)
                    __w.Write(""" onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
                End If
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(CompanyApplicationServices.IsPaid.CellAttributes)
                __w.Write(">" & vbCrLf)
                If Convert.ToString(CompanyApplicationServices.IsPaid.CurrentValue) = "1" Then
                    __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
                    __w.Write(CompanyApplicationServices.IsPaid.ListViewValue)
                    __w.Write(""" checked onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
                Else
                    __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
                    __w.Write(CompanyApplicationServices.IsPaid.ListViewValue)
                    __w.Write(""" onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
                End If
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(CompanyApplicationServices.zEmail.CellAttributes)
                __w.Write(">" & vbCrLf & "<div")
                __w.Write(CompanyApplicationServices.zEmail.ViewAttributes)
                __w.Write(">")
                __w.Write(CompanyApplicationServices.zEmail.ListViewValue)
                __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End While
            ' The reader is closed and disposed once every row has been written, before the
            ' closing table markup and the button.
            CompanyApplicationServices_delete.Recordset.Close()
            CompanyApplicationServices_delete.Recordset.Dispose()
            ' The submit is named Action. With the hidden a_delete value "D" and the key_m inputs,
            ' it makes up the delete post.
            __w.Write(vbCrLf & vbTab & "</tbody>" & vbCrLf & "</table>" & vbCrLf & "</div>" & vbCrLf & "</td></tr></table>" & vbCrLf & "<p />" & vbCrLf & "<input type=""submit"" name=""Action"" id=""Action"" value=""")
            __w.Write(AspNetMaker9_Travel_System_Centralized.ew_BtnCaption(Language.Phrase("DeleteBtn")))
            __w.Write(""" />" & vbCrLf & "</form>" & vbCrLf)
            CompanyApplicationServices_delete.ShowPageFooter()
            __w.Write(vbCrLf & "<script language=""JavaScript"" type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf & "// Write your table-specific startup script here" & vbCrLf & "// document.write(""page loaded"");" & vbCrLf & "//-->" & vbCrLf & "</script>" & vbCrLf)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As CompanyApplicationServicesdelete)
            __ctrl.CodePage = 65001
            ' A relative master path resolves against the page's own folder, ~/Admin.
            __ctrl.MasterPageFile = "masterpage.master"
            Me.InitializeCulture()
            Me.AddContentTemplate("Content", New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControlContent)))
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' The resource pointer is set before the tree is built, so the render delegate's
            ' WriteUTF8ResourceString calls read from this resource.
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -2131472104
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
