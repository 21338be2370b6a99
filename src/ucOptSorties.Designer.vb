<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucOptSorties
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkAutoFillEtag = New System.Windows.Forms.CheckBox()
        Me.chkSortieOnlyPicking = New System.Windows.Forms.CheckBox()
        Me.rbSortiePrioriteMoinsMouvement = New System.Windows.Forms.RadioButton()
        Me.rbSortiePrioriteMoinsPleines = New System.Windows.Forms.RadioButton()
        Me.chkSortiePrioriteSecteur = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkAutoFillEtag)
        Me.GroupBox1.Controls.Add(Me.chkSortieOnlyPicking)
        Me.GroupBox1.Controls.Add(Me.rbSortiePrioriteMoinsMouvement)
        Me.GroupBox1.Controls.Add(Me.rbSortiePrioriteMoinsPleines)
        Me.GroupBox1.Controls.Add(Me.chkSortiePrioriteSecteur)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(616, 158)
        Me.GroupBox1.TabIndex = 17
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Options de sélection automatique des étagères pour les sorties de stocks"
        '
        'chkAutoFillEtag
        '
        Me.chkAutoFillEtag.AutoSize = True
        Me.chkAutoFillEtag.Location = New System.Drawing.Point(6, 26)
        Me.chkAutoFillEtag.Name = "chkAutoFillEtag"
        Me.chkAutoFillEtag.Size = New System.Drawing.Size(326, 24)
        Me.chkAutoFillEtag.TabIndex = 19
        Me.chkAutoFillEtag.Text = "Préremplir automatiquement les étagères"
        Me.chkAutoFillEtag.UseVisualStyleBackColor = True
        '
        'chkSortieOnlyPicking
        '
        Me.chkSortieOnlyPicking.AutoSize = True
        Me.chkSortieOnlyPicking.Checked = True
        Me.chkSortieOnlyPicking.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSortieOnlyPicking.Location = New System.Drawing.Point(6, 58)
        Me.chkSortieOnlyPicking.Name = "chkSortieOnlyPicking"
        Me.chkSortieOnlyPicking.Size = New System.Drawing.Size(288, 24)
        Me.chkSortieOnlyPicking.TabIndex = 5
        Me.chkSortieOnlyPicking.Text = "Uniquement les étagères de picking"
        Me.ToolTip1.SetToolTip(Me.chkSortieOnlyPicking, "Répartition de la sortie uniquement sur des étagères de picking")
        Me.chkSortieOnlyPicking.UseVisualStyleBackColor = True
        '
        'rbSortiePrioriteMoinsMouvement
        '
        Me.rbSortiePrioriteMoinsMouvement.AutoSize = True
        Me.rbSortiePrioriteMoinsMouvement.Location = New System.Drawing.Point(315, 122)
        Me.rbSortiePrioriteMoinsMouvement.Name = "rbSortiePrioriteMoinsMouvement"
        Me.rbSortiePrioriteMoinsMouvement.Size = New System.Drawing.Size(268, 24)
        Me.rbSortiePrioriteMoinsMouvement.TabIndex = 4
        Me.rbSortiePrioriteMoinsMouvement.Text = "Priorité au moins de mouvements"
        Me.ToolTip1.SetToolTip(Me.rbSortiePrioriteMoinsMouvement, "Nombre de mouvements minimum")
        Me.rbSortiePrioriteMoinsMouvement.UseVisualStyleBackColor = True
        '
        'rbSortiePrioriteMoinsPleines
        '
        Me.rbSortiePrioriteMoinsPleines.AutoSize = True
        Me.rbSortiePrioriteMoinsPleines.Location = New System.Drawing.Point(6, 122)
        Me.rbSortiePrioriteMoinsPleines.Name = "rbSortiePrioriteMoinsPleines"
        Me.rbSortiePrioriteMoinsPleines.Size = New System.Drawing.Size(303, 24)
        Me.rbSortiePrioriteMoinsPleines.TabIndex = 3
        Me.rbSortiePrioriteMoinsPleines.Text = "Priorité aux étagères les moins pleines"
        Me.ToolTip1.SetToolTip(Me.rbSortiePrioriteMoinsPleines, "Permet de privilégier le vidage des étagères, quitte à effectuer plus de mouvemen" &
        "ts")
        Me.rbSortiePrioriteMoinsPleines.UseVisualStyleBackColor = True
        '
        'chkSortiePrioriteSecteur
        '
        Me.chkSortiePrioriteSecteur.AutoSize = True
        Me.chkSortiePrioriteSecteur.Checked = True
        Me.chkSortiePrioriteSecteur.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSortiePrioriteSecteur.Location = New System.Drawing.Point(6, 91)
        Me.chkSortiePrioriteSecteur.Name = "chkSortiePrioriteSecteur"
        Me.chkSortiePrioriteSecteur.Size = New System.Drawing.Size(209, 24)
        Me.chkSortiePrioriteSecteur.TabIndex = 0
        Me.chkSortiePrioriteSecteur.Text = "Priorité à un seul secteur"
        Me.ToolTip1.SetToolTip(Me.chkSortiePrioriteSecteur, "Faire en sorte, autant que possible, de limiter la sortie de stock à un seul secte" &
        "ur")
        Me.chkSortiePrioriteSecteur.UseVisualStyleBackColor = True
        '
        'ucOptSorties
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "ucOptSorties"
        Me.Size = New System.Drawing.Size(616, 158)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents chkSortieOnlyPicking As CheckBox
    Friend WithEvents rbSortiePrioriteMoinsMouvement As RadioButton
    Friend WithEvents rbSortiePrioriteMoinsPleines As RadioButton
    Friend WithEvents chkSortiePrioriteSecteur As CheckBox
    Protected Friend WithEvents chkAutoFillEtag As CheckBox
    Friend WithEvents ToolTip1 As ToolTip
End Class
