Imports Syvoza.slTools

Public Class frmSecteur

    ' 0 : création d'un nouveau secteur du dépôt
    Private _idSecteur As Integer = 0

    ''' <summary>
    ''' Ajout d'un secteur au dépôt courant
    ''' </summary>
    Public Overloads Function ShowDialog() As DialogResult
        _idSecteur = 0
        Text = "Nouveau secteur"
        Return MyBase.ShowDialog()
    End Function

    ''' <summary>
    ''' Modification du code et du nom d'un secteur existant
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal idSecteur As Integer) As DialogResult
        _idSecteur = idSecteur
        Using dc As New dcEntrepotDataContext(Syvoza.slConnect.defs.gDBConfigMgr.cxString)
            Dim s As SecteurEntrepot = dc.SecteurEntrepot.First(Function(x) x.Id = idSecteur)
            tbCode.Text = s.Code
            tbNom.Text = s.Nom
        End Using
        Text = "Modification du secteur"
        Return MyBase.ShowDialog()
    End Function

    ''' <summary>
    ''' Le bouton OK n'a pas de DialogResult : il n'est donné qu'une fois le secteur enregistré,
    ''' pour qu'un refus laisse le dialogue ouvert (sous Mono, un bouton à DialogResult ferme le
    ''' dialogue avant son Click).
    ''' </summary>
    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        ' Le nom est ce qu'affiche la liste des secteurs : il ne peut pas être vide.
        If tbNom.Text.Trim() = "" Then
            SyvozaMessage.Show("Le nom du secteur est obligatoire", "Secteur")
            Exit Sub
        End If

        Using dc As New dcEntrepotDataContext(Syvoza.slConnect.defs.gDBConfigMgr.cxString)
            Dim s As SecteurEntrepot
            If _idSecteur = 0 Then
                s = New SecteurEntrepot()
                s.IdDepot = Syvoza.slCommun.defs.gIdDepot
                dc.SecteurEntrepot.InsertOnSubmit(s)
            Else
                s = dc.SecteurEntrepot.First(Function(x) x.Id = _idSecteur)
            End If
            s.Code = tbCode.Text.Trim()
            s.Nom = tbNom.Text.Trim()
            dc.SubmitChanges()
        End Using
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
