Public Class frmMobile

    Private _idMobile As Integer

    ''' <summary>
    ''' Affiche un appareil mobile ; son statut et son accès à la version bêta peuvent être
    ''' changés. Retourne OK quand la modification est enregistrée.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal idMobile As Integer) As DialogResult
        _idMobile = idMobile
        ' Les statuts sont 0 en attente, 1 autorisé, 2 bloqué : l'index du combo est le statut.
        cbStatus.Items.Clear()
        For i As Integer = 0 To 2
            cbStatus.Items.Add(Defs.MobileStatusString(i))
        Next
        Using dc As New dcEntrepotDataContext(Syvoza.slConnect.defs.gDBConfigMgr.cxString)
            Dim m As AccesMobile = dc.AccesMobile.First(Function(x) x.Id = idMobile)
            tbNom.Text = m.NomDevice
            tbIMEI.Text = m.IMEI
            tbDate.Text = m.DateOperation.ToString("g")
            cbStatus.SelectedIndex = m.Status
            chkBeta.Checked = m.isBeta
        End Using
        Return MyBase.ShowDialog()
    End Function

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        Using dc As New dcEntrepotDataContext(Syvoza.slConnect.defs.gDBConfigMgr.cxString)
            Dim m As AccesMobile = dc.AccesMobile.First(Function(x) x.Id = _idMobile)
            m.Status = cbStatus.SelectedIndex
            m.isBeta = chkBeta.Checked
            m.DateOperation = Now
            dc.SubmitChanges()
        End Using
    End Sub

End Class
