<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class guiTGCR
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(guiTGCR))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtDiametre = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cbListType = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtPas = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbTolerance = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbModeAshrae = New System.Windows.Forms.CheckBox()
        Me.cbModeChesy = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.lbGAINES = New System.Windows.Forms.ListBox()
        Me.buCalcul = New System.Windows.Forms.Button()
        Me.buDimensions = New System.Windows.Forms.Button()
        Me.Undo = New System.Windows.Forms.Button()
        Me.txtRatio = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.txtDiametre)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Font = New System.Drawing.Font("Trebuchet MS", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(640, 56)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Gaine circulaire"
        '
        'txtDiametre
        '
        Me.txtDiametre.Font = New System.Drawing.Font("Verdana", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDiametre.Location = New System.Drawing.Point(320, 12)
        Me.txtDiametre.name = "txtDiametre"
        Me.txtDiametre.Size = New System.Drawing.Size(112, 40)
        Me.txtDiametre.TabIndex = 1
        Me.txtDiametre.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 25)
        Me.Label1.name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(302, 22)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Diamétre de la gaine circulaire en mm = "
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cbListType)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Font = New System.Drawing.Font("Trebuchet MS", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(12, 551)
        Me.GroupBox2.name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(640, 94)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Gaine rectangulaire"
        '
        'cbListType
        '
        Me.cbListType.FormattingEnabled = True
        Me.cbListType.Location = New System.Drawing.Point(238, 33)
        Me.cbListType.name = "cbListType"
        Me.cbListType.Size = New System.Drawing.Size(396, 30)
        Me.cbListType.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(30, 36)
        Me.Label2.name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(188, 22)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Liste des types de gaines"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.White
        Me.GroupBox3.Controls.Add(Me.cbModeAshrae)
        Me.GroupBox3.Controls.Add(Me.cbModeChesy)
        Me.GroupBox3.Font = New System.Drawing.Font("Trebuchet MS", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(12, 75)
        Me.GroupBox3.name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(640, 95)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Méthode à utiliser"
        '
        'txtPas
        '
        Me.txtPas.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPas.Location = New System.Drawing.Point(320, 69)
        Me.txtPas.name = "txtPas"
        Me.txtPas.Size = New System.Drawing.Size(53, 33)
        Me.txtPas.TabIndex = 2
        Me.txtPas.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(35, 76)
        Me.Label4.name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(141, 22)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Pas dimensionnel :"
        '
        'cbTolerance
        '
        Me.cbTolerance.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbTolerance.Font = New System.Drawing.Font("Trebuchet MS", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbTolerance.FormattingEnabled = True
        Me.cbTolerance.Items.AddRange(New Object() {"0", "1", "2", "5", "10"})
        Me.cbTolerance.Location = New System.Drawing.Point(320, 28)
        Me.cbTolerance.name = "cbTolerance"
        Me.cbTolerance.Size = New System.Drawing.Size(56, 35)
        Me.cbTolerance.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(35, 35)
        Me.Label3.name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(208, 22)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Tolérance d'équivalence (%)"
        '
        'cbModeAshrae
        '
        Me.cbModeAshrae.AutoSize = True
        Me.cbModeAshrae.Checked = True
        Me.cbModeAshrae.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbModeAshrae.Location = New System.Drawing.Point(22, 56)
        Me.cbModeAshrae.name = "cbModeAshrae"
        Me.cbModeAshrae.Size = New System.Drawing.Size(371, 26)
        Me.cbModeAshrae.TabIndex = 1
        Me.cbModeAshrae.Text = "méthode de l'ASHRAE ( dite formule de Carrier)"
        Me.cbModeAshrae.UseVisualStyleBackColor = True
        '
        'cbModeChesy
        '
        Me.cbModeChesy.AutoSize = True
        Me.cbModeChesy.Checked = True
        Me.cbModeChesy.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbModeChesy.Location = New System.Drawing.Point(22, 24)
        Me.cbModeChesy.name = "cbModeChesy"
        Me.cbModeChesy.Size = New System.Drawing.Size(354, 26)
        Me.cbModeChesy.TabIndex = 0
        Me.cbModeChesy.Text = "méthode de CHESY ( dite formule simplifiée)"
        Me.cbModeChesy.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.White
        Me.GroupBox4.Controls.Add(Me.lbGAINES)
        Me.GroupBox4.Font = New System.Drawing.Font("Trebuchet MS", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(12, 378)
        Me.GroupBox4.name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(640, 167)
        Me.GroupBox4.TabIndex = 5
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Proposition de dimensions pour gaine rectangulaire"
        '
        'lbGAINES
        '
        Me.lbGAINES.BackColor = System.Drawing.Color.White
        Me.lbGAINES.Font = New System.Drawing.Font("Trebuchet MS", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbGAINES.ForeColor = System.Drawing.Color.Black
        Me.lbGAINES.FormattingEnabled = True
        Me.lbGAINES.ItemHeight = 22
        Me.lbGAINES.Location = New System.Drawing.Point(6, 22)
        Me.lbGAINES.name = "lbGAINES"
        Me.lbGAINES.Size = New System.Drawing.Size(628, 136)
        Me.lbGAINES.TabIndex = 0
        Me.lbGAINES.Visible = False
        '
        'buCalcul
        '
        Me.buCalcul.AutoSize = True
        Me.buCalcul.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Red
        Me.buCalcul.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.buCalcul.Font = New System.Drawing.Font("Trebuchet MS", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buCalcul.Location = New System.Drawing.Point(12, 336)
        Me.buCalcul.name = "buCalcul"
        Me.buCalcul.Size = New System.Drawing.Size(640, 36)
        Me.buCalcul.TabIndex = 6
        Me.buCalcul.Text = "Lancer le calcul"
        Me.buCalcul.UseVisualStyleBackColor = True
        '
        'buDimensions
        '
        Me.buDimensions.AutoSize = True
        Me.buDimensions.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Red
        Me.buDimensions.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.buDimensions.Font = New System.Drawing.Font("Trebuchet MS", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buDimensions.Location = New System.Drawing.Point(12, 666)
        Me.buDimensions.name = "buDimensions"
        Me.buDimensions.Size = New System.Drawing.Size(640, 36)
        Me.buDimensions.TabIndex = 7
        Me.buDimensions.Text = "Appliquer les dimensions"
        Me.buDimensions.UseVisualStyleBackColor = True
        '
        'Undo
        '
        Me.Undo.AutoSize = True
        Me.Undo.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Red
        Me.Undo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Undo.Font = New System.Drawing.Font("Trebuchet MS", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Undo.Location = New System.Drawing.Point(12, 708)
        Me.Undo.name = "Undo"
        Me.Undo.Size = New System.Drawing.Size(640, 36)
        Me.Undo.TabIndex = 8
        Me.Undo.Text = "Annuler"
        Me.Undo.UseVisualStyleBackColor = True
        '
        'txtRatio
        '
        Me.txtRatio.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRatio.Location = New System.Drawing.Point(320, 108)
        Me.txtRatio.name = "txtRatio"
        Me.txtRatio.Size = New System.Drawing.Size(53, 33)
        Me.txtRatio.TabIndex = 5
        Me.txtRatio.Text = "3"
        Me.txtRatio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(35, 115)
        Me.Label5.name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(179, 22)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Ratio Largeur/Hauteur :"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.txtRatio)
        Me.GroupBox5.Controls.Add(Me.Label5)
        Me.GroupBox5.Controls.Add(Me.Label3)
        Me.GroupBox5.Controls.Add(Me.cbTolerance)
        Me.GroupBox5.Controls.Add(Me.txtPas)
        Me.GroupBox5.Controls.Add(Me.Label4)
        Me.GroupBox5.Font = New System.Drawing.Font("Trebuchet MS", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(12, 178)
        Me.GroupBox5.name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(640, 151)
        Me.GroupBox5.TabIndex = 9
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Réglages"
        '
        'guiTGCR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(666, 754)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.Undo)
        Me.Controls.Add(Me.buDimensions)
        Me.Controls.Add(Me.buCalcul)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.name = "guiTGCR"
        Me.Text = "frmTGCR"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtDiametre As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cbListType As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cbTolerance As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbModeAshrae As System.Windows.Forms.CheckBox
    Friend WithEvents cbModeChesy As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lbGAINES As System.Windows.Forms.ListBox
    Friend WithEvents buCalcul As System.Windows.Forms.Button
    Friend WithEvents buDimensions As System.Windows.Forms.Button
    Friend WithEvents Undo As System.Windows.Forms.Button
    Friend WithEvents txtPas As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtRatio As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
End Class
