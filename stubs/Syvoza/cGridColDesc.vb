' Stand-in : descripteur de colonne de grille de l'hôte (Syvoza.slCommun.cGridColDesc), écrit d'après ses appelants dans src/.
Namespace Syvoza.slCommun

    ''' <summary>
    ''' Colonne d'une grille de frmBaseGrid : titre, type de données et options
    ''' (1 cachée, 2 totalisée dans la ligne de total, 4 modifiable ; elles s'additionnent).
    ''' </summary>
    Public Class cGridColDesc

        ''' <summary>Types de colonnes.</summary>
        Public Enum gridColType
            ' Valeur libre (objet quelconque)
            colStandard
            colHidden
            colText
            colInt
            ' Entier long (identifiants d'article)
            colLong
            colDecimal
            ' Décimal affiché avec deux décimales
            colDecimal2D
            ' Booléen, affiché en case à cocher
            colBoolean
            colDateHeure
            ' Date seule
            colDate
        End Enum

        Public Sub New(ByVal caption As String, ByVal colType As gridColType, Optional ByVal flags As Integer = 0)
            Me.Caption = caption
            Me.ColType = colType
            Me.Flags = flags
        End Sub

        Friend ReadOnly Property Caption As String
        Friend ReadOnly Property ColType As gridColType
        Friend ReadOnly Property Flags As Integer

        ''' <summary>False cache la colonne (comme l'option 1).</summary>
        Public Property Visible As Boolean = True
        ''' <summary>True rend la colonne modifiable (comme l'option 4).</summary>
        Public Property AllowEdit As Boolean

    End Class

End Namespace
