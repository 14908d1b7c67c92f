''' <summary>
''' Orders ListViewItems by the text of subitem Col, as dates, numbers or case-insensitive text
''' depending on SortDataType, then reverses the result for a descending sort.
''' </summary>
Public Class ListViewColumnSorter
    Implements IComparer

    ' Specify the column to be sorted
    Private Col As Integer
    ' Specify the order in which to sort (ascending or descending)
    Private order As SortOrder
    'Specify the data type that can be used
    Private DataType As String = ""

    ' Objects used to compare the item columns by case insensitive way
    Private ObjCompare As New CaseInsensitiveComparer()

    Public Sub New()
        ' Initialize the column to '0'
        Col = 0

        ' Initialize the sort order to ascending
        order = SortOrder.Ascending
    End Sub

    Public Sub New(ByVal column As Integer, ByVal order As SortOrder)
        'define the column
        Col = column
        'define the ascending/descending
        Me.order = order
    End Sub

    ''' <summary>
    ''' x and y must be ListViewItems with more than Col subitems; otherwise the fallback comparison
    ''' in the Catch throws out of Compare.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare

        Dim compareResult As Integer

        Dim d1 As DateTime
        Dim d2 As DateTime
        compareResult = -1

        Try
            'compare all the other column, if the data type is correctly defined
            Select Case DataType
                Case "DATE"
                    ' DateTime.Parse uses the current culture; text it rejects throws into the
                    ' Catch, so that pair is compared as plain text instead.
                    d1 = DateTime.Parse(CType(x, ListViewItem).SubItems(Col).Text)
                    d2 = DateTime.Parse(CType(y, ListViewItem).SubItems(Col).Text)
                    compareResult = System.DateTime.Compare(d1, d2)
                Case "NUMBER"
                    ' Val reads only a leading number and gives 0 otherwise, so "12 days" is 12
                    ' and "n/a" is 0.
                    compareResult = (Val(CType(x, ListViewItem).SubItems(Col).Text)).CompareTo(Val(CType(y, ListViewItem).SubItems(Col).Text))
                Case "TEXT", ""
                    'do nothing just sort in alphabetical order
                    'compare the two item
                    compareResult = ObjCompare.Compare(CType(x, ListViewItem).SubItems(Col).Text, CType(y, ListViewItem).SubItems(Col).Text)
            End Select
        Catch ex As Exception
            compareResult = ObjCompare.Compare(CType(x, ListViewItem).SubItems(Col).Text, CType(y, ListViewItem).SubItems(Col).Text)
        End Try
        ' Calculate correct return value based on object comparison
        If (order = SortOrder.Descending) Then
            ' Descending sort is selected, return negative result of compare operation
            compareResult = compareResult * (-1)
        End If
        Return compareResult

    End Function

    Public Property SortColumn() As Integer
        Set(ByVal Value As Integer)
            Col = Value
        End Set
        Get
            Return Col
        End Get
    End Property

    Public Property SortOrder() As SortOrder
        Set(ByVal Value As SortOrder)
            order = Value
        End Set
        Get
            Return order

        End Get
    End Property

    Public Property SortDataType() As String
        Set(ByVal Value As String)
            'check if we have a supported data type
            If UCase(Value) = "DATE" Or UCase(Value) = "NUMBER" Or UCase(Value) = "TEXT" Then
                DataType = UCase(Value)
            Else 'not supported
                'reset to alphabatical sort
                DataType = ""
            End If
        End Set
        Get
            Return DataType
        End Get
    End Property

End Class
