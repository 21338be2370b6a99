Imports Syvoza.slTools

Public Class FrmAddElement

    Private _type As ElemType
    Private _idParent As Integer

    ''' <summary>
    ''' Ajout d'une allée à un secteur, d'une rangée à une allée ou d'une étagère à une rangée
    ''' (idParent est l'id du secteur, de l'allée ou de la rangée).
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal type As ElemType, ByVal idParent As Integer) As DialogResult
        _type = type
        _idParent = idParent
        ' Le code EAN et le picking ne concernent que les étagères.
        lblEAN.Visible = (type = ElemType.Etagere)
        tbEAN.Visible = (type = ElemType.Etagere)
        chkPicking.Visible = (type = ElemType.Etagere)
        Select Case type
            Case ElemType.Allee
                Text = "Nouvelle allée"
                lblCode.Text = "Code allée"
            Case ElemType.Rangee
                Text = "Nouvelle rangée"
                lblCode.Text = "Code rangée"
            Case ElemType.Etagere
                Text = "Nouvelle étagère"
                lblCode.Text = "Code hauteur"
        End Select
        Return MyBase.ShowDialog()
    End Function

    ''' <summary>
    ''' Le bouton OK n'a pas de DialogResult : il n'est donné qu'une fois l'élément enregistré,
    ''' pour qu'un refus laisse le dialogue ouvert (sous Mono, un bouton à DialogResult ferme le
    ''' dialogue avant son Click).
    ''' </summary>
    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        Dim code As String = tbCode.Text.Trim()
        If code = "" Then
            SyvozaMessage.Show("Le code est obligatoire", "Agencement")
            Exit Sub
        End If

        ' Mêmes règles que le renommage (cEntrepotTools) : code d'allée unique dans le secteur,
        ' code de rangée unique dans l'allée, code complet d'étagère unique dans le dépôt.
        Dim existe As Boolean
        Using dc As New dcEntrepotDataContext(Syvoza.slConnect.defs.gDBConfigMgr.cxString)
            Select Case _type
                Case ElemType.Allee
                    existe = dc.AlleeEntrepots.Any(Function(a) a.IdSecteur = _idParent AndAlso a.Code = code)
                    If Not existe Then
                        dc.AlleeEntrepots.InsertOnSubmit(New AlleeEntrepot With {.Code = code, .IdSecteur = _idParent})
                    End If
                Case ElemType.Rangee
                    existe = dc.RangeeEntrepots.Any(Function(r) r.IdAllee = _idParent AndAlso r.Code = code)
                    If Not existe Then
                        dc.RangeeEntrepots.InsertOnSubmit(New RangeeEntrepot With {.Code = code, .IdAllee = _idParent})
                    End If
                Case ElemType.Etagere
                    Dim rangee As RangeeEntrepot = dc.RangeeEntrepots.First(Function(r) r.Id = _idParent)
                    Dim codeEtag As String = cEntrepotTools.CodeEtagere(rangee.AlleeEntrepot.Code, rangee.Code, code)
                    existe = cEntrepotTools.CodesEtageresExistent(dc, New List(Of String) From {codeEtag}, New List(Of Integer))
                    If Not existe Then
                        dc.EtagereEntrepots.InsertOnSubmit(New EtagereEntrepot With {
                            .Code = codeEtag,
                            .EAN = If(tbEAN.Text.Trim() = "", Nothing, tbEAN.Text.Trim()),
                            .Picking = chkPicking.Checked,
                            .IdRangee = _idParent})
                    End If
            End Select
            If existe Then
                ' Le dialogue reste ouvert pour saisir un autre code.
                SyvozaMessage.Show("Ce code existe déjà", "Agencement")
                Exit Sub
            End If
            dc.SubmitChanges()
        End Using
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
