''' <summary>
''' Plays the store's service for one till: the till's identity, its sync data, two sales it
''' uploads, and a VIP top-up and look-up. The store database (Data/Cods.db) first gets one card.
''' </summary>
Module Program
    Sub Main()
        Using myDb As New Mydb
            myDb.OpenDBConnection()
            Dim cCommand As DbCommand = myDb.Connection.CreateCommand
            ' Deleting before inserting makes each run start from the same card, C0001 with
            ' balance 100, points 500 and password "123456". @id serves both statements.
            cCommand.CommandText = "delete from card where id = @id; insert into card (no1, id, mc, kl, syje, ljjf, chgdate, chgtime) values (@no1, @id, @mc, @kl, @syje, @ljjf, @chgdate, @chgtime)"
            For Each oPair In New Dictionary(Of String, Object) From {{"@no1", "0001"}, {"@id", "C0001"}, {"@mc", "张三"}, {"@kl", "123456"}, {"@syje", 100D}, {"@ljjf", 500D}, {"@chgdate", "2026-12-01"}, {"@chgtime", "08:00:00"}}
                Dim pValue As DbParameter = cCommand.CreateParameter
                pValue.ParameterName = oPair.Key : pValue.Value = oPair.Value
                cCommand.Parameters.Add(pValue)
            Next
            cCommand.ExecuteNonQuery()
        End Using

        ' The service object is given the till's store, till number and a blank last date before
        ' any request is made.
        Dim oService As New GetDataParaInfo With {.Sc = "0001", .Skj = "01", .Bz = "SC", .WcfMode = "LANEND", .Mode = "AUTO", .LastNy = "", .LastTime = "", .ParaVer = "", .StructureVer = ""}
        oService.MakeWcfInfo("WCF0001,WCF0001店,DOG01")
        oService.InitData()
        oService.ChangeMode()
        Dim dSet As New DataSet, bData As Byte() = Nothing
        oService.MakeStru_ParaTable(dSet, oService.Sc)
        oService.GetClientData(dSet, bData)
        For Each dTab As DataTable In oService.UnZipSDataSet(bData).Tables
            Console.WriteLine("sync " & dTab.TableName & ": " & dTab.Rows.Count & " rows")
        Next

        Dim dSales As New DataSet, dXs As New DataTable("Xs")
        ' The sixteen text columns come first and dssl and xsje last. Each Rows.Add follows that
        ' order, so the final two numbers are the quantity and the amount: 2 and 3 for the first
        ' sale, 1 and 25.5 for the second.
        For Each sCol In {"sc", "ny", "jqh", "sky", "spno", "spgg", "mc", "longmc", "cd", "dw", "ctime", "yyy", "onlyid", "chgdate", "chgtime", "chgmode"}
            dXs.Columns.Add(sCol, GetType(String))
        Next
        dXs.Columns.Add("dssl", GetType(Decimal)) : dXs.Columns.Add("xsje", GetType(Decimal))
        dXs.Rows.Add("0001", "2026-12-14", "01", "S01", "6901", "500ml", "矿泉水", "矿泉水", "", "瓶", "09:00:00", "", "X0001", "2026-12-14", "09:00:00", "N", 2D, 3D)
        dXs.Rows.Add("0001", "2026-12-14", "01", "S01", "6902", "1kg", "大米", "大米", "", "袋", "09:01:00", "", "X0002", "2026-12-14", "09:01:00", "N", 1D, 25.5D)
        dSales.Tables.Add(dXs)
        Dim dReply As DataSet = oService.UnZipSDataSet(oService.AcceptXs(oService.GetZipSDataSet(dSales), "0001", "01", "DOG01"))
        ' If the reply has no "ReturnTab" table, Tables returns Nothing and reading Rows throws.
        Console.WriteLine("sales accepted: " & dReply.Tables("ReturnTab").Rows.Count)

        ' The password must match the seeded kl of "123456". The seeded balance was 100.
        Console.WriteLine("top-up, new balance: " & oService.VipFill("CZ", "0001", "01", "S01", "C0001", "123456", 50D, "", ""))
        ' Rows(0) throws if the look-up returns no card.
        Dim dCard As DataRow = oService.UnZipSDataSet(oService.GetZVip("ID", "0001", "01", "S01", "ID", "C0001", "")).Tables(0).Rows(0)
        Console.WriteLine("look-up: " & dCard("id").ToString & " " & dCard("mc").ToString & " balance " & dCard("syje").ToString & " points " & dCard("ljjf").ToString)
    End Sub
End Module
