' Stand-in : liste déroulante à complétion automatique de l'hôte (Syvoza.slCommun.cComboAutoComplete, sur C1Combo), écrite d'après src/frmEnterEtagere.
Imports System.ComponentModel

Namespace Syvoza.slCommun

    Public Class cComboAutoComplete
        Inherits ComboBox
        Implements ISupportInitialize

        ''' <summary>Trait entre les lignes de la liste (garde le style demandé).</summary>
        Public Class cRowDivider
            Public Property Style As C1.Win.C1List.LineStyleEnum
        End Class

        Private _autoCompletion As Boolean
        Private _limitToList As Boolean
        Private _characterCasing As CharacterCasing = CharacterCasing.Normal
        Private _dernierIndex As Integer = -1

        Public Sub New(ByVal container As IContainer)
            MyBase.New()
            container.Add(Me)
        End Sub

        ' Propriétés de présentation de la liste multi-colonnes : gardées, sans effet sur une ComboBox.
        Public Property AddItemSeparator As Char
        Public Property Caption As String
        Public Property CaptionVisible As Boolean
        Public Property ColumnHeaders As Boolean
        Public Property DeadAreaBackColor As Color
        Public Property ExtendRightColumn As Boolean
        Public Property MatchEntryTimeout As Long
        Public Property RowSubDividerColor As Color
        Public Property RowTracking As Boolean
        Public Property SuperBack As Boolean
        Public Property PropBag As String
        Public ReadOnly Property Images As New List(Of Image)
        Public ReadOnly Property RowDivider As New cRowDivider()

        ''' <summary>Complète le texte tapé avec les éléments de la liste.</summary>
        Public Property AutoCompletion As Boolean
            Get
                Return _autoCompletion
            End Get
            Set(value As Boolean)
                _autoCompletion = value
                AutoCompleteMode = If(value, AutoCompleteMode.SuggestAppend, AutoCompleteMode.None)
                AutoCompleteSource = If(value, AutoCompleteSource.ListItems, AutoCompleteSource.None)
            End Set
        End Property

        ''' <summary>N'accepte que les éléments de la liste : un autre texte est remplacé par l'élément choisi.</summary>
        Public Property LimitToList As Boolean
            Get
                Return _limitToList
            End Get
            Set(value As Boolean)
                _limitToList = value
            End Set
        End Property

        ''' <summary>Casse imposée au texte tapé.</summary>
        Public Property CharacterCasing As CharacterCasing
            Get
                Return _characterCasing
            End Get
            Set(value As CharacterCasing)
                _characterCasing = value
            End Set
        End Property

        Public Property EditorBackColor As Color
            Get
                Return BackColor
            End Get
            Set(value As Color)
                BackColor = value
            End Set
        End Property

        Public Property EditorForeColor As Color
            Get
                Return ForeColor
            End Get
            Set(value As Color)
                ForeColor = value
            End Set
        End Property

        Public Property EditorFont As Font
            Get
                Return Font
            End Get
            Set(value As Font)
                Font = value
            End Set
        End Property

        Public Property MouseCursor As Cursor
            Get
                Return Cursor
            End Get
            Set(value As Cursor)
                Cursor = value
            End Set
        End Property

        ''' <summary>Relit les éléments depuis la source de données.</summary>
        Public Sub RefreshCols()
            RefreshItems()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            If _characterCasing = CharacterCasing.Upper Then e.KeyChar = Char.ToUpper(e.KeyChar)
            If _characterCasing = CharacterCasing.Lower Then e.KeyChar = Char.ToLower(e.KeyChar)
            MyBase.OnKeyPress(e)
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            If SelectedIndex >= 0 Then _dernierIndex = SelectedIndex
            MyBase.OnSelectedIndexChanged(e)
        End Sub

        Protected Overrides Sub OnValidating(e As CancelEventArgs)
            AppliquerLimite()
            MyBase.OnValidating(e)
        End Sub

        ' Entrée valide le dialogue sans passer par Validating : la limite s'applique avant.
        Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
            If keyData = Keys.Enter Then AppliquerLimite()
            Return MyBase.ProcessDialogKey(keyData)
        End Function

        ''' <summary>Avec LimitToList, un texte absent de la liste est remplacé par le dernier élément choisi.</summary>
        Private Sub AppliquerLimite()
            If Not _limitToList Then Return
            Dim idx As Integer = FindStringExact(Text)
            If idx < 0 Then idx = _dernierIndex
            If idx >= 0 AndAlso idx < Items.Count Then
                SelectedIndex = idx
                Text = GetItemText(Items(idx))
            End If
        End Sub

    End Class

End Namespace
