' Stand-in for the outside library AccessShared on an Access file: Path and DbName name a
' SQLite file, read as Dbhelpersqlserver's stand-in reads its database.

Namespace AccessShared

    Public Class AccessShared
        Public Property Path As String
        Public Property DbName As String

        Public Function GetDataSet(ByVal sSql As String, ByVal sTableNames As String()) As DataSet
            Using myDb As Dbhelpersqlserver.Mydb = Open()
                Return Dbhelpersqlserver.DbHelper.GetDataSet(myDb.Connection, sSql, sTableNames)
            End Using
        End Function

        Public Function CreateIndexTableLikeSql() As DataTable
            Return Dbhelpersqlserver.SqliteStru.CreateIndexTable
        End Function

        Public Function CreateStruTableLikeSql() As DataTable
            Return Dbhelpersqlserver.SqliteStru.CreateStruTable
        End Function

        Public Sub MakeIndexLikeSql(ByVal sTable As String, ByVal mInto As DataTable)
            Using myDb As Dbhelpersqlserver.Mydb = Open()
                Dbhelpersqlserver.SqliteStru.AddIndex(myDb.Connection, sTable, mInto)
            End Using
        End Sub

        Public Sub MakeStruTableLikeSql(ByVal sTable As String, ByVal mInto As DataTable)
            Using myDb As Dbhelpersqlserver.Mydb = Open()
                Dbhelpersqlserver.SqliteStru.AddStru(myDb.Connection, sTable, mInto)
            End Using
        End Sub

        Private Function Open() As Dbhelpersqlserver.Mydb
            Dim myDb As New Dbhelpersqlserver.Mydb("Data Source=" & (Path & DbName).Replace("\"c, IO.Path.DirectorySeparatorChar))
            myDb.OpenDBConnection()
            Return myDb
        End Function
    End Class
End Namespace
