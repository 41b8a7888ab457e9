Imports System.Web.UI

Namespace ASP

    ''' <summary>
    ''' User control for ~/Admin/CompanyTermsmaster.ascx. Through a render delegate, it writes a
    ''' one-record summary table of the CompanyTerms table object's captions and current values.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class CompanyTermsmaster
        Inherits Global.CompanyTermsmaster

        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/Admin/CompanyTermsmaster.ascx"
        End Sub

        ''' <summary>
        ''' Writes the master CompanyTerms record: one header row of captions and one row of
        ''' values.
        ''' </summary>
        Private Sub __Render__control1(__w As HtmlTextWriter, parameterContainer As Control)
            __w.Write("<table cellspacing=""0"" class=""ewGrid""><tr><td class=""ewGridContent"">" & vbCrLf & "<table cellspacing=""0"" class=""ewTable ewTableSeparate"">" & vbCrLf & vbTab & "<thead>" & vbCrLf & vbTab & "<tr class=""ewTableHeader"">" & vbCrLf & vbTab & vbTab & "<td>")
            __w.Write(CompanyTerms.CompanyTermsID.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td>")
            __w.Write(CompanyTerms.CompanyID.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td>")
            __w.Write(CompanyTerms.Title.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf & vbTab & "</thead>" & vbCrLf & vbTab & "<tbody>" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td>")
            ' Raw CurrentValue is written, HTML-encoded, rather than a formatted view value, so no
            ' display formatting applies to these cells.
            __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(CompanyTerms.CompanyTermsID.CurrentValue))
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td>")
            __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(CompanyTerms.CompanyID.CurrentValue))
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td>")
            __w.Write(AspNetMaker9_Travel_System_Centralized.ew_HtmlEncode(CompanyTerms.Title.CurrentValue))
            __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf & vbTab & "</tbody>" & vbCrLf & "</table>" & vbCrLf & "</td></tr></table>" & vbCrLf & "<br />" & vbCrLf)
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' Setting this delegate makes the control write its output through __Render__control1
            ' whenever it renders.
            Me.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control1))
        End Sub

    End Class

End Namespace
