Imports System.Web
Imports System.Web.HttpContext
Imports Cylaza.Mediware.CAS.Domain
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Globalization
Imports System.Text

Partial Public Class LR_WorkListHome
    Inherits System.Web.UI.Page

#Region "Status List Printing code"


    ''' <summary>
    ''' Builds the printable status list: it loads an HTML template from the site's html folder,
    ''' fills its bracketed placeholders with report headings and a results table, and puts a
    ''' print/close toolbar plus the filled template into the PLHlist placeholder. The date range
    ''' and the search filters come from the page's hidden fields and text boxes. Any failure, such
    ''' as a missing template or an unparsable date, is caught and logged. In that case PLHlist is
    ''' not cleared or refilled.
    ''' </summary>
    Public Sub CreateStatusPrintingSheet()

        Dim ObjResultBLL As LabResultBLL
        ' Replaced below by the table that GetLabResultStatusList returns; this starting instance
        ' only gives dt a value before the call.
        Dim dt As DataTable = New DataTable

        Dim sbTools As StringBuilder
        sbTools = New StringBuilder

        Dim sbHtml As StringBuilder
        sbHtml = New StringBuilder

        Dim objGenFun As New GenFunction
        Dim streamReader As IO.StreamReader
        Dim strFileContent As String
        ' Starts empty so the variable has a value even if the template read fails inside the Try.
        strFileContent = ""
        ObjResultBLL = New LabResultBLL


        Try
            ' The template path is built from the application root, so LabResultWorkList.htm must
            ' sit in an html folder directly under the site root.
            Dim PhysicalPath As String = Server.MapPath("~")
            Dim Path As String = PhysicalPath + "\html\"
            Dim fileInfo As New IO.FileInfo(Path + "LabResultWorkList.htm")
            streamReader = fileInfo.OpenText()
            ' The whole template is read and HTML-decoded before any placeholder is replaced, so
            ' the bracketed tokens are searched for in the decoded text.
            strFileContent = Server.HtmlDecode(streamReader.ReadToEnd)
            streamReader.Close()
            ' Receives the template text and an empty second argument before the report-specific
            ' placeholders below are replaced.
            objGenFun.HospitalInformation(strFileContent, "")

            '-----------------------------
            'Get the search dates...
            Dim startTestDate As Date
            ' Both bounds start as Nothing and are only usable after ConvertToDate succeeds; a
            ' failed parse throws before either date reaches the query.
            Dim EndTestDate As Date

            startTestDate = Nothing
            EndTestDate = Nothing

            ''''''======================================================================================================
            '''' get start date and time
            ''''''======================================================================================================

            If (Not objGenFun.ConvertToDate(hdnFrmDate.Value.Trim, startTestDate, "dd/MM/yyyy")) Then
                ' The hidden from-date must be in dd/MM/yyyy form, day first; any other shape
                ' stops the report here and goes to the logger.
                Throw New Exception("Invalid From Date!")
            End If
            ''''''======================================================================================================
            '''' get by EndTestDateTime
            ''''''======================================================================================================

            If (Not objGenFun.ConvertToDate(hdnToDate.Value.Trim, EndTestDate, "dd/MM/yyyy")) Then
                ' The to-date uses the same day-first dd/MM/yyyy rule, and a bad value also ends
                ' the method through the Catch block.
                Throw New Exception("Invalid To Date!")
            End If

            '-------------------------------------------

            Dim labName As String = New LabResultBLL().GetLabnameFRMcode(Session("HoCode"), Session("OutletCode"))
            ' Len treats Nothing and "" alike as length 0, so a missing lab name and an empty one
            ' both print as "-".
            If (Len(labName) = 0) Then
                labName = "-"
            End If

            ' Each Replace swaps every occurrence of its token in the template. A token the
            ' template lacks is simply left unchanged, with no error.
            strFileContent = strFileContent.Replace("[TitleStr]", "Status List")
            ' The session user name is shown in proper case, so "LAB USER" prints as "Lab User".
            strFileContent = strFileContent.Replace("[UserName]", StrConv(Session("UserName"), VbStrConv.ProperCase))
            ' Print time uses a 12-hour clock with an AM/PM marker (hh and tt), not 24-hour time.
            strFileContent = strFileContent.Replace("[PrintDate]", objGenFun.GetDateString(Date.Now, "dd/MM/yyyy hh:mm tt"))

            ' The template's generic extra column is labelled "Laboratory" here and given the lab
            ' name looked up above.
            strFileContent = strFileContent.Replace("[AddtnlCol]", "Laboratory")
            strFileContent = strFileContent.Replace("[ValOfAddtnlCol]", labName)
            strFileContent = strFileContent.Replace("[WorkGroup]", hdnSTRWorkGroup.Value)
            dt.Clear()
            ' The filters are passed in a fixed order: session hospital and outlet codes, the two
            ' parsed dates, six hidden-field values, six trimmed text-box values, and a trailing
            ' empty string. Reordering them would send values to the wrong filters.
            dt = ObjResultBLL.GetLabResultStatusList(Session("HoCode"), Session("OutletCode"), startTestDate, EndTestDate, hdnWorkGroup.Value.Trim, hdnIPOPtype.Value.Trim, hdnResultType.Value.Trim, hdnStatusDate.Value.Trim, hdnNSCode.Value.Trim, hdnPatientType.Value.Trim, txtWorkListNo.Value.Trim, txtSampleNo.Value.Trim, txtPatientName.Value.Trim, txtTestName.Value.Trim, txtBillNo.Value.Trim, txtIPNo.Value.Trim, "")
            ' The table is wrapped in a div with vertical scrolling so a long list scrolls inside
            ' the report area.
            sbHtml.AppendLine("<div style='overflow-y: auto;'><table cellspacing='0'  class='TableData' style='width:100%;'>")
            ' Headers are written only when rows exist. An empty result gives a single "No Data
            ' Found" row with no header row.
            If dt.Rows.Count > 0 Then
                sbHtml.AppendLine("<tr>")
                sbHtml.AppendLine("<th>Worklist No</th>")
                sbHtml.AppendLine("<th>Clinic</th>")
                sbHtml.AppendLine("<th>Sample No</th>")
                sbHtml.AppendLine("<th>Bill No</th>")
                sbHtml.AppendLine("<th>Bill Date</th>")
                sbHtml.AppendLine("<th>Patient No</th>")
                sbHtml.AppendLine("<th>Name</th>")
                sbHtml.AppendLine("<th>Age</th>")
                sbHtml.AppendLine("<th>Gender</th>")
                sbHtml.AppendLine("<th>IP No</th>")
                sbHtml.AppendLine("<th>Test</th>")
                sbHtml.AppendLine("<th>Status</th>")
                sbHtml.AppendLine("</tr>")
                Dim i As Integer
                ' Each row emits exactly twelve cells in header order. A DBNull column still
                ' writes an empty td, so the columns never shift out of line with the headers.
                For i = 0 To dt.Rows.Count - 1 Step 1
                    sbHtml.AppendLine("<tr>")

                    If Not IsDBNull(dt.Rows(i)("tsc_worklistno")) Then
                        sbHtml.AppendLine("<td style='border-top:1px solid silver'>" & dt.Rows(i)("tsc_worklistno") & "</td>")
                    Else
                        sbHtml.AppendLine("<td style='border-top:1px solid silver'></td>")
                    End If
                    If Not IsDBNull(dt.Rows(i)("MHC_ALIAS")) Then
                        sbHtml.AppendLine("<td style='border-top:1px solid silver'>" & dt.Rows(i)("MHC_ALIAS") & "</td>")
                    Else
                        sbHtml.AppendLine("<td style='border-top:1px solid silver'></td>")
                    End If
                    If Not IsDBNull(dt.Rows(i)("smc_slno")) Then
                        sbHtml.AppendLine("<td style='border-top:1px solid silver'>" & dt.Rows(i)("smc_slno") & "</td>")
                    Else
                        sbHtml.AppendLine("<td style='border-top:1px solid silver'></td>")
                    End If
                    If Not IsDBNull(dt.Rows(i)("bm_no")) Then
                        sbHtml.AppendLine("<td style='border-top:1px solid silver'>" & dt.Rows(i)("bm_no") & "</td>")
                    Else
                        sbHtml.AppendLine("<td style='border-top:1px solid silver'></td>")
                    End If
                    If Not IsDBNull(dt.Rows(i)("bmd_date")) Then
                        ' The bill date is formatted as day/month/year with 12-hour time and
                        ' AM/PM, the same shape as the print date.
                        sbHtml.AppendLine("<td style='border-top:1px solid silver'>" + Format(dt.Rows(i)("bmd_date"), "dd/MM/yyyy hh:mm tt") + "</td>")
                    Else
                        sbHtml.AppendLine("<td style='border-top:1px solid silver'></td>")
                    End If
                    If Not IsDBNull(dt.Rows(i)("pt_no")) Then
                        sbHtml.AppendLine("<td style='border-top:1px solid silver'>" & dt.Rows(i)("pt_no") & "</td>")
                    Else
                        sbHtml.AppendLine("<td style='border-top:1px solid silver'></td>")
                    End If
                    If Not IsDBNull(dt.Rows(i)("ptc_name")) Then
                        ' Patient name and test description go through HtmlEncode, so characters
                        ' like < or & in them show as text rather than markup.
                        sbHtml.AppendLine("<td style='border-top:1px solid silver'>" & HttpUtility.HtmlEncode(dt.Rows(i)("ptc_name")) & "</td>")
                    Else
                        sbHtml.AppendLine("<td style='border-top:1px solid silver'></td>")
                    End If
                    If Not IsDBNull(dt.Rows(i)("ptn_yearage")) Then
                        sbHtml.AppendLine("<td style='border-top:1px solid silver'>" & dt.Rows(i)("ptn_yearage") & "</td>")
                    Else
                        sbHtml.AppendLine("<td style='border-top:1px solid silver'></td>")
                    End If
                    If Not IsDBNull(dt.Rows(i)("ptc_sex")) Then
                        sbHtml.AppendLine("<td style='border-top:1px solid silver'>" & dt.Rows(i)("ptc_sex") & "</td>")
                    Else
                        sbHtml.AppendLine("<td style='border-top:1px solid silver'></td>")
                    End If
                    If Not IsDBNull(dt.Rows(i)("ip_no")) Then
                        sbHtml.AppendLine("<td style='border-top:1px solid silver'>" & dt.Rows(i)("ip_no") & "</td>")
                    Else
                        sbHtml.AppendLine("<td style='border-top:1px solid silver'></td>")
                    End If
                    If Not IsDBNull(dt.Rows(i)("pdc_desc")) Then
                        sbHtml.AppendLine("<td style='border-top:1px solid silver'>" & HttpUtility.HtmlEncode(dt.Rows(i)("pdc_desc")) & "</td>")
                    Else
                        sbHtml.AppendLine("<td style='border-top:1px solid silver'></td>")
                    End If
                    If Not IsDBNull(dt.Rows(i)("StatusResult")) Then
                        ' Status text has underscores turned into spaces and then "Result"
                        ' expanded to "Result Entry". For example "Result_Pending" becomes "Result
                        ' Pending" and then "Result Entry Pending".
                        sbHtml.AppendLine("<td style='border-top:1px solid silver'>" + dt.Rows(i)("StatusResult").ToString.Replace("_", " ").Replace("Result", "Result Entry") + "</td>")
                    Else
                        sbHtml.AppendLine("<td style='border-top:1px solid silver'></td>")
                    End If
                    sbHtml.AppendLine("</tr>")
                Next

            Else
                sbHtml.AppendLine("<tr><td>No Data Found</td></tr>")
            End If
            sbHtml.AppendLine(" </table></div>")
            ' The finished table replaces the [Details] token, so the template decides where the
            ' results appear.
            strFileContent = strFileContent.Replace("[Details]", sbHtml.ToString)

            ' The toolbar's print link runs the client function printdiv, and its close image runs
            ' CheckAndRunSearch when clicked.
            sbTools.AppendLine("<div id='divTools' class='tblReportTools' style='vertical-align: middle;margin-right:10px;'>")
            sbTools.AppendLine("<a href='javascript:printdiv();'>")

            sbTools.AppendLine("<img src='../Img/Icon_Print.jpg' alt='Print' title='Print Report' style='border: none;' id='imgPrint' /></a>")

            sbTools.AppendLine("<img id='imgbtnclose' alt='Close' title='Close' src='../img/Icon_Close.jpg' style='border: none;cursor:pointer;' onclick='CheckAndRunSearch();' />")

            sbTools.AppendLine("</div>")

            ' Both pieces are added as literal markup, so their text is emitted as-is and is not
            ' encoded again.
            Dim literalStatusList As LiteralControl = New LiteralControl()
            Dim literalTools As LiteralControl = New LiteralControl()
            literalStatusList.Text = strFileContent
            literalTools.Text = sbTools.ToString
            ' The builders are emptied once their text has been copied into the literals.
            sbHtml.Clear()
            sbTools.Clear()
            ' Clearing first drops any earlier content. Adding the toolbar before the list puts
            ' the print and close icons above the report.
            PLHlist.Controls.Clear()
            PLHlist.Controls.Add(literalTools)
            PLHlist.Controls.Add(literalStatusList)
        Catch ex As Exception
            ' Logs the method name, the exception message and the request's raw URL, then ends
            ' quietly, so the caller gets no exception.
            objGenFun.AddToLogFile("Method : " & Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message & " Exception Path : " & Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Page method callable from client script. It returns one WorkGroupTableCols object per row of
    ''' the detail table for a base string and a day-first base date. Any failure, including a bad
    ''' date or no rows, is logged and gives back an empty array rather than an error.
    ''' </summary>
    <System.Web.Services.WebMethod()>
    Public Shared Function GetRightDivDetailTable(ByVal BaseStr As String, ByVal BaseValues As String, ByVal BaseDate As String) As WorkGroupTableCols()
        Dim ObjGenFunc As New GenFunction

        ' Collects the built objects. Because it starts empty and is only filled inside the loop,
        ' the Catch block's return gives an empty array whenever an exception is thrown.
        Dim ObjList As New List(Of WorkGroupTableCols)
        Dim ObjInfo As New WorkGroupTableCols


        Try

            Dim dt As DataTable

            dt = New DataTable

            Dim dtBaseDate As Date
            dtBaseDate = Nothing

            ' BaseDate must be in dd/MM/yyyy form; otherwise the exception goes straight to the
            ' Catch, which returns an empty array.
            If (Not ObjGenFunc.ConvertToDate(BaseDate.Trim, dtBaseDate, "dd/MM/yyyy")) Then
                Throw New Exception("Invalid Base Date!")
            End If

            ' Hospital and outlet codes come from the current session, because a shared method has
            ' no page instance to read them from.
            dt = New LabResultBLL().GetRightDivDetailTable(HttpContext.Current.Session("HoCode"), HttpContext.Current.Session("OutletCode"), dtBaseDate, BaseStr.Trim)

            ' Zero rows are turned into an exception on purpose, so the "No Data Found!" case is
            ' logged and still ends in an empty array.
            If (dt.Rows.Count > 0) Then

                For Each Dr As DataRow In dt.Rows

                    ' A fresh object is made for every row; reusing one instance would leave every
                    ' list entry pointing at the last row's values.
                    ObjInfo = New WorkGroupTableCols

                    ' Each column is read by its display-style name with spaces. Any DBNull
                    ' becomes "", so the client never receives null for these fields.
                    If Not IsDBNull(Dr("Work Group Code")) Then
                        ObjInfo.WorkGroupCode = Dr("Work Group Code")
                    Else
                        ObjInfo.WorkGroupCode = ""
                    End If

                    If Not IsDBNull(Dr("Work Group Name")) Then
                        ' Only the work group name is changed to proper case. The other fields are
                        ' copied as the database returns them.
                        ObjInfo.WorkGroupName = StrConv(Dr("Work Group Name"), VbStrConv.ProperCase)
                    Else
                        ObjInfo.WorkGroupName = ""
                    End If

                    If Not IsDBNull(Dr("Worklist No")) Then
                        ObjInfo.WorklistNo = Dr("Worklist No")
                    Else
                        ObjInfo.WorklistNo = ""
                    End If

                    If Not IsDBNull(Dr("Clinic")) Then
                        ObjInfo.Clinic = Dr("Clinic")
                    Else
                        ObjInfo.Clinic = ""
                    End If

                    If Not IsDBNull(Dr("Sample No")) Then
                        ObjInfo.SampleNo = Dr("Sample No")
                    Else
                        ObjInfo.SampleNo = ""
                    End If

                    If Not IsDBNull(Dr("Bill No")) Then
                        ObjInfo.BillNo = Dr("Bill No")
                    Else
                        ObjInfo.BillNo = ""
                    End If

                    If Not IsDBNull(Dr("Bill Date")) Then
                        ' Bill Date is assigned from the raw column value with no format string
                        ' applied here, unlike the printed list.
                        ObjInfo.BillDate = Dr("Bill Date")
                    Else
                        ObjInfo.BillDate = ""
                    End If

                    If Not IsDBNull(Dr("Patient No")) Then
                        ObjInfo.PatientNo = Dr("Patient No")
                    Else
                        ObjInfo.PatientNo = ""
                    End If

                    If Not IsDBNull(Dr("Name")) Then
                        ObjInfo.Name = Dr("Name")
                    Else
                        ObjInfo.Name = ""
                    End If

                    If Not IsDBNull(Dr("IP No")) Then
                        ObjInfo.IPNo = Dr("IP No")
                    Else
                        ObjInfo.IPNo = ""
                    End If

                    If Not IsDBNull(Dr("Test")) Then
                        ObjInfo.Test = Dr("Test")
                    Else
                        ObjInfo.Test = ""
                    End If

                    If Not IsDBNull(Dr("Status")) Then
                        ObjInfo.Status = Dr("Status")
                    Else
                        ObjInfo.Status = ""
                    End If

                    ObjList.Add(ObjInfo)
                Next

                ' Normal exit, reached only when at least one row was converted.
                Return ObjList.ToArray
            Else
                Throw New Exception("No Data Found!")
            End If
        Catch ex As Exception
            ObjGenFunc.AddToLogFile("Method : " & Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message & " Exception Path : " & Current.Request.RawUrl, ex, "", "")
            ' Reached after any exception, after the log entry is written. At this point the list
            ' still holds no objects.
            Return ObjList.ToArray
        End Try
    End Function

    ''' <summary>
    ''' Turns a DataTable into a JSON string shaped like {"RsltTable":[[row1 values],[row2
    ''' values]]}. Column names are left out, so each row's values come in column order. A table
    ''' with no rows gives {"RsltTable":[]}.
    ''' </summary>
    Public Shared Function DataSetToJSON(ByVal dt As DataTable) As String
        Dim serializer As New Script.Serialization.JavaScriptSerializer()

        Dim rows As New Dictionary(Of String, Object)
        ' The caller's table is renamed in place, and the new name becomes the single key of the
        ' JSON object.
        dt.TableName = "RsltTable"

        ' The upper bound is Count - 1, so an empty table gets an array with zero elements (bound
        ' -1) and the loop below does not run.
        Dim resultRows(dt.Rows.Count - 1) As Object
        Dim i As Integer
        For i = 0 To dt.Rows.Count - 1
            ' ItemArray gives the row's cell values in column order, which the serializer writes
            ' as a nested JSON array.
            resultRows(i) = dt.Rows(i).ItemArray
        Next

        rows.Add(dt.TableName, resultRows)

        Return serializer.Serialize(rows)
    End Function

    ''' <summary>
    ''' Writes the summary counts into the right-hand tiles and sets each tile's caption and cursor
    ''' through client script. It acts only when screenName is "DisplayWorkList", which is also the
    ''' default; any other screen name leaves the tiles untouched. The label names differ from what
    ''' they now show: for example, LBLworkGroups shows emergencies and LBLopS shows VIPs.
    ''' </summary>
    Public Sub FillRightSummary(Optional ByVal totalItems As Integer = 0,
                                Optional ByVal emergencyCNT As Integer = 0,
                                Optional ByVal vipCNT As Integer = 0,
                                Optional ByVal vvipCNT As Integer = 0,
                                Optional ByVal opCNT As Integer = 0,
                                Optional ByVal ipCNT As Integer = 0,
                                Optional ByVal sampleCNT As Integer = 0,
                                Optional ByVal highpCNT As Integer = 0,
                                Optional ByVal screenName As String = "DisplayWorkList")


        ' The string match is exact and case-sensitive, so a differently cased screen name skips
        ' the whole update.
        If (screenName = "DisplayWorkList") Then

            LBLtests.Text = totalItems.ToString
            ' Finds the span whose id contains the label name, then walks up to its enclosing div
            ' and writes the caption into the element that follows that div.
            RunScript("$('span[id*=LBLtests').parent().closest('div').next().text('Total Item(s)');", False)
            ' Zero or negative counts get the default cursor and positive counts get a pointer, so
            ' only tiles with items look clickable.
            If (totalItems <= 0) Then
                RunScript("$('span[id*=LBLtests').parent().parent().css({'cursor':'default'});", False)
            Else
                RunScript("$('span[id*=LBLtests').parent().parent().css({'cursor':'pointer'});", False)
            End If

            ' LBLworkGroups carries the emergency request count and is captioned "Emergency
            ' Request(s)".
            LBLworkGroups.Text = emergencyCNT.ToString
            RunScript("$('span[id*=LBLworkGroups').parent().closest('div').next().text('Emergency Request(s)');", False)
            If (emergencyCNT <= 0) Then
                RunScript("$('span[id*=LBLworkGroups').parent().parent().css({'cursor':'default'});", False)
            Else
                RunScript("$('span[id*=LBLworkGroups').parent().parent().css({'cursor':'pointer'});", False)
            End If

            ' LBLipS holds the high-priority count. Both branches set its text again, writing 0 or
            ' the count.
            LBLipS.Text = highpCNT.ToString
            RunScript("$('span[id*=LBLipS').parent().closest('div').next().text('High Priority Request(s)');", False)
            If (highpCNT <= 0) Then
                RunScript("$('span[id*=LBLipS').parent().parent().css({'cursor':'default'});", False)
                LBLipS.Text = 0

            Else
                RunScript("$('span[id*=LBLipS').parent().parent().css({'cursor':'pointer'});", False)
                LBLipS.Text = highpCNT

            End If

            RunScript("$('span[id*=LBLipS').parent().closest('div').next().text('High Priority Request(s)');", False)

            ' LBLopS is reused for the VIP count.
            LBLopS.Text = vipCNT.ToString
            RunScript("$('span[id*=LBLopS').parent().closest('div').next().text('VIP(s)');", False)
            If (vipCNT <= 0) Then
                RunScript("$('span[id*=LBLopS').parent().parent().css({'cursor':'default'});", False)
            Else
                RunScript("$('span[id*=LBLopS').parent().parent().css({'cursor':'pointer'});", False)
            End If


            ' LBLresultPending is reused for the VVIP count. Its caption also gets slightly wider
            ' letter spacing.
            LBLresultPending.Text = vvipCNT.ToString
            RunScript("$('span[id*=LBLresultPending').parent().closest('div').next().text('VVIP(s)');", False)
            RunScript("$('span[id*=LBLresultPending').parent().closest('div').next().css({'letter-spacing':'0.05em'});", False)
            If (vvipCNT <= 0) Then
                RunScript("$('span[id*=LBLresultPending').parent().parent().css({'cursor':'default'});", False)
            Else
                RunScript("$('span[id*=LBLresultPending').parent().parent().css({'cursor':'pointer'});", False)
            End If

            ' LBLresultNotVerified shows out-patient counts, and LBLresultVerified below shows
            ' in-patient counts.
            LBLresultNotVerified.Text = opCNT.ToString
            RunScript("$('span[id*=LBLresultNotVerified').parent().closest('div').next().text('Out-Patient(s)');", False)
            If (opCNT <= 0) Then
                RunScript("$('span[id*=LBLresultNotVerified').parent().parent().css({'cursor':'default'});", False)
            Else
                RunScript("$('span[id*=LBLresultNotVerified').parent().parent().css({'cursor':'pointer'});", False)
            End If

            LBLresultVerified.Text = ipCNT.ToString
            RunScript("$('span[id*=LBLresultVerified').parent().closest('div').next().text('In-Patient(s)');", False)
            If (ipCNT <= 0) Then
                RunScript("$('span[id*=LBLresultVerified').parent().parent().css({'cursor':'default'});", False)
            Else
                RunScript("$('span[id*=LBLresultVerified').parent().parent().css({'cursor':'pointer'});", False)
            End If

            ' The samples tile is given a pointer cursor in both branches, whatever sampleCNT is.
            LBLsamples.Text = sampleCNT.ToString
            RunScript("$('span[id*=LBLsamples').parent().closest('div').next().text('Sample(s)');", False)
            If (sampleCNT <= 0) Then
                RunScript("$('span[id*=LBLsamples').parent().parent().css({'cursor':'pointer'});", False)
            Else
                RunScript("$('span[id*=LBLsamples').parent().parent().css({'cursor':'pointer'});", False)
            End If

            ' Runs only when a tile was clicked earlier, using the label name kept in
            ' hdnClickedLabel.
            If (Len(hdnClickedLabel.Value.Trim) > 0) Then
                ' The stored name is JavaScript-string-encoded before it is joined into the script
                ' text, so quotes in it cannot end the selector string early.
                Dim clickedLabel As String = HttpUtility.JavaScriptStringEncode(hdnClickedLabel.Value.Trim)
                ' The clicked tile's span parent and that parent's next sibling both turn orange,
                ' marking which summary filter is active.
                RunScript("$('span[id*=" & clickedLabel & "').parent().css({ 'background-color': 'orange' });", False)
                RunScript("$('span[id*=" & clickedLabel & "').parent().next().css({ 'background-color': 'orange' });", False)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Page method that reads the prefix and last number for a work group. It returns a two-element
    ''' string array: index 0 is the prefix and index 1 is the last number as text. It only reads
    ''' these values through GetNextWorkNumWithPrefixStr and writes nothing back here.
    ''' </summary>
    <System.Web.Services.WebMethod()>
    Public Shared Function ReserveLastNumber(ByVal wrkGroup As String) As Array

        Dim objLabResultBLL As LabResultBLL
        objLabResultBLL = New LabResultBLL
        Dim strPrefix As String = ""
        Dim iLastNo As Integer = 0
        Dim dtNxtNum As New DataTable

        ' Hospital and outlet codes come from the current session. Only the work group code is
        ' supplied by the caller.
        dtNxtNum = objLabResultBLL.GetNextWorkNumWithPrefixStr(Current.Session("HoCode"), Current.Session("OutletCode"), wrkGroup)

        ' With no row the defaults stay in place, so the result is an empty prefix and "0".
        If dtNxtNum.Rows.Count > 0 Then
            strPrefix = dtNxtNum.Rows(0).Item("WGC_STARTCHAR")
            If Not IsDBNull(dtNxtNum.Rows(0).Item("WGN_LASTNO")) Then
                ' Val reads the leading numeric part before CInt converts it, so "0042" gives 42
                ' and "12abc" gives 12. A DBNull last number counts as 0.
                iLastNo = CInt(Val(dtNxtNum.Rows(0).Item("WGN_LASTNO")))
            Else
                iLastNo = 0

            End If
        End If

        Dim arrRes As String()

        ' ReDim arrRes(1) makes indexes 0 and 1, giving exactly the two slots filled below.
        ReDim arrRes(1)
        arrRes(0) = strPrefix
        arrRes(1) = CStr(iLastNo)

        Return arrRes

    End Function

    ''' <summary>
    ''' Hides every right-hand summary tile except the total-items tile (LBLtests), which is left
    ''' visible. For each hidden tile both the span's parent and that parent's next sibling are
    ''' hidden, so no empty caption box is left behind.
    ''' </summary>
    Public Sub hideUnnecessaryInfo()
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

    End Sub

    ''' <summary>
    ''' Switches the page to the "PA" mode: it records the mode code, restyles the buttons and
    ''' search area, then regenerates the results table with six empty arguments.
    ''' </summary>
    Protected Sub btnSamplePendForAcceptence_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSamplePendForAcceptence.ServerClick
        ' The mode code is written before the table is rebuilt, so it is already set when
        ' generateResultTable runs.
        hidType.Value = "PA"
        SamplePendForAcceptence()
        generateResultTable("", "", "", "", "", "")
    End Sub
    ''' <summary>
    ''' Marks the sample-pending-acceptance button as the active one. All three mode buttons lose
    ''' ActiveButton first, so exactly one button ends up highlighted.
    ''' </summary>
    Private Sub SamplePendForAcceptence()

        RunScript("$('#BtnWorkListStatus').removeClass('ActiveButton');", True)
        RunScript("$('#BtnSampPendAccept').removeClass('ActiveButton');", True)
        RunScript("$('#BtnWorklistGenPend').removeClass('ActiveButton');", True)
        ' Called with a placeholder message and False before the layout changes below.
        showThisMessageAsError("Error ....", False)
        ' Hides the process controls row and shows the search controls block, giving the same
        ' layout as the other two modes.
        RunScript("$('#trProcessControls').css({ 'display': 'none'});", False)
        RunScript("$('#BtnSampPendAccept').addClass('ActiveButton');", True)
        RunScript("$('#divCntrlsforSearch').css({ 'display': 'block' });", False)

    End Sub
    ''' <summary>
    ''' Same steps as SamplePendForAcceptence, but the worklist-generation-pending button is the one
    ''' left with ActiveButton.
    ''' </summary>
    Private Sub WorkListGenPending()

        RunScript("$('#BtnWorkListStatus').removeClass('ActiveButton');", True)
        RunScript("$('#BtnSampPendAccept').removeClass('ActiveButton');", True)
        RunScript("$('#BtnWorklistGenPend').removeClass('ActiveButton');", True)
        showThisMessageAsError("Error ....", False)
        RunScript("$('#trProcessControls').css({ 'display': 'none'});", False)
        RunScript("$('#BtnWorklistGenPend').addClass('ActiveButton');", True)
        RunScript("$('#divCntrlsforSearch').css({ 'display': 'block' });", False)

    End Sub
    ''' <summary>
    ''' Switches to "WP" mode: records the code, applies the pending-generation layout, then
    ''' regenerates the table with empty arguments.
    ''' </summary>
    Protected Sub btnWorkListGenPending_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnWorkListGenPending.ServerClick
        hidType.Value = "WP"
        WorkListGenPending()
        generateResultTable("", "", "", "", "", "")
    End Sub

    ''' <summary>
    ''' Same steps as the other two mode helpers, but BtnWorkListStatus ends up as the only button
    ''' with ActiveButton. The remove calls must come before the add, or a button active from an
    ''' earlier mode would stay highlighted.
    ''' </summary>
    Private Sub WorkListStatus()

        RunScript("$('#BtnWorkListStatus').removeClass('ActiveButton');", True)
        RunScript("$('#BtnSampPendAccept').removeClass('ActiveButton');", True)
        RunScript("$('#BtnWorklistGenPend').removeClass('ActiveButton');", True)
        showThisMessageAsError("Error ....", False)
        RunScript("$('#trProcessControls').css({ 'display': 'none'});", False)
        RunScript("$('#BtnWorkListStatus').addClass('ActiveButton');", True)
        RunScript("$('#divCntrlsforSearch').css({ 'display': 'block' });", False)

    End Sub
    ''' <summary>
    ''' Switches to "WS" mode: records the code, applies the worklist-status layout, then
    ''' regenerates the table with six empty arguments.
    ''' </summary>
    Protected Sub btnWorkListStatus_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnWorkListStatus.ServerClick
        hidType.Value = "WS"
        WorkListStatus()
        generateResultTable("", "", "", "", "", "")
    End Sub

End Class
