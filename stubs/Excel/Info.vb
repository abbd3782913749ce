' Stand-in in stubs/ di Microsoft.Office.Interop.Excel: Excel è un programma ospite che qui non gira.
' Tiene in memoria le cartelle di lavoro, i fogli e le celle come vengono scritti e letti; non c'è
' finestra di Excel da mostrare.

Namespace Microsoft.Office.Interop.Excel

    Public Enum XlHAlign
        xlHAlignCenter = -4108
        xlHAlignLeft = -4131
        xlHAlignRight = -4152
    End Enum

    Public Enum XlVAlign
        xlVAlignCenter = -4108
        xlVAlignTop = -4160
        xlVAlignBottom = -4107
    End Enum

    Public Enum XlLineStyle
        xlContinuous = 1
        xlLineStyleNone = -4142
    End Enum

    Public Enum XlBordersIndex
        xlEdgeBottom = 9
        xlEdgeRight = 10
    End Enum

    ''' <summary>L'applicazione: le sue cartelle di lavoro e la visibilità.</summary>
    Public Class Application
        Public ReadOnly Property Workbooks As New Workbooks
        Public Property Visible As Boolean
    End Class

    Public Class Workbooks
        Private ReadOnly elenco As New List(Of Workbook)

        ''' <summary>Nuova cartella con un foglio vuoto.</summary>
        Public Function Add() As Workbook
            Dim wb As New Workbook
            elenco.Add(wb)
            Return wb
        End Function

        ''' <summary>Apre un file: la cartella ne conserva il percorso e parte con un foglio vuoto (qui non si leggono file xlsx).</summary>
        Public Function Open(ByVal Filename As String, Optional ByVal UpdateLinks As Object = Nothing, Optional ByVal [ReadOnly] As Object = Nothing) As Workbook
            Dim wb = Add()
            wb.FullName = Filename
            Return wb
        End Function
    End Class

    Public Class Workbook
        Public Property FullName As String = ""
        Public ReadOnly Property Worksheets As New Sheets

        Public Sub New()
            Worksheets.Add()
        End Sub
    End Class

    ''' <summary>I fogli di una cartella, numerati da 1.</summary>
    Public Class Sheets
        Private ReadOnly elenco As New List(Of Worksheet)

        Default Public ReadOnly Property Item(ByVal Index As Object) As Worksheet
            Get
                If TypeOf Index Is String Then Return elenco.First(Function(w) w.Name = CStr(Index))
                Return elenco(CInt(Index) - 1)
            End Get
        End Property

        Public Function Add() As Worksheet
            Dim ws As New Worksheet With {.Name = "Foglio" & (elenco.Count + 1)}
            elenco.Add(ws)
            Return ws
        End Function
    End Class

    ''' <summary>Un foglio: le celle scritte, per riga e colonna (da 1), con valore e formato.</summary>
    Public Class Worksheet
        Public Property Name As String
        Friend ReadOnly Celle As New Dictionary(Of (r As Integer, c As Integer), Cella)
        Friend ReadOnly LarghezzeColonne As New Dictionary(Of Integer, Double)

        Friend Function Cella(ByVal r As Integer, ByVal c As Integer) As Cella
            Dim ce As Cella = Nothing
            If Not Celle.TryGetValue((r, c), ce) Then
                ce = New Cella
                Celle((r, c)) = ce
            End If
            Return ce
        End Function

        ''' <summary>Tutte le celle del foglio.</summary>
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, 1048576, 16384)
            End Get
        End Property

        ''' <summary>Intervallo da un indirizzo ("A1", "A1:J10") o da due celle/indirizzi d'angolo.</summary>
        Public ReadOnly Property Range(ByVal Cell1 As Object, Optional ByVal Cell2 As Object = Nothing) As Range
            Get
                Dim a = Angolo(Cell1, True)
                Dim b = If(Cell2 Is Nothing, Angolo(Cell1, False), Angolo(Cell2, False))
                Return New Range(Me, a.r, a.c, b.r, b.c)
            End Get
        End Property

        Private Shared Function Angolo(ByVal cella As Object, ByVal primo As Boolean) As (r As Integer, c As Integer)
            If TypeOf cella Is Range Then
                Dim rg = DirectCast(cella, Range)
                Return If(primo, (rg.Riga1, rg.Colonna1), (rg.Riga2, rg.Colonna2))
            End If
            Dim parti = CStr(cella).Replace("$", "").Split(":"c)
            Return Indirizzo(If(primo, parti(0), parti(parti.Length - 1)))
        End Function

        ''' <summary>Riga e colonna di un indirizzo come "J10".</summary>
        Friend Shared Function Indirizzo(ByVal testo As String) As (r As Integer, c As Integer)
            Dim c = 0, i = 0
            testo = testo.Trim.ToUpperInvariant
            While i < testo.Length AndAlso Char.IsLetter(testo(i))
                c = c * 26 + (AscW(testo(i)) - AscW("A"c) + 1)
                i += 1
            End While
            Return (CInt(testo.Substring(i)), c)
        End Function
    End Class

    ''' <summary>Contenuto e formato di una cella.</summary>
    Friend Class Cella
        Friend Valore As Object
        Friend FormatoNumero As Object
        Friend Grassetto As Boolean
        Friend Grandezza As Double
        Friend ColoreFondo As Object
        Friend AllineamentoO As Object
        Friend AllineamentoV As Object
        Friend Bordo As Object
    End Class

    ''' <summary>Un rettangolo di celle di un foglio; ciò che vi si scrive va in ognuna delle sue celle.</summary>
    Public Class Range
        Friend ReadOnly Foglio As Worksheet
        Friend ReadOnly Riga1, Colonna1, Riga2, Colonna2 As Integer

        Friend Sub New(ByVal foglio As Worksheet, ByVal r1 As Integer, ByVal c1 As Integer, ByVal r2 As Integer, ByVal c2 As Integer)
            Me.Foglio = foglio
            Riga1 = Math.Min(r1, r2) : Riga2 = Math.Max(r1, r2)
            Colonna1 = Math.Min(c1, c2) : Colonna2 = Math.Max(c1, c2)
        End Sub

        ''' <summary>Le celle del rettangolo (create se mancano).</summary>
        Friend Iterator Function Tutte() As IEnumerable(Of Cella)
            For r = Riga1 To Riga2
                For c = Colonna1 To Colonna2
                    Yield Foglio.Cella(r, c)
                Next
            Next
        End Function

        Private Function Prima() As Cella
            Return Foglio.Cella(Riga1, Colonna1)
        End Function

        ''' <summary>La cella alla riga e colonna date, contate (da 1) dall'angolo del rettangolo; scriverla ne imposta il valore.</summary>
        Default Public Property Item(ByVal RowIndex As Object, Optional ByVal ColumnIndex As Object = Nothing) As Object
            Get
                Dim r = Riga1 + CInt(RowIndex) - 1, c = Colonna1 + If(ColumnIndex Is Nothing, 0, CInt(ColumnIndex) - 1)
                Return New Range(Foglio, r, c, r, c)
            End Get
            Set(value As Object)
                DirectCast(Item(RowIndex, ColumnIndex), Range).Value = value
            End Set
        End Property

        Public Property Value As Object
            Get
                Return Prima().Valore
            End Get
            Set(value As Object)
                If TypeOf value Is Range Then value = DirectCast(value, Range).Value
                For Each ce In Tutte()
                    ce.Valore = value
                Next
            End Set
        End Property

        Public Property NumberFormat As Object
            Get
                Return Prima().FormatoNumero
            End Get
            Set(value As Object)
                For Each ce In Tutte()
                    ce.FormatoNumero = value
                Next
            End Set
        End Property

        Public Property HorizontalAlignment As Object
            Get
                Return Prima().AllineamentoO
            End Get
            Set(value As Object)
                For Each ce In Tutte()
                    ce.AllineamentoO = value
                Next
            End Set
        End Property

        Public Property VerticalAlignment As Object
            Get
                Return Prima().AllineamentoV
            End Get
            Set(value As Object)
                For Each ce In Tutte()
                    ce.AllineamentoV = value
                Next
            End Set
        End Property

        Public Property ColumnWidth As Object
            Get
                Dim l As Double = 8.43
                Foglio.LarghezzeColonne.TryGetValue(Colonna1, l)
                Return l
            End Get
            Set(value As Object)
                For c = Colonna1 To Colonna2
                    Foglio.LarghezzeColonne(c) = CDbl(value)
                Next
            End Set
        End Property

        ''' <summary>Unisce le celle: il valore resta nella prima, le altre si svuotano.</summary>
        Public Sub Merge()
            For Each ce In Tutte().Skip(1)
                ce.Valore = Nothing
            Next
        End Sub

        Public ReadOnly Property Font As New Font(Me)
        Public ReadOnly Property Interior As New Interior(Me)
        Public ReadOnly Property Borders As New Borders(Me)
    End Class

    Public Class Font
        Private ReadOnly rg As Range

        Friend Sub New(ByVal rg As Range)
            Me.rg = rg
        End Sub

        Public Property Bold As Object
            Get
                Return rg.Tutte.First.Grassetto
            End Get
            Set(value As Object)
                For Each ce In rg.Tutte
                    ce.Grassetto = CBool(value)
                Next
            End Set
        End Property

        Public Property Size As Object
            Get
                Return rg.Tutte.First.Grandezza
            End Get
            Set(value As Object)
                For Each ce In rg.Tutte
                    ce.Grandezza = CDbl(value)
                Next
            End Set
        End Property
    End Class

    Public Class Interior
        Private ReadOnly rg As Range

        Friend Sub New(ByVal rg As Range)
            Me.rg = rg
        End Sub

        Public Property Color As Object
            Get
                Return rg.Tutte.First.ColoreFondo
            End Get
            Set(value As Object)
                For Each ce In rg.Tutte
                    ce.ColoreFondo = value
                Next
            End Set
        End Property
    End Class

    ''' <summary>I bordi di un intervallo: qui il tratto di un lato (Item) vale per tutto il bordo delle celle.</summary>
    Public Class Borders
        Private ReadOnly rg As Range

        Friend Sub New(ByVal rg As Range)
            Me.rg = rg
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As XlBordersIndex) As Borders
            Get
                Return Me
            End Get
        End Property

        Public Property LineStyle As Object
            Get
                Return rg.Tutte.First.Bordo
            End Get
            Set(value As Object)
                For Each ce In rg.Tutte
                    ce.Bordo = value
                Next
            End Set
        End Property
    End Class

End Namespace
