Imports System
Imports System.Reflection
Partial Public Class yw_dxmodInfo

#Region " TableName"
    ''' <summary>
    ''' The name is padded with spaces so that it can be concatenated straight into SQL, as
    ''' CheckString does.
    ''' </summary>
    Public Function TableName() As String
        Return " yw_dxmod "
    End Function
#End Region

#Region " clone "
    ''' <summary>
    ''' Deep copy through an in-memory binary round trip. Every serialized field must be
    ''' serializable, and event subscribers are not carried over because of NonSerialized.
    ''' </summary>
    Public Function clone() As yw_dxmodInfo
        Dim stream As New System.IO.MemoryStream()
        Dim context As New System.Runtime.Serialization.StreamingContext(System.Runtime.Serialization.StreamingContextStates.Clone)
        Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter(Nothing, context)
        formatter.Serialize(stream, Me)
        ' The stream must be rewound to the start, or Deserialize would read from the end of the
        ' written data.
        stream.Seek(0, IO.SeekOrigin.Begin)
        clone = CType(formatter.Deserialize(stream), yw_dxmodInfo)
        stream.Close()
    End Function
#End Region
    'This Only Can See!!
#Region " 通过字段名称，得到信息 getValue,getOldValue,getDescriptor,getVisible,getFieldName,getIsChanged,getValueType"
    ''' <summary>
    ''' Chooses which member of the matched InfoBase getValueS returns.
    ''' </summary>
    Enum ValueOne
        Value = 0 '当前值
        OldValue = 1 '原先的值
        ValueType = 2 '值的类型
        IsChanged = 3 '判断值是否改变
        FieldName = 4 '数据库字段名
        Visible = 5 '该字段数据是否有效
        Descriptor = 6 '核心值，主键值
    End Enum

    Public Function getValue(ByVal sName As String) As Object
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
    ''' <summary>
    ''' Compares property names case-insensitively in a linear scan and stops at the first match.
    ''' For example, getValueS("MODNAME", ValueOne.Value) returns _modname.value. An unknown name
    ''' returns Nothing, and a matched property that is not an InfoBase makes CType throw.
    ''' </summary>
    Public Function getValueS(ByVal sName As String, ByVal GetValueOne As ValueOne) As Object
        Dim oInfo As InfoBase
        Dim oProperty As Reflection.PropertyInfo
        For Each oProperty In Me.GetType().GetProperties
            If UCase(oProperty.Name) = UCase(sName) Then
                oInfo = CType(oProperty.GetValue(Me, Nothing), InfoBase)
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
                End Select
            End If
        Next
        Return Nothing
    End Function
#End Region


#Region "  生成INSERT语句 ----InsertString(字段过滤)"

    ''' <summary>
    ''' The date stamp comes first, then onlyid, and only then is the statement built, so the
    ''' generated SQL contains the fresh values. This overload passes Nothing as the onlyid argument
    ''' to MakeDbInsert.
    ''' </summary>
    Public Function InsertString(ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then SetDateTime()
        If dAutoOnlyid Then SetOnlyId()
        Return SharedTools.MakeDbInsert(Me, Nothing, sOnlyidList, sNoInsert)
    End Function
    Public Function InsertString(ByVal sOnlyId As String, ByVal sOnlyidList As String, ByVal sNoInsert As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then SetDateTime()
        If dAutoOnlyid Then SetOnlyId()
        Return SharedTools.MakeDbInsert(Me, sOnlyId, sOnlyidList, sNoInsert)
    End Function
#End Region

#Region "  生成Update语句 ----UpdateString(UpdateString,Where,字段过滤)"

    ''' <summary>
    ''' The same stamp-then-key order applies here. The shorter overload below passes Nothing for
    ''' both the update text and the where text, leaving MakeDbUpdate to work from the field lists.
    ''' </summary>
    Public Function UpdateString(ByVal sUpdateString As String, ByVal sWhereFieldList As String, ByVal sNoUpDate As String, ByVal sWhere As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then SetDateTime()
        If dAutoOnlyid Then SetOnlyId()
        Return SharedTools.MakeDbUpdate(Me, sUpdateString, sWhereFieldList, sNoUpDate, sWhere)
    End Function
    Public Function UpdateString(ByVal sWhereFieldList As String, ByVal sNoUpDate As String, Optional ByVal dAutoOnlyid As Boolean = True, Optional ByVal dAutoChgDate As Boolean = True) As String
        If dAutoChgDate Then SetDateTime()
        If dAutoOnlyid Then SetOnlyId()
        Return SharedTools.MakeDbUpdate(Me, Nothing, sWhereFieldList, sNoUpDate, Nothing)
    End Function
#End Region

#Region "  生成Delete语句 ----DeleteString(Where)"

    ''' <summary>
    ''' sWhere is untyped. " Where " is prepended only when the text is non-empty and does not
    ''' already contain WHERE in any case, so "id=5" gives "Delete from yw_dxmod  Where id=5". An
    ''' empty argument yields a delete with no condition, and a condition whose text merely contains
    ''' the letters "where" (for example 'nowhere') gets no prefix.
    ''' </summary>
    Public Function DeleteString(ByVal sWhere) As String
        Dim sDeleteString As String
        If Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
            sDeleteString = " Where " + sWhere
        Else
            sDeleteString = sWhere
        End If

        Return "Delete from yw_dxmod " + sDeleteString
    End Function

#End Region

#Region " 生成Select语句 "

    ''' <summary>
    ''' Both overloads end in GetOne. A Nothing sWhere is the signal for GetOne to build the
    ''' condition from the field and value lists.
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
    ''' The where clause is chosen in three ways: sWhere Nothing means SharedTools.GetSelectWhere
    ''' builds it from the lists; otherwise the same WHERE-prefix rule as DeleteString applies. Any
    ''' exception is rethrown as ApplicationException with the original kept as its inner exception.
    ''' </summary>
    Private Function GetOne(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sReturn As String
        Dim sSelectWhere As String = ""
        Try
            If sWhere Is Nothing Then
                sSelectWhere = SharedTools.GetSelectWhere(sFieldList, sValueList)
            ElseIf Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                sSelectWhere = " Where " + sWhere
            Else
                sSelectWhere = sWhere
            End If
            sReturn = "Select Top 1 " + sSelect + " from yw_dxmod " + sSelectWhere
            Return sReturn
        Catch e As Exception
            Throw New ApplicationException(e.Message, e)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Identical to GetOne except that "Top 1" is omitted, so every matching row is selected.
    ''' </summary>
    Private Function GetMore(ByVal sSelect As String, ByVal sWhere As String, ByVal sFieldList As String, ByVal sValueList As String) As String
        Dim sReturn As String
        Dim sSelectWhere As String = ""
        Try
            If sWhere Is Nothing Then
                sSelectWhere = SharedTools.GetSelectWhere(sFieldList, sValueList)
            ElseIf Not UCase(sWhere).Contains("WHERE") And sWhere <> "" Then
                sSelectWhere = " Where " + sWhere
            Else
                sSelectWhere = sWhere
            End If
            sReturn = "Select  " + sSelect + " from yw_dxmod " + sSelectWhere
            Return sReturn
        Catch e As Exception
            Throw New ApplicationException(e.Message, e)
        Finally
        End Try

    End Function
#End Region

#Region " 把Reader转换为Info  Convert"
    ''' <summary>
    ''' Loads this instance in place from a row. Each column name is lower-cased and then looked up
    ''' with case-sensitive GetProperty, so only columns matching a lower-case property name are
    ''' taken. value and oldvalue both receive the cell, so the loaded record starts unchanged. The
    ''' method returns Me if at least one column matched and Nothing otherwise.
    ''' </summary>
    Public Function Convert(ByVal dRow As DataRow) As yw_dxmodInfo
        If dRow Is Nothing Then Return Nothing
        Dim oColumn As DataColumn
        Dim dFind As Boolean = False
        Dim oInfo As InfoBase
        Dim oProperty As Reflection.PropertyInfo
        For Each oColumn In dRow.Table.Columns
            oProperty = Me.GetType().GetProperty(LCase(oColumn.ColumnName))
            If Not oProperty Is Nothing Then
                oInfo = CType(oProperty.GetValue(Me, Nothing), InfoBase)
                ' The cell is read by the InfoBase's fieldName, not by the column name that
                ' located the property.
                oInfo.value = dRow.Item(oInfo.fieldName)
                oInfo.oldvalue = dRow.Item(oInfo.fieldName)
                oInfo.isChanged = False
                oInfo.visible = True
                dFind = True
            End If
        Next
        If dFind Then Return Me Else Return Nothing
    End Function

    ''' <summary>
    ''' Same as the row version, but the items are read late-bound through their name and value
    ''' members. Each item must expose both.
    ''' </summary>
    Public Function Convert(ByVal Reader As ArrayList) As yw_dxmodInfo
        If Reader Is Nothing Then Return Nothing
        Dim n As Integer
        Dim dFind As Boolean = False
        Dim oInfo As InfoBase
        Dim oProperty As Reflection.PropertyInfo
        For n = 0 To Reader.Count - 1
            oProperty = Me.GetType().GetProperty(LCase(Reader(n).name))
            If Not oProperty Is Nothing Then
                oInfo = CType(oProperty.GetValue(Me, Nothing), InfoBase)
                oInfo.value = Reader(n).value
                oInfo.oldvalue = Reader(n).value
                oInfo.isChanged = False
                oInfo.visible = True
                dFind = True
            End If
        Next
        If dFind Then Return Me Else Return Nothing
    End Function
    ''' <summary>
    ''' Writes in the opposite direction, from the passed record rather than Me into the row, and
    ''' only for columns that match a property. Each value goes through SharedTools.ReturnValue
    ''' before it is stored.
    ''' </summary>
    Public Sub Convert(ByVal _yw_dxmodInfo As yw_dxmodInfo, ByRef dRow As DataRow)
        If dRow Is Nothing Then Exit Sub
        Dim oColumn As DataColumn
        Dim dFind As Boolean = False
        Dim oInfo As InfoBase
        Dim oProperty As Reflection.PropertyInfo
        For Each oColumn In dRow.Table.Columns
            oProperty = _yw_dxmodInfo.GetType().GetProperty(LCase(oColumn.ColumnName))
            If Not oProperty Is Nothing Then
                oInfo = CType(oProperty.GetValue(_yw_dxmodInfo, Nothing), InfoBase)
                dRow.Item(oInfo.fieldName) = SharedTools.ReturnValue(oInfo.value)
            End If
        Next
    End Sub

#End Region

#Region " 给某字段设定新的值 SetValue(ByVal sName As String, ByVal value As Object)"

    ''' <summary>
    ''' Matches case-insensitively and updates only the first matching field. An unknown name is
    ''' silently ignored.
    ''' </summary>
    Public Sub SetValue(ByVal sName As String, ByVal value As Object)
        Dim oInfo As InfoBase
        Dim oProperty As Reflection.PropertyInfo
        For Each oProperty In Me.GetType().GetProperties
            If UCase(oProperty.Name) = UCase(sName) Then
                oInfo = CType(oProperty.GetValue(Me, Nothing), InfoBase)
                oInfo.value = value
                Exit Sub
            End If
        Next
    End Sub

#End Region


#Region " 设置 isChanged, oldvalue，将当前数据设为未改变 AcceptChanges"

    ''' <summary>
    ''' Makes the current values the baseline, so later isChanged and oldvalue comparisons start
    ''' from here. CType is applied to every public property, which works because all of them are
    ''' InfoBase.
    ''' </summary>
    Public Sub AcceptChanges()
        Dim oInfo As InfoBase
        Dim oProperty As Reflection.PropertyInfo
        For Each oProperty In Me.GetType().GetProperties
            oInfo = CType(oProperty.GetValue(Me, Nothing), InfoBase)
            oInfo.oldvalue = oInfo.value
            oInfo.isChanged = False
        Next
    End Sub
#End Region
    '  End of This Only Can See!!
#Region "  得到复合主键的Where " 
    ''' <summary>
    ''' Builds the key condition from the same comma list that SetOnlyId uses.
    ''' </summary>
    Public Function GetOnlyidAnd() As String
        Return SharedTools.MakeOnlyidString(Me, GetOnlyId())
    End Function
    ''' <summary>
    ''' Returns True whenever the table is non-null and has at least one row. It does not compare
    ''' the rows with this record's values.
    ''' </summary>
    Public Function iFExistInTab(ByVal oTab As DataTable) As Boolean
        Dim bExist As Boolean = False
        If oTab Is Nothing Then Return bExist
        If oTab.Rows.Count <= 0 Then Return bExist
        Return True
    End Function

    ''' <summary>
    ''' Returns 'Y' when a row with this record's key already exists. It is meant to be paired with
    ''' CheckHaveRun (update) and CheckNoHaveRun (insert).
    ''' </summary>
    Public Function CheckString() As String
        Return "Select Top 1 'Y' from  " + TableName() + " Where " + GetOnlyidAnd()
    End Function
    Public Function CheckHaveRun() As String

        ' The key list "id" is passed as the where-field list and an empty exclusion list, so the
        ' update is keyed on id.
        Return UpdateString(GetOnlyId(), "")

    End Function
    Public Function CheckNoHaveRun() As String

        ' With two string arguments this resolves to the first InsertString overload: the key list
        ' is "id" and the exclusion list is empty.
        Return InsertString(GetOnlyId(), "")

    End Function
#End Region

#Region " 拷贝属性值 CopyValuesToMe(ByVal oInfo As Object)"
    ''' <summary>
    ''' Accepts any object and copies only its InfoBase values, matched through each InfoBase's name
    ''' via SetValue. Names with no matching property here are skipped, and oldvalue is not touched.
    ''' </summary>
    Public Sub CopyValuesToMe(ByVal oInfo As Object)
        If oInfo Is Nothing Then Exit Sub
        Dim oValue As InfoBase
        Dim oProperty As Reflection.PropertyInfo
        For Each oProperty In oInfo.GetType().GetProperties
            oValue = TryCast(oProperty.GetValue(oInfo, Nothing), InfoBase)
            If Not oValue Is Nothing Then
                SetValue(oValue.name, oValue.value)
            End If
        Next
    End Sub
#End Region

    ''' <summary>
    ''' Comma-separated key property names, here the single field id. SetOnlyId, GetOnlyidAnd,
    ''' CheckHaveRun and CheckNoHaveRun all depend on this list.
    ''' </summary>
    Public Function GetOnlyId() As String
        Return "id"
    End Function
End Class
'End of IMP file : yw_dxmodInfo_Extend.vb
