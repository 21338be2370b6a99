Imports Syvoza.slTools

''' <summary>
''' Définitions communes du module entrepôt : configuration et libellés.
''' </summary>
Public Module Defs

    Private _cfgEntrepot As CEntrepotConfig

    ''' <summary>
    ''' Fichier de configuration du module, dans le dossier de configuration de l'hôte.
    ''' </summary>
    Public ReadOnly Property ConfigFile() As String
        Get
            Return IO.Path.Combine(Syvoza.slCommun.defs.gConfigDir, "extEntrepot.xml")
        End Get
    End Property

    ''' <summary>
    ''' Configuration du module, lue dans ConfigFile à la première utilisation (valeurs par
    ''' défaut de CEntrepotConfig si le fichier n'existe pas).
    ''' </summary>
    Public ReadOnly Property cfgEntrepot() As CEntrepotConfig
        Get
            If _cfgEntrepot Is Nothing Then
                _cfgEntrepot = cXMLConfig.LoadConfig(Of CEntrepotConfig)(ConfigFile)
            End If
            Return _cfgEntrepot
        End Get
    End Property

    ''' <summary>
    ''' Libellé du statut d'un appareil mobile : 0 en attente, 1 autorisé, 2 bloqué.
    ''' </summary>
    Public Function MobileStatusString(ByVal status As Integer) As String
        Select Case status
            Case 0
                Return "En attente"
            Case 1
                Return "Autorisé"
            Case 2
                Return "Bloqué"
            Case Else
                Return status.ToString
        End Select
    End Function

End Module
