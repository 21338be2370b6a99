' Stand-in : contrôle C1FlexGrid de ComponentOne (grille), écrit d'après ses appelants dans src/.
Imports System.ComponentModel

Namespace C1.Win.C1FlexGrid

    Public Enum AllowSortingEnum
        None = 0
        SingleColumn = 2
    End Enum

    Public Enum AllowMergingEnum
        None = 0
        Free = 1
    End Enum

    Public Enum TextAlignEnum
        GeneralCenter = 0
        LeftCenter = 1
        CenterCenter = 2
        RightCenter = 3
    End Enum

    ''' <summary>État d'une case à cocher passé à la validation d'une saisie.</summary>
    Public Enum CheckEnum
        None = 0
        Checked = 1
        Unchecked = 2
    End Enum

    <Flags>
    Public Enum TreeStyleFlags
        None = 0
        Lines = 1
        Symbols = 2
        Simple = 3
    End Enum

    Public Delegate Sub RowColEventHandler(ByVal sender As Object, ByVal e As RowColEventArgs)
    Public Delegate Sub ValidateEditEventHandler(ByVal sender As Object, ByVal e As ValidateEditEventArgs)

    ''' <summary>Cellule concernée par un événement ; Cancel annule l'action.</summary>
    Public Class RowColEventArgs
        Inherits EventArgs

        Public Sub New(ByVal row As Integer, ByVal col As Integer)
            Me.Row = row
            Me.Col = col
        End Sub

        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Col As Integer
        Public Property Cancel As Boolean
    End Class

    ''' <summary>Validation d'une saisie : Checkbox donne le nouvel état d'une case à cocher.</summary>
    Public Class ValidateEditEventArgs
        Inherits RowColEventArgs

        Public Sub New(ByVal row As Integer, ByVal col As Integer, ByVal checkbox As CheckEnum)
            MyBase.New(row, col)
            Me.Checkbox = checkbox
        End Sub

        Public ReadOnly Property Checkbox As CheckEnum
    End Class

    ''' <summary>Style de cellule ; une couleur vide ou une police Nothing laisse celle par défaut.</summary>
    Public Class CellStyle
        Public Property BackColor As Color = Color.Empty
        Public Property ForeColor As Color = Color.Empty
        Public Property Font As Font
    End Class

    Public Class CellStyleCollection
        Private ReadOnly _styles As New Dictionary(Of String, CellStyle)

        ''' <summary>Crée le style nommé (un style de même nom est remplacé).</summary>
        Public Function Add(ByVal name As String) As CellStyle
            Dim s As New CellStyle()
            _styles(name) = s
            Return s
        End Function
    End Class

    ''' <summary>Réglages de l'arbre (gardés ; la grille ne dessine pas de plan).</summary>
    Public Class GridTree
        Public Property Style As TreeStyleFlags = TreeStyleFlags.None
        Public Property Column As Integer = -1
    End Class

    ''' <summary>Plage de cellules ; écrire Data écrit toutes ses cellules.</summary>
    Public Class CellRange
        Private ReadOnly _grid As C1FlexGrid
        Private ReadOnly _r1, _c1, _r2, _c2 As Integer

        Friend Sub New(ByVal grid As C1FlexGrid, ByVal r1 As Integer, ByVal c1 As Integer, ByVal r2 As Integer, ByVal c2 As Integer)
            _grid = grid
            _r1 = Math.Min(r1, r2) : _r2 = Math.Max(r1, r2)
            _c1 = Math.Min(c1, c2) : _c2 = Math.Max(c1, c2)
        End Sub

        Public Property Data As Object
            Get
                Return _grid(_r1, _c1)
            End Get
            Set(value As Object)
                For r As Integer = _r1 To _r2
                    For c As Integer = _c1 To _c2
                        _grid(r, c) = value
                    Next
                Next
            End Set
        End Property
    End Class

    Public Class Column
        Friend ReadOnly _grid As C1FlexGrid
        Friend _index As Integer
        Private _visible As Boolean = True
        Private _width As Integer = -1
        Private _editor As Control

        Friend Sub New(ByVal grid As C1FlexGrid)
            _grid = grid
        End Sub

        Public ReadOnly Property Index As Integer
            Get
                Return _index
            End Get
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                _grid.LayoutChanged()
            End Set
        End Property

        ''' <summary>Largeur en pixels ; -1 pour la largeur par défaut.</summary>
        Public Property Width As Integer
            Get
                Return _width
            End Get
            Set(value As Integer)
                _width = value
                _grid.LayoutChanged()
            End Set
        End Property

        ''' <summary>Contrôle d'édition de la colonne (ComboBox...) ; il passe dans la grille.</summary>
        Public Property Editor As Control
            Get
                Return _editor
            End Get
            Set(value As Control)
                _editor = value
                If value IsNot Nothing Then _grid.AttachEditor(value)
            End Set
        End Property

        ''' <summary>Type des valeurs saisies (conversion du texte, case à cocher pour Boolean).</summary>
        Public Property DataType As Type
        ''' <summary>Format d'affichage des valeurs (ex. "0.00", "g").</summary>
        Public Property Format As String
    End Class

    Public Class Row
        Friend ReadOnly _grid As C1FlexGrid
        Friend _index As Integer
        Friend _data As Object() = New Object() {}
        Friend _styles As CellStyle() = New CellStyle() {}
        Friend _style As CellStyle
        Private _allowMerging As Boolean
        Private _textAlign As TextAlignEnum = TextAlignEnum.GeneralCenter

        Friend Sub New(ByVal grid As C1FlexGrid)
            _grid = grid
        End Sub

        ''' <summary>Position de la ligne dans la grille (-1 une fois supprimée).</summary>
        Public ReadOnly Property Index As Integer
            Get
                Return _index
            End Get
        End Property

        Default Public Property Item(ByVal col As Integer) As Object
            Get
                Return _grid(_index, col)
            End Get
            Set(value As Object)
                _grid(_index, col) = value
            End Set
        End Property

        ''' <summary>Fusionne les cellules voisines de même texte.</summary>
        Public Property AllowMerging As Boolean
            Get
                Return _allowMerging
            End Get
            Set(value As Boolean)
                _allowMerging = value
                _grid.Invalidate()
            End Set
        End Property

        Public Property TextAlign As TextAlignEnum
            Get
                Return _textAlign
            End Get
            Set(value As TextAlignEnum)
                _textAlign = value
                _grid.Invalidate()
            End Set
        End Property

        ''' <summary>Style de la ligne (créé à la première lecture, avec la police de la grille).</summary>
        Public ReadOnly Property Style As CellStyle
            Get
                ' Reading Style creates a style in this stub, while in C1FlexGrid Row.Style stays
                ' Nothing until one is assigned or made through StyleNew.
                If _style Is Nothing Then _style = New CellStyle() With {.Font = _grid.Font}
                Return _style
            End Get
        End Property
    End Class

    Public Class RowCollection
        Private ReadOnly _grid As C1FlexGrid
        Friend ReadOnly _list As New List(Of Row)
        Private _defaultSize As Integer = 17
        Private _fixed As Integer = 1
        Private _frozen As Integer

        Friend Sub New(ByVal grid As C1FlexGrid)
            _grid = grid
        End Sub

        Public Property Count As Integer
            Get
                Return _list.Count
            End Get
            Set(value As Integer)
                _grid.CancelEditing()
                While _list.Count > value
                    _list(_list.Count - 1)._index = -1
                    _list.RemoveAt(_list.Count - 1)
                End While
                While _list.Count < value
                    _list.Add(New Row(_grid) With {._index = _list.Count})
                End While
                _grid.RowsChanged()
            End Set
        End Property

        ''' <summary>Hauteur des lignes en pixels.</summary>
        Public Property DefaultSize As Integer
            Get
                Return _defaultSize
            End Get
            Set(value As Integer)
                _defaultSize = value
                _grid.LayoutChanged()
            End Set
        End Property

        ''' <summary>Nombre de lignes d'en-tête.</summary>
        Public Property Fixed As Integer
            Get
                Return _fixed
            End Get
            Set(value As Integer)
                _fixed = value
                _grid.RowsChanged()
            End Set
        End Property

        ''' <summary>Lignes qui suivent l'en-tête et restent visibles au défilement (non triées).</summary>
        Public Property Frozen As Integer
            Get
                Return _frozen
            End Get
            Set(value As Integer)
                _frozen = value
                _grid.LayoutChanged()
            End Set
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As Row
            Get
                Return _list(index)
            End Get
        End Property

        Public Function Add() As Row
            Return Insert(_list.Count)
        End Function

        Public Function Insert(ByVal index As Integer) As Row
            _grid.CancelEditing()
            Dim r As New Row(_grid)
            _list.Insert(index, r)
            Renumber(index)
            _grid.RowsChanged()
            Return r
        End Function

        Public Sub Remove(ByVal index As Integer)
            _grid.CancelEditing()
            _list(index)._index = -1
            _list.RemoveAt(index)
            Renumber(index)
            _grid.RowsChanged()
        End Sub

        Friend Sub Renumber(ByVal from As Integer)
            For i As Integer = from To _list.Count - 1
                _list(i)._index = i
            Next
        End Sub
    End Class

    Public Class ColumnCollection
        Private ReadOnly _grid As C1FlexGrid
        Friend ReadOnly _list As New List(Of Column)
        Private _fixed As Integer
        Private _frozen As Integer

        Friend Sub New(ByVal grid As C1FlexGrid)
            _grid = grid
        End Sub

        Public Property Count As Integer
            Get
                Return _list.Count
            End Get
            Set(value As Integer)
                _grid.CancelEditing()
                While _list.Count > value
                    _list.RemoveAt(_list.Count - 1)
                End While
                While _list.Count < value
                    _list.Add(New Column(_grid) With {._index = _list.Count})
                End While
                _grid.LayoutChanged()
            End Set
        End Property

        ''' <summary>Colonnes d'en-tête à gauche.</summary>
        Public Property Fixed As Integer
            Get
                Return _fixed
            End Get
            Set(value As Integer)
                _fixed = value
                _grid.LayoutChanged()
            End Set
        End Property

        ''' <summary>Colonnes qui restent visibles au défilement horizontal.</summary>
        Public Property Frozen As Integer
            Get
                Return _frozen
            End Get
            Set(value As Integer)
                _frozen = value
                _grid.LayoutChanged()
            End Set
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As Column
            Get
                Return _list(index)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Grille qui garde ses lignes, colonnes, valeurs (types .NET d'origine) et styles, les dessine et
    ''' réagit à la souris et au clavier : clic = sélection (ou bascule d'une case à cocher), double-clic,
    ''' F2 ou frappe = édition ; Entrée valide, Échap annule. Événements StartEdit, ValidateEdit,
    ''' AfterEdit, CellChanged, RowColChange.
    ''' </summary>
    Public Class C1FlexGrid
        Inherits Control
        Implements ISupportInitialize

        Private Const DefaultColWidth As Integer = 80
        Private Const MaxAutoWidth As Integer = 400

        Public ReadOnly Property Rows As RowCollection
        Public ReadOnly Property Cols As ColumnCollection
        Public ReadOnly Property Styles As New CellStyleCollection()
        Public ReadOnly Property Tree As New GridTree()
        Public Property AllowSorting As AllowSortingEnum = AllowSortingEnum.None
        ''' <summary>
        ''' This stub stores the grid-level AllowMerging but never reads it, so a row merges
        ''' whenever its own AllowMerging is True; in C1FlexGrid, row merging has no effect while
        ''' the grid's AllowMerging is None.
        ''' </summary>
        Public Property AllowMerging As AllowMergingEnum = AllowMergingEnum.None
        ''' <summary>Styles sérialisés du concepteur (gardés, non interprétés).</summary>
        Public Property StyleInfo As String = ""

        Public Event StartEdit As RowColEventHandler
        Public Event ValidateEdit As ValidateEditEventHandler
        Public Event AfterEdit As RowColEventHandler
        Public Event CellChanged As RowColEventHandler
        Public Event RowColChange As EventHandler

        Private _row As Integer = -1
        Private _col As Integer = -1
        Private _mouseRow As Integer = -1
        Private _mouseCol As Integer = -1
        Private _mouseButton As MouseButtons
        Private _topOffset As Integer      ' lignes défilantes masquées en haut
        Private _leftOffset As Integer     ' colonnes défilantes masquées à gauche
        Private _sortCol As Integer = -1
        Private _sortAsc As Boolean

        Private ReadOnly _vScroll As New VScrollBar()
        Private ReadOnly _hScroll As New HScrollBar()
        Private _scrollDirty As Boolean = True

        Private ReadOnly _textEditor As New TextBox()
        Private ReadOnly _attached As New HashSet(Of Control)
        Private _editor As Control
        Private _editRow As Integer
        Private _editCol As Integer
        Private _finishing As Boolean

        Public Sub New()
            Rows = New RowCollection(Me)
            Cols = New ColumnCollection(Me)
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            BackColor = SystemColors.Window
            TabStop = True
            _vScroll.Visible = False
            _hScroll.Visible = False
            _vScroll.Dock = DockStyle.Right
            _hScroll.Dock = DockStyle.Bottom
            AddHandler _vScroll.ValueChanged, AddressOf ScrollChanged
            AddHandler _hScroll.ValueChanged, AddressOf ScrollChanged
            Controls.Add(_vScroll)
            Controls.Add(_hScroll)
            _textEditor.Visible = False
            _textEditor.BorderStyle = BorderStyle.FixedSingle
            AttachEditor(_textEditor)
        End Sub

#Region "Données"

        Default Public Property Item(ByVal row As Integer, ByVal col As Integer) As Object
            Get
                CheckCell(row, col)
                Dim d As Object() = Rows._list(row)._data
                Return If(col < d.Length, d(col), Nothing)
            End Get
            Set(value As Object)
                CheckCell(row, col)
                Dim r As Row = Rows._list(row)
                If col >= r._data.Length Then ReDim Preserve r._data(Cols.Count - 1)
                r._data(col) = value
                RaiseEvent CellChanged(Me, New RowColEventArgs(row, col))
                Invalidate()
            End Set
        End Property

        Private Sub CheckCell(ByVal row As Integer, ByVal col As Integer)
            If row < 0 OrElse row >= Rows.Count Then Throw New ArgumentOutOfRangeException(NameOf(row), row, "Ligne hors de la grille")
            If col < 0 OrElse col >= Cols.Count Then Throw New ArgumentOutOfRangeException(NameOf(col), col, "Colonne hors de la grille")
        End Sub

        Public Function GetCellRange(ByVal r1 As Integer, ByVal c1 As Integer, ByVal r2 As Integer, ByVal c2 As Integer) As CellRange
            Return New CellRange(Me, r1, c1, r2, c2)
        End Function

        Public Sub SetCellStyle(ByVal row As Integer, ByVal col As Integer, ByVal style As CellStyle)
            CheckCell(row, col)
            Dim r As Row = Rows._list(row)
            If col >= r._styles.Length Then ReDim Preserve r._styles(Cols.Count - 1)
            r._styles(col) = style
            Invalidate()
        End Sub

        ''' <summary>Première ligne à partir de rowStart dont le texte de la colonne col vaut text ; -1 sinon.</summary>
        Public Function FindRow(ByVal text As String, ByVal rowStart As Integer, ByVal col As Integer, ByVal caseSensitive As Boolean) As Integer
            For r As Integer = Math.Max(0, rowStart) To Rows.Count - 1
                Dim v As Object = Me(r, col)
                If v IsNot Nothing AndAlso String.Compare(v.ToString(), text, Not caseSensitive) = 0 Then Return r
            Next
            Return -1
        End Function

        ''' <summary>Texte affiché d'une cellule (valeur mise en forme).</summary>
        Public Function GetDataDisplay(ByVal row As Integer, ByVal col As Integer) As String
            Dim v As Object = Me(row, col)
            If v Is Nothing OrElse IsCheckCell(row, col) Then Return ""
            Dim fmt As String = Cols(col).Format
            If row >= Rows.Fixed AndAlso Not String.IsNullOrEmpty(fmt) AndAlso TypeOf v Is IFormattable AndAlso Not TypeOf v Is [Enum] Then
                Return DirectCast(v, IFormattable).ToString(fmt, Nothing)
            End If
            If TypeOf v Is Decimal OrElse TypeOf v Is Double OrElse TypeOf v Is Single Then Return DirectCast(v, IFormattable).ToString("0.###", Nothing)
            If TypeOf v Is Date Then Return CDate(v).ToString("g")
            Return v.ToString()
        End Function

        Private Function IsCheckCell(ByVal row As Integer, ByVal col As Integer) As Boolean
            If row < Rows.Fixed Then Return False
            ' Les lignes gelées (ligne de total) n'ont de case que si elles portent un booléen.
            Return TypeOf Me(row, col) Is Boolean OrElse (Cols(col).DataType Is GetType(Boolean) AndAlso row >= PinnedRows)
        End Function

        Private Shared Function IsNumber(ByVal v As Object) As Boolean
            Return TypeOf v Is Decimal OrElse TypeOf v Is Double OrElse TypeOf v Is Single OrElse TypeOf v Is Integer OrElse
                   TypeOf v Is Long OrElse TypeOf v Is Short OrElse TypeOf v Is Byte
        End Function

#End Region

#Region "Sélection"

        ''' <summary>Ligne courante (-1 sans ligne) ; une valeur hors de la grille lève une exception.</summary>
        Public Property Row As Integer
            Get
                Return _row
            End Get
            Set(value As Integer)
                If value < -1 OrElse value >= Rows.Count Then Throw New ArgumentOutOfRangeException(NameOf(Row), value, "Ligne hors de la grille")
                [Select](value, _col)
            End Set
        End Property

        ''' <summary>Colonne courante.</summary>
        Public Property Col As Integer
            Get
                Return _col
            End Get
            Set(value As Integer)
                If value < -1 OrElse value >= Cols.Count Then Throw New ArgumentOutOfRangeException(NameOf(Col), value, "Colonne hors de la grille")
                [Select](_row, value)
            End Set
        End Property

        ''' <summary>Ligne sous la souris au dernier événement souris (-1 hors des cellules).</summary>
        Public ReadOnly Property MouseRow As Integer
            Get
                Return _mouseRow
            End Get
        End Property

        ''' <summary>Colonne sous la souris au dernier événement souris (-1 hors des cellules).</summary>
        Public ReadOnly Property MouseCol As Integer
            Get
                Return _mouseCol
            End Get
        End Property

        ''' <summary>Rend la cellule (row, col) courante et visible.</summary>
        Public Overloads Sub [Select](ByVal row As Integer, ByVal col As Integer)
            Dim changed As Boolean = (row <> _row OrElse col <> _col)
            If changed Then FinishEditing(False)
            _row = row
            _col = col
            If row >= 0 AndAlso col >= 0 Then EnsureVisible(row, col)
            Invalidate()
            If changed Then RaiseEvent RowColChange(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Après un changement du nombre de lignes : garde une ligne courante valide.</summary>
        Friend Sub RowsChanged()
            LayoutChanged()
            Dim r As Integer = _row
            If r >= Rows.Count Then r = Rows.Count - 1
            If r < Rows.Fixed Then r = If(Rows.Count > Rows.Fixed, Rows.Fixed, -1)
            Dim c As Integer = _col
            If c < 0 OrElse c >= Cols.Count Then c = FirstVisibleCol()
            If r <> _row OrElse c <> _col Then
                _row = r
                _col = c
                RaiseEvent RowColChange(Me, EventArgs.Empty)
            End If
        End Sub

        Private Function FirstVisibleCol() As Integer
            For c As Integer = 0 To Cols.Count - 1
                If Cols(c).Visible Then Return c
            Next
            Return -1
        End Function

#End Region

#Region "Géométrie et défilement"

        Private Structure Seg
            Public Index As Integer
            Public Pos As Integer
            Public Size As Integer
        End Structure

        Friend Sub LayoutChanged()
            _scrollDirty = True
            Invalidate()
        End Sub

        Private ReadOnly Property RowHeight As Integer
            Get
                Return Math.Max(Rows.DefaultSize, Font.Height + 4)
            End Get
        End Property

        Private Function ColWidth(ByVal c As Integer) As Integer
            Dim w As Integer = Cols(c).Width
            Return If(w > 0, w, DefaultColWidth)
        End Function

        Private ReadOnly Property PinnedRows As Integer
            Get
                Return Math.Min(Rows.Count, Rows.Fixed + Rows.Frozen)
            End Get
        End Property

        Private ReadOnly Property PinnedCols As Integer
            Get
                Return Math.Min(Cols.Count, Cols.Fixed + Cols.Frozen)
            End Get
        End Property

        Private ReadOnly Property CellArea As Rectangle
            Get
                Return New Rectangle(0, 0, ClientSize.Width - If(_vScroll.Visible, _vScroll.Width, 0),
                                     ClientSize.Height - If(_hScroll.Visible, _hScroll.Height, 0))
            End Get
        End Property

        Private Function ScrollCols() As List(Of Integer)
            Dim l As New List(Of Integer)
            For c As Integer = PinnedCols To Cols.Count - 1
                If Cols(c).Visible Then l.Add(c)
            Next
            Return l
        End Function

        Private Function DisplayedRows() As List(Of Seg)
            Dim l As New List(Of Seg)
            Dim h As Integer = RowHeight
            Dim y As Integer = 0
            Dim bottom As Integer = CellArea.Height
            For r As Integer = 0 To PinnedRows - 1
                l.Add(New Seg With {.Index = r, .Pos = y, .Size = h})
                y += h
            Next
            Dim r2 As Integer = PinnedRows + _topOffset
            While r2 < Rows.Count AndAlso y < bottom
                l.Add(New Seg With {.Index = r2, .Pos = y, .Size = h})
                y += h
                r2 += 1
            End While
            Return l
        End Function

        Private Function DisplayedCols() As List(Of Seg)
            Dim l As New List(Of Seg)
            Dim x As Integer = 0
            Dim right As Integer = CellArea.Width
            For c As Integer = 0 To PinnedCols - 1
                If Not Cols(c).Visible Then Continue For
                l.Add(New Seg With {.Index = c, .Pos = x, .Size = ColWidth(c)})
                x += ColWidth(c)
            Next
            Dim sc As List(Of Integer) = ScrollCols()
            For i As Integer = _leftOffset To sc.Count - 1
                If x >= right Then Exit For
                l.Add(New Seg With {.Index = sc(i), .Pos = x, .Size = ColWidth(sc(i))})
                x += ColWidth(sc(i))
            Next
            Return l
        End Function

        Private Function RowsPerPage() As Integer
            Return Math.Max(1, (CellArea.Height - PinnedRows * RowHeight) \ RowHeight)
        End Function

        Private Sub UpdateScrollBars()
            _scrollDirty = False
            Dim nRows As Integer = Rows.Count - PinnedRows
            Dim sc As List(Of Integer) = ScrollCols()
            Dim pinnedW As Integer = 0
            For c As Integer = 0 To PinnedCols - 1
                If Cols(c).Visible Then pinnedW += ColWidth(c)
            Next
            Dim scrollW As Integer = sc.Sum(Function(c) ColWidth(c))
            For pass As Integer = 1 To 2
                _vScroll.Visible = nRows > RowsPerPage()
                _hScroll.Visible = pinnedW + scrollW > CellArea.Width
            Next
            Dim page As Integer = RowsPerPage()
            _topOffset = Math.Max(0, Math.Min(_topOffset, nRows - page))
            If _vScroll.Visible Then
                _vScroll.Minimum = 0
                ' Both scrollbars count whole rows or columns in this stub, whereas C1FlexGrid
                ' scrolls by pixels through ScrollPosition.
                _vScroll.Maximum = Math.Max(0, nRows - 1)
                _vScroll.LargeChange = page
                _vScroll.SmallChange = 1
                _vScroll.Value = _topOffset
            End If
            ' Défilement horizontal par colonne : la dernière position montre la dernière colonne.
            _leftOffset = Math.Max(0, Math.Min(_leftOffset, sc.Count - 1))
            If Not _hScroll.Visible Then _leftOffset = 0
            If _hScroll.Visible Then
                _hScroll.Minimum = 0
                _hScroll.Maximum = Math.Max(0, sc.Count - 1)
                _hScroll.LargeChange = 1
                _hScroll.SmallChange = 1
                _hScroll.Value = _leftOffset
            End If
        End Sub

        Private Sub ScrollChanged(ByVal sender As Object, ByVal e As EventArgs)
            If _scrollDirty Then Return
            FinishEditing(False)
            If sender Is _vScroll Then _topOffset = _vScroll.Value Else _leftOffset = _hScroll.Value
            Invalidate()
        End Sub

        Private Sub EnsureVisible(ByVal row As Integer, ByVal col As Integer)
            If _scrollDirty Then UpdateScrollBars()
            If row >= PinnedRows Then
                Dim i As Integer = row - PinnedRows
                Dim page As Integer = RowsPerPage()
                If i < _topOffset Then _topOffset = i
                If i >= _topOffset + page Then _topOffset = i - page + 1
                If _vScroll.Visible Then _vScroll.Value = Math.Min(_topOffset, _vScroll.Maximum)
            End If
            Dim sc As List(Of Integer) = ScrollCols()
            Dim k As Integer = sc.IndexOf(col)
            If k >= 0 Then
                If k < _leftOffset Then _leftOffset = k
                ' Avance tant que la colonne dépasse à droite.
                While _leftOffset < k AndAlso Not ColFullyShown(col)
                    _leftOffset += 1
                End While
                If _hScroll.Visible Then _hScroll.Value = Math.Min(_leftOffset, _hScroll.Maximum)
            End If
        End Sub

        Private Function ColFullyShown(ByVal col As Integer) As Boolean
            For Each s As Seg In DisplayedCols()
                If s.Index = col Then Return s.Pos + s.Size <= CellArea.Width
            Next
            Return False
        End Function

        Private Function CellRect(ByVal row As Integer, ByVal col As Integer) As Rectangle
            Dim rs = DisplayedRows().Where(Function(s) s.Index = row).ToList()
            Dim cs = DisplayedCols().Where(Function(s) s.Index = col).ToList()
            If rs.Count = 0 OrElse cs.Count = 0 Then Return Rectangle.Empty
            Return New Rectangle(cs(0).Pos, rs(0).Pos, cs(0).Size, rs(0).Size)
        End Function

        Private Sub HitTest(ByVal p As Point, ByRef row As Integer, ByRef col As Integer)
            row = -1
            col = -1
            If Not CellArea.Contains(p) Then Return
            For Each s As Seg In DisplayedRows()
                If p.Y >= s.Pos AndAlso p.Y < s.Pos + s.Size Then row = s.Index
            Next
            For Each s As Seg In DisplayedCols()
                If p.X >= s.Pos AndAlso p.X < s.Pos + s.Size Then col = s.Index
            Next
            If row = -1 OrElse col = -1 Then
                row = -1
                col = -1
            End If
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            LayoutChanged()
        End Sub

        Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
            MyBase.OnFontChanged(e)
            LayoutChanged()
        End Sub

#End Region

#Region "Dessin"

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            If _scrollDirty Then UpdateScrollBars()
            Dim g As Graphics = e.Graphics
            g.Clear(BackColor)
            Dim dCols As List(Of Seg) = DisplayedCols()
            For Each rs As Seg In DisplayedRows()
                Dim r As Row = Rows._list(rs.Index)
                Dim i As Integer = 0
                While i < dCols.Count
                    Dim j As Integer = i
                    Dim w As Integer = dCols(i).Size
                    If r.AllowMerging Then
                        Dim t As String = GetDataDisplay(rs.Index, dCols(i).Index)
                        While t <> "" AndAlso j + 1 < dCols.Count AndAlso GetDataDisplay(rs.Index, dCols(j + 1).Index) = t
                            j += 1
                            w += dCols(j).Size
                        End While
                    End If
                    DrawCell(g, rs.Index, dCols(i).Index, New Rectangle(dCols(i).Pos, rs.Pos, w, rs.Size))
                    i = j + 1
                End While
            Next
            MyBase.OnPaint(e)
        End Sub

        Private Sub DrawCell(ByVal g As Graphics, ByVal row As Integer, ByVal col As Integer, ByVal rc As Rectangle)
            Dim fixedCell As Boolean = row < Rows.Fixed
            Dim back As Color = If(fixedCell, SystemColors.Control, SystemColors.Window)
            Dim fore As Color = If(fixedCell, SystemColors.ControlText, SystemColors.WindowText)
            Dim fnt As Font = Font
            Dim r As Row = Rows._list(row)
            For Each s As CellStyle In {r._style, If(col < r._styles.Length, r._styles(col), Nothing)}
                If s Is Nothing Then Continue For
                If Not s.BackColor.IsEmpty Then back = s.BackColor
                If Not s.ForeColor.IsEmpty Then fore = s.ForeColor
                If s.Font IsNot Nothing Then fnt = s.Font
            Next
            If row = _row AndAlso col = _col AndAlso Not fixedCell Then
                back = If(Focused OrElse ContainsFocus, SystemColors.Highlight, Color.LightSteelBlue)
                fore = SystemColors.HighlightText
            End If
            Using b As New SolidBrush(back)
                g.FillRectangle(b, rc)
            End Using
            Using p As New Pen(If(fixedCell, SystemColors.ControlDark, Color.Silver))
                g.DrawLine(p, rc.Right - 1, rc.Top, rc.Right - 1, rc.Bottom - 1)
                g.DrawLine(p, rc.Left, rc.Bottom - 1, rc.Right - 1, rc.Bottom - 1)
            End Using
            If IsCheckCell(row, col) Then
                Dim box As New Rectangle(rc.Left + (rc.Width - 13) \ 2, rc.Top + (rc.Height - 13) \ 2, 12, 12)
                g.FillRectangle(Brushes.White, box)
                g.DrawRectangle(Pens.Black, box)
                Dim v As Object = Me(row, col)
                If v IsNot Nothing AndAlso CBool(v) Then
                    Using p As New Pen(Color.Black, 2)
                        g.DrawLines(p, {New Point(box.Left + 2, box.Top + 6), New Point(box.Left + 5, box.Top + 9), New Point(box.Left + 10, box.Top + 3)})
                    End Using
                End If
                Return
            End If
            Dim text As String = GetDataDisplay(row, col)
            If text = "" Then Return
            Dim flags As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix
            Select Case r.TextAlign
                Case TextAlignEnum.CenterCenter : flags = flags Or TextFormatFlags.HorizontalCenter
                Case TextAlignEnum.RightCenter : flags = flags Or TextFormatFlags.Right
                Case TextAlignEnum.LeftCenter : flags = flags Or TextFormatFlags.Left
                Case Else
                    If Not fixedCell AndAlso IsNumber(Me(row, col)) Then flags = flags Or TextFormatFlags.Right
            End Select
            Dim trc As Rectangle = Rectangle.Inflate(rc, -2, 0)
            trc.Width -= 1
            TextRenderer.DrawText(g, text, fnt, trc, fore, flags)
        End Sub

#End Region

#Region "Souris et clavier"

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            HitTest(e.Location, _mouseRow, _mouseCol)
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            HitTest(e.Location, _mouseRow, _mouseCol)
            _mouseButton = e.Button
            FinishEditing(False)
            If Not Focused Then Focus()
            If _mouseRow >= Rows.Fixed AndAlso _mouseCol >= 0 Then
                [Select](_mouseRow, _mouseCol)
            ElseIf _mouseRow >= 0 AndAlso _mouseRow = Rows.Fixed - 1 AndAlso e.Button = MouseButtons.Left AndAlso AllowSorting <> AllowSortingEnum.None Then
                Sort(_mouseCol)
            End If
            MyBase.OnMouseDown(e)
        End Sub

        ''' <summary>
        ''' Clic : l'événement Click d'abord ; puis, sur une case à cocher que les gestionnaires de Click
        ''' n'ont pas modifiée, la bascule passe par StartEdit / ValidateEdit / AfterEdit.
        ''' </summary>
        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            Dim r As Integer = _mouseRow
            Dim c As Integer = _mouseCol
            Dim check As Boolean = r >= Rows.Fixed AndAlso c >= 0 AndAlso _mouseButton = MouseButtons.Left AndAlso IsCheckCell(r, c)
            Dim before As Object = If(check, Me(r, c), Nothing)
            MyBase.OnClick(e)
            If check AndAlso r < Rows.Count AndAlso c < Cols.Count AndAlso Object.Equals(before, Me(r, c)) Then ToggleCheck(r, c)
        End Sub

        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            If _mouseRow >= Rows.Fixed AndAlso _mouseCol >= 0 AndAlso Not IsCheckCell(_mouseRow, _mouseCol) Then StartEditing(_mouseRow, _mouseCol)
            MyBase.OnDoubleClick(e)
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If Not _vScroll.Visible Then Return
            Dim v As Integer = _topOffset - Math.Sign(e.Delta) * 3
            _vScroll.Value = Math.Max(0, Math.Min(v, _vScroll.Maximum - _vScroll.LargeChange + 1))
        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            MyBase.OnLostFocus(e)
            Invalidate()
        End Sub

        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.Home, Keys.End, Keys.PageUp, Keys.PageDown
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        ''' <summary>Pendant une édition, Entrée valide et Échap annule (avant le bouton par défaut de la fiche).</summary>
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            If _editor IsNot Nothing Then
                If keyData = Keys.Enter OrElse keyData = Keys.Tab Then
                    ' Comme la grille réelle (KeyActionEnter = MoveDown) : Entrée passe à la ligne suivante.
                    Dim r As Integer = _editRow
                    Dim c As Integer = _editCol
                    If FinishEditing(False) AndAlso keyData = Keys.Enter AndAlso r + 1 < Rows.Count Then [Select](r + 1, c)
                    Return True
                ElseIf keyData = Keys.Escape Then
                    FinishEditing(True)
                    Return True
                End If
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled OrElse _editor IsNot Nothing Then Return
            Dim r As Integer = _row
            Dim c As Integer = _col
            Select Case e.KeyCode
                Case Keys.Up : r -= 1
                Case Keys.Down : r += 1
                Case Keys.PageUp : r -= RowsPerPage()
                Case Keys.PageDown : r += RowsPerPage()
                Case Keys.Left : c = NextVisibleCol(c, -1)
                Case Keys.Right : c = NextVisibleCol(c, 1)
                Case Keys.Home
                    If e.Control Then r = Rows.Fixed Else c = NextVisibleCol(-1, 1)
                Case Keys.End
                    If e.Control Then r = Rows.Count - 1 Else c = NextVisibleCol(Cols.Count, -1)
                Case Keys.F2
                    If _row >= Rows.Fixed AndAlso _col >= 0 AndAlso Not IsCheckCell(_row, _col) Then StartEditing(_row, _col)
                    Return
                Case Keys.Space
                    If _row >= Rows.Fixed AndAlso _col >= 0 AndAlso IsCheckCell(_row, _col) Then
                        ToggleCheck(_row, _col)
                        e.Handled = True
                    End If
                    Return
                Case Else
                    Return
            End Select
            e.Handled = True
            If Rows.Count <= Rows.Fixed OrElse c < 0 Then Return
            r = Math.Max(Rows.Fixed, Math.Min(Rows.Count - 1, r))
            [Select](r, c)
        End Sub

        ''' <summary>Une frappe de caractère sur une cellule commence son édition avec ce caractère.</summary>
        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse _editor IsNot Nothing OrElse Char.IsControl(e.KeyChar) OrElse e.KeyChar = " "c Then Return
            If _row < Rows.Fixed OrElse _col < 0 OrElse IsCheckCell(_row, _col) Then Return
            If StartEditing(_row, _col, e.KeyChar.ToString()) Then e.Handled = True
        End Sub

        Private Function NextVisibleCol(ByVal c As Integer, ByVal dir As Integer) As Integer
            Dim i As Integer = c + dir
            While i >= 0 AndAlso i < Cols.Count
                If Cols(i).Visible Then Return i
                i += dir
            End While
            Return c
        End Function

        ''' <summary>Trie les lignes défilantes (hors en-tête et lignes gelées) sur une colonne.</summary>
        Private Sub Sort(ByVal col As Integer)
            FinishEditing(False)
            _sortAsc = Not (_sortCol = col AndAlso _sortAsc)
            _sortCol = col
            Dim first As Integer = PinnedRows
            If Rows.Count - first < 2 Then Return
            Dim current As Row = If(_row >= 0, Rows._list(_row), Nothing)
            Dim part As List(Of Row) = Rows._list.GetRange(first, Rows.Count - first)
            Dim sorted As List(Of Row) = If(_sortAsc,
                part.OrderBy(Function(r) r, New RowComparer(col)).ToList(),
                part.OrderByDescending(Function(r) r, New RowComparer(col)).ToList())
            Rows._list.RemoveRange(first, sorted.Count)
            Rows._list.InsertRange(first, sorted)
            Rows.Renumber(first)
            If current IsNot Nothing Then [Select](current.Index, _col)
            Invalidate()
        End Sub

        Private Class RowComparer
            Implements IComparer(Of Row)
            Private ReadOnly _col As Integer

            Public Sub New(ByVal col As Integer)
                _col = col
            End Sub

            Public Function Compare(ByVal x As Row, ByVal y As Row) As Integer Implements IComparer(Of Row).Compare
                Dim a As Object = If(_col < x._data.Length, x._data(_col), Nothing)
                Dim b As Object = If(_col < y._data.Length, y._data(_col), Nothing)
                If a Is Nothing OrElse b Is Nothing Then Return If(a Is Nothing, 0, 1) - If(b Is Nothing, 0, 1)
                If IsNumber(a) AndAlso IsNumber(b) Then Return Convert.ToDouble(a).CompareTo(Convert.ToDouble(b))
                If a.GetType() Is b.GetType() AndAlso TypeOf a Is IComparable Then Return DirectCast(a, IComparable).CompareTo(b)
                Return String.Compare(a.ToString(), b.ToString(), StringComparison.CurrentCultureIgnoreCase)
            End Function
        End Class

#End Region

#Region "Édition"

        ''' <summary>Contrôle d'édition actif (TextBox ou éditeur de la colonne), Nothing hors édition.</summary>
        Public ReadOnly Property Editor As Control
            Get
                Return _editor
            End Get
        End Property

        Friend Sub AttachEditor(ByVal ctl As Control)
            If _attached.Contains(ctl) Then Return
            _attached.Add(ctl)
            ctl.Visible = False
            If ctl.Parent IsNot Me Then
                If ctl.Parent IsNot Nothing Then ctl.Parent.Controls.Remove(ctl)
                Controls.Add(ctl)
            End If
            AddHandler ctl.Leave, AddressOf EditorLeave
            If TypeOf ctl Is ComboBox Then AddHandler DirectCast(ctl, ComboBox).SelectionChangeCommitted, AddressOf EditorCommitted
        End Sub

        Private Sub EditorLeave(ByVal sender As Object, ByVal e As EventArgs)
            If sender Is _editor AndAlso Not (TypeOf sender Is ComboBox AndAlso DirectCast(sender, ComboBox).DroppedDown) Then FinishEditing(False)
        End Sub

        Private Sub EditorCommitted(ByVal sender As Object, ByVal e As EventArgs)
            If sender Is _editor Then BeginInvoke(New Action(Sub() If sender Is _editor Then FinishEditing(False)))
        End Sub

        ''' <summary>
        ''' Commence l'édition de la cellule : StartEdit (annulable), puis l'éditeur de la colonne
        ''' ou la zone de texte, placé sur la cellule. Renvoie False si l'édition est refusée.
        ''' </summary>
        Public Function StartEditing(ByVal row As Integer, ByVal col As Integer, Optional ByVal typed As String = Nothing) As Boolean
            FinishEditing(False)
            If row < Rows.Fixed OrElse row >= Rows.Count OrElse col < 0 OrElse col >= Cols.Count OrElse Not Cols(col).Visible Then Return False
            Dim ev As New RowColEventArgs(row, col)
            RaiseEvent StartEdit(Me, ev)
            If ev.Cancel Then Return False
            If row <> _row OrElse col <> _col Then [Select](row, col)
            EnsureVisible(row, col)
            Dim rc As Rectangle = CellRect(row, col)
            If rc.IsEmpty Then Return False
            Dim ctl As Control = If(Cols(col).Editor, _textEditor)
            _editRow = row
            _editCol = col
            _editor = ctl
            Dim v As Object = Me(row, col)
            If TypeOf ctl Is ComboBox Then
                Dim cb As ComboBox = DirectCast(ctl, ComboBox)
                cb.Bounds = New Rectangle(rc.Left, rc.Top, Math.Max(rc.Width, 60), cb.Height)
                Dim i As Integer = If(v Is Nothing, -1, cb.FindStringExact(v.ToString()))
                If i >= 0 Then cb.SelectedIndex = i
            Else
                ctl.Bounds = rc
                If ctl Is _textEditor Then
                    _textEditor.Font = Font
                    _textEditor.TextAlign = If(IsNumber(v) OrElse IsNumericType(Cols(col).DataType), HorizontalAlignment.Right, HorizontalAlignment.Left)
                End If
                If typed IsNot Nothing Then
                    ctl.Text = typed
                ElseIf TypeOf v Is Date Then
                    ctl.Text = CDate(v).ToString("g")
                Else
                    ctl.Text = If(v Is Nothing, "", v.ToString())
                End If
            End If
            ctl.Visible = True
            ctl.BringToFront()
            ctl.Focus()
            If ctl Is _textEditor Then
                If typed IsNot Nothing Then _textEditor.Select(_textEditor.TextLength, 0) Else _textEditor.SelectAll()
            End If
            Return True
        End Function

        Private Shared Function IsNumericType(ByVal t As Type) As Boolean
            Return t Is GetType(Decimal) OrElse t Is GetType(Double) OrElse t Is GetType(Integer) OrElse t Is GetType(Long)
        End Function

        ''' <summary>
        ''' Termine l'édition en cours : sans annulation, ValidateEdit (annulable) puis la valeur
        ''' convertie au type de la colonne est rangée, et AfterEdit suit. Refusée, l'ancienne valeur reste.
        ''' </summary>
        Public Function FinishEditing(ByVal cancel As Boolean) As Boolean
            If _editor Is Nothing OrElse _finishing Then Return False
            _finishing = True
            Dim r As Integer = _editRow
            Dim c As Integer = _editCol
            Dim committed As Boolean = False
            Try
                If Not cancel Then
                    Dim ev As New ValidateEditEventArgs(r, c, CheckEnum.None)
                    RaiseEvent ValidateEdit(Me, ev)
                    Dim value As Object = Nothing
                    If Not ev.Cancel AndAlso ConvertText(_editor.Text, Cols(c).DataType, value) Then
                        Me(r, c) = value
                        committed = True
                    End If
                End If
            Finally
                If _editor.ContainsFocus Then Focus()
                _editor.Visible = False
                _editor = Nothing
                _finishing = False
                Invalidate()
            End Try
            If committed Then RaiseEvent AfterEdit(Me, New RowColEventArgs(r, c))
            Return committed
        End Function

        Friend Sub CancelEditing()
            FinishEditing(True)
        End Sub

        Private Shared Function ConvertText(ByVal text As String, ByVal t As Type, ByRef value As Object) As Boolean
            value = Nothing
            If t Is Nothing OrElse t Is GetType(String) Then
                value = text
                Return True
            End If
            If String.IsNullOrWhiteSpace(text) Then Return True
            Try
                Select Case True
                    Case t Is GetType(Date)
                        If Not IsDate(text) Then Return False
                        value = CDate(text)
                    Case t Is GetType(Boolean)
                        value = CBool(text)
                    Case Else
                        If Not IsNumeric(text) Then Return False
                        value = Convert.ChangeType(CDec(text), t)
                End Select
                Return True
            Catch ex As Exception When TypeOf ex Is OverflowException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is FormatException
                Return False
            End Try
        End Function

        ''' <summary>Bascule une case à cocher par StartEdit / ValidateEdit / AfterEdit.</summary>
        Private Sub ToggleCheck(ByVal row As Integer, ByVal col As Integer)
            Dim ev As New RowColEventArgs(row, col)
            RaiseEvent StartEdit(Me, ev)
            If ev.Cancel Then Return
            Dim v As Object = Me(row, col)
            Dim newValue As Boolean = Not (v IsNot Nothing AndAlso CBool(v))
            Dim vev As New ValidateEditEventArgs(row, col, If(newValue, CheckEnum.Checked, CheckEnum.Unchecked))
            RaiseEvent ValidateEdit(Me, vev)
            If vev.Cancel Then Return
            Me(row, col) = newValue
            RaiseEvent AfterEdit(Me, New RowColEventArgs(row, col))
        End Sub

#End Region

#Region "Largeurs"

        ''' <summary>Ajuste la largeur de chaque colonne visible à ses textes (lignes fusionnées exclues).</summary>
        Public Sub AutoSizeCols()
            For c As Integer = 0 To Cols.Count - 1
                If Not Cols(c).Visible Then Continue For
                Dim w As Integer = 24
                Dim seen As New HashSet(Of String)
                For r As Integer = 0 To Rows.Count - 1
                    If Rows._list(r).AllowMerging OrElse IsCheckCell(r, c) Then Continue For
                    Dim t As String = GetDataDisplay(r, c)
                    If t = "" OrElse Not seen.Add(t) Then Continue For
                    Dim f As Font = Font
                    Dim rs As CellStyle = Rows._list(r)._style
                    If rs IsNot Nothing AndAlso rs.Font IsNot Nothing Then f = rs.Font
                    w = Math.Max(w, TextRenderer.MeasureText(t, f).Width + 8)
                Next
                Cols(c).Width = Math.Min(w, MaxAutoWidth)
            Next
        End Sub

#End Region

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

End Namespace
