' Represents one row of the Yw_Items table as a set of InfoBase-wrapped fields, and builds the SQL
' text to read, insert, update, delete or check for that row. Every public property holds an
' InfoBase, and most helpers find a field by scanning the properties through reflection with a
' case-insensitive name match, so property names must match the column names. The constructors
' connect each field's change events to this object's ValueChanging and ValueChanged events. The
' insert and update builders first stamp chgdate/chgtime with the current time and rebuild onlyid
' from the key fields named by GetOnlyId, then pass the object to SharedTools to produce the
' statement. Convert loads values from a DataRow or a name/value list and marks them unchanged,
' while AcceptChanges copies current values into oldvalue.
Imports System
Imports System.Data.SqlClient
Imports System.Data
Imports System.Data.OleDb

<Serializable()> _
Public Class Yw_ItemsInfo


#Region "事件变更定义"

    ''' <summary>
    ''' NonSerialized keeps the event's subscriber list out of the binary stream that clone writes,
    ''' so a copy starts with no listeners.
    ''' </summary>
    <NonSerialized()> _
    Public Event ValueChanging(ByVal FieldName As String, ByVal value As Object)     '当某个属性值发生变化时触发
    ''' <summary>
    ''' Raised after a field's value changes, relayed from the field's own ValueChanged through
    ''' VChanged.
    ''' </summary>
    <NonSerialized()> _
    Public Event ValueChanged(ByVal FieldName As String, ByVal value As Object)     '当某个属性值发生变化时触发
#End Region

#Region "内部属性"

    ''' <summary>
    ''' Each column is an InfoBase created with the object, and all of them are found later only
    ''' through the matching public property, so a new column needs both a field and a property
    ''' whose name equals the column name in lower case.
    ''' </summary>
    Private _id As New InfoBase("id", "id", "", "id")
    Private _type As New InfoBase("type", "type", "", "type")
    Private _whouse As New InfoBase("whouse", "whouse", "BZ,TEMP", "whouse")
    Private _groupmain As New InfoBase("groupmain", "groupmain", "ALL", "groupmain")
    Private _ms As New InfoBase("ms", "ms", "", "ms")
    Private _valuedatatype As New InfoBase("valuedatatype", "valuedatatype", "V", "valuedatatype")
    Private _valuefield As New InfoBase("valuefield", "valuefield", "", "valuefield")
    Private _defaultvalue As New InfoBase("defaultvalue", "defaultvalue", "", "defaultvalue")
    Private _ifshowvalue As New InfoBase("ifshowvalue", "ifshowvalue", "Y", "ifshowvalue")
    Private _ifformat As New InfoBase("ifformat", "ifformat", "N", "ifformat")
    Private _valuems As New InfoBase("valuems", "valuems", "", "valuems")
    Private _value1datatype As New InfoBase("value1datatype", "value1datatype", "V", "value1datatype")
    Private _value1field As New InfoBase("value1field", "value1field", "", "value1field")
    Private _ifshowvalue1 As New InfoBase("ifshowvalue1", "ifshowvalue1", "Y", "ifshowvalue1")
    Private _value1ms As New InfoBase("value1ms", "value1ms", "", "value1ms")
    Private _comparetype As New InfoBase("comparetype", "comparetype", "IN", "comparetype")
    Private _ifqycanuse As New InfoBase("ifqycanuse", "ifqycanuse", "N", "ifqycanuse")
    Private _useonly As New InfoBase("useonly", "useonly", "N", "useonly")
    Private _xsclear As New InfoBase("xsclear", "xsclear", "N", "xsclear")
    Private _ismainuseny As New InfoBase("ismainuseny", "ismainuseny", "N", "ismainuseny")
    Private _isrepeat As New InfoBase("isrepeat", "isrepeat", "N", "isrepeat")
    Private _isonline As New InfoBase("isonline", "isonline", "Y", "isonline")
    Private _qlwxz As New InfoBase("qlwxz", "qlwxz", "N", "qlwxz")
    Private _qtypebz As New InfoBase("qtypebz", "qtypebz", "QC", "qtypebz")
    Private _salemode As New InfoBase("salemode", "salemode", "XS", "salemode")
    ''' <summary>
    ''' chgdate and chgtime are overwritten by SetDateTime whenever an insert or update string is
    ''' built with automatic dates on.
    ''' </summary>
    Private _chgdate As New InfoBase("chgdate", "chgdate", "2000-01-01", "chgdate")
    Private _chgtime As New InfoBase("chgtime", "chgtime", "00:00:00", "chgtime")
    Private _chgmode As New InfoBase("chgmode", "chgmode", "N", "chgmode")
    ''' <summary>
    ''' onlyid is rebuilt by SetOnlyId by joining the values of the fields listed in GetOnlyId.
    ''' </summary>
    Private _onlyid As New InfoBase("onlyid", "onlyid", "", "onlyid")
#End Region

#Region "私有方法"

    '私有方法

    Private Sub AddEvent()
        ' Attaches handlers only to the InfoBase instances held at construction time; an InfoBase
        ' assigned later through a property setter is not connected, so its changes are not
        ' relayed.
        Dim oProinfo As InfoBase = Nothing
        Dim pInfo As System.Reflection.PropertyInfo
        For Each pInfo In Me.GetType().GetProperties
            ' TryCast skips any property that does not hold an InfoBase instead of throwing.
            oProinfo = TryCast(pInfo.GetValue(Me, Nothing), InfoBase)
            If oProinfo IsNot Nothing Then
                '如果此属性为属性基类,则将事件定义到此属性
                AddHandler oProinfo.ValueChanging, AddressOf VChanging
                AddHandler oProinfo.ValueChanged, AddressOf VChanged
            End If
        Next
    End Sub

    ''' <summary>
    ''' Relays a field's ValueChanging so listeners subscribe once to this object instead of to
    ''' every field.
    ''' </summary>
    Private Sub VChanging(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanging(FieldName, value)
    End Sub
    Private Sub VChanged(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanged(FieldName, value)
    End Sub
#End Region

#Region "属性设置"
    Public Property id() As InfoBase
        Get
            Return _id
        End Get
        Set(ByVal value As InfoBase)
            _id = value
        End Set
    End Property
    Public Property type() As InfoBase
        Get
            Return _type
        End Get
        Set(ByVal value As InfoBase)
            _type = value
        End Set
    End Property
    Public Property whouse() As InfoBase
        Get
            Return _whouse
        End Get
        Set(ByVal value As InfoBase)
            _whouse = value
        End Set
    End Property
    Public Property groupmain() As InfoBase
        Get
            Return _groupmain
        End Get
        Set(ByVal value As InfoBase)
            _groupmain = value
        End Set
    End Property
    Public Property ms() As InfoBase
        Get
            Return _ms
        End Get
        Set(ByVal value As InfoBase)
            _ms = value
        End Set
    End Property
    Public Property valuedatatype() As InfoBase
        Get
            Return _valuedatatype
        End Get
        Set(ByVal value As InfoBase)
            _valuedatatype = value
        End Set
    End Property
    Public Property valuefield() As InfoBase
        Get
            Return _valuefield
        End Get
        Set(ByVal value As InfoBase)
            _valuefield = value
        End Set
    End Property
    Public Property defaultvalue() As InfoBase
        Get
            Return _defaultvalue
        End Get
        Set(ByVal value As InfoBase)
            _defaultvalue = value
        End Set
    End Property
    Public Property ifshowvalue() As InfoBase
        Get
            Return _ifshowvalue
        End Get
        Set(ByVal value As InfoBase)
            _ifshowvalue = value
        End Set
    End Property
    Public Property ifformat() As InfoBase
        Get
            Return _ifformat
        End Get
        Set(ByVal value As InfoBase)
            _ifformat = value
        End Set
    End Property
    Public Property valuems() As InfoBase
        Get
            Return _valuems
        End Get
        Set(ByVal value As InfoBase)
            _valuems = value
        End Set
    End Property
    Public Property value1datatype() As InfoBase
        Get
            Return _value1datatype
        End Get
        Set(ByVal value As InfoBase)
            _value1datatype = value
        End Set
    End Property
    Public Property value1field() As InfoBase
        Get
            Return _value1field
        End Get
        Set(ByVal value As InfoBase)
            _value1field = value
        End Set
    End Property
    Public Property ifshowvalue1() As InfoBase
        Get
            Return _ifshowvalue1
        End Get
        Set(ByVal value As InfoBase)
            _ifshowvalue1 = value
        End Set
    End Property
    Public Property value1ms() As InfoBase
        Get
            Return _value1ms
        End Get
        Set(ByVal value As InfoBase)
            _value1ms = value
        End Set
    End Property
    Public Property comparetype() As InfoBase
        Get
            Return _comparetype
        End Get
        Set(ByVal value As InfoBase)
            _comparetype = value
        End Set
    End Property
    Public Property ifqycanuse() As InfoBase
        Get
            Return _ifqycanuse
        End Get
        Set(ByVal value As InfoBase)
            _ifqycanuse = value
        End Set
    End Property
    Public Property useonly() As InfoBase
        Get
            Return _useonly
        End Get
        Set(ByVal value As InfoBase)
            _useonly = value
        End Set
    End Property
    Public Property xsclear() As InfoBase
        Get
            Return _xsclear
        End Get
        Set(ByVal value As InfoBase)
            _xsclear = value
        End Set
    End Property
    Public Property ismainuseny() As InfoBase
        Get
            Return _ismainuseny
        End Get
        Set(ByVal value As InfoBase)
            _ismainuseny = value
        End Set
    End Property
    Public Property isrepeat() As InfoBase
        Get
            Return _isrepeat
        End Get
        Set(ByVal value As InfoBase)
            _isrepeat = value
        End Set
    End Property
    Public Property isonline() As InfoBase
        Get
            Return _isonline
        End Get
        Set(ByVal value As InfoBase)
            _isonline = value
        End Set
    End Property
    Public Property qlwxz() As InfoBase
        Get
            Return _qlwxz
        End Get
        Set(ByVal value As InfoBase)
            _qlwxz = value
        End Set
    End Property
    Public Property qtypebz() As InfoBase
        Get
            Return _qtypebz
        End Get
        Set(ByVal value As InfoBase)
            _qtypebz = value
        End Set
    End Property
    Public Property salemode() As InfoBase
        Get
            Return _salemode
        End Get
        Set(ByVal value As InfoBase)
            _salemode = value
        End Set
    End Property
    Public Property chgdate() As InfoBase
        Get
            Return _chgdate
        End Get
        Set(ByVal value As InfoBase)
            _chgdate = value
        End Set
    End Property
    Public Property chgtime() As InfoBase
        Get
            Return _chgtime
        End Get
        Set(ByVal value As InfoBase)
            _chgtime = value
        End Set
    End Property
    Public Property chgmode() As InfoBase
        Get
            Return _chgmode
        End Get
        Set(ByVal value As InfoBase)
            _chgmode = value
        End Set
    End Property
    Public Property onlyid() As InfoBase
        Get
            Return _onlyid
        End Get
        Set(ByVal value As InfoBase)
            _onlyid = value
        End Set
    End Property

#End Region

#Region "自用方法"
    '自用方法
    Public Sub SetDateTime()
        ' Both values come from a single DateTime.Now reading, so the date and the time belong to
        ' the same moment, e.g. a time part of "13:05:09" with a 24-hour clock.
        Dim dNow As DateTime = DateTime.Now
        _chgdate.value = Format(dNow, "yyyy-MM-dd")
        _chgtime.value = Format(dNow, "HH:mm:ss")
        ' The stamp is marked unchanged so it does not count as a user edit for code that checks
        ' isChanged.
        _chgdate.isChanged = False
        _chgtime.isChanged = False
    End Sub
    Public Sub SetOnlyId()
        ' GetOnlyId returns a comma-separated list of field names; with the current "id" the split
        ' yields one element.
        Dim sOnlyid As String = GetOnlyId()
        Dim aOnlyid() As String = sOnlyid.Split(CType(",", Char()))
        Dim sField As String
        ' Values are joined with no separator: for a list "a,b" with values 12 and 3 the result is
        ' "123". A name that matches no property makes getValue return Nothing, and ToString then
        ' throws.
        _onlyid.value = ""
        For Each sField In aOnlyid
            _onlyid.value += getValue(sField).ToString
        Next
    End Sub
    Public Sub New()
        ' The parameterless constructor leaves chgdate and chgtime at their initial InfoBase
        ' values.
        AddEvent()
    End Sub
    Public Sub New(ByVal dDate As Boolean)
        If dDate Then
            ' SetDateTime runs before AddEvent, so any change events the date fields raise here
            ' are not yet relayed to this object's listeners.
            SetDateTime()
        End If
        AddEvent()
    End Sub
    Public Function TableName() As String
        ' The surrounding spaces let the name be concatenated directly into SQL, as CheckString
        ' does.
        TableName = " Yw_Items "
    End Function
    Public Function clone() As Yw_ItemsInfo
        '复制对象方法(一定不要漏)
        Dim m_stream As New System.IO.MemoryStream()
        ' Deep copy through binary serialization: every InfoBase must be serializable or Serialize
        ' throws. Deserialization does not run New, so AddEvent is not called on the copy.
        Dim bfr2 As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, New System.Runtime.Serialization.StreamingContext(System.Runtime.Serialization.StreamingContextStates.Clone))
        bfr2.Serialize(m_stream, Me)
        ' The stream must be rewound to the start before reading back the bytes just written.
        m_stream.Seek(0, System.IO.SeekOrigin.Begin)
        Dim ojbectCopy As Yw_ItemsInfo = CType(bfr2.Deserialize(m_stream), Yw_ItemsInfo)
        m_stream.Close()
        Return ojbectCopy
    End Function
    Public Function getValue(ByVal sName As String) As Object
        ' Each getValue* wrapper only chooses which InfoBase member getValueS returns, using the
        ' ValueOne selector.
        Return getValueS(sName, ValueOne.Value)
    End Function
    Public Function getOldValue(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.OldValue)
    End Function
    Public Function getValueDescriptor(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.Descriptor)
    End Function
    Public Function getValueVisible(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.Visible)
    End Function
    Public Function getValueFieldName(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.FieldName)
    End Function
    Public Function getValueIsChanged(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.IsChanged)
    End Function
    Public Function getValueType(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.ValueType)
    End Function

    Public Function getValueS(ByVal sName As String, ByVal GetValueOne As ValueOne) As Object
        Dim pInfo As System.Reflection.PropertyInfo
        For Each pInfo In Me.GetType().GetProperties
            ' Names are compared upper-cased, so getValue("ID") finds the property id. A name that
            ' matches no property falls through to Return Nothing.
            If UCase(pInfo.Name) = UCase(sName) Then
                ' CType assumes every public property holds an InfoBase, which holds for all
                ' properties declared here.
                Dim oFieldIno As InfoBase = CType(pInfo.GetValue(Me, Nothing), InfoBase)
                Select Case GetValueOne
                    Case ValueOne.Value
                        Return oFieldIno.value
                    Case ValueOne.OldValue
                        Return oFieldIno.oldvalue
                    Case ValueOne.ValueType
                        Return oFieldIno.valueType
                    Case ValueOne.Descriptor
                        Return oFieldIno.Descriptor
                    Case ValueOne.FieldName
                        Return oFieldIno.fieldName
                    Case ValueOne.Visible
                        Return oFieldIno.visible
                    Case ValueOne.IsChanged
                        Return oFieldIno.isChanged

                End Select
            End If
        Next
        Return Nothing
    End Function
    Public Function InsertString(ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        ' Both stamps are applied to this object before MakeDbInsert reads it, so the generated
        ' SQL carries the new chgdate, chgtime and onlyid.
        If dAutoChgDate Then
            SetDateTime()
        End If

        If dAutoOnlyid Then
            SetOnlyId()
        End If
        ' This overload passes Nothing as the onlyid argument and leaves its handling to
        ' SharedTools.MakeDbInsert.
        Return SharedTools.MakeDbInsert(Me, Nothing, sOnlyidList, sNoInsert)
    End Function
    Public Function InsertString(ByVal sOnlyId As String, ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String

        If dAutoChgDate Then
            SetDateTime()
        End If

        If dAutoOnlyid Then
            SetOnlyId()
        End If
        ' Same as the overload above, except that the caller's sOnlyId is passed through instead
        ' of Nothing.
        Return SharedTools.MakeDbInsert(Me, sOnlyId, sOnlyidList, sNoInsert)
    End Function

    Public Function UpdateString(ByVal sUpdateString As String, ByVal sWhereFieldList As String, ByVal sNoUpDate As String, ByVal sWhere As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        ' As with inserts, the date stamp and onlyid are refreshed on this object before
        ' MakeDbUpdate builds the statement from it.
        If dAutoChgDate Then
            SetDateTime()
        End If

        If dAutoOnlyid Then
            SetOnlyId()
        End If
        Return SharedTools.MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)
    End Function
    Public Function UpdateString(ByVal sWhereFieldList As String, ByVal sNoUpDate As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String

        If dAutoChgDate Then
            SetDateTime()
        End If

        If dAutoOnlyid Then
            SetOnlyId()
        End If
        ' This shorter overload passes Nothing for both the update text and the where text, so
        ' MakeDbUpdate must build them from sWhereFieldList.
        Return SharedTools.MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)
    End Function
    Public Function DeleteString(ByVal sWhere) As String
        Dim sWhereString As String
        ' sWhere is untyped, so it is upper-cased only for the keyword test; the original text is
        ' what goes into the SQL.
        Dim oTmp = UCase(sWhere)
        ' The test is a substring match, so any occurrence of WHERE, even inside another word,
        ' leaves the text without a prefix. For "id='5'" the result is "Delete from Yw_Items
        ' Where id='5'". An empty string gives a delete with no condition.
        If Not oTmp.Contains("WHERE") And sWhere <> "" Then
            sWhereString = " Where " + sWhere
        Else
            sWhereString = sWhere
        End If
        Return "Delete from Yw_Items " + sWhereString
    End Function
    Public Function GetOneString(ByVal sSelect As String, ByVal sWhere As String) As String
        ' The two-argument overloads pass a ready where text, and the three-argument overloads
        ' pass field and value lists. Which one runs depends only on the argument count.
        Return GetOne(sSelect, sWhere, Nothing, Nothing)
    End Function
    Public Function GetOneString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Return GetOne(sSelect, Nothing, sFieldList, sValueList)
    End Function
    Public Function GetMoreString(ByVal sSelect As String, ByVal sWhere As String) As String
        Return GetMore(sSelect, sWhere, Nothing, Nothing)
    End Function

    Public Function GetMoreString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Return GetMore(sSelect, Nothing, sFieldList, sValueList)
    End Function

    Private Function GetOne(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sWhereString As String = ""
        Try
            ' A Nothing sWhere, as sent by the list overloads, switches to
            ' SharedTools.GetSelectWhere. An empty string is kept as is and adds no condition.
            If sWhere Is Nothing Then
                sWhereString = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                '没有where,就先把wheret打上去
                Dim sWhereTry As String = UCase(sWhere)
                If Not sWhereTry.Contains("WHERE") And sWhere <> "" Then
                    sWhereString = " Where " + sWhere
                Else
                    sWhereString = sWhere
                End If
            End If
            ' Example: GetOneString("*", "id=1") returns "Select Top 1 * from Yw_Items  Where
            ' id=1".
            GetOne = "Select Top 1 " + sSelect + " from Yw_Items " + sWhereString
        Catch myerror As Exception
            ' Any failure, including one from GetSelectWhere, is rethrown as ApplicationException
            ' with the same message and the original as inner exception.
            Throw New ApplicationException(myerror.Message, myerror)
        Finally
        End Try
    End Function

    Private Function GetMore(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sWhereString As String = ""
        Try
            If sWhere Is Nothing Then
                sWhereString = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                '没有where,就先把wheret打上去
                Dim sWhereTry As String = UCase(sWhere)
                If Not sWhereTry.Contains("WHERE") And sWhere <> "" Then
                    sWhereString = " Where " + sWhere
                Else
                    sWhereString = sWhere
                End If
            End If
            ' Same construction as GetOne but without Top 1, so every matching row is selected.
            GetMore = "Select  " + sSelect + " from Yw_Items " + sWhereString
        Catch myerror As Exception
            Throw New ApplicationException(myerror.Message, myerror)
        Finally
        End Try
    End Function


    Public Function Convert(ByVal dRow As Data.DataRow) As Yw_ItemsInfo
        If dRow Is Nothing Then
            Return Nothing
        End If
        Dim bConv As Boolean = False    '赋值成功时,返回自已,以备后用
        Dim myRow As Data.DataColumn
        For Each myRow In dRow.Table.Columns
            ' GetProperty is case-sensitive, so lower-casing the column name is what lets a column
            ' "ID" reach the property id. Columns with no matching property are ignored.
            Dim pInfo As System.Reflection.PropertyInfo = Me.GetType().GetProperty(LCase(myRow.ColumnName))
            If pInfo IsNot Nothing Then
                Dim oProinfo As InfoBase = CType(pInfo.GetValue(Me, Nothing), InfoBase)
                ' The row is read by the field's fieldName, not by the column name, so that name
                ' must also exist in the row or the DataRow indexer throws.
                oProinfo.value = dRow(oProinfo.fieldName)
                ' value and oldvalue are set to the same value and isChanged is cleared, so a
                ' freshly loaded object reads as unedited. A DBNull in the row is stored as is.
                oProinfo.oldvalue = dRow(oProinfo.fieldName)
                oProinfo.isChanged = False
                oProinfo.visible = True
                bConv = True
            End If
        Next
        ' This object itself is filled and returned, not a new one. Fields with no column keep
        ' their earlier values, and Nothing is returned only when no column matched.
        If bConv Then
            Return Me
        Else
            Return Nothing
        End If
    End Function

    Public Function Convert(ByVal Reader As ArrayList) As Yw_ItemsInfo
        If Reader Is Nothing Then
            Return Nothing
        End If
        Dim bConv As Boolean = False    '赋值成功时,返回自已,以备后用
        Dim i As Integer
        For i = 0 To Reader.Count - 1
            ' Items are read late-bound through .name and .value.
            Dim pInfo As System.Reflection.PropertyInfo = Me.GetType().GetProperty(LCase(Reader.Item(i).name))
            If pInfo IsNot Nothing Then
                Dim oProinfo As InfoBase = CType(pInfo.GetValue(Me, Nothing), InfoBase)
                oProinfo.value = Reader.Item(i).value
                oProinfo.oldvalue = Reader.Item(i).value
                oProinfo.isChanged = False
                oProinfo.visible = True
                bConv = True
            End If
        Next
        If bConv Then
            Return Me
        Else
            Return Nothing
        End If
    End Function

    Public Sub Convert(ByVal _Yw_ItemsInfo As Yw_ItemsInfo, ByRef dRow As Data.DataRow)
        If dRow Is Nothing Then
            Exit Sub
        End If

        Dim myRow As Data.DataColumn
        Dim bConv As Boolean = False
        For Each myRow In dRow.Table.Columns
            ' The values come from the passed object, not from Me, and are written only to columns
            ' whose lower-cased names match its properties.
            Dim pInfo As System.Reflection.PropertyInfo = _Yw_ItemsInfo.GetType().GetProperty(LCase(myRow.ColumnName))
            If pInfo IsNot Nothing Then
                Dim oProinfo As InfoBase = CType(pInfo.GetValue(_Yw_ItemsInfo, Nothing), InfoBase)
                ' Values go through SharedTools.ReturnValue before being stored in the row.
                dRow.Item(oProinfo.fieldName) = SharedTools.ReturnValue(oProinfo.value)
            End If
        Next
    End Sub
    Public Sub SetValue(ByVal sName As String, ByVal value As Object)
        Dim pInfo As System.Reflection.PropertyInfo
        For Each pInfo In Me.GetType().GetProperties
            ' Only the first property matching case-insensitively is updated. An unknown name is
            ' ignored without error.
            If UCase(pInfo.Name) = UCase(sName) Then
                Dim oProinfo As InfoBase = CType(pInfo.GetValue(Me, Nothing), InfoBase)
                ' The assignment goes through the InfoBase, so change events it raises reach this
                ' object's listeners when AddEvent connected that field.
                oProinfo.value = value
                Exit For
            End If
        Next
    End Sub
    Public Sub AcceptChanges()
        Dim pInfo As System.Reflection.PropertyInfo
        For Each pInfo In Me.GetType().GetProperties
            Dim oProinfo As InfoBase = CType(pInfo.GetValue(Me, Nothing), InfoBase)
            ' Makes the current values the new baseline for oldvalue. isChanged is left as it is.
            oProinfo.oldvalue = oProinfo.value
        Next
    End Sub
    Public Function GetOnlyidAnd() As String
        ' Builds the key condition used by CheckString from the fields named by GetOnlyId.
        Return SharedTools.MakeOnlyidString(Me, GetOnlyId())
    End Function

    ''' <summary>
    ''' Selects which InfoBase member getValueS returns.
    ''' </summary>
    Public Enum ValueOne
        Value               '值
        OldValue            '原值
        ValueType           '值类型
        IsChanged           '状态(修改过了)
        FieldName           '字段名
        Visible             '是否赋过值
        Descriptor          '提示
    End Enum

    Public Function iFExistInTab(ByVal oTab As DataTable) As Boolean
        ' True only when the table exists and has at least one row, e.g. the result of running
        ' CheckString, which returns zero or one row.
        Dim iExist As Boolean = False
        If oTab Is Nothing Then
            Return iExist
        Else
            If oTab.Rows.Count <= 0 Then
                Return iExist
            Else
                Return True
            End If
        End If
    End Function
#End Region

#Region "一些常用的"
    Public Function CheckString() As String
        ' Yields text like "Select Top 1 'Y' from   Yw_Items  Where " followed by the key
        ' condition, so one returned row means the record exists.
        Return "Select Top 1 'Y' from  " + TableName() + " Where " + GetOnlyidAnd()
    End Function
    Public Function CheckHaveRun() As String
        '当前信息值在数据库内已经存在,变更为信息值的更新码,用于更新
        Return UpdateString(GetOnlyId(), "", True, True)
    End Function

    Public Function CheckNoHaveRun() As String
        '当前信息值在数据库内已经不存在,变更为信息值的插入码,用于插入新记录
        Return InsertString(GetOnlyId(), "", True, True)
    End Function

    Public Sub CopyValuesToMe(ByVal oInfo As Object)
        If oInfo Is Nothing Then
            Exit Sub
        End If
        Dim pInfo As System.Reflection.PropertyInfo
        ' Any object works as the source. Only its InfoBase-valued properties are used, and others
        ' are skipped by TryCast.
        For Each pInfo In oInfo.GetType().GetProperties
            Dim oProinfo As InfoBase = TryCast(pInfo.GetValue(oInfo, Nothing), InfoBase)
            If oProinfo IsNot Nothing Then
                ' Matching uses the source field's name through SetValue, so only value is copied.
                ' oldvalue and flags stay, and names with no matching property are dropped.
                Me.SetValue(oProinfo.name, oProinfo.value)
            End If
        Next
    End Sub

    Public Function GetOnlyId() As String
        ' A comma-separated list of key field names, read by SetOnlyId, GetOnlyidAnd and the
        ' Check* methods. Adding a name here changes onlyid and every key condition.
        Return "id"
    End Function
#End Region

End Class
