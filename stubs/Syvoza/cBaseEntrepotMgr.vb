' Stand-in : classe de base cBaseEntrepotMgr de l'hôte (Syvoza.slCommun), par laquelle l'hôte signale au module les bons modifiés ; écrit d'après src/cEntrepotStockMgr.vb.

Namespace Syvoza.slCommun

    Public MustInherit Class cBaseEntrepotMgr

        ''' <summary>Vrai dès qu'un gestionnaire d'entrepôt est créé.</summary>
        Public Shared IsInUse As Boolean

        ''' <summary>Une ligne de bon change de quantité (oldQtt vers newQtt).</summary>
        Public MustOverride Sub PrepareEntrepotUpdate(ByVal idBon As Integer, ByVal idArt As Long, ByVal idMag As Integer, ByVal oldQtt As Decimal, ByVal newQtt As Decimal)

        ''' <summary>Un bon entier entre ou sort du stock.</summary>
        Public MustOverride Sub PrepareEntrepotUpdateFromBL(ByVal idBL As Integer)

        ''' <summary>Traite les bons préparés.</summary>
        Public MustOverride Sub ProcessEntrepotUpdate()

        ''' <summary>Oublie les bons préparés.</summary>
        Public MustOverride Sub Clean()

    End Class

End Namespace
