Imports System.Configuration
Imports System.IO
Imports System.Web.Hosting
Imports Npgsql

''' <summary>
''' Functions that every page of the laboratory shares: the session check, the log file and the
''' hospital header of the print templates.
''' </summary>
Public Class GenFunction
    Inherits ClassDbFunctions

#Region "Session"

    ''' <summary>
    ''' Sends a request with no signed-in user to the sign-in page named in web.config and ends it.
    ''' </summary>
    Public Sub CheckSession()
        Dim context As HttpContext = HttpContext.Current
        If Len(context.Session("UserCode")) <= 0 Then
            context.Response.Redirect(ConfigurationManager.AppSettings("LoginUrl") & "?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl), True)
        End If
    End Sub

#End Region

#Region "Log"

    ''' <summary>
    ''' Appends a dated line with the message and the exception to the log file named in web.config.
    ''' </summary>
    Public Sub AddToLogFile(ByVal strMessage As String, ByVal ex As Exception, ByVal strModule As String, ByVal strUser As String)
        Try
            Dim strPath As String = ConfigurationManager.AppSettings("LogFile")
            If strPath.StartsWith("~") Then strPath = HostingEnvironment.MapPath(strPath)
            Directory.CreateDirectory(Path.GetDirectoryName(strPath))
            File.AppendAllText(strPath, Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & strModule & " " & strUser & " " & strMessage & " " & Convert.ToString(ex) & Environment.NewLine)
        Catch
        End Try
    End Sub

#End Region

#Region "Print"

    ''' <summary>
    ''' Fills the hospital placeholders of a print template with the signed-in hospital's row.
    ''' </summary>
    Public Sub HospitalInformation(ByRef strHTML As String, ByVal strCode As String)
        Try
            Dim dt As DataTable = GetDataTable("SELECT mhc_name, mhc_address FROM m_hospital WHERE mh_code = @ho", New NpgsqlParameter("ho", Convert.ToString(HttpContext.Current.Session("HoCode"))))
            If dt.Rows.Count > 0 Then
                strHTML = strHTML.Replace("[HospitalName]", HttpUtility.HtmlEncode(dt.Rows(0)("mhc_name").ToString))
                strHTML = strHTML.Replace("[HospitalAddress]", HttpUtility.HtmlEncode(dt.Rows(0)("mhc_address").ToString))
            End If
        Catch ex As Exception
            AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message, ex, "", "")
        End Try
    End Sub

#End Region

End Class
