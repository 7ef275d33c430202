' Stand-in for the outside library MicrocodeShared (GetS, Acctools, Lan, MicrocodeStrIoClass):
' the INI, text, ping and log helpers that WcfCodsV2 calls. INI work is handed on to
' ini-parser-netstandard, as in IniTools.

Namespace MicrocodeShared

    Public Class GetS
        Public Shared Function RIni(ByVal sFile As String, ByVal sSection As String, ByVal sKey As String, ByVal sDefault As String) As String
            Return IniTools.IniFile.Read(IniTools.IniFile.Load(sFile), sSection, sKey, sDefault)
        End Function

        Public Shared Sub WIni(ByVal sFile As String, ByVal sSection As String, ByVal sKey As String, ByVal sValue As String)
            Dim dData As IniData = IniTools.IniFile.Load(sFile)
            IniTools.IniFile.Write(dData, sSection, sKey, sValue)
            IniTools.IniFile.Save(sFile, dData)
        End Sub

        ''' <summary>the length with each character above U+00FF counted twice</summary>
        Public Shared Function HzLenV2(ByVal sText As String) As Integer
            If sText Is Nothing Then Return 0
            Return sText.Length + sText.Count(Function(c) AscW(c) > &HFF)
        End Function

        ''' <summary>text for a quoted SQL value: single quotes doubled, "" for Nothing or DBNull</summary>
        Public Shared Function CVT(ByVal oValue As Object) As String
            If oValue Is Nothing OrElse IsDBNull(oValue) Then Return ""
            Return CStr(oValue).Replace("'", "''")
        End Function

        ''' <summary>a bare SQL number: the value, or 0 where it is not numeric</summary>
        Public Shared Function CNT(ByVal oValue As Object) As String
            If oValue Is Nothing OrElse IsDBNull(oValue) OrElse Not IsNumeric(oValue) Then Return "0"
            Return CDec(oValue).ToString(Globalization.CultureInfo.InvariantCulture)
        End Function
    End Class

    Public Class Acctools
        ''' <summary>replaces every sFind in sText, ignoring case</summary>
        Public Shared Function ReplaceExp(ByVal sText As String, ByVal sFind As String, ByVal sReplacement As String) As String
            If sText Is Nothing Then Return ""
            Return Regex.Replace(sText, Regex.Escape(sFind), If(sReplacement, "").Replace("$", "$$"), RegexOptions.IgnoreCase)
        End Function

        ''' <summary>sValue is what follows the first sSeparator of sText, sDefault where there is none</summary>
        Public Shared Sub GetPv(ByVal sText As String, ByVal sDefault As String, ByRef sValue As String, ByVal sSeparator As String)
            Dim iAt As Integer = If(sText, "").IndexOf(sSeparator)
            sValue = If(iAt < 0, sDefault, sText.Substring(iAt + sSeparator.Length))
        End Sub

        ''' <summary>the structure (结构) and index (索引) tables of the named tables of the database</summary>
        Public Shared Function GetTableStrusAndIndexs(ByVal sTableNames As String, ByVal sMode As String) As DataSet
            Dim dRtn As New DataSet("STRU_AND_INDEX")
            Using myDb As New Dbhelpersqlserver.Mydb
                myDb.OpenDBConnection()
                Dim mStru As DataTable = Dbhelpersqlserver.SqliteStru.CreateStruTable
                Dim mIndex As DataTable = Dbhelpersqlserver.SqliteStru.CreateIndexTable
                For Each sTable As String In sTableNames.Split(","c)
                    If sMode.Contains("结构") Then Dbhelpersqlserver.SqliteStru.AddStru(myDb.Connection, sTable, mStru)
                    If sMode.Contains("索引") Then Dbhelpersqlserver.SqliteStru.AddIndex(myDb.Connection, sTable, mIndex)
                Next
                If sMode.Contains("结构") Then dRtn.Tables.Add(mStru)
                If sMode.Contains("索引") Then dRtn.Tables.Add(mIndex)
            End Using
            Return dRtn
        End Function
    End Class

    Public Class Lan
        ''' <summary>True when the host answers a ping</summary>
        Public Shared Function Ping(ByVal sHost As String) As Boolean
            Try
                Using pPing As New Net.NetworkInformation.Ping
                    Return pPing.Send(sHost, 1000).Status = Net.NetworkInformation.IPStatus.Success
                End Using
            Catch ex As Exception
                Return False
            End Try
        End Function
    End Class

    Public Class MicrocodeStrIoClass
        Private Shared ReadOnly oLock As New Object

        ''' <summary>appends a time-stamped line to Log/{sKind}.log beside the program</summary>
        Public Shared Sub WriteFile(ByVal sText As String, ByVal sKind As String)
            Append(sKind & ".log", sText)
        End Sub

        ''' <summary>the same for the sales log, Log/Xs_{sKind}.log</summary>
        Public Shared Sub WriteFile_Xs(ByVal sText As String, ByVal sKind As String)
            Append("Xs_" & sKind & ".log", sText)
        End Sub

        Private Shared Sub Append(ByVal sName As String, ByVal sText As String)
            Dim sDir As String = IO.Path.Combine(AppDomain.CurrentDomain.SetupInformation.ApplicationBase, "Log")
            SyncLock oLock
                IO.Directory.CreateDirectory(sDir)
                IO.File.AppendAllText(IO.Path.Combine(sDir, sName), Format(Date.Now, "yyyy-MM-dd HH:mm:ss") & " " & sText & Environment.NewLine)
            End SyncLock
        End Sub
    End Class
End Namespace
