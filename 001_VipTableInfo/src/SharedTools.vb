Option Strict Off
Imports System.Reflection
''' <summary>
''' Builds SQL Insert, Update and Where text by string concatenation. Because Option Strict is Off,
''' the calls on objInfo (GetValue, GetOldValue, Tablename/TableName) are late-bound and resolved at
''' run time against whatever object is passed in. Other calls read public properties through
''' reflection instead.
''' </summary>
<Serializable()> Public Class SharedTools

    ''' <summary>
    ''' Splits a comma list of field names and trims each name. It reads each value through
    ''' objInfo.GetValue, formats it with ReturnValueSql and joins the pairs with " And ". For
    ''' example, "A, B" with A="x" and B=3 gives "A='x' And B=3".
    ''' </summary>
    Public Shared Function MakeOnlyidString(ByVal objInfo As Object, ByVal sOnlyid As String) As String
        Dim sOnlyidList() As String
        Dim ss As String = ""
        Dim ssValue As String = ""

        sOnlyidList = sOnlyid.Split(",")

        For Each ss In sOnlyidList
            ssValue = ssValue & Trim(ss) & "=" & ReturnValueSql(objInfo.GetValue(Trim(ss))) & " And "
        Next

        ' Split always yields at least one element, so the text is never empty here; the last five
        ' characters removed are the trailing " And ".
        If ssValue.Length > 0 Then ssValue = Mid(ssValue, 1, ssValue.Length - 5)

        Return ssValue
    End Function
    ''' <summary>
    ''' Columns follow the order returned by GetProperties, minus any name in sNoInsert
    ''' (case-insensitive). The value list is built in step, so column i always pairs with value i.
    ''' </summary>
    Public Shared Function MakeDbInsert(ByVal objInfo As Object, ByVal sOnlyid As String, ByVal sOnlyidList As String, ByVal sNoInsert As String) As String
        Dim sSql As String = ""
        Dim sValue As String
        Dim sValues As String = ""
        Dim o As PropertyInfo
        Dim oList() As PropertyInfo
        Dim sOnlyidValue As String = ""
        Dim bCheck As Boolean

        sOnlyidValue = ""
        oList = objInfo.GetType.GetProperties

        sSql = "Insert into " + objInfo.Tablename + " ("


        For Each o In oList
            bCheck = True
            If Not sNoInsert Is Nothing Then
                bCheck = CheckIU(o.Name, sNoInsert)
            End If

            If bCheck Then
                sSql = sSql & o.Name & ","
                sValue = ReturnValueSql(objInfo.GetValue(o.Name))

                If Not sOnlyidList Is Nothing Then
                    ' Values of the key properties are concatenated with no separator, in property
                    ' order rather than list order. For example, CODE="A1" and NO=7 give "A17".
                    ' The ONLYID value is held as a placeholder until the whole loop has run,
                    ' because key properties may come after ONLYID.
                    If CheckInString(UCase(sOnlyidList), UCase(o.Name), ",") Then sOnlyidValue = sOnlyidValue & NullToEmpty(objInfo.GetValue(o.Name)).ToString
                    If UCase(o.Name) = "ONLYID" Then sValue = "<ONLYID>"
                End If
                If Not sOnlyid Is Nothing Then
                    ' This runs after the placeholder line, so an explicit sOnlyid wins over the
                    ' composite key when both are supplied.
                    If UCase(o.Name) = "ONLYID" Then sValue = QuoteSqlValue(NullToEmpty(sOnlyid))
                End If

                sValues = sValues & sValue & ","

            End If
        Next

        ' Drops the trailing comma. This assumes at least one property passed the sNoInsert
        ' filter.
        sSql = Mid(sSql, 1, sSql.Length - 1)
        sValues = Mid(sValues, 1, sValues.Length - 1)

        sSql = sSql & ") Values (" & sValues & ")"


        If Not sOnlyidList Is Nothing Then
            ' The placeholder is swapped only now, once every key property has been read.
            sSql = Replace(sSql, "<ONLYID>", QuoteSqlValue(sOnlyidValue))
        End If

        Return sSql
    End Function

    ''' <summary>
    ''' Compares the pieces exactly and case-sensitively, with no trimming; callers uppercase both
    ''' sides first. Only the first character of sSplit is used as the separator.
    ''' </summary>
    Private Shared Function CheckInString(ByVal sString As String, ByVal sCheck As String, ByVal sSplit As String) As Boolean
        Dim bCheck As Boolean = False
        Dim ssList() As String
        Dim ss As String

        ssList = sString.Split(CChar(sSplit))

        For Each ss In ssList
            If sCheck = ss Then Return True
        Next

        Return False
    End Function


    ''' <summary>
    ''' Only properties whose SQL-formatted new value differs from GetOldValue, and that are not
    ''' listed in sNoUpDate, enter the Set clause. The Where fields use the new values.
    ''' </summary>
    Public Shared Function MakeDbUpdate(ByVal objInfo As Object, ByVal sUpdateString As String, ByVal sWhereFieldList As String, ByVal sNoUpDate As String, ByVal sWhereSql As String) As String
        Dim sSql As String = ""
        Dim o As PropertyInfo
        Dim oList() As PropertyInfo
        Dim sValue As String = ""
        Dim sNewValue As String = ""
        Dim sOldValue As String = ""
        Dim sWhere As String = ""
        Dim sFirst As String = ""
        Dim bCheck As Boolean = False
        Dim bCheckone As Boolean = False


        oList = objInfo.GetType.GetProperties

        sFirst = "Update " + objInfo.TableName + " Set "

        For Each o In oList

            sNewValue = ReturnValueSql(objInfo.GetValue(o.Name))
            sOldValue = ReturnValueSql(objInfo.GetOldValue(o.Name))

            ' Values are compared as formatted SQL text. For example, an old "abc" and a new "abc"
            ' both give "'abc'", so the column is skipped.
            If sNewValue = sOldValue Then
                bCheckone = False
            Else
                bCheckone = True
            End If


            If bCheckone Then
                If Not sNoUpDate Is Nothing Then
                    bCheckone = CheckIU(o.Name, sNoUpDate)
                End If
            End If

            If bCheckone Then
                bCheck = True

                sSql = sSql & o.Name & "=" & sNewValue & ","


            End If

            ' A listed key field joins the Where clause whether or not it changed, and it is
            ' matched on its new value.
            If CheckInString(UCase(sWhereFieldList), UCase(o.Name), ",") Then
                sWhere = sWhere & o.Name & " = " & sNewValue & " And "
            End If


        Next
        If sUpdateString Is Nothing Then

            If sSql.Length > 0 Then sSql = sFirst & Mid(sSql, 1, sSql.Length - 1)

        Else
            ' A caller-supplied Set text replaces the generated list, but the method still returns
            ' "" unless some column changed.
            sSql = sFirst & sUpdateString
        End If

        If Not sWhereSql Is Nothing Then
            ' For example, "ID=3" becomes " Where ID=3". Text already containing WHERE is used as
            ' given, and an empty string yields no Where clause.
            If Not UCase(sWhereSql).Contains("WHERE") And sWhereSql <> "" Then
                sWhere = " Where " & sWhereSql
            Else
                sWhere = sWhereSql
            End If

        Else
            If sWhere <> "" Then
                sWhere = " Where " & Mid(sWhere, 1, sWhere.Length - 5)

            End If
        End If

        ' bCheck is set only when at least one changed, non-excluded column was found; otherwise
        ' the caller gets an empty string.
        If bCheck = False Then
            Return ""
        Else

            sSql = sSql & sWhere

            Return sSql
        End If
    End Function

    ''' <summary>
    ''' Returns False when sName appears in the comma list, ignoring case. Insert and update use it
    ''' to exclude columns.
    ''' </summary>
    Private Shared Function CheckIU(ByVal sName As String, ByVal sNoInsertList As String) As Boolean
        Dim bCheck As Boolean = True
        If CheckInString(UCase(sNoInsertList), UCase(sName), ",") Then bCheck = False
        Return bCheck
    End Function

    ''' <summary>
    ''' Reads the property directly through reflection. It formats only String, Double and Decimal
    ''' property types; any other declared type yields "".
    ''' </summary>
    Public Shared Function ReturnValue(ByVal objInfo As Object, ByVal oP As PropertyInfo) As String
        Dim sValue As String = ""

        Select Case oP.PropertyType.ToString
            Case GetType(String).ToString
                sValue = QuoteSqlValue(NullToEmpty(oP.GetValue(objInfo, Nothing)))
            Case GetType(Double).ToString
                sValue = CNT(oP.GetValue(objInfo, Nothing))
            Case GetType(Decimal).ToString
                sValue = CNT(oP.GetValue(objInfo, Nothing))
        End Select
        Return sValue
    End Function
    ''' <summary>
    ''' Same type mapping as above, but applied to a supplied string value; Nothing gives "".
    ''' </summary>
    Public Shared Function ReturnValue(ByVal oP As PropertyInfo, ByVal sValue As String) As String
        If sValue Is Nothing Then Return ""
        Dim sValue2 As String = ""

        Select Case oP.PropertyType.ToString
            Case GetType(String).ToString
                sValue2 = QuoteSqlValue(NullToEmpty(sValue))
            Case GetType(Double).ToString
                sValue2 = CNT(sValue)
            Case GetType(Decimal).ToString
                sValue2 = CNT(sValue)
        End Select
        Return sValue2
    End Function
    ''' <summary>
    ''' Leaves strings unquoted. Any other type goes through CNT, so a non-numeric value such as a
    ''' Date becomes 0.
    ''' </summary>
    Public Shared Function ReturnValue(ByVal sValue As Object) As String
        If sValue Is Nothing Then Return ""
        Dim sValue2 As String = ""

        Select Case sValue.GetType.ToString
            Case GetType(String).ToString
                sValue2 = NullToEmpty(sValue)
            Case Else
                sValue2 = CNT(sValue)

        End Select
        Return sValue2
    End Function
    ''' <summary>
    ''' Quotes strings with QuoteSqlValue; non-strings pass through CNT. For example, "O'Neil" gives
    ''' "'ONeil'" and 3.5 gives "3.5". Nothing gives "".
    ''' </summary>
    Public Shared Function ReturnValueSql(ByVal sValue As Object) As String
        If sValue Is Nothing Then Return ""
        Dim sValue2 As String = ""

        Select Case sValue.GetType.ToString
            Case GetType(String).ToString
                sValue2 = QuoteSqlValue(NullToEmpty(sValue))
            Case Else
                sValue2 = CNT(sValue)

        End Select
        Return sValue2
    End Function
    ''' <summary>
    ''' Maps DBNull to "" for String properties and to 0D for every other type; non-null values are
    ''' returned unchanged.
    ''' </summary>
    Public Shared Function ReturnTypeValue(ByVal oP As PropertyInfo, ByVal oTypeValue As Object) As Object
        Dim ovalue As Object = oTypeValue
        Select Case oP.PropertyType.ToString
            Case GetType(String).ToString
                If IsDBNull(oTypeValue) Then ovalue = ""
            Case Else
                If IsDBNull(oTypeValue) Then ovalue = 0D
        End Select
        Return ovalue

    End Function


    Public Shared Function GetWhereByFields(ByVal objInfo As Object, ByVal sOnlyidList As String) As String
        Dim sSql As String = ""
        Dim o As PropertyInfo
        Dim oList() As PropertyInfo
        Dim sValue As String = ""
        Dim sWhere As String = ""

        oList = objInfo.GetType.GetProperties


        For Each o In oList
            ' Unlike MakeDbInsert, values here come from ReturnValue(objInfo, o), which reads the
            ' property itself rather than calling GetValue.
            If CheckInString(UCase(sOnlyidList), UCase(o.Name), ",") Then
                sSql = sSql & o.Name & "=" & ReturnValue(objInfo, o) & " And "
            End If
        Next

        If sSql.Length > 0 Then
            sSql = Mid(sSql, 1, sSql.Length - 5)
            sSql = " Where " & sSql
        End If

        Return sSql
    End Function
    ''' <summary>
    ''' Pairs the i-th field with the i-th value by position and inserts values verbatim, so callers
    ''' supply any quotes. For example, "A,B" with "'x',2" gives " Where A='x' And B=2". The
    ''' counters are Int16.
    ''' </summary>
    Public Shared Function GetSelectWhere(ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim i, ii As Int16
        Dim sWhereList, sWhere As String
        sWhere = ""
        sWhereList = ""
        i = 1
        ii = 0

        ii = getall(sFieldList, ",")

        While i <= ii
            sWhereList = sWhereList & Getstring(sFieldList, i, ",", "V") & "=" & Getstring(sValueList, i, ",", "V") & " And "
            i = i + 1
        End While
        If sWhereList.Length > 0 Then
            sWhere = Mid(sWhereList, 1, sWhereList.Length - 5)
            sWhere = " Where " & sWhere
        End If
        Return sWhere
    End Function
    ''' <summary>
    ''' Strips single quotes rather than doubling them, then wraps the result in quotes; Nothing
    ''' becomes "''".
    ''' </summary>
    Public Shared Function QuoteSqlValue(ByVal o As Object) As String
        Dim s As String
        If o Is Nothing Then s = "" Else s = CStr(o)
        s = "'" & Replace(s, "'", "") & "'"
        Return s
    End Function
    ''' <summary>
    ''' Turns DBNull or Nothing into ""; any other object is returned as is.
    ''' </summary>
    Public Shared Function NullToEmpty(ByVal sCheck As Object) As Object
        If IsDBNull(sCheck) Or IsNothing(sCheck) Then Return ""
        Return sCheck
    End Function
    ''' <summary>
    ''' Any non-numeric input, including DBNull and Nothing, returns the Integer 0. A numeric string
    ''' such as "12" is returned unchanged as a string.
    ''' </summary>
    Public Shared Function CNT(ByVal sCheck As Object) As Object
        If Not IsNumeric(sCheck) Then Return 0
        If IsDBNull(sCheck) Or IsNothing(sCheck) Then Return 0
        Return sCheck
    End Function

    ''' <summary>
    ''' Counts non-overlapping Cpart1…Cpart2 pairs, scanning left to right and ignoring case. For
    ''' example, "[a][b]" with "[" and "]" gives 2.
    ''' </summary>
    Private Shared Function GetAllPart(ByVal CString As String, ByVal Cpart1 As String, ByVal Cpart2 As String) As Integer
        Dim nn, c2, J1, J2 As Integer
        Dim D As Boolean
        GetAllPart = 0
        c2 = Len(CString) : J1 = Len(Cpart1) : J2 = Len(Cpart2)
        If InStr(1, CString, Cpart1, CompareMethod.Text) = 0 Or InStr(1, CString, Cpart2, CompareMethod.Text) = 0 Then
            GetAllPart = 0 : Exit Function
        End If
        nn = 1 : D = True
        While D = True
            nn = InStr(nn, CString, Cpart1, CompareMethod.Text) + J1
            ' InStr returns 0 on no match, so nn - J1 = 0 means no further opening delimiter was
            ' found.
            If nn - J1 = 0 Then D = False : Exit While
            nn = InStr(nn, CString, Cpart2, CompareMethod.Text) + J2
            If nn - J2 = 0 Then D = False : Exit While
            GetAllPart = GetAllPart + 1
        End While

    End Function
    ''' <summary>
    ''' Returns the text between the Nwz-th (1-based) delimiter pair, or Cdefault when there is no
    ''' such pair. For example, "[a][bc]" with Nwz=2 gives "bc".
    ''' </summary>
    Private Shared Function GetPartnew(ByVal CString As String, ByVal Nwz As Integer, ByVal Cpart1 As String, ByVal Cpart2 As String, ByVal Cdefault As String) As String
        Dim nn, i, c2, J1, J2, nn0, nn1 As Integer
        Dim D As Boolean
        GetPartnew = Cdefault
        i = 1
        c2 = Len(CString) : J1 = Len(Cpart1) : J2 = Len(Cpart2)

        If InStr(1, CString, Cpart1, CompareMethod.Text) = 0 Or InStr(1, CString, Cpart2, CompareMethod.Text) = 0 Then
            GetPartnew = Cdefault : Exit Function
        End If
        nn = 1 : D = True
        While D = True
            nn = InStr(nn, CString, Cpart1, CompareMethod.Text) + J1
            If nn - J1 = 0 Then D = False : Exit While
            nn0 = nn
            nn = InStr(nn, CString, Cpart2, CompareMethod.Text) + J2
            If nn - J2 = 0 Then D = False : Exit While
            nn1 = nn - J2
            ' The loop does not stop at the match; it keeps scanning, but only i = Nwz assigns the
            ' result.
            If i = Nwz Then GetPartnew = Mid(CString, nn0, nn1 - nn0)
            i = i + 1

        End While

    End Function


    '新加的取字符串分割符之间的
    Public Shared Function Getstring(ByVal CString As String, ByVal ntime As Integer, ByVal cen As String, ByVal nn As String) As String
        Dim index As Integer = 0
        ' The separator is first replaced with "@", so an "@" already in the text also splits a
        ' piece. ntime is 1-based.
        Dim ss As String() = Replace(CString, cen, "@").Split("@")

        Dim tmp As String = ""
        For Each tss As String In ss
            index = index + 1
            If index = ntime Then
                tmp = tss
                Exit For
            End If
        Next
        ' An empty or missing piece gives "" for "V", "0" for "N" and a fixed date string for "D";
        ' any other mode returns "". For example, ("a,,c", 2, ",", "N") gives "0".
        If tmp = "" Then
            If nn = "V" Then Return ""

            If nn = "N" Then Return "0"
            If nn = "D" Then Return "9999-12-01"
        End If
        Return tmp
    End Function
    Public Shared Function getall(ByVal CString As String, ByVal cset As String) As Integer
        If CString.Trim.Length <= 0 Then
            getall = 0
        Else

            ' Uses the same "@" substitution as Getstring, so the two agree on piece counts. For
            ' example, "a,b" and "a," both give 2; blank or whitespace text gives 0.
            Return Replace(CString, cset, "@").Split("@").Length
        End If
    End Function
End Class
