<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBaseESStock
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBaseESStock))
    Me.btFillEtag = New System.Windows.Forms.Button()
    Me.lblError = New System.Windows.Forms.Label()
    Me.btCancel = New System.Windows.Forms.Button()
    Me.btOK = New System.Windows.Forms.Button()
    Me.chkPrint = New System.Windows.Forms.CheckBox()
    Me.cbEtageres = New System.Windows.Forms.ComboBox()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.tbDescription = New System.Windows.Forms.TextBox()
    Me.btOptions = New System.Windows.Forms.Button()
    Me.gbResult.SuspendLayout()
    CType(Me.fgResult, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.szDialog, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.szDialog.SuspendLayout()
    CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'gbResult
    '
    Me.gbResult.Location = New System.Drawing.Point(7, 85)
    Me.gbResult.Margin = New System.Windows.Forms.Padding(1)
    Me.gbResult.Padding = New System.Windows.Forms.Padding(1)
    Me.gbResult.Size = New System.Drawing.Size(521, 278)
    Me.gbResult.Text = "Liste des articles"
    '
    'fgResult
    '
    Me.fgResult.Location = New System.Drawing.Point(1, 14)
    Me.fgResult.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
    Me.fgResult.Rows.Count = 3
    Me.fgResult.Rows.DefaultSize = 17
    Me.fgResult.Size = New System.Drawing.Size(519, 263)
    Me.fgResult.StyleInfo = resources.GetString("fgResult.StyleInfo")
    Me.fgResult.Tree.Column = 0
    Me.fgResult.Tree.Style = C1.Win.C1FlexGrid.TreeStyleFlags.None
    '
    'szDialog
    '
    Me.szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.None
    Me.szDialog.Controls.Add(Me.btOptions)
    Me.szDialog.Controls.Add(Me.tbDescription)
    Me.szDialog.Controls.Add(Me.Label1)
    Me.szDialog.Controls.Add(Me.cbEtageres)
    Me.szDialog.Controls.Add(Me.chkPrint)
    Me.szDialog.Controls.Add(Me.btCancel)
    Me.szDialog.Controls.Add(Me.btOK)
    Me.szDialog.Controls.Add(Me.lblError)
    Me.szDialog.Controls.Add(Me.btFillEtag)
    Me.szDialog.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
    Me.szDialog.MinimumSize = New System.Drawing.Size(535, 405)
    Me.szDialog.Size = New System.Drawing.Size(535, 405)
    Me.szDialog.Controls.SetChildIndex(Me.btClose, 0)
    Me.szDialog.Controls.SetChildIndex(Me.btPrint, 0)
    Me.szDialog.Controls.SetChildIndex(Me.gbResult, 0)
    Me.szDialog.Controls.SetChildIndex(Me.btFillEtag, 0)
    Me.szDialog.Controls.SetChildIndex(Me.lblError, 0)
    Me.szDialog.Controls.SetChildIndex(Me.btOK, 0)
    Me.szDialog.Controls.SetChildIndex(Me.btCancel, 0)
    Me.szDialog.Controls.SetChildIndex(Me.chkPrint, 0)
    Me.szDialog.Controls.SetChildIndex(Me.cbEtageres, 0)
    Me.szDialog.Controls.SetChildIndex(Me.Label1, 0)
    Me.szDialog.Controls.SetChildIndex(Me.tbDescription, 0)
    Me.szDialog.Controls.SetChildIndex(Me.btOptions, 0)
    '
    'btClose
    '
    Me.btClose.Location = New System.Drawing.Point(439, 398)
    Me.btClose.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
    Me.btClose.Size = New System.Drawing.Size(89, 7)
    Me.btClose.Visible = False
    '
    'btPrint
    '
    Me.btPrint.Location = New System.Drawing.Point(343, 398)
    Me.btPrint.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
    Me.btPrint.Size = New System.Drawing.Size(92, 7)
    Me.btPrint.Visible = False
    '
    'C1StatusBar1
    '
    Me.C1StatusBar1.Location = New System.Drawing.Point(0, 394)
    Me.C1StatusBar1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
    Me.C1StatusBar1.Size = New System.Drawing.Size(535, 23)
    '
    'btFillEtag
    '
    Me.btFillEtag.Location = New System.Drawing.Point(9, 3)
    Me.btFillEtag.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
    Me.btFillEtag.Name = "btFillEtag"
    Me.btFillEtag.Size = New System.Drawing.Size(141, 23)
    Me.btFillEtag.TabIndex = 3
    Me.btFillEtag.Text = "Remplir les étagères"
    Me.btFillEtag.UseVisualStyleBackColor = True
    '
    'lblError
    '
    Me.lblError.ForeColor = System.Drawing.Color.Red
    Me.lblError.Location = New System.Drawing.Point(9, 367)
    Me.lblError.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
    Me.lblError.Name = "lblError"
    Me.lblError.Size = New System.Drawing.Size(261, 30)
    Me.lblError.TabIndex = 4
    Me.lblError.Text = "Erreurs" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ligne 2"
    '
    'btCancel
    '
    Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btCancel.Location = New System.Drawing.Point(459, 367)
    Me.btCancel.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
    Me.btCancel.Name = "btCancel"
    Me.btCancel.Size = New System.Drawing.Size(69, 22)
    Me.btCancel.TabIndex = 10
    Me.btCancel.Text = "Annuler"
    Me.btCancel.UseVisualStyleBackColor = True
    '
    'btOK
    '
    Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
    Me.btOK.Location = New System.Drawing.Point(378, 367)
    Me.btOK.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
    Me.btOK.Name = "btOK"
    Me.btOK.Size = New System.Drawing.Size(63, 22)
    Me.btOK.TabIndex = 9
    Me.btOK.Text = "OK"
    Me.btOK.UseVisualStyleBackColor = True
    '
    'chkPrint
    '
    Me.chkPrint.AutoSize = True
    Me.chkPrint.Location = New System.Drawing.Point(281, 371)
    Me.chkPrint.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
    Me.chkPrint.Name = "chkPrint"
    Me.chkPrint.Size = New System.Drawing.Size(65, 17)
    Me.chkPrint.TabIndex = 11
    Me.chkPrint.Text = "Imprimer"
    Me.chkPrint.UseVisualStyleBackColor = True
    '
    'cbEtageres
    '
    Me.cbEtageres.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cbEtageres.FormattingEnabled = True
    Me.cbEtageres.Location = New System.Drawing.Point(448, 2)
    Me.cbEtageres.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
    Me.cbEtageres.Name = "cbEtageres"
    Me.cbEtageres.Size = New System.Drawing.Size(81, 21)
    Me.cbEtageres.TabIndex = 12
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(9, 58)
    Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(133, 13)
    Me.Label1.TabIndex = 13
    Me.Label1.Text = "Description du mouvement"
    '
    'tbDescription
    '
    Me.tbDescription.Location = New System.Drawing.Point(145, 58)
    Me.tbDescription.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
    Me.tbDescription.Name = "tbDescription"
    Me.tbDescription.Size = New System.Drawing.Size(384, 20)
    Me.tbDescription.TabIndex = 14
    '
    'btOptions
    '
    Me.btOptions.Location = New System.Drawing.Point(154, 3)
    Me.btOptions.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
    Me.btOptions.Name = "btOptions"
    Me.btOptions.Size = New System.Drawing.Size(85, 23)
    Me.btOptions.TabIndex = 15
    Me.btOptions.Text = "Options ..."
    Me.btOptions.UseVisualStyleBackColor = True
    '
    'frmBaseESStock
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(535, 417)
    Me.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
    Me.Name = "frmBaseESStock"
    Me.Text = "Mouvement de stock dans l'entrepôt"
    Me.gbResult.ResumeLayout(False)
    CType(Me.fgResult, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.szDialog, System.ComponentModel.ISupportInitialize).EndInit()
    Me.szDialog.ResumeLayout(False)
    Me.szDialog.PerformLayout()
    CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Protected Friend WithEvents Label1 As System.Windows.Forms.Label
  Protected Friend WithEvents tbDescription As System.Windows.Forms.TextBox
  Protected Friend WithEvents cbEtageres As System.Windows.Forms.ComboBox
  Protected Friend WithEvents chkPrint As System.Windows.Forms.CheckBox
  Protected Friend WithEvents btOK As System.Windows.Forms.Button
  Protected Friend WithEvents btCancel As System.Windows.Forms.Button
  Protected Friend WithEvents lblError As System.Windows.Forms.Label
  Protected Friend WithEvents btFillEtag As System.Windows.Forms.Button
  Protected Friend WithEvents btOptions As System.Windows.Forms.Button
End Class
