' Keeps an ArrayList of ItemRow entries and reads or writes their values either by position
' through the default property or by name through value.
Imports System
Imports System.Collections
Imports System.Xml.Serialization

<Serializable()> Public Class ItemRows
    Private _ItemRow As New ArrayList()
    Public Property ItemRow() As ArrayList
        Get
            Return _ItemRow
        End Get
        Set(ByVal value As ArrayList)
            _ItemRow = value
        End Set
    End Property

    Default Public Property valueI(ByVal Index As Short) As Object
        Get
            ' Throws InvalidCastException if the element is not an ItemRow, and ArrayList throws
            ' for an index outside 0 to Count-1.
            Dim RowValue As ItemRow = DirectCast(ItemRow(Index), ItemRow)
            Return RowValue.Value
        End Get
        Set(ByVal value As Object)
            Dim RowValue As ItemRow = DirectCast(ItemRow(Index), ItemRow)
            RowValue.Value = value
        End Set
    End Property
    Public Property value(ByVal sName As String) As Object
        Get
            ' Names match ignoring case through UCase and the first match wins; a missing name
            ' returns Nothing, same as a stored Nothing.
            For Each oneitemrow As ItemRow In Me.ItemRow
                If UCase(oneitemrow.Name) = UCase(sName) Then
                    Return oneitemrow.Value
                End If
            Next
            Return Nothing
        End Get
        Set(ByVal value As Object)
            ' When no name matches nothing is written and no entry is added.
            For Each oneitemrow As ItemRow In Me.ItemRow
                If UCase(oneitemrow.Name) = UCase(sName) Then
                    oneitemrow.Value = value
                    Exit Property
                End If
            Next
        End Set
    End Property

End Class
