' Serves a page method that returns an HTML list of lab procedures whose description contains the
' typed filter text. LoadAjax checks the session, gets procedures for the session's HoCode from
' LabResultBLL, and builds list markup. Each item's link calls the client function InsertLabTest,
' and JsArgument encodes the values passed to it.
Imports System.Web
Imports System.Web.Services
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Collections.Generic
Imports Cylaza.Sysatro.CAS.Domain

Partial Class LR_WorkListHome
    Inherits System.Web.UI.Page

#Region "AJAX Function"

    <WebMethod()> _
    Public Shared Function LoadAjax(ByVal paramData As Dictionary(Of String, String)) As String
        Dim oLabResultBLL As New LabResultBLL
        Dim dt As New Data.DataTable
        Dim sb As New StringBuilder

        Dim sFilter As String = ""
        Try
            ' An empty or missing UserCode returns a one-item "Session Expired" list without
            ' querying.
            If Len(HttpContext.Current.Session("UserCode")) <= 0 Then
                sb.AppendLine("<Ul>")
                sb.AppendLine("<li><a><span style='color:red'>Session Expired</span></a><li>")
                sb.AppendLine("</Ul>")
                Return sb.ToString()
            End If

            ' Only Type "TEST" builds output, so any other type returns an empty string.
            Select Case paramData("Type")

                Case "TEST"
                    If paramData("sFilter").Trim().Length > 0 Then

                        ' Doubling single quotes keeps the filter inside the SQL literal, e.g.
                        ' O'BRIEN becomes O''BRIEN.
                        sFilter = " upper(VW_PRODESCRIPTION.PDC_DESC) like '%" & paramData("sFilter").Trim().ToUpper().Replace("'", "''") & "%'"
                    End If

                    dt = oLabResultBLL.GetProceduresListForWorkListPrinting(sFilter, HttpContext.Current.Session("HoCode"))
                    If dt.Rows.Count > 0 Then
                        sb.AppendLine("<Ul>")
                    End If
                    Dim sEncodedFilter As String = HttpUtility.HtmlEncode(paramData("sFilter").ToString())
                    For Each dr As DataRow In dt.Rows
                        ' Highlighting runs on the HTML-encoded description. The encoded filter is
                        ' escaped so it matches literally, ignoring case, and "$" is doubled so
                        ' the replacement text is not read as a group reference.
                        sb.AppendLine("<li><a href=""javascript:InsertLabTest('" & JsArgument(dr("PDC_DESC")) & "','" & JsArgument(dr("pd_code")) & "');"">" & Regex.Replace(HttpUtility.HtmlEncode(dr("PDC_DESC").ToString()), Regex.Escape(sEncodedFilter), "<span style='color:red'>" + sEncodedFilter.Replace("$", "$$") + "</span>", RegexOptions.IgnoreCase) & "</a></li>")
                    Next

                    If dt.Rows.Count > 0 Then
                        sb.AppendLine("</Ul>")
                    Else
                        sb.AppendLine("<Ul>")
                        sb.AppendLine("<li><a><span style='color:red'>No Data Found</span></a><li>")
                        sb.AppendLine("</Ul>")
                    End If

            End Select

            Return sb.ToString()
        Catch ex As Exception
            ' The error is logged with the method name and request URL, and the caller gets the
            ' fixed text "Error Happens".
            Dim GenFunc As New GenFunction
            GenFunc.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , " & "Exception: " & ex.Message() & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            Return "Error Happens"
        End Try
    End Function

    Private Shared Function JsArgument(ByVal value As Object) As String
        Return HttpUtility.HtmlAttributeEncode(HttpUtility.JavaScriptStringEncode(Convert.ToString(value)).Replace("%", "\u0025"))
    End Function
#End Region

End Class
