''' <summary>
''' Orders ListView rows by the text of one sub-item column. The text is parsed as an integer,
''' decimal, date, dotted IP address or plain string, according to flags set before sorting. Compare
''' casts both arguments to ListViewItem and reads SubItems(Column) of each. Empty or unparseable
''' cells fall back to zero or Date.MinValue, so they group together instead of throwing. The flags
''' are tested in a fixed order, so if several are True only the first of integer, decimal, date and
''' IP applies.
''' </summary>
Public Class clsListViewItemComparer
    Implements IComparer
    Private _Column As Integer
    Private _isInteger As Boolean = False
    Private _isDecimal As Boolean = False
    Private _isDate As Boolean = False
    Private _isIPAddress As Boolean = False
    ''' <summary>
    ''' Starts as 0, which is SortOrder.None; every value other than Descending takes the same
    ''' branch in Compare.
    ''' </summary>
    Private _sortOrder As SortOrder = 0
    Public Property Column As Integer
        Get
            Return _Column
        End Get
        Set(value As Integer)
            _Column = value
        End Set
    End Property
    Public Property isInteger As Boolean
        Get
            Return _isInteger
        End Get
        Set(value As Boolean)
            _isInteger = value
        End Set
    End Property
    Public Property isDecimal As Boolean
        Get
            Return _isDecimal
        End Get
        Set(value As Boolean)
            _isDecimal = value
        End Set
    End Property
    Public Property isDate As Boolean
        Get
            Return _isDate
        End Get
        Set(value As Boolean)
            _isDate = value
        End Set
    End Property
    Public Property isIPAddress As Boolean
        Get
            Return _isIPAddress
        End Get
        Set(value As Boolean)
            _isIPAddress = value
        End Set
    End Property

    Public Property sortOrder As SortOrder
        Get
            Return _sortOrder
        End Get
        Set(value As SortOrder)
            _sortOrder = value
        End Set
    End Property
    ''' <summary>
    ''' Only the column is set and every type flag stays False, so rows sort as strings until a flag
    ''' is switched on.
    ''' </summary>
    Public Sub New(ByVal columnIndex As Integer)
        Column = columnIndex

    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare

        Dim compareResult As Integer
        ' Both arguments must be ListViewItem instances, otherwise CType throws before any
        ' comparison.
        Dim b1 As ListViewItem = CType(x, ListViewItem)
        Dim b2 As ListViewItem = CType(y, ListViewItem)

        If isInteger Then
            Dim nx As Integer
            Dim ny As Integer
            Try
                nx = Integer.Parse(b1.SubItems(Column).Text)
            Catch
                nx = 0
            End Try
            Try
                ny = Integer.Parse(b2.SubItems(Column).Text)
            Catch
                ny = 0
            End Try

            ' When sortOrder is not Descending the operands are swapped, so larger values come
            ' first; with Descending, x is compared to y and smaller values come first. For
            ' example, with nx = 3 and ny = 7, ny.CompareTo(nx) is positive, so row x (3) is
            ' placed after row y (7). Every branch below follows the same pattern.
            If sortOrder <> SortOrder.Descending Then
                compareResult = ny.CompareTo(nx)
            Else
                compareResult = nx.CompareTo(ny)
            End If
        ElseIf isDecimal Then
            Dim nx As Decimal
            Dim ny As Decimal
            If b1.SubItems(Column).Text = "" Then
                nx = 0
            Else
                Try
                    ' The percent sign is stripped so "12.5%" parses as 12.5, using
                    ' NumberStyles.Any with modMain.BTNUMBERFORMAT as the provider; a failed parse
                    ' leaves 0.
                    If Not Decimal.TryParse(b1.SubItems(Column).Text.Replace("%", ""), Globalization.NumberStyles.Any, modMain.BTNUMBERFORMAT, nx) Then nx = 0
                Catch
                    nx = 0
                End Try
            End If

            If b2.SubItems(Column).Text = "" Then
                ny = 0
            Else
                Try
                    If Not Decimal.TryParse(b2.SubItems(Column).Text.Replace("%", ""), Globalization.NumberStyles.Any, modMain.BTNUMBERFORMAT, ny) Then ny = 0
                Catch
                    ny = 0
                End Try
            End If


            If sortOrder <> SortOrder.Descending Then
                compareResult = Decimal.Compare(ny, nx)
            Else
                compareResult = Decimal.Compare(nx, ny)
            End If
        ElseIf isDate Then
            Dim nx As Date
            Dim ny As Date
            If b1.SubItems(Column).Text = "" Then
                nx = Date.MinValue
            Else
                Try
                    ' Parsed with modMain.BTDATEFORMAT as the format provider; empty or failing
                    ' text becomes Date.MinValue, so such rows compare below every real date.
                    nx = DateTime.Parse(b1.SubItems(Column).Text, modMain.BTDATEFORMAT)
                Catch
                    nx = Date.MinValue
                End Try
            End If

            If b2.SubItems(Column).Text = "" Then
                ny = Date.MinValue
            Else
                Try
                    ny = DateTime.Parse(b2.SubItems(Column).Text, modMain.BTDATEFORMAT)
                Catch
                    ny = Date.MinValue
                End Try
            End If

            If sortOrder <> SortOrder.Descending Then
                compareResult = DateTime.Compare(ny, nx)
            Else
                compareResult = DateTime.Compare(nx, ny)
            End If
        ElseIf isIPAddress Then
            Dim ipx, ipy As Integer
            Dim i As Integer = 0
Inizio:
            Try
                ipx = Integer.Parse(b1.SubItems(Column).Text.Split("."c)(i))
            Catch
                ipx = 0
            End Try
            Try
                ipy = Integer.Parse(b2.SubItems(Column).Text.Split("."c)(i))
            Catch
                ipy = 0
            End Try

            If sortOrder <> SortOrder.Descending Then
                If ipy.CompareTo(ipx) = 0 Then
                    ' Once the fourth octet (i = 3) also ties, the two addresses are treated as
                    ' equal.
                    If i < 3 Then i += 1 : GoTo Inizio
                    compareResult = 0
                Else
                    compareResult = ipy.CompareTo(ipx)
                End If
            Else
                If ipx.CompareTo(ipy) = 0 Then
                    If i < 3 Then i += 1 : GoTo Inizio
                    compareResult = 0
                Else
                    compareResult = ipx.CompareTo(ipy)
                End If

            End If


        Else
            ' Plain text goes through String.Compare, which uses the current culture and is
            ' case-sensitive.
            Dim nx As String = b1.SubItems(Column).Text
            Dim ny As String = b2.SubItems(Column).Text
            If sortOrder <> SortOrder.Descending Then
                compareResult = String.Compare(ny, nx)
            Else
                compareResult = String.Compare(nx, ny)
            End If
        End If


        Return compareResult

    End Function

End Class
