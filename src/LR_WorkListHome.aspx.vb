' Lab work list home page code that sets up its first view and its procedure group picker. On the
' first request it checks the session and builds the picker's HTML into divNurseStationSel. It
' also fills hidden fields with a date range ending today and preselects a work group whose
' description contains BIOCHEMISTRY. Client-side values are set through jQuery snippets that
' RunScript registers on the page. When the request URL contains frmleftmenu, the status view
' handler is called directly. Focus is chosen from the SearchSelection request value on every
' load, postbacks included.
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports Cylaza.Sysatro.CAS.Domain
Imports Cylaza.Sysatro.CAS.Core

Partial Class LR_WorkListHome
    Inherits System.Web.UI.Page

#Region "Events"

    'Purpose: to intiate whole actions in the page
    'Input: send, e object recieved
    'Output: Bind, set pages controls

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'Centralized Session checking in GenClass
        objGenFun.CheckSession()

        ' Setup runs only on the first request. On postbacks the hidden fields keep whatever
        ' values the browser posts back.
        If Not Page.IsPostBack Then
            Try
                Dim strUrl As String = Request.Url.ToString()
                Dim blnScreenSelection As Boolean = False

                ' The check is case-insensitive and looks at the whole URL, query string included.
                If strUrl.ToLower().Contains("frmleftmenu") Then
                    blnScreenSelection = True
                End If

                Dim objWR As New LabResultBLL()
                Dim intBackDays As Integer
                objGenFun.CheckSession()

                ' FillProcedures uses its default flag here, so the codes it selects are also
                ' saved to Session("PgCode").
                If Len(hdnNSCode.Value) = 0 Then

                    FillProcedures()
                End If

                ' Passing False sends the statements as they are, without a document-ready
                ' wrapper.
                RunScript("$('input[id*=hdnCurrentActive]').val('work');", False)
                RunScript("$('input[id*=hdnStatusDate]').val('');", False)
                intBackDays = objWR.GetLabBackdaysParameter(Session("HoCode"))
                ' The back-days parameter is negated so that DateAdd moves into the past. For
                ' example, 7 becomes -7, and today 10/05 gives a start of 03/05.
                intBackDays = intBackDays * -1

                hdnFrmDate.Value = objGenFun.GetDateString(DateAdd(DateInterval.Day, intBackDays, Now.Date), "dd/MM/yyyy")
                hdnToDate.Value = objGenFun.GetDateString(Now.Date, "dd/MM/yyyy")
                hdnClickingType.Value = "main"

                Dim dtWorkGroup As DataTable
                dtWorkGroup = objWR.GetWorkGroups(Session("HoCode"), Session("OutletCode"), "")
                If dtWorkGroup.Rows.Count > 0 Then

                    Dim dView As New DataView()
                    ' The new DataView is replaced by the table's DefaultView, so the filter below
                    ' acts on the table's default view.
                    dView = dtWorkGroup.DefaultView
                    Dim strTXTwrkgrp As String = "BIOCHEMISTRY"
                    ' The LIKE pattern with % on both sides matches any description containing
                    ' BIOCHEMISTRY. Only the first matching row is used; if nothing matches, the
                    ' three fields stay unset.
                    dView.RowFilter = "WGC_DESC like '%" & strTXTwrkgrp & "%'"
                    If dView.Count > 0 Then
                        hdnSTRWorkGroup.Value = dView(0)("WGC_DESC")
                        hdnWorkGroup.Value = dView(0)("WG_CODE")
                        txtWorkGroup.Value = dView(0)("WGC_DESC")
                    End If
                End If
                hdnReserveDateforDivStatus.Value = DateTime.Today.ToString("dd/MM/yyyy")
                If blnScreenSelection = True Then
                    ' The handler is called with Nothing for both sender and event arguments.
                    BTNViewStatus_Click(Nothing, Nothing)
                End If


            Catch ex As Exception
                objGenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            End Try
        End If
        ' These two calls run on every request, postbacks included.
        AssignLegendbarContent()
        SetControlFocus()
    End Sub

#End Region

#Region "Controls"

    Private Sub SetControlFocus()
        Try
            ' Contains tests a substring of this list, so any fragment of it, such as "B", passes.
            ' Values with no Case below, such as SR, leave focus unset.
            Dim strSearchTypes As String = "BW,PW,PN,SW,WW,SR"
            If Not IsNothing(Request("SearchSelection")) Then
                If strSearchTypes.Contains(Request("SearchSelection")) Then
                    Select Case Request("SearchSelection")
                        Case "BW"
                            txtBillNo.Focus()
                        Case "PW"
                            txtPatientID.Focus()
                        Case "PN"
                            txtPatientName.Focus()
                        Case "SW"
                            txtSampleNo.Focus()
                        Case "WW"
                            txtWorkListNo.Focus()
                    End Select
                Else
                    txtBillNo.Focus()
                End If
            Else
                txtBillNo.Focus()
            End If

        Catch ex As Exception
            objGenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

#End Region

#Region "Custom Functions"

    'Purpose: It is custom function to build the procedure group selection list
    'Input: Optional flag, "N" stores the selected procedure groups in session
    'Output: Fills the selection panel with the user's procedure groups
    Public Sub FillProcedures(Optional ByVal CalFrm As Char = "N")
        Dim dtProcedureGroups As DataTable = New DataTable()
        Dim strHTML As String = ""
        Dim strChecked As String = ""
        Dim strActive As String = ""
        Dim strNScodes As String = ""
        Dim intCount As Integer = 0
        Dim objLab As New LabResultBLL()

        strHTML = ""
        strActive = ""
        strChecked = ""
        dtProcedureGroups.Clear()
        intCount = 0
        strNScodes = ""

        ' Groups are looked up by the Module request value and the session user code.
        dtProcedureGroups = objLab.GetProcedureGroups(Request("Module"), Session("UserCode"))
        If Not IsNothing(Session("PgCode")) And Len(hdnNSCode.Value) = 0 Then
            ' The stored codes seed a blank selection only. Quote characters are stripped from
            ' them before the list is compared against them.
            hdnNSCode.Value = Session("PgCode").ToString.Replace("'", "")
        End If
        If dtProcedureGroups.Rows.Count > 0 Then
            strHTML = "<ul style='padding:0px;margin-top:0px;min-width:230px !important'><span style='line-height: 18px;margin-left:0px;width:100%;box-sizing:border-box;margin-top: 0px;' class='DocSelTitle'><input type='checkbox' id='ChkAll' runat='server' style='float: left;margin-right: 19px;left:6px;top:2px'/>Change Procedure Groups</span> <img id='imgNurseClose' src='../Img/whiteclose.png' title='Close' class='BoxClose' style='background: rgb(100, 93, 93);opacity: unset;width: 14px;background: rgb(211, 71, 27);top:6px; height: 14px;padding:3px;margin-right: 0px;margin-top:18px;'>"
            strHTML += "<div style='width:100%;box-sizing:border-box;max-height:265px;margin-bottom:5px;overflow-y:auto'>"
            ' An empty filter returns every row, sorted by PGC_DESC ascending.
            For Each dr As DataRow In dtProcedureGroups.Select("", "PGC_DESC")
                ' With no stored selection, every group is shown checked and its code is
                ' collected.
                If hdnNSCode.Value <> "" Then
                    ' A row counts as selected when its code is one of the comma-separated
                    ' codes held in hdnNSCode.
                    If hdnNSCode.Value.Split(","c).Select(Function(s) s.Trim).Contains(dr("PG_CODE").ToString) Then
                        strActive = " class='Active' "
                        strChecked = " checked='checked' "
                        ' Codes collect with a trailing comma, for example "A1,B2,".
                        strNScodes = strNScodes & dr("PG_CODE") & ","
                    Else
                        strActive = ""
                        strChecked = ""
                    End If
                Else
                    strActive = " class='Active' "
                    strChecked = " checked='checked' "
                    strNScodes = strNScodes & dr("PG_CODE") & ","
                End If
                ' The counter gives each checkbox a unique id in sort order: chkProcedure1,
                ' chkProcedure2 and so on.
                intCount = intCount + 1
                ' Each item carries its code in data-Nscode. The description is trimmed and
                ' proper-cased, so "CLINICAL PATHOLOGY" shows as "Clinical Pathology".
                strHTML = strHTML & "<li data-Nscode=" & dr("PG_CODE") & "><a style='width:100% !important;box-sizing:border-box;height:30px;' href='#' " & strActive & "><input type='checkbox' " & strChecked & " id=chkProcedure" & intCount.ToString & " style='float: left;margin-right: 19px;top: 3px;'/>" & Trim(StrConv(Trim(dr("PGC_DESC")), VbStrConv.ProperCase)) & "</a></li>"
            Next
            strHTML += "</ul>"
            strHTML += "<div style='width:100%;box-sizing:border-box;text-align:center;background-color: #f1f1f1;'>"
            strHTML += "<input type='button' class='NewButton' id='btnNurseOk' value='OK' runat='server' style='width: 55px;margin-left: 0px !important;margin-top: 5px;margin-bottom: 5px;'/>"
            strHTML += "<input type='button' class='NewButton' id='btnNurseClose' value='Cancel' runat='server' style='width: 55px;margin-left: 4px' />"
            strHTML += "</div>"
            divNurseStationSel.InnerHtml = strHTML
        Else
            divNurseStationSel.InnerHtml = ""
            ' The hide is wrapped in document ready so that the element exists when the hide runs.
            RunScript("$('#divNurseStationSel').hide();", True)
        End If
        ' Only the "N" flag saves the selection. The trailing comma is removed, so "A1,B2,"
        ' becomes "A1,B2". When there are no rows, an empty string is stored.
        If CalFrm = "N" Then
            Session("PgCode") = strNScodes.Trim.TrimEnd(",")
        End If
    End Sub

    Private Sub RunScript(ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)
        ' This flag controls only the document-ready wrapper. The script tags themselves always
        ' come from the last argument of the registration call.
        If addScriptTag Then Script = "$(document).ready(function() {   " + Script + "});"
        ' The key combines a timestamp to the second with a Rnd value. Keys therefore usually
        ' differ, so several blocks registered in one request are each emitted rather than dropped
        ' as duplicates.
        System.Web.UI.ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), Date.Now.ToString("yyyyMMddHHmmss") + CStr(Rnd(1500)), Script, True)
    End Sub

#End Region

End Class
