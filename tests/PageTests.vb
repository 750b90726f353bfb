Imports System.Text.RegularExpressions

''' <summary>
''' Each job of the work list page, through the started site as a browser signed in through the
''' stand-in drives it: postbacks of the page's buttons and its page methods.
''' </summary>
Public Class PageTests

    ''' <summary>
    ''' Each fact gets its own lab and its own site session.
    ''' </summary>
    Private ReadOnly objLab As New Lab
    Private ReadOnly objSite As New Site
    ''' <summary>
    ''' The dd/MM/yyyy form that the page's date fields hold and expect.
    ''' </summary>
    Private ReadOnly strToday As String = Date.Today.ToString("dd/MM/yyyy")

    Private Function OpenSignedIn() As Site
        objSite.SignIn(objLab)
        Return objSite
    End Function

#Region "The page text"

    ''' <summary>
    ''' Every function and element that the server code names stands once in the page, and every
    ''' value that the page class writes between the pieces of its text lands inside a script
    ''' string or an attribute.
    ''' </summary>
    <Fact>
    Public Sub PageTextJoinsTheServerValues()
        Dim site As Site = OpenSignedIn()
        ' A count of exactly one catches both a missing and a doubled definition, and the name
        ' passed as the message shows which one failed.
        For Each strName As String In {"ShowError", "disableButtons", "SetPagination", "SetPrintingInfoPagination", "overwriteDivSampleColSelection", "setbackAlreadySelectedCHKs",
                                       "FixActiveForIPOPALL", "FixActiveForPriority", "ClearCheckList", "printdiv", "printSearch", "CheckAndRunSearch", "SetDocScreen", "InsertLabTest"}
            Assert.True(site.Count("function " & strName & "(") = 1, strName)
        Next
        For Each strId As String In {"trStatusControls", "trProcessControls", "trPrintControls", "divCntrlsforSearch", "BtnWorkListStatus", "BtnSampPendAccept", "BtnWorklistGenPend",
                                     "BTNFinalPrint", "btnSearch", "spnCMB", "txtSelectedDate", "divNurseStationSel", "divCtrlforPrint", "BTNtests", "BTNprocedure", "DivContent", "DivDate"}
            Assert.True(site.Count("id=""" & strId & """") = 1, strId)
        Next
        ' Collects, in page order, each jQuery selector written for a server control under the
        ' DoctorContentPlaceHolder placeholder of the master. The expected list also pins repeats:
        ' three references to LBLselectedCNT and two to LBLprintRowStatus.
        Dim joints As MatchCollection = Regex.Matches(site.Html, "\$\('#ctl00_DoctorContentPlaceHolder_(\w+)'\)")
        Assert.Equal({"BTNsheetProcess", "BTNrightDivFill", "BTNprocessSearch", "BTNPrint", "BTNViewStatus", "LBLselectedCNT", "LBLselectedCNT", "LBLselectedCNT",
                      "LBLprintRowStatus", "LBLprintRowStatus", "btnSearchStatus", "btnSearchClear"}, joints.Cast(Of Match).Select(Function(m) m.Groups(1).Value).ToArray)
        Assert.Contains("'#ctl00_DoctorContentPlaceHolder_BTNPrint', function", site.Html)
        ' On a first open the server writes empty values, and they still sit inside quotes, so the
        ' script stays valid.
        Assert.Contains("if ('') {", site.Html)
        Assert.Contains("SetDocScreen('');", site.Html)
        ' Today's date appears in dd MMM yyyy form in the script and in dd/MM/yyyy form in an
        ' input value.
        Assert.Contains("$('#spnToday').text('" & Date.Today.ToString("dd MMM yyyy") & "');", site.Html)
        Assert.Contains("value=""" & strToday & """ />", site.Html)
    End Sub

#End Region

#Region "1. Open the page"

    <Fact>
    Public Sub OpenPageFillsDatesWorkGroupAndProcedureGroups()
        Dim site As Site = OpenSignedIn()
        Assert.Equal(Site.PagePath, site.ResponseUrl)
        ' The window starts three days back, the hospital's back days in Lab, and ends today.
        Assert.Equal(Date.Today.AddDays(-3).ToString("dd/MM/yyyy"), site.Field("hdnFrmDate"))
        Assert.Equal(strToday, site.Field("hdnToDate"))
        Assert.Equal("BIOCHEMISTRY", site.Field("txtWorkGroup"))
        Assert.Equal(objLab.Wg("B"), site.Field("hdnWorkGroup"))
        ' Each procedure group of the user appears exactly once in the group menu.
        Assert.Equal(1, site.Count("data-Nscode=" & objLab.Ho & "C>"))
        Assert.Equal(1, site.Count("data-Nscode=" & objLab.Ho & "E>"))
        Assert.Contains("<table class='Status'", site.Html)
    End Sub

    <Fact>
    Public Sub PageWithoutSessionSendsToSignIn()
        ' With no session the page redirects to the sign-in page.
        objSite.Open(Site.PagePath)
        Assert.Equal("/Login.aspx", objSite.ResponseUrl)
    End Sub

    <Fact>
    Public Sub LeftMenuUrlOpensStatusView()
        objLab.AddTest(strWorkNo:="BC1")
        Dim site As Site = OpenSignedIn()
        ' The from=frmleftmenu query opens the status view with W in hdnStatusDate, and it counts
        ' the one numbered test.
        site.Open(Site.PagePath & "?from=frmleftmenu")
        Assert.Contains("_tblResultStatus", site.Html)
        Assert.Equal("W", site.Field("hdnStatusDate"))
        Assert.Equal("1", site.Label("LBLtests"))
    End Sub

#End Region

#Region "2. Work list preparation"

    <Fact>
    Public Sub WorkListListsAcceptedTestsWithoutNumber()
        ' Of these tests only the first, accepted and not numbered in biochemistry, is listed. Its
        ' angle brackets check that the name is HTML-encoded in the grid.
        objLab.AddTest(strName:="ANNA <TWIN A>", strIPOP:="I", strVip:="VIP")
        objLab.AddTest(blnAccepted:=False)
        objLab.AddTest(strWorkNo:="BC1")
        objLab.AddTest(strWg:="H")
        Dim site As Site = OpenSignedIn()
        site.PostBack("BTNprocessSearch")
        Assert.Equal(1, site.Count("id=""chkrow"))
        Assert.Contains(">ANNA &lt;TWIN A&gt;<", site.Html)
        Assert.Equal("1", site.Label("LBLtests"))
        Assert.Equal("1", site.Label("LBLopS"))
        Assert.Equal("1", site.Label("LBLresultVerified"))
    End Sub

    <Fact>
    Public Sub WorkListReportsBlankOrBadInput()
        Dim site As Site = OpenSignedIn()
        ' Each postback starts from the fields of the previous response, so the work group
        ' restored in the second call is still set in the third.
        site.PostBack("BTNprocessSearch", "hdnWorkGroup", "")
        Assert.Contains("ShowError('Warning','Work Group cannot be blank!')", site.Html)
        site.PostBack("BTNprocessSearch", "hdnWorkGroup", objLab.Wg("B"), "hdnFrmDate", "")
        Assert.Contains("ShowError('Warning','Date range cannot be blank!')", site.Html)
        ' 31 February is no real date, so the from date is rejected even though it has the right
        ' form.
        site.PostBack("BTNprocessSearch", "hdnFrmDate", "31/02/2026")
        Assert.Contains("ShowError('Warning','From Date Not Valid!')", site.Html)
    End Sub

    <Fact>
    Public Sub ChosenProcedureGroupsStayChosen()
        objLab.AddTest(intPd:=1)
        objLab.AddTest(intPd:=3)
        Dim site As Site = OpenSignedIn()
        ' hdnNSCode limits the list to group E, where only the blood count test is. The chosen
        ' code comes back in the field, and a plain postback keeps the same list.
        site.PostBack("BTNprocessSearch", "hdnNSCode", objLab.Ho & "E")
        Assert.Equal(1, site.Count("id=""chkrow"))
        Assert.Equal(objLab.Ho & "E", site.Field("hdnNSCode"))
        site.PostBack("BTNprocessSearch")
        Assert.Equal(1, site.Count("id=""chkrow"))
        ' The new code extends the C group's code, and the > after C in the second pattern stops
        ' it matching CE. So only CE is active, and codes are compared whole, not by prefix.
        Lab.Execute("INSERT INTO m_procgroup VALUES (@h || 'CE', 'CHEMISTRY EXTRA'); INSERT INTO m_userprocgroup VALUES (@h || 'U', @h || 'CE')", "h", objLab.Ho)
        site.PostBack("BTNprocessSearch", "hdnNSCode", objLab.Ho & "CE")
        Assert.Matches("data-Nscode=" & objLab.Ho & "CE><a[^>]*class='Active'", site.Html)
        Assert.DoesNotMatch("data-Nscode=" & objLab.Ho & "C><a[^>]*class='Active'", site.Html)
    End Sub

    <Fact>
    Public Sub RightPanelSubListKeepsCounts()
        objLab.AddTest(strVip:="VIP")
        objLab.AddTest()
        Dim site As Site = OpenSignedIn()
        site.PostBack("BTNprocessSearch")
        ' The sub-filter narrows the grid to the VIP test while LBLtests keeps the full count of
        ' 2, and the clicked label is highlighted.
        site.PostBack("BTNprocessSearch", "hdnClickingType", "subvip", "hdnClickedLabel", "LBLopS")
        Assert.Equal(1, site.Count("id=""chkrow"))
        Assert.Equal("2", site.Label("LBLtests"))
        Assert.Contains("$('span[id*=LBLopS').parent().css({ 'background-color': 'orange' });", site.Html)
    End Sub

#End Region

#Region "3. Generate work numbers"

    <Fact>
    Public Sub GenerateStoresTheRowsAsOneBatch()
        Dim strBill1 As String = objLab.AddTest(intPd:=1)
        Dim strBill2 As String = objLab.AddTest(intPd:=2)
        Dim site As Site = OpenSignedIn()
        ' Returns the work group's prefix and last number, here BC and 7 as Lab inserted them.
        Assert.Equal("{""d"":[""BC"",""7""]}", site.Method("ReserveLastNumber", "{""wrkGroup"":""" & objLab.Wg("B") & """}"))
        ' Six columns per row, in the same order as the fields of LabResultWorkListInfo: work
        ' group, procedure, bill, detail serial, procedure group and work number. ArrLastIndex is
        ' the index of the last row.
        Dim strRows As String = String.Format("[[""{0}"",""{1}"",""{2}"",""1"",""{1}"",""BC8""],[""{0}"",""{3}"",""{4}"",""1"",""{3}"",""BC9""]]",
                                              objLab.Wg("B"), objLab.Pd(1), strBill1, objLab.Pd(2), strBill2)
        Assert.Equal("{""d"":""T""}", site.Method("WorkListUpdate", "{""Listarr"":" & strRows & ",""ArrLastIndex"":""1"",""ColNums"":""6""}"))
        Dim dt As DataTable = Lab.Execute("SELECT t.tsc_worklistno, w.wlc_worklistnofrom, w.wlc_worklistnoto, w.us_code, g.wgn_lastno FROM test_status t JOIN worklist w ON w.mh_code = t.mh_code AND w.wlc_slno = t.wlc_slno " &
                                          "JOIN m_workgroup g ON g.wg_code = w.wlc_wgcode WHERE t.mh_code = @h ORDER BY t.tsc_worklistno", "h", objLab.Ho)
        Assert.Equal({"BC8", "BC9"}, dt.Rows.Cast(Of DataRow).Select(Function(r) r("tsc_worklistno").ToString).ToArray)
        ' The batch spans 8 to 9 and the group's last number becomes 9; the batch's user is the
        ' signed-in user.
        Assert.Equal({8, 9, 9}, {CInt(dt.Rows(0)("wlc_worklistnofrom")), CInt(dt.Rows(0)("wlc_worklistnoto")), CInt(dt.Rows(0)("wgn_lastno"))})
        Assert.Equal(objLab.User, dt.Rows(1)("us_code").ToString)
    End Sub

#End Region

#Region "4. Printable batches"

    <Fact>
    Public Sub PrintListsTheBatchesOfTheWorkGroup()
        objLab.AddTest(strWorkNo:="BC1")
        ' A batch made ten days back falls outside the window, so only one batch row is listed.
        objLab.AddTest(strWorkNo:="BC2", dtBatch:=Date.Today.AddDays(-10))
        Dim site As Site = OpenSignedIn()
        site.PostBack("BTNPrint")
        Assert.Equal(1, site.Count("id=""chkPrintBatchRow"))
        Assert.Contains(">GLUCOSE<", site.Html)
        Assert.Equal("1", site.Label("LBLtests"))
    End Sub

    <Fact>
    Public Sub PrintReportsBlankWorkGroupAndNoData()
        Dim site As Site = OpenSignedIn()
        ' A valid group with no batches gives the no-data warning, and an empty group gives its
        ' own warning.
        site.PostBack("BTNPrint")
        Assert.Contains("ShowError('Warning','No data exists in specified date range!')", site.Html)
        site.PostBack("BTNPrint", "hdnWorkGroup", "")
        Assert.Contains("ShowError('Warning','Work Group cannot be blank!')", site.Html)
    End Sub

#End Region

#Region "5. Test look-up"

    <Fact>
    Public Sub LoadAjaxListsTestsContainingTheText()
        Dim site As Site = OpenSignedIn()
        Dim strAnswer As String = site.Method("LoadAjax", "{""paramData"":{""Type"":""TEST"",""sFilter"":""eati""}}")
        Assert.Contains("InsertLabTest(\u0027CREATININE\u0027,\u0027" & objLab.Pd(2) & "\u0027)", strAnswer)
        Assert.Contains("CR\u003cspan style=\u0027color:red\u0027\u003eeati\u003c/span\u003eNINE", strAnswer)
        Assert.DoesNotContain("GLUCOSE", strAnswer)
        Assert.Contains("No Data Found", site.Method("LoadAjax", "{""paramData"":{""Type"":""TEST"",""sFilter"":""zzz""}}"))
        ' A site that never signed in gets Session Expired instead of a list.
        Assert.Contains("Session Expired", New Site().Method("LoadAjax", "{""paramData"":{""Type"":""TEST"",""sFilter"":""eati""}}"))
    End Sub

#End Region

#Region "6. Work list sheet"

    <Fact>
    Public Sub SheetPrintsTheTestsOfTheChosenBatches()
        Dim strBatch As String = objLab.AddTest(strWorkNo:="BC1", strName:="ANNA <TWIN A>")
        objLab.AddTest(strWorkNo:="BC2", strName:="OTHER")
        Dim site As Site = OpenSignedIn()
        site.PostBack("BTNPrint")
        ' AddTest uses the bill key as the batch serial, so the key selects this test's batch for
        ' the sheet.
        site.PostBack("BTNsheetProcess", "hdnSelectedPrintingNums", strBatch)
        Assert.Contains("<b>Work Number List</b>", site.Html)
        Assert.Contains("Test Hospital " & objLab.Ho, site.Html)
        Assert.Contains(">ANNA &lt;TWIN A&gt;<", site.Html)
        Assert.DoesNotContain(">OTHER<", site.Html)
        ' An empty selection gives an info message instead of a sheet.
        site.PostBack("BTNsheetProcess", "hdnSelectedPrintingNums", "")
        Assert.Contains("ShowError('Info','Printing batches not found');", site.Html)
    End Sub

#End Region

#Region "7 to 9. Status view, its search and its print"

    <Fact>
    Public Sub StatusViewShowsEachTestState()
        objLab.AddTest(strWorkNo:="BC1", strName:="LEE <TWIN A>")
        objLab.AddTest(strWorkNo:="BC2", strEntered:="Y")
        objLab.AddTest(strWorkNo:="BC3", strEntered:="Y", strChecked:="Y")
        objLab.AddTest(blnAccepted:=False, strName:="NOT ACCEPTED")
        objLab.AddTest(strName:="NOT NUMBERED")
        Dim site As Site = OpenSignedIn()
        site.PostBack("BTNViewStatus")
        ' Only the three numbered tests are shown, one in each state, and the unaccepted and
        ' unnumbered tests are left out.
        Assert.Equal(3, site.Count("data-MainSubPdCode="))
        Assert.Equal({"1", "1", "1"}, {site.Label("LBLresultPending"), site.Label("LBLresultNotVerified"), site.Label("LBLresultVerified")})
        Assert.Equal(1, site.Count("title='Verification Pending' class='Reserved Legend '>VP<"))
        Assert.Contains(">LEE &lt;TWIN A&gt;<", site.Html)
        ' The sample-pending button lists the unaccepted sample, and the work-list-pending button
        ' lists the accepted test without a number.
        site.PostBack("btnSamplePendForAcceptence")
        Assert.Contains(">NOT ACCEPTED<", site.Html)
        Assert.DoesNotContain(">NOT NUMBERED<", site.Html)
        site.PostBack("btnWorkListGenPending")
        Assert.Contains(">NOT NUMBERED<", site.Html)
        Assert.DoesNotContain(">NOT ACCEPTED<", site.Html)
    End Sub

    <Fact>
    Public Sub StatusSearchNarrowsAndClearShowsAll()
        objLab.AddTest(strWorkNo:="BC1", strName:="ANNA SMITH")
        objLab.AddTest(strWorkNo:="BC2", strName:="RAVI")
        Dim strPatient As String = Lab.Execute("SELECT pt_no FROM bill_master WHERE bm_no = @b", "b", objLab.Ho & "-2").Rows(0)(0).ToString
        Dim site As Site = OpenSignedIn()
        site.PostBack("BTNViewStatus")
        site.PostBack("btnSearchStatus", "txtPatientName", "smi")
        Assert.Contains(">ANNA SMITH<", site.Html)
        Assert.DoesNotContain(">RAVI<", site.Html)
        ' An ID typed without its leading zeros still finds the patient, and the field comes back
        ' in the stored ten-digit form.
        site.PostBack("btnSearchStatus", "txtPatientName", "", "txtPatientID", strPatient.TrimStart("0"c))
        Assert.Contains(">RAVI<", site.Html)
        Assert.DoesNotContain(">ANNA SMITH<", site.Html)
        Assert.Equal(strPatient, site.Field("txtPatientID"))
        ' Clear empties the search fields and shows every test again.
        site.PostBack("btnSearchClear")
        Assert.Contains(">RAVI<", site.Html)
        Assert.Contains(">ANNA SMITH<", site.Html)
        Assert.Equal("", site.Field("txtPatientID"))
    End Sub

    <Fact>
    Public Sub StatusPrintListsTheStatusWithTheLabName()
        objLab.AddTest(strWorkNo:="BC1", strEntered:="Y", strName:="LEE <TWIN A>")
        Dim site As Site = OpenSignedIn()
        site.PostBack("BTNViewStatus")
        site.PostBack("BTNsheetProcess")
        Assert.Contains("<b>Status List</b>", site.Html)
        ' The laboratory line carries the outlet name that Lab stored.
        Assert.Contains("Laboratory : Lab " & objLab.Ho, site.Html)
        Assert.Contains(">Verification Pending<", site.Html)
        Assert.Contains(">LEE &lt;TWIN A&gt;<", site.Html)
    End Sub

#End Region

#Region "10 to 12. Right panel for a day, its details, DataSetToJSON"

    <Fact>
    Public Sub RightPanelCountsTheDay()
        objLab.AddTest(strWorkNo:="BC1", strIPOP:="I")
        objLab.AddTest(strWorkNo:="BC2", strEntered:="Y")
        objLab.AddTest(strWorkNo:="HM1", strWg:="H", strEntered:="Y", strChecked:="Y")
        objLab.AddTest(strWorkNo:="BC3", dtBatch:=Date.Today.AddDays(-1))
        Dim site As Site = OpenSignedIn()
        site.PostBack("BTNrightDivFill", "hdnReserveDateforDivStatus", strToday)
        ' For today there are three tests across two work groups, one inpatient and two
        ' outpatients, and one test in each state; the batch made yesterday is not counted.
        Assert.Equal({"3", "2", "1", "2", "1", "1", "1"}, {"LBLtests", "LBLworkGroups", "LBLipS", "LBLopS", "LBLresultPending", "LBLresultNotVerified", "LBLresultVerified"}.Select(AddressOf site.Label).ToArray)
        ' A yyyy-MM-dd date is rejected, so the right panel date must be in dd/MM/yyyy form.
        site.PostBack("BTNrightDivFill", "hdnReserveDateforDivStatus", "2026-12-01")
        Assert.Contains("ShowError('Warning','Right Panel Date Not Valid!')", site.Html)
    End Sub

    <Fact>
    Public Sub RightPanelDetailsListTheTestsOfACount()
        objLab.AddTest(strWorkNo:="BC1", strEntered:="Y", strChecked:="Y", strName:="ANNA")
        objLab.AddTest(strWorkNo:="BC2")
        Dim site As Site = OpenSignedIn()
        ' Verified with value 1 returns just the verified test, and its work group name comes back
        ' as Biochemistry even though BIOCHEMISTRY is stored.
        Dim strAnswer As String = site.Method("GetRightDivDetailTable", "{""BaseStr"":""Verified"",""BaseValues"":""1"",""BaseDate"":""" & strToday & """}")
        Assert.Equal(1, Regex.Matches(strAnswer, """WorklistNo"":").Count)
        Assert.Contains("""WorkGroupName"":""Biochemistry"",""WorklistNo"":""BC1""", strAnswer)
        Assert.Contains("""Name"":""ANNA""", strAnswer)
        Assert.Contains("""Status"":""Verified""", strAnswer)
    End Sub

    <Fact>
    Public Sub DataSetToJSONSerialisesTheRows()
        Dim dt As New DataTable
        dt.Columns.Add("No", GetType(Integer))
        dt.Columns.Add("Name", GetType(String))
        dt.Rows.Add(1, "a")
        dt.Rows.Add(2, "b")
        ' Each row becomes an array of its values in column order under RsltTable, with numbers
        ' unquoted and no column names.
        Assert.Equal("{""RsltTable"":[[1,""a""],[2,""b""]]}", ASP.labresult_worklisthome_aspx.DataSetToJSON(dt))
    End Sub

#End Region

End Class
