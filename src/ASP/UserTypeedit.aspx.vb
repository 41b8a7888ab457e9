' Defines the page class behind the admin edit form for a UserType record, which fills a master
' page's "Content" placeholder. The first instance loads the shared string resource and the
' file-dependency list, and later instances reuse both. FrameworkInitialize then points the page
' at that resource, builds the control tree and registers the dependencies. At render time,
' __RenderContent interleaves slices of the resource with live values from UserType, UserType_edit
' and Language to emit the form: one row for each visible field, then a submit button and a
' closing script block.
Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class UserTypeedit
        Inherits Global.UserTypeedit

        ''' <summary>
        ''' Set only by the first constructor to run, so the resource read and dependency setup
        ''' happen once per application domain rather than per request.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            ' Dependencies and master-page lookups resolve against this path, so it must match
            ' where the .aspx file sits.
            Me.AppRelativeVirtualPath = "~/Admin/UserTypeedit.aspx"
            If Not UserTypeedit.__initialized Then
                UserTypeedit.__stringResource = Me.ReadStringResource()
                ' In Visual Basic the bound 5 is the last index, so this array holds six entries,
                ' indices 0 through 5.
                Dim dependencies(5) As String
                dependencies(0) = "~/Admin/UserTypeedit.aspx"
                dependencies(1) = "~/Admin/ewmenu.ascx"
                dependencies(2) = "~/Admin/ewmenu.ascx.vb"
                dependencies(3) = "~/Admin/masterpage.master"
                dependencies(4) = "~/Admin/masterpage.master.vb"
                dependencies(5) = "~/Admin/UserTypeedit.aspx.vb"
                UserTypeedit.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                UserTypeedit.__initialized = True
            End If
            ' HttpServerUtility.ScriptTimeout is measured in seconds, so this sets the request
            ' timeout for each page instance.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlContent(ByVal __ctrl As System.Web.UI.Control)
            ' The placeholder's content is drawn by __RenderContent rather than by child controls,
            ' so all of its markup comes from that one method.
            __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf Me.__RenderContent))
        End Sub

        Private Sub __RenderContent(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            ' The resource slices are contiguous: 21152+812 ends at 21964, where the next slice
            ' starts, and 21964+1109 gives 23073. Changing one length or offset without the others
            ' would drop or repeat markup.
            Me.WriteUTF8ResourceString(__w, 21152, 812, True)
            ' The Sort field's error message is JavaScript-encoded because it lands inside the
            ' client-side validation script opened by the preceding resource slice.
            __w.Write(AspNetMaker9_Travel_System_Centralized.ew_JsEncode2(UserType.Sort.FldErrMsg))
            Me.WriteUTF8ResourceString(__w, 21964, 1109, True)
            __w.Write(vbCrLf & "UserType_edit.ValidateRequired = true; // uses JavaScript validation" & vbCrLf)
            Me.WriteUTF8ResourceString(__w, 23073, 451, True)
            __w.Write(Language.Phrase("Edit"))
            __w.Write("&nbsp;")
            __w.Write(Language.Phrase("TblTypeTABLE"))
            __w.Write(UserType.TableCaption)
            __w.Write("</p>" & vbCrLf & "<p class=""aspnetmaker""><a href=""")
            __w.Write(UserType.ReturnUrl)
            __w.Write(""">")
            __w.Write(Language.Phrase("GoBack"))
            __w.Write("</a></p>" & vbCrLf)
            ' Header and message output are triggered at this point in the sequence, after the
            ' title and back link and before the table markup that starts at offset 23524.
            UserType_edit.ShowPageHeader()
            UserType_edit.ShowMessage()
            Me.WriteUTF8ResourceString(__w, 23524, 428, True)
            ' UserTypeID is shown as read-only text, and its current value goes back through a
            ' hidden input, HTML-encoded so quotes cannot break the attribute.
            If UserType.UserTypeID.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_UserTypeID""")
                __w.Write(UserType.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(UserType.UserTypeID.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(UserType.UserTypeID.CellAttributes)
                __w.Write("><span id=""el_UserTypeID"">" & vbCrLf & "<div")
                __w.Write(UserType.UserTypeID.ViewAttributes)
                __w.Write(">")
                __w.Write(UserType.UserTypeID.EditValue)
                __w.Write("</div>" & vbCrLf & "<input type=""hidden"" name=""x_UserTypeID"" id=""x_UserTypeID"" value=""")
                __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(UserType.UserTypeID.CurrentValue))
                __w.Write(""" />" & vbCrLf & "</span>")
                __w.Write(UserType.UserTypeID.CustomMsg)
                __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If UserType.UserTypeName.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_UserTypeName""")
                __w.Write(UserType.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(UserType.UserTypeName.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(UserType.UserTypeName.CellAttributes)
                ' The size and maxlength limits here apply only in the browser, and EditAttributes
                ' is appended after the closing quote of the value attribute.
                __w.Write("><span id=""el_UserTypeName"">" & vbCrLf & "<input type=""text"" name=""x_UserTypeName"" id=""x_UserTypeName"" size=""30"" maxlength=""50"" value=""")
                __w.Write(UserType.UserTypeName.EditValue)
                __w.Write("""")
                __w.Write(UserType.UserTypeName.EditAttributes)
                __w.Write(" />" & vbCrLf & "</span>")
                __w.Write(UserType.UserTypeName.CustomMsg)
                __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If UserType.Sort.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_Sort""")
                __w.Write(UserType.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(UserType.Sort.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(UserType.Sort.CellAttributes)
                __w.Write("><span id=""el_Sort"">" & vbCrLf & "<input type=""text"" name=""x_Sort"" id=""x_Sort"" size=""30"" value=""")
                __w.Write(UserType.Sort.EditValue)
                __w.Write("""")
                __w.Write(UserType.Sort.EditAttributes)
                __w.Write(" />" & vbCrLf & "</span>")
                __w.Write(UserType.Sort.CustomMsg)
                __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If UserType.Show.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_Show""")
                __w.Write(UserType.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(UserType.Show.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(UserType.Show.CellAttributes)
                __w.Write("><span id=""el_Show"">" & vbCrLf)
                ' The box is pre-checked only when the current value matches the string "1". An
                ' unchecked checkbox is not posted by browsers, so x_Show is absent from the form
                ' data in that case.
                If AspNetMaker9_Travel_System_Centralized.ew_SameStr(UserType.Show.CurrentValue, "1") Then selwrk = " checked=""checked""" Else selwrk = ""
                __w.Write(vbCrLf & "<input type=""checkbox"" name=""x_Show"" id=""x_Show"" value=""1""")
                __w.Write(selwrk)
                __w.Write(UserType.Show.EditAttributes)
                __w.Write(" />" & vbCrLf & "</span>")
                __w.Write(UserType.Show.CustomMsg)
                __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            __w.Write(vbCrLf & "</table>" & vbCrLf & "</div>" & vbCrLf & "</td></tr></table>" & vbCrLf & "<p />" & vbCrLf & "<input type=""submit"" name=""btnAction"" id=""btnAction"" value=""")
            ' The button caption comes from the localized "EditBtn" phrase after passing through
            ' ew_BtnCaption.
            __w.Write(AspNetMaker9_Travel_System_Centralized.ew_BtnCaption(Language.Phrase("EditBtn")))
            __w.Write(""" />" & vbCrLf & "</form>" & vbCrLf)
            UserType_edit.ShowPageFooter()
            __w.Write(vbCrLf & "<script language=""JavaScript"" type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf & "// Write your table-specific startup script here" & vbCrLf & "// document.write(""page loaded"");" & vbCrLf & "//-->" & vbCrLf & "</script>" & vbCrLf)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As UserTypeedit)
            ' Code page 65001 is UTF-8, matching the WriteUTF8ResourceString calls used for the
            ' static markup.
            __ctrl.CodePage = 65001
            __ctrl.MasterPageFile = "masterpage.master"
            ' Culture is set before the content template is registered, so localized phrases
            ' resolved afterwards follow it.
            Me.InitializeCulture()
            Me.AddContentTemplate("Content", New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControlContent)))
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            ' This line break is the page's only direct child; all visible markup comes through
            ' the "Content" template.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' The resource pointer must be set before the tree is built and rendered, because
            ' every WriteUTF8ResourceString call reads from it by offset.
            Me.SetStringResourcePointer(UserTypeedit.__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(UserTypeedit.__fileDependencies)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' A fixed constant returned for every instance of this page type.
            Return -301312159
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' Delegates unchanged to the base page, which runs the normal page lifecycle.
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
