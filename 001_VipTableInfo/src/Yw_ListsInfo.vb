Imports system.Text
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO

<Serializable()> Public Class Yw_ListsInfo
    Private _pid As InfoBase
    Private _tag As InfoBase
    Private _indexrow As InfoBase
    Private _id As InfoBase
    Private _ny1 As InfoBase
    Private _time1 As InfoBase
    Private _ny2 As InfoBase
    Private _time2 As InfoBase
    Private _type As InfoBase
    Private _ms As InfoBase
    Private _ifqycanuse As InfoBase
    Private _valuedatatype As InfoBase
    Private _valuefield As InfoBase
    Private _ifshowvalue As InfoBase
    Private _valuems As InfoBase
    Private _valueformat As InfoBase
    Private _valuemain As InfoBase
    Private _value1datatype As InfoBase
    Private _value1field As InfoBase
    Private _ifshowvalue1 As InfoBase
    Private _value1ms As InfoBase
    Private _value1 As InfoBase
    Private _comparetype As InfoBase
    Private _other1 As InfoBase
    Private _je1 As InfoBase
    Private _doandnodo As InfoBase
    Private _iflw As InfoBase
    Private _ifxz As InfoBase
    Private _useonly As InfoBase
    Private _xsclear As InfoBase
    Private _ismainuseny As InfoBase
    Private _isonline As InfoBase
    Private _isrepeat As InfoBase
    Private _qlwxz As InfoBase
    Private _qtypebz As InfoBase
    Private _salemode As InfoBase
    Private _qyid As InfoBase
    Private _qyvalue As InfoBase
    Private _chgdate As InfoBase
    Private _chgtime As InfoBase
    Private _chgmode As InfoBase
    Private _onlyid As InfoBase
    ''' <summary>
    ''' 值在变化之前事件
    ''' </summary>
    ''' <param name="FieldName">字段名称</param>
    ''' <param name="value">改变的值</param>
    ''' <remarks></remarks>
    <NonSerialized()> Public Event ValueChanging(ByVal FieldName As String, ByVal value As Object)

    ''' <summary>
    ''' 值在变化之后事件
    ''' </summary>
    ''' <param name="FieldName">字段名称</param>
    ''' <param name="value">改变的值</param>
    ''' <remarks></remarks>
    <NonSerialized()> Public Event ValueChanged(ByVal FieldName As String, ByVal value As Object)

    Private Sub AddEvent()
        Dim oTemp As InfoBase = Nothing
        For Each t As System.Reflection.PropertyInfo In Me.GetType.GetProperties()
            oTemp = TryCast(t.GetValue(Me, Nothing), InfoBase)
            If (oTemp IsNot Nothing) Then
                AddHandler oTemp.ValueChanging, AddressOf VChanging
                AddHandler oTemp.ValueChanged, AddressOf VChanged

            End If
        Next
    End Sub

    Private Sub VChanging(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanging(FieldName, value)
    End Sub

    Private Sub VChanged(ByVal FieldName As String, ByVal value As Object)
        RaiseEvent ValueChanged(FieldName, value)
    End Sub

    Public Property pid() As InfoBase
        Get
            Return _pid
        End Get
        Set(ByVal Value As InfoBase)
            _pid = Value
        End Set
    End Property


    Public Property tag() As InfoBase
        Get
            Return _tag
        End Get
        Set(ByVal Value As InfoBase)
            _tag = Value
        End Set
    End Property


    Public Property indexrow() As InfoBase
        Get
            Return _indexrow
        End Get
        Set(ByVal Value As InfoBase)
            _indexrow = Value
        End Set
    End Property


    Public Property id() As InfoBase
        Get
            Return _id
        End Get
        Set(ByVal Value As InfoBase)
            _id = Value
        End Set
    End Property


    Public Property ny1() As InfoBase
        Get
            Return _ny1
        End Get
        Set(ByVal Value As InfoBase)
            _ny1 = Value
        End Set
    End Property


    Public Property time1() As InfoBase
        Get
            Return _time1
        End Get
        Set(ByVal Value As InfoBase)
            _time1 = Value
        End Set
    End Property


    Public Property ny2() As InfoBase
        Get
            Return _ny2
        End Get
        Set(ByVal Value As InfoBase)
            _ny2 = Value
        End Set
    End Property


    Public Property time2() As InfoBase
        Get
            Return _time2
        End Get
        Set(ByVal Value As InfoBase)
            _time2 = Value
        End Set
    End Property


    Public Property type() As InfoBase
        Get
            Return _type
        End Get
        Set(ByVal Value As InfoBase)
            _type = Value
        End Set
    End Property


    Public Property ms() As InfoBase
        Get
            Return _ms
        End Get
        Set(ByVal Value As InfoBase)
            _ms = Value
        End Set
    End Property


    Public Property ifqycanuse() As InfoBase
        Get
            Return _ifqycanuse
        End Get
        Set(ByVal Value As InfoBase)
            _ifqycanuse = Value
        End Set
    End Property


    Public Property valuedatatype() As InfoBase
        Get
            Return _valuedatatype
        End Get
        Set(ByVal Value As InfoBase)
            _valuedatatype = Value
        End Set
    End Property


    Public Property valuefield() As InfoBase
        Get
            Return _valuefield
        End Get
        Set(ByVal Value As InfoBase)
            _valuefield = Value
        End Set
    End Property


    Public Property ifshowvalue() As InfoBase
        Get
            Return _ifshowvalue
        End Get
        Set(ByVal Value As InfoBase)
            _ifshowvalue = Value
        End Set
    End Property


    Public Property valuems() As InfoBase
        Get
            Return _valuems
        End Get
        Set(ByVal Value As InfoBase)
            _valuems = Value
        End Set
    End Property


    Public Property valueformat() As InfoBase
        Get
            Return _valueformat
        End Get
        Set(ByVal Value As InfoBase)
            _valueformat = Value
        End Set
    End Property


    Public Property valuemain() As InfoBase
        Get
            Return _valuemain
        End Get
        Set(ByVal Value As InfoBase)
            _valuemain = Value
        End Set
    End Property


    Public Property value1datatype() As InfoBase
        Get
            Return _value1datatype
        End Get
        Set(ByVal Value As InfoBase)
            _value1datatype = Value
        End Set
    End Property


    Public Property value1field() As InfoBase
        Get
            Return _value1field
        End Get
        Set(ByVal Value As InfoBase)
            _value1field = Value
        End Set
    End Property


    Public Property ifshowvalue1() As InfoBase
        Get
            Return _ifshowvalue1
        End Get
        Set(ByVal Value As InfoBase)
            _ifshowvalue1 = Value
        End Set
    End Property


    Public Property value1ms() As InfoBase
        Get
            Return _value1ms
        End Get
        Set(ByVal Value As InfoBase)
            _value1ms = Value
        End Set
    End Property


    Public Property value1() As InfoBase
        Get
            Return _value1
        End Get
        Set(ByVal Value As InfoBase)
            _value1 = Value
        End Set
    End Property


    Public Property comparetype() As InfoBase
        Get
            Return _comparetype
        End Get
        Set(ByVal Value As InfoBase)
            _comparetype = Value
        End Set
    End Property


    Public Property other1() As InfoBase
        Get
            Return _other1
        End Get
        Set(ByVal Value As InfoBase)
            _other1 = Value
        End Set
    End Property


    Public Property je1() As InfoBase
        Get
            Return _je1
        End Get
        Set(ByVal Value As InfoBase)
            _je1 = Value
        End Set
    End Property


    Public Property doandnodo() As InfoBase
        Get
            Return _doandnodo
        End Get
        Set(ByVal Value As InfoBase)
            _doandnodo = Value
        End Set
    End Property


    Public Property iflw() As InfoBase
        Get
            Return _iflw
        End Get
        Set(ByVal Value As InfoBase)
            _iflw = Value
        End Set
    End Property


    Public Property ifxz() As InfoBase
        Get
            Return _ifxz
        End Get
        Set(ByVal Value As InfoBase)
            _ifxz = Value
        End Set
    End Property


    Public Property useonly() As InfoBase
        Get
            Return _useonly
        End Get
        Set(ByVal Value As InfoBase)
            _useonly = Value
        End Set
    End Property


    Public Property xsclear() As InfoBase
        Get
            Return _xsclear
        End Get
        Set(ByVal Value As InfoBase)
            _xsclear = Value
        End Set
    End Property


    Public Property ismainuseny() As InfoBase
        Get
            Return _ismainuseny
        End Get
        Set(ByVal Value As InfoBase)
            _ismainuseny = Value
        End Set
    End Property


    Public Property isonline() As InfoBase
        Get
            Return _isonline
        End Get
        Set(ByVal Value As InfoBase)
            _isonline = Value
        End Set
    End Property


    Public Property isrepeat() As InfoBase
        Get
            Return _isrepeat
        End Get
        Set(ByVal Value As InfoBase)
            _isrepeat = Value
        End Set
    End Property


    Public Property qlwxz() As InfoBase
        Get
            Return _qlwxz
        End Get
        Set(ByVal Value As InfoBase)
            _qlwxz = Value
        End Set
    End Property


    Public Property qtypebz() As InfoBase
        Get
            Return _qtypebz
        End Get
        Set(ByVal Value As InfoBase)
            _qtypebz = Value
        End Set
    End Property


    Public Property salemode() As InfoBase
        Get
            Return _salemode
        End Get
        Set(ByVal Value As InfoBase)
            _salemode = Value
        End Set
    End Property


    Public Property qyid() As InfoBase
        Get
            Return _qyid
        End Get
        Set(ByVal Value As InfoBase)
            _qyid = Value
        End Set
    End Property


    Public Property qyvalue() As InfoBase
        Get
            Return _qyvalue
        End Get
        Set(ByVal Value As InfoBase)
            _qyvalue = Value
        End Set
    End Property


    Public Property chgdate() As InfoBase
        Get
            Return _chgdate
        End Get
        Set(ByVal Value As InfoBase)
            _chgdate = Value
        End Set
    End Property


    Public Property chgtime() As InfoBase
        Get
            Return _chgtime
        End Get
        Set(ByVal Value As InfoBase)
            _chgtime = Value
        End Set
    End Property


    Public Property chgmode() As InfoBase
        Get
            Return _chgmode
        End Get
        Set(ByVal Value As InfoBase)
            _chgmode = Value
        End Set
    End Property


    Public Property onlyid() As InfoBase
        Get
            Return _onlyid
        End Get
        Set(ByVal Value As InfoBase)
            _onlyid = Value
        End Set
    End Property

    ''' <summary>
    '''  设置默认的时间 按当前 日期时间
    ''' </summary>
    ''' <remarks></remarks>
	''' <strong>调用的时机：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 1、当需要保存记录时，可能一部分字段用户没有填写，如还想自动保存当前填写的值，可调用这个方法<br>
    ''' 每个表只有一个设置时间的字段。<br>
    ''' </span>
	''' <strong>特别的对象：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 自动保存时间字段，每个表只有一个设置时间的字段。<br>
    ''' 1、Yw_Orders表中：（chgdate）<br>
    ''' 2、Yw_OrdersOut表中：（chgdate）<br>
    ''' 3、Yw_Payment表中：（chgdate）<br>
    ''' 4、Yw_Shantou表中：（chgdate）<br>
    ''' 5、Yw_Sites表中：（chgdate）<br>
    ''' 6、Yw_Tablestru表中：（chgdate）<br>
    ''' </span>
	''' 
	''' 
    Public Sub SetDateTime()
        Dim dNow As DateTime = DateTime.Now
        _chgdate.value = Format(dNow, "yyyy-MM-dd")
        _chgtime.value = Format(dNow, "HH:mm:ss")

        _chgdate.isChanged = False
        _chgtime.isChanged = False
    End Sub

    ''' <summary>
    ''' 自动添加唯一码
    ''' </summary>
    ''' <remarks></remarks>
	''' <strong>调用的时机：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 1、当需要保存记录时，自动用这个字段，进行更新。<br>
    ''' 所有凡是带有唯一码（_onlyid）这个字段的，在添加前都可以自动值赋值。<br>
    ''' </span>
	''' <strong>特别的对象：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 自动保存唯一码。<br>
    ''' 1、Yw_Blysis表中：（Onlyid）<br>
    ''' 2、Yw_Classinfo表中：（Onlyid）<br>
    ''' 3、Yw_Frame表中：（Onlyid）<br>
    ''' 4、Yw_Franchisor表中：（Onlyid）<br>
    ''' 5、Yw_Gift表中：（Onlyid）<br>
    ''' 6、Yw_Giftslist表中：（Onlyid）<br>
    ''' 7、Yw_Kfile表中：（Onlyid）<br>
    ''' 8、Yw_Kfileform表中：（Onlyid）<br>
    ''' 9、Yw_Kfileformsids表中：（Onlyid）<br>
    ''' 10、Yw_Kfilesids表中：（Onlyid）<br>
    ''' 11、Yw_Kinds表中：（Onlyid）<br>
    ''' 12、Yw_Koulings表中：（Onlyid）<br>
    ''' 13、Yw_Lists表中：（Onlyid）<br>
    ''' 14、Yw_Newmessage表中：（Onlyid）<br>
    ''' 15、Yw_Payment表中：（Onlyid）<br>
    ''' 16、Yw_Prikind表中：（Onlyid）<br>
    ''' 17、Yw_Qkinds表中：（Onlyid）<br>
    ''' 18、Yw_Reportform表中：（Onlyid）<br>
    ''' 19、Yw_Rules表中：（Onlyid）<br>
    ''' 20、Yw_Saleapply表中：（Onlyid）<br>
    ''' 21、Yw_Shantou表中：（Onlyid）<br>
    ''' 22、Yw_Shinfos表中：（Onlyid）<br>
    ''' 23、Yw_Sites表中：（Onlyid）<br>
    ''' 24、Yw_Smsinfos表中：（Onlyid）<br>
    ''' </span>
	''' 
	''' 
    Public Sub SetOnlyId()
        Dim oTemp() As String = GetOnlyId().Split(",")
        Dim sTemp As String
        Me._onlyid.value = ""
        For Each sTemp In oTemp
            _onlyid.value = _onlyid.value + getValue(sTemp).ToString()
        Next
    End Sub

    ''' <summary>
    ''' 实例化对象
    ''' 同时给类里所有的字段进行赋值，以方便以后赋值
    ''' </summary>
    ''' <remarks></remarks>
	''' <strong>调用的时机：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 1、当需要实例化对象时 ； <br>
    ''' </span>
	''' <strong>特别的对象：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 每个表都有可能调用这个方法来实例化对象。<br>
    ''' </span>
	''' 
    Public Sub New()
        _pid = New InfoBase("pid", "pid", "", "pid")
        _tag = New InfoBase("tag", "tag", "Z", "tag")
        _indexrow = New InfoBase("indexrow", "indexrow", "01", "indexrow")
        _id = New InfoBase("id", "id", "", "id")
        _ny1 = New InfoBase("ny1", "ny1", "0000-00-00", "ny1")
        _time1 = New InfoBase("time1", "time1", "00:00:00", "time1")
        _ny2 = New InfoBase("ny2", "ny2", "9999-99-99", "ny2")
        _time2 = New InfoBase("time2", "time2", "24:00:00", "time2")
        _type = New InfoBase("type", "type", "", "type")
        _ms = New InfoBase("ms", "ms", "", "ms")
        _ifqycanuse = New InfoBase("ifqycanuse", "ifqycanuse", "N", "ifqycanuse")
        _valuedatatype = New InfoBase("valuedatatype", "valuedatatype", "V", "valuedatatype")
        _valuefield = New InfoBase("valuefield", "valuefield", "", "valuefield")
        _ifshowvalue = New InfoBase("ifshowvalue", "ifshowvalue", "Y", "ifshowvalue")
        _valuems = New InfoBase("valuems", "valuems", "", "valuems")
        _valueformat = New InfoBase("valueformat", "valueformat", "", "valueformat")
        _valuemain = New InfoBase("valuemain", "valuemain", "", "valuemain")
        _value1datatype = New InfoBase("value1datatype", "value1datatype", "V", "value1datatype")
        _value1field = New InfoBase("value1field", "value1field", "", "value1field")
        _ifshowvalue1 = New InfoBase("ifshowvalue1", "ifshowvalue1", "Y", "ifshowvalue1")
        _value1ms = New InfoBase("value1ms", "value1ms", "", "value1ms")
        _value1 = New InfoBase("value1", "value1", "", "value1")
        _comparetype = New InfoBase("comparetype", "comparetype", "IN", "comparetype")
        _other1 = New InfoBase("other1", "other1", "", "other1")
        _je1 = New InfoBase("je1", "je1", 0, "je1")
        _doandnodo = New InfoBase("doandnodo", "doandnodo", "N", "doandnodo")
        _iflw = New InfoBase("iflw", "iflw", "N", "iflw")
        _ifxz = New InfoBase("ifxz", "ifxz", "N", "ifxz")
        _useonly = New InfoBase("useonly", "useonly", "N", "useonly")
        _xsclear = New InfoBase("xsclear", "xsclear", "N", "xsclear")
        _ismainuseny = New InfoBase("ismainuseny", "ismainuseny", "N", "ismainuseny")
        _isonline = New InfoBase("isonline", "isonline", "Y", "isonline")
        _isrepeat = New InfoBase("isrepeat", "isrepeat", "N", "isrepeat")
        _qlwxz = New InfoBase("qlwxz", "qlwxz", "N", "qlwxz")
        _qtypebz = New InfoBase("qtypebz", "qtypebz", "QC", "qtypebz")
        _salemode = New InfoBase("salemode", "salemode", "XS", "salemode")
        _qyid = New InfoBase("qyid", "qyid", "", "qyid")
        _qyvalue = New InfoBase("qyvalue", "qyvalue", "", "qyvalue")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "chgdate")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "chgtime")
        _chgmode = New InfoBase("chgmode", "chgmode", "N", "chgmode")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "onlyid")
        AddEvent()
    End Sub

    ''' <summary>
    ''' 实例化对象
    ''' </summary>
    ''' <remarks></remarks>
	''' <strong>调用的时机：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 1、当需要实例化对象时，如需要自动给更新日期和时间，请传 true<br>
    ''' 如果传了 true 则调用 SetDateTime 方法，自动给照片和录象的上传时间更新成当前的时间，<br>
    ''' 但如果有其它的情况，建议还是传 false ，自已处理。<br>
    ''' </span>
	''' <strong>特别的对象：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 每个表都有可能调用这个方法来实例化对象。<br>
    ''' 自动保存时间字段，每个表只有一个设置时间的字段。<br>
    ''' 1、Yw_Orders表中：（chgdate）<br>
    ''' 2、Yw_OrdersOut表中：（chgdate）<br>
    ''' 3、Yw_Payment表中：（chgdate）<br>
    ''' 4、Yw_Shantou表中：（chgdate）<br>
    ''' 5、Yw_Sites表中：（chgdate）<br>
    ''' 6、Yw_Tablestru表中：（chgdate）<br>
    ''' </span>
	''' 
    ''' <param name="dDate">true 实例化对象后设置更新时间和日期，-1 False 实例化后不设置更新时间和日期。</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal dDate As Boolean)
        _pid = New InfoBase("pid", "pid", "", "pid")
        _tag = New InfoBase("tag", "tag", "Z", "tag")
        _indexrow = New InfoBase("indexrow", "indexrow", "01", "indexrow")
        _id = New InfoBase("id", "id", "", "id")
        _ny1 = New InfoBase("ny1", "ny1", "0000-00-00", "ny1")
        _time1 = New InfoBase("time1", "time1", "00:00:00", "time1")
        _ny2 = New InfoBase("ny2", "ny2", "9999-99-99", "ny2")
        _time2 = New InfoBase("time2", "time2", "24:00:00", "time2")
        _type = New InfoBase("type", "type", "", "type")
        _ms = New InfoBase("ms", "ms", "", "ms")
        _ifqycanuse = New InfoBase("ifqycanuse", "ifqycanuse", "N", "ifqycanuse")
        _valuedatatype = New InfoBase("valuedatatype", "valuedatatype", "V", "valuedatatype")
        _valuefield = New InfoBase("valuefield", "valuefield", "", "valuefield")
        _ifshowvalue = New InfoBase("ifshowvalue", "ifshowvalue", "Y", "ifshowvalue")
        _valuems = New InfoBase("valuems", "valuems", "", "valuems")
        _valueformat = New InfoBase("valueformat", "valueformat", "", "valueformat")
        _valuemain = New InfoBase("valuemain", "valuemain", "", "valuemain")
        _value1datatype = New InfoBase("value1datatype", "value1datatype", "V", "value1datatype")
        _value1field = New InfoBase("value1field", "value1field", "", "value1field")
        _ifshowvalue1 = New InfoBase("ifshowvalue1", "ifshowvalue1", "Y", "ifshowvalue1")
        _value1ms = New InfoBase("value1ms", "value1ms", "", "value1ms")
        _value1 = New InfoBase("value1", "value1", "", "value1")
        _comparetype = New InfoBase("comparetype", "comparetype", "IN", "comparetype")
        _other1 = New InfoBase("other1", "other1", "", "other1")
        _je1 = New InfoBase("je1", "je1", 0, "je1")
        _doandnodo = New InfoBase("doandnodo", "doandnodo", "N", "doandnodo")
        _iflw = New InfoBase("iflw", "iflw", "N", "iflw")
        _ifxz = New InfoBase("ifxz", "ifxz", "N", "ifxz")
        _useonly = New InfoBase("useonly", "useonly", "N", "useonly")
        _xsclear = New InfoBase("xsclear", "xsclear", "N", "xsclear")
        _ismainuseny = New InfoBase("ismainuseny", "ismainuseny", "N", "ismainuseny")
        _isonline = New InfoBase("isonline", "isonline", "Y", "isonline")
        _isrepeat = New InfoBase("isrepeat", "isrepeat", "N", "isrepeat")
        _qlwxz = New InfoBase("qlwxz", "qlwxz", "N", "qlwxz")
        _qtypebz = New InfoBase("qtypebz", "qtypebz", "QC", "qtypebz")
        _salemode = New InfoBase("salemode", "salemode", "XS", "salemode")
        _qyid = New InfoBase("qyid", "qyid", "", "qyid")
        _qyvalue = New InfoBase("qyvalue", "qyvalue", "", "qyvalue")
        _chgdate = New InfoBase("chgdate", "chgdate", "2000-01-01", "chgdate")
        _chgtime = New InfoBase("chgtime", "chgtime", "00:00:00", "chgtime")
        _chgmode = New InfoBase("chgmode", "chgmode", "N", "chgmode")
        _onlyid = New InfoBase("onlyid", "onlyid", "", "onlyid")
        If (dDate) Then
            SetDateTime()
        End If
        AddEvent()
    End Sub

    ''' <summary>
    ''' 返回表名
    ''' </summary>
    ''' <remarks></remarks>
	''' <strong>调用的时机：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 1、当需要生成Sql语句时 ； <br>
    ''' 2、如有可能，建议用动态字符串，以方便表名改变时同时更新<br>
    ''' </span>
	''' <strong>特别的对象：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 每个表都有可能调用这个方法。<br>
    ''' </span>
	''' 
    Public Function TableName() As String
        Return " Yw_Lists "
    End Function

    ''' <summary>
    ''' 支持序列化
    ''' </summary>
    ''' <returns></returns>
	''' <strong>特别的对象：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 每个表都有可能调用这个方法。<br>
    ''' </span>
    ''' <remarks></remarks>
    Public Function clone() As Yw_ListsInfo
        Dim ms As New MemoryStream()
        Dim context As New System.Runtime.Serialization.StreamingContext(System.Runtime.Serialization.StreamingContextStates.Clone)
        Dim bf As New BinaryFormatter(Nothing, context)
        bf.Serialize(ms, Me)
        ms.Seek(0, System.IO.SeekOrigin.Begin)
        clone = DirectCast(bf.Deserialize(ms), Yw_ListsInfo)
        ms.Close()
    End Function


    ''' <summary>
    ''' 返回值
    ''' </summary>
    ''' <param name="sName">要返回的字段名称，用大小都可，自动转换成大写</param>
    ''' <returns>如果传入的名称存在，返回值，不存在，返回空</returns>
    ''' <remarks></remarks>
    Public Function getValue(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.Value)
    End Function

    ''' <summary>
    ''' 返回旧值
    ''' </summary>
    ''' <param name="sName">要返回的字段名称，用大小都可，自动转换成大写</param>
    ''' <returns>如果传入的名称存在，返回值，不存在，返回空</returns>
    ''' <remarks></remarks>
    Public Function getOldValue(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.OldValue)
    End Function

    ''' <summary>
    ''' 返回字段的描述
    ''' </summary>
    ''' <param name="sName">要返回的字段名称，用大小都可，自动转换成大写</param>
    ''' <returns>如果传入的名称存在，返回值，不存在，返回空</returns>
    ''' <remarks></remarks>
    Public Function getValueDescriptor(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.Descriptor)
    End Function

    ''' <summary>
    ''' 字段是否可插入
    ''' </summary>
    ''' <param name="sName">要返回的字段名称，用大小都可，自动转换成大写</param>
    ''' <returns>如果传入的名称存在，返回值，不存在，返回空</returns>
    ''' <remarks></remarks>
    Public Function getValueVisible(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.Visible)
    End Function

    ''' <summary>
    ''' 返回真实字段名称
    ''' </summary>
    ''' <param name="sName">要返回的字段名称，用大小都可，自动转换成大写</param>
    ''' <returns>如果传入的名称存在，返回值，不存在，返回空</returns>
    ''' <remarks></remarks>
    Public Function getValueFieldName(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.FieldName)
    End Function

    ''' <summary>
    ''' 该字段是否已改变
    ''' </summary>
    ''' <param name="sName">要返回的字段名称，用大小都可，自动转换成大写</param>
    ''' <returns>如果传入的名称存在，返回值，不存在，返回空</returns>
    ''' <remarks></remarks>
    Public Function getValueIsChanged(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.IsChanged)
    End Function

    ''' <summary>
    ''' 返回字段的类型 即返回值是：N\D\C
    ''' </summary>
    ''' <param name="sName">要返回的字段名称，用大小都可，自动转换成大写</param>
    ''' <returns>如果传入的名称存在，返回值，不存在，返回空</returns>
    ''' <remarks></remarks>
    Public Function getValueType(ByVal sName As String) As Object
        Return getValueS(sName, ValueOne.ValueType)
    End Function


    Public Enum ValueOne
        Value = 0
        OldValue = 1
        ValueType = 2
        IsChanged = 3
        FieldName = 4
        Visible = 5
        Descriptor = 6
    End Enum

    ''' <summary>
    ''' 返回值，通用的方法
    ''' </summary>
    ''' <param name="sName">要返回的字段名称，用大小都可，自动转换成大写</param>
    ''' <returns>如果传入的名称存在，返回值，不存在，返回空</returns>
    ''' <remarks></remarks>
    Public Function getValueS(ByVal sName As String, ByVal GetValueOne As ValueOne) As Object
        Dim oTemp As InfoBase
        For Each t As System.Reflection.PropertyInfo In Me.GetType.GetProperties()
            If UCase(t.Name) = UCase(sName) Then
                oTemp = CType(t.GetValue(Me, Nothing), InfoBase)
                Select Case GetValueOne
                    Case ValueOne.Value
                        Return oTemp.value
                    Case ValueOne.OldValue
                        Return oTemp.oldvalue
                    Case ValueOne.ValueType
                        Return oTemp.valueType
                    Case ValueOne.Descriptor
                        Return oTemp.Descriptor
                    Case ValueOne.FieldName
                        Return oTemp.fieldName
                    Case ValueOne.Visible
                        Return oTemp.visible
                    Case ValueOne.IsChanged
                        Return oTemp.isChanged
                End Select
            End If
        Next
        Return Nothing
    End Function


    ''' <summary>
    ''' <p>
    ''' 生成插入数据库的 Sql 语句，特点：
    ''' </p>
    ''' <p>
    ''' sOnlyidList 要插入到字段 default 的值，没有就传空 ''<br>
    ''' sNoInsert 不要插入到独立的表的字段，中间用都号隔开 如： ”pid,tag"
    ''' </p>
    ''' </summary>
    ''' <param name="sOnlyidList">增加唯一码的项目</param>
    ''' <param name="sNoInsert">不用添加的字段名称，用“,”隔开</param>
    ''' <returns>返回插入数据库的 Sql 语句</returns>
    ''' <remarks></remarks>
	''' <strong>调用的时机：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 1、保存记录时。<br>
    ''' </span>
	''' <strong>特别的对象：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 每个表都有可能。<br>
    ''' </span>
	''' 
    Public Function InsertString(ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then Me.SetDateTime()
        If dAutoOnlyid Then Me.SetOnlyId()
        Return SharedTools.MakeDbInsert(Me, Nothing, sOnlyidList, sNoInsert)
    End Function

    ''' <summary>
    ''' <p>
    ''' 生成插入数据库(Select 语句)的 Sql 语句形式：insert into 表名 Select 常量  AS 名字 from sysobjects where 表等于系统表 and  names Not In(Select 独立表的字段)，特点：
    ''' </p>
    ''' <p>
    ''' sOnlyId 分割可插入语句用他隔开<br>
    ''' sOnlyidList 要插入到字段 default 的值，没有就传空 ''<br>
    ''' sNoInsert 不要插入到独立的表的字段，中间用都号隔开 如： ”pid,tag" 
    ''' </p>
    ''' </summary>
    ''' <param name="sOnlyId">分割可插入语句用这个隔开</param>
    ''' <param name="sOnlyidList">增加唯一码的项目</param>
    ''' <param name="sNoInsert">不用添加的字段名称，用“,”隔开</param>
    ''' <returns>返回插入数据库的 Sql 语句</returns>
    ''' <remarks></remarks>
	''' <strong>调用的时机：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 1、保存记录时。<br>
    ''' </span>
	''' <strong>特别的对象：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 每个表都有可能。<br>
    ''' </span>
	''' 
    Public Function InsertString(ByVal sOnlyId As String, ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then Me.SetDateTime()
        If dAutoOnlyid Then Me.SetOnlyId()
        Return SharedTools.MakeDbInsert(Me, sOnlyId, sOnlyidList, sNoInsert)
    End Function


    ''' <summary>
    ''' <p>
    ''' 生成更新数据库的 Sql 语句，特点：
    ''' </p>
    ''' <p>
    ''' sUpdateString 如果不为空，则更新后面加，如自好化的，一般为空 ''<br>
    ''' sWhere 要更新的条件，如没有条件，则可为空 ''<br>
    ''' sNoUpDate 不要插入到独立的表的字段，中间用都号隔开 如： ”pid,tag"
    ''' </p>
    ''' </summary>
    ''' <param name="sUpdateString">更新字段后面加的值</param>
    ''' <param name="sWhereFieldList">查询字符串</param>
    ''' <param name="sNoUpDate">不用更新的字段名称，用“,”隔开</param>
    ''' <returns>返回更新数据库的 Sql 语句</returns>
    ''' <remarks></remarks>
	''' <strong>调用的时机：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 1、保存记录时。<br>
    ''' 2、同时可自定义更新字段表达式，一般为空 ''。<br>
    ''' </span>
	''' <strong>特别的对象：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 每个表都有可能。<br>
    ''' </span>
	''' 
    Public Function UpdateString(ByVal sUpdateString As String, ByVal sWhereFieldList As String, ByVal sNoUpDate As String, ByVal sWhere As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then Me.SetDateTime()
        If dAutoOnlyid Then Me.SetOnlyId()

        Return SharedTools.MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)
    End Function

    ''' <summary>
    ''' <p>
    ''' 生成更新数据库的 Sql 语句及条件，条件为更新所有记录条件的表达式，不包含所有记录，改变增加唯一码、修改日期、时间，特点：
    ''' </p>
    ''' <p>
    ''' sWhere 要更新的条件，如没有条件，则可为空 ''<br>
    ''' sNoUpDate 不要插入到独立的表的字段，中间用都号隔开 如： ”pid,tag"
    ''' </p>
    ''' </summary>
    ''' <param name="sNoUpDate">”不要更新的字段，用”,”分隔</param>
    ''' <returns>''返回更新数据库的 Sql 语句及语法</returns>
    ''' <remarks></remarks>
	''' <strong>调用的时机：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 1、保存记录时。<br>
    ''' </span>
	''' <strong>特别的对象：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 每个表都有可能。<br>
    ''' </span>
	''' 
    Public Function UpdateString(ByVal sWhereFieldList As String, _
                    ByVal sNoUpDate As String, _
                    Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String

        If dAutoChgDate Then Me.SetDateTime()
        If dAutoOnlyid Then Me.SetOnlyId()

        Return SharedTools.MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)
    End Function

    ''' <summary>
    ''' <p>
    ''' 生成删除数据库的 Sql 语句，特点：
    ''' </p>
    ''' <p>
    ''' sWhere 要删除的条件,参数格式：可以为 "‘email’='sss'" 或 "where ‘email’='sss'" 或 "select * from Yw_Datas where ‘email’='sss'"
    ''' </p>
    ''' </summary>
    ''' <param name="sWhere">要删除的条件，完整的语句,参数格式：可以为 "‘email’='sss'" 或 "where ‘email’='sss'" 或 "select * from Yw_Datas where ‘email’='sss'"</param>
    ''' <returns>返回删除数据库的 Sql 语句</returns>
    ''' <remarks></remarks>
	''' <strong>调用的时机：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 1、保存记录时。<br>
    ''' </span>
	''' <strong>特别的对象：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 每个表都有可能。<br>
    ''' </span>
	''' 
    Public Function DeleteString(ByVal sWhere) As String
        Dim sWheres As String
        If (Not UCase(sWhere).Contains("WHERE")) And (sWhere <> "") Then
            sWheres = " Where " & sWhere
        Else
            sWheres = sWhere
        End If
        Return "Delete from Yw_Lists " & sWheres
    End Function

    ''' <summary>
    ''' <p>
    ''' 生成 Sql 语句，当表最多存在一条记录时，特点：
    ''' </p>
    ''' <p>
    ''' select  字段列表 from " 表名 where " & 查询语句<br>
    ''' sSelect:是你需要查询的字段，多个可用，分开，也可用 * ，例如：getTop1String(" * ", "a=1 and b=2") <br>
    ''' sWhere:是查询的条件，如查询所有记录不加任何条件，请传 “ ”，如有查询条件，必需加 where
    ''' </p>
    ''' </summary>
    ''' <param name="sSelect">是你需要查询的字段，多个可用，分开，也可用 * ，例如：getTop1String(" * ", "a=1 and b=2")</param>
    ''' <param name="sWhere">是查询的条件，如查询所有记录不加任何条件，请传 “ ”，如有查询条件，必需加 where</param>
    ''' <returns>返回查询单条记录的 Sql 语句</returns>
    ''' <remarks></remarks>
	''' <strong>调用的时机：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 1、查询一条记录。<br>
    ''' </span>
	''' <strong>特别的对象：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 每个表都有可能。<br>
    ''' </span>
	''' 
    Public Function GetOneString(ByVal sSelect As String, ByVal sWhere As String) As String
        Return Me.GetOne(sSelect, sWhere, Nothing, Nothing)
    End Function

    ''' <summary>
    ''' <p>
    ''' 生成 Sql 语句，当表最多存在一条记录时，特点：
    ''' </p>
    ''' <p>
    ''' select  字段列表 from " 表名 where " & 查询语句<br>
    ''' sSelect:是你需要查询的字段，多个可用，分开，也可用 * ，例如：getTop1String(" * ", "a=1 and b=2") <br>
    ''' </p>
    ''' </summary>
    ''' <param name="sSelect">是你需要查询的字段，多个可用，分开，也可用 * ，例如：getTop1String(" * ", "a=1 and b=2")</param>
    ''' <param name="sFieldList">是字段的名称，不能用 * ，多个可用 , 分开的，不能包含空格或多余的，号，如 "a,b,c","|"</param>
    ''' <param name="sValueList">与 sFieldList 这些字段对应的值，也可用 , 分开，如有空的，写个空 "" ，不能包含空格或多余的，号，这里特殊 "|" 相当于 "','"</param>
    ''' <returns>返回查询单条记录的 Sql 语句</returns>
    ''' <remarks></remarks>
	''' <strong>调用的时机：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 1、查询一条记录。<br>
    ''' </span>
	''' <strong>特别的对象：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 每个表都有可能。<br>
    ''' </span>
	''' 
    Public Function GetOneString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Return Me.GetOne(sSelect, Nothing, sFieldList, sValueList)
    End Function

    ''' <summary>
    ''' <p>
    ''' 生成 Sql 语句，当表存在多条记录时，特点：
    ''' </p>
    ''' <p>
    ''' select  字段列表 from " 表名 where " & 查询语句<br>
    ''' sSelect:是你需要查询的字段，多个可用，分开，也可用 * ，例如：getTop1String(" * ", "a=1 and b=2") <br>
    ''' sWhere:是查询的条件，如查询所有记录不加任何条件，请传 “ ”，如有查询条件，必需加 where
    ''' </p>
    ''' </summary>
    ''' <param name="sSelect">是你需要查询的字段，多个可用，分开，也可用 * ，例如：getTop1String(" * ", "a=1 and b=2")</param>
    ''' <param name="sWhere">是查询的条件，如查询所有记录不加任何条件，请传 “ ”，如有查询条件，必需加 where</param>
    ''' <returns>返回查询单条记录的 Sql 语句</returns>
    ''' <remarks></remarks>
	''' <strong>调用的时机：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 1、查询多条记录。<br>
    ''' </span>
	''' <strong>特别的对象：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 每个表都有可能。<br>
    ''' </span>
    Public Function GetMoreString(ByVal sSelect As String, ByVal sWhere As String) As String
        Return Me.GetMore(sSelect, sWhere, Nothing, Nothing)
    End Function

    ''' <summary>
    ''' <p>
    ''' 生成 Sql 语句，当表存在多条记录时，特点：
    ''' </p>
    ''' <p>
    ''' select  字段列表 from " 表名 where " & 查询语句<br>
    ''' sSelect:是你需要查询的字段，多个可用，分开，也可用 * ，例如：getTop1String(" * ", "a=1 and b=2") <br>
    ''' sWhere:是查询的条件，如查询所有记录不加任何条件，请传 “ ”，如有查询条件，必需加 where
    ''' </p>
    ''' </summary>
    ''' <param name="sSelect">是你需要查询的字段，多个可用，分开，也可用 * ，例如：getTop1String(" * ", "a=1 and b=2")</param>
    ''' <param name="sFieldList">是字段的名称，不能用 * ，多个可用 , 分开的，不能包含空格或多余的，号，如 "a,b,c","|"</param>
    ''' <param name="sValueList">与 sFieldList 这些字段对应的值，也可用 , 分开，如有空的，写个空 "" ，不能包含空格或多余的，号，这里特殊 "|" 相当于 "','"</param>
    ''' <returns>返回查询单条记录的 Sql 语句</returns>
    ''' <remarks></remarks>
	''' <strong>调用的时机：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 1、查询多条记录。<br>
    ''' </span>
	''' <strong>特别的对象：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 每个表都有可能。<br>
    ''' </span>
    Public Function GetMoreString(ByVal sSelect As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Return Me.GetMore(sSelect, Nothing, sFieldList, sValueList)
    End Function

    Private Function GetOne(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sWhereSql As String = ""
        Try
            If sWhere Is Nothing Then
                sWhereSql = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If (UCase(sWhere).Contains("WHERE") = False) And (sWhere <> "") Then
                    sWhereSql = " Where " & sWhere
                Else
                    sWhereSql = sWhere
                End If
            End If

            GetOne = "Select Top 1 " & sSelect & " from Yw_Lists " & sWhereSql
        Catch ex As Exception
            Throw New ApplicationException(ex.Message, ex)
        Finally
        End Try
    End Function

    Private Function GetMore(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sWhereSql As String = ""
        Try
            If sWhere Is Nothing Then
                sWhereSql = SharedTools.GetSelectWhere(sFieldList, sValueList)
            Else
                If (UCase(sWhere).Contains("WHERE") = False) And (sWhere <> "") Then
                    sWhereSql = " Where " & sWhere
                Else
                    sWhereSql = sWhere
                End If
            End If

            GetMore = "Select  " & sSelect & " from Yw_Lists " & sWhereSql
        Catch ex As Exception
            Throw New ApplicationException(ex.Message, ex)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' <p>
    ''' 从数据库中得到的一行转换成信息类，特点：
    ''' </p>
    ''' <p>
    ''' dRow:DataRow类型的一行，用它转换成信息类，如这行的字段在信息类中不存在，
    ''' </p>
    ''' </summary>
    ''' <param name="dRow"> DataRow类型的一行，用它转换成信息类，如这行的字段在信息类中不存在，将不会转换它</param>
    ''' <returns>返回这行在信息类中已赋值了的信息类</returns>
    ''' <remarks></remarks>
	''' <strong>调用的时机：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 1、取得数据库中的记录时；<br>
    ''' </span>
	''' <strong>特别的对象：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 每个表都有可能。<br>
    ''' </span>
    Public Function Convert(ByVal dRow As System.Data.DataRow) As Yw_ListsInfo
        If dRow Is Nothing Then Return Nothing
        Dim dCopy As Boolean = False
        Dim oTemp As InfoBase
        For Each t As System.Data.DataColumn In dRow.Table.Columns
            Dim oProperty As System.Reflection.PropertyInfo = Me.GetType.GetProperty(LCase(t.ColumnName))
            If (oProperty IsNot Nothing) Then
                oTemp = CType(oProperty.GetValue(Me, Nothing), InfoBase)
                oTemp.value = dRow(oTemp.fieldName)
                oTemp.oldvalue = dRow(oTemp.fieldName)
                oTemp.isChanged = False
                oTemp.visible = True
                dCopy = True
            End If
        Next
        If dCopy Then
            Return Me
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' <p>
    ''' 从数据库中得到的一行转换成信息类，特点：
    ''' </p>
    ''' <p>
    ''' Reader:SqlReader类型，用它转换成信息类，如这行的字段在信息类中不存在，将不会转换它，由于没有不能自动取得所有列，所以这里手工加入到ArrayList中<br>
    ''' 如 reader类型为:<br>
    ''' Dim oArray As New ArrayList<br>
    ''' oArray.Add(oReader("a"))<br>
    ''' oArray.Add(oReader("b"))<br>
    ''' 然后调用本函数：Convert(oArray)<br>
    ''' </p>
    ''' </summary>
    ''' <param name="Reader">SqlReader类型，用它转换成信息类，如这行的字段在信息类中不存在，将不会转换它</param>
    ''' <returns>返回这行在信息类中已赋值了的信息类</returns>
    ''' <remarks></remarks>
	''' <strong>调用的时机：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 1、取得数据库中的记录时；<br>
    ''' </span>
	''' <strong>特别的对象：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' ,
    ''' 每个表都有可能。<br>
    ''' </span>
    Public Function Convert(ByVal Reader As ArrayList) As Yw_ListsInfo
        If Reader Is Nothing Then Return Nothing
        Dim dCopy As Boolean = False
        Dim oTemp As InfoBase
        For i As Integer = 0 To Reader.Count - 1
            Dim oProperty As System.Reflection.PropertyInfo = Me.GetType.GetProperty(LCase(Reader(i).name))
            If (oProperty IsNot Nothing) Then
                oTemp = CType(oProperty.GetValue(Me, Nothing), InfoBase)
                oTemp.value = Reader(i).value
                oTemp.oldvalue = Reader(i).value
                oTemp.isChanged = False
                oTemp.visible = True
                dCopy = True
            End If
        Next
        If dCopy Then
            Return Me
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' <p>
    ''' 将信息类生成df数据库一行格式，特点：
    ''' </p>
    ''' <p>
    ''' _Yw_ListsInfo:信息类<br>
    ''' dRow:生成到的df类型的一行，<br>
    ''' 注意：要生成前：df.Yw_Lists.NewRow()
    ''' </p>
    ''' </summary>
    ''' <param name="_Yw_ListsInfo">信息类，要生成df类型的一行，这行对象的信息全从它 来</param>
    ''' <param name="dRow">生成到的df类型的一行，要生成前：df.Yw_Lists.NewRow()</param>
    ''' <remarks></remarks>
	''' <strong>调用的时机：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 1、要将数值更新回到数据库时；<br>
    ''' </span>
	''' <strong>特别的对象：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 每个表都有可能。<br>
    ''' </span>
    Public Sub Convert(ByVal _Yw_ListsInfo As Yw_ListsInfo, ByRef dRow As System.Data.DataRow)
        If dRow Is Nothing Then Return  'Yw_ListsInfo在这里不会为空，不然 Convert 不会被调用
        Dim dCopy As Boolean = False
        Dim oTemp As InfoBase
        For Each t As System.Data.DataColumn In dRow.Table.Columns
            Dim oProperty As System.Reflection.PropertyInfo = _Yw_ListsInfo.GetType.GetProperty(LCase(t.ColumnName))
            If (oProperty IsNot Nothing) Then
                oTemp = CType(oProperty.GetValue(_Yw_ListsInfo, Nothing), InfoBase)
                dRow(oTemp.fieldName) = SharedTools.ReturnValue(oTemp.value)
            End If
        Next
    End Sub

    ''' <summary>
    ''' 将信息类生成数据库一行格式，特点：
    ''' </summary>
    ''' <param name="sName">要返回的字段名称，用大小都可，自动转换成大写</param>
    ''' <param name="value">字段对应的值</param>
    ''' <remarks></remarks>
	''' <strong>调用的时机：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 1、要将数值更新回到数据库时；<br>
    ''' </span>
	''' <strong>特别的对象：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 每个表都有可能。<br>
    ''' </span>
    Public Sub SetValue(ByVal sName As String, ByVal value As Object)
        Dim oTemp As InfoBase
        For Each t As System.Reflection.PropertyInfo In Me.GetType.GetProperties()
            If UCase(t.Name) = UCase(sName) Then
                oTemp = CType(t.GetValue(Me, Nothing), InfoBase)
                oTemp.value = value
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' 将所有值改变操作为未发生，特点：
    ''' </summary>
    ''' <remarks></remarks>
	''' <strong>调用的时机：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 1、当给信息类重新赋值时;<br>
    ''' </span>
	''' <strong>特别的对象：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 每个表都有可能。<br>
    ''' </span>
    Public Sub AcceptChanges()
        Dim oTemp As InfoBase
        For Each t As System.Reflection.PropertyInfo In Me.GetType.GetProperties()
            oTemp = CType(t.GetValue(Me, Nothing), InfoBase)
            oTemp.oldvalue = oTemp.value
        Next
    End Sub

    ''' <summary>
    ''' 主要为生成Psp及Sql语句中间使用 and ，特点：
    ''' </summary>
    ''' <remarks></remarks>
	''' <strong>调用的时机：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 1、生成sql更新语句及sqp语句时使用;<br>
    ''' </span>
	''' <strong>特别的对象：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 每个表都有可能。<br>
    ''' </span>
    Public Function GetOnlyidAnd() As String
        Return SharedTools.MakeOnlyidString(Me, GetOnlyId)
    End Function

    ''' <summary>
    ''' 根据提供的表格oTab行数来判断是否存在数据
    ''' </summary>
    ''' <param name="oTab"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
	''' <strong>调用的时机：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 1、生成sql更新语句及sqp语句时使用;<br>
    ''' </span>
	''' <strong>特别的对象：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 每个表都有可能。<br>
    ''' </span>
    Public Function iFExistInTab(ByVal oTab As DataTable) As Boolean
        Dim sRet As Boolean = False
        If (oTab Is Nothing) Then
            Return sRet
        End If
        If (oTab.Rows.Count <= 0) Then
            Return sRet
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' 检查sql语句，只，检查主要字段的值是否存在数据库中
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
	''' <strong>调用的时机：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 1、可用于检查该记录是否已存在;<br>
    ''' </span>
	''' <strong>特别的对象：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 每个表都有可能。<br>
    ''' </span>
    Public Function CheckString() As String
        Return "Select Top 1 'Y' from  " & TableName() & " Where " & Me.GetOnlyidAnd()
    End Function

    ''' <summary>
    ''' 检查已存在的情况要运行的sql语句，只，检查主要字段的值是否存在数据库中
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
	''' <strong>调用的时机：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 1、可用于检查该记录已存在情况下运行的sql;<br>
    ''' </span>
	''' <strong>特别的对象：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 每个表都有可能。<br>
    ''' </span>
    Public Function CheckHaveRun() As String
        Return Me.UpdateString(Me.GetOnlyId, "", True, True)
    End Function

    ''' <summary>
    ''' 检查不存在的情况要运行的sql语句，只，检查主要字段的值是否存在数据库中
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
	''' <strong>调用的时机：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 1、可用于检查该数据不存在情况下运行的sql;<br>
    ''' </span>
	''' <strong>特别的对象：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 每个表都有可能。<br>
    ''' </span>
    Public Function CheckNoHaveRun() As String
        Return Me.InsertString(Me.GetOnlyId, "", True, True)
    End Function

    ''' <summary>
    ''' 将其它对象的值，赋值到这个对象 InfoBase ,此函数可实现同类型对象之间值的赋值 
    ''' </summary>
    ''' <param name="oInfo">oInfo 要赋值的对象信息的集合</param>
    ''' <remarks></remarks>
	''' <strong>调用的时机：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 1、这只按信息把信息中的有名称的字段赋值到该对象集合中 ;<br>
    ''' </span>
	''' <strong>特别的对象：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 每个表都有可能。<br>
    ''' </span>
    Public Sub CopyValuesToMe(ByVal oInfo As Object)
        If (oInfo Is Nothing) Then
            Return
        End If
        Dim oTemp As InfoBase
        For Each t As System.Reflection.PropertyInfo In oInfo.GetType.GetProperties()
            oTemp = TryCast(t.GetValue(oInfo, Nothing), InfoBase)
            If (oTemp IsNot Nothing) Then
                SetValue(oTemp.name, oTemp.value)
            End If
        Next
    End Sub


    ''' <summary>
    ''' <p>
    ''' 对象的唯一码组成列表 特点：
    ''' </p>
    ''' <p>
    ''' 例如:return "id,pid,zijh"
    ''' </p>
    ''' </summary>
    ''' <remarks></remarks>
	''' <strong>调用的时机：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 1、取得该组唯一码是在增加 sql 更新语句时会调用;<br>
    ''' </span>
	''' <strong>特别的对象：</strong><br>
    ''' <span style="font-weight: normal;margin-left: 40px;">
    ''' 每个表都有可能。<br>
    ''' </span>
    Public Function GetOnlyId() As String
        Return "pid,tag,indexrow,id"
    End Function


End Class
