Namespace QW

    ''' <summary>
    ''' The QuoteWerks documents database: SQL Server when the edition is on SQL, else Docs.mdb in
    ''' the server folder through the provider named by the appSettings key QWDocumentsProvider
    ''' (System.Data.OleDb when unset). Filter values become parameters of the next GetDataset.
    ''' </summary>
    Public Class Database
        Private ReadOnly bIsOnSQL As Boolean
        Private ReadOnly sServer As String
        Private ReadOnly sLogon As String
        Private ReadOnly sPassword As String
        Private ReadOnly sName As String
        Private ReadOnly sTimeout As String
        Private ReadOnly values As New List(Of String)

        Public Sub New(ByVal edition As String, ByVal isOnSQL As Boolean, ByVal server As String, ByVal logon As String, ByVal password As String, ByVal name As String, ByVal owner As String, ByVal timeout As String)
            bIsOnSQL = isOnSQL
            sServer = server
            sLogon = logon
            sPassword = password
            sName = name
            sTimeout = timeout
        End Sub

        ''' <summary>
        ''' "field LIKE @pN" for Contains, Begins With and Ends With, the value wrapped in % as the
        ''' type says; "field = @pN" for Equal To or when the field has no filter type.
        ''' </summary>
        Public Function GetSQLExpression(ByVal filter As Boolean, ByVal filterType As String, ByVal field As String, ByVal value As String) As String
            Dim sOperator As String = " LIKE "
            Select Case If(filter, filterType, "")
                Case "Contains"
                    value = "%" & value & "%"
                Case "Begins With"
                    value = value & "%"
                Case "Ends With"
                    value = "%" & value
                Case Else
                    sOperator = " = "
            End Select
            values.Add(value)
            Return field & sOperator & "@p" & (values.Count - 1)
        End Function

        ''' <summary>Fills a new DataSet with one table from the SQL, its parameters bound.</summary>
        Public Function GetDataset(ByRef ds As DataSet, ByVal file As String, ByVal table As String, ByVal sql As String) As Boolean
            Dim factory As DbProviderFactory
            Dim sConnection As String
            If bIsOnSQL Then
                factory = SqlClient.SqlClientFactory.Instance
                sConnection = "Server=" & sServer & ";Database=" & sName & ";User Id=" & sLogon & ";Password=" & sPassword
            Else
                factory = DbProviderFactories.GetFactory(If(ConfigurationManager.AppSettings("QWDocumentsProvider"), "System.Data.OleDb"))
                sConnection = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path.Combine(sServer, file)
            End If
            Using con As DbConnection = factory.CreateConnection()
                con.ConnectionString = sConnection
                Using cmd As DbCommand = con.CreateCommand()
                    cmd.CommandText = sql
                    cmd.CommandTimeout = Val(sTimeout)
                    For i As Integer = 0 To values.Count - 1
                        Dim param As DbParameter = cmd.CreateParameter()
                        param.ParameterName = "@p" & i
                        param.Value = values(i)
                        cmd.Parameters.Add(param)
                    Next
                    Dim adapter As DbDataAdapter = factory.CreateDataAdapter()
                    adapter.SelectCommand = cmd
                    ds = New DataSet
                    adapter.Fill(ds, table)
                End Using
            End Using
            Return True
        End Function

    End Class

End Namespace
