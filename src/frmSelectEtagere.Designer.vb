<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSelectEtagere
    Inherits Syvoza.slBaseGrid.frmBaseGrid

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.lblArtCode = New System.Windows.Forms.Label()
        Me.lblTQtt = New System.Windows.Forms.Label()
        Me.lblQtt = New System.Windows.Forms.Label()
        Me.cbEtageres = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btAddEtag = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        Me.pnlAddEtag = New System.Windows.Forms.Panel()
        Me.pnlQttPos = New System.Windows.Forms.Panel()
        Me.chkOnlyQttPos = New System.Windows.Forms.CheckBox()
        Me.gbResult.SuspendLayout()
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.szDialog.SuspendLayout()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAddEtag.SuspendLayout()
        Me.pnlQttPos.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbResult
        '
        Me.gbResult.Location = New System.Drawing.Point(16, 118)
        Me.gbResult.Size = New System.Drawing.Size(416, 295)
        Me.gbResult.Text = ""
        '
        'fgResult
        '
        Me.fgResult.Rows.Count = 3
        Me.fgResult.Rows.DefaultSize = 17
        Me.fgResult.Size = New System.Drawing.Size(412, 272)
        Me.fgResult.Tree.Column = 0
        Me.fgResult.Tree.Style = C1.Win.C1FlexGrid.TreeStyleFlags.None
        '
        'szDialog
        '
        Me.szDialog.Controls.Add(Me.pnlQttPos)
        Me.szDialog.Controls.Add(Me.pnlAddEtag)
        Me.szDialog.Controls.Add(Me.btCancel)
        Me.szDialog.Controls.Add(Me.btOK)
        Me.szDialog.Controls.Add(Me.lblQtt)
        Me.szDialog.Controls.Add(Me.lblTQtt)
        Me.szDialog.Controls.Add(Me.lblArtCode)
        Me.szDialog.Controls.Add(Me.lblDescription)
        Me.szDialog.Controls.Add(Me.Label1)
        Me.szDialog.Size = New System.Drawing.Size(444, 522)
        Me.szDialog.Controls.SetChildIndex(Me.btClose, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btPrint, 0)
        Me.szDialog.Controls.SetChildIndex(Me.gbResult, 0)
        Me.szDialog.Controls.SetChildIndex(Me.Label1, 0)
        Me.szDialog.Controls.SetChildIndex(Me.lblDescription, 0)
        Me.szDialog.Controls.SetChildIndex(Me.lblArtCode, 0)
        Me.szDialog.Controls.SetChildIndex(Me.lblTQtt, 0)
        Me.szDialog.Controls.SetChildIndex(Me.lblQtt, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btOK, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btCancel, 0)
        Me.szDialog.Controls.SetChildIndex(Me.pnlAddEtag, 0)
        Me.szDialog.Controls.SetChildIndex(Me.pnlQttPos, 0)
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(315, 569)
        Me.btClose.Size = New System.Drawing.Size(110, 34)
        Me.btClose.Visible = False
        '
        'btPrint
        '
        Me.btPrint.Location = New System.Drawing.Point(200, 569)
        Me.btPrint.Size = New System.Drawing.Size(110, 34)
        Me.btPrint.Visible = False
        '
        'C1StatusBar1
        '
        Me.C1StatusBar1.Location = New System.Drawing.Point(0, 522)
        Me.C1StatusBar1.Size = New System.Drawing.Size(444, 23)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(254, 20)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Sélection de l'étagère pour l'article "
        '
        'lblDescription
        '
        Me.lblDescription.AutoSize = True
        Me.lblDescription.Location = New System.Drawing.Point(14, 46)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(135, 20)
        Me.lblDescription.TabIndex = 4
        Me.lblDescription.Text = "Description article"
        '
        'lblArtCode
        '
        Me.lblArtCode.AutoSize = True
        Me.lblArtCode.Location = New System.Drawing.Point(273, 12)
        Me.lblArtCode.Name = "lblArtCode"
        Me.lblArtCode.Size = New System.Drawing.Size(93, 20)
        Me.lblArtCode.TabIndex = 5
        Me.lblArtCode.Text = "Code article"
        '
        'lblTQtt
        '
        Me.lblTQtt.AutoSize = True
        Me.lblTQtt.Location = New System.Drawing.Point(14, 83)
        Me.lblTQtt.Name = "lblTQtt"
        Me.lblTQtt.Size = New System.Drawing.Size(141, 20)
        Me.lblTQtt.TabIndex = 6
        Me.lblTQtt.Text = "Quantité à répartir:"
        '
        'lblQtt
        '
        Me.lblQtt.AutoSize = True
        Me.lblQtt.Location = New System.Drawing.Point(160, 83)
        Me.lblQtt.Name = "lblQtt"
        Me.lblQtt.Size = New System.Drawing.Size(39, 20)
        Me.lblQtt.TabIndex = 7
        Me.lblQtt.Text = "QTT"
        '
        'cbEtageres
        '
        Me.cbEtageres.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbEtageres.FormattingEnabled = True
        Me.cbEtageres.Location = New System.Drawing.Point(138, 8)
        Me.cbEtageres.Name = "cbEtageres"
        Me.cbEtageres.Size = New System.Drawing.Size(151, 28)
        Me.cbEtageres.TabIndex = 8
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(4, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(125, 20)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Ajouter l'étagère"
        '
        'btAddEtag
        '
        Me.btAddEtag.Location = New System.Drawing.Point(308, 5)
        Me.btAddEtag.Name = "btAddEtag"
        Me.btAddEtag.Size = New System.Drawing.Size(118, 32)
        Me.btAddEtag.TabIndex = 10
        Me.btAddEtag.Text = "Ajouter"
        Me.btAddEtag.UseVisualStyleBackColor = True
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(328, 480)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(106, 34)
        Me.btCancel.TabIndex = 12
        Me.btCancel.Text = "Annuler"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOK.Location = New System.Drawing.Point(208, 480)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(94, 34)
        Me.btOK.TabIndex = 11
        Me.btOK.Text = "OK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'pnlAddEtag
        '
        Me.pnlAddEtag.Controls.Add(Me.Label3)
        Me.pnlAddEtag.Controls.Add(Me.cbEtageres)
        Me.pnlAddEtag.Controls.Add(Me.btAddEtag)
        Me.pnlAddEtag.Location = New System.Drawing.Point(10, 418)
        Me.pnlAddEtag.Name = "pnlAddEtag"
        Me.pnlAddEtag.Size = New System.Drawing.Size(430, 45)
        Me.pnlAddEtag.TabIndex = 13
        '
        'pnlQttPos
        '
        Me.pnlQttPos.Controls.Add(Me.chkOnlyQttPos)
        Me.pnlQttPos.Location = New System.Drawing.Point(8, 444)
        Me.pnlQttPos.Name = "pnlQttPos"
        Me.pnlQttPos.Size = New System.Drawing.Size(430, 45)
        Me.pnlQttPos.TabIndex = 14
        '
        'chkOnlyQttPos
        '
        Me.chkOnlyQttPos.AutoSize = True
        Me.chkOnlyQttPos.Checked = True
        Me.chkOnlyQttPos.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOnlyQttPos.Location = New System.Drawing.Point(8, 11)
        Me.chkOnlyQttPos.Name = "chkOnlyQttPos"
        Me.chkOnlyQttPos.Size = New System.Drawing.Size(337, 24)
        Me.chkOnlyQttPos.TabIndex = 0
        Me.chkOnlyQttPos.Text = "Afficher uniquement les quantités positives"
        Me.chkOnlyQttPos.UseVisualStyleBackColor = True
        '
        'frmSelectEtagere
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(444, 545)
        Me.Name = "frmSelectEtagere"
        Me.Text = "Sélection des étagères"
        Me.gbResult.ResumeLayout(False)
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.szDialog.ResumeLayout(False)
        Me.szDialog.PerformLayout()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAddEtag.ResumeLayout(False)
        Me.pnlAddEtag.PerformLayout()
        Me.pnlQttPos.ResumeLayout(False)
        Me.pnlQttPos.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblArtCode As Windows.Forms.Label
    Friend WithEvents lblDescription As Windows.Forms.Label
    Friend WithEvents Label1 As Windows.Forms.Label
    Friend WithEvents lblQtt As Windows.Forms.Label
    Friend WithEvents lblTQtt As Windows.Forms.Label
    Friend WithEvents btAddEtag As Windows.Forms.Button
    Friend WithEvents Label3 As Windows.Forms.Label
    Friend WithEvents cbEtageres As Windows.Forms.ComboBox
    Friend WithEvents btCancel As Windows.Forms.Button
    Friend WithEvents btOK As Windows.Forms.Button
    Friend WithEvents pnlAddEtag As Windows.Forms.Panel
    Friend WithEvents pnlQttPos As Windows.Forms.Panel
    Friend WithEvents chkOnlyQttPos As Windows.Forms.CheckBox
End Class
