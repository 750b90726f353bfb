Imports Npgsql

Namespace Cylaza.Sysatro.CAS.Domain

    ''' <summary>
    ''' The laboratory's work list data: work groups, tests waiting for a work number, work number
    ''' batches, test status and the day counts. Each query of a test list reads the same columns
    ''' (TEST_COLUMNS) from the same tables (TEST_FROM).
    ''' </summary>
    Public Class LabResultBLL

#Region "Variables"

        ''' <summary>
        ''' Each LabResultBLL has its own GenFunction, used for every query and for the log file;
        ''' each query opens and closes its own connection through it.
        ''' </summary>
        Private objDB As New GenFunction

        ''' <summary>
        ''' The state comes from the two flags. Entered 'Y' with checked 'Y' gives Verified. Entered
        ''' 'Y' with any other checked value gives Verification_Pending. Entered not 'Y', or null,
        ''' gives Result_Pending. The three names must match the values of RESULT_STATES.
        ''' </summary>
        Private Const STATUS_RESULT As String = "CASE WHEN t.tsc_entered = 'Y' THEN CASE WHEN t.tsc_checked = 'Y' THEN 'Verified' ELSE 'Verification_Pending' END ELSE 'Result_Pending' END"

        ''' <summary>
        ''' Relies on the aliases that TEST_FROM defines. Several columns are renamed, such as
        ''' smd_coll to bmd_coll and tsc_pdcode to pd_code. The trailing space lets TEST_FROM follow
        ''' directly.
        ''' </summary>
        Private Const TEST_COLUMNS As String = "SELECT t.tsc_worklistno, h.mhc_alias, t.smc_slno, s.smd_coll AS bmd_coll, b.bm_no, b.bmd_date, b.pt_no, p.ptc_name, p.ptc_sex, p.ptn_yearage, " &
            "pty.ptc_alias, pty.ptc_desc, p.ttc_pttype, sd.pdc_desc, b.bmc_ipop, b.ip_no, ip.ipc_bed AS bed, ip.ipc_ward AS ward, b.seq, b.emergency, " &
            "t.wg_code, t.tsc_pdcode AS pd_code, t.bmc_slno, t.bmc_cnt, t.tsc_pdcodesub, t.tsc_entered, t.tsc_checked, t.tsc_result AS result, " & STATUS_RESULT & " AS statusresult "

        ''' <summary>
        ''' Inner joins drop a test that lacks its bill, hospital, patient or sub procedure row.
        ''' Left joins keep a test with no patient type, admission, sample, batch or work group,
        ''' with nulls in those columns. A test with no batch has a null wg.wld_date, so any range
        ''' on that column leaves it out.
        ''' </summary>
        Private Const TEST_FROM As String = "FROM test_status t JOIN bill_master b ON b.bmc_slno = t.bmc_slno JOIN m_hospital h ON h.mh_code = t.mh_code " &
            "JOIN m_patient p ON p.pt_no = b.pt_no LEFT JOIN m_patienttype pty ON pty.pt_typecode = p.pt_typecode LEFT JOIN ip_admission ip ON ip.ip_no = b.ip_no " &
            "JOIN m_procedure sd ON sd.pd_code = t.tsc_pdcodesub LEFT JOIN sample s ON s.smc_slno = t.smc_slno LEFT JOIN worklist wg ON wg.mh_code = t.mh_code AND wg.wlc_slno = t.wlc_slno " &
            "LEFT JOIN m_workgroup w ON w.wg_code = t.wg_code "

        ''' <summary>The states that a result type (status list) or a count name (right panel) stands for.</summary>
        Private Shared ReadOnly RESULT_STATES As New Dictionary(Of String, String) From {{"RP", "Result_Pending"}, {"VP", "Verification_Pending"}, {"VD", "Verified"},
            {"ResultPending", "Result_Pending"}, {"VerificationPending", "Verification_Pending"}, {"Verified", "Verified"}}

#End Region

#Region "Settings and masters"

        Public Function GetLabBackdaysParameter(ByVal strHoCode As String) As Integer
            Dim dt As DataTable = Query("SELECT mhn_labbackdays FROM m_hospital WHERE mh_code = @ho", New NpgsqlParameter("ho", strHoCode))
            ' Gives 0 when the hospital has no row, and also when the query fails, because Query
            ' turns errors into an empty table.
            Return If(dt.Rows.Count > 0, CInt(dt.Rows(0)("mhn_labbackdays")), 0)
        End Function

        Public Function GetLabnameFRMcode(ByVal strHoCode As String, ByVal strOutletCode As String) As String
            Dim dt As DataTable = Query("SELECT ouc_name FROM m_outlet WHERE mh_code = @ho AND ou_code = @ou", New NpgsqlParameter("ho", strHoCode), New NpgsqlParameter("ou", strOutletCode))
            Return If(dt.Rows.Count > 0, dt.Rows(0)("ouc_name").ToString, "")
        End Function

        ''' <summary>
        ''' The work groups of the lab whose description contains strFilter (blank for all).
        ''' </summary>
        Public Function GetWorkGroups(ByVal strHoCode As String, ByVal strOutletCode As String, ByVal strFilter As String) As DataTable
            ' Both sides are upper-cased, so case is ignored. Convert.ToString turns Nothing into
            ' an empty filter, and LIKE '%%' then keeps every group whose description is not null.
            ' A % or _ typed in the filter acts as a LIKE wildcard.
            Return Query("SELECT wg_code, wgc_desc FROM m_workgroup WHERE mh_code = @ho AND ou_code = @ou AND upper(wgc_desc) LIKE '%' || upper(@filter) || '%' ORDER BY wgc_desc",
                         New NpgsqlParameter("ho", strHoCode), New NpgsqlParameter("ou", strOutletCode), New NpgsqlParameter("filter", Convert.ToString(strFilter)))
        End Function

        ''' <summary>
        ''' The procedure groups that the user may work with.
        ''' </summary>
        Public Function GetProcedureGroups(ByVal strModule As String, ByVal strUserCode As String) As DataTable
            Return Query("SELECT g.pg_code, g.pgc_desc FROM m_userprocgroup u JOIN m_procgroup g ON g.pg_code = u.pg_code WHERE u.us_code = @us ORDER BY g.pgc_desc",
                         New NpgsqlParameter("us", Convert.ToString(strUserCode)))
        End Function

        ''' <summary>
        ''' The hospital's procedures; sFilter is a ready condition on VW_PRODESCRIPTION, or blank.
        ''' </summary>
        Public Function GetProceduresListForWorkListPrinting(ByVal sFilter As String, ByVal strHoCode As String) As DataTable
            Dim strSQL As String = "SELECT VW_PRODESCRIPTION.PDC_DESC, VW_PRODESCRIPTION.PD_CODE FROM VW_PRODESCRIPTION WHERE VW_PRODESCRIPTION.MH_CODE = @ho"
            ' sFilter is added as SQL text after AND and must bring its own quoting; only the
            ' hospital code is a bound parameter.
            If Len(sFilter) > 0 Then strSQL &= " AND " & sFilter
            Return Query(strSQL & " ORDER BY VW_PRODESCRIPTION.PDC_DESC", New NpgsqlParameter("ho", strHoCode))
        End Function

#End Region

#Region "Work list preparation"

        ''' <summary>
        ''' Tests of accepted samples that have no work number yet, billed in the date range.
        ''' </summary>
        Public Function GetInfoForWorkListPreparation(ByVal strHoCode As String, ByVal strOutletCode As String, ByVal dtFrom As Date, ByVal dtTo As Date, ByVal strIPOPType As String,
                                                      ByVal strPriorityType As String, ByVal strWorkGroup As String, ByVal strPatientType As String, ByVal strProcedureGroups As String,
                                                      ByVal strSubFilter As String) As DataTable
            Dim parameters As New List(Of NpgsqlParameter)
            ' LabFilter and CommonFilters write conditions and their parameters into the same
            ' list. Tests qualify only when their sample row exists and is accepted and they have
            ' no work number yet; the range is on the bill date.
            Dim strWhere As String = LabFilter(parameters, strHoCode, strOutletCode, "b.bmd_date", dtFrom, dtTo) &
                " AND s.smc_accepted = 'Y' AND t.tsc_worklistno IS NULL" & CommonFilters(parameters, strWorkGroup, strIPOPType, strProcedureGroups, strPatientType)
            ' E keeps emergency bills only. N keeps every other bill, with a null flag counting as
            ' N through coalesce. Any other value, blank included, adds no condition.
            Select Case strPriorityType
                Case "E"
                    strWhere &= " AND b.emergency = 'Y'"
                Case "N"
                    strWhere &= " AND coalesce(b.emergency, 'N') <> 'Y'"
            End Select
            ' subvip and subvvip compare the patient's type text without regard to case; highp
            ' keeps bills whose seq is 0; other values add nothing.
            Select Case strSubFilter
                Case "subvip"
                    strWhere &= " AND upper(p.ttc_pttype) = 'VIP'"
                Case "subvvip"
                    strWhere &= " AND upper(p.ttc_pttype) = 'VVIP'"
                Case "highp"
                    strWhere &= " AND b.seq = 0"
            End Select
            Return TestList(strWhere & " ORDER BY t.smc_slno, t.bmc_cnt", parameters)
        End Function

        ''' <summary>
        ''' The prefix and the last work number of the work group.
        ''' </summary>
        Public Function GetNextWorkNumWithPrefixStr(ByVal strHoCode As String, ByVal strOutletCode As String, ByVal strWorkGroup As String) As DataTable
            ' Returns the prefix and last number as stored; an unknown work group, or a failed
            ' query, gives an empty table.
            Return Query("SELECT wgc_startchar, wgn_lastno FROM m_workgroup WHERE mh_code = @ho AND ou_code = @ou AND wg_code = @wg",
                         New NpgsqlParameter("ho", strHoCode), New NpgsqlParameter("ou", strOutletCode), New NpgsqlParameter("wg", Convert.ToString(strWorkGroup)))
        End Function

        ''' <summary>
        ''' Takes the next serial of the year for the type, e.g. WLG202600001; blank when none can be had.
        ''' </summary>
        Public Function GetLastWorkListSerial(ByVal strHoCode As String, ByVal intYear As Integer, ByVal strType As String) As String
            Try
                ' The first call for a hospital, year and type inserts 1; later calls add 1 and
                ' return the new value. PostgreSQL locks the conflicting row, so concurrent
                ' callers get different numbers. This runs outside UpdateWorkNumbers' transaction,
                ' so a taken number stays taken.
                Dim dt As DataTable = objDB.GetDataTable("INSERT INTO serial_no (mh_code, sn_year, sn_type, sn_lastno) VALUES (@ho, @year, @type, 1) " &
                                                         "ON CONFLICT (mh_code, sn_year, sn_type) DO UPDATE SET sn_lastno = serial_no.sn_lastno + 1 RETURNING sn_lastno",
                                                         New NpgsqlParameter("ho", strHoCode), New NpgsqlParameter("year", intYear), New NpgsqlParameter("type", strType))
                ' The serial is the type, the year and a five-digit zero-padded count, so a count
                ' of 42 gives 00042. From 100000 on, the count prints in full and the serial grows
                ' longer.
                Return strType & intYear.ToString & CInt(dt.Rows(0)("sn_lastno")).ToString("00000")
            Catch ex As Exception
                ' GetDataTable is called directly, not through Query, so errors are logged here; a
                ' blank return is the caller's only sign of failure.
                objDB.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message, ex, "", "")
                Return ""
            End Try
        End Function

        ''' <summary>
        ''' Stores the batch, writes each row's work number onto its test and moves the work group's
        ''' last number to intToNo, all in one transaction: False, and nothing stored, when any row
        ''' does not match exactly one test still without a work number.
        ''' </summary>
        Public Function UpdateWorkNumbers(ByVal objDto As LabResultWorkListDto, ByVal intFromNo As Integer, ByVal intToNo As Integer, ByVal strOutletCode As String, ByVal strHoCode As String) As Boolean
            Try
                ' One connection carries the transaction, and every command below is built with
                ' it, so all of them commit or roll back together.
                Using con As NpgsqlConnection = objDB.OpenConnection()
                    Using trans As NpgsqlTransaction = con.BeginTransaction()
                        ' The batch's work group comes from the first row. An empty list throws
                        ' here and ends in the Catch with False, before anything is written.
                        Dim strWorkGroup As String = objDto.WorkNumList(0).WorkGroupCode
                        ' The header is written first. wld_date takes the transaction's local
                        ' time, and it is the date that the W status list, the right panel and the
                        ' print selection filter on.
                        Dim cmd As New NpgsqlCommand("INSERT INTO worklist (wlc_slno, mh_code, ou_code, wlc_wgcode, wlc_worklistnofrom, wlc_worklistnoto, wld_date, us_code) " &
                                                     "VALUES (@slno, @ho, @ou, @wg, @from, @to, localtimestamp, @us)", con, trans)
                        cmd.Parameters.AddRange({New NpgsqlParameter("slno", objDto.SerialNo), New NpgsqlParameter("ho", strHoCode), New NpgsqlParameter("ou", strOutletCode),
                                                 New NpgsqlParameter("wg", strWorkGroup), New NpgsqlParameter("from", intFromNo), New NpgsqlParameter("to", intToNo),
                                                 New NpgsqlParameter("us", Convert.ToString(objDto.UserCode))})
                        cmd.ExecuteNonQuery()
                        For Each objInfo As LabResultWorkListInfo In objDto.WorkNumList
                            ' Each row must name exactly one test by hospital, lab, work group,
                            ' sub procedure, bill, bill detail count and main procedure. The
                            ' tsc_worklistno IS NULL condition keeps a test that already has a
                            ' number from being renumbered.
                            cmd = New NpgsqlCommand("UPDATE test_status SET tsc_worklistno = @workno, wlc_slno = @slno WHERE mh_code = @ho AND ou_code = @ou AND wg_code = @wg " &
                                                    "AND tsc_pdcodesub = @sub AND bmc_slno = @bill AND bmc_cnt = @cnt AND tsc_pdcode = @pd AND tsc_worklistno IS NULL", con, trans)
                            ' BillDetailSerial is text and is converted to an integer here; text
                            ' that is not a number throws and ends in the Catch.
                            cmd.Parameters.AddRange({New NpgsqlParameter("workno", objInfo.WorkNum), New NpgsqlParameter("slno", objDto.SerialNo), New NpgsqlParameter("ho", strHoCode),
                                                     New NpgsqlParameter("ou", strOutletCode), New NpgsqlParameter("wg", objInfo.WorkGroupCode), New NpgsqlParameter("sub", objInfo.SubProcedure),
                                                     New NpgsqlParameter("bill", objInfo.BillSerail), New NpgsqlParameter("cnt", CInt(objInfo.BillDetailSerial)), New NpgsqlParameter("pd", objInfo.ProcedureGroup)})
                            ' Zero or several matched rows end the method. Leaving the Using
                            ' blocks without Commit disposes the transaction uncommitted, so the
                            ' header and the earlier updates are rolled back.
                            If cmd.ExecuteNonQuery() <> 1 Then Return False
                        Next
                        ' The last number is set to intToNo rather than increased, so after the
                        ' commit the group holds exactly the caller's value. Exactly one work
                        ' group row must match.
                        cmd = New NpgsqlCommand("UPDATE m_workgroup SET wgn_lastno = @to WHERE mh_code = @ho AND ou_code = @ou AND wg_code = @wg", con, trans)
                        cmd.Parameters.AddRange({New NpgsqlParameter("to", intToNo), New NpgsqlParameter("ho", strHoCode), New NpgsqlParameter("ou", strOutletCode), New NpgsqlParameter("wg", strWorkGroup)})
                        If cmd.ExecuteNonQuery() <> 1 Then Return False
                        trans.Commit()
                        Return True
                    End Using
                End Using
            Catch ex As Exception
                ' Any exception is logged and gives False; disposal of the uncommitted transaction
                ' rolls back whatever was written.
                objDB.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message, ex, "", "")
                Return False
            End Try
        End Function

#End Region

#Region "Printing"

        ''' <summary>
        ''' One row per batch made in the date range for the work group; strSearchText is a ready
        ''' condition on the aliases WG (worklist) and T (test_status).
        ''' </summary>
        Public Function GetBatchesForPrintSelection(ByVal strHoCode As String, ByVal dtFrom As Date, ByVal dtTo As Date, ByVal strWorkGroup As String, ByVal strTestCode As String, ByVal strSearchText As String) As DataTable
            ' Joining test_status and m_procedure keeps only batches with at least one test whose
            ' sub procedure exists. string_agg with DISTINCT folds the batch's procedure groups,
            ' their codes and the test names into one text each.
            Dim strSQL As String = "SELECT wg.wld_date, wg.wlc_slno, w.wgc_desc, wg.wlc_wgcode, string_agg(DISTINCT pg.pgc_desc, ', ') AS pgc_desc, string_agg(DISTINCT pg.pg_code, ',') AS pg_code, " &
                "string_agg(DISTINCT sd.pdc_desc, ', ') AS testname, wg.wlc_worklistnofrom, wg.wlc_worklistnoto, u.usc_name, wg.us_code " &
                "FROM worklist wg JOIN test_status t ON t.mh_code = wg.mh_code AND t.wlc_slno = wg.wlc_slno JOIN m_workgroup w ON w.wg_code = wg.wlc_wgcode JOIN m_procedure sd ON sd.pd_code = t.tsc_pdcodesub " &
                "LEFT JOIN m_procgroup pg ON pg.pg_code = sd.pg_code LEFT JOIN m_user u ON u.us_code = wg.us_code " &
                "WHERE wg.mh_code = @ho AND wg.wld_date >= @from AND wg.wld_date < @to AND wg.wlc_wgcode = @wg"
            ' The range covers whole days. dtFrom at day 1, 10:30, and dtTo at day 3 give @from
            ' day 1 00:00 and @to day 4 00:00, so all of day 3 is included.
            Dim parameters As New List(Of NpgsqlParameter) From {New NpgsqlParameter("ho", strHoCode), New NpgsqlParameter("from", dtFrom.Date), New NpgsqlParameter("to", dtTo.Date.AddDays(1)), New NpgsqlParameter("wg", strWorkGroup)}
            If Len(strTestCode) > 0 Then
                ' With a test code, only batches holding that test remain, and the aggregated
                ' names shrink to that test.
                strSQL &= " AND t.tsc_pdcodesub = @test"
                parameters.Add(New NpgsqlParameter("test", strTestCode))
            End If
            ' strSearchText goes in as SQL text right after the work group condition, so it must
            ' be empty or begin with a space and AND. The GROUP BY lists every column that is not
            ' aggregated, giving one row per batch.
            strSQL &= strSearchText & " GROUP BY wg.wlc_slno, wg.wld_date, w.wgc_desc, wg.wlc_wgcode, wg.wlc_worklistnofrom, wg.wlc_worklistnoto, u.usc_name, wg.us_code ORDER BY wg.wld_date, wg.wlc_slno"
            Return Query(strSQL, parameters.ToArray)
        End Function

        ''' <summary>
        ''' The tests of the chosen batches (serials separated by commas), in work number order.
        ''' </summary>
        Public Function GetWorkListPrintingMatter(ByVal strHoCode As String, ByVal strOutletCode As String, ByVal strBatchSerials As String, ByVal strTestCode As String) As DataTable
            ' Serials are split on commas and trimmed, so "B1, B2" binds the text array {B1, B2}
            ' for ANY. No date range applies here.
            Dim parameters As New List(Of NpgsqlParameter) From {New NpgsqlParameter("ho", strHoCode), New NpgsqlParameter("ou", strOutletCode),
                                                                 New NpgsqlParameter("serials", strBatchSerials.Split(","c).Select(Function(s) s.Trim).ToArray)}
            Dim strWhere As String = "WHERE t.mh_code = @ho AND t.ou_code = @ou AND t.wlc_slno = ANY(@serials)"
            If Len(strTestCode) > 0 Then
                strWhere &= " AND t.tsc_pdcodesub = @test"
                parameters.Add(New NpgsqlParameter("test", strTestCode))
            End If
            ' Sorting by length first puts numbers with one prefix in numeric order. A9 (length 2)
            ' comes before A10 (length 3), where a plain text sort would put A10 first.
            Return TestList(strWhere & " ORDER BY length(t.tsc_worklistno), t.tsc_worklistno", parameters)
        End Function

#End Region

#Region "Status"

        ''' <summary>
        ''' Tests that have a work number, with their state; strStatusDate "W" applies the date range
        ''' to the work list date, anything else to the bill date.
        ''' </summary>
        Public Function GetLabResultStatusList(ByVal strHoCode As String, ByVal strOutletCode As String, ByVal dtFrom As Date, ByVal dtTo As Date, ByVal strWorkGroup As String, ByVal strIPOP As String,
                                               ByVal strResultType As String, ByVal strStatusDate As String, ByVal strProcedureGroups As String, ByVal strPatientType As String,
                                               ByVal strWorkListNo As String, ByVal strSampleNo As String, ByVal strPatientName As String, ByVal strTest As String, ByVal strBillNo As String,
                                               ByVal strIPNo As String, ByVal strPatientNumber As String) As DataTable
            Dim parameters As New List(Of NpgsqlParameter)
            ' With W the range applies to the batch date, otherwise to the bill date. Either way
            ' only tests with a work number are listed; an unknown or blank result type adds no
            ' state condition.
            Dim strWhere As String = LabFilter(parameters, strHoCode, strOutletCode, If(strStatusDate = "W", "wg.wld_date", "b.bmd_date"), dtFrom, dtTo) & " AND t.tsc_worklistno IS NOT NULL" &
                CommonFilters(parameters, strWorkGroup, strIPOP, strProcedureGroups, strPatientType) &
                SearchFilters(parameters, strWorkListNo, strSampleNo, strPatientName, strTest, strBillNo, strIPNo, strPatientNumber)
            Return TestList(strWhere & StateFilter(parameters, strResultType) & " ORDER BY t.smc_slno, t.tsc_worklistno", parameters)
        End Function

        ''' <summary>
        ''' strKind "SP": tests of collected samples not yet accepted; "WP": tests of accepted samples
        ''' that have no work number. The date range applies to the bill date.
        ''' </summary>
        Public Function GetSamplePendingForAcceptenceDetls(ByVal strHoCode As String, ByVal strOutletCode As String, ByVal dtFrom As Date, ByVal dtTo As Date, ByVal strWorkGroup As String, ByVal strIPOP As String,
                                                           ByVal strResultType As String, ByVal strStatusDate As String, ByVal strProcedureGroups As String, ByVal strPatientType As String,
                                                           ByVal strWorkListNo As String, ByVal strSampleNo As String, ByVal strPatientName As String, ByVal strTest As String, ByVal strBillNo As String,
                                                           ByVal strIPNo As String, ByVal strKind As String, ByVal strPatientNumber As String) As DataTable
            Dim parameters As New List(Of NpgsqlParameter)
            ' SP keeps tests whose sample is not accepted; any other kind is read as WP. A test
            ' with no sample row, or with a null accepted flag, meets neither condition, since a
            ' comparison with null is not true.
            Dim strWhere As String = LabFilter(parameters, strHoCode, strOutletCode, "b.bmd_date", dtFrom, dtTo) &
                If(strKind = "SP", " AND s.smc_accepted <> 'Y'", " AND s.smc_accepted = 'Y' AND t.tsc_worklistno IS NULL") &
                CommonFilters(parameters, strWorkGroup, strIPOP, strProcedureGroups, strPatientType) &
                SearchFilters(parameters, strWorkListNo, strSampleNo, strPatientName, strTest, strBillNo, strIPNo, strPatientNumber)
            Return TestList(strWhere & " ORDER BY t.smc_slno, t.bmc_cnt", parameters)
        End Function

#End Region

#Region "Right panel"

        ''' <summary>
        ''' The counts of the tests whose work list was made on the day.
        ''' </summary>
        Public Function GetRightDivValues(ByVal strHoCode As String, ByVal strOutletCode As String, ByVal dtDay As Date) As DataTable
            Dim parameters As New List(Of NpgsqlParameter)
            ' Without GROUP BY the aggregates give one row, with zeros for a day with no tests.
            ' Each test falls in exactly one of the three FILTER states. The string argument is
            ' built first, so LabFilter has filled the list before parameters.ToArray reads it.
            ' dtDay as both ends covers that one day of wg.wld_date.
            Return Query("SELECT count(DISTINCT t.wg_code) AS workgroups, count(*) FILTER (WHERE " & STATUS_RESULT & " = 'Result_Pending') AS resultpending, " &
                         "count(*) FILTER (WHERE " & STATUS_RESULT & " = 'Verification_Pending') AS verificationpending, count(*) FILTER (WHERE " & STATUS_RESULT & " = 'Verified') AS verified, " &
                         "count(*) FILTER (WHERE b.bmc_ipop = 'I') AS ips " & TEST_FROM & LabFilter(parameters, strHoCode, strOutletCode, "wg.wld_date", dtDay, dtDay), parameters.ToArray)
        End Function

        ''' <summary>
        ''' The tests behind one count of GetRightDivValues: strBase names it (ResultPending,
        ''' VerificationPending, Verified, IPs, OPs); any other name gives all the day's tests.
        ''' </summary>
        Public Function GetRightDivDetailTable(ByVal strHoCode As String, ByVal strOutletCode As String, ByVal dtDay As Date, ByVal strBase As String) As DataTable
            Dim parameters As New List(Of NpgsqlParameter)
            Dim strWhere As String = LabFilter(parameters, strHoCode, strOutletCode, "wg.wld_date", dtDay, dtDay)
            Select Case strBase
                Case "IPs"
                    strWhere &= " AND b.bmc_ipop = 'I'"
                Case "OPs"
                    strWhere &= " AND b.bmc_ipop = 'O'"
                Case Else
                    strWhere &= StateFilter(parameters, strBase)
            End Select
            ' The quoted aliases become the column headings. The bill date comes as day/month/year
            ' 12-hour text, and the status loses its underscores, so Verification_Pending becomes
            ' Verification Pending.
            Return Query("SELECT t.wg_code AS ""Work Group Code"", w.wgc_desc AS ""Work Group Name"", t.tsc_worklistno AS ""Worklist No"", h.mhc_alias AS ""Clinic"", " &
                         "t.smc_slno AS ""Sample No"", b.bm_no AS ""Bill No"", to_char(b.bmd_date, 'DD/MM/YYYY HH12:MI AM') AS ""Bill Date"", b.pt_no AS ""Patient No"", " &
                         "p.ptc_name AS ""Name"", b.ip_no AS ""IP No"", sd.pdc_desc AS ""Test"", replace(" & STATUS_RESULT & ", '_', ' ') AS ""Status"" " &
                         TEST_FROM & strWhere & " ORDER BY t.wg_code, t.tsc_worklistno", parameters.ToArray)
        End Function

#End Region

#Region "Query helpers"

        Private Function Query(ByVal strSQL As String, ByVal ParamArray parameters() As NpgsqlParameter) As DataTable
            ' Every failure is logged with its SQL text and becomes an empty table, so callers see
            ' the same result for an error as for no rows.
            Try
                Return objDB.GetDataTable(strSQL, parameters)
            Catch ex As Exception
                objDB.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " SQL : " & strSQL, ex, "", "")
                Return New DataTable
            End Try
        End Function

        Private Function TestList(ByVal strWhere As String, ByVal parameters As List(Of NpgsqlParameter)) As DataTable
            ' strWhere must begin with WHERE, as LabFilter's text and the literal in
            ' GetWorkListPrintingMatter do. The list must hold every @ name that strWhere uses.
            Return Query(TEST_COLUMNS & TEST_FROM & strWhere, parameters.ToArray)
        End Function

        ''' <summary>
        ''' The hospital and lab of the tests, and strDateColumn within the days dtFrom to dtTo.
        ''' </summary>
        Private Function LabFilter(ByVal parameters As List(Of NpgsqlParameter), ByVal strHoCode As String, ByVal strOutletCode As String, ByVal strDateColumn As String, ByVal dtFrom As Date, ByVal dtTo As Date) As String
            ' Adds the names ho, ou, from and to, so it runs once per query and other filters use
            ' other names. With dtFrom and dtTo both on day 5, the range runs from day 5 00:00 up
            ' to, not including, day 6 00:00.
            parameters.AddRange({New NpgsqlParameter("ho", strHoCode), New NpgsqlParameter("ou", strOutletCode), New NpgsqlParameter("from", dtFrom.Date), New NpgsqlParameter("to", dtTo.Date.AddDays(1))})
            Return "WHERE t.mh_code = @ho AND t.ou_code = @ou AND " & strDateColumn & " >= @from AND " & strDateColumn & " < @to"
        End Function

        ''' <summary>
        ''' The tests in the state that strName stands for (RESULT_STATES); any other name leaves them all.
        ''' </summary>
        Private Function StateFilter(ByVal parameters As List(Of NpgsqlParameter), ByVal strName As String) As String
            ' Convert.ToString turns Nothing into an empty string, which is no key. The lookup is
            ' case-sensitive, so rp adds no filter.
            If Not RESULT_STATES.ContainsKey(Convert.ToString(strName)) Then Return ""
            ' VP and VerificationPending both bind Verification_Pending, which is compared with
            ' the state expression.
            parameters.Add(New NpgsqlParameter("state", RESULT_STATES(strName)))
            Return " AND " & STATUS_RESULT & " = @state"
        End Function

        ''' <summary>
        ''' Work group, I/O, procedure groups (codes separated by commas) and patient type; a blank value
        ''' leaves its filter out.
        ''' </summary>
        Private Function CommonFilters(ByVal parameters As List(Of NpgsqlParameter), ByVal strWorkGroup As String, ByVal strIPOP As String, ByVal strProcedureGroups As String, ByVal strPatientType As String) As String
            Dim strWhere As String = ""
            If Len(strWorkGroup) > 0 Then
                strWhere &= " AND t.wg_code = @wg"
                parameters.Add(New NpgsqlParameter("wg", strWorkGroup))
            End If
            If Len(strIPOP) > 0 Then
                strWhere &= " AND b.bmc_ipop = @ipop"
                parameters.Add(New NpgsqlParameter("ipop", strIPOP))
            End If
            If Len(strProcedureGroups) > 0 Then
                strWhere &= " AND sd.pg_code = ANY(@pgs)"
                ' "PG1, PG2" is split and trimmed into the text array {PG1, PG2}, and ANY keeps
                ' tests whose procedure is in either group.
                parameters.Add(New NpgsqlParameter("pgs", strProcedureGroups.Split(","c).Select(Function(s) s.Trim).ToArray))
            End If
            If Len(strPatientType) > 0 Then
                strWhere &= " AND p.pt_typecode = @pttype"
                parameters.Add(New NpgsqlParameter("pttype", strPatientType))
            End If
            Return strWhere
        End Function

        ''' <summary>
        ''' The search boxes of the status view: names and tests by contained text, the rest exact.
        ''' </summary>
        Private Function SearchFilters(ByVal parameters As List(Of NpgsqlParameter), ByVal strWorkListNo As String, ByVal strSampleNo As String, ByVal strPatientName As String,
                                       ByVal strTest As String, ByVal strBillNo As String, ByVal strIPNo As String, ByVal strPatientNumber As String) As String
            Dim strWhere As String = ""
            ' Each row holds a condition and its value. The row index i names the parameter s0 to
            ' s6, so the @s number in each condition must equal its row's position.
            Dim searches As String(,) = {{"t.tsc_worklistno = @s0", strWorkListNo}, {"t.smc_slno = @s1", strSampleNo}, {"upper(p.ptc_name) LIKE '%' || upper(@s2) || '%'", strPatientName},
                                         {"upper(sd.pdc_desc) LIKE '%' || upper(@s3) || '%'", strTest}, {"b.bm_no = @s4", strBillNo}, {"b.ip_no = @s5", strIPNo}, {"b.pt_no = @s6", strPatientNumber}}
            For i As Integer = 0 To searches.GetUpperBound(0)
                ' Only filled boxes add a condition. With just a sample number and a name, the
                ' text gains the t.smc_slno and name conditions and binds s1 and s2.
                If Len(searches(i, 1)) > 0 Then
                    strWhere &= " AND " & searches(i, 0)
                    parameters.Add(New NpgsqlParameter("s" & i.ToString, searches(i, 1)))
                End If
            Next
            Return strWhere
        End Function

#End Region

    End Class

End Namespace
