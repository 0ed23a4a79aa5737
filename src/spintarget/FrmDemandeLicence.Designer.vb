Namespace spintarget
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDemandeLicence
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
        Me.txtNom = New System.Windows.Forms.TextBox()
        Me.txtPrenom = New System.Windows.Forms.TextBox()
        Me.txtMail = New System.Windows.Forms.TextBox()
        Me.BtnEnvoyer = New System.Windows.Forms.Button()
        Me.BtnValiderCle = New System.Windows.Forms.Button()
        Me.TextBoxCleSaisie = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txtNom
        '
        Me.txtNom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNom.Location = New System.Drawing.Point(55, 19)
        Me.txtNom.Name = "txtNom"
        Me.txtNom.Size = New System.Drawing.Size(159, 22)
        Me.txtNom.TabIndex = 0
        Me.txtNom.Text = "NOM :"
        '
        'txtPrenom
        '
        Me.txtPrenom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrenom.Location = New System.Drawing.Point(55, 74)
        Me.txtPrenom.Name = "txtPrenom"
        Me.txtPrenom.Size = New System.Drawing.Size(159, 22)
        Me.txtPrenom.TabIndex = 1
        Me.txtPrenom.Text = "PRENOM"
        '
        'txtMail
        '
        Me.txtMail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMail.Location = New System.Drawing.Point(55, 127)
        Me.txtMail.Name = "txtMail"
        Me.txtMail.Size = New System.Drawing.Size(159, 22)
        Me.txtMail.TabIndex = 2
        Me.txtMail.Text = "E_MAIL"
        '
        'BtnEnvoyer
        '
        Me.BtnEnvoyer.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.BtnEnvoyer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnEnvoyer.Location = New System.Drawing.Point(55, 164)
        Me.BtnEnvoyer.Name = "BtnEnvoyer"
        Me.BtnEnvoyer.Size = New System.Drawing.Size(159, 55)
        Me.BtnEnvoyer.TabIndex = 4
        Me.BtnEnvoyer.Text = "ENVOYER"
        Me.BtnEnvoyer.UseVisualStyleBackColor = False
        '
        'BtnValiderCle
        '
        Me.BtnValiderCle.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.BtnValiderCle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnValiderCle.Location = New System.Drawing.Point(55, 299)
        Me.BtnValiderCle.Name = "BtnValiderCle"
        Me.BtnValiderCle.Size = New System.Drawing.Size(159, 55)
        Me.BtnValiderCle.TabIndex = 5
        Me.BtnValiderCle.Text = "VALIDER LA CLE"
        Me.BtnValiderCle.UseVisualStyleBackColor = False
        '
        'TextBoxCleSaisie
        '
        Me.TextBoxCleSaisie.BackColor = System.Drawing.Color.Red
        Me.TextBoxCleSaisie.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxCleSaisie.ForeColor = System.Drawing.Color.White
        Me.TextBoxCleSaisie.Location = New System.Drawing.Point(55, 258)
        Me.TextBoxCleSaisie.Name = "TextBoxCleSaisie"
        Me.TextBoxCleSaisie.Size = New System.Drawing.Size(159, 22)
        Me.TextBoxCleSaisie.TabIndex = 6
        Me.TextBoxCleSaisie.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(39, 239)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(195, 16)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "CLE DE LICENCE (A SAISIR ICI) :"
        '
        'FrmDemandeLicence
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(268, 361)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBoxCleSaisie)
        Me.Controls.Add(Me.BtnValiderCle)
        Me.Controls.Add(Me.BtnEnvoyer)
        Me.Controls.Add(Me.txtMail)
        Me.Controls.Add(Me.txtPrenom)
        Me.Controls.Add(Me.txtNom)
        Me.Name = "FrmDemandeLicence"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FRM DEMANDE LICENCE"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtNom As TextBox
    Friend WithEvents txtPrenom As TextBox
    Friend WithEvents txtMail As TextBox
    Friend WithEvents BtnEnvoyer As Button
    Friend WithEvents BtnValiderCle As Button
    Friend WithEvents TextBoxCleSaisie As TextBox
    Friend WithEvents Label1 As Label
End Class
End Namespace
