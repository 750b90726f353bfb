#Region "Imports"
Imports System.Data

Imports System.IO
Imports Microsoft.VisualBasic
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Cylaza.Mediware.CAS.Domain
Imports System.Text
Imports System.Data.OleDb
Imports Cylaza.Mediware.CAS.Common
Imports System.Drawing
Imports System.Collections.Generic
Imports System.Globalization


#End Region
Partial Class LR_WorkListHome
    Inherits System.Web.UI.Page
#Region "Variabls"

#End Region

#Region "Page Load"
    ''' <summary>
    ''' Create Printing of Sample Logging
    ''' </summary>
    Public Sub CreatePrintingSheet()

        Dim BLLobj As LabResultBLL
        Dim dtWorkListDetl As New DataTable
        Dim strBlankHTML As String = ""
        Dim WorkListSampleHTML As New StringBuilder
        Dim ImageHTML As New StringBuilder
        Dim objGenFun As New GenFunction
        BLLobj = New LabResultBLL
        Dim readerWorkList As StreamReader

        Try
            ' The template is read from the html folder under the application root, which
            ' Server.MapPath("~") resolves to a physical path. It holds placeholders such as
            ' [TitleStr], [UserName] and [Details] that the steps below fill in. A missing or
            ' unreadable file makes OpenText throw, and the Catch block at the end logs that and
            ' shows it to the user.
            Dim strHtmlFolder As String = Server.MapPath("~") & "\html\"
            Dim filename As New FileInfo(strHtmlFolder & "LabResultWorkList.htm")
            readerWorkList = filename.OpenText()
            ' The template text is HTML-decoded as a whole before any substitution, so entities
            ' written in the file become literal characters in the string that is later placed on
            ' the page.
            strBlankHTML = Server.HtmlDecode(readerWorkList.ReadToEnd())
            readerWorkList.Close()
            ' The template goes to HospitalInformation before the page-specific placeholders below
            ' are filled.
            objGenFun.HospitalInformation(strBlankHTML, "")

            Dim frmdate As Date = Nothing
            Dim toDate As Date = Nothing
            ' The checks run in this order: from date, then to date, then the batch selection,
            ' each parsed as dd/MM/yyyy. A bad date throws, so it is logged and shown as an error
            ' by the Catch block. An empty batch list is handled differently: an informational
            ' dialog is scripted and the method exits without touching PLHlist. Here the parse
            ' only validates the dates; the header shows the trimmed text of the hidden fields.
            If (objGenFun.ConvertToDate(hdnFrmDate.Value.Trim, frmdate, "dd/MM/yyyy") = False) Then
                Throw New Exception("Invalid From Date!")
            ElseIf (objGenFun.ConvertToDate(hdnToDate.Value.Trim, toDate, "dd/MM/yyyy") = False) Then
                Throw New Exception("Invalid To Date!")
            ElseIf (Len(hdnSelectedPrintingNums.Value.Trim) <= 0) Then
                RunScript("ShowError('Info','Printing batches not found');", False)
                Exit Sub
            End If

            ' String.Replace swaps every occurrence of the token. A token that is absent from the
            ' template is simply left alone, with no error.
            strBlankHTML = strBlankHTML.Replace("[TitleStr]", "Work Number List")
            ' The session user name is put into proper case before insertion, so "LAB USER"
            ' becomes "Lab User".
            strBlankHTML = strBlankHTML.Replace("[UserName]", StrConv(Session("UserName"), VbStrConv.ProperCase))
            ' The print timestamp is rendered in a 12-hour format with an AM/PM marker.
            strBlankHTML = strBlankHTML.Replace("[PrintDate]", objGenFun.GetDateString(DateTime.Now, "dd/MM/yyyy hh:mm tt"))
            strBlankHTML = strBlankHTML.Replace("[AddtnlCol]", "Work Number Generated Date")
            ' The date texts and the work group come from hidden form fields, so they are
            ' HTML-encoded before being written into the page markup.
            strBlankHTML = strBlankHTML.Replace("[ValOfAddtnlCol]", "From " + Server.HtmlEncode(hdnFrmDate.Value.Trim) + " To " + Server.HtmlEncode(hdnToDate.Value.Trim))
            strBlankHTML = strBlankHTML.Replace("[WorkGroup]", Server.HtmlEncode(hdnSTRWorkGroup.Value))

            ' These two values implement grouping by sample. Only the first row of each run of
            ' equal sample numbers gets a serial number and full patient details. For smc_slno
            ' values A, A, B the rows print as serial 1 with full details, then a test-only row,
            ' then serial 2 with full details. Grouping depends on rows of one sample arriving
            ' next to each other.
            Dim prevSampleNo As String = ""
            Dim sampleSlNo As Integer = 0
            dtWorkListDetl.Clear()
            ' The worklist rows are fetched for the head-office and outlet codes held in the
            ' session, the selected batch numbers and the test code. The returned DataTable
            ' replaces the cleared one.
            dtWorkListDetl = BLLobj.GetWorkListPrintingMatter(Session("HoCode"), Session("OutletCode"), hdnSelectedPrintingNums.Value.Trim, hdnTestCode.Value.Trim)
            ' The scrolling wrapper and table are opened whether or not rows exist. They are
            ' closed after the branch, so the [Details] markup is always well-formed.
            WorkListSampleHTML.AppendLine("<div style='overflow-y: auto;'><table cellspacing='0'  class='TableData' style='width:100%;'>")
            ' The header row is written only when there is data. An empty result produces a single
            ' "No Data Found" row inside the same table instead.
            If (dtWorkListDetl.Rows.Count > 0) Then
                WorkListSampleHTML.AppendLine("<tr>")
                WorkListSampleHTML.AppendLine("<th> Sl# </th>")
                WorkListSampleHTML.AppendLine("<th>Worklist No</th>")
                WorkListSampleHTML.AppendLine("<th>Sample No</th>")
                WorkListSampleHTML.AppendLine("<th>Bill No</th>")
                WorkListSampleHTML.AppendLine("<th>Patient No</th>")
                WorkListSampleHTML.AppendLine("<th>Name</th>")
                WorkListSampleHTML.AppendLine("<th>Age/Gender</th>")
                WorkListSampleHTML.AppendLine("<th>IP No</th>")
                WorkListSampleHTML.AppendLine("<th>Bed/Ward</th>")
                WorkListSampleHTML.AppendLine("<th>Priority </th>")
                WorkListSampleHTML.AppendLine("<th>Test</th>")
                WorkListSampleHTML.AppendLine("</tr>")
                For rowIndex As Integer = 0 To dtWorkListDetl.Rows.Count - 1

                    WorkListSampleHTML.AppendLine("<tr>")
                    ' The comparison is trimmed and case-insensitive. A null smc_slno converts to
                    ' an empty string, which matches the initial empty prevSampleNo, so a null
                    ' sample on the very first row is rendered as a continuation row.
                    If prevSampleNo.ToLower <> dtWorkListDetl.Rows(rowIndex)("smc_slno").ToString.Trim.ToLower Then
                        sampleSlNo += 1
                        ' A silver top border marks the start of a new sample group. Continuation
                        ' rows use border-top:0, so a group reads as one visual block.
                        WorkListSampleHTML.AppendLine("<td style='border-top:1px solid silver'>" & CStr(sampleSlNo) & "</td>")
                        If IsDBNull(dtWorkListDetl.Rows(rowIndex)("tsc_worklistno")) = False Then
                            WorkListSampleHTML.AppendLine("<td style='border-top:1px solid silver'>" & dtWorkListDetl.Rows(rowIndex)("tsc_worklistno") & "</td>")
                        Else
                            WorkListSampleHTML.AppendLine("<td style='border-top:1px solid silver'></td>")
                        End If
                        If IsDBNull(dtWorkListDetl.Rows(rowIndex)("smc_slno")) = False Then
                            WorkListSampleHTML.AppendLine("<td style='border-top:1px solid silver'>" & dtWorkListDetl.Rows(rowIndex)("smc_slno") & "</td>")
                            ' prevSampleNo changes only when the sample number is present, and it
                            ' is stored trimmed to match the trimmed comparison above.
                            prevSampleNo = dtWorkListDetl.Rows(rowIndex)("smc_slno").ToString.Trim
                        Else
                            WorkListSampleHTML.AppendLine("<td style='border-top:1px solid silver'></td>")
                        End If

                        If IsDBNull(dtWorkListDetl.Rows(rowIndex)("bm_no")) = False Then
                            WorkListSampleHTML.AppendLine("<td style='border-top:1px solid silver'>" & dtWorkListDetl.Rows(rowIndex)("bm_no") & "</td>")
                        Else
                            WorkListSampleHTML.AppendLine("<td style='border-top:1px solid silver'></td>")
                        End If
                        If IsDBNull(dtWorkListDetl.Rows(rowIndex)("pt_no")) = False Then
                            WorkListSampleHTML.AppendLine("<td style='border-top:1px solid silver'>" & dtWorkListDetl.Rows(rowIndex)("pt_no") & "</td>")
                        Else
                            WorkListSampleHTML.AppendLine("<td style='border-top:1px solid silver'></td>")
                        End If
                        If IsDBNull(dtWorkListDetl.Rows(rowIndex)("ptc_name")) = False Then
                            ' The patient name is HTML-encoded and its cell is fixed at 120px with
                            ' word wrapping, so long names break onto new lines instead of
                            ' widening the sheet.
                            WorkListSampleHTML.AppendLine("<td style='border-top:1px solid silver; word-wrap:break-word;width:120px;'>" & Server.HtmlEncode(dtWorkListDetl.Rows(rowIndex)("ptc_name")) & "</td>")
                        Else
                            WorkListSampleHTML.AppendLine("<td style='border-top:1px solid silver'></td>")
                        End If

                        ' The Age/Gender cell is opened here and closed by the gender step that
                        ' follows. Both branches must keep the "/" separator and the closing tag.
                        ' Age 34 with sex M gives "34/M"; when both are null the cell reads " / ".
                        If IsDBNull(dtWorkListDetl.Rows(rowIndex)("ptn_yearage")) = False Then
                            WorkListSampleHTML.AppendLine("<td style='border-top:1px solid silver'>" & dtWorkListDetl.Rows(rowIndex)("ptn_yearage") & "/")
                        Else
                            WorkListSampleHTML.AppendLine("<td style='border-top:1px solid silver'> /")
                        End If
                        If IsDBNull(dtWorkListDetl.Rows(rowIndex)("ptc_sex")) = False Then
                            WorkListSampleHTML.AppendLine(dtWorkListDetl.Rows(rowIndex)("ptc_sex") & "</td>")
                        Else
                            WorkListSampleHTML.AppendLine(" </td>")
                        End If
                        If IsDBNull(dtWorkListDetl.Rows(rowIndex)("ip_no")) = False Then
                            WorkListSampleHTML.AppendLine("<td style='border-top:1px solid silver'>" & dtWorkListDetl.Rows(rowIndex)("ip_no") & "</td>")
                        Else
                            WorkListSampleHTML.AppendLine("<td style='border-top:1px solid silver'></td>")
                        End If
                        ' Bed and ward share one cell. Both present gives "Bed/Ward", one present
                        ' gives just that value, and neither gives an empty cell.
                        If IsDBNull(dtWorkListDetl.Rows(rowIndex)("Bed")) = True And IsDBNull(dtWorkListDetl.Rows(rowIndex)("Ward")) = True Then
                            WorkListSampleHTML.AppendLine("<td style='border-top:1px solid silver'></td>")
                        Else
                            If IsDBNull(dtWorkListDetl.Rows(rowIndex)("Bed")) = False Then
                                If IsDBNull(dtWorkListDetl.Rows(rowIndex)("Ward")) = False Then
                                    WorkListSampleHTML.AppendLine("<td style='border-top:1px solid silver'>" & dtWorkListDetl.Rows(rowIndex)("Bed") & "/" & dtWorkListDetl.Rows(rowIndex)("Ward") & "</td>")
                                Else
                                    WorkListSampleHTML.AppendLine("<td style='border-top:1px solid silver'>" & dtWorkListDetl.Rows(rowIndex)("Bed") & "</td>")
                                End If
                            Else
                                If IsDBNull(dtWorkListDetl.Rows(rowIndex)("Ward")) = False Then
                                    WorkListSampleHTML.AppendLine("<td style='border-top:1px solid silver'>" & dtWorkListDetl.Rows(rowIndex)("Ward") & "</td>")
                                Else
                                    WorkListSampleHTML.AppendLine("<td style='border-top:1px solid silver'></td>")
                                End If

                            End If
                        End If

                        ' The priority cell can show both flags. A seq of 0 adds "High Priority",
                        ' and an emergency value of exactly "Y" adds "Emergency" on a new line. If
                        ' neither applies, the cell is left empty.
                        WorkListSampleHTML.AppendLine("<td style='border-top:1px solid silver'>")
                        If IsDBNull(dtWorkListDetl.Rows(rowIndex)("seq")) = False Then
                            ' The trimmed seq text is compared with the number 0 through VB's
                            ' implicit conversion. A seq that cannot be read as a number raises a
                            ' conversion exception, which ends in the Catch block.
                            If dtWorkListDetl.Rows(rowIndex)("seq").ToString.Trim = 0 Then
                                WorkListSampleHTML.AppendLine("<b>High Priority<b>")
                            End If
                        End If
                        If IsDBNull(dtWorkListDetl.Rows(rowIndex)("emergency")) = False Then
                            If dtWorkListDetl.Rows(rowIndex)("emergency").ToString.Trim = "Y" Then
                                WorkListSampleHTML.AppendLine("<br/> <b>Emergency<b>")
                            End If
                        End If
                        WorkListSampleHTML.AppendLine("</td>")
                        If IsDBNull(dtWorkListDetl.Rows(rowIndex)("pdc_desc")) = False Then
                            WorkListSampleHTML.AppendLine("<td style='border-top:1px solid silver; word-wrap:break-word;width:300px;'>" & Server.HtmlEncode(dtWorkListDetl.Rows(rowIndex)("pdc_desc")) & "</td>")
                        Else
                            WorkListSampleHTML.AppendLine("<td style='border-top:1px solid silver'></td>")
                        End If
                    Else
                        ' A continuation row leaves the first ten columns blank with no top
                        ' border. This keeps the test description aligned under the eleventh
                        ' header, Test.
                        WorkListSampleHTML.AppendLine("<td style='border-top:0px'></td>")
                        WorkListSampleHTML.AppendLine("<td style='border-top:0px'></td>")
                        WorkListSampleHTML.AppendLine("<td style='border-top:0px'></td>")
                        WorkListSampleHTML.AppendLine("<td style='border-top:0px'></td>")
                        WorkListSampleHTML.AppendLine("<td style='border-top:0px'></td>")
                        WorkListSampleHTML.AppendLine("<td style='border-top:0px'></td>")
                        WorkListSampleHTML.AppendLine("<td style='border-top:0px'></td>")
                        WorkListSampleHTML.AppendLine("<td style='border-top:0px'></td>")
                        WorkListSampleHTML.AppendLine("<td style='border-top:0px'></td>")
                        WorkListSampleHTML.AppendLine("<td style='border-top:0px'></td>")
                        If IsDBNull(dtWorkListDetl.Rows(rowIndex)("pdc_desc")) = False Then
                            WorkListSampleHTML.AppendLine("<td style='border-top:0px; word-wrap:break-word;width:300px;'>" & Server.HtmlEncode(dtWorkListDetl.Rows(rowIndex)("pdc_desc")) & "</td>")
                        Else
                            WorkListSampleHTML.AppendLine("<td style='border-top:0px'></td>")
                        End If
                    End If
                    WorkListSampleHTML.AppendLine("</tr>")
                Next
            Else
                WorkListSampleHTML.AppendLine("<tr><td>No Data Found</td></tr>")
            End If
            ' The table is closed here, so the details markup is complete before it is substituted
            ' into the template.
            WorkListSampleHTML.AppendLine(" </table></div>")

            'Print all the details
            RunScript("$('span[id*=LBLtests').parent().closest('div').next().text('Batch(es) to Print');", False)
            RunScript("$('span[id*=LBLworkGroups').parent().css({ 'display': 'none' });", False)
            RunScript("$('span[id*=LBLworkGroups').parent().next().css({ 'display': 'none' });", False)

            RunScript("$('span[id*=LBLipS').parent().css({ 'display': 'none' });", False)
            RunScript("$('span[id*=LBLipS').parent().next().css({ 'display': 'none' });", False)
            RunScript("$('span[id*=LBLopS').parent().css({ 'display': 'none' });", False)
            RunScript("$('span[id*=LBLopS').parent().next().css({ 'display': 'none' });", False)
            RunScript("$('span[id*=LBLresultPending').parent().css({ 'display': 'none' });", False)
            RunScript("$('span[id*=LBLresultPending').parent().next().css({ 'display': 'none' });", False)
            RunScript("$('span[id*=LBLresultNotVerified').parent().css({ 'display': 'none' });", False)
            RunScript("$('span[id*=LBLresultNotVerified').parent().next().css({ 'display': 'none' });", False)
            RunScript("$('span[id*=LBLresultVerified').parent().css({ 'display': 'none' });", False)
            RunScript("$('span[id*=LBLresultVerified').parent().next().css({ 'display': 'none' });", False)
            RunScript("$('span[id*=LBLsamples').parent().css({ 'display': 'none' });", False)
            RunScript("$('span[id*=LBLsamples').parent().next().css({ 'display': 'none' });", False)
            strBlankHTML = strBlankHTML.Replace("[Details]", WorkListSampleHTML.ToString)
            ' The toolbar is separate markup. Its print link calls the client function printdiv()
            ' and its close image calls printSearch().
            ImageHTML.AppendLine("<div id='divTools' class='tblReportTools' style='vertical-align: middle;margin-right:10px;'>")
            ImageHTML.AppendLine("<a href='javascript:printdiv();'>")
            ImageHTML.AppendLine("<img src='../Img/Icon_Print.jpg' alt='Print' title='Print Report' style='border: none;' id='imgPrint' /></a>")
            ImageHTML.AppendLine("<img id='imgbtnclose' alt='Close' title='Close' src='../img/Icon_Close.jpg' style='border: none;cursor:pointer;' onclick='printSearch();' />")
            ImageHTML.AppendLine("</div>")

            ' LiteralControl renders its Text unchanged, so the finished template and toolbar HTML
            ' go to the page as built.
            Dim literalWorkList As New LiteralControl()
            Dim literalTools As New LiteralControl()
            literalWorkList.Text = strBlankHTML
            literalTools.Text = ImageHTML.ToString
            ' The builders are emptied only after their contents have been copied into the
            ' literals' Text.
            WorkListSampleHTML.Clear()
            ImageHTML.Clear()

            ' The placeholder is cleared first so the sheet replaces whatever list was there. The
            ' toolbar is added before the sheet so it renders above it.
            PLHlist.Controls.Clear()
            PLHlist.Controls.Add(literalTools)
            PLHlist.Controls.Add(literalWorkList)
        Catch ex As Exception
            ' The log entry records the method name, the exception message and the raw request
            ' URL. The message is then shown to the user through showThisMessageAsError.
            objGenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & _
                                     " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            showThisMessageAsError(ex.Message, True)
        End Try
    End Sub

    ''' <summary>
    ''' The button routes on hdnStatusDate. When it is empty, the worklist printing sheet above is
    ''' built. Otherwise the status table is regenerated with no search filters, the legend bar is
    ''' refilled, and the status sheet is built. In both paths the three control rows are hidden by
    ''' script.
    ''' </summary>
    Protected Sub BTNsheetProcess_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNsheetProcess.Click

        Try
            ' Any previous message is reset with this call, passing False, before either path
            ' runs; generateResultTable makes the same call once its checks pass.
            showThisMessageAsError("Error ....", False)
            If (hdnStatusDate.Value.Trim = "") Then
                CreatePrintingSheet()

                RunScript("$('#trStatusControls').css({ 'display': 'none'});", False)
                RunScript("$('#trProcessControls').css({ 'display': 'none'});", False)
                RunScript("$('#trPrintControls').css({ 'display': 'none'});", False)
            Else
                RunScript("$('#trStatusControls').css({ 'display': 'none'});", False)
                RunScript("$('#trProcessControls').css({ 'display': 'none'});", False)
                RunScript("$('#trPrintControls').css({ 'display': 'none'});", False)
                LBLprintRowStatus.Visible = False
                ' All six optional search filters are passed as empty strings, so the status sheet
                ' is built from the unfiltered list for the current dates and work group.
                generateResultTable("", "", "", "", "", "")
                AssignLegendbarContent()
                CreateStatusPrintingSheet()

            End If

        Catch ex As Exception
            ' Failures here are only logged. Messages a user sees come from CreatePrintingSheet's
            ' own Catch or from the methods it calls.
            objGenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & _
                                     " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
#End Region

#Region "Get Controls"
    ''' <summary>
    ''' Get Priority Controls
    ''' </summary>
    ''' <returns>tempStringBuilder</returns>
    Public Function GetPriorityControls() As StringBuilder
        ' The markup is three adjacent spans whose ids the client script can target. The All span
        ' carries the ActiveButton class when rendered, and the left, middle and right classes
        ' shape the group.
        Dim tempStringBuilder As New StringBuilder

        tempStringBuilder.AppendLine("<span id='PriorityAllButton' title='All' class='IOButtonLeft ActiveButton'>All</span>")
        tempStringBuilder.AppendLine("<span id='PriorityNormalButton' title='Normal' style='width: 60px;' class='DPButtonMiddle'>Normal</span>")
        tempStringBuilder.AppendLine("<span id='PriorityEmergencyButton' title='Emergency' style='width: 80px;' class='OIButtonRight'>Emergency</span>")
        Return tempStringBuilder
    End Function

    ''' <summary>
    ''' Get Result Controls
    ''' </summary>
    ''' <returns>tempStringBuilder</returns>
    Public Function GetResultControls() As StringBuilder
        Dim tempStringBuilder As New StringBuilder

        ' The short captions RP, VP and VD match the status codes that generateResultTable writes
        ' into each row's status legend. The full wording goes in each span's title.
        tempStringBuilder.AppendLine("<span id='RVAllButton' title='All' class='IOButtonLeft ActiveButton'>All</span>")
        tempStringBuilder.AppendLine("<span id='ResultPendingButton' title='Result Pending' style='width: 38px;' class='DPButtonMiddle'>RP</span>")
        tempStringBuilder.AppendLine("<span id='VerificationPendingButton' title='Verification Pending' style='width:38px;' class='DPButtonMiddle'>VP</span>")
        tempStringBuilder.AppendLine("<span id='VerifiedButton' title='Verified' style='width: 38px;' class='OIButtonRight'>VD</span>")

        Return tempStringBuilder
    End Function

#End Region

End Class
