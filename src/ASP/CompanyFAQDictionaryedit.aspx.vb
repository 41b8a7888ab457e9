' Renders the admin edit form for one CompanyFAQDictionary record inside the "Content" placeholder
' of masterpage.master. The first construction in the application loads the page's static markup
' resource and a file-dependency list into shared fields, and every instance reuses them.
' FrameworkInitialize then points the instance at that resource, builds the control tree and
' attaches the dependencies. The content template adds no child controls; it hands rendering to
' __RenderContent, which interleaves resource chunks with field captions, values and attributes.
' The output includes validation script, hidden keys, the LanguageID select, the Question and
' Answer textareas and the submit button.
Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope>
    Public Class CompanyFAQDictionaryedit
        Inherits Global.CompanyFAQDictionaryedit

        ''' <summary>
        ''' Guards the one-time setup; it is set only after both shared fields below have been
        ''' filled.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode>
        Public Sub New()
            ' Assigned on every instance, before the one-time block, because it is per-instance
            ' state.
            Me.AppRelativeVirtualPath = "~/Admin/CompanyFAQDictionaryedit.aspx"
            ' Only a constructor that finds __initialized False reads the resource and builds the
            ' dependency list; later instances reuse the shared values.
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' Dim dependencies(5) declares six slots, indices 0 to 5, and all six are filled
                ' below, so adding or removing a file means resizing this array.
                Dim dependencies(5) As String
                dependencies(0) = "~/Admin/CompanyFAQDictionaryedit.aspx"
                dependencies(1) = "~/Admin/ewmenu.ascx"
                dependencies(2) = "~/Admin/ewmenu.ascx.vb"
                dependencies(3) = "~/Admin/masterpage.master"
                dependencies(4) = "~/Admin/masterpage.master.vb"
                dependencies(5) = "~/Admin/CompanyFAQDictionaryedit.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' Set on every construction, outside the one-time block.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        <System.Diagnostics.DebuggerNonUserCode>
        Private Sub __BuildControlContent(ByVal __ctrl As System.Web.UI.Control)
            ' Nothing is added as a child control here; the content is written straight to the
            ' writer at render time by __RenderContent.
            __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf __RenderContent))
        End Sub

        Private Sub __RenderContent(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            ' Each call writes a slice of the shared resource given by offset and length, so these
            ' pairs must match the resource that SetStringResourcePointer installed.
            Me.WriteUTF8ResourceString(__w, 10996, 892, True)
            ' The caption is JS-encoded because it lands inside a script string literal; the next
            ' write closes that literal with ");" and then opens the check for Question.
            __w.Write(ew_JsEncode2(CompanyFAQDictionary.LanguageID.FldCaption))
            __w.Write(""");" & vbCrLf & vbTab & vbTab & "elm = fobj.elements[""x"" + infix + ""_Question""];" & vbCrLf & vbTab & vbTab & "if (elm && !ew_HasValue(elm))" & vbCrLf & vbTab & vbTab & vbTab & "return ew_OnError(this, elm, ewLanguage.Phrase(""EnterRequiredField"") + "" - ")
            __w.Write(ew_JsEncode2(CompanyFAQDictionary.Question.FldCaption))
            Me.WriteUTF8ResourceString(__w, 11888, 1121, True)
            ' Tells the client-side form object to run its required-field checks before
            ' submitting.
            __w.Write(vbCrLf & "CompanyFAQDictionary_edit.ValidateRequired = true; // uses JavaScript validation" & vbCrLf)
            Me.WriteUTF8ResourceString(__w, 13009, 1339, True)
            __w.Write(Language.Phrase("Edit"))
            __w.Write("&nbsp;")
            __w.Write(Language.Phrase("TblTypeTABLE"))
            __w.Write(CompanyFAQDictionary.TableCaption)
            __w.Write("</p>" & vbCrLf & "<p class=""aspnetmaker""><a href=""")
            __w.Write(CompanyFAQDictionary.ReturnUrl)
            __w.Write(""">")
            __w.Write(Language.Phrase("GoBack"))
            __w.Write("</a></p>" & vbCrLf)
            CompanyFAQDictionary_edit.ShowPageHeader()
            CompanyFAQDictionary_edit.ShowMessage()
            Me.WriteUTF8ResourceString(__w, 14348, 476, True)
            ' Both branches write a hidden x_FAQID holding the encoded current value; which form
            ' is used depends only on whether FAQID.SessionValue is non-empty.
            If ew_NotEmpty(CompanyFAQDictionary.FAQID.SessionValue) Then
                __w.Write(vbCrLf & "<input type=""hidden"" id=""x_FAQID"" name=""x_FAQID"" value=""")
                __w.Write(ew_HtmlEncode(CompanyFAQDictionary.FAQID.CurrentValue))
                __w.Write(""">" & vbCrLf)
            Else
                __w.Write(vbCrLf & "<input type=""hidden"" name=""x_FAQID"" id=""x_FAQID"" value=""")
                __w.Write(ew_HtmlEncode(CompanyFAQDictionary.FAQID.CurrentValue))
                __w.Write(""" />" & vbCrLf)
            End If
            ' The LanguageID row is written only when the field is visible, and its options come
            ' from EditValue.
            If CompanyFAQDictionary.LanguageID.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_LanguageID""")
                __w.Write(CompanyFAQDictionary.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(CompanyFAQDictionary.LanguageID.FldCaption)
                __w.Write(Language.Phrase("FieldRequiredIndicator"))
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(CompanyFAQDictionary.LanguageID.CellAttributes)
                __w.Write("><span id=""el_LanguageID"">" & vbCrLf & "<select id=""x_LanguageID"" name=""x_LanguageID""")
                __w.Write(CompanyFAQDictionary.LanguageID.EditAttributes)
                __w.Write(">" & vbCrLf)
                ' emptywrk starts True and becomes False once an option matches the current value;
                ' it is not read again in this method.
                emptywrk = True
                ' If EditValue is not an ArrayList, the select is written with no options at all.
                If ew_IsArrayList(CompanyFAQDictionary.LanguageID.EditValue) Then
                    alwrk = CType(CompanyFAQDictionary.LanguageID.EditValue, System.Collections.ArrayList)
                    For wrkcntr As Integer = 0 To alwrk.Count - 1
                        ' Item 0 of each entry is the option value and item 1 its display text;
                        ' entry ("2", "French") with CurrentValue "2" yields an option with value
                        ' "2", marked selected, showing French.
                        odwrk = CType(alwrk(wrkcntr), System.Collections.Specialized.OrderedDictionary)
                        If ew_SameStr(odwrk(0), CompanyFAQDictionary.LanguageID.CurrentValue) Then
                            selwrk = " selected=""selected"""
                            emptywrk = False
                        Else
                            selwrk = ""
                        End If
                        __w.Write(vbCrLf & "<option value=""")
                        __w.Write(ew_HtmlEncode(odwrk(0)))
                        __w.Write("""")
                        __w.Write(selwrk)
                        __w.Write(">" & vbCrLf)
                        __w.Write(odwrk(1))
                        __w.Write(vbCrLf & "</option>" & vbCrLf)
                    Next
                End If
                __w.Write(vbCrLf & "</select>" & vbCrLf & "</span>")
                __w.Write(CompanyFAQDictionary.LanguageID.CustomMsg)
                __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            ' Question is rendered as a plain 35x4 textarea whose content is EditValue.
            If CompanyFAQDictionary.Question.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_Question""")
                __w.Write(CompanyFAQDictionary.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(CompanyFAQDictionary.Question.FldCaption)
                __w.Write(Language.Phrase("FieldRequiredIndicator"))
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(CompanyFAQDictionary.Question.CellAttributes)
                __w.Write("><span id=""el_Question"">" & vbCrLf & "<textarea name=""x_Question"" id=""x_Question"" cols=""35"" rows=""4""")
                __w.Write(CompanyFAQDictionary.Question.EditAttributes)
                __w.Write(">")
                __w.Write(CompanyFAQDictionary.Question.EditValue)
                __w.Write("</textarea>" & vbCrLf & "</span>")
                __w.Write(CompanyFAQDictionary.Question.CustomMsg)
                __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            ' Answer uses the same textarea, followed by a script that either locks it or attaches
            ' a rich-text editor.
            If CompanyFAQDictionary.Answer.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_Answer""")
                __w.Write(CompanyFAQDictionary.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(CompanyFAQDictionary.Answer.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(CompanyFAQDictionary.Answer.CellAttributes)
                __w.Write("><span id=""el_Answer"">" & vbCrLf & "<textarea name=""x_Answer"" id=""x_Answer"" cols=""35"" rows=""4""")
                __w.Write(CompanyFAQDictionary.Answer.EditAttributes)
                __w.Write(">")
                __w.Write(CompanyFAQDictionary.Answer.EditValue)
                __w.Write("</textarea>" & vbCrLf & "<script type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf)
                ' When ReadOnly is set, the textarea is wrapped read-only. Otherwise an editor
                ' object is pushed onto ew_DHTMLEditors, and its init function swaps the textarea
                ' for CKEditor sized 35 by 4 times the page multipliers. With autoUpdateElement
                ' false, CKEditor does not copy its content back into the textarea by itself.
                If CompanyFAQDictionary.Answer.ReadOnly Then
                    __w.Write(vbCrLf & "new ew_ReadOnlyTextArea('x_Answer', 35*_width_multiplier, 4*_height_multiplier);" & vbCrLf)
                Else
                    __w.Write("ew_DHTMLEditors.push(new ew_DHTMLEditor(""x_Answer"", function() {" & vbCrLf & vbTab & "var oCKeditor = CKEDITOR.replace('x_Answer', { width: 35*_width_multiplier, height: 4*_height_multiplier, autoUpdateElement: false, baseHref: 'ckeditor/'});" & vbCrLf & vbTab & "this.active = true;" & vbCrLf & "}));" & vbCrLf)
                End If
                __w.Write(vbCrLf & "-->" & vbCrLf & "</script>" & vbCrLf & "</span>")
                __w.Write(CompanyFAQDictionary.Answer.CustomMsg)
                __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            ' The hidden x_DictionaryID carries the key of the record being edited back with the
            ' post.
            __w.Write(vbCrLf & "</table>" & vbCrLf & "</div>" & vbCrLf & "</td></tr></table>" & vbCrLf & "<input type=""hidden"" name=""x_DictionaryID"" id=""x_DictionaryID"" value=""")
            __w.Write(ew_HtmlEncode(CompanyFAQDictionary.DictionaryID.CurrentValue))
            __w.Write(""" />" & vbCrLf & "<p />" & vbCrLf & "<input type=""submit"" name=""btnAction"" id=""btnAction"" value=""")
            __w.Write(ew_BtnCaption(Language.Phrase("EditBtn")))
            __w.Write(""" />" & vbCrLf & "</form>" & vbCrLf)
            ' Called after the form closes, so anything it emits follows the form.
            CompanyFAQDictionary_edit.ShowPageFooter()
            ' The final resource slice closes the markup opened by the earlier slices.
            Me.WriteUTF8ResourceString(__w, 14824, 270, True)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode>
        Private Sub __BuildControlTree(ByVal __ctrl As CompanyFAQDictionaryedit)
            ' Code page 65001 is UTF-8, which matches the UTF-8 resource writes used in rendering.
            __ctrl.CodePage = 65001
            __ctrl.MasterPageFile = "masterpage.master"
            Me.InitializeCulture()
            ' Registers the content template under "Content", and the master page places it there.
            Me.AddContentTemplate("Content", New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf __BuildControlContent)))
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' This must run before __BuildControlTree so that the render delegate's resource
            ' offsets read from this page's resource.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode>
        Public Overrides Function GetTypeHashCode() As Integer
            ' Returns a fixed value; ASP.NET uses this override to identify the page type.
            Return -2036601111
        End Function

        <System.Diagnostics.DebuggerNonUserCode>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' Delegates the whole request pipeline to the base page unchanged.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
