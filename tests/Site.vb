Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' A browser session on the started site (LABRESULT_URL, else http://127.0.0.1:8080): signs in
''' through the sign-in stand-in, posts the work list page back as its form does, and calls its
''' page methods as the page script does.
''' </summary>
Public Class Site
    Public Shared ReadOnly Url As String = If(Environment.GetEnvironmentVariable("LABRESULT_URL"), "http://127.0.0.1:8080")
    Public Const PagePath As String = "/LabResult/WorkListHome.aspx"
    Private Const Prefix As String = "ctl00$DoctorContentPlaceHolder$"
    Private ReadOnly objCookies As New CookieContainer
    Public Html As String
    Public ResponseUrl As String

    Public Sub SignIn(ByVal objLab As Lab)
        Open("/Login.aspx?UserCode=" & objLab.User & "&HoCode=" & objLab.Ho & "&OutletCode=" & objLab.Ou & "&UserName=test%20user")
    End Sub

    Public Function Open(ByVal strPath As String) As String
        Return Send(strPath, Nothing, Nothing)
    End Function

    ''' <summary>The value of the page's input whose name ends with strName.</summary>
    Public Function Field(ByVal strName As String) As String
        Return Inputs().First(Function(i) i.Key.EndsWith(strName)).Value
    End Function

    ''' <summary>
    ''' Posts the form back with changed values, clicking strButton: a submit button goes by name,
    ''' another control as the event target.
    ''' </summary>
    Public Function PostBack(ByVal strButton As String, ByVal ParamArray changes() As String) As String
        Dim form As Dictionary(Of String, String) = Inputs().ToDictionary(Function(i) i.Key, Function(i) i.Value)
        For i As Integer = 0 To changes.Length - 1 Step 2
            form(Prefix & changes(i)) = changes(i + 1)
        Next
        If Regex.IsMatch(Html, "<input[^>]*type=""submit""[^>]*name=""" & Regex.Escape(Prefix & strButton) & """|<input[^>]*name=""" & Regex.Escape(Prefix & strButton) & """[^>]*type=""submit""") Then
            form(Prefix & strButton) = "x"
        Else
            form("__EVENTTARGET") = Prefix & strButton
        End If
        Dim body As String = String.Join("&", form.Select(Function(f) WebUtility.UrlEncode(f.Key) & "=" & WebUtility.UrlEncode(f.Value)))
        Return Send(PagePath, "application/x-www-form-urlencoded", body)
    End Function

    ''' <summary>Calls a page method with a JSON body; returns the JSON answer.</summary>
    Public Function Method(ByVal strName As String, ByVal strJson As String) As String
        Dim strPage As String = Html
        Dim strAnswer As String = Send(PagePath & "/" & strName, "application/json; charset=utf-8", strJson)
        Html = strPage
        Return strAnswer
    End Function

    ''' <summary>How often strText stands in the page.</summary>
    Public Function Count(ByVal strText As String) As Integer
        Return Regex.Matches(Html, Regex.Escape(strText)).Count
    End Function

    ''' <summary>The text of a label of the page.</summary>
    Public Function Label(ByVal strName As String) As String
        Return Regex.Match(Html, "_" & strName & """>([^<]*)<").Groups(1).Value
    End Function

    ''' <summary>The page's hidden and text inputs, by name.</summary>
    Private Function Inputs() As IEnumerable(Of KeyValuePair(Of String, String))
        Dim result As New List(Of KeyValuePair(Of String, String))
        For Each tag As Match In Regex.Matches(Html, "<input\b[^>]*>")
            Dim attributes As Dictionary(Of String, String) = Regex.Matches(tag.Value, "([\w-]+)=""([^""]*)""").Cast(Of Match)().
                GroupBy(Function(a) a.Groups(1).Value.ToLower).ToDictionary(Function(g) g.Key, Function(g) WebUtility.HtmlDecode(g.First.Groups(2).Value))
            If attributes.ContainsKey("name") AndAlso {"hidden", "text"}.Contains(If(attributes.ContainsKey("type"), attributes("type"), "text")) Then
                result.Add(New KeyValuePair(Of String, String)(attributes("name"), If(attributes.ContainsKey("value"), attributes("value"), "")))
            End If
        Next
        Return result
    End Function

    Private Function Send(ByVal strPath As String, ByVal strType As String, ByVal strBody As String) As String
        Dim request As HttpWebRequest = CType(WebRequest.Create(Url & strPath), HttpWebRequest)
        request.CookieContainer = objCookies
        If strBody IsNot Nothing Then
            request.Method = "POST"
            request.ContentType = strType
            Dim bytes As Byte() = Encoding.UTF8.GetBytes(strBody)
            Using stream As Stream = request.GetRequestStream()
                stream.Write(bytes, 0, bytes.Length)
            End Using
        End If
        Using response As HttpWebResponse = CType(request.GetResponse(), HttpWebResponse)
            Using reader As New StreamReader(response.GetResponseStream())
                ResponseUrl = response.ResponseUri.AbsolutePath
                Html = reader.ReadToEnd()
            End Using
        End Using
        Return Html
    End Function
End Class
