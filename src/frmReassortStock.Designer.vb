<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmReassortStock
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReassortStock))
        Me.tbDescription = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkPrint = New System.Windows.Forms.CheckBox()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        Me.chkAutoValidate = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbMinQtt = New System.Windows.Forms.TextBox()
        Me.btRefresh = New System.Windows.Forms.Button()
        Me.gbResult.SuspendLayout()
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.szDialog.SuspendLayout()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbResult
        '
        Me.gbResult.Location = New System.Drawing.Point(8, 57)
        Me.gbResult.Size = New System.Drawing.Size(614, 259)
        Me.gbResult.Text = ""
        '
        'fgResult
        '
        Me.fgResult.Rows.Count = 3
        Me.fgResult.Rows.DefaultSize = 17
        Me.fgResult.Size = New System.Drawing.Size(610, 242)
        Me.fgResult.Tree.Column = 0
        Me.fgResult.Tree.Style = C1.Win.C1FlexGrid.TreeStyleFlags.None
        '
        'szDialog
        '
        Me.szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.None
        Me.szDialog.Controls.Add(Me.btRefresh)
        Me.szDialog.Controls.Add(Me.tbMinQtt)
        Me.szDialog.Controls.Add(Me.Label2)
        Me.szDialog.Controls.Add(Me.chkAutoValidate)
        Me.szDialog.Controls.Add(Me.tbDescription)
        Me.szDialog.Controls.Add(Me.Label1)
        Me.szDialog.Controls.Add(Me.chkPrint)
        Me.szDialog.Controls.Add(Me.btCancel)
        Me.szDialog.Controls.Add(Me.btOK)
        Me.szDialog.GridDefinition = resources.GetString("szDialog.GridDefinition")
        Me.szDialog.Size = New System.Drawing.Size(633, 341)
        Me.szDialog.Controls.SetChildIndex(Me.btClose, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btPrint, 0)
        Me.szDialog.Controls.SetChildIndex(Me.gbResult, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btOK, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btCancel, 0)
        Me.szDialog.Controls.SetChildIndex(Me.chkPrint, 0)
        Me.szDialog.Controls.SetChildIndex(Me.Label1, 0)
        Me.szDialog.Controls.SetChildIndex(Me.tbDescription, 0)
        Me.szDialog.Controls.SetChildIndex(Me.chkAutoValidate, 0)
        Me.szDialog.Controls.SetChildIndex(Me.Label2, 0)
        Me.szDialog.Controls.SetChildIndex(Me.tbMinQtt, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btRefresh, 0)
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(623, 338)
        Me.btClose.Size = New System.Drawing.Size(7, 3)
        '
        'btPrint
        '
        Me.btPrint.Location = New System.Drawing.Point(554, 338)
        Me.btPrint.Size = New System.Drawing.Size(76, 3)
        '
        'C1StatusBar1
        '
        Me.C1StatusBar1.Location = New System.Drawing.Point(0, 341)
        Me.C1StatusBar1.Size = New System.Drawing.Size(633, 23)
        '
        'tbDescription
        '
        Me.tbDescription.Location = New System.Drawing.Point(153, 36)
        Me.tbDescription.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.tbDescription.Name = "tbDescription"
        Me.tbDescription.Size = New System.Drawing.Size(469, 20)
        Me.tbDescription.TabIndex = 19
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 38)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(133, 13)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Description du mouvement"
        '
        'chkPrint
        '
        Me.chkPrint.AutoSize = True
        Me.chkPrint.Location = New System.Drawing.Point(376, 320)
        Me.chkPrint.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.chkPrint.Name = "chkPrint"
        Me.chkPrint.Size = New System.Drawing.Size(65, 17)
        Me.chkPrint.TabIndex = 17
        Me.chkPrint.Text = "Imprimer"
        Me.chkPrint.UseVisualStyleBackColor = True
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(554, 317)
        Me.btCancel.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(68, 20)
        Me.btCancel.TabIndex = 16
        Me.btCancel.Text = "Annuler"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOK.Location = New System.Drawing.Point(473, 317)
        Me.btOK.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(63, 20)
        Me.btOK.TabIndex = 15
        Me.btOK.Text = "OK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'chkAutoValidate
        '
        Me.chkAutoValidate.AutoSize = True
        Me.chkAutoValidate.Location = New System.Drawing.Point(153, 320)
        Me.chkAutoValidate.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.chkAutoValidate.Name = "chkAutoValidate"
        Me.chkAutoValidate.Size = New System.Drawing.Size(206, 17)
        Me.chkAutoValidate.TabIndex = 20
        Me.chkAutoValidate.Text = "Validation automatique du mouvement"
        Me.chkAutoValidate.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 8)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(367, 13)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "Afficher uniquement les étagères de picking dont  la quantité est inférieure à "
        '
        'tbMinQtt
        '
        Me.tbMinQtt.Location = New System.Drawing.Point(387, 5)
        Me.tbMinQtt.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.tbMinQtt.MaxLength = 4
        Me.tbMinQtt.Name = "tbMinQtt"
        Me.tbMinQtt.Size = New System.Drawing.Size(44, 20)
        Me.tbMinQtt.TabIndex = 22
        Me.tbMinQtt.Text = "0"
        '
        'btRefresh
        '
        Me.btRefresh.Location = New System.Drawing.Point(441, 5)
        Me.btRefresh.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.btRefresh.Name = "btRefresh"
        Me.btRefresh.Size = New System.Drawing.Size(86, 21)
        Me.btRefresh.TabIndex = 23
        Me.btRefresh.Text = "Rafraichir"
        Me.btRefresh.UseVisualStyleBackColor = True
        '
        'frmReassortStock
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(633, 364)
        Me.MinimumSize = New System.Drawing.Size(641, 393)
        Me.Name = "frmReassortStock"
        Me.Text = "Réassort entrepôt"
        Me.gbResult.ResumeLayout(False)
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.szDialog.ResumeLayout(False)
        Me.szDialog.PerformLayout()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Protected Friend WithEvents tbDescription As TextBox
    Protected Friend WithEvents Label1 As Label
    Protected Friend WithEvents chkPrint As CheckBox
    Protected Friend WithEvents btCancel As Button
    Protected Friend WithEvents btOK As Button
    Protected Friend WithEvents chkAutoValidate As CheckBox
    Friend WithEvents tbMinQtt As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents btRefresh As Button
End Class
