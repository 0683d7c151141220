Imports System.Configuration
Imports System.Data.Common
Imports System.Text.RegularExpressions

Namespace Marketing.AbsoluteCommon

    ''' <summary>
    ''' Data access for the pages: SQLite through the provider named in the "Marketing" connection string.
    ''' Rows are read into memory, so no connection stays open.
    ''' </summary>
    Public Class DB

        ''' <summary>
        ''' The named connection string supplies both the provider name, used with
        ''' DbProviderFactories, and the connection string itself. OpenConnection and GetTable read
        ''' it again on every call.
        ''' </summary>
        Private Shared ReadOnly Property Setting() As ConnectionStringSettings
            Get
                Return ConfigurationManager.ConnectionStrings("Marketing")
            End Get
        End Property

        ''' <summary>
        ''' Each call opens a new connection that the caller owns. GetTable and ExecuteSQL dispose
        ''' of it with Using before they return.
        ''' </summary>
        Private Shared Function OpenConnection() As DbConnection
            Dim con As DbConnection = DbProviderFactories.GetFactory(Setting.ProviderName).CreateConnection()
            con.ConnectionString = Setting.ConnectionString
            con.Open()
            Return con
        End Function

        ''' <summary>
        ''' Maps the Jet forms SQLite rejects, outside quoted literals: #date# to 'date',
        ''' [A.B] to [A].[B], the bare column name To to [To].
        ''' </summary>
        Public Shared Function ToSQLite(ByVal sql As String) As String
            ' Regex.Split keeps the captured group in its result. So even indexes hold text
            ' outside quotes and odd indexes hold the quoted literals, which the loop skips. For
            ' example, x=#d# AND y='#d#' splits into "x=#d# AND y=", "'#d#'" and an empty tail.
            ' Only the first part changes, to x='d' AND y=.
            Dim parts() As String = Regex.Split(sql, "('(?:[^']|'')*')")
            For i As Integer = 0 To parts.Length - 1 Step 2
                parts(i) = Regex.Replace(parts(i), "#([^#]*)#", "'$1'")
                parts(i) = Regex.Replace(parts(i), "\[(\w+)\.(\w+)\]", "[$1].[$2]")
                ' The match is case-sensitive and needs no word character or bracket on either
                ' side. So To becomes [To], while [To], Total and lowercase to stay as they are.
                parts(i) = Regex.Replace(parts(i), "(?<![\[\w])To(?![\]\w])", "[To]")
            Next
            Return String.Concat(parts)
        End Function

        Private Shared Function CreateCommand(ByVal con As DbConnection, ByVal sql As String, ByVal params() As Object) As DbCommand
            Dim cmd As DbCommand = con.CreateCommand()
            cmd.CommandText = ToSQLite(sql)
            For i As Integer = 0 To params.Length - 1
                Dim p As DbParameter = cmd.CreateParameter()
                p.ParameterName = "@p" & i
                p.Value = If(params(i), DBNull.Value)
                cmd.Parameters.Add(p)
            Next
            Return cmd
        End Function

        ''' <summary>
        ''' The table is filled while the connection is open and is returned after Using closes it,
        ''' so callers read rows with no connection held.
        ''' </summary>
        Public Shared Function GetTable(ByVal sql As String, ByVal ParamArray params() As Object) As DataTable
            Dim dt As New DataTable
            Using con As DbConnection = OpenConnection()
                Dim da As DbDataAdapter = DbProviderFactories.GetFactory(Setting.ProviderName).CreateDataAdapter()
                da.SelectCommand = CreateCommand(con, sql, params)
                da.Fill(dt)
            End Using
            Return dt
        End Function

        ''' <summary>
        ''' The reader walks a DataTable in memory, not a live query.
        ''' </summary>
        Public Shared Function GetRS(ByVal sql As String) As IDataReader
            Return GetTable(sql).CreateDataReader()
        End Function

        Public Shared Function GetDS(ByVal sql As String, ByVal cache As Boolean) As DataSet
            Dim ds As New DataSet
            ds.Tables.Add(GetTable(sql))
            Return ds
        End Function

        Public Shared Function ExecuteSQL(ByVal sql As String, ByVal ParamArray params() As Object) As Integer
            Using con As DbConnection = OpenConnection()
                Return CreateCommand(con, sql, params).ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>
        ''' NULL becomes an empty string, and any other value goes through ToString.
        ''' </summary>
        Public Shared Function RSField(ByVal rs As IDataReader, ByVal fieldName As String) As String
            Dim value As Object = rs(fieldName)
            Return If(IsDBNull(value), "", value.ToString())
        End Function

        Public Shared Function RowField(ByVal row As DataRow, ByVal fieldName As String) As String
            Dim value As Object = row(fieldName)
            Return If(IsDBNull(value), "", value.ToString())
        End Function

        ''' <summary>The column as a date in the site's date format, "" for NULL.</summary>
        Public Shared Function RSFieldDateTime(ByVal rs As IDataReader, ByVal fieldName As String) As String
            ' Each non-NULL value reads the DateFormat resource again through
            ' GetMarketingDateFormat, which costs one query per call.
            Dim value As Object = rs(fieldName)
            Return If(IsDBNull(value), "", Format(Convert.ToDateTime(value), MarketingLogic.GetMarketingDateFormat()))
        End Function

    End Class

End Namespace
