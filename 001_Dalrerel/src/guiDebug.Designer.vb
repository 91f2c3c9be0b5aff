<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class guiDebug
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
        Me.txtPrompt = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'txtPrompt
        '
        Me.txtPrompt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPrompt.Location = New System.Drawing.Point(0, 0)
        Me.txtPrompt.Multiline = True
        Me.txtPrompt.Name = "txtPrompt"
        Me.txtPrompt.ReadOnly = True
        Me.txtPrompt.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPrompt.Size = New System.Drawing.Size(484, 461)
        Me.txtPrompt.TabIndex = 0
        '
        'guiDebug
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 461)
        Me.Controls.Add(Me.txtPrompt)
        Me.Name = "guiDebug"
        Me.Text = "Suivi des instructions"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtPrompt As System.Windows.Forms.TextBox
End Class
