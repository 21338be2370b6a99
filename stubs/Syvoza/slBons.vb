' Stand-in : textes des types de bons (CV) et gestion des colis (cColisMgr) de l'hôte (Syvoza.slBons), écrit d'après ses appelants dans src/.
Imports Syvoza.slBase

Namespace Syvoza.slBons

    Public Class CV

        ''' <summary>Libellé français d'un type de bon.</summary>
        Public Shared Function TypeBonText(ByVal type As TypeBonLivraison) As String
            Select Case type
                Case TypeBonLivraison.kBL : Return "Bon de livraison"
                Case TypeBonLivraison.kBLSortieCI : Return "Bon de sortie"
                Case TypeBonLivraison.kRetourCI : Return "Bon de retour"
                Case TypeBonLivraison.kReappro : Return "Bon de réassort"
                Case TypeBonLivraison.kDEV : Return "Bon de dépôt-vente"
            End Select
            Return type.ToString()
        End Function

    End Class

    Public Class cColisMgr

        ''' <summary>
        ''' Vrai quand le bon a des lignes de colis (table LigneLivrColis de l'hôte).
        ''' Le second paramètre est accepté ; le stand-in interroge toujours la base.
        ''' </summary>
        Public Shared Function HasColis(ByVal idBon As Integer, ByVal flag As Boolean) As Boolean
            Using cx = cHostDb.OpenConnection()
                Return Convert.ToInt64(cHostDb.CreateCommand(cx, "SELECT COUNT(*) FROM LigneLivrColis WHERE idBon = @id", "@id", idBon).ExecuteScalar()) > 0
            End Using
        End Function

    End Class

End Namespace
