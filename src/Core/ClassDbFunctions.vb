Imports System.Configuration
Imports System.Data.Common
Imports System.Globalization

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' Database access through the provider and connection string that web.config names as "EMR".
    ''' </summary>
    Public Class ClassDbFunctions
        ''' <summary>
        ''' Runs a query whose values are the parameters @p0, @p1, ... in the order given.
        ''' </summary>
        Public Function GetDataTable(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
            ' The provider and connection string are read from configuration on every call, and
            ' each call opens a connection of its own that the Using blocks close again, even when
            ' the query throws.
            Dim setting As ConnectionStringSettings = ConfigurationManager.ConnectionStrings("EMR")
            Dim factory As DbProviderFactory = DbProviderFactories.GetFactory(setting.ProviderName)
            Using con As DbConnection = factory.CreateConnection()
                con.ConnectionString = setting.ConnectionString
                Using cmd As DbCommand = con.CreateCommand()
                    cmd.CommandText = sql
                    ' Parameters are named by position, so values(i) binds to @p{i}. A name used
                    ' twice in the SQL, such as @p1 in TestSite.AddSummary, takes the same value
                    ' both times. With no values, the SQL runs with no parameters at all.
                    For i As Integer = 0 To values.Length - 1
                        Dim param As DbParameter = cmd.CreateParameter()
                        param.ParameterName = "@p" & i
                        param.Value = values(i)
                        cmd.Parameters.Add(param)
                    Next
                    Dim dtbl As New DataTable
                    ' The connection is opened only after every parameter is attached, and it
                    ' stays open until the reader has been loaded into the table.
                    con.Open()
                    Using reader As DbDataReader = cmd.ExecuteReader()
                        ' Load copies every row and column of the result into the table. The tests
                        ' also send INSERT statements through this method and ignore the table.
                        dtbl.Load(reader)
                    End Using
                    Return dtbl
                End Using
            End Using
        End Function

        ''' <summary>
        ''' Parsing and formatting use the invariant culture, so the result does not depend on the
        ''' server's locale. For example, 2026-12-01 10:00:00 with "dd/MM/yyyy" gives "01/12/2026".
        ''' </summary>
        Public Function GetDateString(ByVal value As Object, ByVal format As String) As String
            Return Convert.ToDateTime(value, CultureInfo.InvariantCulture).ToString(format, CultureInfo.InvariantCulture)
        End Function
    End Class
End Namespace
