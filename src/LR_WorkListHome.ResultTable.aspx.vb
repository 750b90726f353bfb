#Region "Imports Directives"
Imports System.Data
Imports Cylaza
Imports System.Reflection
Imports System.Web.UI
Imports System.Web.UI.WebControls


Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Core.Web
Imports Cylaza.Mediware.CAS.Core.DataFile


Imports System.Drawing

#End Region

Partial Class LR_WorkListHome
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The method validates the date range and work group and normalises the patient ID. It then
    ''' fetches rows for one of three lists chosen by hidType: WS for the main work list, PA for
    ''' pending acceptance, WP for pending work-list generation. From those rows it builds a
    ''' server-side Table into PLHlist and fills the summary count labels. Finally it sets each
    ''' summary row's cursor by its count and refreshes the legend bar. The optional parameters are
    ''' search filters passed straight to the data layer.
    ''' </summary>
    Public Sub generateResultTable(Optional ByVal srchWorklistNo As String = "", Optional ByVal srchSampleNo As String = "", Optional ByVal srchpatientName As String = "", _
                                   Optional ByVal srchTest As String = "", Optional ByVal srchBillNo As String = "", Optional ByVal srchIPNo As String = "")
        Try
            ' objDBCommand parses the dd/MM/yyyy range and formats the collection and bill dates
            ' shown in the table.
            Dim objDBCommand As ClassDbFunctions = New ClassDbFunctions


            ' A blank date or work group stops the method before any query. The list is cleared,
            ' client buttons are disabled, and FillRightSummary is given all-zero counts. The
            ' Finally block still runs on Exit Sub, so the spinner is hidden here too.
            If hdnFrmDate.Value.Trim() = "" Or hdnToDate.Value.Trim() = "" Then
                showThisMessageAsError("Date range cannot be blank!", True)
                PLHlist.Controls.Clear()
                RunScript("disableButtons();", False)
                FillRightSummary(0, 0, 0, 0, 0, 0, 0, 0, "DisplayWorkList")

                Exit Sub
            End If

            ' Both the work group's display text and its code field must be filled; either one
            ' blank is rejected.
            If hdnSTRWorkGroup.Value.Trim() = "" Or hdnWorkGroup.Value.Trim() = "" Then
                showThisMessageAsError("Work Group cannot be blank!", True)
                RunScript("$('#txtWorkGroup').focus();", True)

                PLHlist.Controls.Clear()
                RunScript("disableButtons();", False)
                FillRightSummary(0, 0, 0, 0, 0, 0, 0, 0, "DisplayWorkList")
                Exit Sub
            End If

            '-------------- /// testdates ///--------------   
            Dim sFrmDate = ""
            Dim sToDate = ""

            ' The trimmed hidden-field values are what get parsed. The parsed DateTime values, not
            ' the text, go to the data layer.
            sFrmDate = hdnFrmDate.Value.Trim()
            sToDate = hdnToDate.Value.Trim()


            'dd/MM/yyyy to dd/MM/yyyy
            Dim dtfromDate As DateTime = Nothing
            Dim dtToDate As DateTime = Nothing

            ' An unparsable date returns after showing a message but, unlike the blank checks
            ' above, leaves PLHlist and the summary labels as they were.
            If objDBCommand.ConvertToDate(sFrmDate, dtfromDate, "dd/MM/yyyy") = False Then
                showThisMessageAsError("From Date Not Valid!", True)
                Return
            End If
            If objDBCommand.ConvertToDate(sToDate, dtToDate, "dd/MM/yyyy") = False Then
                showThisMessageAsError("To Date Not Valid!", True)
                Return
            End If
            '-------------- testdates END//--------------  

            If hdnStatusDate.Value.Trim() = "" Then
                hdnStatusDate.Value = "W" 'DEFAULT ITEM SELECTION FOR STATUS DATE
            End If

            ' The message area is reset once the inputs have passed validation.
            showThisMessageAsError("Error ....", False)

            Dim ResultTable As New System.Data.DataTable
            Dim objLabResultBLL As New LabResultBLL
            Dim patientNumber As String = ""


            ' A typed patient ID is converted by PatientBLL.PatientNumberConvert and written back,
            ' so the textbox shows the converted form after the postback. An empty box sends an
            ' empty patient number.
            If txtPatientID.Value.Trim.Length > 0 Then
                patientNumber = New PatientBLL().PatientNumberConvert(txtPatientID.Value)
                txtPatientID.Value = patientNumber
            End If

            ' Only WS, PA and WP build a table. Any other hidType skips straight to the label and
            ' cursor steps after the branches.
            If hidType.Value.Trim() = "WS" Then  'MAIN WORK LIST
                ' The main work-list query receives the session head-office and outlet codes and
                ' the parsed dates. It also takes the hidden-field filters: work group, IP/OP
                ' type, result type, status date, the field passed from hdnNSCode, and patient
                ' type. The six search filters and the patient number complete the call.
                ResultTable = objLabResultBLL.GetLabResultStatusList(Session("HoCode"), Session("OutletCode"), dtfromDate, dtToDate, hdnWorkGroup.Value.Trim(), hdnIPOPtype.Value.Trim(), hdnResultType.Value.Trim(), hdnStatusDate.Value.Trim(), hdnNSCode.Value.Trim(), hdnPatientType.Value.Trim(), srchWorklistNo, srchSampleNo, srchpatientName, srchTest, srchBillNo, srchIPNo, patientNumber)
                ' The table is built as server controls. border, Width, CellPadding and
                ' CellSpacing are added as plain attributes, and the CommonTable class carries the
                ' styling. The same ID, tblResultStatus, is used in all three branches.
                Dim newTable As New Table
                newTable.Attributes.Add("border", "0")
                newTable.Attributes.Add("Width", "100%")
                newTable.Attributes.Add("CellPadding", "4")
                newTable.Attributes.Add("CellSpacing", "0")
                newTable.Attributes.Add("class", "CommonTable")
                newTable.ID = "tblResultStatus"
                Dim newTbleHead As New TableHeaderRow
                ' Setting TableSection makes the Table render a thead. ASP.NET requires header
                ' rows to precede body rows, which is why the header row is added to the table
                ' before any data row.
                newTbleHead.TableSection = TableRowSection.TableHeader
            
                Dim newTbleHeadCell As New TableHeaderCell
                newTbleHeadCell.Text = "Sl#"
                newTbleHead.Cells.Add(newTbleHeadCell)
                newTbleHeadCell = New TableHeaderCell
                newTbleHeadCell.Text = "Work List#"
                newTbleHead.Cells.Add(newTbleHeadCell)
                newTbleHeadCell = New TableHeaderCell
                newTbleHeadCell.Text = "Clinic"
                newTbleHead.Cells.Add(newTbleHeadCell)

                newTbleHeadCell = New TableHeaderCell
                newTbleHeadCell.Text = "Sample#"
                newTbleHead.Cells.Add(newTbleHeadCell)
                newTbleHeadCell = New TableHeaderCell
                newTbleHeadCell.Text = "Collected Date"
                newTbleHead.Cells.Add(newTbleHeadCell)
                newTbleHeadCell = New TableHeaderCell
                newTbleHeadCell.Text = "Patient ID"
                newTbleHead.Cells.Add(newTbleHeadCell)
                newTbleHeadCell = New TableHeaderCell
                newTbleHeadCell.Text = "Name"
                ' The Name header gets the same 30px width and word-wrap as the data cells below,
                ' so header and body agree on the column.
                newTbleHeadCell.Style.Add("width", "30px")
                newTbleHeadCell.Style.Add("word-wrap", "break-word")
                newTbleHead.Cells.Add(newTbleHeadCell)
                newTbleHeadCell = New TableHeaderCell
                newTbleHeadCell.Text = "Test"
                newTbleHead.Cells.Add(newTbleHeadCell)
                newTbleHeadCell = New TableHeaderCell
                newTbleHeadCell.Text = "Result"
                newTbleHead.Cells.Add(newTbleHeadCell)


                newTbleHeadCell = New TableHeaderCell
                newTbleHeadCell.Text = "Bill#"
                newTbleHead.Cells.Add(newTbleHeadCell)
                newTbleHeadCell = New TableHeaderCell
                newTbleHeadCell.Text = "Bill Date"
                newTbleHead.Cells.Add(newTbleHeadCell)

                newTbleHeadCell = New TableHeaderCell
                newTbleHeadCell.Text = "IP#"
                newTbleHead.Cells.Add(newTbleHeadCell)

                newTbleHeadCell = New TableHeaderCell
                ' The Status header is 65 pixels wide, matching the status cell width set on every
                ' data row.
                newTbleHeadCell.Width = 65
                newTbleHeadCell.Text = "Status"
                newTbleHead.Cells.Add(newTbleHeadCell)
                newTable.Controls.Add(newTbleHead)
                ' When the query returns no rows, the else branch still shows this header-only
                ' table and zeroes every count.
                If ResultTable.Rows.Count > 0 Then
                    ' i numbers every result row, one per test. sampleCounter counts runs of
                    ' consecutive equal sample numbers. For samples A, A, B, A, i ends at 4 and
                    ' sampleCounter at 3, because returning to A after B starts a new run.
                    Dim i As Integer = 0
                    Dim newLegend As String = ""
                    Dim newResultLegend As String = ""
                    Dim sampleCounter As Integer = 0
                    Dim prevSampleNo As String = ""

                    For Each ResRow As System.Data.DataRow In ResultTable.Rows
                        i += 1
                        Dim newTblerow As New TableRow
                        ' Each data row is marked as body, so it renders inside tbody after the
                        ' header.
                        newTblerow.TableSection = TableRowSection.TableBody

                        Dim newTbleCell As New TableCell
                        newTbleCell.Text = i.ToString()
                        newTblerow.Cells.Add(newTbleCell)

                        newTbleCell = New TableCell
                        ' Every column follows the same rule: a DBNull value becomes an empty
                        ' cell, and anything else is shown through ToString.
                        If Not IsDBNull(ResRow("tsc_worklistno")) Then
                            newTbleCell.Text = ResRow("tsc_worklistno").ToString()
                        Else
                            newTbleCell.Text = ""
                        End If
                        newTblerow.Cells.Add(newTbleCell)

                        newTbleCell = New TableCell
                        If Not IsDBNull(ResRow("MHC_ALIAS")) Then
                            newTbleCell.Text = ResRow("MHC_ALIAS").ToString()
                        Else
                            newTbleCell.Text = ""
                        End If
                        newTblerow.Cells.Add(newTbleCell)

                        newTbleCell = New TableCell
                        If Not IsDBNull(ResRow("smc_slno")) Then
                            newTbleCell.Text = ResRow("smc_slno").ToString()

                            'CHECKING SAMPLE NUMBER REPEATING
                            If prevSampleNo <> ResRow("smc_slno").ToString() Then
                                ' The comparison is exact and case-sensitive, and a null sample
                                ' number neither changes prevSampleNo nor adds to the count.
                                prevSampleNo = ResRow("smc_slno").ToString()
                                sampleCounter += 1
                            End If

                        Else
                            newTbleCell.Text = ""
                        End If
                        newTblerow.Cells.Add(newTbleCell)

                        newTbleCell = New TableCell
                        If Not IsDBNull(ResRow("BMD_COLL")) Then
                            ' The collection date is formatted by ClassDbFunctions as
                            ' day/month/year with a 12-hour time and an AM/PM marker; the bill
                            ' date below uses the same format.
                            newTbleCell.Text = objDBCommand.GetDateString(ResRow("BMD_COLL"), "dd/MM/yyyy hh:mm tt")
                        Else
                            newTbleCell.Text = ""
                        End If
                        newTblerow.Cells.Add(newTbleCell)

                        newTbleCell = New TableCell
                        If Not IsDBNull(ResRow("pt_no")) Then
                            newTbleCell.Text = ResRow("pt_no").ToString()
                        Else
                            newTbleCell.Text = ""
                        End If
                        newTblerow.Cells.Add(newTbleCell)

                        newTbleCell = New TableCell
                        newTbleCell.Style.Add("padding-right", "5px")
                        If Not IsDBNull(ResRow("ptc_name")) Then
                            newTbleCell.Text = ResRow("ptc_name").ToString()

                            ' Names longer than 15 characters are cut to the first 15, trimmed,
                            ' and given "...". The full name goes into the title attribute as a
                            ' hover tip. A 20-character name shows its first 15 characters plus
                            ' "...".
                            If Len(newTbleCell.Text) > 15 Then
                                newTbleCell.Text = Left(newTbleCell.Text, 15).Trim + "..."
                                newTbleCell.Attributes.Add("title", ResRow("ptc_name").ToString())
                            End If
                            ' Encoding happens after truncation, so the 15-character limit counts
                            ' raw characters, not the longer HTML entities.
                            newTbleCell.Text = HttpUtility.HtmlEncode(newTbleCell.Text)
                          
                        Else
                            newTbleCell.Text = ""
                        End If
                        ' The fixed width with break-word and break-all lets even an unbroken name
                        ' wrap inside the narrow column.
                        newTbleCell.Style.Add("width", "30px")
                        newTbleCell.Style.Add("word-wrap", "break-word")
                        newTbleCell.Style.Add("word-break", "break-all")
                        newTblerow.Cells.Add(newTbleCell)

                        newTbleCell = New TableCell
                        If Not IsDBNull(ResRow("pdc_desc")) Then
                            ' The test description and the result text are HTML-encoded before
                            ' being placed in the cell, as is the name.
                            newTbleCell.Text = HttpUtility.HtmlEncode(ResRow("pdc_desc").ToString())
                        Else
                            newTbleCell.Text = ""
                        End If
                        newTblerow.Cells.Add(newTbleCell)

                        newTbleCell = New TableCell
                        If Not IsDBNull(ResRow("result")) Then
                            newTbleCell.Text = HttpUtility.HtmlEncode(ResRow("result").ToString())
                        Else
                            newTbleCell.Text = ""
                        End If
                        newTblerow.Cells.Add(newTbleCell)

                        newTbleCell = New TableCell
                        If Not IsDBNull(ResRow("bm_no")) Then
                            newTbleCell.Text = ResRow("bm_no").ToString()
                        Else
                            newTbleCell.Text = ""
                        End If
                        newTblerow.Cells.Add(newTbleCell)

                        newTbleCell = New TableCell
                        If Not IsDBNull(ResRow("bmd_date")) Then
                            newTbleCell.Text = objDBCommand.GetDateString(ResRow("bmd_date"), "dd/MM/yyyy hh:mm tt")
                        Else
                            newTbleCell.Text = ""
                        End If
                        newTblerow.Cells.Add(newTbleCell)

                        newTbleCell = New TableCell
                        If Not IsDBNull(ResRow("ip_no")) Then
                            newTbleCell.Text = ResRow("ip_no").ToString()
                        Else
                            newTbleCell.Text = ""
                        End If
                        newTblerow.Cells.Add(newTbleCell)
                        ' newLegend is reset for each row so one patient's IP/OP badge never
                        ' carries over to the next row. An IPOP value other than O or I, or a
                        ' null, leaves the badge empty.
                        newLegend = ""
                        If Not IsDBNull(ResRow("BMC_IPOP")) Then
                            If ResRow("BMC_IPOP").ToString().Trim.ToUpper() = "O" Then
                                newLegend = "<div title='Out Patient' class='OP Legend '>OP</div>"
                            ElseIf ResRow("BMC_IPOP").ToString().Trim.ToUpper() = "I" Then
                                newLegend = "<div title='In Patient' style='width:18px;' class='IP Legend '>IP</div>"
                            End If
                        End If


                        ' TSC_ENTERED	TSC_CHECKED	Status
                        ' N	N	Result Pending
                        ' Y	N	Verification Pending
                        ' Y	Y	Verified

                        Dim TSC_ENTERED As Boolean = False
                        Dim TSC_CHECKED As Boolean = False

                        Dim Strstatus As String = ""
                        Dim Strstatus_Desc As String = ""
                        Dim Strstatus_Color As String = ""

                        ' Each flag is true only when its column holds "Y" after trimming, in any
                        ' case. A null or any other value counts as not set.
                        If Not IsDBNull(ResRow("TSC_ENTERED")) Then
                            If ResRow("TSC_ENTERED").ToString().Trim.ToUpper() = "Y" Then
                                TSC_ENTERED = True
                            End If
                        End If

                        If Not IsDBNull(ResRow("TSC_CHECKED")) Then
                            If ResRow("TSC_CHECKED").ToString().Trim.ToUpper() = "Y" Then
                                TSC_CHECKED = True
                            End If
                        End If

                        Dim strLegendClass As String = ""
                        ' The two flags map to three states: neither set is Result Pending,
                        ' entered only is Verification Pending, and both set is Verified. Each
                        ' state gets a short code, a description used as the tooltip, a background
                        ' colour, and in two cases an extra CSS class.
                        If Not (TSC_ENTERED) And Not (TSC_CHECKED) Then
                            Strstatus = "RP"
                            Strstatus_Desc = "Result Pending"
                            ' VB's RGB packs the components into a Win32 colour value. FromWin32
                            ' turns that into a Color, and ToHtml returns a "#RRGGBB" string, so
                            ' RGB(255, 255, 255) becomes "#FFFFFF".
                            Strstatus_Color = ColorTranslator.ToHtml(System.Drawing.ColorTranslator.FromWin32(RGB(209, 0, 139)))
                            strLegendClass = " ResultPending"
                        ElseIf (TSC_ENTERED) And Not (TSC_CHECKED) Then
                            Strstatus = "VP"
                            Strstatus_Desc = "Verification Pending"
                            Strstatus_Color = ColorTranslator.ToHtml(System.Drawing.ColorTranslator.FromWin32(RGB(5, 148, 204)))
                        ElseIf (TSC_ENTERED) And (TSC_CHECKED) Then
                            Strstatus = "VD"
                            Strstatus_Desc = "Verified"
                            Strstatus_Color = ColorTranslator.ToHtml(System.Drawing.ColorTranslator.FromWin32(RGB(255, 255, 255)))
                            strLegendClass = "Vrified"
                        End If

                        ' The legend markup is built only when a status code and description were
                        ' assigned above.
                        If Len(Strstatus) > 0 And Len(Strstatus_Desc) > 0 Then

                            ' In the main work list the status badge also carries the sub-test
                            ' code, the test code and the bill serial as HTML-encoded data
                            ' attributes for client script to read. These columns are read without
                            ' a null check; a DBNull value converts to an empty string.
                            newResultLegend = "<div style='background-color:" & Strstatus_Color & ";margin-left: 2px;' data-MainSubPdCode='" & HttpUtility.HtmlEncode(ResRow("tsc_pdcodesub").ToString()) & "' data-MainPdCode='" & HttpUtility.HtmlEncode(ResRow("pd_code").ToString()) & "' data-bmcSlno='" & HttpUtility.HtmlEncode(ResRow("bmc_slno").ToString()) & "' title='" & Strstatus_Desc & "' class='Reserved Legend " & strLegendClass & "'>" & Strstatus & "</div>"
                        End If

                        ' The status cell holds two literals: the IP/OP badge first, then the
                        ' result-status badge, both rendered as raw HTML.
                        newTbleCell = New TableCell
                        newTbleCell.Width = 65
                        Dim newLC As New LiteralControl
                        newLC.Text = newLegend
                        newTbleCell.Controls.Add(newLC)
                        newLC = New LiteralControl
                        newLC.Text = newResultLegend
                        newTbleCell.Controls.Add(newLC)
                        newTblerow.Cells.Add(newTbleCell)
                        newTable.Controls.Add(newTblerow)
                    Next
                    ' The finished table is added to the placeholder only after all rows are
                    ' built.
                    PLHlist.Controls.Add(newTable)
                    showThisMessageAsError("Error ....", False)
                    ' When hdnClickingType contains "main" in any case, the summary counts are
                    ' recomputed from this result set. Otherwise, if a summary label was clicked,
                    ' that label's row is highlighted by script. The label text is passed through
                    ' JavaScriptStringEncode before being placed in the selector.
                    If hdnClickingType.Value.Trim().ToLower.Contains("main") Then

                        ' LBLstatus gathers a one-line summary such as "Total : 5 | IP : 3 | OP :
                        ' 2 | ...". It is hidden at the end of this block, while the separate
                        ' count labels are what remain shown.
                        LBLstatus.Text = "Total : " & ResultTable.Rows.Count.ToString() & " | "
                        LBLtests.Text = ResultTable.Rows.Count
                        Dim grdSlct As DataRow()
                        ' DataTable.Select filters the rows already in memory, so each count comes
                        ' from the query result without a further database call.
                        grdSlct = ResultTable.Select("BMC_IPOP='I'")
                        LBLstatus.Text += "IP : " & grdSlct.Length & " | "
                        LBLipS.Text = grdSlct.Length
                        grdSlct = Nothing
                        grdSlct = ResultTable.Select("BMC_IPOP='O'")
                        LBLstatus.Text += "OP : " & grdSlct.Length & " | "
                        LBLopS.Text = grdSlct.Length
                        grdSlct = Nothing
                        ' The three status counts come from the StatusResult column supplied by
                        ' the query, not from the TSC_ENTERED and TSC_CHECKED flags that drive the
                        ' per-row badges.
                        grdSlct = ResultTable.Select("StatusResult='Result_Pending'")
                        LBLstatus.Text += "RP : " & grdSlct.Length & " | "
                        LBLresultPending.Text = grdSlct.Length
                        grdSlct = Nothing
                        grdSlct = ResultTable.Select("StatusResult='Verification_Pending'")
                        LBLstatus.Text += "VP : " & grdSlct.Length & " | "
                        LBLresultNotVerified.Text = grdSlct.Length

                        grdSlct = Nothing
                        grdSlct = ResultTable.Select("StatusResult='Verified'")
                        LBLstatus.Text += "VD : " & grdSlct.Length
                        LBLresultVerified.Text = grdSlct.Length
                        LBLstatus.Visible = False
                        ' The samples label shows the number of sample runs counted in the loop,
                        ' not the number of rows.
                        LBLsamples.Text = sampleCounter

                    ElseIf Len(hdnClickedLabel.Value.Trim) > 0 Then
                        RunScript("$('span[id*=" + System.Web.HttpUtility.JavaScriptStringEncode(hdnClickedLabel.Value.Trim) + "').parent().css({ 'background-color': 'orange' });", False)
                        RunScript("$('span[id*=" + System.Web.HttpUtility.JavaScriptStringEncode(hdnClickedLabel.Value.Trim) + "').parent().next().css({ 'background-color': 'orange' });", False)
                    End If


                Else
                    ' With no rows, any earlier list is cleared and the header-only table is
                    ' shown. Every count label is set to 0 so the summary matches the empty list.
                    PLHlist.Controls.Clear()
                    PLHlist.Controls.Add(newTable)
                    LBLstatus.Text = ""
                    LBLstatus.Visible = False
                    LBLtests.Text = 0
                    LBLipS.Text = 0
                    LBLopS.Text = 0
                    LBLresultPending.Text = 0
                    LBLresultNotVerified.Text = 0
                    LBLresultVerified.Text = 0
                    LBLsamples.Text = 0
                    showThisMessageAsError("Error ....", False)
                End If
                ' The final-print button is shown only for the main work list; the PA and WP
                ' branches hide it.
                RunScript("$('#BTNFinalPrint').show();", True)
                ' After the table and counts are in place, each branch calls its own follow-up
                ' method: WorkListStatus here, SamplePendForAcceptence for PA, and
                ' WorkListGenPending for WP.
                WorkListStatus()
            ElseIf hidType.Value.Trim() = "PA" Then  'PENDING FOR ACCEPTANCE LIST
                ' The pending-acceptance list uses GetSamplePendingForAcceptenceDetls with the
                ' mode argument "SP". The WP branch calls the same method with "WP". Otherwise
                ' both take the same filters as the main list.
                ResultTable = objLabResultBLL.GetSamplePendingForAcceptenceDetls(Session("HoCode"), Session("OutletCode"), dtfromDate, dtToDate, hdnWorkGroup.Value.Trim(), hdnIPOPtype.Value.Trim(), hdnResultType.Value.Trim(), _
                                                                        hdnStatusDate.Value.Trim(), hdnNSCode.Value.Trim(), hdnPatientType.Value.Trim(), srchWorklistNo, srchSampleNo, srchpatientName, srchTest, srchBillNo, srchIPNo, "SP", patientNumber)
                Dim newTable As New Table
                newTable.Attributes.Add("border", "0")
                newTable.Attributes.Add("Width", "100%")
                newTable.Attributes.Add("CellPadding", "4")
                newTable.Attributes.Add("CellSpacing", "0")
                newTable.Attributes.Add("class", "CommonTable")
                newTable.ID = "tblResultStatus"
                Dim newTbleHead As New TableHeaderRow
                newTbleHead.TableSection = TableRowSection.TableHeader

                ' This header has no Work List# or Result column. The row loop below must add its
                ' cells in the same order: Sl#, Clinic, Sample#, Collected Date, Patient ID, Name,
                ' Test, Bill#, Bill Date, IP#, Status.
                Dim newTbleHeadCell As New TableHeaderCell
                newTbleHeadCell.Text = "Sl#"
                newTbleHead.Cells.Add(newTbleHeadCell)
              
                newTbleHeadCell = New TableHeaderCell
                newTbleHeadCell.Text = "Clinic"
                newTbleHead.Cells.Add(newTbleHeadCell)
                newTbleHeadCell = New TableHeaderCell
                newTbleHeadCell.Text = "Sample#"
                newTbleHead.Cells.Add(newTbleHeadCell)

                newTbleHeadCell = New TableHeaderCell
                newTbleHeadCell.Text = "Collected Date"
                newTbleHead.Cells.Add(newTbleHeadCell)
                newTbleHeadCell = New TableHeaderCell
                newTbleHeadCell.Text = "Patient ID"
                newTbleHead.Cells.Add(newTbleHeadCell)
                newTbleHeadCell = New TableHeaderCell
                newTbleHeadCell.Text = "Name"
                newTbleHeadCell.Style.Add("width", "30px")
                newTbleHeadCell.Style.Add("word-wrap", "break-word")
                newTbleHead.Cells.Add(newTbleHeadCell)
                newTbleHeadCell = New TableHeaderCell
                newTbleHeadCell.Text = "Test"
                newTbleHead.Cells.Add(newTbleHeadCell)


                newTbleHeadCell = New TableHeaderCell
                newTbleHeadCell.Text = "Bill#"
                newTbleHead.Cells.Add(newTbleHeadCell)
                newTbleHeadCell = New TableHeaderCell
                newTbleHeadCell.Text = "Bill Date"
                newTbleHead.Cells.Add(newTbleHeadCell)

                newTbleHeadCell = New TableHeaderCell
                newTbleHeadCell.Text = "IP#"
                newTbleHead.Cells.Add(newTbleHeadCell)

                newTbleHeadCell = New TableHeaderCell
                newTbleHeadCell.Width = 65
                newTbleHeadCell.Text = "Status"
                newTbleHead.Cells.Add(newTbleHeadCell)
                newTable.Controls.Add(newTbleHead)
                If ResultTable.Rows.Count > 0 Then
                    Dim i As Integer = 0
                    Dim newLegend As String = ""
                    Dim newResultLegend As String = ""
                    ' The counters work as in the main list: i numbers every row, and
                    ' sampleCounter counts runs of consecutive equal sample numbers.
                    Dim sampleCounter As Integer = 0
                    Dim prevSampleNo As String = ""
                    For Each ResRow As System.Data.DataRow In ResultTable.Rows
                        i += 1
                        Dim newTblerow As New TableRow
                        newTblerow.TableSection = TableRowSection.TableBody


                        Dim newTbleCell As New TableCell
                        newTbleCell.Text = i.ToString()
                        newTblerow.Cells.Add(newTbleCell)

                       
                        ' After the serial number comes the clinic cell; no work-list number is
                        ' shown in this list.
                        newTbleCell = New TableCell
                        If Not IsDBNull(ResRow("MHC_ALIAS")) Then
                            newTbleCell.Text = ResRow("MHC_ALIAS").ToString()
                        Else
                            newTbleCell.Text = ""
                        End If
                        newTblerow.Cells.Add(newTbleCell)

                        newTbleCell = New TableCell
                        If Not IsDBNull(ResRow("smc_slno")) Then
                            newTbleCell.Text = ResRow("smc_slno").ToString()

                            'CHECKING SAMPLE NUMBER REPEATING
                            If prevSampleNo <> ResRow("smc_slno").ToString() Then
                                ' Only a change from the previous non-null sample number starts a
                                ' new sample run.
                                prevSampleNo = ResRow("smc_slno").ToString()
                                sampleCounter += 1
                            End If
                        Else
                            newTbleCell.Text = ""
                        End If
                        newTblerow.Cells.Add(newTbleCell)

                        newTbleCell = New TableCell
                        If Not IsDBNull(ResRow("BMD_COLL")) Then
                            newTbleCell.Text = objDBCommand.GetDateString(ResRow("BMD_COLL"), "dd/MM/yyyy hh:mm tt")
                        Else
                            newTbleCell.Text = ""
                        End If
                        newTblerow.Cells.Add(newTbleCell)

                        newTbleCell = New TableCell
                        If Not IsDBNull(ResRow("pt_no")) Then
                            newTbleCell.Text = ResRow("pt_no").ToString()
                        Else
                            newTbleCell.Text = ""
                        End If
                        newTblerow.Cells.Add(newTbleCell)

                        newTbleCell = New TableCell
                        newTbleCell.Style.Add("padding-right", "5px")
                        If Not IsDBNull(ResRow("ptc_name")) Then
                            newTbleCell.Text = ResRow("ptc_name").ToString()

                            ' Names are cut to 15 characters with "..." and a full-name tooltip,
                            ' then encoded, as in the main list.
                            If Len(newTbleCell.Text) > 15 Then
                                newTbleCell.Text = Left(newTbleCell.Text, 15).Trim + "..."
                                newTbleCell.Attributes.Add("title", ResRow("ptc_name").ToString())
                            End If
                            newTbleCell.Text = HttpUtility.HtmlEncode(newTbleCell.Text)
                        Else
                            newTbleCell.Text = ""
                        End If
                        newTbleCell.Style.Add("width", "30px")
                        newTbleCell.Style.Add("word-wrap", "break-word")
                        newTbleCell.Style.Add("word-break", "break-all")
                        newTblerow.Cells.Add(newTbleCell)


                        newTbleCell = New TableCell
                        If Not IsDBNull(ResRow("pdc_desc")) Then
                            newTbleCell.Text = HttpUtility.HtmlEncode(ResRow("pdc_desc").ToString())
                        Else
                            newTbleCell.Text = ""
                        End If
                        newTblerow.Cells.Add(newTbleCell)


                        newTbleCell = New TableCell
                        If Not IsDBNull(ResRow("bm_no")) Then
                            newTbleCell.Text = ResRow("bm_no").ToString()
                        Else
                            newTbleCell.Text = ""
                        End If
                        newTblerow.Cells.Add(newTbleCell)

                        newTbleCell = New TableCell
                        If Not IsDBNull(ResRow("bmd_date")) Then
                            newTbleCell.Text = objDBCommand.GetDateString(ResRow("bmd_date"), "dd/MM/yyyy hh:mm tt")
                        Else
                            newTbleCell.Text = ""
                        End If
                        newTblerow.Cells.Add(newTbleCell)

                        newTbleCell = New TableCell
                        If Not IsDBNull(ResRow("ip_no")) Then
                            newTbleCell.Text = ResRow("ip_no").ToString()
                        Else
                            newTbleCell.Text = ""
                        End If
                        newTblerow.Cells.Add(newTbleCell)
                        newLegend = ""
                        If Not IsDBNull(ResRow("BMC_IPOP")) Then
                            If ResRow("BMC_IPOP").ToString().Trim.ToUpper() = "O" Then
                                newLegend = "<div title='Out Patient' class='OP Legend'>OP</div>"
                            ElseIf ResRow("BMC_IPOP").ToString().Trim.ToUpper() = "I" Then
                                newLegend = "<div title='In Patient' style='width:18px;' class='IP Legend'>IP</div>"
                            End If
                        End If


                        ' TSC_ENTERED	TSC_CHECKED	Status
                        ' N	N	Result Pending
                        ' Y	N	Verification Pending
                        ' Y	Y	Verified

                        Dim TSC_ENTERED As Boolean = False
                        Dim TSC_CHECKED As Boolean = False

                        Dim Strstatus As String = ""
                        Dim Strstatus_Desc As String = ""
                        Dim Strstatus_Color As String = ""

                        ' The entered and checked flags read "Y" in any case as set, and treat
                        ' null or any other value as not set.
                        If Not IsDBNull(ResRow("TSC_ENTERED")) Then
                            If ResRow("TSC_ENTERED").ToString().Trim.ToUpper() = "Y" Then
                                TSC_ENTERED = True
                            End If
                        End If

                        If Not IsDBNull(ResRow("TSC_CHECKED")) Then
                            If ResRow("TSC_CHECKED").ToString().Trim.ToUpper() = "Y" Then
                                TSC_CHECKED = True
                            End If
                        End If

                        Dim strLegendClass As String = ""
                        If Not (TSC_ENTERED) And Not (TSC_CHECKED) Then
                            Strstatus = "RP"
                            Strstatus_Desc = "Result Pending"
                            Strstatus_Color = ColorTranslator.ToHtml(System.Drawing.ColorTranslator.FromWin32(RGB(209, 0, 139)))
                            ' In this branch the result-pending class has no leading space and the
                            ' verified state adds no extra class, so those rows' badges differ in
                            ' class from the main list's.
                            strLegendClass = "ResultPending"
                        ElseIf (TSC_ENTERED) And Not (TSC_CHECKED) Then
                            Strstatus = "VP"
                            Strstatus_Desc = "Verification Pending"
                            Strstatus_Color = ColorTranslator.ToHtml(System.Drawing.ColorTranslator.FromWin32(RGB(5, 148, 204)))
                        ElseIf (TSC_ENTERED) And (TSC_CHECKED) Then
                            Strstatus = "VD"
                            Strstatus_Desc = "Verified"
                            Strstatus_Color = ColorTranslator.ToHtml(System.Drawing.ColorTranslator.FromWin32(RGB(255, 255, 255)))
                        End If

                        If Len(Strstatus) > 0 And Len(Strstatus_Desc) > 0 Then

                            ' The badge here carries no data attributes, only colour, tooltip,
                            ' classes and the status code.
                            newResultLegend = "<div style='background-color:" & Strstatus_Color & ";margin-left: 2px;' title='" & Strstatus_Desc & "' class='Reserved Legend " & strLegendClass & "'>" & Strstatus & "</div>"
                        End If

                        newTbleCell = New TableCell
                        newTbleCell.Width = 65
                        Dim newLC As New LiteralControl
                        newLC.Text = newLegend
                        newTbleCell.Controls.Add(newLC)
                        newLC = New LiteralControl
                        newLC.Text = newResultLegend
                        newTbleCell.Controls.Add(newLC)
                        newTblerow.Cells.Add(newTbleCell)


                        ' Rows are appended after the header, keeping the header-before-body order
                        ' the Table requires.
                        newTable.Controls.Add(newTblerow)
                    Next
                    PLHlist.Controls.Add(newTable)
                    showThisMessageAsError("Error ....", False)
                    ' The summary counts are recomputed only for a "main" click, with the same
                    ' Select filters as the main list. Otherwise the clicked label's row is
                    ' highlighted.
                    If hdnClickingType.Value.Trim().ToLower.Contains("main") Then

                        LBLstatus.Text = "Total : " & ResultTable.Rows.Count.ToString() & " | "
                        LBLtests.Text = ResultTable.Rows.Count
                        Dim grdSlct As DataRow()
                        grdSlct = ResultTable.Select("BMC_IPOP='I'")
                        LBLstatus.Text += "IP : " & grdSlct.Length & " | "
                        LBLipS.Text = grdSlct.Length
                        grdSlct = Nothing
                        grdSlct = ResultTable.Select("BMC_IPOP='O'")
                        LBLstatus.Text += "OP : " & grdSlct.Length & " | "
                        LBLopS.Text = grdSlct.Length
                        grdSlct = Nothing
                        grdSlct = ResultTable.Select("StatusResult='Result_Pending'")
                        LBLstatus.Text += "RP : " & grdSlct.Length & " | "
                        LBLresultPending.Text = grdSlct.Length
                        grdSlct = Nothing
                        grdSlct = ResultTable.Select("StatusResult='Verification_Pending'")
                        LBLstatus.Text += "VP : " & grdSlct.Length & " | "
                        LBLresultNotVerified.Text = grdSlct.Length

                        grdSlct = Nothing
                        grdSlct = ResultTable.Select("StatusResult='Verified'")
                        LBLstatus.Text += "VD : " & grdSlct.Length
                        LBLresultVerified.Text = grdSlct.Length
                        LBLstatus.Visible = False
                        LBLsamples.Text = sampleCounter

                    ElseIf Len(hdnClickedLabel.Value.Trim) > 0 Then
                        RunScript("$('span[id*=" + System.Web.HttpUtility.JavaScriptStringEncode(hdnClickedLabel.Value.Trim) + "').parent().css({ 'background-color': 'orange' });", False)
                        RunScript("$('span[id*=" + System.Web.HttpUtility.JavaScriptStringEncode(hdnClickedLabel.Value.Trim) + "').parent().next().css({ 'background-color': 'orange' });", False)
                    End If


                Else
                    ' An empty pending-acceptance result clears the list, shows only the header,
                    ' and zeroes all counts.
                    PLHlist.Controls.Clear()
                    PLHlist.Controls.Add(newTable)
                    LBLstatus.Text = ""
                    LBLstatus.Visible = False
                    LBLtests.Text = 0
                    LBLipS.Text = 0
                    LBLopS.Text = 0
                    LBLresultPending.Text = 0
                    LBLresultNotVerified.Text = 0
                    LBLresultVerified.Text = 0
                    LBLsamples.Text = 0
                    showThisMessageAsError("Error ....", False)
                End If
                ' This list offers no final print, so the button is hidden before the
                ' branch-specific follow-up call.
                RunScript("$('#BTNFinalPrint').hide();", True)
                SamplePendForAcceptence()
            ElseIf hidType.Value.Trim() = "WP" Then  'PENDING FOR WORK LIST GENERATING
                ' This list of samples pending work-list generation differs from PA only in the
                ' "WP" mode passed to the shared query method and in the follow-up method called.
                ResultTable = objLabResultBLL.GetSamplePendingForAcceptenceDetls(Session("HoCode"), Session("OutletCode"), dtfromDate, dtToDate, hdnWorkGroup.Value.Trim(), hdnIPOPtype.Value.Trim(), hdnResultType.Value.Trim(), hdnStatusDate.Value.Trim(), hdnNSCode.Value.Trim(), hdnPatientType.Value.Trim(), _
                                                                                srchWorklistNo, srchSampleNo, srchpatientName, srchTest, srchBillNo, srchIPNo, "WP", patientNumber)
                Dim newTable As New Table
                newTable.Attributes.Add("border", "0")
                newTable.Attributes.Add("Width", "100%")
                newTable.Attributes.Add("CellPadding", "4")
                newTable.Attributes.Add("CellSpacing", "0")
                newTable.Attributes.Add("class", "CommonTable")
                newTable.ID = "tblResultStatus"
                Dim newTbleHead As New TableHeaderRow
                newTbleHead.TableSection = TableRowSection.TableHeader

                Dim newTbleHeadCell As New TableHeaderCell
                newTbleHeadCell.Text = "Sl#"
                newTbleHead.Cells.Add(newTbleHeadCell)

                ' The column set matches the PA list, so the cells in the loop follow the same
                ' eleven-column order.
                newTbleHeadCell = New TableHeaderCell
                newTbleHeadCell.Text = "Clinic"
                newTbleHead.Cells.Add(newTbleHeadCell)

                newTbleHeadCell = New TableHeaderCell
                newTbleHeadCell.Text = "Sample#"
                newTbleHead.Cells.Add(newTbleHeadCell)
                newTbleHeadCell = New TableHeaderCell
                newTbleHeadCell.Text = "Collected Date"
                newTbleHead.Cells.Add(newTbleHeadCell)
                newTbleHeadCell = New TableHeaderCell
                newTbleHeadCell.Text = "Patient ID"
                newTbleHead.Cells.Add(newTbleHeadCell)
                newTbleHeadCell = New TableHeaderCell
                newTbleHeadCell.Text = "Name"
                newTbleHeadCell.Style.Add("width", "30px")
                newTbleHeadCell.Style.Add("word-wrap", "break-word")
                newTbleHead.Cells.Add(newTbleHeadCell)
                newTbleHeadCell = New TableHeaderCell
                newTbleHeadCell.Text = "Test"
                newTbleHead.Cells.Add(newTbleHeadCell)


                newTbleHeadCell = New TableHeaderCell
                newTbleHeadCell.Text = "Bill#"
                newTbleHead.Cells.Add(newTbleHeadCell)
                newTbleHeadCell = New TableHeaderCell
                newTbleHeadCell.Text = "Bill Date"
                newTbleHead.Cells.Add(newTbleHeadCell)

                newTbleHeadCell = New TableHeaderCell
                newTbleHeadCell.Text = "IP#"
                newTbleHead.Cells.Add(newTbleHeadCell)

                newTbleHeadCell = New TableHeaderCell
                newTbleHeadCell.Width = 65
                newTbleHeadCell.Text = "Status"
                newTbleHead.Cells.Add(newTbleHeadCell)
                newTable.Controls.Add(newTbleHead)
                ' For a non-empty result, every row gets serial, clinic, sample, dates, patient,
                ' name, test, bill, IP and status cells, exactly as in PA.
                If ResultTable.Rows.Count > 0 Then
                    Dim i As Integer = 0
                    Dim newLegend As String = ""
                    Dim newResultLegend As String = ""
                    Dim sampleCounter As Integer = 0
                    Dim prevSampleNo As String = ""
                    For Each ResRow As System.Data.DataRow In ResultTable.Rows
                        i += 1
                        Dim newTblerow As New TableRow
                        newTblerow.TableSection = TableRowSection.TableBody


                        Dim newTbleCell As New TableCell
                        newTbleCell.Text = i.ToString()
                        newTblerow.Cells.Add(newTbleCell)

                        newTbleCell = New TableCell
                        If Not IsDBNull(ResRow("MHC_ALIAS")) Then
                            newTbleCell.Text = ResRow("MHC_ALIAS").ToString()
                        Else
                            newTbleCell.Text = ""
                        End If
                        newTblerow.Cells.Add(newTbleCell)

                        newTbleCell = New TableCell
                        ' The sample cell shows the raw sample number, and consecutive duplicates
                        ' do not increase sampleCounter.
                        If Not IsDBNull(ResRow("smc_slno")) Then
                            newTbleCell.Text = ResRow("smc_slno").ToString()
                            'CHECKING SAMPLE NUMBER REPEATING
                            If prevSampleNo <> ResRow("smc_slno").ToString() Then
                                prevSampleNo = ResRow("smc_slno").ToString()
                                sampleCounter += 1
                            End If
                        Else
                            newTbleCell.Text = ""
                        End If
                        newTblerow.Cells.Add(newTbleCell)

                        newTbleCell = New TableCell
                        If Not IsDBNull(ResRow("BMD_COLL")) Then
                            newTbleCell.Text = objDBCommand.GetDateString(ResRow("BMD_COLL"), "dd/MM/yyyy hh:mm tt")
                        Else
                            newTbleCell.Text = ""
                        End If
                        newTblerow.Cells.Add(newTbleCell)

                        newTbleCell = New TableCell
                        If Not IsDBNull(ResRow("pt_no")) Then
                            newTbleCell.Text = ResRow("pt_no").ToString()
                        Else
                            newTbleCell.Text = ""
                        End If
                        newTblerow.Cells.Add(newTbleCell)

                        newTbleCell = New TableCell
                        newTbleCell.Style.Add("padding-right", "5px")
                        If Not IsDBNull(ResRow("ptc_name")) Then
                            newTbleCell.Text = ResRow("ptc_name").ToString()

                            ' Long names are truncated to 15 characters with "..." and keep the
                            ' full name as a tooltip before encoding.
                            If Len(newTbleCell.Text) > 15 Then
                                newTbleCell.Text = Left(newTbleCell.Text, 15).Trim + "..."
                                newTbleCell.Attributes.Add("title", ResRow("ptc_name").ToString())
                            End If
                            newTbleCell.Text = HttpUtility.HtmlEncode(newTbleCell.Text)
                        Else
                            newTbleCell.Text = ""
                        End If
                        newTbleCell.Style.Add("width", "30px")
                        newTbleCell.Style.Add("word-wrap", "break-word")
                        newTbleCell.Style.Add("word-break", "break-all")
                        newTblerow.Cells.Add(newTbleCell)


                        newTbleCell = New TableCell
                        If Not IsDBNull(ResRow("pdc_desc")) Then
                            newTbleCell.Text = HttpUtility.HtmlEncode(ResRow("pdc_desc").ToString())
                        Else
                            newTbleCell.Text = ""
                        End If
                        newTblerow.Cells.Add(newTbleCell)


                        newTbleCell = New TableCell
                        If Not IsDBNull(ResRow("bm_no")) Then
                            newTbleCell.Text = ResRow("bm_no").ToString()
                        Else
                            newTbleCell.Text = ""
                        End If
                        newTblerow.Cells.Add(newTbleCell)
                        newTbleCell = New TableCell
                        If Not IsDBNull(ResRow("bmd_date")) Then
                            newTbleCell.Text = objDBCommand.GetDateString(ResRow("bmd_date"), "dd/MM/yyyy hh:mm tt")
                        Else
                            newTbleCell.Text = ""
                        End If
                        newTblerow.Cells.Add(newTbleCell)

                        newTbleCell = New TableCell
                        If Not IsDBNull(ResRow("ip_no")) Then
                            newTbleCell.Text = ResRow("ip_no").ToString()
                        Else
                            newTbleCell.Text = ""
                        End If
                        newTblerow.Cells.Add(newTbleCell)
                        ' Without a recognised IPOP value the badge stays empty because it was
                        ' reset just before.
                        newLegend = ""
                        If Not IsDBNull(ResRow("BMC_IPOP")) Then
                            If ResRow("BMC_IPOP").ToString().Trim.ToUpper() = "O" Then
                                newLegend = "<div title='Out Patient' class='OP Legend'>OP</div>"
                            ElseIf ResRow("BMC_IPOP").ToString().Trim.ToUpper() = "I" Then
                                newLegend = "<div title='In Patient' style='width:18px;' class='IP Legend'>IP</div>"
                            End If
                        End If


                        ' TSC_ENTERED	TSC_CHECKED	Status
                        ' N	N	Result Pending
                        ' Y	N	Verification Pending
                        ' Y	Y	Verified

                        Dim TSC_ENTERED As Boolean = False
                        Dim TSC_CHECKED As Boolean = False

                        Dim Strstatus As String = ""
                        Dim Strstatus_Desc As String = ""
                        Dim Strstatus_Color As String = ""

                        If Not IsDBNull(ResRow("TSC_ENTERED")) Then
                            If ResRow("TSC_ENTERED").ToString().Trim.ToUpper() = "Y" Then
                                TSC_ENTERED = True
                            End If
                        End If

                        If Not IsDBNull(ResRow("TSC_CHECKED")) Then
                            If ResRow("TSC_CHECKED").ToString().Trim.ToUpper() = "Y" Then
                                TSC_CHECKED = True
                            End If
                        End If

                        Dim strLegendClass As String = ""
                        ' Statuses follow the same three-way mapping of the entered and checked
                        ' flags used in the other two lists.
                        If Not (TSC_ENTERED) And Not (TSC_CHECKED) Then
                            Strstatus = "RP"
                            Strstatus_Desc = "Result Pending"
                            Strstatus_Color = ColorTranslator.ToHtml(System.Drawing.ColorTranslator.FromWin32(RGB(209, 0, 139)))
                            strLegendClass = " ResultPending"
                        ElseIf (TSC_ENTERED) And Not (TSC_CHECKED) Then
                            Strstatus = "VP"
                            Strstatus_Desc = "Verification Pending"
                            Strstatus_Color = ColorTranslator.ToHtml(System.Drawing.ColorTranslator.FromWin32(RGB(5, 148, 204)))
                        ElseIf (TSC_ENTERED) And (TSC_CHECKED) Then
                            Strstatus = "VD"
                            Strstatus_Desc = "Verified"
                            Strstatus_Color = ColorTranslator.ToHtml(System.Drawing.ColorTranslator.FromWin32(RGB(255, 255, 255)))
                        End If

                        If Len(Strstatus) > 0 And Len(Strstatus_Desc) > 0 Then

                            ' As in PA, the status badge has no data attributes.
                            newResultLegend = "<div style='background-color:" & Strstatus_Color & ";margin-left: 2px;' title='" & Strstatus_Desc & "' class='Reserved Legend " & strLegendClass & "'>" & Strstatus & "</div>"
                        End If

                        newTbleCell = New TableCell
                        newTbleCell.Width = 65
                        Dim newLC As New LiteralControl
                        newLC.Text = newLegend
                        newTbleCell.Controls.Add(newLC)
                        newLC = New LiteralControl
                        newLC.Text = newResultLegend
                        newTbleCell.Controls.Add(newLC)
                        newTblerow.Cells.Add(newTbleCell)


                        newTable.Controls.Add(newTblerow)
                    Next
                    PLHlist.Controls.Add(newTable)
                    showThisMessageAsError("Error ....", False)
                    ' Counts are refreshed only on a "main" click; otherwise the clicked label's
                    ' row is highlighted orange.
                    If hdnClickingType.Value.Trim().ToLower.Contains("main") Then
                        LBLstatus.Text = "Total : " & ResultTable.Rows.Count.ToString() & " | "
                        LBLtests.Text = ResultTable.Rows.Count
                        Dim grdSlct As DataRow()
                        grdSlct = ResultTable.Select("BMC_IPOP='I'")
                        LBLstatus.Text += "IP : " & grdSlct.Length & " | "
                        LBLipS.Text = grdSlct.Length
                        grdSlct = Nothing
                        grdSlct = ResultTable.Select("BMC_IPOP='O'")

                        LBLstatus.Text += "OP : " & grdSlct.Length & " | "
                        LBLopS.Text = grdSlct.Length
                        grdSlct = Nothing
                        grdSlct = ResultTable.Select("StatusResult='Result_Pending'")
                        LBLstatus.Text += "RP : " & grdSlct.Length & " | "
                        LBLresultPending.Text = grdSlct.Length
                        grdSlct = Nothing
                        grdSlct = ResultTable.Select("StatusResult='Verification_Pending'")
                        LBLstatus.Text += "VP : " & grdSlct.Length & " | "
                        LBLresultNotVerified.Text = grdSlct.Length

                        grdSlct = Nothing
                        grdSlct = ResultTable.Select("StatusResult='Verified'")
                        LBLstatus.Text += "VD : " & grdSlct.Length
                        LBLresultVerified.Text = grdSlct.Length
                        LBLstatus.Visible = False
                        LBLsamples.Text = sampleCounter
                    ElseIf Len(hdnClickedLabel.Value.Trim) > 0 Then
                        RunScript("$('span[id*=" + System.Web.HttpUtility.JavaScriptStringEncode(hdnClickedLabel.Value.Trim) + "').parent().css({ 'background-color': 'orange' });", False)
                        RunScript("$('span[id*=" + System.Web.HttpUtility.JavaScriptStringEncode(hdnClickedLabel.Value.Trim) + "').parent().next().css({ 'background-color': 'orange' });", False)
                    End If
                Else
                    ' An empty result shows the header-only table and resets every count label to
                    ' 0.
                    PLHlist.Controls.Clear()
                    PLHlist.Controls.Add(newTable)
                    LBLstatus.Text = ""
                    LBLstatus.Visible = False
                    LBLtests.Text = 0
                    LBLipS.Text = 0
                    LBLopS.Text = 0
                    LBLresultPending.Text = 0
                    LBLresultNotVerified.Text = 0
                    LBLresultVerified.Text = 0
                    LBLsamples.Text = 0
                    showThisMessageAsError("Error ....", False)
                End If
                ' The final-print button is hidden for this list as well, and then the WP
                ' follow-up method runs.
                RunScript("$('#BTNFinalPrint').hide();", True)
                WorkListGenPending()
            End If

            ' These steps run whichever list was built. The work-group count is zeroed and its
            ' summary row hidden. Each remaining summary row then gets a pointer cursor when its
            ' count is above zero and a default cursor otherwise.
            LBLworkGroups.Text = 0
            RunScript("$('span[id*=LBLworkGroups').parent().css({ 'display': 'none' });", False)
            RunScript("$('span[id*=LBLworkGroups').parent().next().css({ 'display': 'none' });", False)
            ' Val reads the leading number in the label text, so "12" gives 12 and an empty label
            ' gives 0, which falls into the default-cursor case.
            If Val(LBLtests.Text.Trim()) <= 0 Then
                RunScript("$('span[id*=LBLtests').parent().parent().css({'cursor':'default'});", False)
            Else
                RunScript("$('span[id*=LBLtests').parent().parent().css({'cursor':'pointer'});", False)
            End If
            If Val(LBLipS.Text.Trim()) <= 0 Then
                RunScript("$('span[id*=LBLipS').parent().parent().css({'cursor':'default'});", False)
            Else
                RunScript("$('span[id*=LBLipS').parent().parent().css({'cursor':'pointer'});", False)
            End If
            If Val(LBLopS.Text.Trim()) <= 0 Then
                RunScript("$('span[id*=LBLopS').parent().parent().css({'cursor':'default'});", False)
            Else
                RunScript("$('span[id*=LBLopS').parent().parent().css({'cursor':'pointer'});", False)
            End If
            If Val(LBLresultPending.Text.Trim()) <= 0 Then
                RunScript("$('span[id*=LBLresultPending').parent().parent().css({'cursor':'default'});", False)
            Else
                RunScript("$('span[id*=LBLresultPending').parent().parent().css({'cursor':'pointer'});", False)
            End If
            If Val(LBLresultNotVerified.Text.Trim()) <= 0 Then
                RunScript("$('span[id*=LBLresultNotVerified').parent().parent().css({'cursor':'default'});", False)
            Else
                RunScript("$('span[id*=LBLresultNotVerified').parent().parent().css({'cursor':'pointer'});", False)
            End If
            If Val(LBLresultVerified.Text.Trim()) <= 0 Then
                RunScript("$('span[id*=LBLresultVerified').parent().parent().css({'cursor':'default'});", False)
            Else
                RunScript("$('span[id*=LBLresultVerified').parent().parent().css({'cursor':'pointer'});", False)
            End If
            If Val(LBLsamples.Text.Trim()) <= 0 Then
                RunScript("$('span[id*=LBLsamples').parent().parent().css({'cursor':'default'});", False)
            Else
                RunScript("$('span[id*=LBLsamples').parent().parent().css({'cursor':'default'});", False)
            End If

            ' The legend bar is refreshed last, after the table and every count label have their
            ' final values.
            AssignLegendbarContent()
          
        Catch ex As Exception
            ' Exceptions are only logged, with the method name, message and raw request URL; no
            ' message is shown to the user from here.
            objGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        Finally
            ' The Finally block hides the spinner on every exit: after an early Exit Sub or
            ' Return, after an exception, and after normal completion.
            RunScript("$('#spnCMB').hide();", True)
        End Try
    End Sub

End Class
