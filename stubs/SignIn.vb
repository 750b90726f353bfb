' STAND-IN for the sign-in service of the larger hospital system, which is not rebuilt here.
' ~/Login.aspx: takes the user code, hospital code, outlet code and user name from the request,
' stores them in the session as the real sign-in does, and goes on to ReturnUrl or to the work
' list page. With no user code it shows a plain form asking for the four values. It checks no
' password.

Namespace ASP
    Public Class login_aspx
        Inherits System.Web.UI.Page
        Implements System.Web.SessionState.IRequiresSessionState

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            If Len(Request("UserCode")) = 0 Then
                Response.Write("<!DOCTYPE html><html><body><form method=""get""><h3>Sign in (stand-in)</h3>" &
                               "User code <input name=""UserCode"" /><br />Hospital code <input name=""HoCode"" /><br />Outlet code <input name=""OutletCode"" /><br />" &
                               "User name <input name=""UserName"" /><br /><input type=""hidden"" name=""ReturnUrl"" value=""" & HttpUtility.HtmlAttributeEncode(Request("ReturnUrl")) & """ />" &
                               "<input type=""submit"" value=""Sign in"" /></form></body></html>")
                Return
            End If
            Session("UserCode") = Request("UserCode")
            Session("HoCode") = Request("HoCode")
            Session("OutletCode") = Request("OutletCode")
            Session("UserName") = Request("UserName")
            Response.Redirect(If(Len(Request("ReturnUrl")) > 0, Request("ReturnUrl"), "~/LabResult/WorkListHome.aspx"), False)
        End Sub
    End Class
End Namespace
