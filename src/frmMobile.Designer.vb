<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMobile
    Inherits Syvoza.slBase.frmBaseDlg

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
        Me.lblNom = New System.Windows.Forms.Label()
        Me.tbNom = New System.Windows.Forms.TextBox()
        Me.lblIMEI = New System.Windows.Forms.Label()
        Me.tbIMEI = New System.Windows.Forms.TextBox()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.tbDate = New System.Windows.Forms.TextBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.cbStatus = New System.Windows.Forms.ComboBox()
        Me.chkBeta = New System.Windows.Forms.CheckBox()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblNom
        '
        Me.lblNom.AutoSize = True
        Me.lblNom.Location = New System.Drawing.Point(13, 16)
        Me.lblNom.Name = "lblNom"
        Me.lblNom.Size = New System.Drawing.Size(42, 20)
        Me.lblNom.TabIndex = 0
        Me.lblNom.Text = "Nom"
        '
        'tbNom
        '
        Me.tbNom.Location = New System.Drawing.Point(130, 13)
        Me.tbNom.Name = "tbNom"
        Me.tbNom.ReadOnly = True
        Me.tbNom.Size = New System.Drawing.Size(250, 26)
        Me.tbNom.TabIndex = 1
        Me.tbNom.TabStop = False
        '
        'lblIMEI
        '
        Me.lblIMEI.AutoSize = True
        Me.lblIMEI.Location = New System.Drawing.Point(13, 52)
        Me.lblIMEI.Name = "lblIMEI"
        Me.lblIMEI.Size = New System.Drawing.Size(40, 20)
        Me.lblIMEI.TabIndex = 2
        Me.lblIMEI.Text = "IMEI"
        '
        'tbIMEI
        '
        Me.tbIMEI.Location = New System.Drawing.Point(130, 49)
        Me.tbIMEI.Name = "tbIMEI"
        Me.tbIMEI.ReadOnly = True
        Me.tbIMEI.Size = New System.Drawing.Size(250, 26)
        Me.tbIMEI.TabIndex = 3
        Me.tbIMEI.TabStop = False
        '
        'lblDate
        '
        Me.lblDate.AutoSize = True
        Me.lblDate.Location = New System.Drawing.Point(13, 88)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(95, 20)
        Me.lblDate.TabIndex = 4
        Me.lblDate.Text = "Date modif."
        '
        'tbDate
        '
        Me.tbDate.Location = New System.Drawing.Point(130, 85)
        Me.tbDate.Name = "tbDate"
        Me.tbDate.ReadOnly = True
        Me.tbDate.Size = New System.Drawing.Size(250, 26)
        Me.tbDate.TabIndex = 5
        Me.tbDate.TabStop = False
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(13, 124)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(50, 20)
        Me.lblStatus.TabIndex = 6
        Me.lblStatus.Text = "Statut"
        '
        'cbStatus
        '
        Me.cbStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbStatus.FormattingEnabled = True
        Me.cbStatus.Location = New System.Drawing.Point(130, 121)
        Me.cbStatus.Name = "cbStatus"
        Me.cbStatus.Size = New System.Drawing.Size(250, 28)
        Me.cbStatus.TabIndex = 7
        '
        'chkBeta
        '
        Me.chkBeta.AutoSize = True
        Me.chkBeta.Location = New System.Drawing.Point(130, 160)
        Me.chkBeta.Name = "chkBeta"
        Me.chkBeta.Size = New System.Drawing.Size(170, 24)
        Me.chkBeta.TabIndex = 8
        Me.chkBeta.Text = "Accès aux versions bêta"
        Me.chkBeta.UseVisualStyleBackColor = True
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(287, 199)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(93, 34)
        Me.btCancel.TabIndex = 11
        Me.btCancel.Text = "Annuler"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOK.Location = New System.Drawing.Point(186, 200)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(95, 33)
        Me.btOK.TabIndex = 10
        Me.btOK.Text = "OK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'frmMobile
        '
        Me.AcceptButton = Me.btOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(396, 247)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.chkBeta)
        Me.Controls.Add(Me.cbStatus)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.tbDate)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.tbIMEI)
        Me.Controls.Add(Me.lblIMEI)
        Me.Controls.Add(Me.tbNom)
        Me.Controls.Add(Me.lblNom)
        Me.Name = "frmMobile"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Mobile"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblNom As System.Windows.Forms.Label
    Friend WithEvents tbNom As System.Windows.Forms.TextBox
    Friend WithEvents lblIMEI As System.Windows.Forms.Label
    Friend WithEvents tbIMEI As System.Windows.Forms.TextBox
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents tbDate As System.Windows.Forms.TextBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents cbStatus As System.Windows.Forms.ComboBox
    Friend WithEvents chkBeta As System.Windows.Forms.CheckBox
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
End Class
