<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class guiFisaTG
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
        Me.lblPrompt = New System.Windows.Forms.Label()
        Me.gpConnecteur1 = New System.Windows.Forms.GroupBox()
        Me.lbDiametreConnecteur1 = New System.Windows.Forms.Label()
        Me.txtDiametreConnecteur1 = New System.Windows.Forms.TextBox()
        Me.lbLargeurConnecteur1 = New System.Windows.Forms.Label()
        Me.txtLargeurConnecteur1 = New System.Windows.Forms.TextBox()
        Me.lbHauteurConnecteur1 = New System.Windows.Forms.Label()
        Me.txtHauteurConnecteur1 = New System.Windows.Forms.TextBox()
        Me.lbDecalage1 = New System.Windows.Forms.Label()
        Me.txtDecalage1 = New System.Windows.Forms.TextBox()
        Me.gpConnecteur2 = New System.Windows.Forms.GroupBox()
        Me.lbDiametreConnecteur2 = New System.Windows.Forms.Label()
        Me.txtDiametreConnecteur2 = New System.Windows.Forms.TextBox()
        Me.lbLargeurConnecteur2 = New System.Windows.Forms.Label()
        Me.txtLargeurConnecteur2 = New System.Windows.Forms.TextBox()
        Me.lbHauteurConnecteur2 = New System.Windows.Forms.Label()
        Me.txtHauteurConnecteur2 = New System.Windows.Forms.TextBox()
        Me.lbDecalage2 = New System.Windows.Forms.Label()
        Me.txtDecalage2 = New System.Windows.Forms.TextBox()
        Me.lbDecalagePlan = New System.Windows.Forms.Label()
        Me.txtDecalagePlan = New System.Windows.Forms.TextBox()
        Me.lbDecalageElevation = New System.Windows.Forms.Label()
        Me.txtDecalageElevation = New System.Windows.Forms.TextBox()
        Me.lbReferencePlan = New System.Windows.Forms.Label()
        Me.txtReferencePlan = New System.Windows.Forms.TextBox()
        Me.lbReferenceElevation = New System.Windows.Forms.Label()
        Me.txtReferenceElevation = New System.Windows.Forms.TextBox()
        Me.lbSymbolePlan = New System.Windows.Forms.Label()
        Me.txtSymbolePlan = New System.Windows.Forms.TextBox()
        Me.lbLongueur1 = New System.Windows.Forms.Label()
        Me.txtLongueur1 = New System.Windows.Forms.TextBox()
        Me.gpPlan = New System.Windows.Forms.GroupBox()
        Me.rbPlan1 = New System.Windows.Forms.RadioButton()
        Me.rbPlan2 = New System.Windows.Forms.RadioButton()
        Me.rbPlan3 = New System.Windows.Forms.RadioButton()
        Me.rbPlan4 = New System.Windows.Forms.RadioButton()
        Me.rbPlan5 = New System.Windows.Forms.RadioButton()
        Me.gpElevation = New System.Windows.Forms.GroupBox()
        Me.rbElevation1 = New System.Windows.Forms.RadioButton()
        Me.rbElevation2 = New System.Windows.Forms.RadioButton()
        Me.rbElevation3 = New System.Windows.Forms.RadioButton()
        Me.rbElevation4 = New System.Windows.Forms.RadioButton()
        Me.rbElevation5 = New System.Windows.Forms.RadioButton()
        Me.buValider = New System.Windows.Forms.Button()
        Me.buAnnuler = New System.Windows.Forms.Button()
        Me.gpConnecteur1.SuspendLayout()
        Me.gpConnecteur2.SuspendLayout()
        Me.gpPlan.SuspendLayout()
        Me.gpElevation.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblPrompt
        '
        Me.lblPrompt.AutoSize = True
        Me.lblPrompt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrompt.Location = New System.Drawing.Point(12, 9)
        Me.lblPrompt.Name = "lblPrompt"
        Me.lblPrompt.Size = New System.Drawing.Size(536, 20)
        Me.lblPrompt.TabIndex = 0
        Me.lblPrompt.Text = "Transformation"
        '
        'gpConnecteur1
        '
        Me.gpConnecteur1.Controls.Add(Me.lbDiametreConnecteur1)
        Me.gpConnecteur1.Controls.Add(Me.txtDiametreConnecteur1)
        Me.gpConnecteur1.Controls.Add(Me.lbLargeurConnecteur1)
        Me.gpConnecteur1.Controls.Add(Me.txtLargeurConnecteur1)
        Me.gpConnecteur1.Controls.Add(Me.lbHauteurConnecteur1)
        Me.gpConnecteur1.Controls.Add(Me.txtHauteurConnecteur1)
        Me.gpConnecteur1.Controls.Add(Me.lbDecalage1)
        Me.gpConnecteur1.Controls.Add(Me.txtDecalage1)
        Me.gpConnecteur1.Location = New System.Drawing.Point(12, 35)
        Me.gpConnecteur1.Name = "gpConnecteur1"
        Me.gpConnecteur1.Size = New System.Drawing.Size(262, 120)
        Me.gpConnecteur1.TabIndex = 1
        Me.gpConnecteur1.Text = "Connecteur 1"
        '
        'lbDiametreConnecteur1
        '
        Me.lbDiametreConnecteur1.AutoSize = True
        Me.lbDiametreConnecteur1.Location = New System.Drawing.Point(6, 25)
        Me.lbDiametreConnecteur1.Name = "lbDiametreConnecteur1"
        Me.lbDiametreConnecteur1.Size = New System.Drawing.Size(120, 13)
        Me.lbDiametreConnecteur1.TabIndex = 0
        Me.lbDiametreConnecteur1.Text = "Diamètre (mm)"
        '
        'txtDiametreConnecteur1
        '
        Me.txtDiametreConnecteur1.Location = New System.Drawing.Point(140, 22)
        Me.txtDiametreConnecteur1.Name = "txtDiametreConnecteur1"
        Me.txtDiametreConnecteur1.Size = New System.Drawing.Size(110, 20)
        Me.txtDiametreConnecteur1.TabIndex = 1
        '
        'lbLargeurConnecteur1
        '
        Me.lbLargeurConnecteur1.AutoSize = True
        Me.lbLargeurConnecteur1.Location = New System.Drawing.Point(6, 25)
        Me.lbLargeurConnecteur1.Name = "lbLargeurConnecteur1"
        Me.lbLargeurConnecteur1.Size = New System.Drawing.Size(120, 13)
        Me.lbLargeurConnecteur1.TabIndex = 2
        Me.lbLargeurConnecteur1.Text = "Largeur (mm)"
        '
        'txtLargeurConnecteur1
        '
        Me.txtLargeurConnecteur1.Location = New System.Drawing.Point(140, 22)
        Me.txtLargeurConnecteur1.Name = "txtLargeurConnecteur1"
        Me.txtLargeurConnecteur1.Size = New System.Drawing.Size(110, 20)
        Me.txtLargeurConnecteur1.TabIndex = 3
        '
        'lbHauteurConnecteur1
        '
        Me.lbHauteurConnecteur1.AutoSize = True
        Me.lbHauteurConnecteur1.Location = New System.Drawing.Point(6, 55)
        Me.lbHauteurConnecteur1.Name = "lbHauteurConnecteur1"
        Me.lbHauteurConnecteur1.Size = New System.Drawing.Size(120, 13)
        Me.lbHauteurConnecteur1.TabIndex = 4
        Me.lbHauteurConnecteur1.Text = "Hauteur (mm)"
        '
        'txtHauteurConnecteur1
        '
        Me.txtHauteurConnecteur1.Location = New System.Drawing.Point(140, 52)
        Me.txtHauteurConnecteur1.Name = "txtHauteurConnecteur1"
        Me.txtHauteurConnecteur1.Size = New System.Drawing.Size(110, 20)
        Me.txtHauteurConnecteur1.TabIndex = 5
        '
        'lbDecalage1
        '
        Me.lbDecalage1.AutoSize = True
        Me.lbDecalage1.Location = New System.Drawing.Point(6, 85)
        Me.lbDecalage1.Name = "lbDecalage1"
        Me.lbDecalage1.Size = New System.Drawing.Size(120, 13)
        Me.lbDecalage1.TabIndex = 6
        Me.lbDecalage1.Text = "Décalage (mm)"
        '
        'txtDecalage1
        '
        Me.txtDecalage1.Location = New System.Drawing.Point(140, 82)
        Me.txtDecalage1.Name = "txtDecalage1"
        Me.txtDecalage1.Size = New System.Drawing.Size(110, 20)
        Me.txtDecalage1.TabIndex = 7
        '
        'gpConnecteur2
        '
        Me.gpConnecteur2.Controls.Add(Me.lbDiametreConnecteur2)
        Me.gpConnecteur2.Controls.Add(Me.txtDiametreConnecteur2)
        Me.gpConnecteur2.Controls.Add(Me.lbLargeurConnecteur2)
        Me.gpConnecteur2.Controls.Add(Me.txtLargeurConnecteur2)
        Me.gpConnecteur2.Controls.Add(Me.lbHauteurConnecteur2)
        Me.gpConnecteur2.Controls.Add(Me.txtHauteurConnecteur2)
        Me.gpConnecteur2.Controls.Add(Me.lbDecalage2)
        Me.gpConnecteur2.Controls.Add(Me.txtDecalage2)
        Me.gpConnecteur2.Location = New System.Drawing.Point(286, 35)
        Me.gpConnecteur2.Name = "gpConnecteur2"
        Me.gpConnecteur2.Size = New System.Drawing.Size(262, 120)
        Me.gpConnecteur2.TabIndex = 2
        Me.gpConnecteur2.Text = "Connecteur 2"
        '
        'lbDiametreConnecteur2
        '
        Me.lbDiametreConnecteur2.AutoSize = True
        Me.lbDiametreConnecteur2.Location = New System.Drawing.Point(6, 25)
        Me.lbDiametreConnecteur2.Name = "lbDiametreConnecteur2"
        Me.lbDiametreConnecteur2.Size = New System.Drawing.Size(120, 13)
        Me.lbDiametreConnecteur2.TabIndex = 0
        Me.lbDiametreConnecteur2.Text = "Diamètre (mm)"
        '
        'txtDiametreConnecteur2
        '
        Me.txtDiametreConnecteur2.Location = New System.Drawing.Point(140, 22)
        Me.txtDiametreConnecteur2.Name = "txtDiametreConnecteur2"
        Me.txtDiametreConnecteur2.Size = New System.Drawing.Size(110, 20)
        Me.txtDiametreConnecteur2.TabIndex = 1
        '
        'lbLargeurConnecteur2
        '
        Me.lbLargeurConnecteur2.AutoSize = True
        Me.lbLargeurConnecteur2.Location = New System.Drawing.Point(6, 25)
        Me.lbLargeurConnecteur2.Name = "lbLargeurConnecteur2"
        Me.lbLargeurConnecteur2.Size = New System.Drawing.Size(120, 13)
        Me.lbLargeurConnecteur2.TabIndex = 2
        Me.lbLargeurConnecteur2.Text = "Largeur (mm)"
        '
        'txtLargeurConnecteur2
        '
        Me.txtLargeurConnecteur2.Location = New System.Drawing.Point(140, 22)
        Me.txtLargeurConnecteur2.Name = "txtLargeurConnecteur2"
        Me.txtLargeurConnecteur2.Size = New System.Drawing.Size(110, 20)
        Me.txtLargeurConnecteur2.TabIndex = 3
        '
        'lbHauteurConnecteur2
        '
        Me.lbHauteurConnecteur2.AutoSize = True
        Me.lbHauteurConnecteur2.Location = New System.Drawing.Point(6, 55)
        Me.lbHauteurConnecteur2.Name = "lbHauteurConnecteur2"
        Me.lbHauteurConnecteur2.Size = New System.Drawing.Size(120, 13)
        Me.lbHauteurConnecteur2.TabIndex = 4
        Me.lbHauteurConnecteur2.Text = "Hauteur (mm)"
        '
        'txtHauteurConnecteur2
        '
        Me.txtHauteurConnecteur2.Location = New System.Drawing.Point(140, 52)
        Me.txtHauteurConnecteur2.Name = "txtHauteurConnecteur2"
        Me.txtHauteurConnecteur2.Size = New System.Drawing.Size(110, 20)
        Me.txtHauteurConnecteur2.TabIndex = 5
        '
        'lbDecalage2
        '
        Me.lbDecalage2.AutoSize = True
        Me.lbDecalage2.Location = New System.Drawing.Point(6, 85)
        Me.lbDecalage2.Name = "lbDecalage2"
        Me.lbDecalage2.Size = New System.Drawing.Size(120, 13)
        Me.lbDecalage2.TabIndex = 6
        Me.lbDecalage2.Text = "Décalage (mm)"
        '
        'txtDecalage2
        '
        Me.txtDecalage2.Location = New System.Drawing.Point(140, 82)
        Me.txtDecalage2.Name = "txtDecalage2"
        Me.txtDecalage2.Size = New System.Drawing.Size(110, 20)
        Me.txtDecalage2.TabIndex = 7
        '
        'lbDecalagePlan
        '
        Me.lbDecalagePlan.AutoSize = True
        Me.lbDecalagePlan.Location = New System.Drawing.Point(18, 171)
        Me.lbDecalagePlan.Name = "lbDecalagePlan"
        Me.lbDecalagePlan.Size = New System.Drawing.Size(130, 13)
        Me.lbDecalagePlan.TabIndex = 3
        Me.lbDecalagePlan.Text = "Décalage plan (mm)"
        '
        'txtDecalagePlan
        '
        Me.txtDecalagePlan.Location = New System.Drawing.Point(152, 168)
        Me.txtDecalagePlan.Name = "txtDecalagePlan"
        Me.txtDecalagePlan.Size = New System.Drawing.Size(110, 20)
        Me.txtDecalagePlan.TabIndex = 4
        '
        'lbDecalageElevation
        '
        Me.lbDecalageElevation.AutoSize = True
        Me.lbDecalageElevation.Location = New System.Drawing.Point(292, 171)
        Me.lbDecalageElevation.Name = "lbDecalageElevation"
        Me.lbDecalageElevation.Size = New System.Drawing.Size(130, 13)
        Me.lbDecalageElevation.TabIndex = 5
        Me.lbDecalageElevation.Text = "Décalage élévation (mm)"
        '
        'txtDecalageElevation
        '
        Me.txtDecalageElevation.Location = New System.Drawing.Point(426, 168)
        Me.txtDecalageElevation.Name = "txtDecalageElevation"
        Me.txtDecalageElevation.Size = New System.Drawing.Size(110, 20)
        Me.txtDecalageElevation.TabIndex = 6
        '
        'lbReferencePlan
        '
        Me.lbReferencePlan.AutoSize = True
        Me.lbReferencePlan.Location = New System.Drawing.Point(18, 199)
        Me.lbReferencePlan.Name = "lbReferencePlan"
        Me.lbReferencePlan.Size = New System.Drawing.Size(130, 13)
        Me.lbReferencePlan.TabIndex = 7
        Me.lbReferencePlan.Text = "Référence plan (mm)"
        '
        'txtReferencePlan
        '
        Me.txtReferencePlan.Location = New System.Drawing.Point(152, 196)
        Me.txtReferencePlan.Name = "txtReferencePlan"
        Me.txtReferencePlan.Size = New System.Drawing.Size(110, 20)
        Me.txtReferencePlan.TabIndex = 8
        '
        'lbReferenceElevation
        '
        Me.lbReferenceElevation.AutoSize = True
        Me.lbReferenceElevation.Location = New System.Drawing.Point(292, 199)
        Me.lbReferenceElevation.Name = "lbReferenceElevation"
        Me.lbReferenceElevation.Size = New System.Drawing.Size(130, 13)
        Me.lbReferenceElevation.TabIndex = 9
        Me.lbReferenceElevation.Text = "Référence élévation (mm)"
        '
        'txtReferenceElevation
        '
        Me.txtReferenceElevation.Location = New System.Drawing.Point(426, 196)
        Me.txtReferenceElevation.Name = "txtReferenceElevation"
        Me.txtReferenceElevation.Size = New System.Drawing.Size(110, 20)
        Me.txtReferenceElevation.TabIndex = 10
        '
        'lbSymbolePlan
        '
        Me.lbSymbolePlan.AutoSize = True
        Me.lbSymbolePlan.Location = New System.Drawing.Point(18, 227)
        Me.lbSymbolePlan.Name = "lbSymbolePlan"
        Me.lbSymbolePlan.Size = New System.Drawing.Size(130, 13)
        Me.lbSymbolePlan.TabIndex = 11
        Me.lbSymbolePlan.Text = "Symbole plan"
        '
        'txtSymbolePlan
        '
        Me.txtSymbolePlan.Location = New System.Drawing.Point(152, 224)
        Me.txtSymbolePlan.Name = "txtSymbolePlan"
        Me.txtSymbolePlan.Size = New System.Drawing.Size(110, 20)
        Me.txtSymbolePlan.TabIndex = 12
        '
        'lbLongueur1
        '
        Me.lbLongueur1.AutoSize = True
        Me.lbLongueur1.Location = New System.Drawing.Point(292, 227)
        Me.lbLongueur1.Name = "lbLongueur1"
        Me.lbLongueur1.Size = New System.Drawing.Size(130, 13)
        Me.lbLongueur1.TabIndex = 13
        Me.lbLongueur1.Text = "Longueur (mm)"
        '
        'txtLongueur1
        '
        Me.txtLongueur1.Location = New System.Drawing.Point(426, 224)
        Me.txtLongueur1.Name = "txtLongueur1"
        Me.txtLongueur1.Size = New System.Drawing.Size(110, 20)
        Me.txtLongueur1.TabIndex = 14
        '
        'gpPlan
        '
        Me.gpPlan.Controls.Add(Me.rbPlan1)
        Me.gpPlan.Controls.Add(Me.rbPlan2)
        Me.gpPlan.Controls.Add(Me.rbPlan3)
        Me.gpPlan.Controls.Add(Me.rbPlan4)
        Me.gpPlan.Controls.Add(Me.rbPlan5)
        Me.gpPlan.Location = New System.Drawing.Point(12, 255)
        Me.gpPlan.Name = "gpPlan"
        Me.gpPlan.Size = New System.Drawing.Size(262, 50)
        Me.gpPlan.TabIndex = 15
        Me.gpPlan.Text = "Position en plan"
        '
        'rbPlan1
        '
        Me.rbPlan1.AutoSize = True
        Me.rbPlan1.Tag = 1
        Me.rbPlan1.Location = New System.Drawing.Point(10, 20)
        Me.rbPlan1.Name = "rbPlan1"
        Me.rbPlan1.Size = New System.Drawing.Size(45, 17)
        Me.rbPlan1.TabIndex = 0
        Me.rbPlan1.Text = "1"
        Me.rbPlan1.UseVisualStyleBackColor = True
        '
        'rbPlan2
        '
        Me.rbPlan2.AutoSize = True
        Me.rbPlan2.Tag = 2
        Me.rbPlan2.Location = New System.Drawing.Point(60, 20)
        Me.rbPlan2.Name = "rbPlan2"
        Me.rbPlan2.Size = New System.Drawing.Size(45, 17)
        Me.rbPlan2.TabIndex = 1
        Me.rbPlan2.Text = "2"
        Me.rbPlan2.UseVisualStyleBackColor = True
        '
        'rbPlan3
        '
        Me.rbPlan3.AutoSize = True
        Me.rbPlan3.Tag = 3
        Me.rbPlan3.Location = New System.Drawing.Point(110, 20)
        Me.rbPlan3.Name = "rbPlan3"
        Me.rbPlan3.Size = New System.Drawing.Size(45, 17)
        Me.rbPlan3.TabIndex = 2
        Me.rbPlan3.Text = "3"
        Me.rbPlan3.UseVisualStyleBackColor = True
        '
        'rbPlan4
        '
        Me.rbPlan4.AutoSize = True
        Me.rbPlan4.Tag = 4
        Me.rbPlan4.Location = New System.Drawing.Point(160, 20)
        Me.rbPlan4.Name = "rbPlan4"
        Me.rbPlan4.Size = New System.Drawing.Size(45, 17)
        Me.rbPlan4.TabIndex = 3
        Me.rbPlan4.Text = "4"
        Me.rbPlan4.UseVisualStyleBackColor = True
        '
        'rbPlan5
        '
        Me.rbPlan5.AutoSize = True
        Me.rbPlan5.Tag = 5
        Me.rbPlan5.Location = New System.Drawing.Point(210, 20)
        Me.rbPlan5.Name = "rbPlan5"
        Me.rbPlan5.Size = New System.Drawing.Size(45, 17)
        Me.rbPlan5.TabIndex = 4
        Me.rbPlan5.Text = "5"
        Me.rbPlan5.UseVisualStyleBackColor = True
        '
        'gpElevation
        '
        Me.gpElevation.Controls.Add(Me.rbElevation1)
        Me.gpElevation.Controls.Add(Me.rbElevation2)
        Me.gpElevation.Controls.Add(Me.rbElevation3)
        Me.gpElevation.Controls.Add(Me.rbElevation4)
        Me.gpElevation.Controls.Add(Me.rbElevation5)
        Me.gpElevation.Location = New System.Drawing.Point(286, 255)
        Me.gpElevation.Name = "gpElevation"
        Me.gpElevation.Size = New System.Drawing.Size(262, 50)
        Me.gpElevation.TabIndex = 16
        Me.gpElevation.Text = "Position en élévation"
        '
        'rbElevation1
        '
        Me.rbElevation1.AutoSize = True
        Me.rbElevation1.Tag = 1
        Me.rbElevation1.Location = New System.Drawing.Point(10, 20)
        Me.rbElevation1.Name = "rbElevation1"
        Me.rbElevation1.Size = New System.Drawing.Size(45, 17)
        Me.rbElevation1.TabIndex = 0
        Me.rbElevation1.Text = "1"
        Me.rbElevation1.UseVisualStyleBackColor = True
        '
        'rbElevation2
        '
        Me.rbElevation2.AutoSize = True
        Me.rbElevation2.Tag = 2
        Me.rbElevation2.Location = New System.Drawing.Point(60, 20)
        Me.rbElevation2.Name = "rbElevation2"
        Me.rbElevation2.Size = New System.Drawing.Size(45, 17)
        Me.rbElevation2.TabIndex = 1
        Me.rbElevation2.Text = "2"
        Me.rbElevation2.UseVisualStyleBackColor = True
        '
        'rbElevation3
        '
        Me.rbElevation3.AutoSize = True
        Me.rbElevation3.Tag = 3
        Me.rbElevation3.Location = New System.Drawing.Point(110, 20)
        Me.rbElevation3.Name = "rbElevation3"
        Me.rbElevation3.Size = New System.Drawing.Size(45, 17)
        Me.rbElevation3.TabIndex = 2
        Me.rbElevation3.Text = "3"
        Me.rbElevation3.UseVisualStyleBackColor = True
        '
        'rbElevation4
        '
        Me.rbElevation4.AutoSize = True
        Me.rbElevation4.Tag = 4
        Me.rbElevation4.Location = New System.Drawing.Point(160, 20)
        Me.rbElevation4.Name = "rbElevation4"
        Me.rbElevation4.Size = New System.Drawing.Size(45, 17)
        Me.rbElevation4.TabIndex = 3
        Me.rbElevation4.Text = "4"
        Me.rbElevation4.UseVisualStyleBackColor = True
        '
        'rbElevation5
        '
        Me.rbElevation5.AutoSize = True
        Me.rbElevation5.Tag = 5
        Me.rbElevation5.Location = New System.Drawing.Point(210, 20)
        Me.rbElevation5.Name = "rbElevation5"
        Me.rbElevation5.Size = New System.Drawing.Size(45, 17)
        Me.rbElevation5.TabIndex = 4
        Me.rbElevation5.Text = "5"
        Me.rbElevation5.UseVisualStyleBackColor = True
        '
        'buValider
        '
        Me.buValider.Location = New System.Drawing.Point(12, 315)
        Me.buValider.Name = "buValider"
        Me.buValider.Size = New System.Drawing.Size(262, 36)
        Me.buValider.TabIndex = 17
        Me.buValider.Text = "Valider"
        Me.buValider.UseVisualStyleBackColor = True
        '
        'buAnnuler
        '
        Me.buAnnuler.Location = New System.Drawing.Point(286, 315)
        Me.buAnnuler.Name = "buAnnuler"
        Me.buAnnuler.Size = New System.Drawing.Size(262, 36)
        Me.buAnnuler.TabIndex = 18
        Me.buAnnuler.Text = "Annuler"
        Me.buAnnuler.UseVisualStyleBackColor = True
        '
        'guiFisaTG
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 362)
        Me.Controls.Add(Me.buAnnuler)
        Me.Controls.Add(Me.buValider)
        Me.Controls.Add(Me.gpElevation)
        Me.Controls.Add(Me.gpPlan)
        Me.Controls.Add(Me.txtLongueur1)
        Me.Controls.Add(Me.lbLongueur1)
        Me.Controls.Add(Me.txtSymbolePlan)
        Me.Controls.Add(Me.lbSymbolePlan)
        Me.Controls.Add(Me.txtReferenceElevation)
        Me.Controls.Add(Me.lbReferenceElevation)
        Me.Controls.Add(Me.txtReferencePlan)
        Me.Controls.Add(Me.lbReferencePlan)
        Me.Controls.Add(Me.txtDecalageElevation)
        Me.Controls.Add(Me.lbDecalageElevation)
        Me.Controls.Add(Me.txtDecalagePlan)
        Me.Controls.Add(Me.lbDecalagePlan)
        Me.Controls.Add(Me.gpConnecteur2)
        Me.Controls.Add(Me.gpConnecteur1)
        Me.Controls.Add(Me.lblPrompt)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "guiFisaTG"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Gestion Gaine Excentrique"
        Me.gpConnecteur1.ResumeLayout(False)
        Me.gpConnecteur1.PerformLayout()
        Me.gpConnecteur2.ResumeLayout(False)
        Me.gpConnecteur2.PerformLayout()
        Me.gpPlan.ResumeLayout(False)
        Me.gpPlan.PerformLayout()
        Me.gpElevation.ResumeLayout(False)
        Me.gpElevation.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblPrompt As System.Windows.Forms.Label
    Friend WithEvents gpConnecteur1 As System.Windows.Forms.GroupBox
    Friend WithEvents lbDiametreConnecteur1 As System.Windows.Forms.Label
    Friend WithEvents txtDiametreConnecteur1 As System.Windows.Forms.TextBox
    Friend WithEvents lbLargeurConnecteur1 As System.Windows.Forms.Label
    Friend WithEvents txtLargeurConnecteur1 As System.Windows.Forms.TextBox
    Friend WithEvents lbHauteurConnecteur1 As System.Windows.Forms.Label
    Friend WithEvents txtHauteurConnecteur1 As System.Windows.Forms.TextBox
    Friend WithEvents lbDecalage1 As System.Windows.Forms.Label
    Friend WithEvents txtDecalage1 As System.Windows.Forms.TextBox
    Friend WithEvents gpConnecteur2 As System.Windows.Forms.GroupBox
    Friend WithEvents lbDiametreConnecteur2 As System.Windows.Forms.Label
    Friend WithEvents txtDiametreConnecteur2 As System.Windows.Forms.TextBox
    Friend WithEvents lbLargeurConnecteur2 As System.Windows.Forms.Label
    Friend WithEvents txtLargeurConnecteur2 As System.Windows.Forms.TextBox
    Friend WithEvents lbHauteurConnecteur2 As System.Windows.Forms.Label
    Friend WithEvents txtHauteurConnecteur2 As System.Windows.Forms.TextBox
    Friend WithEvents lbDecalage2 As System.Windows.Forms.Label
    Friend WithEvents txtDecalage2 As System.Windows.Forms.TextBox
    Friend WithEvents lbDecalagePlan As System.Windows.Forms.Label
    Friend WithEvents txtDecalagePlan As System.Windows.Forms.TextBox
    Friend WithEvents lbDecalageElevation As System.Windows.Forms.Label
    Friend WithEvents txtDecalageElevation As System.Windows.Forms.TextBox
    Friend WithEvents lbReferencePlan As System.Windows.Forms.Label
    Friend WithEvents txtReferencePlan As System.Windows.Forms.TextBox
    Friend WithEvents lbReferenceElevation As System.Windows.Forms.Label
    Friend WithEvents txtReferenceElevation As System.Windows.Forms.TextBox
    Friend WithEvents lbSymbolePlan As System.Windows.Forms.Label
    Friend WithEvents txtSymbolePlan As System.Windows.Forms.TextBox
    Friend WithEvents lbLongueur1 As System.Windows.Forms.Label
    Friend WithEvents txtLongueur1 As System.Windows.Forms.TextBox
    Friend WithEvents gpPlan As System.Windows.Forms.GroupBox
    Friend WithEvents rbPlan1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbPlan2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbPlan3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbPlan4 As System.Windows.Forms.RadioButton
    Friend WithEvents rbPlan5 As System.Windows.Forms.RadioButton
    Friend WithEvents gpElevation As System.Windows.Forms.GroupBox
    Friend WithEvents rbElevation1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbElevation2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbElevation3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbElevation4 As System.Windows.Forms.RadioButton
    Friend WithEvents rbElevation5 As System.Windows.Forms.RadioButton
    Friend WithEvents buValider As System.Windows.Forms.Button
    Friend WithEvents buAnnuler As System.Windows.Forms.Button
End Class
