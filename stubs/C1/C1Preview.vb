' Stand-in : tableau RenderTable et unité Unit de ComponentOne C1Preview, écrits d'après leurs appelants dans src/.
Namespace C1.C1Preview

    ''' <summary>Unité de longueur d'aperçu, gardée sous sa forme texte (ex. "20%parent").</summary>
    Public Class Unit
        Private ReadOnly _texte As String

        ''' <summary>
        ''' Keeps the string exactly as given and never parses or checks it, so no value or unit can
        ''' be read back from it, whereas the library's Unit parses the text.
        ''' </summary>
        Public Sub New(ByVal texte As String)
            _texte = texte
        End Sub

        Public Overrides Function ToString() As String
            Return _texte
        End Function
    End Class

    ''' <summary>Cellule d'un tableau d'aperçu.</summary>
    Public Class TableCell
        Public Property Text As String = ""
    End Class

    ''' <summary>Colonne d'un tableau d'aperçu.</summary>
    Public Class TableCol
        Public Property Width As Unit
    End Class

    ''' <summary>Cellules d'un tableau ; la lecture d'une cellule hors du tableau l'agrandit.</summary>
    Public Class TableCellCollection
        Private ReadOnly _table As RenderTable

        Friend Sub New(ByVal table As RenderTable)
            _table = table
        End Sub

        Default Public ReadOnly Property Item(ByVal row As Integer, ByVal col As Integer) As TableCell
            Get
                Return _table.GetCell(row, col)
            End Get
        End Property
    End Class

    ''' <summary>Colonnes d'un tableau.</summary>
    Public Class TableColCollection
        Private ReadOnly _table As RenderTable

        Friend Sub New(ByVal table As RenderTable)
            _table = table
        End Sub

        Default Public ReadOnly Property Item(ByVal col As Integer) As TableCol
            Get
                _table.Grow(0, col + 1)
                Return _table._colonnes(col)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _table._colonnes.Count
            End Get
        End Property
    End Class

    ''' <summary>Lignes d'un tableau (leur nombre).</summary>
    Public Class TableRowCollection
        Private ReadOnly _table As RenderTable

        Friend Sub New(ByVal table As RenderTable)
            _table = table
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _table._lignes.Count
            End Get
        End Property
    End Class

    ''' <summary>Tableau d'un document d'aperçu : lignes de cellules de texte.</summary>
    Public Class RenderTable
        Friend ReadOnly _lignes As New List(Of List(Of TableCell))
        Friend ReadOnly _colonnes As New List(Of TableCol)

        Public ReadOnly Property Cells As TableCellCollection
        Public ReadOnly Property Cols As TableColCollection
        Public ReadOnly Property Rows As TableRowCollection

        Public Sub New()
            Cells = New TableCellCollection(Me)
            Cols = New TableColCollection(Me)
            Rows = New TableRowCollection(Me)
        End Sub

        Friend Sub Grow(ByVal nRows As Integer, ByVal nCols As Integer)
            While _lignes.Count < nRows
                _lignes.Add(New List(Of TableCell))
            End While
            While _colonnes.Count < nCols
                _colonnes.Add(New TableCol())
            End While
        End Sub

        Friend Function GetCell(ByVal row As Integer, ByVal col As Integer) As TableCell
            Grow(row + 1, col + 1)
            Dim cells As List(Of TableCell) = _lignes(row)
            While cells.Count <= col
                cells.Add(New TableCell())
            End While
            Return cells(col)
        End Function
    End Class

End Namespace
