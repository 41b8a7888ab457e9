' Renders an edit form for one CompanyBranchDictionary record inside the page's master page, with
' client-side required-field checks. The first constructor call fills three Shared fields (string
' resource, file dependencies, an initialized flag) that every later instance reuses.
' FrameworkInitialize then points the page at that resource and builds the control tree, which
' registers a single "Content" template. When rendered, that template runs __RenderContent, which
' mixes fixed resource slices with live field values, captions and phrases.
Namespace ASP
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class CompanyBranchDictionaryedit
    Inherits Global.CompanyBranchDictionaryedit

    ''' <summary>
    ''' Guards the one-time setup in the constructor, so the resource read and dependency list are
    ''' built once per application domain rather than per request.
    ''' </summary>
    Private Shared __initialized As Boolean

    ''' <summary>
    ''' Holds the page's string resource; FrameworkInitialize points the page at it, and
    ''' WriteUTF8ResourceString later copies slices out of it.
    ''' </summary>
    Private Shared __stringResource As Object

    ''' <summary>
    ''' Wrapped list of files the page depends on, added to every instance in FrameworkInitialize.
    ''' </summary>
    Private Shared __fileDependencies As Object

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        ' Set on every instance before the Shared setup, so each request sees the page's own
        ' virtual path.
        Me.AppRelativeVirtualPath = "~/Admin/CompanyBranchDictionaryedit.aspx"
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            ' New String(5) declares the upper bound, so the array holds six entries, indexes 0
            ' through 5, matching the six assignments below.
            Dim dependencies() As String = New String(5) {}
            dependencies(0) = "~/Admin/CompanyBranchDictionaryedit.aspx"
            dependencies(1) = "~/Admin/ewmenu.ascx"
            dependencies(2) = "~/Admin/ewmenu.ascx.vb"
            dependencies(3) = "~/Admin/masterpage.master"
            dependencies(4) = "~/Admin/masterpage.master.vb"
            dependencies(5) = "~/Admin/CompanyBranchDictionaryedit.aspx.vb"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        ' ScriptTimeout is in seconds and is set per instance, outside the one-time block, so
        ' every request gets this long limit.
        Me.Server.ScriptTimeout = 30000000
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControlContent(ByVal __ctrl As System.Web.UI.Control)
        ' Rendering of the content placeholder is delegated to __RenderContent instead of child
        ' controls, so all of this region's markup comes from that method.
        __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf Me.__RenderContent))
    End Sub

    ''' <summary>
    ''' Writes the whole content region in order: validation script, heading and back link, header
    ''' and message output, the field rows, the submit button, and a trailing script block.
    ''' </summary>
    Private Sub __RenderContent(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
        ' Copies a fixed slice of the string resource given by offset and length; the JavaScript
        ' string literal that the caption below completes is opened inside that slice.
        Me.WriteUTF8ResourceString(__w, 17105, 913, True)
        ' ew_JsEncode2 is applied because the caption lands inside a JavaScript string literal;
        ' the next write closes it with a quote and parenthesis, then begins the zName check.
        __w.Write(AspNetMaker9_Travel_System_Centralized.ew_JsEncode2(CompanyBranchDictionary.LanguageID.FldCaption))
        __w.Write(""");" & vbCrLf & vbTab & vbTab & "elm = fobj.elements[""x"" + infix + ""_zName""];" & vbCrLf & vbTab & vbTab & "if (elm && !ew_HasValue(elm))" & vbCrLf & vbTab & vbTab & vbTab & "return ew_OnError(this, elm, ewLanguage.Phrase(""EnterRequiredField"") + "" - ")
        __w.Write(AspNetMaker9_Travel_System_Centralized.ew_JsEncode2(CompanyBranchDictionary.zName.FldCaption))
        __w.Write(""");" & vbCrLf & vbTab & vbTab & "elm = fobj.elements[""x"" + infix + ""_Address""];" & vbCrLf & vbTab & vbTab & "if (elm && !ew_HasValue(elm))" & vbCrLf & vbTab & vbTab & vbTab & "return ew_OnError(this, elm, ewLanguage.Phrase(""EnterRequiredField"") + "" - ")
        __w.Write(AspNetMaker9_Travel_System_Centralized.ew_JsEncode2(CompanyBranchDictionary.Address.FldCaption))
        ' After the Address caption, another fixed resource slice finishes the validation script.
        Me.WriteUTF8ResourceString(__w, 18018, 1124, True)
        __w.Write(vbCrLf & "CompanyBranchDictionary_edit.ValidateRequired = true; // uses JavaScript validation" & vbCrLf)
        Me.WriteUTF8ResourceString(__w, 19142, 481, True)
        __w.Write(Language.Phrase("Edit"))
        __w.Write("&nbsp;")
        __w.Write(Language.Phrase("TblTypeTABLE"))
        __w.Write(CompanyBranchDictionary.TableCaption)
        __w.Write("</p>" & vbCrLf & "<p class=""aspnetmaker""><a href=""")
        ' ReturnUrl is HTML-encoded because it is placed inside the href attribute.
        __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(CompanyBranchDictionary.ReturnUrl))
        __w.Write(""">")
        __w.Write(Language.Phrase("GoBack"))
        __w.Write("</a></p>" & vbCrLf)
        ' Called between writes to __w, so any output these produce falls between the back link
        ' and the form table.
        CompanyBranchDictionary_edit.ShowPageHeader()
        CompanyBranchDictionary_edit.ShowMessage()
        Me.WriteUTF8ResourceString(__w, 19623, 488, True)
        ' DictionaryID is shown read-only: EditValue goes into a div for display, and CurrentValue
        ' rides along in a hidden input so the key is posted back with the form.
        If CompanyBranchDictionary.DictionaryID.Visible Then
            __w.Write(vbCrLf & vbTab & "<tr id=""r_DictionaryID""")
            __w.Write(CompanyBranchDictionary.RowAttributes)
            __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(CompanyBranchDictionary.DictionaryID.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(CompanyBranchDictionary.DictionaryID.CellAttributes)
            __w.Write("><span id=""el_DictionaryID"">" & vbCrLf & "<div")
            __w.Write(CompanyBranchDictionary.DictionaryID.ViewAttributes)
            __w.Write(">")
            __w.Write(CompanyBranchDictionary.DictionaryID.EditValue)
            __w.Write("</div>" & vbCrLf & "<input type=""hidden"" name=""x_DictionaryID"" id=""x_DictionaryID"" value=""")
            __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(CompanyBranchDictionary.DictionaryID.CurrentValue))
            __w.Write(""" />" & vbCrLf & "</span>")
            __w.Write(CompanyBranchDictionary.DictionaryID.CustomMsg)
            __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
        End If
        ' Both branches emit a hidden x_BranchID holding CurrentValue; they differ only in
        ' attribute order and tag closing, so BranchID is never an editable field on this form.
        If AspNetMaker9_Travel_System_Centralized.ew_NotEmpty(CompanyBranchDictionary.BranchID.SessionValue) Then
            __w.Write(vbCrLf & "<input type=""hidden"" id=""x_BranchID"" name=""x_BranchID"" value=""")
            __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(CompanyBranchDictionary.BranchID.CurrentValue))
            __w.Write(""">" & vbCrLf)
        Else
            __w.Write(vbCrLf & "<input type=""hidden"" name=""x_BranchID"" id=""x_BranchID"" value=""")
            __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(CompanyBranchDictionary.BranchID.CurrentValue))
            __w.Write(""" />" & vbCrLf)
        End If
        If CompanyBranchDictionary.LanguageID.Visible Then
            __w.Write(vbCrLf & vbTab & "<tr id=""r_LanguageID""")
            __w.Write(CompanyBranchDictionary.RowAttributes)
            __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(CompanyBranchDictionary.LanguageID.FldCaption)
            ' The required-field indicator marks LanguageID, zName and Address, the same three
            ' fields the validation script checks.
            __w.Write(Language.Phrase("FieldRequiredIndicator"))
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(CompanyBranchDictionary.LanguageID.CellAttributes)
            __w.Write("><span id=""el_LanguageID"">" & vbCrLf & "<select id=""x_LanguageID"" name=""x_LanguageID""")
            __w.Write(CompanyBranchDictionary.LanguageID.EditAttributes)
            __w.Write(">" & vbCrLf)
            ' emptywrk starts True and becomes False once an option matches the current value.
            emptywrk = True
            ' Options are written only when EditValue is an ArrayList; otherwise the select is
            ' rendered with no options.
            If AspNetMaker9_Travel_System_Centralized.ew_IsArrayList(CompanyBranchDictionary.LanguageID.EditValue) Then
                alwrk = CType(CompanyBranchDictionary.LanguageID.EditValue, ArrayList)
                For itemIndex As Integer = 0 To alwrk.Count - 1
                    ' Each entry is an OrderedDictionary whose index 0 is the option value and
                    ' index 1 the display text. For example, with entries ("1","English") and
                    ' ("2","French") and CurrentValue "2", only the second option gets
                    ' selected="selected".
                    odwrk = CType(alwrk(itemIndex), System.Collections.Specialized.OrderedDictionary)
                    If AspNetMaker9_Travel_System_Centralized.ew_SameStr(odwrk(0), CompanyBranchDictionary.LanguageID.CurrentValue) Then
                        selwrk = " selected=""selected"""
                        emptywrk = False
                    Else
                        selwrk = ""
                    End If
                    __w.Write(vbCrLf & "<option value=""")
                    __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(odwrk(0)))
                    __w.Write("""")
                    __w.Write(selwrk)
                    __w.Write(">" & vbCrLf)
                    __w.Write(odwrk(1))
                    __w.Write(vbCrLf & "</option>" & vbCrLf)
                Next
            End If
            __w.Write(vbCrLf & "</select>" & vbCrLf & "</span>")
            __w.Write(CompanyBranchDictionary.LanguageID.CustomMsg)
            __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
        End If
        If CompanyBranchDictionary.zName.Visible Then
            __w.Write(vbCrLf & vbTab & "<tr id=""r_zName""")
            __w.Write(CompanyBranchDictionary.RowAttributes)
            __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(CompanyBranchDictionary.zName.FldCaption)
            __w.Write(Language.Phrase("FieldRequiredIndicator"))
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(CompanyBranchDictionary.zName.CellAttributes)
            __w.Write("><span id=""el_zName"">" & vbCrLf & "<textarea name=""x_zName"" id=""x_zName"" cols=""35"" rows=""4""")
            __w.Write(CompanyBranchDictionary.zName.EditAttributes)
            __w.Write(">")
            ' EditValue is written directly as the textarea's content; the same pattern is used
            ' for Address below.
            __w.Write(CompanyBranchDictionary.zName.EditValue)
            __w.Write("</textarea>" & vbCrLf & "</span>")
            __w.Write(CompanyBranchDictionary.zName.CustomMsg)
            __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
        End If
        If CompanyBranchDictionary.Address.Visible Then
            __w.Write(vbCrLf & vbTab & "<tr id=""r_Address""")
            __w.Write(CompanyBranchDictionary.RowAttributes)
            __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(CompanyBranchDictionary.Address.FldCaption)
            __w.Write(Language.Phrase("FieldRequiredIndicator"))
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
            __w.Write(CompanyBranchDictionary.Address.CellAttributes)
            __w.Write("><span id=""el_Address"">" & vbCrLf & "<textarea name=""x_Address"" id=""x_Address"" cols=""35"" rows=""4""")
            __w.Write(CompanyBranchDictionary.Address.EditAttributes)
            __w.Write(">")
            __w.Write(CompanyBranchDictionary.Address.EditValue)
            __w.Write("</textarea>" & vbCrLf & "</span>")
            __w.Write(CompanyBranchDictionary.Address.CustomMsg)
            __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
        End If
        __w.Write(vbCrLf & "</table>" & vbCrLf & "</div>" & vbCrLf & "</td></tr></table>" & vbCrLf & "<p />" & vbCrLf & "<input type=""submit"" name=""btnAction"" id=""btnAction"" value=""")
        ' The button caption goes through ew_BtnCaption before being placed in the value
        ' attribute.
        __w.Write(AspNetMaker9_Travel_System_Centralized.ew_BtnCaption(Language.Phrase("EditBtn")))
        __w.Write(""" />" & vbCrLf & "</form>" & vbCrLf)
        CompanyBranchDictionary_edit.ShowPageFooter()
        ' Placeholder script block written at the end of every render; it contains only comments.
        __w.Write(vbCrLf & "<script language=""JavaScript"" type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf & "// Write your table-specific startup script here" & vbCrLf & "// document.write(""page loaded"");" & vbCrLf & "//-->" & vbCrLf & "</script>" & vbCrLf)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As CompanyBranchDictionaryedit)
        ' Code page 65001 is UTF-8, matching the UTF-8 resource writes in __RenderContent.
        __ctrl.CodePage = 65001
        __ctrl.MasterPageFile = "masterpage.master"
        Me.InitializeCulture()
        ' Registers the "Content" template for the master page; building it calls
        ' __BuildControlContent, which attaches the render delegate.
        Me.AddContentTemplate("Content", New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf Me.__BuildControlContent)))
        Dim parser As System.Web.UI.IParserAccessor = __ctrl
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        ' Must come before building the control tree, because rendering reads slices of this
        ' resource by offset.
        Me.SetStringResourcePointer(__stringResource, 0)
        Me.__BuildControlTree(Me)
        ' Attaches the dependency list built once in the constructor to this instance.
        Me.AddWrappedFileDependencies(__fileDependencies)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return -102173407
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        ' Adds nothing to the base request handling; the base class drives initialization,
        ' including FrameworkInitialize, and rendering.
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
