Imports System.Reflection
<Serializable()> _
Public Class CardDataInfo
    ''' <summary>
    ''' Each field backs the public property of the same name and holds an InfoBase. Both
    ''' constructors fill every field before anything else runs. This matters because AddEvent, the
    ''' reflection loops and SetDateTime all reach the fields through the properties and expect an
    ''' object there.
    ''' </summary>
    Private _id As InfoBase
    Private _cid As InfoBase
    Private _state As InfoBase
    Private _ywid As InfoBase
    Private _ywleve As InfoBase
    Private _name As InfoBase
    Private _sex As InfoBase
    Private _nation As InfoBase
    Private _bd As InfoBase
    Private _bdstyle As InfoBase
    Private _age As InfoBase
    Private _xingz As InfoBase
    Private _img As InfoBase
    Private _mobile As InfoBase
    Private _tel As InfoBase
    Private _fax As InfoBase
    Private _email As InfoBase
    Private _qq As InfoBase
    Private _msn As InfoBase
    Private _country As InfoBase
    Private _province As InfoBase
    Private _city As InfoBase
    Private _street As InfoBase
    Private _pwd As InfoBase
    Private _newdate As InfoBase
    Private _startdate As InfoBase
    Private _enddate As InfoBase
    Private _ifsms As InfoBase
    Private _onlyid As InfoBase
    Private _chgdate As InfoBase
    Private _chgtime As InfoBase
    Private _chgmode As InfoBase

    '值发生变化的事件
    <NonSerialized()> Public Event ValueChanging(ByVal FieldName As String, ByVal value As Object)
    '值发生变化
    <NonSerialized()> Public Event ValueChanged(ByVal FieldName As String, ByVal value As Object)

    ''' <summary>
    ''' Selects which member of a field's InfoBase getValueS returns. The numbers only tell the
    ''' cases apart and are not stored anywhere.
    ''' </summary>
    Public Enum ValueOne As Integer
        Value = 0
        OldValue = 1
        ValueType = 2
        IsChanged = 3
        FieldName = 4
        Visible = 5
        Descriptor = 6
    End Enum

    ''' <summary>
    ''' Walks every public property and subscribes to the two events of each InfoBase found. The
    ''' constructors call it last, so all fields already exist. A property that returns Nothing, or
    ''' a value that is not an InfoBase, is skipped because TryCast yields Nothing.
    ''' </summary>
    Private Sub AddEvent()
        Dim oInfo As InfoBase = Nothing
        Dim pInfo As PropertyInfo
        For Each pInfo In Me.GetType.GetProperties
            ' TryCast rather than CType, so a non-InfoBase property would be ignored here instead
            ' of throwing.
            oInfo = TryCast(pInfo.GetValue(Me, Nothing), InfoBase)

            If Not oInfo Is Nothing Then
                AddHandler oInfo.ValueChanging, AddressOf VChanging
                AddHandler oInfo.ValueChanged, AddressOf VChanged
            End If
        Next
    End Sub

    ''' <summary>
    ''' Re-raises a field's event unchanged, so callers can subscribe once on the card instead of
    ''' once per field.
    ''' </summary>
    Private Sub VChanging(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanging(FieldName, value)
    End Sub
    Private Sub VChanged(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanged(FieldName, value)
    End Sub

    ''' <summary>
    ''' The setters replace the whole InfoBase object. A replacement is not hooked by AddEvent, so
    ''' its value changes are not forwarded through this class's ValueChanging and ValueChanged
    ''' events.
    ''' </summary>
    Public Property id() As InfoBase
        Get
            Return _id
        End Get
        Set(ByVal value As InfoBase)
            _id = value
        End Set
    End Property


    Public Property cid() As InfoBase
        Get
            Return _cid
        End Get
        Set(ByVal value As InfoBase)
            _cid = value
        End Set
    End Property

    Public Property state() As InfoBase
        Get
            Return _state
        End Get
        Set(ByVal value As InfoBase)
            _state = value
        End Set
    End Property

    Public Property ywid() As InfoBase
        Get
            Return _ywid
        End Get
        Set(ByVal value As InfoBase)
            _ywid = value
        End Set
    End Property


    Public Property ywleve() As InfoBase
        Get
            Return _ywleve
        End Get
        Set(ByVal value As InfoBase)
            _ywleve = value
        End Set
    End Property

    Public Property name() As InfoBase
        Get
            Return _name
        End Get
        Set(ByVal value As InfoBase)
            _name = value
        End Set
    End Property

    Public Property sex() As InfoBase
        Get
            Return _sex
        End Get
        Set(ByVal value As InfoBase)
            _sex = value
        End Set
    End Property

    Public Property nation() As InfoBase
        Get
            Return _nation
        End Get
        Set(ByVal value As InfoBase)
            _nation = value
        End Set
    End Property

    Public Property bd() As InfoBase
        Get
            Return _bd
        End Get
        Set(ByVal value As InfoBase)
            _bd = value
        End Set
    End Property

    Public Property bdstyle() As InfoBase
        Get
            Return _bdstyle
        End Get
        Set(ByVal value As InfoBase)
            _bdstyle = value
        End Set
    End Property


    Public Property age() As InfoBase
        Get
            Return _age
        End Get
        Set(ByVal value As InfoBase)
            _age = value
        End Set
    End Property

    Public Property xingz() As InfoBase
        Get
            Return _xingz
        End Get
        Set(ByVal value As InfoBase)
            _xingz = value
        End Set
    End Property

    Public Property img() As InfoBase
        Get
            Return _img
        End Get
        Set(ByVal value As InfoBase)
            _img = value
        End Set
    End Property

    Public Property mobile() As InfoBase
        Get
            Return _mobile
        End Get
        Set(ByVal value As InfoBase)
            _mobile = value
        End Set
    End Property

    Public Property tel() As InfoBase
        Get
            Return _tel
        End Get
        Set(ByVal value As InfoBase)
            _tel = value
        End Set
    End Property


    Public Property fax() As InfoBase
        Get
            Return _fax
        End Get
        Set(ByVal value As InfoBase)
            _fax = value
        End Set
    End Property

    Public Property email() As InfoBase
        Get
            Return _email
        End Get
        Set(ByVal value As InfoBase)
            _email = value
        End Set
    End Property

    Public Property qq() As InfoBase
        Get
            Return _qq
        End Get
        Set(ByVal value As InfoBase)
            _qq = value
        End Set
    End Property

    Public Property msn() As InfoBase
        Get
            Return _msn
        End Get
        Set(ByVal value As InfoBase)
            _msn = value
        End Set
    End Property


    Public Property country() As InfoBase
        Get
            Return _country
        End Get
        Set(ByVal value As InfoBase)
            _country = value
        End Set
    End Property

    Public Property province() As InfoBase
        Get
            Return _province
        End Get
        Set(ByVal value As InfoBase)
            _province = value
        End Set
    End Property

    Public Property city() As InfoBase
        Get
            Return _city
        End Get
        Set(ByVal value As InfoBase)
            _city = value
        End Set
    End Property

    Public Property street() As InfoBase
        Get
            Return _street
        End Get
        Set(ByVal value As InfoBase)
            _street = value
        End Set
    End Property

    Public Property pwd() As InfoBase
        Get
            Return _pwd
        End Get
        Set(ByVal value As InfoBase)
            _pwd = value
        End Set
    End Property


    Public Property newdate() As InfoBase
        Get
            Return _newdate
        End Get
        Set(ByVal value As InfoBase)
            _newdate = value
        End Set
    End Property


    Public Property startdate() As InfoBase
        Get
            Return _startdate
        End Get
        Set(ByVal value As InfoBase)
            _startdate = value
        End Set
    End Property

    Public Property enddate() As InfoBase
        Get
            Return _enddate
        End Get
        Set(ByVal value As InfoBase)
            _enddate = value
        End Set
    End Property


    Public Property ifsms() As InfoBase
        Get
            Return _ifsms
        End Get
        Set(ByVal value As InfoBase)
            _ifsms = value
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


    ''' <summary>
    ''' Stamps the change date and change time from a single DateTime.Now read, so the two parts
    ''' cannot straddle midnight. The results are a year-month-day string and a 24-hour time string.
    ''' </summary>
    Public Sub SetDateTime()
        Dim dNow As DateTime = DateTime.Now
        _chgdate.value = Format(dNow, "yyyy-MM-dd")
        _chgtime.value = Format(dNow, "HH:mm:ss")
        ' isChanged is cleared after writing, so the automatic stamp is not reported as a user
        ' edit by anything that reads getValueIsChanged.
        _chgdate.isChanged = False
        _chgtime.isChanged = False
    End Sub

    ''' <summary>
    ''' Rebuilds onlyid from the values of the key properties named by GetOnlyId. The values are
    ''' joined with no separator. With the current key list "id", an id value of A001 gives an
    ''' onlyid of A001.
    ''' </summary>
    Public Sub SetOnlyId()
        Dim sTemp() As String
        Dim sT As String
        ' Each name in the comma list must match a property, because getValue returns Nothing for
        ' an unknown name before ToString is applied.
        sTemp = GetOnlyId.Split(",")
        _onlyid.value = ""
        For Each sT In sTemp
            _onlyid.value += getValue(sT).ToString
        Next
    End Sub
    ''' <summary>
    ''' Creates every field with its starting value and description, then hooks the events. Default
    ''' values are the empty string, 0 for ywleve and age, and fixed placeholders for the change
    ''' date, change time and change mode.
    ''' </summary>
    Public Sub New()
        _id = New InfoBase("id", "id", "", "会员编号")
        _cid = New InfoBase("cid", "cid", "", "子ID\限制ID")
        _state = New InfoBase("state", "state", "", "当前状态[正常][挂失][作废][过")
        _ywid = New InfoBase("ywid", "ywid", "", "所属会员类型")
        _ywleve = New InfoBase("ywleve", "ywleve", 0, "ywleve")
        _name = New InfoBase("name", "name", "", "会员名称")
        _sex = New InfoBase("sex", "sex", "", "性别")
        _nation = New InfoBase("nation", "nation", "", "民族")
        _bd = New InfoBase("bd", "bd", "", "生日")
        _bdstyle = New InfoBase("bdstyle", "bdstyle", "", "生日类型[Y=阳|N=农]历")
        _age = New InfoBase("age", "age", 0, "年龄")
        _xingz = New InfoBase("xingz", "xingz", "", "星座")
        _img = New InfoBase("img", "img", "", "头像的文件路径")
        _mobile = New InfoBase("mobile", "mobile", "", "手机")
        _tel = New InfoBase("tel", "tel", "", "固话")
        _fax = New InfoBase("fax", "fax", "", "传真")
        _email = New InfoBase("email", "email", "", "email")
        _qq = New InfoBase("qq", "qq", "", "qq")
        _msn = New InfoBase("msn", "msn", "", "msn")
        _country = New InfoBase("country", "country", "", "国家")
        _province = New InfoBase("province", "province", "", "省份")
        _city = New InfoBase("city", "city", "", "城市")
        _street = New InfoBase("street", "street", "", "街道")
        _pwd = New InfoBase("pwd", "pwd", "", "会员密码")
        _newdate = New InfoBase("newdate", "newdate", "", "办卡日期")
        _startdate = New InfoBase("startdate", "startdate", "", "有效期始")
        _enddate = New InfoBase("enddate", "enddate", "", "有效期止")
        _ifsms = New InfoBase("ifsms", "ifsms", "", "是否接受短信")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "唯一值")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")
        _chgmode = New InfoBase("chgmode", "chgmode", "N", "更新模式")
        ' Called last, so the field setup above raises nothing through this object's events.
        AddEvent()
    End Sub

    ''' <summary>
    ''' The same setup as the parameterless constructor. When dDate is True, the change date and
    ''' time are stamped with the current moment instead of the placeholders.
    ''' </summary>
    Public Sub New(ByVal dDate As Boolean)
        _id = New InfoBase("id", "id", "", "会员编号")
        _cid = New InfoBase("cid", "cid", "", "子ID\限制ID")
        _state = New InfoBase("state", "state", "", "当前状态[正常][挂失][作废][过")
        _ywid = New InfoBase("ywid", "ywid", "", "所属会员类型")
        _ywleve = New InfoBase("ywleve", "ywleve", 0, "ywleve")
        _name = New InfoBase("name", "name", "", "会员名称")
        _sex = New InfoBase("sex", "sex", "", "性别")
        _nation = New InfoBase("nation", "nation", "", "民族")
        _bd = New InfoBase("bd", "bd", "", "生日")
        _bdstyle = New InfoBase("bdstyle", "bdstyle", "", "生日类型[Y=阳|N=农]历")
        _age = New InfoBase("age", "age", 0, "年龄")
        _xingz = New InfoBase("xingz", "xingz", "", "星座")
        _img = New InfoBase("img", "img", "", "头像的文件路径")
        _mobile = New InfoBase("mobile", "mobile", "", "手机")
        _tel = New InfoBase("tel", "tel", "", "固话")
        _fax = New InfoBase("fax", "fax", "", "传真")
        _email = New InfoBase("email", "email", "", "email")
        _qq = New InfoBase("qq", "qq", "", "qq")
        _msn = New InfoBase("msn", "msn", "", "msn")
        _country = New InfoBase("country", "country", "", "国家")
        _province = New InfoBase("province", "province", "", "省份")
        _city = New InfoBase("city", "city", "", "城市")
        _street = New InfoBase("street", "street", "", "街道")
        _pwd = New InfoBase("pwd", "pwd", "", "会员密码")
        _newdate = New InfoBase("newdate", "newdate", "", "办卡日期")
        _startdate = New InfoBase("startdate", "startdate", "", "有效期始")
        _enddate = New InfoBase("enddate", "enddate", "", "有效期止")
        _ifsms = New InfoBase("ifsms", "ifsms", "", "是否接受短信")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "唯一值")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "更新日期")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "更新时间")
        _chgmode = New InfoBase("chgmode", "chgmode", "N", "更新模式")
        ' Runs before AddEvent, so the stamp is not forwarded as a card-level change event.
        If dDate Then SetDateTime()
        AddEvent()
    End Sub

#Region "说明部分，此部分不要删除"
    '/**************对应表名*************/
    '/// <summary>
    '///  会员信息表，记录完整的会员资料。
    '/// </summary>
    Public Function TableName() As String
        ' The surrounding spaces let the result be concatenated straight into SQL text, as
        ' CheckString does. The Delete and Select builders below write the table name literally
        ' instead.
        Return " CardData "
    End Function
#End Region

    ''' <summary>
    ''' Produces a deep copy by a binary round trip through memory. Every field, and every InfoBase
    ''' inside it, must be serializable. The constructor does not run during deserialization, so the
    ''' copy has no AddEvent hookup, and the NonSerialized events start with no subscribers.
    ''' </summary>
    Public Function clone() As CardDataInfo
        Dim ms As New IO.MemoryStream
        Dim sc As New System.Runtime.Serialization.StreamingContext(Runtime.Serialization.StreamingContextStates.Clone)
        Dim bf As New Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, sc)
        bf.Serialize(ms, Me)
        ' The stream is rewound so Deserialize reads from the start of what Serialize just wrote.
        ms.Seek(0, IO.SeekOrigin.Begin)
        clone = CType(bf.Deserialize(ms), CardDataInfo)
        ms.Close()
    End Function

    ''' <summary>
    ''' This and the following getters are thin selectors over getValueS. Each takes a property name
    ''' in any letter case and returns Nothing when no property has that name.
    ''' </summary>
    Public Overloads Function getValue(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.Value)
    End Function

    Public Overloads Function getOldValue(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.OldValue)
    End Function

    Public Overloads Function getValueDescriptor(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.Descriptor)
    End Function

    Public Overloads Function getValueVisible(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.Visible)
    End Function

    Public Overloads Function getValueFieldName(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.FieldName)
    End Function

    Public Overloads Function getValueIsChanged(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.IsChanged)
    End Function

    Public Overloads Function getValueType(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.ValueType)
    End Function

    ''' <summary>
    ''' A linear scan over the properties, fetched by reflection on every call. UCase makes the name
    ''' match case-insensitive, so NAME, Name and name all find the name property.
    ''' </summary>
    Public Overloads Function getValueS(ByVal sName As String, ByVal GetValueOne As ValueOne) As Object
        Dim oInfo As InfoBase

        Dim pInfo As PropertyInfo
        Dim aProperty() As PropertyInfo = Me.GetType.GetProperties
        Dim iLoop As Integer

        For iLoop = 0 To aProperty.Length - 1
            pInfo = aProperty(iLoop)
            If UCase(pInfo.Name) = UCase(sName) Then
                ' CType assumes every public property returns an InfoBase, which holds for all
                ' properties of this class today.
                oInfo = CType(pInfo.GetValue(Me, Nothing), InfoBase)
                Select Case GetValueOne
                    Case ValueOne.Value
                        Return oInfo.value
                    Case ValueOne.OldValue
                        Return oInfo.oldvalue
                    Case ValueOne.ValueType
                        Return oInfo.valueType
                    Case ValueOne.Descriptor
                        Return oInfo.Descriptor
                    Case ValueOne.FieldName
                        Return oInfo.fieldName
                    Case ValueOne.Visible
                        Return oInfo.visible
                    Case ValueOne.IsChanged
                        Return oInfo.isChanged
                    ' An unlisted selector leaves the Select without returning. The loop then
                    ' continues, and the method ends with Nothing.
                    Case Else
                End Select
            End If
        Next
        Return Nothing
    End Function
    '为了写根据自定义条件写sql方法

    Public Function InsertString(ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        ' The change stamp and the onlyid are refreshed before the statement text is built, so the
        ' generated SQL sees the new values. Either step can be turned off through the optional
        ' flags.
        If dAutoChgDate Then SetDateTime()
        If dAutoOnlyid Then SetOnlyId()
        Return SharedTools.MakeDbInsert(Me, Nothing, sOnlyidList, sNoInsert)
    End Function
    '和上个函数唯一不同的是增加了参数 sOnlyId

    Public Function InsertString(ByVal sOnlyId As String, ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then SetDateTime()
        If dAutoOnlyid Then SetOnlyId()
        Return SharedTools.MakeDbInsert(Me, sOnlyId, sOnlyidList, sNoInsert)
    End Function

    ''' <summary>
    ''' Passes the caller's update text and condition on to MakeDbUpdate after the same optional
    ''' stamping and onlyid refresh.
    ''' </summary>
    Public Function UpdateString(ByVal sUpdateString As String, ByVal sWhereFieldList As String, ByVal sNoUpDate As String, ByVal sWhere As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then SetDateTime()
        If dAutoOnlyid Then SetOnlyId()
        Return SharedTools.MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)
    End Function

    ''' <summary>
    ''' Leaves the update text and the condition as Nothing, so MakeDbUpdate works only from the
    ''' field lists.
    ''' </summary>
    Public Function UpdateString(ByVal sWhereFieldList As String, ByVal sNoUpDate As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then SetDateTime()
        If dAutoOnlyid Then SetOnlyId()
        Return SharedTools.MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)
    End Function

    ''' <summary>
    ''' sWhere has no declared type. A non-empty condition without the word WHERE gets the prefix,
    ''' so id='A1' becomes Delete from CardData  Where id='A1'. An empty string adds no condition at
    ''' all.
    ''' </summary>
    Public Function DeleteString(ByVal sWhere) As String
        Dim sWhereTemp As String
        ' The test is a substring match on the upper-cased text. Any condition containing where
        ' anywhere, in any letter case, is therefore used as given, without the prefix.
        If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
            sWhereTemp = " Where " + sWhere
        Else
            sWhereTemp = sWhere
        End If
        Return "Delete from CardData " & sWhereTemp
    End Function

    ''' <summary>
    ''' This overload takes a ready condition. The other overload passes Nothing for it so that
    ''' GetOne builds the condition from the field and value lists.
    ''' </summary>
    Public Function GetOneString(ByVal sSelect As String, ByVal sWhere As String) As String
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

    ''' <summary>
    ''' Nothing for sWhere selects the list-based condition. An empty string selects no condition,
    ''' and other text is prefixed like in DeleteString. For example, GetOneString("name",
    ''' "id='A1'") gives Select Top 1 name from CardData  Where id='A1'.
    ''' </summary>
    Private Function GetOne(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim WhereString As String = ""
        Try
            If sWhere Is Nothing Then
                WhereString = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                    WhereString = " Where " & sWhere
                Else
                    WhereString = sWhere
                End If
            End If
            Return "Select Top 1 " & sSelect & " from CardData " & WhereString
        Catch ex As Exception
            ' Failures are rethrown as ApplicationException with the same message. The original
            ' exception is kept as the inner exception.
            Throw New ApplicationException(ex.Message, ex)
        Finally

        End Try

    End Function

    ''' <summary>
    ''' The same condition rules as GetOne, but without Top 1, so every matching row is selected.
    ''' </summary>
    Private Function GetMore(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim WhereString As String = ""
        Try
            If sWhere Is Nothing Then
                WhereString = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                    WhereString = " Where " & sWhere
                Else
                    WhereString = sWhere
                End If
            End If
            Return "Select  " & sSelect & " from CardData " & WhereString
        Catch ex As Exception
            Throw New ApplicationException(ex.Message, ex)
        Finally

        End Try
    End Function
    '用于将DataRow转化成CardDataInfo,dRow为null值返回nothing
    Public Function Convert(ByVal dRow As DataRow) As CardDataInfo
        ' Loads the row into this same instance and returns Me, not a new object. Nothing comes
        ' back for a null row, or when no column name matches a property.
        If dRow Is Nothing Then Return Nothing
        Dim dColumn As DataColumn
        Dim dReturn As Boolean = False
        For Each dColumn In dRow.Table.Columns
            Dim oInfo As InfoBase
            ' Property names are all lower case and GetProperty matches case by default.
            ' Lowercasing the column name makes the match ignore the column's case.
            Dim pInfo As PropertyInfo = Me.GetType.GetProperty(LCase(dColumn.ColumnName))
            If Not pInfo Is Nothing Then
                oInfo = CType(pInfo.GetValue(Me, Nothing), InfoBase)
                ' The row is read by the InfoBase's fieldName, which must itself name a column of
                ' the row. Value and oldvalue both receive the same cell, and the field is marked
                ' unchanged, so a freshly loaded card reports no edits.
                oInfo.value = dRow(oInfo.fieldName)
                oInfo.oldvalue = dRow(oInfo.fieldName)
                oInfo.isChanged = False
                oInfo.visible = True
                dReturn = True
            End If
        Next
        If dReturn Then Return Me Else Return Nothing
    End Function
    '用于将ArrayLits转化成CardDataInfo,Reader为null时返回nothing
    Public Function Convert(ByVal Reader As ArrayList) As CardDataInfo
        If Reader Is Nothing Then Return Nothing
        Dim dReturn As Boolean = False
        For i As Integer = 0 To Reader.Count - 1
            Dim oInfo As InfoBase
            Dim pInfo As PropertyInfo = Me.GetType.GetProperty(LCase(Reader(i).name))
            If Not pInfo Is Nothing Then
                oInfo = CType(pInfo.GetValue(Me, Nothing), InfoBase)
                oInfo.value = Reader(i).value
                oInfo.oldvalue = Reader(i).value
                oInfo.isChanged = False
                oInfo.visible = True
                dReturn = True
            End If
        Next
        If dReturn Then Return Me Else Return Nothing
    End Function
    '将CardDataInfo转化成DataRow,可以进行添加到dataset中，为null值返回nothing
    Public Sub Convert(ByVal _CardDataInfo As CardDataInfo, ByRef dRow As DataRow)
        If dRow Is Nothing Then Return
        Dim dColumn As DataColumn
        Dim dReturn As Boolean = False
        For Each dColumn In dRow.Table.Columns
            Dim oInfo As InfoBase
            Dim pInfo As PropertyInfo = _CardDataInfo.GetType.GetProperty(LCase(dColumn.ColumnName))
            If Not pInfo Is Nothing Then
                oInfo = CType(pInfo.GetValue(_CardDataInfo, Nothing), InfoBase)
                dRow.Item(oInfo.fieldName) = SharedTools.ReturnValue(oInfo.value)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Assigns only the value of the first property whose name matches, ignoring case. An unknown
    ''' name is ignored without error, and oldvalue and isChanged are not touched here.
    ''' </summary>
    Public Sub SetValue(ByVal sName As String, ByVal value As Object)
        Dim oInfo As InfoBase
        Dim pInfo As PropertyInfo
        Dim aProperty() As PropertyInfo = Me.GetType.GetProperties
        Dim iLoop As Integer
        For iLoop = 0 To aProperty.Length - 1
            pInfo = aProperty(iLoop)
            If UCase(pInfo.Name) = UCase(sName) Then
                oInfo = CType(pInfo.GetValue(Me, Nothing), InfoBase)
                oInfo.value = value
                Exit For
            End If
        Next
    End Sub
    '将当前值付给原值
    Public Sub AcceptChanges()
        Dim oInfo As InfoBase
        Dim pInfo As PropertyInfo
        Dim aProperty() As PropertyInfo = Me.GetType.GetProperties
        Dim iLoop As Integer
        For iLoop = 0 To aProperty.Length - 1
            pInfo = aProperty(iLoop)
            oInfo = CType(pInfo.GetValue(Me, Nothing), InfoBase)
            oInfo.oldvalue = oInfo.value
        Next
    End Sub

    ''' <summary>
    ''' Hands the key list from GetOnlyId to SharedTools.MakeOnlyidString. CheckString uses the
    ''' result as its condition.
    ''' </summary>
    Public Function GetOnlyidAnd() As String
        Return SharedTools.MakeOnlyidString(Me, GetOnlyId)
    End Function

    ''' <summary>
    ''' Only checks that the table exists and has at least one row. It does not look at any row's
    ''' content.
    ''' </summary>
    Public Function iFExistInTab(ByVal oTab As DataTable) As Boolean
        Dim oReturn As Boolean = False
        If oTab Is Nothing Then Return oReturn
        If oTab.Rows.Count <= 0 Then Return oReturn
        Return True
    End Function

    ''' <summary>
    ''' Returns Y when a row with the same key exists. It can feed iFExistInTab to choose between
    ''' CheckHaveRun and CheckNoHaveRun.
    ''' </summary>
    Public Function CheckString() As String
        '获得Check语句
        Return "Select Top 1 'Y' from  " & TableName() & " Where " & GetOnlyidAnd()
    End Function

    ''' <summary>
    ''' Builds the update with the key list as the where-field list and nothing excluded. The change
    ''' stamp and onlyid are refreshed first.
    ''' </summary>
    Public Function CheckHaveRun() As String
        '已存在时，修改值
        Return UpdateString(GetOnlyId, "", True, True)
    End Function

    ''' <summary>
    ''' The arguments match the first InsertString overload, so the key list becomes sOnlyidList,
    ''' and sNoInsert is empty.
    ''' </summary>
    Public Function CheckNoHaveRun() As String
        '不存在时，新增值
        Return InsertString(GetOnlyId, "", True, True)
    End Function

    ''' <summary>
    ''' Accepts any object and copies the value of each InfoBase property into the field of the same
    ''' name here, through SetValue. Properties of other types are skipped, and names that do not
    ''' exist here are ignored. Only value is copied, not oldvalue or the change flags.
    ''' </summary>
    Public Sub CopyValuesToMe(ByVal oInfo As Object)
        If oInfo Is Nothing Then Return
        Dim _oInfo As InfoBase
        Dim pInfo As PropertyInfo
        Dim aProperty() As PropertyInfo = oInfo.GetType.GetProperties
        Dim iLoop As Integer
        For iLoop = 0 To aProperty.Length - 1
            pInfo = aProperty(iLoop)
            _oInfo = TryCast(pInfo.GetValue(oInfo, Nothing), InfoBase)
            If Not _oInfo Is Nothing Then
                SetValue(_oInfo.name, _oInfo.value)
            End If
        Next
    End Sub

    '获得唯一条件
    Public Function GetOnlyId() As String
        ' Comma-separated names of the key properties. SetOnlyId, GetOnlyidAnd, CheckHaveRun and
        ' CheckNoHaveRun all derive their key from this list, so adding a name changes all of them
        ' together.
        Return "id"
    End Function
End Class
