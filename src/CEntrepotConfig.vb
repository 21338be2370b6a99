''' <summary>
''' Plain settings holder: every member is a public field. CanEditUnfinishedMvt starts False, both
''' edit levels start at 4, and among the Sortie_ flags only AutoFill starts False.
''' </summary>
Public Class CEntrepotConfig
	Public CanEditUnfinishedMvt As Boolean
	Public FusionLignesRangement As Boolean = False
    Public RangementColisFermes As Boolean = False
    Public LevelStockEdit As Integer = 4
	Public LevelFinishedMvtEdit As Integer = 4
	Public Sortie_AutoFill As Boolean = False
	Public Sortie_PrioriteSecteur As Boolean = True
	Public Sortie_PrioriteMoinsPleine As Boolean = True
	Public Sortie_OnlyPicking As Boolean = True
	Public Entree_AutoFill As Boolean = False
End Class
