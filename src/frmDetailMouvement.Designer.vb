<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDetailMouvement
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDetailMouvement))
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblDesc = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblDateCrea = New System.Windows.Forms.Label
        Me.lblTTermine = New System.Windows.Forms.Label
        Me.lblDateTermine = New System.Windows.Forms.Label
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.lblTypeMvt = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblNum = New System.Windows.Forms.Label
        Me.btDetailFusion = New System.Windows.Forms.Button
        Me.pnlEdit = New System.Windows.Forms.Panel
        Me.chkApplyStock = New System.Windows.Forms.CheckBox
        Me.btAddEtagere = New System.Windows.Forms.Button
        Me.btTerminate = New System.Windows.Forms.Button
        Me.gbResult.SuspendLayout()
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.szDialog.SuspendLayout()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.pnlEdit.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbResult
        '
        Me.gbResult.Location = New System.Drawing.Point(8, 92)
        Me.gbResult.Margin = New System.Windows.Forms.Padding(1)
        Me.gbResult.Padding = New System.Windows.Forms.Padding(1)
        Me.gbResult.Size = New System.Drawing.Size(503, 216)
        Me.gbResult.Text = "Détails"
        '
        'fgResult
        '
        Me.fgResult.Location = New System.Drawing.Point(1, 14)
        Me.fgResult.Margin = New System.Windows.Forms.Padding(2)
        Me.fgResult.Rows.Count = 3
        Me.fgResult.Rows.DefaultSize = 17
        Me.fgResult.Size = New System.Drawing.Size(501, 201)
        Me.fgResult.Tree.Column = 0
        Me.fgResult.Tree.Style = C1.Win.C1FlexGrid.TreeStyleFlags.None
        '
        'szDialog
        '
        Me.szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.None
        Me.szDialog.Controls.Add(Me.btTerminate)
        Me.szDialog.Controls.Add(Me.pnlEdit)
        Me.szDialog.Controls.Add(Me.btDetailFusion)
        Me.szDialog.Controls.Add(Me.TableLayoutPanel1)
        Me.szDialog.GridDefinition = resources.GetString("szDialog.GridDefinition")
        Me.szDialog.Margin = New System.Windows.Forms.Padding(2)
        Me.szDialog.Size = New System.Drawing.Size(516, 373)
        Me.szDialog.Controls.SetChildIndex(Me.btClose, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btPrint, 0)
        Me.szDialog.Controls.SetChildIndex(Me.gbResult, 0)
        Me.szDialog.Controls.SetChildIndex(Me.TableLayoutPanel1, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btDetailFusion, 0)
        Me.szDialog.Controls.SetChildIndex(Me.pnlEdit, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btTerminate, 0)
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(426, 347)
        Me.btClose.Margin = New System.Windows.Forms.Padding(2)
        Me.btClose.Size = New System.Drawing.Size(85, 22)
        '
        'btPrint
        '
        Me.btPrint.Location = New System.Drawing.Point(337, 347)
        Me.btPrint.Margin = New System.Windows.Forms.Padding(2)
        Me.btPrint.Size = New System.Drawing.Size(85, 22)
        '
        'C1StatusBar1
        '
        Me.C1StatusBar1.Location = New System.Drawing.Point(0, 373)
        Me.C1StatusBar1.Margin = New System.Windows.Forms.Padding(2)
        Me.C1StatusBar1.Size = New System.Drawing.Size(516, 23)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(2, 26)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Nom:"
        '
        'lblDesc
        '
        Me.lblDesc.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblDesc, 3)
        Me.lblDesc.Location = New System.Drawing.Point(122, 26)
        Me.lblDesc.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(42, 13)
        Me.lblDesc.TabIndex = 4
        Me.lblDesc.Text = "lblDesc"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(2, 52)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Créé le:"
        '
        'lblDateCrea
        '
        Me.lblDateCrea.AutoSize = True
        Me.lblDateCrea.Location = New System.Drawing.Point(122, 52)
        Me.lblDateCrea.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblDateCrea.Name = "lblDateCrea"
        Me.lblDateCrea.Size = New System.Drawing.Size(62, 13)
        Me.lblDateCrea.TabIndex = 6
        Me.lblDateCrea.Text = "lblDateCrea"
        '
        'lblTTermine
        '
        Me.lblTTermine.AutoSize = True
        Me.lblTTermine.Location = New System.Drawing.Point(287, 52)
        Me.lblTTermine.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblTTermine.Name = "lblTTermine"
        Me.lblTTermine.Size = New System.Drawing.Size(59, 13)
        Me.lblTTermine.TabIndex = 7
        Me.lblTTermine.Text = "Terminé le:"
        '
        'lblDateTermine
        '
        Me.lblDateTermine.AutoSize = True
        Me.lblDateTermine.Location = New System.Drawing.Point(407, 52)
        Me.lblDateTermine.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblDateTermine.Name = "lblDateTermine"
        Me.lblDateTermine.Size = New System.Drawing.Size(78, 13)
        Me.lblDateTermine.TabIndex = 8
        Me.lblDateTermine.Text = "lblDateTermine"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDesc, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDateCrea, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblTTermine, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDateTermine, 3, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblTypeMvt, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblNum, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(8, 8)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(505, 81)
        Me.TableLayoutPanel1.TabIndex = 9
        '
        'lblTypeMvt
        '
        Me.lblTypeMvt.AutoSize = True
        Me.lblTypeMvt.Location = New System.Drawing.Point(408, 0)
        Me.lblTypeMvt.Name = "lblTypeMvt"
        Me.lblTypeMvt.Size = New System.Drawing.Size(78, 13)
        Me.lblTypeMvt.TabIndex = 10
        Me.lblTypeMvt.Text = "Sortie (Groupé)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(288, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(107, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Type de mouvement:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(2, 0)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(22, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "N°:"
        '
        'lblNum
        '
        Me.lblNum.AutoSize = True
        Me.lblNum.Location = New System.Drawing.Point(122, 0)
        Me.lblNum.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblNum.Name = "lblNum"
        Me.lblNum.Size = New System.Drawing.Size(39, 13)
        Me.lblNum.TabIndex = 12
        Me.lblNum.Text = "lblNum"
        '
        'btDetailFusion
        '
        Me.btDetailFusion.Location = New System.Drawing.Point(8, 347)
        Me.btDetailFusion.Name = "btDetailFusion"
        Me.btDetailFusion.Size = New System.Drawing.Size(173, 22)
        Me.btDetailFusion.TabIndex = 10
        Me.btDetailFusion.Text = "Détail des mouvements d'origine"
        Me.btDetailFusion.UseVisualStyleBackColor = True
        '
        'pnlEdit
        '
        Me.pnlEdit.Controls.Add(Me.chkApplyStock)
        Me.pnlEdit.Controls.Add(Me.btAddEtagere)
        Me.pnlEdit.Location = New System.Drawing.Point(0, 311)
        Me.pnlEdit.Margin = New System.Windows.Forms.Padding(2)
        Me.pnlEdit.Name = "pnlEdit"
        Me.pnlEdit.Size = New System.Drawing.Size(511, 31)
        Me.pnlEdit.TabIndex = 11
        '
        'chkApplyStock
        '
        Me.chkApplyStock.AutoSize = True
        Me.chkApplyStock.Checked = True
        Me.chkApplyStock.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkApplyStock.Location = New System.Drawing.Point(215, 8)
        Me.chkApplyStock.Margin = New System.Windows.Forms.Padding(2)
        Me.chkApplyStock.Name = "chkApplyStock"
        Me.chkApplyStock.Size = New System.Drawing.Size(284, 17)
        Me.chkApplyStock.TabIndex = 13
        Me.chkApplyStock.Text = "Appliquer toutes les modifications au stock de l'étagère"
        Me.chkApplyStock.UseVisualStyleBackColor = True
        '
        'btAddEtagere
        '
        Me.btAddEtagere.Location = New System.Drawing.Point(6, 5)
        Me.btAddEtagere.Name = "btAddEtagere"
        Me.btAddEtagere.Size = New System.Drawing.Size(109, 23)
        Me.btAddEtagere.TabIndex = 12
        Me.btAddEtagere.Text = "Ajouter une étagère"
        Me.btAddEtagere.UseVisualStyleBackColor = True
        '
        'btTerminate
        '
        Me.btTerminate.Location = New System.Drawing.Point(186, 347)
        Me.btTerminate.Margin = New System.Windows.Forms.Padding(2)
        Me.btTerminate.Name = "btTerminate"
        Me.btTerminate.Size = New System.Drawing.Size(131, 22)
        Me.btTerminate.TabIndex = 12
        Me.btTerminate.Text = "Marquer comme terminé"
        Me.btTerminate.UseVisualStyleBackColor = True
        '
        'frmDetailMouvement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(516, 396)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MinimumSize = New System.Drawing.Size(524, 414)
        Me.Name = "frmDetailMouvement"
        Me.Text = "frmDetailMouvement"
        Me.gbResult.ResumeLayout(False)
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.szDialog.ResumeLayout(False)
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.pnlEdit.ResumeLayout(False)
        Me.pnlEdit.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblDateTermine As System.Windows.Forms.Label
    Friend WithEvents lblTTermine As System.Windows.Forms.Label
    Friend WithEvents lblDateCrea As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblDesc As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btDetailFusion As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblTypeMvt As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblNum As System.Windows.Forms.Label
    Friend WithEvents pnlEdit As System.Windows.Forms.Panel
    Friend WithEvents chkApplyStock As System.Windows.Forms.CheckBox
    Friend WithEvents btAddEtagere As System.Windows.Forms.Button
    Friend WithEvents btTerminate As System.Windows.Forms.Button
End Class
