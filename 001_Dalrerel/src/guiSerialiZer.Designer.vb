<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class guiSerialiZer
    Inherits System.Windows.Forms.Form

    'Form écrase la méthode Dispose pour nettoyer la liste des composants.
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
        Me.txtNumeroSerie = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCodeClient = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCodeProduit = New System.Windows.Forms.TextBox()
        Me.butOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtNumeroSerie
        '
        Me.txtNumeroSerie.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumeroSerie.ForeColor = System.Drawing.Color.Green
        Me.txtNumeroSerie.Location = New System.Drawing.Point(12, 31)
        Me.txtNumeroSerie.Name = "txtNumeroSerie"
        Me.txtNumeroSerie.Size = New System.Drawing.Size(473, 29)
        Me.txtNumeroSerie.TabIndex = 20
        Me.txtNumeroSerie.Text = "---"
        Me.txtNumeroSerie.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(12, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(297, 19)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Veuillez saisir votre numéro de série : "
        '
        'txtCodeClient
        '
        Me.txtCodeClient.Enabled = False
        Me.txtCodeClient.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodeClient.ForeColor = System.Drawing.Color.Green
        Me.txtCodeClient.Location = New System.Drawing.Point(318, 139)
        Me.txtCodeClient.Name = "txtCodeClient"
        Me.txtCodeClient.Size = New System.Drawing.Size(167, 29)
        Me.txtCodeClient.TabIndex = 18
        Me.txtCodeClient.Text = "---"
        Me.txtCodeClient.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(319, 123)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 13)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Code Client"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 123)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Code Produit"
        '
        'txtCodeProduit
        '
        Me.txtCodeProduit.Enabled = False
        Me.txtCodeProduit.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodeProduit.ForeColor = System.Drawing.Color.Green
        Me.txtCodeProduit.Location = New System.Drawing.Point(16, 139)
        Me.txtCodeProduit.Name = "txtCodeProduit"
        Me.txtCodeProduit.Size = New System.Drawing.Size(167, 29)
        Me.txtCodeProduit.TabIndex = 15
        Me.txtCodeProduit.Text = "---"
        Me.txtCodeProduit.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'butOK
        '
        Me.butOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.butOK.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butOK.Location = New System.Drawing.Point(12, 66)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(473, 38)
        Me.butOK.TabIndex = 21
        Me.butOK.Text = "Validez"
        Me.butOK.UseVisualStyleBackColor = True
        '
        'guiSerialiZer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(496, 180)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.txtNumeroSerie)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtCodeClient)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtCodeProduit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmSerialiZer"
        Me.Text = "Enregistrement de votre produit"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtNumeroSerie As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCodeClient As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCodeProduit As System.Windows.Forms.TextBox
    Friend WithEvents butOK As Button
End Class
