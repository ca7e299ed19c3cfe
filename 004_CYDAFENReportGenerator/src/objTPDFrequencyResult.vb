''' <summary>Stores a frequency result for Zone Results, Activity etc.</summary>
Public Class objTPDFrequencyResult


    ''' <summary>
    ''' Exposes a single result cell: the column it belongs to, its numeric value, the row it sits
    ''' in and where that column sorts among the others.
    ''' </summary>
    Public ReadOnly Property ColumnHeader() As String
        Get
            Return _ColumnHeader
        End Get

    End Property
    Public ReadOnly Property ColumnValue() As Double
        Get
            Return _ColumnValue
        End Get

    End Property
    Public ReadOnly Property RowName() As String
        Get
            Return _RowName
        End Get

    End Property
    Public ReadOnly Property ColumnSortOrder() As Integer
        Get
            Return _ColumnSortOrder
        End Get

    End Property

    Public ReadOnly Property DisplayValue() As String
        Get
            ' Mod 1 = 0 tests for no fractional part, so 4.0 returns "4" through the implicit
            ' Double-to-String conversion, while fractional values keep three significant digits,
            ' so 2.71828 gives "2.72" and 0.012345 gives "0.0123".
            If ColumnValue Mod 1 = 0 Then
                Return ColumnValue
            Else
                Return ColumnValue.ToString("g3")
            End If
        End Get
    End Property

    ''' <summary>
    ''' The class has only the one constructor, and it overwrites each of these initial values, so
    ''' the properties always return the constructor arguments.
    ''' </summary>
    Private _ColumnHeader As String = "x > y"
    Private _ColumnValue As Double = -1
    Private _RowName As String = "Not set."
    Private _ColumnSortOrder As Integer = 0

    ''' <summary>Stores a frequency result for Zone Results, Activity etc.</summary>
    Public Sub New(ByVal header As String, ByVal value As Double, ByVal rowname As String, ByVal SortOrder As Integer)
        _ColumnHeader = header
        _ColumnValue = value
        _RowName = rowname
        _ColumnSortOrder = SortOrder

    End Sub

End Class
