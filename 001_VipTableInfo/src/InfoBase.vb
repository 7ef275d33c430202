' Holds one field value with its database column name, display name and description, and coerces
' every read or write to a String or a Decimal according to a type captured at construction. Only
' the four-argument constructor records that type, and value, oldvalue, toSqlString and ToString
' all depend on it. The value setter raises ValueChanging, stores, raises ValueChanged, then
' raises PropertyChanged for data binding. toSqlString turns the coerced value into a literal for
' SQL text.
Imports System
Imports System.ComponentModel

<Serializable()> <DefaultProperty("value")> Public Class InfoBase
    Implements INotifyPropertyChanged
    ''' <summary>
    ''' Raised by the value setter before storing, carrying the field name and the value held before
    ''' the change.
    ''' </summary>
    Public Event ValueChanging(ByVal sFieldName As String, ByVal value As Object)
    ''' <summary>
    ''' Raised after storing, carrying the value exactly as passed in, not the coerced one.
    ''' </summary>
    Public Event ValueChanged(ByVal sFieldName As String, ByVal value As Object)
    Private _value As Object = Nothing
    Private _name As String = ""
    Private _oldValue As Object = Nothing
    Private _valueType As Type = Nothing
    Private _isChanged As Boolean = False
    Private _fieldName As String = ""
    Private _visible As Boolean = True
    Private _descriptor As String = ""
    Private _isMark As Boolean = False
    Private _other As String = ""
    Public Property isMark() As Boolean
        Get
            Return _isMark
        End Get
        Set(ByVal value As Boolean)
            _isMark = value
        End Set
    End Property
    '#####################################################################
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    '#####################################################################
    '附加属性，主要用于记录一些额外的信息
    Public Property Other() As String
        Get
            Return _other
        End Get
        Set(ByVal value As String)
            _other = value
        End Set
    End Property

    Public Sub New()
    End Sub
    Public Sub New(ByVal name As String, ByVal fieldName As String)
        _name = name
        _fieldName = fieldName
    End Sub

    ''' <summary>
    ''' Takes the type from the initial value, which therefore must not be Nothing; old value starts
    ''' equal to the current one, hidden and unchanged.
    ''' </summary>
    Public Sub New(ByVal name As String, ByVal fieldname As String, ByVal value As Object, ByVal descriptor As String)
        _value = value
        _name = name
        _fieldName = fieldname
        _oldValue = value
        _valueType = value.GetType()
        _descriptor = descriptor
        _visible = False
        _isChanged = False
    End Sub

    '值在数据库中的字段
    Public ReadOnly Property fieldName() As String
        Get
            Return _fieldName

        End Get
    End Property
    Public Property oldvalue() As Object
        Get
            Return ReturnValue(_oldValue)

        End Get
        Set(ByVal value As Object)
            _oldValue = ReturnValue(value)
        End Set
    End Property

    '类型
    Public ReadOnly Property valueType() As Type

        Get
            Return _valueType
        End Get
    End Property
    '名称
    Public Property name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property
    '描述
    Public Property Descriptor() As String
        Get
            Return _descriptor
        End Get
        Set(value As String)
            _descriptor = value
        End Set
    End Property
    Public Property isChanged() As Boolean

        Get
            Return _isChanged
        End Get
        Set(ByVal value As Boolean)
            _isChanged = value
        End Set
    End Property
    Public Property visible() As Boolean
        Get
            Return _visible
        End Get
        Set(ByVal value As Boolean)
            _visible = value
        End Set
    End Property
    '值
    Public Property value() As Object
        Get
            Return ReturnValue(_value)

        End Get
        Set(ByVal value As Object)
            ' ValueChanging still sees the old stored value, while ValueChanged and
            ' PropertyChanged fire only after the new one is stored. isChanged is left as it was.
            RaiseEvent ValueChanging(fieldName, _value)
            _value = ReturnValue(value)
            RaiseEvent ValueChanged(fieldName, value)
            BindingChanged("value")
        End Set
    End Property
    '得到SQL可执行的值
    Public Function toSqlString() As String
        ' Goes through the value getter and coerces again, so iValue is already an empty string or
        ' the number's text, never Nothing.
        Dim iValue As String = ReturnValue()
        Select Case valueType.ToString()
            Case GetType(String).ToString()
                If IsDBNull(iValue) = True Or iValue Is Nothing Then
                    Return "''"
                End If
                ' Single quotes are doubled so the text stays one SQL string literal, e.g. O'Neil
                ' becomes 'O''Neil'.
                Return CStr(IIf(IsDBNull(iValue), "''", "'" + Replace(iValue, "'", "''") + "'"))
            Case Else
                If IsDBNull(iValue) = True Or iValue Is Nothing Then
                    Return "0"
                End If
                ' Any non-String type is printed as an unquoted Decimal, e.g. an Integer field
                ' holding 7 gives 7.
                Return CStr(IIf(IsDBNull(iValue), "0", CDec(iValue).ToString()))
        End Select
    End Function
    '保证值的类型正确
    Private Function ReturnValue(ByVal sValue As Object) As Object

        Select Case valueType.ToString
            Case GetType(String).ToString

                If IsDBNull(sValue) = True Or sValue Is Nothing Then
                    Return ""
                End If
                Return IIf(IsDBNull(sValue) = True, "", CStr(sValue))
            Case Else
                If IsDBNull(sValue) = True Or sValue Is Nothing Then
                    Return 0
                End If
                Return IIf(IsDBNull(sValue) = True, 0, CDec(sValue))
        End Select
    End Function
    ''' <summary>
    ''' Uses the coerced value, so an empty numeric field gives "0".
    ''' </summary>
    Public Overrides Function ToString() As String
        Return value.ToString

    End Function
    ''' <summary>
    ''' The String return type turns the coerced object into text, which toSqlString relies on.
    ''' </summary>
    Private Function ReturnValue() As String
        Return ReturnValue(value)
    End Function

    Private Sub BindingChanged(ByVal pName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(pName))
    End Sub


End Class
