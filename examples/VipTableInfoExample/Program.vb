''' <summary>A caller of VipTableInfo: a BC card row read from the database, one field changed, its SQL printed.</summary>
Module Program
    Sub Main()
        Dim dTab As New DataTable("BcCard")
        For Each sCol In {"no1", "ny", "sx", "id", "mc", "syje", "cs", "onlyid"}
            dTab.Columns.Add(sCol)
        Next
        Dim dRow As DataRow = dTab.Rows.Add("0001", "2026-12-14", 1, "C0001", "张三", 100, 3, "2026-12-14C00013")

        Dim oCard As New BcCardInfo
        oCard.Convert(dRow)
        oCard.syje.value = 80
        Console.WriteLine(oCard.UpdateString("ny,id,cs", ""))
        Console.WriteLine(oCard.InsertString(oCard.GetOnlyId, ""))
    End Sub
End Module
