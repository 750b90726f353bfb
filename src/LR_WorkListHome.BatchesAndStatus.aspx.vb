Imports System.IO
Imports System.Web.Services
Imports System.Collections.Generic
Imports System.Text
Imports Datamate.Mediware.CAS.Domain
Imports Datamate.Mediware.CAS.Core
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Configuration
Imports System.Web.HttpContext

Partial Public Class LR_WorkListHome
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Switches the page into print mode. The client scripts below show the print row and its
    ''' search inputs and hide the status and process rows. The batch list itself is built by
    ''' CreatePrintableBatches, and only after the work group check passes.
    ''' </summary>
    Protected Sub BTNPrint_Click(sender As Object, e As EventArgs) Handles BTNPrint.Click
        Try
            showThisMessageAsError("Error ....", False)
            PNLstatusSearch.Visible = False
            spnAssociateCntl.InnerHtml = GetPriorityControls().ToString()
            ' These jQuery selectors match on id substrings (id*=), so they still find server
            ' controls whose rendered ids carry a naming-container prefix. Renaming a control in
            ' the markup makes its script match nothing, and no error is raised.
            RunScript("$('div[id*=DivContent').next('div').css('margin-top','2px');", False)
            RunScript("disableButtons();", False)
            RunScript("$('#trStatusControls').css({ 'display': 'none'});", False)
            RunScript("$('#trProcessControls').css({ 'display': 'none'});", False)
            RunScript("$('#trPrintControls').css({ 'display': 'table-row'});", False)
            ' These hidden fields are changed only in the browser, so their new values reach the
            ' server on the next postback, not in this request. Emptying the status date makes the
            ' next status view go through its blank-date branch again.
            RunScript("$('input[id*=hdnCurrentActive]').val('print');", False)
            RunScript("$('input[id*=hdnStatusDate]').val('');", False)
            RunScript("$('input[id*=BTNFinalPrint]').attr('disabled', 'disabled');", False)

            RunScript("$('span[id*=BTNtests]').css('display','inline');", False)
            RunScript("$('span[id*=BTNprocedure]').css('display','none');", False)
            RunScript("$('input[id*=txtworkNoFrom]').css('display','inline');", False)
            RunScript("$('input[id*=txtworkNoTo]').css('display','inline');", False)
            RunScript("$('input[id*=txtprocedure]').css('display','inline');", False)
            RunScript("$('#btnSearch').css('display','inline');", False)
            RunScript("$('.divOptOuterButton').css('display','none');", False)

            RunScript("$('#divCtrlforPrint').show();", True)
            ' Zeroes every element with the Datacount class, which is the class
            ' AssignLegendbarContent gives each legend count. Counts from a status view therefore
            ' do not stay on screen in print mode.
            RunScript("$('.Datacount').text('0');", False)
            ' "P" marks print mode. BTNViewStatus writes "WS" only when this field is empty, so
            ' after this handler sets "P", a later status view keeps it.
            hidType.Value = "P"
            ' Both hidden work group fields must be non-blank. On failure the counter reads 0 and
            ' gets the print caption, and CreatePrintableBatches is not reached, so its date
            ' checks do not run.
            If hdnSTRWorkGroup.Value.Trim() = "" Or hdnWorkGroup.Value.Trim() = "" Then
                showThisMessageAsError("Work Group cannot be blank!", True)
                RunScript("$('#txtWorkGroup').focus();", True)
                hideUnnecessaryInfo()
                LBLtests.Text = "0"
                RunScript("$('span[id*=LBLtests').parent().closest('div').next().text('Batch(es) to Print');", False)
                Exit Sub
            End If

            ' This method does the date validation, the filtering and the rendering of the batch
            ' table. This handler only prepares the page and checks the work group.
            CreatePrintableBatches()

        Catch ex As Exception
            ' The exception is logged with the method name and the raw URL and is not rethrown.
            ' The page is returned with whatever state was set before the failure.
            objGenFun.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod().Name() & " , Exception: " & ex.Message() & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub

    ''' <summary>
    ''' Shows the status view. It builds the result table with no criteria, rebuilds the legend from
    ''' the count labels, and shows the search panel with its boxes emptied.
    ''' </summary>
    Protected Sub BTNViewStatus_Click(sender As Object, e As EventArgs) Handles BTNViewStatus.Click
        Try
            ' Only a blank status date starts a fresh view: the browser is told to set it to W,
            ' and the click-tracking fields are reset. The server copy of hdnStatusDate stays
            ' empty for the rest of this request, so AssignLegendbarContent below still takes its
            ' blank-date branch and draws the priority legends. The W arrives with the next
            ' postback.
            If hdnStatusDate.Value.Trim() = "" Then
                RunScript("$('input[id*=hdnStatusDate]').val('W');", False)
                hdnClickedLabel.Value = ""
                hdnClickingType.Value = "main"
            End If
            RunScript("$('#divCntrlsforSearch').css({ 'display': 'block' });", False)

            showThisMessageAsError("Error ....", False)
            spnAssociateCntl.InnerHtml = GetResultControls().ToString()
            RunScript("$('div[id*=DivContent').next('div').css('margin-top','-3px');", False)
            RunScript("$('#trStatusControls').css({ 'display': 'table-row'});", False)
            RunScript("$('#trProcessControls').css({ 'display': 'none'});", False)
            RunScript("$('#trPrintControls').css({ 'display': 'table-row'});", False)
            LBLprintRowStatus.Visible = False
            ' Writes WS only when no mode is set, so a "P" left by the print handler survives.
            If hidType.Value.Trim.Length <= 0 Then hidType.Value = "WS"

            ' Six empty strings mean no search criteria, the same call the clear handler makes.
            generateResultTable("", "", "", "", "", "")
            ' The legend reads the count labels as they stand at this point, so this call must
            ' stay after generateResultTable.
            AssignLegendbarContent()
            PNLstatusSearch.Visible = True
            ' The search boxes are emptied after the unfiltered table is built, so the inputs
            ' match the criteria just used.
            srchClear()
            RunScript("$('#spnCMB').hide();", True)
        Catch ex As Exception
            objGenFun.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod().Name() & " , Exception: " & ex.Message() & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Page method called from client script with the selected worklist rows. It fetches a serial,
    ''' packs the rows into a LabResultWorkListDto, and passes the first and last work numbers as
    ''' the range to UpdateWorkNumbers. It returns "T" only when that call reports success. Every
    ''' other path returns "F": no rows, an empty serial, a failed update, or any exception.
    ''' </summary>
    <WebMethod()> _
    Public Shared Function WorkListUpdate(Listarr As String()(), ArrLastIndex As String, ColNums As String) As String
        ' A Shared method has no page instance, so it creates its own logger and reads session and
        ' request data through HttpContext.Current.
        Dim objGenFun As New GenFunction
        Dim strHocode As String
        Dim strOutletCode As String
        Dim intsize As Integer
        Dim intFromWorkNum As Integer = 0
        Dim intToWorkNum As Integer = 0
        Dim boolIsSuccess As Boolean
        Dim strSLNo As String

        Try
            ' Listarr.Length only decides whether to proceed; the loop bound comes from
            ' ArrLastIndex. An index past the end of Listarr throws, and the catch turns that into
            ' "F". A Nothing Listarr throws here and also ends as "F".
            intsize = Listarr.Length
            strHocode = HttpContext.Current.Session("HoCode")
            strOutletCode = HttpContext.Current.Session("OutletCode")
            If intsize > 0 Then
                Dim objLabResultBLL As New LabResultBLL
                'Considering the related serial no 
                strSLNo = objLabResultBLL.GetLastWorkListSerial(strHocode, Now.Year, "WLG")
                ' Len returns 0 for Nothing as well as for an empty string, so either result stops
                ' the update before any row is read.
                If Len(strSLNo) = 0 Then
                    Return "F"
                End If

                Dim intLoop As Integer
                Dim WorkListNumDto As New LabResultWorkListDto
                Dim WorkListNumList As New List(Of LabResultWorkListInfo)
                Dim WorkListObj As LabResultWorkListInfo

                ' Each inner array is read by position: 0 work group, 1 sub procedure, 2 bill
                ' serial, 3 bill detail serial, 4 procedure group, 5 work number. The client must
                ' send the elements in this order.
                For intLoop = 0 To CInt(ArrLastIndex)
                    WorkListObj = New LabResultWorkListInfo
                    'Setting WorkNo From or To
                    If intLoop = 0 Then
                        intFromWorkNum = CInt(System.Text.RegularExpressions.Regex.Match(Listarr(intLoop)(5), "\d+").Value)
                    ElseIf intLoop = ArrLastIndex Then
                        intToWorkNum = CInt(System.Text.RegularExpressions.Regex.Match(Listarr(intLoop)(5), "\d+").Value)
                    End If

                    WorkListObj.WorkGroupCode = Listarr(intLoop)(0)
                    WorkListObj.SubProcedure = Listarr(intLoop)(1)
                    WorkListObj.BillSerail = Listarr(intLoop)(2)
                    WorkListObj.BillDetailSerial = Listarr(intLoop)(3)
                    WorkListObj.ProcedureGroup = Listarr(intLoop)(4)
                    WorkListObj.WorkNum = Listarr(intLoop)(5)
                    WorkListNumList.Add(WorkListObj)
                Next intLoop

                WorkListNumDto.MHcode = strHocode
                WorkListNumDto.SerialNo = strSLNo
                WorkListNumDto.UserCode = HttpContext.Current.Session("UserCode")
                WorkListNumDto.WorkNumList = WorkListNumList
                'If only one worklist is choosen.
                If (intToWorkNum = 0) And (intFromWorkNum <> 0) Then
                    intToWorkNum = intFromWorkNum
                End If
                boolIsSuccess = objLabResultBLL.UpdateWorkNumbers(WorkListNumDto, intFromWorkNum, intToWorkNum, strOutletCode, strHocode)
                If (boolIsSuccess) Then
                    Return "T"
                Else
                    Return "F"
                End If
            Else
                Return "F"
            End If
        Catch ex As Exception
            objGenFun.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod().Name() & " , Exception: " & ex.Message() & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            Return "F"
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Checks the date range and builds an extra filter from the optional work number and procedure
    ''' boxes. It then fetches the printable batches and renders them in PLHlist as a selectable
    ''' table, sets the batch counter, and starts client pagination.
    ''' </summary>
    Public Sub CreatePrintableBatches()
        Dim objLabResultBLL As LabResultBLL
        Dim PrintBatchesDt As DataTable
        Dim FromDatestr As String, ToDatestr As String
        Dim FromDate As Date, ToDate As Date
        Dim ObjDbfunctions As ClassDbFunctions
        Dim PrintSelCell As TableCell
        Dim mySearchTxt As String
        Try
            ObjDbfunctions = New ClassDbFunctions()
            ' A blank date clears any earlier list. An unparsable date below only shows its error
            ' and returns, so a list from a previous request stays in place.
            If (hdnFrmDate.Value.Trim() = "") Or (hdnToDate.Value.Trim() = "") Then
                showThisMessageAsError("Date range cannot be blank!", True)
                PLHlist.Controls.Clear()
                RunScript("disableButtons();", False)
                Exit Sub
            End If
            'SET FROM DATE
            FromDatestr = ""
            ToDatestr = ""
            FromDatestr = hdnFrmDate.Value.Trim()
            ToDatestr = hdnToDate.Value.Trim()
            FromDate = Nothing
            ToDate = Nothing
            ' Both dates must follow the day-first dd/MM/yyyy pattern. Each is checked on its own,
            ' so the message names the one that failed.
            If (ObjDbfunctions.ConvertToDate(FromDatestr, FromDate, "dd/MM/yyyy") = False) Then
                showThisMessageAsError("From Date Not Valid!", True)
                Exit Sub
            End If
            If (ObjDbfunctions.ConvertToDate(ToDatestr, ToDate, "dd/MM/yyyy") = False) Then
                showThisMessageAsError("To Date Not Valid!", True)
                Exit Sub
            End If
            showThisMessageAsError("Error ....", False)
            'SET FROM DATE END
            PrintBatchesDt = New DataTable()
            objLabResultBLL = New LabResultBLL()
            mySearchTxt = ""
            ' Each non-blank box adds one " AND ..." clause, and with all three blank the string
            ' stays empty, so no extra condition is passed. Single quotes are doubled: From 10 and
            ' procedure X'1 give " AND WG.WLC_WORKLISTNOFROM >= '10' AND T.TSC_PDCODESUB =
            ' 'X''1'".
            If txtworkNoFrom.Value.Trim() <> "" Then
                mySearchTxt = mySearchTxt & " AND WG.WLC_WORKLISTNOFROM >= '" & txtworkNoFrom.Value.Trim().Replace("'", "''") & "'"
            End If
            If txtworkNoTo.Value.Trim() <> "" Then
                mySearchTxt = mySearchTxt & " AND WG.WLC_WORKLISTNOTO <= '" & txtworkNoTo.Value.Trim().Replace("'", "''") & "'"
            End If
            If txtprocedureid.Value.Trim() <> "" Then
                mySearchTxt = mySearchTxt & " AND T.TSC_PDCODESUB = '" & txtprocedureid.Value.Trim().Replace("'", "''") & "'"
            End If

            PrintBatchesDt = objLabResultBLL.GetBatchesForPrintSelection(Session("HoCode"), FromDate, ToDate, hdnWorkGroup.Value.Trim(), hdnTestCode.Value.Trim(), mySearchTxt)

            If PrintBatchesDt.Rows.Count > 0 Then
                Dim intLoop As Integer = 0
                LBLprintRowStatus.Visible = True
                ' intLoop is still 0 here, so the label starts as "Selected Count : 0". The same
                ' variable then serves as the 1-based row number.
                LBLprintRowStatus.Text = "Selected Count : " & intLoop.ToString()
                'Batches printable Selection table Codes Start here
                Dim PrintBatchsSelTbl As New Table()
                PrintBatchsSelTbl.Attributes.Add("border", "0")
                PrintBatchsSelTbl.Attributes.Add("Width", "100%")
                PrintBatchsSelTbl.Attributes.Add("CellPadding", "4")
                PrintBatchsSelTbl.Attributes.Add("CellSpacing", "0")
                PrintBatchsSelTbl.Attributes.Add("class", "CommonTable")
                PrintBatchsSelTbl.ID = "tblPrintBatches"
                Dim PrintBatchSelHdrRow As New TableHeaderRow()
                ' Setting TableSection on the header and body rows makes the table render separate
                ' thead and tbody groups.
                PrintBatchSelHdrRow.TableSection = TableRowSection.TableHeader
                Dim PrintBatchSelHdrCell = New TableHeaderCell()
                Dim PrintchkAllCntl As New HtmlControls.HtmlInputCheckBox
                PrintchkAllCntl.ID = "CHKallPrint"
                PrintchkAllCntl.Attributes.Add("title", "Select All")
                PrintBatchSelHdrCell.Controls.Add(PrintchkAllCntl)
                PrintBatchSelHdrRow.Cells.Add(PrintBatchSelHdrCell)
                PrintBatchSelHdrCell = New TableHeaderCell()
                PrintBatchSelHdrCell.Text = "Sl#"
                PrintBatchSelHdrRow.Cells.Add(PrintBatchSelHdrCell)
                PrintBatchSelHdrCell = New TableHeaderCell()
                PrintBatchSelHdrCell.Text = "Work# Created Date"
                PrintBatchSelHdrRow.Cells.Add(PrintBatchSelHdrCell)
                PrintBatchSelHdrCell = New TableHeaderCell()
                PrintBatchSelHdrCell.Text = "Work Group"
                PrintBatchSelHdrRow.Cells.Add(PrintBatchSelHdrCell)
                PrintBatchSelHdrCell = New TableHeaderCell()
                PrintBatchSelHdrCell.Text = "Procedure Group"
                PrintBatchSelHdrRow.Cells.Add(PrintBatchSelHdrCell)
                PrintBatchSelHdrCell = New TableHeaderCell()
                PrintBatchSelHdrCell.Text = "Procedure Name"
                PrintBatchSelHdrRow.Cells.Add(PrintBatchSelHdrCell)
                PrintBatchSelHdrCell = New TableHeaderCell()
                PrintBatchSelHdrCell.Text = "Work# From"
                PrintBatchSelHdrCell.Style.Add("text-align", "right")
                PrintBatchSelHdrCell.Style.Add("padding-right", "4%")
                PrintBatchSelHdrRow.Cells.Add(PrintBatchSelHdrCell)
                PrintBatchSelHdrCell = New TableHeaderCell()
                PrintBatchSelHdrCell.Text = "Work# To"
                PrintBatchSelHdrCell.Style.Add("text-align", "right")
                PrintBatchSelHdrCell.Style.Add("padding-right", "4%")
                PrintBatchSelHdrRow.Cells.Add(PrintBatchSelHdrCell)
                PrintBatchSelHdrCell = New TableHeaderCell()
                PrintBatchSelHdrCell.Text = "Processed By"
                PrintBatchSelHdrRow.Cells.Add(PrintBatchSelHdrCell)
                PrintBatchsSelTbl.Controls.Add(PrintBatchSelHdrRow)
                For Each datarow As DataRow In PrintBatchesDt.Rows
                    ' Row numbers start at 1, and every control id in a row carries that number.
                    ' For example, chkPrintBatchRow3, hdnSerialForPrint3, hdnWGPcode3, hdnPgCode3
                    ' and hdnUPcode3 all belong to the third row.
                    intLoop = intLoop + 1
                    Dim PrintBatchRow As New TableRow()
                    PrintBatchRow.TableSection = TableRowSection.TableBody
                    Dim PrintCHKCntrl As New HtmlControls.HtmlInputCheckBox
                    If Not IsDBNull(datarow("WLD_DATE")) Then
                        ' The raw WLD_DATE value becomes the checkbox tooltip. The third cell
                        ' shows the same value formatted as dd/MM/yyyy hh:mm tt, a 12-hour clock
                        ' with AM or PM.
                        PrintCHKCntrl.Attributes.Add("title", datarow("WLD_DATE"))
                    End If
                    PrintCHKCntrl.ID = "chkPrintBatchRow" & intLoop.ToString()
                    ' Static client id mode renders the checkbox id exactly as chkPrintBatchRow
                    ' plus its number, with no naming-container prefix, so client code can find it
                    ' by exact id.
                    PrintCHKCntrl.ClientIDMode = UI.ClientIDMode.Static
                    PrintSelCell = New TableCell()
                    PrintSelCell.ID = "CHKprintSelCell" & intLoop.ToString()
                    PrintSelCell.Controls.Add(PrintCHKCntrl)

                    Dim SerialHDNCntrl As New HtmlControls.HtmlInputHidden
                    SerialHDNCntrl.ID = "hdnSerialForPrint" & intLoop.ToString()
                    SerialHDNCntrl.Attributes.Add("runat", "server")
                    ' The batch serial travels in a hidden input beside the checkbox, so a ticked
                    ' row can be mapped back to its batch. A null serial gives an empty value, and
                    ' the input is still present.
                    If Not IsDBNull(datarow("WLC_SLNO")) Then
                        SerialHDNCntrl.Value = datarow("WLC_SLNO").ToString()
                    Else
                        SerialHDNCntrl.Value = ""
                    End If
                    PrintSelCell.Controls.Add(SerialHDNCntrl)
                    PrintBatchRow.Cells.Add(PrintSelCell)
                    PrintSelCell = New TableCell()
                    PrintSelCell.Text = intLoop.ToString()
                    PrintBatchRow.Cells.Add(PrintSelCell)

                    PrintSelCell = New TableCell()
                    If Not IsDBNull(datarow("WLD_DATE")) Then
                        PrintSelCell.Text = ObjDbfunctions.GetDateString(CDate(datarow("WLD_DATE")), "dd/MM/yyyy hh:mm tt")
                    Else
                        PrintSelCell.Text = ""
                    End If
                    PrintBatchRow.Cells.Add(PrintSelCell)

                    PrintSelCell = New TableCell()
                    Dim wgpHDNCntrl As New HtmlControls.HtmlInputHidden
                    wgpHDNCntrl.ID = "hdnWGPcode" & intLoop.ToString()
                    wgpHDNCntrl.Attributes.Add("runat", "server")
                    Dim wgpLbl As New Label
                    wgpLbl.ID = "lblWGPdesc" & intLoop.ToString()
                    ' Description and code are filled only when both are non-null; if either is
                    ' null, both are blank, so a row never shows a description without its code.
                    ' The procedure group and processed-by cells follow the same rule.
                    If Not IsDBNull(datarow("WGC_DESC")) And Not IsDBNull(datarow("WLC_WGCODE")) Then
                        wgpLbl.Text = datarow("WGC_DESC").ToString()
                        wgpHDNCntrl.Value = datarow("WLC_WGCODE").ToString()
                    Else
                        wgpLbl.Text = ""
                        wgpHDNCntrl.Value = ""
                    End If
                    PrintSelCell.Controls.Add(wgpLbl)
                    PrintSelCell.Controls.Add(wgpHDNCntrl)
                    PrintBatchRow.Cells.Add(PrintSelCell)

                    PrintSelCell = New TableCell()
                    Dim pgpHDNCntrl As New HtmlControls.HtmlInputHidden
                    pgpHDNCntrl.ID = "hdnPgCode" & intLoop.ToString()
                    pgpHDNCntrl.Attributes.Add("runat", "server")
                    Dim pgpLbl As New Label
                    pgpLbl.ID = "lblPgDesc" & intLoop.ToString()
                    If Not IsDBNull(datarow("PGC_DESC")) And Not IsDBNull(datarow("PG_CODE")) Then
                        pgpLbl.Text = datarow("PGC_DESC").ToString()
                        pgpHDNCntrl.Value = datarow("PG_CODE").ToString()
                    Else
                        pgpLbl.Text = ""
                        pgpHDNCntrl.Value = ""
                    End If
                    PrintSelCell.Controls.Add(pgpLbl)
                    PrintSelCell.Controls.Add(pgpHDNCntrl)
                    PrintBatchRow.Cells.Add(PrintSelCell)
                    PrintSelCell = New TableCell()
                    If Not IsDBNull(datarow("TestName")) Then
                        PrintSelCell.Text = datarow("TestName").ToString()
                    Else
                        PrintSelCell.Text = ""
                    End If
                    PrintBatchRow.Cells.Add(PrintSelCell)
                    PrintSelCell = New TableCell()
                    If Not IsDBNull(datarow("WLC_WORKLISTNOFROM")) Then
                        PrintSelCell.Text = datarow("WLC_WORKLISTNOFROM").ToString()
                    Else
                        PrintSelCell.Text = ""
                    End If
                    ' Work number cells get the same right alignment and 4% right padding as their
                    ' headers, so values line up under their captions.
                    PrintSelCell.HorizontalAlign = HorizontalAlign.Right
                    PrintSelCell.Style.Add("padding-right", "4%")
                    PrintBatchRow.Cells.Add(PrintSelCell)
                    PrintSelCell = New TableCell()
                    If Not IsDBNull(datarow("WLC_WORKLISTNOTO")) Then
                        PrintSelCell.Text = datarow("WLC_WORKLISTNOTO").ToString()
                    Else
                        PrintSelCell.Text = ""
                    End If
                    PrintSelCell.HorizontalAlign = HorizontalAlign.Right
                    PrintSelCell.Style.Add("padding-right", "4%")
                    PrintBatchRow.Cells.Add(PrintSelCell)
                    PrintSelCell = New TableCell()
                    Dim UPHDNCntrl As New HtmlControls.HtmlInputHidden
                    UPHDNCntrl.ID = "hdnUPcode" & intLoop.ToString()
                    UPHDNCntrl.Attributes.Add("runat", "server")
                    Dim UPLbl As New Label
                    UPLbl.ID = "lblUPdesc" & intLoop.ToString()
                    If Not IsDBNull(datarow("USC_NAME")) And Not IsDBNull(datarow("US_CODE")) Then
                        UPLbl.Text = datarow("USC_NAME").ToString()
                        UPHDNCntrl.Value = datarow("US_CODE").ToString()
                    Else
                        UPLbl.Text = ""
                        UPHDNCntrl.Value = ""
                    End If
                    PrintSelCell.Controls.Add(UPLbl)
                    PrintSelCell.Controls.Add(UPHDNCntrl)
                    PrintBatchRow.Cells.Add(PrintSelCell)
                    PrintBatchsSelTbl.Controls.Add(PrintBatchRow)
                Next
                ' Clearing first makes the new table replace any earlier list instead of sitting
                ' beside it.
                PLHlist.Controls.Clear()
                PLHlist.Controls.Add(PrintBatchsSelTbl)
                showThisMessageAsError("Error ....", False)
                ' The counter takes the batch count, and the caption next to it switches to the
                ' print wording.
                LBLtests.Text = CStr(PrintBatchesDt.Rows.Count)
                RunScript("$('span[id*=LBLtests').parent().closest('div').next().text('Batch(es) to Print');", False)
            Else
                ' With no rows, the list and the selected-count label are cleared and a message is
                ' shown. The batch counter keeps whatever it held before.
                PLHlist.Controls.Clear()
                LBLprintRowStatus.Visible = False
                LBLprintRowStatus.Text = ""
                showThisMessageAsError("No data exists in specified date range!", True)
            End If
            ' These steps run after both branches. The selected-count and status labels are
            ' emptied and hidden whether or not batches were found, and the pagination script runs
            ' even for an empty list.
            hideUnnecessaryInfo()
            LBLselectedCNT.Text = ""
            LBLstatus.Text = ""
            LBLselectedCNT.Visible = False
            LBLstatus.Visible = False
            RunScript("SetPrintingInfoPagination();", True)
        Catch ex As Exception
            ' PLHlist is changed only after every row is built, so an exception during the fetch
            ' or the row loop leaves the previous list on the page, and only the log records the
            ' failure.
            objGenFun.AddToLogFile("Method : " & System.Reflection.MethodInfo.GetCurrentMethod().Name() & " , Exception: " & ex.Message() & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

End Class
