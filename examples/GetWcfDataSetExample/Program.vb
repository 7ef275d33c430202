''' <summary>
''' A caller of GetWcfDataSet: an ItemRow of the remote-access service written as XML through its
''' XmlSerializer base, and one card look-up through AccWcfData on the store database.
''' </summary>
Module Program
    Sub Main()
        Dim xSerializer As New System.Xml.Serialization.XmlSerializer(GetType(RAccess.XmlSerializer))
        Dim sXml As New IO.StringWriter
        xSerializer.Serialize(sXml, New RAccess.ItemRow With {.Name = "syje", .Value = 150.5D})
        Console.WriteLine(sXml.ToString)

        Using oData As New AccWcfData(AppDomain.CurrentDomain.SetupInformation.ApplicationBase & "\Setup.Ini")
            Dim dCards As DataTable = DsClass.UnZipDataSet(oData.GetZVip("ID", "0001", "01", "S01", "ID", "C0001")).Tables("card")
            Console.WriteLine("card C0001: " & dCards.Rows.Count & " row(s) in the store database")
        End Using
    End Sub
End Module
