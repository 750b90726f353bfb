Imports System.Configuration
Imports System.Globalization
Imports Npgsql

''' <summary>
''' Database access and the date helpers that the pages share. The connection string is the one
''' named LabResult in web.config.
''' </summary>
Public Class ClassDbFunctions

#Region "Database"

    ''' <summary>
    ''' Returns an opened connection; the caller owns it and must dispose of it, as GetDataTable
    ''' does with Using.
    ''' </summary>
    Public Function OpenConnection() As NpgsqlConnection
        Dim con As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("LabResult").ConnectionString)
        con.Open()
        Return con
    End Function

    ''' <summary>
    ''' Each call opens its own connection, binds the parameters to the @ names in strSQL and fills
    ''' a fresh table; any exception reaches the caller after the connection is disposed.
    ''' </summary>
    Public Function GetDataTable(ByVal strSQL As String, ByVal ParamArray parameters() As NpgsqlParameter) As DataTable
        Dim dt As New DataTable
        Using con As NpgsqlConnection = OpenConnection()
            Using cmd As New NpgsqlCommand(strSQL, con)
                cmd.Parameters.AddRange(parameters)
                Using da As New NpgsqlDataAdapter(cmd)
                    da.Fill(dt)
                End Using
            End Using
        End Using
        Return dt
    End Function

#End Region

#Region "Dates"

    ''' <summary>
    ''' Requires strDate, trimmed, to match strFormat exactly under the invariant culture; on
    ''' failure dtValue keeps its previous value. GetDateString with the same format gives text that
    ''' this reads back.
    ''' </summary>
    Public Function ConvertToDate(ByVal strDate As String, ByRef dtValue As Date, ByVal strFormat As String) As Boolean
        Dim dtParsed As Date
        If Date.TryParseExact(Convert.ToString(strDate).Trim, strFormat, CultureInfo.InvariantCulture, DateTimeStyles.None, dtParsed) Then
            dtValue = dtParsed
            Return True
        End If
        Return False
    End Function

    Public Function GetDateString(ByVal dtValue As Date, ByVal strFormat As String) As String
        Return dtValue.ToString(strFormat, CultureInfo.InvariantCulture)
    End Function

#End Region

End Class
