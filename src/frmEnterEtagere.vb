Imports Syvoza.slCommun

Public Class frmEnterEtagere

    Public Property Desc() As String
        Get
            Return lblDesc.Text
        End Get
        Set(ByVal value As String)
            lblDesc.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Hides the base ShowDialog so the combo is always filled with the shelf list and set to its
    ''' first entry before the modal form opens.
    ''' </summary>
    Public Overloads Function ShowDialog() As DialogResult
        cbEtageres.DisplayMember = "Code"
        cbEtageres.ValueMember = "Id"
        cbEtageres.DataSource = cEntrepotTools.ListeEtageres()
        cbEtageres.RefreshCols()
        cbEtageres.SelectedIndex = 0
        Return MyBase.ShowDialog()
    End Function

    Public ReadOnly Property Id() As Integer
        Get
            ' Holds the "Id" of the chosen shelf, converted implicitly to Integer.
            Return cbEtageres.SelectedValue
        End Get
    End Property

    Public ReadOnly Property Code() As String
        Get
            Return cbEtageres.Text
        End Get
    End Property

End Class
