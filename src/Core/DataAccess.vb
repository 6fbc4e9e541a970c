Imports System.Configuration
Imports Npgsql

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' Runs the BLLs' SQL on the database of the "Billing" connection string in Web.config.
    ''' </summary>
    Friend Module DataAccess
        ''' <summary>
        ''' Fills a DataTable from Sql, whose parameters @p0, @p1… take Values in order.
        ''' </summary>
        Friend Function GetDataTable(ByVal Sql As String, ByVal ParamArray Values() As Object) As DataTable
            Dim Dt As New DataTable
            Using Con As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("Billing").ConnectionString)
                Dim Cmd As New NpgsqlCommand(Sql, Con)
                For i As Integer = 0 To Values.Length - 1
                    Cmd.Parameters.AddWithValue("p" & i, If(Values(i), DBNull.Value))
                Next
                Dim Da As New NpgsqlDataAdapter(Cmd)
                Da.Fill(Dt)
            End Using
            Return Dt
        End Function
    End Module
End Namespace
