Imports Npgsql

''' <summary>
''' A laboratory of its own for one test: hospital (3 back days), lab L, user, the work groups
''' BIOCHEMISTRY (prefix BC) and HAEMATOLOGY (HM), two procedure groups and three procedures,
''' under codes no other test uses. AddTest adds a patient, bill, sample and test.
''' </summary>
Public Class Lab
    Public ReadOnly Ho As String = "T" & Guid.NewGuid.ToString("N").Substring(0, 7).ToUpper
    Public ReadOnly Ou As String = "L"
    Private intCount As Integer
    Private Shared ReadOnly objRandom As New Random

    Public ReadOnly Property User As String
        Get
            Return Ho & "U"
        End Get
    End Property

    ''' <summary>Work group code: Wg("B") biochemistry, Wg("H") haematology.</summary>
    Public Function Wg(ByVal strKind As String) As String
        Return Ho & strKind
    End Function

    ''' <summary>Procedure code: Pd(1) glucose and Pd(2) creatinine (group C), Pd(3) blood count (group E).</summary>
    Public Function Pd(ByVal intNo As Integer) As String
        Return Ho & intNo.ToString
    End Function

    Public Sub New()
        Execute("INSERT INTO m_hospital VALUES (@h, 'Test Hospital ' || @h, 'TH', 'Test Road', 3);" &
                "INSERT INTO m_outlet VALUES (@h, 'L', 'Lab ' || @h);" &
                "INSERT INTO m_user VALUES (@h || 'U', 'test user');" &
                "INSERT INTO m_procgroup VALUES (@h || 'C', 'CHEMISTRY'), (@h || 'E', 'BLOOD');" &
                "INSERT INTO m_userprocgroup VALUES (@h || 'U', @h || 'C'), (@h || 'U', @h || 'E');" &
                "INSERT INTO m_procedure VALUES (@h || '1', @h, 'GLUCOSE', @h || 'C'), (@h || '2', @h, 'CREATININE', @h || 'C'), (@h || '3', @h, 'BLOOD COUNT', @h || 'E');" &
                "INSERT INTO m_workgroup VALUES (@h || 'H', @h, 'L', 'HAEMATOLOGY', 'HM', 0), (@h || 'B', @h, 'L', 'BIOCHEMISTRY', 'BC', 7);" &
                "INSERT INTO m_patienttype VALUES (@h, 'GN', 'General') ON CONFLICT DO NOTHING", "h", Ho)
    End Sub

    ''' <summary>
    ''' Adds one test billed on dtBill (today when Nothing) and returns its bill serial; with
    ''' strWorkNo the test is numbered in a batch of its own made on dtBatch (today when Nothing).
    ''' </summary>
    Public Function AddTest(Optional ByVal strIPOP As String = "O", Optional ByVal blnAccepted As Boolean = True, Optional ByVal strEmergency As String = "N",
                            Optional ByVal intSeq As Integer = 1, Optional ByVal strVip As String = "", Optional ByVal intPd As Integer = 1,
                            Optional ByVal strWg As String = "B", Optional ByVal dtBill As Date? = Nothing, Optional ByVal strEntered As String = "N",
                            Optional ByVal strChecked As String = "N", Optional ByVal strWorkNo As String = Nothing, Optional ByVal dtBatch As Date? = Nothing,
                            Optional ByVal strName As String = "PATIENT") As String
        intCount += 1
        Dim strKey As String = Ho & "-" & intCount.ToString
        Dim strPatient As String
        SyncLock objRandom
            strPatient = objRandom.Next(100000000, 999999999).ToString.PadLeft(10, "0"c)
        End SyncLock
        Execute("INSERT INTO m_patient VALUES (@pt, @name, 'F', 40, @h, @vip);" &
                "INSERT INTO ip_admission SELECT @key, @pt, 'B1', 'WARD 1' WHERE @ipop = 'I';" &
                "INSERT INTO bill_master VALUES (@key, @h, 'L', @key, @billdate, @ipop, @pt, CASE WHEN @ipop = 'I' THEN @key END, @seq, @emergency);" &
                "INSERT INTO sample VALUES (@key, @billdate, @accepted);" &
                "INSERT INTO worklist SELECT @key, @h, 'L', @h || @wg, 1, 1, @batchdate, @h || 'U' WHERE @workno IS NOT NULL;" &
                "INSERT INTO test_status VALUES (@h, 'L', @key, 1, @h || @pd, @h || @pd, @h || @wg, @key, @workno, CASE WHEN @workno IS NOT NULL THEN @key END, @entered, @checked, NULL)",
                "pt", strPatient, "name", strName, "h", Ho, "vip", strVip, "key", strKey, "ipop", strIPOP, "billdate", If(dtBill, Date.Now),
                "seq", intSeq, "emergency", strEmergency, "accepted", If(blnAccepted, "Y", "N"), "wg", strWg, "batchdate", If(dtBatch, Date.Now),
                "workno", If(CObj(strWorkNo), DBNull.Value), "pd", intPd.ToString, "entered", strEntered, "checked", strChecked)
        Return strKey
    End Function

    ''' <summary>Runs SQL with name/value pairs as parameters.</summary>
    Public Shared Function Execute(ByVal strSQL As String, ByVal ParamArray nameValues() As Object) As DataTable
        Dim parameters As New List(Of NpgsqlParameter)
        For i As Integer = 0 To nameValues.Length - 1 Step 2
            parameters.Add(If(IsDBNull(nameValues(i + 1)), New NpgsqlParameter(CStr(nameValues(i)), NpgsqlTypes.NpgsqlDbType.Text) With {.Value = DBNull.Value},
                              New NpgsqlParameter(CStr(nameValues(i)), nameValues(i + 1))))
        Next
        Return New ClassDbFunctions().GetDataTable(strSQL, parameters.ToArray)
    End Function
End Class
