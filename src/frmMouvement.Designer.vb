<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMouvement
    Inherits Syvoza.slBaseGrid.frmBaseRech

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMouvement))
        Me.chkIncludeClosed = New System.Windows.Forms.CheckBox()
        Me.btTerminate = New System.Windows.Forms.Button()
        Me.UcDateSel = New Syvoza.slCommun.ucDateRange()
        Me.btFusion = New System.Windows.Forms.Button()
        Me.gbResult.SuspendLayout()
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.szDialog.SuspendLayout()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'elemSel
        '
        Me.elemSel.Location = New System.Drawing.Point(15, 314)
        Me.elemSel.Margin = New System.Windows.Forms.Padding(2)
        Me.elemSel.Size = New System.Drawing.Size(280, 6)
        Me.elemSel.Visible = False
        '
        'lblNoResult
        '
        Me.lblNoResult.Location = New System.Drawing.Point(357, 40)
        Me.lblNoResult.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblNoResult.Size = New System.Drawing.Size(80, 13)
        '
        'btSearch
        '
        Me.btSearch.Location = New System.Drawing.Point(357, 8)
        Me.btSearch.Margin = New System.Windows.Forms.Padding(2)
        Me.btSearch.Size = New System.Drawing.Size(105, 31)
        '
        'gbResult
        '
        Me.gbResult.Location = New System.Drawing.Point(7, 71)
        Me.gbResult.Margin = New System.Windows.Forms.Padding(1)
        Me.gbResult.Padding = New System.Windows.Forms.Padding(1)
        Me.gbResult.Size = New System.Drawing.Size(494, 213)
        '
        'fgResult
        '
        Me.fgResult.Location = New System.Drawing.Point(1, 14)
        Me.fgResult.Margin = New System.Windows.Forms.Padding(2)
        Me.fgResult.Rows.Count = 3
        Me.fgResult.Rows.DefaultSize = 17
        Me.fgResult.Size = New System.Drawing.Size(492, 198)
        Me.fgResult.Tree.Column = 0
        Me.fgResult.Tree.Style = C1.Win.C1FlexGrid.TreeStyleFlags.None
        '
        'szDialog
        '
        Me.szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid
        Me.szDialog.Controls.Add(Me.btFusion)
        Me.szDialog.Controls.Add(Me.UcDateSel)
        Me.szDialog.Controls.Add(Me.btTerminate)
        Me.szDialog.Controls.Add(Me.chkIncludeClosed)
        Me.szDialog.GridDefinition = resources.GetString("szDialog.GridDefinition")
        Me.szDialog.Margin = New System.Windows.Forms.Padding(2)
        Me.szDialog.Size = New System.Drawing.Size(513, 320)
        Me.szDialog.Controls.SetChildIndex(Me.chkIncludeClosed, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btTerminate, 0)
        Me.szDialog.Controls.SetChildIndex(Me.UcDateSel, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btFusion, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btSearch, 0)
        Me.szDialog.Controls.SetChildIndex(Me.lblNoResult, 0)
        Me.szDialog.Controls.SetChildIndex(Me.elemSel, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btClose, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btPrint, 0)
        Me.szDialog.Controls.SetChildIndex(Me.gbResult, 0)
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(427, 288)
        Me.btClose.Margin = New System.Windows.Forms.Padding(2)
        Me.btClose.Size = New System.Drawing.Size(74, 25)
        '
        'btPrint
        '
        Me.btPrint.Location = New System.Drawing.Point(349, 288)
        Me.btPrint.Margin = New System.Windows.Forms.Padding(2)
        Me.btPrint.Size = New System.Drawing.Size(74, 25)
        '
        'C1StatusBar1
        '
        Me.C1StatusBar1.Location = New System.Drawing.Point(0, 320)
        Me.C1StatusBar1.Margin = New System.Windows.Forms.Padding(2)
        Me.C1StatusBar1.Size = New System.Drawing.Size(513, 23)
        '
        'chkIncludeClosed
        '
        Me.chkIncludeClosed.AutoSize = True
        Me.chkIncludeClosed.Location = New System.Drawing.Point(165, 16)
        Me.chkIncludeClosed.Margin = New System.Windows.Forms.Padding(2)
        Me.chkIncludeClosed.Name = "chkIncludeClosed"
        Me.chkIncludeClosed.Size = New System.Drawing.Size(179, 17)
        Me.chkIncludeClosed.TabIndex = 3
        Me.chkIncludeClosed.Text = "Inclure les mouvements terminés"
        Me.chkIncludeClosed.UseVisualStyleBackColor = True
        '
        'btTerminate
        '
        Me.btTerminate.Location = New System.Drawing.Point(7, 288)
        Me.btTerminate.Margin = New System.Windows.Forms.Padding(2)
        Me.btTerminate.Name = "btTerminate"
        Me.btTerminate.Size = New System.Drawing.Size(131, 25)
        Me.btTerminate.TabIndex = 4
        Me.btTerminate.Text = "Marquer comme terminé"
        Me.btTerminate.UseVisualStyleBackColor = True
        '
        'UcDateSel
        '
        Me.UcDateSel.Location = New System.Drawing.Point(7, 8)
        Me.UcDateSel.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.UcDateSel.Name = "UcDateSel"
        Me.UcDateSel.Size = New System.Drawing.Size(126, 45)
        Me.UcDateSel.TabIndex = 8
        Me.UcDateSel.TitleBold = False
        Me.UcDateSel.TitleText = "Période de création:"
        '
        'btFusion
        '
        Me.btFusion.Location = New System.Drawing.Point(165, 289)
        Me.btFusion.Margin = New System.Windows.Forms.Padding(2)
        Me.btFusion.Name = "btFusion"
        Me.btFusion.Size = New System.Drawing.Size(131, 25)
        Me.btFusion.TabIndex = 9
        Me.btFusion.Text = "Fusionner"
        Me.btFusion.UseVisualStyleBackColor = True
        '
        'frmMouvement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(513, 343)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MinimumSize = New System.Drawing.Size(521, 372)
        Me.Name = "frmMouvement"
        Me.Text = "Recherche de mouvements d'entrepôts"
        Me.gbResult.ResumeLayout(False)
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.szDialog.ResumeLayout(False)
        Me.szDialog.PerformLayout()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents chkIncludeClosed As CheckBox
    Friend WithEvents btTerminate As Button
    Friend WithEvents UcDateSel As Syvoza.slCommun.ucDateRange
    Friend WithEvents btFusion As Button
End Class
