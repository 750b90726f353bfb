''' <summary>
''' The rules that the jobs rest on, in LabResultBLL: the filters of the preparation list, the
''' state of a test, number generation, batch selection, the SP/WP split and the day details.
''' </summary>
Public Class LabResultBLLTests

    ''' <summary>
    ''' xUnit builds a new instance of the class for each fact, so every fact gets its own Lab with
    ''' a fresh hospital code, and rows written by other facts never reach the lists and counts
    ''' checked here.
    ''' </summary>
    Private ReadOnly objLab As New Lab
    Private ReadOnly objBLL As New LabResultBLL
    ''' <summary>
    ''' The window starts three days back, matching the three back days that Lab gives the hospital,
    ''' so a test billed four days ago falls outside it and one billed today falls inside.
    ''' </summary>
    Private ReadOnly dtFrom As Date = Date.Today.AddDays(-3)

    ''' <summary>The bill serials of the rows, in their order.</summary>
    Private Shared Function Bills(ByVal dt As DataTable) As String()
        ' Assert.Equal compares arrays element by element, so taking the serials in row order
        ' makes every check below pin the order of the rows as well as which rows appear.
        Return dt.Rows.Cast(Of DataRow).Select(Function(r) r("bmc_slno").ToString).ToArray
    End Function

    ''' <summary>
    ''' Hospital, outlet, window and the biochemistry work group stay fixed, and any filter not
    ''' given goes in as an empty string, so each call varies only the filter it names.
    ''' </summary>
    Private Function Preparation(Optional ByVal strIPOP As String = "", Optional ByVal strPriority As String = "", Optional ByVal strGroups As String = "",
                                 Optional ByVal strSubFilter As String = "") As String()
        Return Bills(objBLL.GetInfoForWorkListPreparation(objLab.Ho, objLab.Ou, dtFrom, Date.Today, strIPOP, strPriority, objLab.Wg("B"), objLab.Ho, strGroups, strSubFilter))
    End Function

    <Fact>
    Public Sub PreparationFiltersTheWaitingTests()
        ' The first three tests should be listed. Each of the four after them breaks one
        ' condition: the sample is not accepted, the test already has a work number, the bill is
        ' four days old, or the test is in the haematology group.
        Dim strPlain As String = objLab.AddTest()
        Dim strUrgent As String = objLab.AddTest(strIPOP:="I", strEmergency:="Y", intSeq:=0, strVip:="VIP")
        Dim strVvip As String = objLab.AddTest(strVip:="VVIP", intPd:=3)
        objLab.AddTest(blnAccepted:=False)
        objLab.AddTest(strWorkNo:="BC1")
        objLab.AddTest(dtBill:=Date.Today.AddDays(-4))
        objLab.AddTest(strWg:="H")
        Assert.Equal({strPlain, strUrgent, strVvip}, Preparation())
        ' "I" keeps only the inpatient test, "E" only the emergency one, and "N" the two
        ' non-emergency tests.
        Assert.Equal({strUrgent}, Preparation(strIPOP:="I"))
        Assert.Equal({strUrgent}, Preparation(strPriority:="E"))
        Assert.Equal({strPlain, strVvip}, Preparation(strPriority:="N"))
        ' Glucose, the default procedure, is in group C, so the plain and urgent tests pass; the
        ' VVIP test uses blood count in group E. A comma-and-space list of both groups brings all
        ' three back.
        Assert.Equal({strPlain, strUrgent}, Preparation(strGroups:=objLab.Ho & "C"))
        Assert.Equal({strPlain, strUrgent, strVvip}, Preparation(strGroups:=objLab.Ho & "C, " & objLab.Ho & "E"))
        ' subvip and subvvip follow the VIP field set in AddTest, and highp picks only the test
        ' with emergency Y and sequence 0.
        Assert.Equal({strUrgent}, Preparation(strSubFilter:="subvip"))
        Assert.Equal({strVvip}, Preparation(strSubFilter:="subvvip"))
        Assert.Equal({strUrgent}, Preparation(strSubFilter:="highp"))
    End Sub

    <Fact>
    Public Sub StatusListStatesAndNarrowsTests()
        ' Three numbered tests in the window, one per state. The fourth test's batch is dated four
        ' days back and the fifth has no work number, so neither is listed.
        Dim strPending As String = objLab.AddTest(strWorkNo:="BC1", strName:="ANNA", strIPOP:="I")
        Dim strEntered As String = objLab.AddTest(strWorkNo:="BC2", strEntered:="Y")
        Dim strVerified As String = objLab.AddTest(strWorkNo:="BC3", strEntered:="Y", strChecked:="Y", intPd:=3)
        objLab.AddTest(strWorkNo:="BC4", dtBatch:=Date.Today.AddDays(-4))
        objLab.AddTest()
        Dim Status = Function(strResultType As String, strName As String, strTest As String, strWorkListNo As String, strIPNo As String) _
                         objBLL.GetLabResultStatusList(objLab.Ho, objLab.Ou, dtFrom, Date.Today, objLab.Wg("B"), "", strResultType, "W", "", objLab.Ho, strWorkListNo, "", strName, strTest, "", strIPNo, "")
        Dim dt As DataTable = Status("", "", "", "", "")
        Assert.Equal({strPending, strEntered, strVerified}, Bills(dt))
        ' Entered N gives Result_Pending, entered Y with checked N gives Verification_Pending, and
        ' both Y gives Verified; the codes RP, VP and VD below each select one of these states.
        Assert.Equal({"Result_Pending", "Verification_Pending", "Verified"}, dt.Rows.Cast(Of DataRow).Select(Function(r) r("StatusResult").ToString).ToArray)
        Assert.Equal({strPending}, Bills(Status("RP", "", "", "", "")))
        Assert.Equal({strEntered}, Bills(Status("VP", "", "", "", "")))
        Assert.Equal({strVerified}, Bills(Status("VD", "", "", "", "")))
        ' Lower-case text finds the upper-case name ANNA and the BLOOD COUNT procedure, so the
        ' name and test searches match parts of words regardless of case.
        Assert.Equal({strPending}, Bills(Status("", "nn", "", "", "")))
        Assert.Equal({strVerified}, Bills(Status("", "", "count", "", "")))
        Assert.Equal({strEntered}, Bills(Status("", "", "", "BC2", "")))
        ' AddTest uses the bill key as the admission number of an inpatient, so the inpatient's
        ' own bill serial works as its IP number.
        Assert.Equal({strPending}, Bills(Status("", "", "", "", strPending)))
    End Sub

    <Fact>
    Public Sub SamplesPendingSplitByAcceptance()
        Dim strNotAccepted As String = objLab.AddTest(blnAccepted:=False)
        Dim strAccepted As String = objLab.AddTest()
        objLab.AddTest(strWorkNo:="BC1")
        Dim Pending = Function(strKind As String) Bills(objBLL.GetSamplePendingForAcceptenceDetls(objLab.Ho, objLab.Ou, dtFrom, Date.Today, objLab.Wg("B"), "", "", "W", "", "",
                                                                                                  "", "", "", "", "", "", strKind, ""))
        ' SP lists the test whose sample is not accepted, and WP the accepted test without a
        ' number; the numbered test is in neither list.
        Assert.Equal({strNotAccepted}, Pending("SP"))
        Assert.Equal({strAccepted}, Pending("WP"))
    End Sub

    ''' <summary>
    ''' A BillDetailSerial of "1" matches the single test_status row that AddTest writes; any other
    ''' value matches no test.
    ''' </summary>
    Private Function Row(ByVal strBill As String, ByVal intPd As Integer, ByVal strWorkNo As String, Optional ByVal strCount As String = "1") As LabResultWorkListInfo
        Return New LabResultWorkListInfo With {.WorkGroupCode = objLab.Wg("B"), .SubProcedure = objLab.Pd(intPd), .BillSerail = strBill, .BillDetailSerial = strCount,
                                               .ProcedureGroup = objLab.Pd(intPd), .WorkNum = strWorkNo}
    End Function

    <Fact>
    Public Sub WorkNumbersAreStoredAllOrNothing()
        Dim strBill1 As String = objLab.AddTest(intPd:=1)
        Dim strBill2 As String = objLab.AddTest(intPd:=2)
        ' The serial is the given prefix, then the year, then a five-digit counter. Each call
        ' advances the counter, so two calls give 00001 and then 00002.
        Dim strSerial As String = objBLL.GetLastWorkListSerial(objLab.Ho, 2026, "WLG")
        Assert.Equal("WLG202600001", strSerial)
        Assert.Equal("WLG202600002", objBLL.GetLastWorkListSerial(objLab.Ho, 2026, "WLG"))
        Dim objDto As New LabResultWorkListDto With {.MHcode = objLab.Ho, .SerialNo = strSerial, .UserCode = objLab.User,
                                                     .WorkNumList = New List(Of LabResultWorkListInfo) From {Row(strBill1, 1, "BC8"), Row(strBill2, 2, "BC9", "2")}}
        ' The second row names detail serial 2, which no test has, so the whole update returns
        ' False.
        Assert.False(objBLL.UpdateWorkNumbers(objDto, 8, 9, objLab.Ou, objLab.Ho))
        ' Reads "batches / numbered tests / last number" for this hospital only.
        Dim Stored = Function() Lab.Execute("SELECT (SELECT count(*) FROM worklist WHERE mh_code = @h) || '/' || (SELECT count(tsc_worklistno) FROM test_status WHERE mh_code = @h) || '/' || " &
                                            "(SELECT wgn_lastno FROM m_workgroup WHERE wg_code = @h || 'B')", "h", objLab.Ho).Rows(0)(0).ToString
        ' "0/0/7": no batch row is written and the first row's number is not kept either, and the
        ' last number stays at the 7 set by Lab.
        Assert.Equal("0/0/7", Stored())
        objDto.WorkNumList(1) = Row(strBill2, 2, "BC9")
        Assert.True(objBLL.UpdateWorkNumbers(objDto, 8, 9, objLab.Ou, objLab.Ho))
        ' One batch holds both tests, and the last number moves to 9, the upper bound passed in.
        Assert.Equal("1/2/9", Stored())
        ' This call returns False, and the counts afterwards show that it changed nothing.
        Assert.False(objBLL.UpdateWorkNumbers(New LabResultWorkListDto With {.SerialNo = "WLG202600002", .UserCode = objLab.User,
                                                                               .WorkNumList = New List(Of LabResultWorkListInfo) From {Row(strBill1, 1, "BC10")}}, 10, 10, objLab.Ou, objLab.Ho))
        Assert.Equal("1/2/9", Stored())
    End Sub

    <Fact>
    Public Sub BatchesForPrintTakeTheGivenSearchText()
        Dim strFirst As String = objLab.AddTest(strWorkNo:="BC1")
        Dim strSecond As String = objLab.AddTest(strWorkNo:="BC2", intPd:=3)
        ' Gives the second test's batch the numbers 5 to 6 and moves the first test into it, so
        ' one batch holds both tests and the first batch holds none.
        Lab.Execute("UPDATE worklist SET wlc_worklistnofrom = 5, wlc_worklistnoto = 6 WHERE wlc_slno = @s; UPDATE test_status SET wlc_slno = @s WHERE bmc_slno = @t",
                    "s", strSecond, "t", strFirst)
        Dim Batches = Function(strSearch As String) objBLL.GetBatchesForPrintSelection(objLab.Ho, dtFrom, Date.Today, objLab.Wg("B"), "", strSearch)
        Dim dt As DataTable = Batches("")
        ' Only the batch that still holds tests is listed.
        Assert.Equal({strSecond}, dt.Rows.Cast(Of DataRow).Select(Function(r) r("WLC_SLNO").ToString).ToArray)
        ' Test names and procedure group names of all tests in the batch are joined with a comma
        ' and a space.
        Assert.Equal("BLOOD COUNT, GLUCOSE", dt.Rows(0)("TestName").ToString)
        Assert.Equal("BLOOD, CHEMISTRY", dt.Rows(0)("PGC_DESC").ToString)
        ' The search text is appended to the query as a condition on the aliases WG and T, so
        ' numbers 5 to 6 fit the batch and a start of 6 or more does not.
        Assert.Equal(1, Batches(" AND WG.WLC_WORKLISTNOFROM >= '5' AND WG.WLC_WORKLISTNOTO <= '6'").Rows.Count)
        Assert.Equal(0, Batches(" AND WG.WLC_WORKLISTNOFROM >= '6'").Rows.Count)
        ' A procedure condition matches a batch when any one of its tests has that procedure.
        Assert.Equal(1, Batches(" AND T.TSC_PDCODESUB = '" & objLab.Pd(3) & "'").Rows.Count)
        Assert.Equal(0, Batches(" AND T.TSC_PDCODESUB = '" & objLab.Pd(2) & "'").Rows.Count)
    End Sub

    <Fact>
    Public Sub DayDetailsFollowTheirCount()
        ' Two batches made today, one inpatient and one outpatient with the result entered; the
        ' third batch is dated yesterday and appears in no list.
        Dim strIP As String = objLab.AddTest(strWorkNo:="BC1", strIPOP:="I")
        Dim strOP As String = objLab.AddTest(strWorkNo:="BC2", strEntered:="Y")
        objLab.AddTest(strWorkNo:="BC3", dtBatch:=Date.Today.AddDays(-1))
        Dim Details = Function(strBase As String) objBLL.GetRightDivDetailTable(objLab.Ho, objLab.Ou, Date.Today, strBase).Rows.Cast(Of DataRow).Select(Function(r) r("Bill No").ToString).ToArray
        Assert.Equal({strIP}, Details("IPs"))
        Assert.Equal({strOP}, Details("OPs"))
        Assert.Equal({strOP}, Details("VerificationPending"))
        Assert.Equal({strIP, strOP}, Details("WorkGroups"))
    End Sub

    <Fact>
    Public Sub PatientNumbersTakeTheStoredForm()
        Dim objPatient As New PatientBLL
        ' Digits are trimmed and left-padded with zeros to ten places; other input is returned
        ' upper-cased.
        Assert.Equal("0000000123", objPatient.PatientNumberConvert(" 123 "))
        Assert.Equal("P12", objPatient.PatientNumberConvert("p12"))
    End Sub

End Class
