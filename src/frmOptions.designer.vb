<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
    Inherits Syvoza.slBase.frmBaseDlg

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        Me.chkCanEditUnfinishedMvt = New System.Windows.Forms.CheckBox()
        Me.chkFusionLignesRangement = New System.Windows.Forms.CheckBox()
        Me.tbLevelStockEdit = New System.Windows.Forms.NumericUpDown()
        Me.tbLevelFinishedMvtEdit = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.UcOptSorties1 = New extEntrepot.ucOptSorties()
        Me.UcOptEntrees1 = New extEntrepot.ucOptEntrees()
        Me.chkRangementColisFermes = New System.Windows.Forms.CheckBox()
        Me.lblDepot = New System.Windows.Forms.Label()
        CType(Me.tbLevelStockEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbLevelFinishedMvtEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(331, 355)
        Me.btCancel.Margin = New System.Windows.Forms.Padding(2)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(62, 22)
        Me.btCancel.TabIndex = 9
        Me.btCancel.Text = "Annuler"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOK.Location = New System.Drawing.Point(263, 355)
        Me.btOK.Margin = New System.Windows.Forms.Padding(2)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(63, 21)
        Me.btOK.TabIndex = 8
        Me.btOK.Text = "OK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'chkCanEditUnfinishedMvt
        '
        Me.chkCanEditUnfinishedMvt.AutoSize = True
        Me.chkCanEditUnfinishedMvt.Location = New System.Drawing.Point(11, 37)
        Me.chkCanEditUnfinishedMvt.Margin = New System.Windows.Forms.Padding(2)
        Me.chkCanEditUnfinishedMvt.Name = "chkCanEditUnfinishedMvt"
        Me.chkCanEditUnfinishedMvt.Size = New System.Drawing.Size(266, 17)
        Me.chkCanEditUnfinishedMvt.TabIndex = 10
        Me.chkCanEditUnfinishedMvt.Text = "Autorisation de modifier un mouvement non terminé"
        Me.chkCanEditUnfinishedMvt.UseVisualStyleBackColor = True
        '
        'chkFusionLignesRangement
        '
        Me.chkFusionLignesRangement.AutoSize = True
        Me.chkFusionLignesRangement.Location = New System.Drawing.Point(11, 58)
        Me.chkFusionLignesRangement.Margin = New System.Windows.Forms.Padding(2)
        Me.chkFusionLignesRangement.Name = "chkFusionLignesRangement"
        Me.chkFusionLignesRangement.Size = New System.Drawing.Size(261, 17)
        Me.chkFusionLignesRangement.TabIndex = 11
        Me.chkFusionLignesRangement.Text = "Fusion des lignes lors de la fusion de mouvements"
        Me.tTip.SetToolTip(Me.chkFusionLignesRangement, resources.GetString("chkFusionLignesRangement.ToolTip"))
        Me.chkFusionLignesRangement.UseVisualStyleBackColor = True
        '
        'tbLevelStockEdit
        '
        Me.tbLevelStockEdit.Location = New System.Drawing.Point(334, 106)
        Me.tbLevelStockEdit.Margin = New System.Windows.Forms.Padding(2)
        Me.tbLevelStockEdit.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.tbLevelStockEdit.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.tbLevelStockEdit.Name = "tbLevelStockEdit"
        Me.tbLevelStockEdit.Size = New System.Drawing.Size(39, 20)
        Me.tbLevelStockEdit.TabIndex = 12
        Me.tbLevelStockEdit.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'tbLevelFinishedMvtEdit
        '
        Me.tbLevelFinishedMvtEdit.Location = New System.Drawing.Point(334, 130)
        Me.tbLevelFinishedMvtEdit.Margin = New System.Windows.Forms.Padding(2)
        Me.tbLevelFinishedMvtEdit.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.tbLevelFinishedMvtEdit.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.tbLevelFinishedMvtEdit.Name = "tbLevelFinishedMvtEdit"
        Me.tbLevelFinishedMvtEdit.Size = New System.Drawing.Size(39, 20)
        Me.tbLevelFinishedMvtEdit.TabIndex = 13
        Me.tbLevelFinishedMvtEdit.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 107)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(315, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Niveau d'accès minimum pour pouvoir éditer les stocks d'entrepôt"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 131)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(325, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Niveau d'accès minimum pour pouvoir éditer un mouvement terminé" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'UcOptSorties1
        '
        Me.UcOptSorties1.Location = New System.Drawing.Point(11, 151)
        Me.UcOptSorties1.Margin = New System.Windows.Forms.Padding(1)
        Me.UcOptSorties1.Name = "UcOptSorties1"
        Me.UcOptSorties1.Size = New System.Drawing.Size(391, 122)
        Me.UcOptSorties1.TabIndex = 18
        '
        'UcOptEntrees1
        '
        Me.UcOptEntrees1.Location = New System.Drawing.Point(11, 279)
        Me.UcOptEntrees1.Margin = New System.Windows.Forms.Padding(1)
        Me.UcOptEntrees1.Name = "UcOptEntrees1"
        Me.UcOptEntrees1.Size = New System.Drawing.Size(391, 54)
        Me.UcOptEntrees1.TabIndex = 19
        '
        'chkRangementColisFermes
        '
        Me.chkRangementColisFermes.AutoSize = True
        Me.chkRangementColisFermes.Location = New System.Drawing.Point(11, 79)
        Me.chkRangementColisFermes.Margin = New System.Windows.Forms.Padding(2)
        Me.chkRangementColisFermes.Name = "chkRangementColisFermes"
        Me.chkRangementColisFermes.Size = New System.Drawing.Size(250, 17)
        Me.chkRangementColisFermes.TabIndex = 20
        Me.chkRangementColisFermes.Text = "Ranger les colis fermés lors de l'entrée de stock"
        Me.tTip.SetToolTip(Me.chkRangementColisFermes, resources.GetString("chkRangementColisFermes.ToolTip"))
        Me.chkRangementColisFermes.UseVisualStyleBackColor = True
        '
        'lblDepot
        '
        Me.lblDepot.AutoSize = True
        Me.lblDepot.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDepot.Location = New System.Drawing.Point(8, 9)
        Me.lblDepot.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblDepot.Name = "lblDepot"
        Me.lblDepot.Size = New System.Drawing.Size(96, 13)
        Me.lblDepot.TabIndex = 21
        Me.lblDepot.Text = "Depot associé: "
        '
        'frmOptions
        '
        Me.AcceptButton = Me.btOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(412, 383)
        Me.Controls.Add(Me.lblDepot)
        Me.Controls.Add(Me.chkRangementColisFermes)
        Me.Controls.Add(Me.UcOptEntrees1)
        Me.Controls.Add(Me.UcOptSorties1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tbLevelFinishedMvtEdit)
        Me.Controls.Add(Me.tbLevelStockEdit)
        Me.Controls.Add(Me.chkFusionLignesRangement)
        Me.Controls.Add(Me.chkCanEditUnfinishedMvt)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOK)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmOptions"
        Me.Text = "Options du module Entrepôt"
        CType(Me.tbLevelStockEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbLevelFinishedMvtEdit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btCancel As Button
    Friend WithEvents btOK As Button
    Friend WithEvents chkCanEditUnfinishedMvt As CheckBox
    Friend WithEvents chkFusionLignesRangement As CheckBox
    Friend WithEvents tbLevelStockEdit As NumericUpDown
    Friend WithEvents tbLevelFinishedMvtEdit As NumericUpDown
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents UcOptSorties1 As ucOptSorties
    Friend WithEvents UcOptEntrees1 As ucOptEntrees
    Friend WithEvents chkRangementColisFermes As CheckBox
    Friend WithEvents lblDepot As Label
End Class
