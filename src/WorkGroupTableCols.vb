' Holds one row of work group table values as twelve independent text properties. Each property
' reads and writes only its own private field, with no shared state, validation or conversion
' between them, so callers may set them in any order.
Imports CylazaFx40.Sysatro.CAS.Domain
Imports CylazaFx40.Sysatro.CAS.Core


''' <summary>
''' The class has only the implicit parameterless constructor, so every field stays Nothing until
''' its setter is called.
''' </summary>
Public Class WorkGroupTableCols

#Region "Properties"
    Private m_WorkGroupCode As String
    Private m_WorkGroupName As String
    Private m_WorklistNo As String
    Private m_Clinic As String
    Private m_SampleNo As String
    Private m_BillNo As String
    ''' <summary>
    ''' Bill date is kept as a String, so no date parsing or format check happens here; if compared,
    ''' it compares as text, so "10/01" orders before "9/30".
    ''' </summary>
    Private m_BillDate As String
    Private m_PatientNo As String
    Private m_Name As String
    Private m_IPNo As String
    Private m_Test As String
    ''' <summary>
    ''' Status accepts any text; no list of allowed values is enforced.
    ''' </summary>
    Private m_Status As String

    ''' <summary>
    ''' Each getter returns its field exactly as stored, and each setter stores the value without
    ''' trimming, so Nothing and "" pass through unchanged.
    ''' </summary>
    Public Property WorkGroupCode() As String
        Get
            Return m_WorkGroupCode
        End Get
        Set(ByVal Value As String)
            m_WorkGroupCode = Value
        End Set
    End Property
    Public Property WorkGroupName() As String
        Get
            Return m_WorkGroupName
        End Get
        Set(ByVal Value As String)
            m_WorkGroupName = Value
        End Set
    End Property
    Public Property WorklistNo() As String
        Get
            Return m_WorklistNo
        End Get
        Set(ByVal Value As String)
            m_WorklistNo = Value
        End Set
    End Property
    Public Property Clinic() As String
        Get
            Return m_Clinic
        End Get
        Set(ByVal Value As String)
            m_Clinic = Value
        End Set
    End Property
    Public Property SampleNo() As String
        Get
            Return m_SampleNo
        End Get
        Set(ByVal Value As String)
            m_SampleNo = Value
        End Set
    End Property
    Public Property BillNo() As String
        Get
            Return m_BillNo
        End Get
        Set(ByVal Value As String)
            m_BillNo = Value
        End Set
    End Property
    Public Property BillDate() As String
        Get
            Return m_BillDate
        End Get
        Set(ByVal Value As String)
            m_BillDate = Value
        End Set
    End Property
    Public Property PatientNo() As String
        Get
            Return m_PatientNo
        End Get
        Set(ByVal Value As String)
            m_PatientNo = Value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal Value As String)
            m_Name = Value
        End Set
    End Property
    Public Property IPNo() As String
        Get
            Return m_IPNo
        End Get
        Set(ByVal Value As String)
            m_IPNo = Value
        End Set
    End Property
    Public Property Test() As String
        Get
            Return m_Test
        End Get
        Set(ByVal Value As String)
            m_Test = Value
        End Set
    End Property
    ''' <summary>
    ''' Like the other properties, Status returns whatever was last assigned, or Nothing if it was
    ''' never set.
    ''' </summary>
    Public Property Status() As String
        Get
            Return m_Status
        End Get
        Set(ByVal Value As String)
            m_Status = Value
        End Set
    End Property
#End Region

End Class
