<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAgencement
    Inherits Syvoza.slBaseGrid.frmBaseGrid

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAgencement))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbSecteurs = New System.Windows.Forms.ComboBox()
        Me.btChangeSecteur = New System.Windows.Forms.Button()
        Me.btAddSecteur = New System.Windows.Forms.Button()
        Me.btDeleteSecteur = New System.Windows.Forms.Button()
        Me.ctxMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnu_AlleeAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_RangeeAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEtagereAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.gbResult.SuspendLayout()
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.szDialog.SuspendLayout()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctxMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbResult
        '
        Me.gbResult.Location = New System.Drawing.Point(9, 36)
        Me.gbResult.Margin = New System.Windows.Forms.Padding(1)
        Me.gbResult.Padding = New System.Windows.Forms.Padding(1)
        Me.gbResult.Size = New System.Drawing.Size(591, 323)
        Me.gbResult.Text = ""
        '
        'fgResult
        '
        Me.fgResult.ContextMenuStrip = Me.ctxMenu
        Me.fgResult.Location = New System.Drawing.Point(1, 14)
        Me.fgResult.Margin = New System.Windows.Forms.Padding(2)
        Me.fgResult.Rows.Count = 3
        Me.fgResult.Rows.DefaultSize = 17
        Me.fgResult.Size = New System.Drawing.Size(589, 308)
        Me.fgResult.StyleInfo = resources.GetString("fgResult.StyleInfo")
        Me.fgResult.Tree.Column = 0
        Me.fgResult.Tree.Style = C1.Win.C1FlexGrid.TreeStyleFlags.None
        '
        'szDialog
        '
        Me.szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.None
        Me.szDialog.Controls.Add(Me.cbSecteurs)
        Me.szDialog.Controls.Add(Me.Label1)
        Me.szDialog.Controls.Add(Me.btDeleteSecteur)
        Me.szDialog.Controls.Add(Me.btChangeSecteur)
        Me.szDialog.Controls.Add(Me.btAddSecteur)
        Me.szDialog.GridDefinition = resources.GetString("szDialog.GridDefinition")
        Me.szDialog.Margin = New System.Windows.Forms.Padding(2)
        Me.szDialog.Size = New System.Drawing.Size(611, 414)
        Me.szDialog.Controls.SetChildIndex(Me.btClose, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btPrint, 0)
        Me.szDialog.Controls.SetChildIndex(Me.gbResult, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btAddSecteur, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btChangeSecteur, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btDeleteSecteur, 0)
        Me.szDialog.Controls.SetChildIndex(Me.Label1, 0)
        Me.szDialog.Controls.SetChildIndex(Me.cbSecteurs, 0)
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(527, 362)
        Me.btClose.Margin = New System.Windows.Forms.Padding(2)
        Me.btClose.Size = New System.Drawing.Size(73, 26)
        '
        'btPrint
        '
        Me.btPrint.Location = New System.Drawing.Point(432, 362)
        Me.btPrint.Margin = New System.Windows.Forms.Padding(2)
        Me.btPrint.Size = New System.Drawing.Size(94, 26)
        '
        'C1StatusBar1
        '
        Me.C1StatusBar1.Location = New System.Drawing.Point(0, 391)
        Me.C1StatusBar1.Margin = New System.Windows.Forms.Padding(2)
        Me.C1StatusBar1.Size = New System.Drawing.Size(611, 23)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 8)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Secteur"
        '
        'cbSecteurs
        '
        Me.cbSecteurs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSecteurs.FormattingEnabled = True
        Me.cbSecteurs.Location = New System.Drawing.Point(56, 6)
        Me.cbSecteurs.Margin = New System.Windows.Forms.Padding(2)
        Me.cbSecteurs.Name = "cbSecteurs"
        Me.cbSecteurs.Size = New System.Drawing.Size(167, 21)
        Me.cbSecteurs.TabIndex = 4
        '
        'btChangeSecteur
        '
        Me.btChangeSecteur.Location = New System.Drawing.Point(236, 6)
        Me.btChangeSecteur.Margin = New System.Windows.Forms.Padding(2)
        Me.btChangeSecteur.Name = "btChangeSecteur"
        Me.btChangeSecteur.Size = New System.Drawing.Size(78, 21)
        Me.btChangeSecteur.TabIndex = 5
        Me.btChangeSecteur.Text = "Modifier"
        Me.btChangeSecteur.UseVisualStyleBackColor = True
        '
        'btAddSecteur
        '
        Me.btAddSecteur.Location = New System.Drawing.Point(318, 6)
        Me.btAddSecteur.Margin = New System.Windows.Forms.Padding(2)
        Me.btAddSecteur.Name = "btAddSecteur"
        Me.btAddSecteur.Size = New System.Drawing.Size(78, 21)
        Me.btAddSecteur.TabIndex = 6
        Me.btAddSecteur.Text = "Ajouter"
        Me.btAddSecteur.UseVisualStyleBackColor = True
        '
        'btDeleteSecteur
        '
        Me.btDeleteSecteur.Location = New System.Drawing.Point(400, 6)
        Me.btDeleteSecteur.Margin = New System.Windows.Forms.Padding(2)
        Me.btDeleteSecteur.Name = "btDeleteSecteur"
        Me.btDeleteSecteur.Size = New System.Drawing.Size(78, 21)
        Me.btDeleteSecteur.TabIndex = 7
        Me.btDeleteSecteur.Text = "Supprimer"
        Me.btDeleteSecteur.UseVisualStyleBackColor = True
        '
        'ctxMenu
        '
        Me.ctxMenu.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ctxMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_AlleeAdd, Me.mnu_RangeeAdd, Me.mnuEtagereAdd, Me.ToolStripSeparator1, Me.mnuEdit, Me.mnuDelete})
        Me.ctxMenu.Name = "ctxMenu"
        Me.ctxMenu.Size = New System.Drawing.Size(179, 120)
        '
        'mnu_AlleeAdd
        '
        Me.mnu_AlleeAdd.Name = "mnu_AlleeAdd"
        Me.mnu_AlleeAdd.Size = New System.Drawing.Size(178, 22)
        Me.mnu_AlleeAdd.Text = "Ajouter une allée"
        '
        'mnu_RangeeAdd
        '
        Me.mnu_RangeeAdd.Name = "mnu_RangeeAdd"
        Me.mnu_RangeeAdd.Size = New System.Drawing.Size(178, 22)
        Me.mnu_RangeeAdd.Text = "Ajouter une rangée"
        '
        'mnuEtagereAdd
        '
        Me.mnuEtagereAdd.Name = "mnuEtagereAdd"
        Me.mnuEtagereAdd.Size = New System.Drawing.Size(178, 22)
        Me.mnuEtagereAdd.Text = "Ajouter une étagère"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(175, 6)
        '
        'mnuEdit
        '
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(178, 22)
        Me.mnuEdit.Text = "Editer"
        '
        'mnuDelete
        '
        Me.mnuDelete.Name = "mnuDelete"
        Me.mnuDelete.Size = New System.Drawing.Size(178, 22)
        Me.mnuDelete.Text = "Supprimer"
        '
        'frmAgencement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(611, 414)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MinimumSize = New System.Drawing.Size(619, 443)
        Me.Name = "frmAgencement"
        Me.Text = "Agencement de l'entrepôt"
        Me.Controls.SetChildIndex(Me.szDialog, 0)
        Me.Controls.SetChildIndex(Me.C1StatusBar1, 0)
        Me.gbResult.ResumeLayout(False)
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.szDialog.ResumeLayout(False)
        Me.szDialog.PerformLayout()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ctxMenu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbSecteurs As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btDeleteSecteur As System.Windows.Forms.Button
    Friend WithEvents btAddSecteur As System.Windows.Forms.Button
    Friend WithEvents btChangeSecteur As System.Windows.Forms.Button
    Friend WithEvents ctxMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnu_AlleeAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_RangeeAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEtagereAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.ToolStripMenuItem
End Class
