Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Text
Imports System.Reflection
Imports System.IO
Imports System.Drawing.Color
Imports System.Web
Imports System.Web.Mail

Partial Class LR_WorkListHome
    Inherits System.Web.UI.Page

#Region "Search Panel"

    ''' <summary>
    ''' Handles the search button postback. It first swaps PLHlist for a blank placeholder page. If
    ''' a status date is set, it shows the print controls and stops. Otherwise it checks the date
    ''' range and work group, fetches the matching rows and builds one table row per data row, with
    ''' a checkbox, visible columns and hidden fields. While building, it counts emergency, VIP,
    ''' VVIP, high priority, OP, IP and sample rows. Any exception is logged and swallowed, so the
    ''' page renders with whatever state was set before the failure.
    ''' </summary>
    Protected Sub BTNprocessSearch_ServerClick(sender As Object, e As EventArgs) Handles BTNprocessSearch.ServerClick
        ' objDB serves twice: it parses the two filter dates and formats the collected and bill
        ' dates in every row.
        Dim objDB As New ClassDbFunctions
        Try

            ' The placeholder replaces whatever list PLHlist held before, so every early Exit Sub
            ' below leaves this blank page instead of a stale list. The history.forward script
            ' pushes the browser forward again when the user steps back onto this output.
            Dim sbHTML As New StringBuilder
            Dim jls As New LiteralControl

            sbHTML.Append("<html>")
            sbHTML.Append("<head>")
            sbHTML.Append("<link href='../CSS/bluestyle.css' rel='stylesheet'>")
            sbHTML.Append("<script type='text/javascript'>")
            sbHTML.Append("window.history.forward();")
            sbHTML.Append("</script>")
            sbHTML.Append("</head>")
            sbHTML.Append("<body style='background:white'>")
            sbHTML.Append("<div id='divPageLoad' style='display: block;  margin: -200px;'></div>")
            sbHTML.Append("</body>")
            sbHTML.Append("</html>")
            jls.Text = sbHTML.ToString
            PLHlist.Controls.Clear()
            PLHlist.Controls.Add(jls)

            ' The tests button is hidden and the procedure button shown before any branch runs, so
            ' both the print path and the search path start from the same toolbar state.
            RunScript("$('span[id*=BTNtests]').css('display','none');", False)
            RunScript("$('span[id*=BTNprocedure]').css('display','inline');", False)
            ' hdnScreenName is set before anything else reads it; FillRightSummary later receives
            ' this value when the click type contains "main".
            hdnScreenName.Value = "DisplayWorkList"
            ' A non-empty status date switches the page to print mode: the status and process rows
            ' are hidden, the print row is shown, and no search runs. Calling
            ' showThisMessageAsError with showFlag False skips the warning and only restores the
            ' filter fields and client selections.
            If Len(hdnStatusDate.Value.Trim) > 0 Then

                showThisMessageAsError(, False)

                RunScript("$('#trStatusControls').css({ 'display': 'none'});", False)
                RunScript("$('#trProcessControls').css({ 'display': 'none'});", False)
                RunScript("$('#trPrintControls').css({ 'display': 'table-row'});", False)
                Exit Sub
            End If

            ' The priority controls are rebuilt here, before validation, so they are present even
            ' when a blank or invalid filter ends the method early.
            spnAssociateCntl.InnerHtml = GetPriorityControls().ToString

            PNLstatusSearch.Visible = False

            ' The status and process rows are shown and the print row hidden, the reverse of the
            ' status-date branch above.
            RunScript("$('#trStatusControls').css({ 'display': 'table-row'});", False)
            RunScript("$('#trProcessControls').css({ 'display': 'table-row'});", False)

            RunScript("$('#trPrintControls').css({ 'display': 'none'});", False)

            ' The blank checks run before parsing. Each one clears the list, disables the buttons
            ' and zeroes the side summary under the DisplayWorkList screen name, so no totals from
            ' an earlier search remain.
            If hdnFrmDate.Value.Trim = "" Or hdnToDate.Value.Trim = "" Then

                showThisMessageAsError("Date range cannot be blank!")
                PLHlist.Controls.Clear()
                RunScript("disableButtons();", False)
                FillRightSummary(0, 0, 0, 0, 0, 0, 0, 0, "DisplayWorkList")
                Exit Sub
            ElseIf hdnSTRWorkGroup.Value.Trim = "" Or hdnWorkGroup.Value.Trim = "" Then

                ' The work group needs both its display text (hdnSTRWorkGroup) and its code
                ' (hdnWorkGroup). If either is empty, focus goes back to txtWorkGroup.
                showThisMessageAsError("Work Group cannot be blank!")
                RunScript("$('#txtWorkGroup').focus();", True)
                PLHlist.Controls.Clear()
                RunScript("disableButtons();", False)
                FillRightSummary(0, 0, 0, 0, 0, 0, 0, 0, "DisplayWorkList")
                Exit Sub
            End If

            ' The dates arrive as dd/MM/yyyy text. ConvertToDate returns False when the text does
            ' not fit that pattern, for example a month of 13. Unlike the blank checks, these two
            ' exits do not zero the summary or disable buttons; they only show the warning.
            Dim strFromDate As String = ""
            Dim strtoDate As String = ""
            strFromDate = hdnFrmDate.Value.Trim
            strtoDate = hdnToDate.Value.Trim
            Dim dtFrom As Date = Nothing
            Dim dtTo As Date = Nothing
            If objDB.ConvertToDate(strFromDate, dtFrom, "dd/MM/yyyy") = False Then
                showThisMessageAsError("From Date Not Valid!")
                Exit Sub
            End If

            If objDB.ConvertToDate(strtoDate, dtTo, "dd/MM/yyyy") = False Then
                showThisMessageAsError("To Date Not Valid!")
                Exit Sub
            End If

            ' The remaining filters come straight from hidden fields that client script fills.
            ' Empty strings are passed on unchanged to the query.
            Dim ipOpType As String = hdnIPOPtype.Value.Trim
            Dim priorityType As String = hdnPriorityType.Value.Trim
            Dim workgroupCode As String = hdnWorkGroup.Value.Trim
            Dim patientType As String = hdnPatientType.Value.Trim
            Dim procedureGroups As String = hdnNSCode.Value.Trim

            Dim dtSearchResult As New DataTable
            Dim objMediLabRes As New Cylaza.Sysatro.CAS.Domain.LabResultBLL
            ' subFilter comes from a substring test on hdnClickingType. "subvvip" does not contain
            ' "subvip", so the first two tests cannot shadow each other. A value such as "main"
            ' matches none of the tests and leaves subFilter empty.
            Dim subFilter As String = ""
            If hdnClickingType.Value.Trim().ToLower().Contains("subvip") Then
                subFilter = "subvip"
            ElseIf hdnClickingType.Value.Trim().ToLower().Contains("subvvip") Then
                subFilter = "subvvip"
            ElseIf hdnClickingType.Value.Trim().ToLower().Contains("highp") Then
                subFilter = "highp"
            End If

            ' The session HoCode and OutletCode scope the query together with the filters. The
            ' loop below reads these columns from each returned row: smc_slno, MHC_ALIAS,
            ' bmd_coll, bm_no, bmd_date, pt_no, ptc_name, PTC_ALIAS, PTC_DESC, pdc_desc, BMC_IPOP,
            ' ip_no, TTC_PTTYPE, seq, emergency, wg_code, pd_code, bmc_slno, bmc_cnt and
            ' tsc_pdcodesub.
            dtSearchResult = objMediLabRes.GetInfoForWorkListPreparation(Session("HoCode"), Session("OutletCode"), dtFrom, dtTo, ipOpType, _
                                                                         priorityType, workgroupCode, _
                                                                         patientType, procedureGroups, subFilter)

            Dim objDisplayTable As New Table

            objDisplayTable.Attributes.Add("border", "0")
            objDisplayTable.Attributes.Add("Width", "100%")
            objDisplayTable.Attributes.Add("CellPadding", "4")
            objDisplayTable.Attributes.Add("CellSpacing", "0")
            objDisplayTable.Attributes.Add("class", "CommonTable")
            ' The ID tblListForWorkNumber is what the jQuery selectors at the end of this method
            ' match with id*=.
            objDisplayTable.ID = "tblListForWorkNumber"

            ' Setting TableSection to TableHeader makes this row render inside a thead element,
            ' apart from the data rows in tbody.
            Dim objHeaderRow As New TableHeaderRow
            objHeaderRow.TableSection = TableRowSection.TableHeader
            Dim objHRCell As New TableHeaderCell

            ' The header has 13 cells: the select-all checkbox, then Work List#, Clinic, Sample#,
            ' Collected Date, Bill#, Bill Date, Patient ID, Name, Type, Test, IP# and Status. Each
            ' data row below adds its cells in the same order, so any column change must be made
            ' in both places.
            Dim chkAll As New HtmlInputCheckBox
            chkAll.ID = "CHKallList"
            chkAll.Attributes.Add("title", "Select All")
            objHRCell.Controls.Add(chkAll)

            objHeaderRow.Cells.Add(objHRCell)
            objHRCell = New TableHeaderCell
            objHRCell.Text = "Work List#"
            objHeaderRow.Cells.Add(objHRCell)

            objHRCell = New TableHeaderCell
            objHRCell.Text = "Clinic"
            objHeaderRow.Cells.Add(objHRCell)

            objHRCell = New TableHeaderCell
            objHRCell.Text = "Sample#"
            objHeaderRow.Cells.Add(objHRCell)

            objHRCell = New TableHeaderCell
            objHRCell.Text = "Collected Date"
            objHeaderRow.Cells.Add(objHRCell)
            objHRCell = New TableHeaderCell
            objHRCell.Text = "Bill#"
            objHeaderRow.Cells.Add(objHRCell)

            objHRCell = New TableHeaderCell
            objHRCell.Text = "Bill Date"
            objHeaderRow.Cells.Add(objHRCell)

            objHRCell = New TableHeaderCell
            objHRCell.Text = "Patient ID"
            objHeaderRow.Cells.Add(objHRCell)
            objHRCell = New TableHeaderCell
            objHRCell.Text = "Name"
            objHeaderRow.Cells.Add(objHRCell)
            objHRCell = New TableHeaderCell
            objHRCell.Text = "Type"
            objHeaderRow.Cells.Add(objHRCell)

            objHRCell = New TableHeaderCell
            objHRCell.Text = "Test"
            objHeaderRow.Cells.Add(objHRCell)
            objHRCell = New TableHeaderCell
            objHRCell.Text = "IP#"
            objHeaderRow.Cells.Add(objHRCell)

            objHRCell = New TableHeaderCell
            objHRCell.Width = Unit.Pixel(65)
            objHRCell.Text = "Status"
            objHeaderRow.Cells.Add(objHRCell)

            objDisplayTable.Controls.Add(objHeaderRow)
            ' The counters are local to this search. They reach the user only through LBLstatus
            ' and FillRightSummary.
            If dtSearchResult.Rows.Count > 0 Then
                Dim count As Integer = 0
                ' samplecounter goes up only when smc_slno differs from the previous row's value.
                ' It equals the number of distinct samples only when rows arrive grouped by
                ' sample; the sequence A, A, B, A gives 3, not 2.
                Dim prevSampleNo As String = ""
                Dim emergencyCounter As Integer = 0
                Dim vipcounter As Integer = 0
                Dim vvipcounter As Integer = 0
                Dim hpcount As Integer = 0
                Dim opCounter As Integer = 0
                Dim ipCounter As Integer = 0
                Dim samplecounter As Integer = 0
                ' count is 1-based and becomes the suffix of every control ID in the row (chkrow1,
                ' hdnChkStatus1, hdnWgrp1, hdnWorkNum1 and so on). That shared number is how
                ' client script pairs a row's checkbox with its hidden fields.
                For Each dr As DataRow In dtSearchResult.Rows
                    count += 1
                    Dim objRow As New TableRow
                    ' The chkAll variable is reused for each row's checkbox. Static client ID mode
                    ' makes the rendered id exactly chkrowN, and the title carries the row's
                    ' sample number.
                    chkAll = New HtmlInputCheckBox
                    chkAll.Attributes.Add("title", (dr("smc_slno")))
                    chkAll.ID = "chkrow" & count.ToString
                    chkAll.ClientIDMode = UI.ClientIDMode.Static
                    Dim objCELL As New TableCell
                    objCELL.ID = "CHKCell" & count.ToString
                    objCELL.Controls.Add(chkAll)

                    ' hdnChkStatusN starts as the text "false" in the same cell as the checkbox.
                    Dim jsHDN As New HtmlInputHidden
                    jsHDN.ID = "hdnChkStatus" & count.ToString
                    jsHDN.Value = "false"
                    jsHDN.Attributes.Add("runat", "server")
                    objCELL.Controls.Add(jsHDN)
                    objRow.Cells.Add(objCELL)

                    Dim strPriorityFlag As String = ""
                    Dim strTypeFlag As String = ""
                    ' The work list number cell starts empty, and the script at the end of this
                    ' method clears the .WorkNumCol text again on the client.
                    objCELL = New TableCell
                    objCELL.Attributes.Add("class", "WorkNumCol")
                    objCELL.ID = "WNCell" & count.ToString
                    objCELL.Text = ""

                    objRow.Cells.Add(objCELL) 'Work List#

                    objCELL = New TableCell
                    If Not IsDBNull(dr("MHC_ALIAS")) Then
                        objCELL.Text = (dr("MHC_ALIAS").ToString)
                    Else
                        objCELL.Text = ("")
                    End If

                    objRow.Cells.Add(objCELL) 'clinic

                    objCELL = New TableCell
                    objCELL.Attributes.Add("class", "SampleNumCol")
                    ' A null sample number leaves the cell blank and does not move prevSampleNo,
                    ' so it is neither counted nor compared.
                    If Not IsDBNull(dr("smc_slno")) Then
                        objCELL.Text = dr("smc_slno").ToString
                        If prevSampleNo <> dr("smc_slno").ToString Then
                            samplecounter += 1
                            prevSampleNo = dr("smc_slno").ToString
                        End If

                    Else
                        objCELL.Text = ""
                    End If
                    objRow.Cells.Add(objCELL)  'Sample#

                    objCELL = New TableCell
                    If Not IsDBNull(dr("bmd_coll")) Then
                        ' Both date columns use the 12-hour form with AM/PM, through
                        ' objDB.GetDateString.
                        objCELL.Text = (objDB.GetDateString(dr("bmd_coll"), "dd/MM/yyyy hh:mm tt"))
                    Else
                        objCELL.Text = ("")
                    End If
                    objRow.Cells.Add(objCELL)  'collected Date

                    objCELL = New TableCell
                    If Not IsDBNull(dr("bm_no")) Then
                        objCELL.Text = (dr("bm_no").ToString)
                    Else
                        objCELL.Text = ("")
                    End If
                    objRow.Cells.Add(objCELL)  'Bill#

                    objCELL = New TableCell
                    If Not IsDBNull(dr("bmd_date")) Then
                        objCELL.Text = (objDB.GetDateString(dr("bmd_date"), "dd/MM/yyyy hh:mm tt"))
                    Else
                        objCELL.Text = ("")
                    End If
                    objRow.Cells.Add(objCELL)  'billDate

                    objCELL = New TableCell
                    If Not IsDBNull(dr("pt_no")) Then
                        objCELL.Text = (dr("pt_no").ToString)
                    Else
                        objCELL.Text = ("")
                    End If
                    objRow.Cells.Add(objCELL)  'patientID

                    ' A name longer than 15 characters is cut to its first 15, trimmed and given
                    ' "..."; the full name goes into the tooltip. A 20-character name shows 15
                    ' characters plus the dots. HtmlEncode runs after the cut, so the cut never
                    ' splits an encoded entity.
                    objCELL = New TableCell
                    objCELL.Style.Add("padding-right", "5px")
                    If Not IsDBNull(dr("ptc_name")) Then
                        objCELL.Text = dr("ptc_name").ToString
                        If Len(objCELL.Text) > 15 Then
                            objCELL.Text = Left(objCELL.Text, 15).Trim & "..."
                            objCELL.Attributes.Add("title", dr("ptc_name").ToString)
                        End If
                        objCELL.Text = HttpUtility.HtmlEncode(objCELL.Text)
                    Else
                        objCELL.Text = ""
                    End If
                    objRow.Cells.Add(objCELL) 'name

                    objCELL = New TableCell
                    ' The Type column shows PTC_ALIAS. PTC_DESC becomes the tooltip only when it
                    ' is present and non-empty.
                    If Not IsDBNull(dr("PTC_ALIAS")) Then
                        Dim patTypeDesc As String = ""
                        If Not IsDBNull(dr("PTC_DESC")) Then
                            patTypeDesc = dr("PTC_DESC")
                        End If
                        objCELL.Text = (dr("PTC_ALIAS").ToString)
                        If patTypeDesc <> "" Then
                            objCELL.Attributes.Add("title", patTypeDesc)
                        End If

                    Else
                        objCELL.Text = ("")
                    End If
                    objRow.Cells.Add(objCELL)

                    objCELL = New TableCell
                    ' The test description follows the same rule as the name, with a limit of 20
                    ' characters before "..." is added.
                    If Not IsDBNull(dr("pdc_desc")) Then
                        objCELL.Text = (dr("pdc_desc").ToString)
                        If Len(objCELL.Text) > 20 Then
                            objCELL.Text = Left(objCELL.Text, 20).Trim & "..."
                            objCELL.Attributes.Add("title", dr("pdc_desc").ToString)
                        End If
                        objCELL.Text = HttpUtility.HtmlEncode(objCELL.Text)
                    Else
                        objCELL.Text = ""
                    End If
                    objRow.Cells.Add(objCELL) 'test

                    objCELL = New TableCell
                    ' "I", after trimming and upper-casing, shows ip_no and the IP badge and adds
                    ' to ipCounter. Any other non-null value counts as OP. A null BMC_IPOP leaves
                    ' the cell empty and adds to neither, so IP plus OP can be less than the
                    ' total.
                    If Not IsDBNull(dr("BMC_IPOP")) Then
                        If (dr("BMC_IPOP").ToString.Trim.ToUpper = "I") Then
                            objCELL.Text = dr("ip_no").ToString
                            strTypeFlag = "<div title='In Patient' style='width:18px;' class='IP Legend '>IP</div>"
                            ipCounter += 1
                        Else
                            objCELL.Text = ""
                            strTypeFlag = "<div title='Out Patient' class='OP Legend '>OP</div>"
                            opCounter += 1
                        End If
                    End If
                    objRow.Cells.Add(objCELL)

                    objCELL = New TableCell
                    objCELL.ID = "StatusCell" & count.ToString
                    ' Spaces are removed and the text is upper-cased before matching, so "v ip"
                    ' counts as VIP. VIP and VVIP rows get a single image and skip the HP and
                    ' emergency checks. Other rows can get both flags, HP first when seq is "0"
                    ' and then emergency when the value is "Y". A null TTC_PTTYPE skips every
                    ' priority flag and counter, even for an emergency row.
                    If Not IsDBNull(dr("TTC_PTTYPE")) Then

                        Select Case dr("TTC_PTTYPE").ToString.Replace(" ", "").Trim.ToUpper
                            Case "VIP"
                                strPriorityFlag = "<img src='../Img/vip.png' style='margin-left:2px;' alt='VIP' title='VIP' />"
                                vipcounter += 1
                            Case "VVIP"
                                strPriorityFlag = "<img src='../Img/vvip.png' style='margin-left:2px;' alt='VVIP' title='VVIP' />"
                                vvipcounter += 1
                            Case Else
                                If Not IsDBNull(dr("seq")) Then
                                    If dr("seq").ToString.Trim = "0" Then 'HIGH PRIORITY REQUEST CONDITION
                                        strPriorityFlag &= "<div id='DivEmrgency' class='Priority Legend ' title='High Priority Request' style='cursor: pointer; '><b>HP</b></div>"
                                        hpcount += 1
                                    End If
                                End If
                                If Not IsDBNull(dr("emergency")) Then 'EMERGENCY CONDITION
                                    If dr("emergency").ToString.Trim = "Y" Then
                                        emergencyCounter += 1
                                        strPriorityFlag &= "<img src='../Img/Emergency.png' title='Priority Type Emergency' style='float: left;margin-left:0px;' />"
                                    End If
                                End If
                        End Select
                    End If

                    ' hdnWgrpN holds the row's own work group code. When wg_code is null, it falls
                    ' back to the searched work group code.
                    Dim lblHDN As New HtmlInputHidden
                    If Not IsDBNull(dr("wg_code")) Then
                        lblHDN.ID = "hdnWgrp" & count.ToString
                        lblHDN.Value = dr("wg_code").ToString
                        lblHDN.Attributes.Add("runat", "server")
                        objCELL.Controls.Add(lblHDN)
                    Else
                        lblHDN.ID = "hdnWgrp" & count.ToString
                        If Len(hdnWorkGroup.Value) > 0 Then
                            lblHDN.Value = hdnWorkGroup.Value.Trim
                        Else
                            lblHDN.Value = ""
                        End If
                        lblHDN.Attributes.Add("runat", "server")
                        objCELL.Controls.Add(lblHDN)
                    End If

                    ' The badges are written after the work group hidden field, with the IP/OP
                    ' badge first and the priority flags after it.
                    objCELL.Controls.Add(New LiteralControl(strTypeFlag & strPriorityFlag))

                    ' The next hidden fields carry pd_code, bmc_slno, bmc_cnt and tsc_pdcodesub
                    ' for the row, each as an empty string when the column is null. The N suffix
                    ' lets client code read them for a checked row.
                    lblHDN = New HtmlInputHidden
                    If Not IsDBNull(dr("pd_code")) Then
                        lblHDN.Value = dr("pd_code").ToString
                    Else
                        lblHDN.Value = ""
                    End If
                    lblHDN.ID = "hdnProGroup" & count.ToString
                    lblHDN.Attributes.Add("runat", "server")
                    objCELL.Controls.Add(lblHDN)

                    lblHDN = New HtmlInputHidden
                    If Not IsDBNull(dr("bmc_slno")) Then
                        lblHDN.Value = dr("bmc_slno").ToString
                    Else
                        lblHDN.Value = ""
                    End If
                    lblHDN.ID = "hdnBillSerial" & count.ToString
                    lblHDN.Attributes.Add("runat", "server")
                    objCELL.Controls.Add(lblHDN)

                    lblHDN = New HtmlInputHidden
                    If Not IsDBNull(dr("bmc_cnt")) Then
                        lblHDN.Value = dr("bmc_cnt").ToString
                    Else
                        lblHDN.Value = ""
                    End If
                    lblHDN.ID = "hdnBillDtlSerial" & count.ToString
                    lblHDN.Attributes.Add("runat", "server")
                    objCELL.Controls.Add(lblHDN)

                    lblHDN = New HtmlInputHidden
                    If Not IsDBNull(dr("tsc_pdcodesub")) Then
                        lblHDN.Value = dr("tsc_pdcodesub").ToString
                    Else
                        lblHDN.Value = ""
                    End If
                    lblHDN.ID = "hdnProSub" & count.ToString
                    lblHDN.Attributes.Add("runat", "server")
                    objCELL.Controls.Add(lblHDN)

                    lblHDN = New HtmlInputHidden
                    ' hdnWorkNumN always starts empty; nothing in this method fills it.
                    lblHDN.ID = "hdnWorkNum" & count.ToString
                    lblHDN.Value = ""
                    lblHDN.Attributes.Add("runat", "server")
                    objCELL.Controls.Add(lblHDN)


                    objRow.Cells.Add(objCELL) 'work list Status

                    objDisplayTable.Controls.Add(objRow)
                Next
                ' The finished table replaces the placeholder page put into PLHlist at the start.
                PLHlist.Controls.Clear()
                PLHlist.Controls.Add(objDisplayTable)

                ' showFlag False restores the filter fields without a warning and without clearing
                ' the labels, which are set right after.
                showThisMessageAsError(, False)
                LBLselectedCNT.Text = "Selected Count : 0"
                ' LBLstatus is built with the full breakdown but then hidden; the visible totals
                ' come from FillRightSummary.
                LBLstatus.Text = "Total : " & dtSearchResult.Rows.Count.ToString
                LBLstatus.Text &= " | Emergency : " & emergencyCounter.ToString
                LBLstatus.Text &= " | VIP : " & vipcounter.ToString
                LBLstatus.Text &= " | VVIP : " & vvipcounter.ToString
                LBLstatus.Text &= " | OP : " & opCounter.ToString
                LBLstatus.Text &= " | IP : " & ipCounter.ToString

                LBLselectedCNT.Visible = True
                LBLstatus.Visible = False
                ' Only a click type containing "main" recomputes the side summary from this
                ' result. A sub-filter click passes the eight current label values back in the
                ' same positions as the counters in the main branch, so the summary keeps the
                ' earlier totals. Val turns non-numeric label text into 0.
                If hdnClickingType.Value.Trim.ToLower.Contains("main") Then
                    FillRightSummary(dtSearchResult.Rows.Count, emergencyCounter, vipcounter, vvipcounter, opCounter, ipCounter, samplecounter, hpcount, hdnScreenName.Value)
                Else
                    FillRightSummary(CInt(Val(LBLtests.Text.Trim)), CInt(Val(LBLworkGroups.Text.Trim)), CInt(Val(LBLopS.Text.Trim)), CInt(Val(LBLresultPending.Text.Trim)), CInt(Val(LBLresultNotVerified.Text.Trim)), CInt(Val(LBLresultVerified.Text.Trim)), CInt(Val(LBLsamples.Text.Trim)), CInt(Val(LBLipS.Text.Trim)), hdnScreenName.Value.Trim)
                End If
                ' Pagination is started only when rows exist; the empty branch shows the
                ' header-only table without it.
                RunScript("SetPagination();", True)
                RunScript("$('.dataTables_scroll').css('display','block');", False)
            Else
                ' On an empty result, the header-only table is shown. The default message "Error
                ' ...." triggers no popup but clears and hides both labels. The click type is
                ' reset to "main" and the summary zeroed.
                PLHlist.Controls.Clear()
                PLHlist.Controls.Add(objDisplayTable)
                showThisMessageAsError(, True)
                LBLselectedCNT.Text = ""
                LBLstatus.Text = ""
                LBLselectedCNT.Visible = False
                LBLstatus.Visible = False
                hdnClickingType.Value = "main"
                FillRightSummary(0, 0, 0, 0, 0, 0, 0, 0, "DisplayWorkList")
            End If


            ' This runs for both result branches. It disables the buttons, clears the work number
            ' column, and re-enables and unchecks every checkbox in the table.
            RunScript("disableButtons();", False)
            AssignLegendbarContent()
            RunScript(" $('table[id*=tblListForWorkNumber] tr').find('.WorkNumCol').text('');" & _
                      "$('table[id*=tblListForWorkNumber] tr input[type = checkbox]').removeAttr('disabled');" & _
                      "$('table[id*=tblListForWorkNumber] tr input[type = checkbox]').prop('checked', false);", False)

        Catch ex As Exception
            ' The log entry holds the method name, the exception message and the raw request URL,
            ' and no error is shown to the user.
            objGenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub

    ''' <summary>
    ''' Snapshots the filter hidden fields, optionally shows a warning and hides the count labels,
    ''' then writes the non-empty values back. It then reruns client functions so the visible
    ''' selections match the hidden fields. Because it writes back the same values, the only change
    ''' to them is trimming of whitespace.
    ''' </summary>
    Public Sub showThisMessageAsError(Optional ByVal errorMsg As String = "Error ....", Optional ByVal showFlag As Boolean = True)
        Try

            ' All snapshots start as empty strings, so an empty hidden field stays untouched in
            ' the write-back below.
            Dim strFrmDate, strToDate, strIPOP, strPriority, strNSCode, strSTRWorkGroup, strWorkGroup, strPatientType As String
            Dim strChkBoxList, strSTRPatientType As String
            strFrmDate = ""
            strToDate = ""
            strIPOP = ""
            strPriority = ""
            strNSCode = ""
            strSTRWorkGroup = ""
            strWorkGroup = ""
            strPatientType = ""
            strSTRPatientType = ""
            strChkBoxList = ""

            If Len(hdnFrmDate.Value.Trim) > 0 Then
                strFrmDate = hdnFrmDate.Value.Trim
            End If

            If Len(hdnToDate.Value.Trim) > 0 Then
                strToDate = hdnToDate.Value.Trim
            End If

            If Len(hdnNSCode.Value.Trim) > 0 Then
                strNSCode = hdnNSCode.Value.Trim
            End If

            If Len(hdnWorkGroup.Value.Trim) > 0 Then
                strWorkGroup = hdnWorkGroup.Value.Trim
            End If

            If Len(hdnSTRWorkGroup.Value.Trim) > 0 Then
                strSTRWorkGroup = hdnSTRWorkGroup.Value.Trim
            End If

            If Len(hdnPatientType.Value.Trim) > 0 Then
                strPatientType = hdnPatientType.Value.Trim
            End If

            If Len(hdnSTRPatientType.Value.Trim) > 0 Then
                strSTRPatientType = hdnSTRPatientType.Value.Trim
            End If

            If Len(hdnIPOPtype.Value.Trim) > 0 Then
                strIPOP = hdnIPOPtype.Value.Trim
            End If

            If Len(hdnPriorityType.Value.Trim) > 0 Then
                strPriority = hdnPriorityType.Value.Trim
            End If
            If Len(hdnCHKselections.Value.Trim) > 0 Then
                strChkBoxList = hdnCHKselections.Value.Trim
            End If
            ' showFlag False skips both the warning and the label reset. Callers use it when the
            ' list is about to be shown or when in print mode.
            If showFlag = True Then
                ' "Error ...." works as a marker: the default message clears the labels but shows
                ' no ShowError popup. Any other message is JavaScript-encoded so quotes in it
                ' cannot break the script string.
                If errorMsg <> "Error ...." Then
                    RunScript("ShowError('Warning','" & HttpUtility.JavaScriptStringEncode(errorMsg) & "');", False)

                End If
                LBLselectedCNT.Text = ""
                LBLstatus.Text = ""
                LBLselectedCNT.Visible = False
                LBLstatus.Visible = False
            End If
            ' Only non-empty trimmed values are written back, so a field holding only spaces keeps
            ' those spaces.
            If Len(strFrmDate) > 0 Then
                hdnFrmDate.Value = strFrmDate
            End If
            If Len(strToDate) > 0 Then
                hdnToDate.Value = strToDate
            End If
            If Len(strNSCode) > 0 Then
                hdnNSCode.Value = strNSCode
                ' The procedures are refilled only when a procedure group code exists; the "N"c
                ' argument is passed unchanged to FillProcedures.
                FillProcedures("N"c)
            End If
            If Len(strWorkGroup) > 0 Then
                hdnWorkGroup.Value = strWorkGroup
            End If
            If Len(strSTRWorkGroup) > 0 Then
                hdnSTRWorkGroup.Value = strSTRWorkGroup
            End If
            If Len(strPatientType) > 0 Then
                hdnPatientType.Value = strPatientType
            End If
            If Len(strSTRPatientType) > 0 Then
                hdnSTRPatientType.Value = strSTRPatientType
            End If
            If Len(strIPOP) > 0 Then
                hdnIPOPtype.Value = strIPOP
                ' The IP/OP and priority values are also sent to client functions so the active
                ' state of their controls matches the hidden fields.
                RunScript("FixActiveForIPOPALL('" & HttpUtility.JavaScriptStringEncode(strIPOP) & "')", False)
            End If
            If Len(strPriority) > 0 Then
                hdnPriorityType.Value = strPriority
                RunScript("FixActiveForPriority('" & HttpUtility.JavaScriptStringEncode(strPriority) & "')", False)
            End If
            If Len(strChkBoxList) > 0 Then
                hdnCHKselections.Value = strChkBoxList
            End If

            ' This always runs, even with empty values. It passes the dates and the display texts
            ' of the work group and patient type, not their codes, so the client can redraw the
            ' selection summary.
            RunScript("overwriteDivSampleColSelection('" & HttpUtility.JavaScriptStringEncode(strFrmDate) & "', '" & HttpUtility.JavaScriptStringEncode(strToDate) & "', '" & HttpUtility.JavaScriptStringEncode(strSTRWorkGroup) & "', '" & HttpUtility.JavaScriptStringEncode(strSTRPatientType) & "');", False)
            ' Checkbox selections are restored on the client after the hidden list
            ' hdnCHKselections has been written back.
            RunScript("setbackAlreadySelectedCHKs();", False)
        Catch ex As Exception
            ' Failures here are logged the same way as in the search handler and never stop the
            ' calling method.
            objGenFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

#End Region

End Class
