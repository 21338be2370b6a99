<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStockEntrepot
    Inherits Syvoza.slBaseGrid.frmBaseRech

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStockEntrepot))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbSecteurs = New System.Windows.Forms.ComboBox()
        Me.btAddArticle = New System.Windows.Forms.Button()
        Me.chkStockDiffZero = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbCodeFilter = New System.Windows.Forms.TextBox()
        Me.tbModelFilter = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.tbFournFilter = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tbCategFilter = New System.Windows.Forms.TextBox()
        Me.tbSCatFilter = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkStockEqualZero = New System.Windows.Forms.CheckBox()
        Me.btDeleteArticle = New System.Windows.Forms.Button()
        Me.tbAllee = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.gbResult.SuspendLayout()
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.szDialog.SuspendLayout()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'elemSel
        '
        Me.elemSel.Location = New System.Drawing.Point(9, 358)
        '
        'lblNoResult
        '
        Me.lblNoResult.Location = New System.Drawing.Point(789, 43)
        Me.lblNoResult.Size = New System.Drawing.Size(91, 20)
        '
        'btSearch
        '
        Me.btSearch.Location = New System.Drawing.Point(789, 13)
        Me.btSearch.Size = New System.Drawing.Size(91, 28)
        '
        'gbResult
        '
        Me.gbResult.Location = New System.Drawing.Point(9, 69)
        Me.gbResult.Margin = New System.Windows.Forms.Padding(1)
        Me.gbResult.Padding = New System.Windows.Forms.Padding(1)
        Me.gbResult.Size = New System.Drawing.Size(871, 278)
        Me.gbResult.Text = ""
        '
        'fgResult
        '
        Me.fgResult.Location = New System.Drawing.Point(1, 14)
        Me.fgResult.Margin = New System.Windows.Forms.Padding(2)
        Me.fgResult.Rows.Count = 3
        Me.fgResult.Rows.DefaultSize = 17
        Me.fgResult.Size = New System.Drawing.Size(869, 263)
        Me.fgResult.StyleInfo = resources.GetString("fgResult.StyleInfo")
        Me.fgResult.Tree.Column = 0
        Me.fgResult.Tree.Style = C1.Win.C1FlexGrid.TreeStyleFlags.None
        '
        'szDialog
        '
        Me.szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.None
        Me.szDialog.Controls.Add(Me.tbAllee)
        Me.szDialog.Controls.Add(Me.Label7)
        Me.szDialog.Controls.Add(Me.btDeleteArticle)
        Me.szDialog.Controls.Add(Me.GroupBox1)
        Me.szDialog.Controls.Add(Me.btAddArticle)
        Me.szDialog.Controls.Add(Me.cbSecteurs)
        Me.szDialog.Controls.Add(Me.Label1)
        Me.szDialog.GridDefinition = resources.GetString("szDialog.GridDefinition")
        Me.szDialog.Margin = New System.Windows.Forms.Padding(2)
        Me.szDialog.Size = New System.Drawing.Size(887, 389)
        Me.szDialog.SplitterWidth = 2
        Me.szDialog.Controls.SetChildIndex(Me.btSearch, 0)
        Me.szDialog.Controls.SetChildIndex(Me.lblNoResult, 0)
        Me.szDialog.Controls.SetChildIndex(Me.elemSel, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btClose, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btPrint, 0)
        Me.szDialog.Controls.SetChildIndex(Me.gbResult, 0)
        Me.szDialog.Controls.SetChildIndex(Me.Label1, 0)
        Me.szDialog.Controls.SetChildIndex(Me.cbSecteurs, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btAddArticle, 0)
        Me.szDialog.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btDeleteArticle, 0)
        Me.szDialog.Controls.SetChildIndex(Me.Label7, 0)
        Me.szDialog.Controls.SetChildIndex(Me.tbAllee, 0)
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(806, 349)
        Me.btClose.Margin = New System.Windows.Forms.Padding(2)
        Me.btClose.Size = New System.Drawing.Size(74, 29)
        '
        'btPrint
        '
        Me.btPrint.Location = New System.Drawing.Point(713, 349)
        Me.btPrint.Margin = New System.Windows.Forms.Padding(2)
        Me.btPrint.Size = New System.Drawing.Size(91, 29)
        '
        'C1StatusBar1
        '
        Me.C1StatusBar1.Location = New System.Drawing.Point(0, 389)
        Me.C1StatusBar1.Margin = New System.Windows.Forms.Padding(2)
        Me.C1StatusBar1.Size = New System.Drawing.Size(887, 23)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 13)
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
        Me.cbSecteurs.Location = New System.Drawing.Point(57, 13)
        Me.cbSecteurs.Margin = New System.Windows.Forms.Padding(2)
        Me.cbSecteurs.Name = "cbSecteurs"
        Me.cbSecteurs.Size = New System.Drawing.Size(136, 21)
        Me.cbSecteurs.TabIndex = 4
        '
        'btAddArticle
        '
        Me.btAddArticle.Location = New System.Drawing.Point(9, 349)
        Me.btAddArticle.Margin = New System.Windows.Forms.Padding(2)
        Me.btAddArticle.Name = "btAddArticle"
        Me.btAddArticle.Size = New System.Drawing.Size(118, 29)
        Me.btAddArticle.TabIndex = 5
        Me.btAddArticle.Text = "Ajouter un article (F2)"
        Me.btAddArticle.UseVisualStyleBackColor = True
        '
        'chkStockDiffZero
        '
        Me.chkStockDiffZero.AutoSize = True
        Me.chkStockDiffZero.Location = New System.Drawing.Point(4, 16)
        Me.chkStockDiffZero.Margin = New System.Windows.Forms.Padding(2)
        Me.chkStockDiffZero.Name = "chkStockDiffZero"
        Me.chkStockDiffZero.Size = New System.Drawing.Size(129, 17)
        Me.chkStockDiffZero.TabIndex = 6
        Me.chkStockDiffZero.Text = "Stocks différents de 0"
        Me.chkStockDiffZero.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(488, 17)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Code article"
        '
        'tbCodeFilter
        '
        Me.tbCodeFilter.Location = New System.Drawing.Point(491, 34)
        Me.tbCodeFilter.Margin = New System.Windows.Forms.Padding(2)
        Me.tbCodeFilter.MaxLength = 13
        Me.tbCodeFilter.Name = "tbCodeFilter"
        Me.tbCodeFilter.Size = New System.Drawing.Size(94, 20)
        Me.tbCodeFilter.TabIndex = 8
        '
        'tbModelFilter
        '
        Me.tbModelFilter.Location = New System.Drawing.Point(206, 36)
        Me.tbModelFilter.Margin = New System.Windows.Forms.Padding(2)
        Me.tbModelFilter.MaxLength = 200
        Me.tbModelFilter.Name = "tbModelFilter"
        Me.tbModelFilter.Size = New System.Drawing.Size(94, 20)
        Me.tbModelFilter.TabIndex = 10
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(140, 38)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Modèle"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.tbFournFilter)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.tbCategFilter)
        Me.GroupBox1.Controls.Add(Me.tbSCatFilter)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.chkStockEqualZero)
        Me.GroupBox1.Controls.Add(Me.tbCodeFilter)
        Me.GroupBox1.Controls.Add(Me.tbModelFilter)
        Me.GroupBox1.Controls.Add(Me.chkStockDiffZero)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(195, 7)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Size = New System.Drawing.Size(592, 60)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Filtrage"
        '
        'tbFournFilter
        '
        Me.tbFournFilter.Location = New System.Drawing.Point(206, 10)
        Me.tbFournFilter.Margin = New System.Windows.Forms.Padding(2)
        Me.tbFournFilter.MaxLength = 13
        Me.tbFournFilter.Name = "tbFournFilter"
        Me.tbFournFilter.Size = New System.Drawing.Size(94, 20)
        Me.tbFournFilter.TabIndex = 17
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(140, 13)
        Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(61, 13)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Fournisseur"
        '
        'tbCategFilter
        '
        Me.tbCategFilter.Location = New System.Drawing.Point(376, 15)
        Me.tbCategFilter.Margin = New System.Windows.Forms.Padding(2)
        Me.tbCategFilter.MaxLength = 13
        Me.tbCategFilter.Name = "tbCategFilter"
        Me.tbCategFilter.Size = New System.Drawing.Size(94, 20)
        Me.tbCategFilter.TabIndex = 13
        '
        'tbSCatFilter
        '
        Me.tbSCatFilter.Location = New System.Drawing.Point(376, 36)
        Me.tbSCatFilter.Margin = New System.Windows.Forms.Padding(2)
        Me.tbSCatFilter.MaxLength = 200
        Me.tbSCatFilter.Name = "tbSCatFilter"
        Me.tbSCatFilter.Size = New System.Drawing.Size(94, 20)
        Me.tbSCatFilter.TabIndex = 15
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(307, 38)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 13)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Sous Catég."
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(307, 17)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Catégorie"
        '
        'chkStockEqualZero
        '
        Me.chkStockEqualZero.AutoSize = True
        Me.chkStockEqualZero.Location = New System.Drawing.Point(4, 38)
        Me.chkStockEqualZero.Margin = New System.Windows.Forms.Padding(2)
        Me.chkStockEqualZero.Name = "chkStockEqualZero"
        Me.chkStockEqualZero.Size = New System.Drawing.Size(77, 17)
        Me.chkStockEqualZero.TabIndex = 11
        Me.chkStockEqualZero.Text = "Stocks à 0"
        Me.chkStockEqualZero.UseVisualStyleBackColor = True
        '
        'btDeleteArticle
        '
        Me.btDeleteArticle.Location = New System.Drawing.Point(129, 349)
        Me.btDeleteArticle.Margin = New System.Windows.Forms.Padding(2)
        Me.btDeleteArticle.Name = "btDeleteArticle"
        Me.btDeleteArticle.Size = New System.Drawing.Size(153, 29)
        Me.btDeleteArticle.TabIndex = 12
        Me.btDeleteArticle.Text = "Supprimer un article (Suppr)"
        Me.btDeleteArticle.UseVisualStyleBackColor = True
        '
        'tbAllee
        '
        Me.tbAllee.Location = New System.Drawing.Point(57, 43)
        Me.tbAllee.Margin = New System.Windows.Forms.Padding(2)
        Me.tbAllee.MaxLength = 13
        Me.tbAllee.Name = "tbAllee"
        Me.tbAllee.Size = New System.Drawing.Size(97, 20)
        Me.tbAllee.TabIndex = 19
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(9, 43)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(30, 13)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "Allée"
        '
        'frmStockEntrepot
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(887, 412)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MinimumSize = New System.Drawing.Size(895, 441)
        Me.Name = "frmStockEntrepot"
        Me.Text = "Stock de l'entrepôt"
        Me.gbResult.ResumeLayout(False)
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.szDialog.ResumeLayout(False)
        Me.szDialog.PerformLayout()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbSecteurs As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btAddArticle As System.Windows.Forms.Button
    Friend WithEvents chkStockDiffZero As System.Windows.Forms.CheckBox
    Friend WithEvents tbCodeFilter As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbModelFilter As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkStockEqualZero As System.Windows.Forms.CheckBox
    Friend WithEvents btDeleteArticle As System.Windows.Forms.Button
    Friend WithEvents tbFournFilter As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tbCategFilter As System.Windows.Forms.TextBox
    Friend WithEvents tbSCatFilter As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tbAllee As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
End Class
