Namespace Cylaza.Sysatro.CAS.Domain

    ''' <summary>
    ''' One batch of work numbers: the hospital, the batch serial, the user and its rows.
    ''' </summary>
    Public Class LabResultWorkListDto
        Public Property MHcode As String
        Public Property SerialNo As String
        Public Property UserCode As String
        Public Property WorkNumList As List(Of LabResultWorkListInfo)
    End Class

    ''' <summary>
    ''' One test of a batch and the work number it gets. ProcedureGroup holds the test's main
    ''' procedure code, as the work list page sends it.
    ''' </summary>
    Public Class LabResultWorkListInfo
        Public Property WorkGroupCode As String
        Public Property SubProcedure As String
        Public Property BillSerail As String
        Public Property BillDetailSerial As String
        Public Property ProcedureGroup As String
        Public Property WorkNum As String
    End Class

End Namespace
