''' <summary>VipTableInfo as its callers use it: a record per table row, its SQL text and its change tracking.</summary>
Public Class VipTableInfoTests

    ''' <summary>
    ''' Builds a one-row BcCard table whose columns are all strings, because Columns.Add with only a
    ''' name makes a String column. The loading tests therefore check that the record turns "100"
    ''' into 100D. The row's key is ny 2026-12-14, id C0001, cs 3, and its onlyid X is used as the
    ''' update key.
    ''' </summary>
    Private Shared Function CardRow() As DataRow
        Dim dTab As New DataTable("BcCard")
        For Each sCol In {"no1", "ny", "sx", "id", "mc", "syje", "cs", "onlyid"}
            dTab.Columns.Add(sCol)
        Next
        ' Rows.Add returns the row it adds, so the row stays attached to dTab and writing back
        ' through Convert(record, row) still has typed columns to fill.
        Return dTab.Rows.Add("0001", "2026-12-14", 1, "C0001", "O'Neil", 100, 3, "X")
    End Function

    <Fact>
    Public Sub Insert_Stamps_Builds_Onlyid_Quotes_Strings_And_Names_BcCards_Columns()
        Dim oCard As New BcCardInfo
        ' Only ny, id, cs and mc are set. Every other column in the expected insert shows the
        ' field's default, such as no1 'ALL_', the zero amounts and ifdel 'N'.
        oCard.ny.value = "2026-12-14" : oCard.id.value = "C0001" : oCard.cs.value = 3 : oCard.mc.value = "卡"
        ' The expected onlyid is ny, id and cs run together: "2026-12-14" + "C0001" + "3" gives
        ' 2026-12-14C00013.
        Dim sSql As String = oCard.InsertString(oCard.GetOnlyId, "")
        Dim sToday As String = Format(Date.Now, "yyyy-MM-dd")
        Assert.StartsWith("Insert into  BcCard  (no1,ny,sx,id,mc,xz,syje,bcje,bchje,ctime,blr,czy,cs,ifdel,ifdelyy,onlyid,chgdate,chgtime,chgmode) Values ('ALL_','2026-12-14',0,'C0001','卡','',0,0,0,", sSql)
        ' The onlyid, today's chgdate and the time follow cs 3, with the time cut off by the
        ' closing quote check.
        Assert.Contains(",3,'N','无','2026-12-14C00013','" & sToday & "','", sSql)
        Assert.Equal("2026-12-14C00013", oCard.onlyid.value)
        ' Writing today's stamp into the insert text still leaves chgdate unmarked as changed.
        Assert.False(oCard.chgdate.isChanged)
        ' Passing "onlyid" as the second argument leaves the column list the same up to mc; only
        ' that prefix is checked.
        Assert.StartsWith("Insert into  BcCard  (no1,ny,sx,id,mc,", oCard.InsertString(oCard.GetOnlyId, "onlyid"))
    End Sub

    <Fact>
    Public Sub Update_Names_Only_Changed_Fields_With_The_Key_Where_Or_Nothing()
        Dim oCard As New BcCardInfo
        oCard.Convert(CardRow())
        ' Right after Convert no field is marked changed, so the text is empty rather than an
        ' Update with an empty Set.
        Assert.Equal("", oCard.UpdateString("ny,id,cs", "", False, False))
        oCard.syje.value = 80
        ' Only the changed syje goes into Set, bare because it is numeric. The key list "ny,id,cs"
        ' becomes "name = value" pairs joined by And, with text quoted and numbers bare.
        Assert.Equal("Update  BcCard  Set syje=80 Where ny = '2026-12-14' And id = 'C0001' And cs = 3", oCard.UpdateString("ny,id,cs", "", False, False))
        Assert.Equal("Update  BcCard  Set syje=80 Where onlyid = 'X'", oCard.UpdateString("onlyid", "", False, False))
        ' The six-argument overload takes a ready Set clause and Where clause and places them as
        ' given.
        Assert.Equal("Update  BcCard  Set mc='x' Where id='1'", oCard.UpdateString("mc='x'", "", "", "id='1'", False, False))
    End Sub

    <Fact>
    Public Sub Delete_And_Select_Text_Take_A_Clause_Or_Field_And_Value_Lists()
        Dim oCard As New BcCardInfo
        oCard.Convert(CardRow())
        Assert.Equal("Delete from BcCard  Where id='C0001'", oCard.DeleteString("id='C0001'"))
        ' A clause that already starts with " where" is used as it stands, which leaves two spaces
        ' and a lowercase where. Otherwise " Where " is added.
        Assert.Equal("Delete from BcCard  where id='C0001'", oCard.DeleteString(" where id='C0001'"))
        Assert.Equal("Select Top 1 * from BcCard  Where id='C0001'", oCard.GetOneString("*", "id='C0001'"))
        ' The field and value lists are paired by position, id with 'C0001' and cs with 3. The
        ' pairs are written without spaces around = and joined by And.
        Assert.Equal("Select Top 1 mc from BcCard  Where id='C0001' And cs=3", oCard.GetOneString("mc", "id,cs", "'C0001',3"))
        Assert.Equal("Select  * from BcCard  Where ny='2026-12-14'", oCard.GetMoreString("*", "ny", "'2026-12-14'"))
        ' An empty field list gives a select with no Where at all.
        Assert.Equal("Select  * from BcCard ", oCard.GetMoreString("*", ""))
        ' The existence check selects a constant 'Y' with Top 1 on the same ny, id and cs key.
        Assert.Equal("Select Top 1 'Y' from   BcCard  Where ny='2026-12-14' And id='C0001' And cs=3", oCard.CheckString())
        Assert.StartsWith("Insert into  BcCard  (", oCard.CheckNoHaveRun())
        oCard.mc.value = "新"
        Assert.StartsWith("Update  BcCard  Set mc='新',", oCard.CheckHaveRun())
        Assert.EndsWith(" Where ny = '2026-12-14' And id = 'C0001' And cs = 3", oCard.CheckHaveRun())
        oCard.id.value = "SX01"
        ' The Where uses the current id SX01, not the loaded C0001, so changing a key field moves
        ' which row the update hits.
        Assert.EndsWith(" Where ny = '2026-12-14' And id = 'SX01' And cs = 3", oCard.CheckHaveRun())
    End Sub

    <Fact>
    Public Sub Records_Load_From_Rows_And_ItemRows_And_Write_Back()
        Dim dRow As DataRow = CardRow()
        ' Convert returns the record itself, so loading can be chained onto New.
        Dim oCard As BcCardInfo = New BcCardInfo().Convert(dRow)
        Assert.Equal("C0001", oCard.id.value)
        Assert.Equal(100D, oCard.syje.value)
        Assert.Equal("2026-12-14", oCard.ny.value)
        ' Values loaded by Convert are not marked changed.
        Assert.False(oCard.syje.isChanged)

        ' Names are matched regardless of case (ID finds id), the text 55.5 becomes 55.5D, and a
        ' name with no field is skipped.
        Dim lRows As New ArrayList From {New ItemRow("ID", "C0002"), New ItemRow("syje", "55.5"), New ItemRow("nothere", 1)}
        oCard.Convert(lRows)
        Assert.Equal("C0002", oCard.id.value)
        Assert.Equal(55.5D, oCard.syje.value)
        ' Convert gives Nothing when the list is empty or when no entry names a field.
        Assert.Null(New BcCardInfo().Convert(New ArrayList))
        Assert.Null(New BcCardInfo().Convert(New ArrayList From {New ItemRow("nothere", 1)}))

        oCard.SetValue("MC", "李四")
        ' An unknown name is ignored without an exception.
        oCard.SetValue("nothere", "x")
        oCard.Convert(oCard, dRow)
        Assert.Equal("李四", dRow("mc"))
        ' Writing back into the string column stores syje as the text 55.5.
        Assert.Equal("55.5", dRow("syje"))

        Dim oCopy As New BcCardInfo
        oCopy.CopyValuesToMe(oCard)
        Assert.Equal("李四", oCopy.mc.value)
        Assert.Equal("C0002", oCopy.id.value)
    End Sub

    <Fact>
    Public Sub Changes_Are_Tracked_And_Reach_The_Records_Events()
        Dim oCard As New BcCardInfo
        Dim lSeen As New List(Of String)
        ' ValueChanging receives the value before the change and ValueChanged the value after it,
        ' so for mc the first sees the empty default and the second sees the new text.
        AddHandler oCard.ValueChanging, Sub(sField, oValue) lSeen.Add("ing:" & sField & "=" & oValue.ToString)
        AddHandler oCard.ValueChanged, Sub(sField, oValue) lSeen.Add("ed:" & sField & "=" & oValue.ToString)
        oCard.mc.value = "卡"
        Assert.Equal({"ing:mc=", "ed:mc=卡"}, lSeen)
        ' Until AcceptChanges the old value is still the default "".
        Assert.Equal("", oCard.getOldValue("mc"))
        oCard.AcceptChanges()
        Assert.Equal("卡", oCard.getOldValue("MC"))
        ' After AcceptChanges nothing is pending, so no update text is produced.
        Assert.Equal("", oCard.UpdateString("id", "", False, False))
    End Sub

    <Fact>
    Public Sub Clone_Is_Independent_And_ItemRows_Finds_By_Name_In_Any_Case()
        Dim oCard As New BcCardInfo
        oCard.mc.value = "原"
        Dim lSeen As New List(Of String)
        AddHandler oCard.ValueChanged, Sub(sField, oValue) lSeen.Add(sField)
        ' The clone has its own fields and no handlers, so changing it neither alters the original
        ' nor raises the original's event.
        Dim oClone As BcCardInfo = oCard.clone()
        oClone.mc.value = "新"
        Assert.Empty(lSeen)
        Assert.Equal("原", oCard.mc.value)
        Assert.Equal("新", oClone.mc.value)

        Dim lRows As New ItemRows
        lRows.ItemRow.Add(New ItemRow("Name", "a"))
        Assert.Equal("a", lRows.value("NAME"))
        ' Setting by name finds the entry in any case. Setting a name that has no entry adds
        ' nothing, so the list keeps one entry and reading that name gives Nothing.
        lRows.value("name") = "b"
        lRows.value("other") = "c"
        Assert.Equal("b", lRows(0))
        Assert.Null(lRows.value("other"))
        Assert.Single(lRows.ItemRow)
    End Sub

    <Fact>
    Public Sub InfoBase_Keeps_Its_Type_And_Quotes_For_Sql()
        ' The default passed as the third argument sets the field's kind: "" makes a quoted text
        ' field and 0 makes a numeric one.
        Dim oText As New InfoBase("mc", "mc", "", "名称")
        oText.value = "O'Neil"
        Assert.Equal("'O''Neil'", oText.toSqlString())
        oText.value = DBNull.Value
        Assert.Equal("''", oText.toSqlString())
        Dim oNumber As New InfoBase("cs", "cs", 0, "次数")
        ' A numeric field converts "12" to 12D on assignment, and Nothing reads back as "0" in
        ' SQL.
        oNumber.value = "12"
        Assert.Equal(12D, oNumber.value)
        oNumber.value = Nothing
        Assert.Equal("0", oNumber.toSqlString())
        Assert.Throws(Of InvalidCastException)(Sub() oNumber.value = "abc")
        ' Unlike toSqlString, which doubles the apostrophe, QuoteSqlValue drops it.
        Assert.Equal("'ONeil'", SharedTools.QuoteSqlValue("O'Neil"))
    End Sub

    <Fact>
    Public Sub Every_Field_Is_Read_And_Keyed_By_Its_Column_Name()
        Dim dTab As New DataTable
        ' A single row carries every column read by the five record types, so each record loads
        ' the fields it has and ignores the rest.
        For Each sCol In {"id", "pid", "cid", "indexid", "ny", "cs", "xfze", "czze", "ywbz", "tzl", "maxcz", "maxxf", "minxf", "picbz"}
            dTab.Columns.Add(sCol)
        Next
        Dim dRow As DataRow = dTab.Rows.Add("I1", "P1", "C1", 2, "2026-12-14", 4, 500, 600, "VIP", 0.1, 1000, 900, 1, "PFJ")
        ' The records are held As Object, so the calls below are late-bound and one loop body can
        ' drive five unrelated types.
        For Each oInfo As Object In {New ConsumeUpgradeInfo, New MemberUpgradeInfo, New StoredValueRecordInfo, New yw_czlimitInfo, New yw_hyjgInfo}
            oInfo.Convert(dRow)
            Assert.Equal("P1", oInfo.pid.value)
            Assert.Equal("C1", oInfo.cid.value)
            ' Each record's onlyid is expected to contain I1C12: id I1 and cid C1 run together,
            ' then a 2 from the row.
            Assert.Contains("I1C12", oInfo.InsertString(oInfo.GetOnlyId, ""))
            ' Turning "(" into a space and ",pid," into " pid," makes pid read " pid," wherever it
            ' sits in the column list, so the check is that cid follows pid directly.
            Assert.Contains(" pid,cid,", oInfo.InsertString(oInfo.GetOnlyId, "").Replace("(", " ").Replace(",pid,", " pid,"))
        Next
        Assert.Equal(500D, New ConsumeUpgradeInfo().Convert(dRow).xfze.value)
        Assert.Equal(600D, New MemberUpgradeInfo().Convert(dRow).czze.value)
        Assert.Equal(0.1D, New StoredValueRecordInfo().Convert(dRow).tzl.value)
        Assert.Equal(900D, New yw_czlimitInfo().Convert(dRow).maxxf.value)
        Assert.Equal("PFJ", New yw_hyjgInfo().Convert(dRow).picbz.value)
    End Sub
End Class
