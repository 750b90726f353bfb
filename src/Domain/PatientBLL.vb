Namespace Cylaza.Sysatro.CAS.Domain

    Public Class PatientBLL

        ''' <summary>
        ''' Patient numbers are stored as ten digits with leading zeros (m_patient.pt_no), so a typed
        ''' number is padded to that form. Other text is only trimmed and upper-cased.
        ''' </summary>
        Public Function PatientNumberConvert(ByVal strPatientNo As String) As String
            Dim strValue As String = Convert.ToString(strPatientNo).Trim.ToUpper
            If strValue.Length > 0 AndAlso strValue.Length <= 10 AndAlso strValue.All(AddressOf Char.IsDigit) Then
                Return strValue.PadLeft(10, "0"c)
            End If
            Return strValue
        End Function

    End Class

End Namespace
