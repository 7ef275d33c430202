Namespace Global.GetWcfDataSet

    ''' <summary>
    ''' The GetWcfDataSet part's own class: the data and VIP calls that the store's service passes on,
    ''' worked on the store database. Both send modes reach the one database here, opened for each call.
    ''' </summary>
    Public Class AccWcfData
        Implements IDisposable

        Public Enum SendMode
            Local
            LanEnd
        End Enum

        Public Sub New(ByVal sIniFile As String)
            Me.New(sIniFile, SendMode.LanEnd)
        End Sub

        Public Sub New(ByVal sIniFile As String, ByVal eSendMode As SendMode)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        ''' <summary>
        ''' sSql goes to the database as plain text and no parameters are bound here, so any values
        ''' must already be in the statement; the tables are named from sTableNames before the set
        ''' is zipped.
        ''' </summary>
        Public Function GetZipDataSet(ByVal sSql As String, ByVal sTableNames As String()) As Byte()
            Return DsClass.ZipDataSet(New DbHelper().GetDataSet(sSql, sTableNames))
        End Function

        ''' <summary>
        ''' The single result table is named "Table", so a caller unzipping the reply finds it under
        ''' that name.
        ''' </summary>
        Public Function GetZipDataTable(ByVal sSql As String) As Byte()
            Return GetZipDataSet(sSql, {"Table"})
        End Function

        ''' <summary>
        ''' The connection comes from Open and is closed by the Using block even when the statement
        ''' throws.
        ''' </summary>
        Public Sub RunSql(ByVal sSql As String)
            Using myDb As Mydb = Open()
                Call New DbHelper().RunSqlIud(sSql, myDb.Connection)
            End Using
        End Sub

        ''' <summary>
        ''' The reply is the zipped set of rows that Store has just inserted, so the caller gets
        ''' back exactly what went into the database.
        ''' </summary>
        Public Function SendXsFromDream2(ByVal dZipSet As Byte(), ByVal sWcfInfo As String, ByVal sBz As String, ByVal sSc As String, ByVal sSkj As String, ByVal sGateway As String) As Byte()
            Return DsClass.ZipDataSet(Store(dZipSet))
        End Function

        ''' <summary>stores the exchange's rows; replies with the number of rows stored</summary>
        Public Function VipSubJfDh(ByVal sNo1 As String, ByVal sSkj As String, ByVal sSky As String, ByVal sNy As String, ByVal sOnlyid As String, ByVal oPara() As Byte, ByVal oSub() As Byte) As String
            ' Store merges oPara and oSub into one set, and the rows of all its tables are summed.
            ' For example, tables of 2 and 3 rows give "5".
            Return Store(oPara, oSub).Tables.Cast(Of DataTable).Sum(Function(dTab) dTab.Rows.Count).ToString
        End Function

        ''' <summary>
        ''' This works like VipSubJfDh, but it replies with the stored rows themselves rather than
        ''' their count.
        ''' </summary>
        Public Function VipJzSub(ByVal sNo1 As String, ByVal sSkj As String, ByVal sSky As String, ByVal sNy As String, ByVal sLsh As String, ByVal sOnlyid As String, ByVal oPara() As Byte, ByVal oSub() As Byte) As Byte()
            Return DsClass.ZipDataSet(Store(oPara, oSub))
        End Function

        ''' <summary>the card rows changed at or after sLastNy sLastTime; all of them in ALL mode or with no last date</summary>
        Public Function GetDataFromWcfDream2(ByVal sGetMode As String, ByVal sWcfInfo As String, ByVal sBz As String, ByVal sSc As String, ByVal sSkj As String, ByVal sMode As String, ByVal sLastNy As String, ByVal sLastTime As String, ByVal sParaVer As String, ByVal sStructureVer As String, ByVal sGateway As String) As Byte()
            ' The mode test ignores case, and a last date that is Nothing or blank counts as
            ' empty, so either case sends every card.
            If UCase(sMode) = "ALL" OrElse If(sLastNy, "").Trim = "" Then Return DsClass.ZipDataSet(Query("select * from card"))
            ' Dates and times are compared as text, which orders correctly in the "yyyy-MM-dd" and
            ' "HH:mm:ss" forms that ChangeCard stamps. For example, with last 2026-12-14 09:00:00,
            ' a card changed that day at 08:59:59 is left out, one changed at 09:00:00 is kept,
            ' and any card changed on 2026-12-15 is kept. @p0 is used twice but bound once.
            Return DsClass.ZipDataSet(Query("select * from card where chgdate > @p0 or (chgdate = @p0 and chgtime >= @p1)", sLastNy, sLastTime))
        End Function

        Public Function GetZVip(ByVal sScanMode As String, ByVal sNo1 As String, ByVal sSkj As String, ByVal sSky As String, ByVal sSeekMode As String, ByVal sSeekId As String) As Byte()
            ' The card is found by id alone. An unknown id gives an empty "card" table rather than
            ' an error, unlike FindCard.
            Return DsClass.ZipDataSet(Query("select * from card where id = @p0", sSeekId))
        End Function

        Public Function GetSeekZVip(ByVal sScanMode As String, ByVal sNo1 As String, ByVal sSkj As String, ByVal sSky As String, ByVal sSeekMode As String, ByVal sSeekId As String) As Byte()
            ' This gives the same reply as GetZVip.
            Return GetZVip(sScanMode, sNo1, sSkj, sSky, sSeekMode, sSeekId)
        End Function

        Public Function GetQVip(ByVal sScanMode As String, ByVal sNo1 As String, ByVal sSkj As String, ByVal sSky As String, ByVal sSeekMode As String, ByVal sSeekId As String) As Byte()
            ' This gives the same reply as GetZVip.
            Return GetZVip(sScanMode, sNo1, sSkj, sSky, sSeekMode, sSeekId)
        End Function

        Public Function GetSeekQVip(ByVal sScanMode As String, ByVal sNo1 As String, ByVal sSkj As String, ByVal sSky As String, ByVal sSeekMode As String, ByVal sSeekId As String) As Byte()
            ' This gives the same reply as GetZVip.
            Return GetZVip(sScanMode, sNo1, sSkj, sSky, sSeekMode, sSeekId)
        End Function

        ''' <summary>tops up card sId by nJe; returns the new balance</summary>
        Public Function VipFill(ByVal sMode As String, ByVal sNo1 As String, ByVal sSkj As String, ByVal sSky As String, ByVal sId As String, ByVal sPassword As String, ByVal nJe As Decimal, ByVal sInfo As String) As String
            ' FindCard throws if the card is missing or the password differs, and nothing is
            ' written in that case. There is no range check on nJe here, so a negative amount
            ' lowers the balance. For example, syje 100 with nJe 50 writes and returns 150.
            Dim nSyje As Decimal = CDec(FindCard(sId, True, sPassword)("syje")) + nJe
            ChangeCard(sId, "syje", nSyje)
            ' The invariant culture keeps "." as the decimal separator whatever the server's
            ' locale is.
            Return nSyje.ToString(Globalization.CultureInfo.InvariantCulture)
        End Function

        ''' <summary>takes nJe points off card sId; returns the card after the change</summary>
        Public Function VipJfDh(ByVal sMode As String, ByVal sNo1 As String, ByVal sSkj As String, ByVal sSky As String, ByVal sId As String, ByVal sPassword As String, ByVal nJe As Decimal, ByVal sInfo As String) As Byte()
            ' The deduction is computed before any write. For example, ljjf 500 less 120 stores
            ' 380.
            Dim nLjjf As Decimal = CDec(FindCard(sId, True, sPassword)("ljjf")) - nJe
            ' Taking off more points than the card holds, such as 600 from 500, throws before
            ' ChangeCard, so the card is left unchanged. Reaching exactly zero is allowed.
            If nLjjf < 0 Then Throw New ApplicationException("卡[" & sId & "]积分不足")
            ChangeCard(sId, "ljjf", nLjjf)
            ' The card is read again after the update, so the reply carries the new points and the
            ' new chgdate and chgtime.
            Return DsClass.ZipDataSet(Query("select * from card where id = @p0", sId))
        End Function

        Public Function changeVipPassword(ByVal sNo1 As String, ByVal sSkj As String, ByVal sSky As String, ByVal sCardId As String, ByVal sNewPassword As String, ByVal sGateway As String, ByVal sDogId As String, ByVal sInfo() As String) As String
            ' Only the card's existence is checked, not its old password, and a missing card
            ' throws before anything is written.
            FindCard(sCardId, False, Nothing)
            ChangeCard(sCardId, "kl", sNewPassword)
            Return sCardId
        End Function

        ''' <summary>
        ''' Each call gives a newly opened connection that the caller owns and must dispose. Every
        ''' caller here does so with Using.
        ''' </summary>
        Private Shared Function Open() As Mydb
            Dim myDb As New Mydb
            myDb.OpenDBConnection()
            Return myDb
        End Function

        ''' <summary>a command of sSql whose values @p0, @p1, ... are oValues</summary>
        Private Shared Function Command(ByVal myDb As Mydb, ByVal sSql As String, ByVal ParamArray oValues() As Object) As DbCommand
            ' The command is created on the caller's connection and does not own it, so disposing
            ' the command leaves the connection open.
            Dim cCommand As DbCommand = myDb.Connection.CreateCommand
            cCommand.CommandText = sSql
            For i As Integer = 0 To oValues.Length - 1
                Dim pValue As DbParameter = cCommand.CreateParameter
                ' Parameters are named by position, so the SQL must refer to the first value as
                ' @p0, the second as @p1, and so on.
                pValue.ParameterName = "@p" & i
                ' A Nothing value is sent as DBNull so that the parameter carries SQL NULL rather
                ' than being treated as unset.
                pValue.Value = If(oValues(i), DBNull.Value)
                cCommand.Parameters.Add(pValue)
            Next
            Return cCommand
        End Function

        ''' <summary>a DataSet holding the card rows the query finds</summary>
        Private Shared Function Query(ByVal sSql As String, ByVal ParamArray oValues() As Object) As DataSet
            Dim dSet As New DataSet
            ' The table is named "card" whatever the SQL selects. Every caller here queries the
            ' card table, and replies are read back under this name.
            Dim dTab As New DataTable("card")
            ' The Using statement disposes the reader, the command and then the connection, in
            ' reverse order. The rows are loaded before that, so the returned DataSet does not
            ' depend on the closed connection.
            Using myDb As Mydb = Open(), cCommand As DbCommand = Command(myDb, sSql, oValues), rReader As DbDataReader = cCommand.ExecuteReader()
                dTab.Load(rReader)
            End Using
            dSet.Tables.Add(dTab)
            Return dSet
        End Function

        Private Shared Function FindCard(ByVal sId As String, ByVal bCheckPassword As Boolean, ByVal sPassword As String) As DataRow
            Dim dCards As DataTable = Query("select * from card where id = @p0", sId).Tables(0)
            If dCards.Rows.Count = 0 Then Throw New ApplicationException("卡[" & sId & "]不存在")
            ' Passwords are compared as text, with a Nothing password counting as "". A card whose
            ' kl is empty therefore matches a Nothing password.
            If bCheckPassword AndAlso dCards.Rows(0)("kl").ToString <> If(sPassword, "") Then Throw New ApplicationException("卡[" & sId & "]密码错误")
            ' Only the first row is returned if several cards share the id.
            Return dCards.Rows(0)
        End Function

        ''' <summary>sets one field of card sId and stamps chgdate and chgtime</summary>
        Private Shared Sub ChangeCard(ByVal sId As String, ByVal sField As String, ByVal oValue As Object)
            ' sField is placed into the SQL text because a column name cannot be a parameter. The
            ' callers pass only the fixed names "syje", "ljjf" and "kl". The update does not check
            ' how many rows it changed, so the callers run FindCard first.
            Using myDb As Mydb = Open(), cCommand As DbCommand = Command(myDb, "update card set " & sField & " = @p0, chgdate = @p1, chgtime = @p2 where id = @p3",
                                                                          oValue, Format(Date.Now, "yyyy-MM-dd"), Format(Date.Now, "HH:mm:ss"), sId)
                cCommand.ExecuteNonQuery()
            End Using
        End Sub

        ''' <summary>every row of the zipped DataSets stored in the table of the same name; gives what was stored</summary>
        Private Shared Function Store(ByVal ParamArray bZips()() As Byte) As DataSet
            ' All inserts share one connection and no transaction wraps them. A failing insert
            ' throws out of the loops, and the rows inserted before it stay in the database.
            Dim dStored As New DataSet("Stored")
            Using myDb As Mydb = Open()
                For Each bZip As Byte() In bZips
                    For Each dTab As DataTable In DsClass.UnZipDataSet(bZip).Tables
                        ' Column names are bracket-quoted and values are bound by position.
                        ' ItemArray follows column order, so @pi fills column i. For example, a
                        ' table Xs with columns sc and ny gives "insert into [Xs] ([sc],[ny])
                        ' values (@p0,@p1)".
                        Dim sCols As String = String.Join(",", dTab.Columns.Cast(Of DataColumn).Select(Function(dCol) "[" & dCol.ColumnName & "]"))
                        Dim sValues As String = String.Join(",", Enumerable.Range(0, dTab.Columns.Count).Select(Function(i) "@p" & i))
                        For Each dRow As DataRow In dTab.Rows
                            ' The table name from the zipped set chooses the target table, so each
                            ' incoming table must match a database table of the same name and
                            ' columns.
                            Using cCommand As DbCommand = Command(myDb, "insert into [" & dTab.TableName & "] (" & sCols & ") values (" & sValues & ")", dRow.ItemArray)
                                cCommand.ExecuteNonQuery()
                            End Using
                        Next
                        ' Merge copies even an empty table's schema into the reply. Tables with
                        ' the same name from different zips end up as one table with the rows of
                        ' both.
                        dStored.Merge(dTab)
                    Next
                Next
            End Using
            Return dStored
        End Function
    End Class
End Namespace
