' Stand-in for the outside library Dbhelpersqlserver (Mydb, DbHelper) on SQL Server: the same
' calls on a SQLite file through Mono's Mono.Data.Sqlite. The SQL Server forms that the callers
' write (select top N, with(nolock), a+b joining two columns) are turned into SQLite's first.

Namespace Dbhelpersqlserver

    Public Class Mydb
        Implements IDisposable
        Private ReadOnly _ConnectionString As String
        Private ReadOnly _IsDefault As Boolean
        Private _Connection As SqliteConnection

        ''' <summary>the default database, Data/Cods.db beside the program</summary>
        Public Sub New()
            Me.New("Data Source=" & IO.Path.Combine(AppDomain.CurrentDomain.SetupInformation.ApplicationBase, "Data", "Cods.db"))
            _IsDefault = True
        End Sub

        Public Sub New(ByVal sConnectionString As String)
            _ConnectionString = sConnectionString
        End Sub

        Public ReadOnly Property Connection As DbConnection
            Get
                Return _Connection
            End Get
        End Property

        ''' <summary>opens the connection; the default database is created with the tables the service uses</summary>
        Public Sub OpenDBConnection()
            If _Connection Is Nothing Then _Connection = New SqliteConnection(_ConnectionString)
            If _Connection.State = ConnectionState.Open Then Exit Sub
            If _IsDefault Then IO.Directory.CreateDirectory(IO.Path.Combine(AppDomain.CurrentDomain.SetupInformation.ApplicationBase, "Data"))
            _Connection.Open()
            If _IsDefault Then
                Call New DbHelper().RunSqlIud("create table if not exists card (no1 text, id text, mc text, dh text, kl text, syje decimal(18,2), ljjf decimal(18,2), onlyid text, chgdate text, chgtime text);" &
                    "create table if not exists Xs (sc text, ny text, jqh text, sky text, spno text, spgg text, mc text, longmc text, cd text, dw text, dssl decimal(18,3), xsje decimal(18,2), ctime text, yyy text, onlyid text, chgdate text, chgtime text, chgmode text);" &
                    "create table if not exists xsSkjEnd (xsny text, xsonlyid text, ctime text, ask text, askid text, jqh text, sky text, chgdate text, chgtime text, onlyid text, xsny_h text);" &
                    "create table if not exists skyworktime (ny text, ctime text, sc text, jqh text, sky text, skymc text, chgdate text, chgtime text, chgmode text, onlyid text, note text, serverdate text, servertime text);" &
                    "create table if not exists Bccard (no1 text, ny text, sx int, id text, mc text, xz text, syje decimal(18,2), bcje decimal(18,2), bchje decimal(18,2), ctime text, blr text, czy text, cs int, ifdel text, ifdelyy text, onlyid text, chgdate text, chgtime text, chgmode text, mid text, serverdate text, servertime text, bindingmode text, bindingstring text)", _Connection)
            End If
        End Sub

        Public Sub CloseDBConnection()
            If _Connection IsNot Nothing Then _Connection.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If _Connection IsNot Nothing Then _Connection.Dispose()
            _Connection = Nothing
        End Sub
    End Class

    Public Class DbHelper
        Public Function RunSqlIud(ByVal sSql As String, ByVal dCon As DbConnection) As Integer
            Using cCommand As DbCommand = dCon.CreateCommand
                cCommand.CommandText = ToSqlite(sSql)
                Return cCommand.ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>the first value of the query as text, "" when there is none</summary>
        Public Function RunOneOne(ByVal sSql As String, ByVal dCon As DbConnection, ByVal sMode As String) As String
            Using cCommand As DbCommand = dCon.CreateCommand
                cCommand.CommandText = ToSqlite(sSql)
                Dim oValue As Object = cCommand.ExecuteScalar()
                If oValue Is Nothing OrElse IsDBNull(oValue) Then Return ""
                Return oValue.ToString
            End Using
        End Function

        Public Function RunOneOne(ByVal sSql As String, ByVal sMode As String) As String
            Using myDb As New Mydb
                myDb.OpenDBConnection()
                Return RunOneOne(sSql, myDb.Connection, sMode)
            End Using
        End Function

        ''' <summary>runs sHaveRun where sCheck finds a row ("HAVERUN"), else sNoHaveRun ("NOHAVERUN"); the error's message where a statement fails</summary>
        Public Function CheckAndRunV2(ByVal sCheck As String, ByVal sHaveRun As String, ByVal sNoHaveRun As String, ByVal dCon As DbConnection) As String
            Try
                If RunOneOne(sCheck, dCon, "V") <> "" Then
                    If sHaveRun <> "" Then RunSqlIud(sHaveRun, dCon)
                    Return "HAVERUN"
                End If
                RunSqlIud(sNoHaveRun, dCon)
                Return "NOHAVERUN"
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function

        ''' <summary>one table per statement of the batch, named in order</summary>
        Public Function GetDataSet(ByVal sSql As String, ByVal sTableNames As String()) As DataSet
            Using myDb As New Mydb
                myDb.OpenDBConnection()
                Return GetDataSet(myDb.Connection, sSql, sTableNames)
            End Using
        End Function

        Friend Shared Function GetDataSet(ByVal dCon As DbConnection, ByVal sSql As String, ByVal sTableNames As String()) As DataSet
            Dim dSet As New DataSet
            Dim lStatements As List(Of String) = Statements(sSql)
            For i As Integer = 0 To lStatements.Count - 1
                Using cCommand As DbCommand = dCon.CreateCommand
                    cCommand.CommandText = lStatements(i)
                    Dim dTab As New DataTable(If(i < sTableNames.Length, sTableNames(i), "Table" & i))
                    Using rReader As DbDataReader = cCommand.ExecuteReader()
                        dTab.Load(rReader)
                    End Using
                    dSet.Tables.Add(dTab)
                End Using
            Next
            Return dSet
        End Function

        Private Shared Function ToSqlite(ByVal sSql As String) As String
            Return String.Join(";", Statements(sSql))
        End Function

        ''' <summary>the statements of a batch in SQLite's form: top N as limit N, with(nolock) dropped, a+b between columns as a||b</summary>
        Private Shared Function Statements(ByVal sSql As String) As List(Of String)
            Dim lStatements As New List(Of String)
            For Each mStatement As Match In Regex.Matches(sSql, "(?:'(?:[^']|'')*'|[^;'])+")
                If mStatement.Value.Trim = "" Then Continue For
                ' A plus between two names becomes SQLite's ||, which always joins text, while SQL
                ' Server's + adds numeric columns: syje+bcje with 100 and 20 gives 120 there and
                ' '10020' here. Quoted literals are matched first and returned as they are, so a
                ' with(nolock) or a + inside a string stays unchanged.
                Dim sStatement As String = Regex.Replace(mStatement.Value, "('(?:[^']|'')*')|with\s*\(\s*nolock\s*\)|(?<=\b[A-Za-z_]\w*\s*)\+(?=\s*[A-Za-z_])",
                    Function(m) If(m.Groups(1).Success, m.Value, If(m.Value = "+", "||", "")), RegexOptions.IgnoreCase)
                ' Only a statement that starts with select top and a bare number is rewritten, so
                ' select top 5 * from card becomes select * from card limit 5. A top (5), or a top
                ' inside a subquery, passes through in SQL Server's form, which SQL Server accepts
                ' and SQLite does not.
                lStatements.Add(Regex.Replace(sStatement, "^\s*select\s+top\s+(\d+)\s+(.*)$", "select $2 limit $1", RegexOptions.IgnoreCase Or RegexOptions.Singleline))
            Next
            Return lStatements
        End Function
    End Class

    ''' <summary>the structure and index tables that the SQL Server tools give, read from a SQLite database</summary>
    Friend Class SqliteStru
        Friend Shared Function CreateStruTable() As DataTable
            Dim mStru As New DataTable("Stru")
            mStru.Columns.Add("table") : mStru.Columns.Add("column") : mStru.Columns.Add("type")
            Return mStru
        End Function

        Friend Shared Function CreateIndexTable() As DataTable
            Dim mIndex As New DataTable("Index")
            mIndex.Columns.Add("table") : mIndex.Columns.Add("index") : mIndex.Columns.Add("column")
            Return mIndex
        End Function

        Friend Shared Sub AddStru(ByVal dCon As DbConnection, ByVal sTable As String, ByVal mInto As DataTable)
            For Each dRow As DataRow In Pragma(dCon, "table_info", sTable).Rows
                mInto.Rows.Add(sTable, dRow("name"), dRow("type"))
            Next
        End Sub

        Friend Shared Sub AddIndex(ByVal dCon As DbConnection, ByVal sTable As String, ByVal mInto As DataTable)
            For Each dIndex As DataRow In Pragma(dCon, "index_list", sTable).Rows
                For Each dRow As DataRow In Pragma(dCon, "index_info", dIndex("name").ToString).Rows
                    mInto.Rows.Add(sTable, dIndex("name"), dRow("name"))
                Next
            Next
        End Sub

        Private Shared Function Pragma(ByVal dCon As DbConnection, ByVal sPragma As String, ByVal sName As String) As DataTable
            Return DbHelper.GetDataSet(dCon, "pragma " & sPragma & "(""" & sName.Replace("""", """""") & """)", {sPragma}).Tables(0)
        End Function
    End Class
End Namespace
