' Exemple d'hôte (stand-in du programme hôte) : fenêtre principale dont le menu ouvre les écrans du
' module et lui passe les bons de livraison, comme le fait l'hôte.
Imports Syvoza.slTools
Imports extEntrepot

Public Class frmHote
    Inherits Form

    ' Un seul gestionnaire pour toute la session, comme dans l'hôte.
    Private ReadOnly gestStock As New cEntrepotStockMgr()

    Public Sub New()
        Text = "Gestion commerciale — exemple d'hôte"
        Size = New Size(800, 500)
        Dim menu As New MenuStrip()
        Dim mnuEntrepot As New ToolStripMenuItem("&Entrepôt")
        mnuEntrepot.DropDownItems.Add("&Agencement", Nothing, Sub() Ouvrir(AddressOf Agencement))
        mnuEntrepot.DropDownItems.Add("&Stock de l'entrepôt", Nothing, Sub() Ouvrir(AddressOf StockEntrepot))
        mnuEntrepot.DropDownItems.Add("&Initialisation du stock", Nothing, Sub() Ouvrir(AddressOf InitialisationStock))
        mnuEntrepot.DropDownItems.Add("&Mouvements", Nothing, Sub() Ouvrir(AddressOf Mouvements))
        mnuEntrepot.DropDownItems.Add("&Réassort picking", Nothing, Sub() Ouvrir(AddressOf Reassort))
        mnuEntrepot.DropDownItems.Add("&Options", Nothing, Sub() Ouvrir(AddressOf Options))
        mnuEntrepot.DropDownItems.Add("A&ccès mobiles", Nothing, Sub() Ouvrir(AddressOf AccesMobiles))
        Dim mnuBons As New ToolStripMenuItem("&Bons de livraison")
        mnuBons.DropDownItems.Add("&Valider un bon…", Nothing, Sub() Ouvrir(AddressOf ValiderBon))
        mnuBons.DropDownItems.Add("&Modifier une ligne de bon…", Nothing, Sub() Ouvrir(AddressOf ModifierLigne))
        menu.Items.AddRange({mnuEntrepot, mnuBons})
        MainMenuStrip = menu
        Controls.Add(menu)
    End Sub

    ''' <summary>
    ''' Une erreur d'un écran est montrée à l'utilisateur ; l'hôte continue.
    ''' </summary>
    Private Sub Ouvrir(action As Action)
        Try
            action()
        Catch ex As Exception
            gestStock.Clean()
            Console.Error.WriteLine(ex)
            SyvozaMessage.Show(ex.Message, "Erreur")
        End Try
    End Sub

    ' Chaque écran est appelé par son propre type : les fiches à grille de l'hôte ont leur ShowDialog.
    Private Sub Agencement()
        Using f As New frmAgencement()
            f.ShowDialog()
        End Using
    End Sub

    Private Sub StockEntrepot()
        Using f As New frmStockEntrepot()
            f.ShowDialog()
        End Using
    End Sub

    Private Sub InitialisationStock()
        Using f As New frmStockEntrepot() With {.InitMode = True}
            f.ShowDialog()
        End Using
    End Sub

    Private Sub Mouvements()
        Using f As New frmMouvement()
            f.ShowDialog()
        End Using
    End Sub

    Private Sub Reassort()
        Using f As New frmReassortStock()
            f.ShowDialog()
        End Using
    End Sub

    Private Sub Options()
        Using f As New frmOptions()
            f.ShowDialog()
        End Using
    End Sub

    Private Sub AccesMobiles()
        Using f As New frmAccesMobile()
            f.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Validation d'un bon entier.
    ''' </summary>
    Private Sub ValiderBon()
        Dim idBon As String = cTools.GetInput("Id du bon", 10, "")
        If String.IsNullOrEmpty(idBon) Then Return
        gestStock.PrepareEntrepotUpdateFromBL(CInt(idBon))
        gestStock.ProcessEntrepotUpdate()
    End Sub

    ''' <summary>
    ''' Changement de la quantité d'une ligne de bon.
    ''' </summary>
    Private Sub ModifierLigne()
        Dim valeurs As New List(Of String)
        For Each question In {"Id du bon", "Id de l'article", "Id du magasin", "Ancienne quantité", "Nouvelle quantité"}
            Dim v As String = cTools.GetInput(question, 15, "")
            If String.IsNullOrEmpty(v) Then Return
            valeurs.Add(v)
        Next
        gestStock.PrepareEntrepotUpdate(CInt(valeurs(0)), CLng(valeurs(1)), CInt(valeurs(2)), CDec(valeurs(3)), CDec(valeurs(4)))
        gestStock.ProcessEntrepotUpdate()
    End Sub
End Class
