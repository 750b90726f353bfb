' Renders the worklist legend bar from the counts held in the page's status labels, fills those
' labels from a per-date summary row, and handles the search and clear buttons that rebuild the
' result table. BTNrightDivFill_Click writes the counts into the LBL labels, and
' AssignLegendbarContent reads the same labels back, so the legend shows whatever the labels hold
' when it runs. The hidden field hdnStatusDate picks between two legend layouts, and the same
' labels feed different tiles in each. Search and clear both go through generateResultTable and
' then apply the same row-visibility script.
Imports Cylaza.Mediware.CAS.Domain
Imports System.Drawing
Imports System.Text
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data.SqlClient
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.IO

Partial Public Class LR_WorkListHome
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Builds the legend as one HTML table string and swaps it into PLHlegend. Every count goes
    ''' through Val, so a label whose text is empty or not numeric shows 0 instead of failing.
    ''' </summary>
    Public Sub AssignLegendbarContent()
        Try
            Dim stringbuilderlegend As New System.Text.StringBuilder
            stringbuilderlegend.AppendLine("<table class='Status' style='margin-top: -7px;'>")
            stringbuilderlegend.AppendLine("<tr>")
            stringbuilderlegend.AppendLine("<td>")
            ' When hdnStatusDate holds any non-blank text, the IP and OP tiles read LBLipS and
            ' LBLopS. Otherwise they read LBLresultVerified and LBLresultNotVerified. Clicking a
            ' tile or its count runs jQuery that finds the span whose id contains the label's id
            ' and clicks that span's grandparent, so the tile fires whatever click handling the
            ' label's container has.
            If hdnStatusDate.Value.Trim().Length > 0 Then
                stringbuilderlegend.AppendLine("<div><span style='padding: 6px;vertical-align: -webkit-baseline-middle;float: left;margin-right: -9px;'>IP Requests</span><div title='In Patient' onclick=""javascript:$('span[id*=LBLipS').parent().parent().click();"" style='Cursor:pointer;' class='IP Legend LGShadow'>IP</div><span title='In Patient' onclick=""javascript:$('span[id*=LBLipS').parent().parent().click();"" style='Cursor:pointer;'  class='Datacount'>" & Val(LBLipS.Text.Trim()) & "</span></div>")
            Else
                stringbuilderlegend.AppendLine("<div><span style='padding: 6px;vertical-align: -webkit-baseline-middle;float: left;margin-right: -9px;'>IP Requests</span><div title='In Patient' onclick=""javascript:$('span[id*=LBLresultVerified').parent().parent().click();"" style='Cursor:pointer;' class='IP Legend LGShadow'>IP</div><span title='In Patient' onclick=""javascript:$('span[id*=LBLresultVerified').parent().parent().click();"" style='Cursor:pointer;'  class='Datacount'>" & Val(LBLresultVerified.Text.Trim()) & "</span></div>")
            End If
            stringbuilderlegend.AppendLine("</td>")
            stringbuilderlegend.AppendLine("<td>")
            If hdnStatusDate.Value.Trim().Length > 0 Then
                stringbuilderlegend.AppendLine("<div><span style='padding: 6px;vertical-align: -webkit-baseline-middle;float: left;margin-right: -15px;'>OP Requests</span><div title='Out Patient' onclick=""javascript:$('span[id*=LBLopS').parent().parent().click();"" style='Cursor:pointer;margin-left:10px;' class='OP Legend LGShadow'>OP</div><span title='Out Patient' onclick=""javascript:$('span[id*=LBLopS').parent().parent().click();"" style='Cursor:pointer;'  class='Datacount'>" & Val(LBLopS.Text.Trim()) & "</span></div>")
            Else
                stringbuilderlegend.AppendLine("<div><span style='padding: 6px;vertical-align: -webkit-baseline-middle;float: left;margin-right: -15px;'>OP Requests</span><div title='Out Patient' onclick=""javascript:$('span[id*=LBLresultNotVerified').parent().parent().click();"" style='Cursor:pointer;margin-left:10px;' class='OP Legend LGShadow'>OP</div><span title='Out Patient' onclick=""javascript:$('span[id*=LBLresultNotVerified').parent().parent().click();"" style='Cursor:pointer;'  class='Datacount'>" & Val(LBLresultNotVerified.Text.Trim()) & "</span></div>")
            End If
            stringbuilderlegend.AppendLine("</td>")
            ' This test is the exact complement of the trimmed-length test above. A blank value
            ' gives the Emergency, High Priority, VIP and VVIP tiles. Any other value gives the
            ' three result-status tiles.
            If hdnStatusDate.Value.Trim() = "" Then
                stringbuilderlegend.AppendLine("<td>")
                stringbuilderlegend.Append("<span style='padding: 6px;vertical-align: -webkit-baseline-middle;float: left;margin-right: -15px;'>Emergency Requests</span><img onclick=""javascript:$('span[id*=LBLworkGroups').parent().parent().click();"" src='../Img/Emergency.png' title='Priority Type Emergency' style='float: left;margin-left:10px;Cursor:pointer;' /><span title='Priority Type Emergency' onclick=""javascript:$('span[id*=LBLworkGroups').parent().parent().click();"" style='Cursor:pointer;margin-left:-3px;'  class='Datacount'>" & Val(LBLworkGroups.Text.Trim()) & "</span>")
                stringbuilderlegend.AppendLine("</td>")

                stringbuilderlegend.AppendLine("<td>")
                ' In this layout, HP shows the LBLipS count, VIP shows LBLopS and VVIP shows
                ' LBLresultPending. These are the labels that drive the IP, OP and Result Pending
                ' tiles in the other layout, so changing what a label holds changes both layouts.
                stringbuilderlegend.Append("<div><span style='padding: 6px;vertical-align: -webkit-baseline-middle;float: left;margin-right: -15px;'>High Priority Requests</span><div id='DivHighPriority' onclick=""javascript:$('span[id*=LBLipS').parent().parent().click();"" class='Priority Legend LGShadow' title='High Priority Request' style='cursor: pointer; margin-left:10px;'>  <b>HP</b><span style='cursor: pointer; margin-top: -9px;  margin-left: 1px;' onclick=""javascript:$('span[id*=LBLipS').parent().parent().click();"" class='Datacount'>" & Val(LBLipS.Text.Trim()) & "</span></div></div>")
                stringbuilderlegend.AppendLine("</td>")

                stringbuilderlegend.AppendLine("<td>")
                stringbuilderlegend.AppendLine("<div><span style='padding: 6px;vertical-align: -webkit-baseline-middle;float: left;margin-right: -15px;'>VIP Requests</span><img src='../Img/vip.png' onclick=""javascript:$('span[id*=LBLopS').parent().parent().click();"" alt='VIP' title='VIP' style='Cursor:pointer;margin-left:15px;'  /><span title='Very Important Person' onclick=""javascript:$('span[id*=LBLopS').parent().parent().click();"" style='Cursor:pointer;'  class='Datacount'>" & Val(LBLopS.Text.Trim()) & "</span></div>")
                stringbuilderlegend.AppendLine("</td>")

                stringbuilderlegend.AppendLine("<td>")
                stringbuilderlegend.AppendLine("<div><span style='padding: 6px;vertical-align: -webkit-baseline-middle;float: left;margin-right: -15px;'>VVIP Requests</span><img src='../Img/vvip.png' onclick=""javascript:$('span[id*=LBLresultPending').parent().parent().click();"" alt='VVIP' title='VVIP' style='Cursor:pointer;letter-spacing: 1px;margin-left:10px;'/><span title='Very Very Important Person' onclick=""javascript:$('span[id*=LBLresultPending').parent().parent().click();"" style='Cursor:pointer;'  class='Datacount'>" & Val(LBLresultPending.Text.Trim()) & "</span></div>")
                stringbuilderlegend.AppendLine("</td>")
            Else
                Dim sColor As String
                ' RGB packs red into the low byte, the same order as a Win32 COLORREF, so
                ' FromWin32 recovers the same channels. ToHtml then turns them into the HTML
                ' colour string placed in the inline background-color. sColor is reassigned before
                ' each status tile, so each tile's markup must be appended before the next
                ' assignment.
                sColor = System.Drawing.ColorTranslator.ToHtml(System.Drawing.ColorTranslator.FromWin32(RGB(209, 0, 139))) 'pink for result pending'D1008B
                stringbuilderlegend.AppendLine("<td>")
                stringbuilderlegend.AppendLine("<div><span style='padding: 6px;vertical-align: -webkit-baseline-middle;float: left;margin-right: -15px;margin-left: 15px;'>Result Pending</span><div title='Result Pending' onclick=""javascript:$('span[id*=LBLresultPending').parent().parent().click();"" style='Cursor:pointer;background-color:" & sColor & ";margin-left:10px;' class='Reserved Legend LGShadow ResultPending'>RP</div><span title='Result Pending' onclick=""javascript:$('span[id*=LBLresultPending').parent().parent().click();"" style='Cursor:pointer;'  class='Datacount'>" & Val(LBLresultPending.Text.Trim()) & "</span></div>")
                stringbuilderlegend.AppendLine("</td>")

                sColor = System.Drawing.ColorTranslator.ToHtml(System.Drawing.ColorTranslator.FromWin32(RGB(5, 148, 204))) 'blue for verification pending'0594CC
                stringbuilderlegend.AppendLine("<td>")
                stringbuilderlegend.AppendLine("<div><span style='padding: 6px;vertical-align: -webkit-baseline-middle;float: left;margin-right: -15px;margin-left: 15px;'>Verification Pending</span><div title='Verification Pending' onclick=""javascript:$('span[id*=LBLresultNotVerified').parent().parent().click();"" style='Cursor:pointer;background-color:" & sColor & ";margin-left:10px;' class='Reserved Legend LGShadow'>VP</div><span title='Verification Pending' onclick=""javascript:$('span[id*=LBLresultNotVerified').parent().parent().click();"" style='Cursor:pointer;'  class='Datacount'>" & Val(LBLresultNotVerified.Text.Trim()) & "</span></div>")
                stringbuilderlegend.AppendLine("</td>")

                sColor = System.Drawing.ColorTranslator.ToHtml(System.Drawing.ColorTranslator.FromWin32(RGB(255, 255, 255))) 'white for verified
                stringbuilderlegend.AppendLine("<td>")
                stringbuilderlegend.AppendLine("<div><span style='padding: 6px;vertical-align: -webkit-baseline-middle;float: left;margin-right: -15px;margin-left: 15px;'>Verified</span><div  title='Verified' onclick=""javascript:$('span[id*=LBLresultVerified').parent().parent().click();"" style='Cursor:pointer;background-color:" & sColor & ";margin-left:10px;' class='Reserved Legend LGShadow'>VD</div><span  title='Verified' onclick=""javascript:$('span[id*=LBLresultVerified').parent().parent().click();"" style='Cursor:pointer;'  class='Datacount'>" & Val(LBLresultVerified.Text.Trim()) & "</span></div>")
                stringbuilderlegend.AppendLine("</td>")

            End If
            stringbuilderlegend.AppendLine("</tr>")
            stringbuilderlegend.AppendLine("</table>")
            ' The whole table becomes a single LiteralControl. The markup is emitted as built, and
            ' the only dynamic parts are the Val-converted counts and sColor.
            Dim litLegend As New LiteralControl(stringbuilderlegend.ToString())
            ' Clearing first means a second call replaces the legend instead of stacking another
            ' table beside it.
            PLHlegend.Controls.Clear()
            PLHlegend.Controls.Add(litLegend)
        Catch ex As Exception
            ' Errors are logged with the method name and raw URL and then swallowed. Because
            ' PLHlegend is only touched after the string is complete, a failure while building
            ' leaves the placeholder as it was before the call.
            objGenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl(), ex, "", "")
        End Try

    End Sub
    ''' <summary>
    ''' Runs the search with the six trimmed filter boxes in a fixed positional order. txtPatientID
    ''' is not among them.
    ''' </summary>
    Protected Sub btnSearchStatus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearchStatus.Click

        Try
            generateResultTable(txtWorkListNo.Value.Trim(), txtSampleNo.Value.Trim(), txtPatientName.Value.Trim(), txtTestName.Value.Trim(), txtBillNo.Value.Trim(), txtIPNo.Value.Trim())
            ' These script calls show the status and print rows, hide the process row and keep the
            ' search controls visible. The clear handler repeats the same sequence so both buttons
            ' leave the panel in one state.
            RunScript("$('#trStatusControls').css({ 'display': 'table-row'});", False)
            RunScript("$('#trProcessControls').css({ 'display': 'none'});", False)
            RunScript("$('#trPrintControls').css({ 'display': 'table-row'});", False)
            ' The print-row status label is hidden whenever the results are regenerated.
            LBLprintRowStatus.Visible = False
            RunScript("$('#divCntrlsforSearch').css({ 'display': 'block' });", False)
        Catch ex As Exception
            objGenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl(), ex, "", "")
        End Try
    End Sub
    Protected Sub btnSearchClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearchClear.Click

        Try
            ' The inputs are cleared before the table is rebuilt, so the returned form shows empty
            ' boxes. The empty strings passed next match what the cleared fields now hold.
            srchClear()
            generateResultTable("", "", "", "", "", "")
            RunScript("$('#trStatusControls').css({ 'display': 'table-row'});", False)
            RunScript("$('#trProcessControls').css({ 'display': 'none'});", False)
            RunScript("$('#trPrintControls').css({ 'display': 'table-row'});", False)
            LBLprintRowStatus.Visible = False
            RunScript("$('#divCntrlsforSearch').css({ 'display': 'block' });", False)
        Catch ex As Exception
            objGenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl(), ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Resets seven input boxes, including txtPatientID, which neither search handler passes to
    ''' generateResultTable.
    ''' </summary>
    Public Sub srchClear()
        txtWorkListNo.Value = ""
        txtSampleNo.Value = ""
        txtPatientName.Value = ""
        txtTestName.Value = ""
        txtBillNo.Value = ""
        txtIPNo.Value = ""
        txtPatientID.Value = ""
    End Sub

    ''' <summary>
    ''' Loads the summary counts for the date held in hdnReserveDateforDivStatus and writes them
    ''' into the status labels.
    ''' </summary>
    Protected Sub BTNrightDivFill_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNrightDivFill.Click
        Try
            Dim dtWorkingList As New DataTable
            Dim objClsDBFunction As New ClassDbFunctions
            Dim status_date As New Date
            ' ConvertToDate fills status_date and returns False when the text does not parse as
            ' day/month/year with two-digit day and month. On failure an error message is shown
            ' and the method exits before any label is assigned, so the labels keep their previous
            ' values.
            If objClsDBFunction.ConvertToDate(hdnReserveDateforDivStatus.Value.Trim(), status_date, "dd/MM/yyyy") = False Then
                showThisMessageAsError("Right Panel Date Not Valid!", True)
                Exit Sub
            End If

            ' Every counter starts at 0 so that a missing row or a null column contributes
            ' nothing.
            Dim Workgroups, countRP, countNV, countV, TotalCount, countIP, countOP As Integer
            countRP = 0 'resultpending
            countNV = 0 'resultnotverified
            countV = 0 'verified
            TotalCount = 0 'totalno of test
            countIP = 0 'inpatients
            countOP = 0 'outpatients
            Workgroups = 0
            dtWorkingList = New DataTable
            ' The summary is scoped by the session's HoCode and OutletCode values and the parsed
            ' date.
            dtWorkingList = (New LabResultBLL).GetRightDivValues(Session("HoCode"), Session("OutletCode"), status_date)
            ' Only the first row is read. With no rows, all counters stay 0, and the labels below
            ' are still set, to 0.
            If dtWorkingList.Rows.Count > 0 Then

                ' Each column is checked for DBNull so a null value leaves its counter at 0.
                ' Workgroups is assigned directly, while the other columns go through Val before
                ' being stored as Integer.
                If Not IsDBNull(dtWorkingList.Rows(0).Item("WorkGroups")) Then
                    Workgroups = dtWorkingList.Rows(0).Item("WorkGroups")
                End If
                If Not IsDBNull(dtWorkingList.Rows(0).Item("ResultPending")) Then
                    countRP = Val(dtWorkingList.Rows(0).Item("ResultPending"))
                End If
                If Not IsDBNull(dtWorkingList.Rows(0).Item("VerificationPending")) Then
                    countNV = Val(dtWorkingList.Rows(0).Item("VerificationPending"))
                End If
                If Not IsDBNull(dtWorkingList.Rows(0).Item("Verified")) Then
                    countV = Val(dtWorkingList.Rows(0).Item("Verified"))
                End If
                If Not IsDBNull(dtWorkingList.Rows(0).Item("IPs")) Then
                    countIP = Val(dtWorkingList.Rows(0).Item("IPs"))
                End If
                ' The total is the sum of the three status counts, and OP is whatever is not IP.
                ' Example: RP 3, NV 2 and V 5 give a total of 10; with IP 4, OP is 6. If IP were
                ' 12, OP would be -2 and is clamped to 0.
                TotalCount = countRP + countNV + countV
                countOP = TotalCount - countIP
                If countOP < 0 Then
                    countOP = 0
                End If


            End If
            ' These labels are the values AssignLegendbarContent reads when it builds the legend,
            ' so the legend only reflects new counts if it is built after this assignment.
            LBLtests.Text = TotalCount
            LBLworkGroups.Text = Workgroups
            LBLipS.Text = countIP
            LBLopS.Text = countOP
            LBLresultPending.Text = countRP
            LBLresultNotVerified.Text = countNV
            LBLresultVerified.Text = countV

        Catch ex As Exception
            ' Database or conversion errors are logged and swallowed, so any labels assigned
            ' before the failure keep their new values and the rest keep their old ones.
            objGenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl(), ex, "", "")
        End Try
    End Sub
End Class
