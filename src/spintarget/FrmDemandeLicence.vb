Namespace spintarget
''' <summary>
''' License window: one button requests a key by email, and the other checks a typed key against the
''' key computed for this machine.
''' </summary>
Public Class FrmDemandeLicence

    Public Sub New()
        ' Obligatoire pour Visual Studio
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' All three fields must be non-empty after trimming. After a send attempt the process ends
    ''' whether it succeeds or fails, so this window never returns to its caller from here.
    ''' </summary>
    Private Sub BtnEnvoyer_Click(sender As Object, e As EventArgs) Handles BtnEnvoyer.Click

        Dim nom As String = txtNom.Text.Trim()
        Dim prenom As String = txtPrenom.Text.Trim()
        Dim email As String = txtMail.Text.Trim()

        If nom = "" OrElse prenom = "" OrElse email = "" Then
            MsgBox("Veuillez remplir tous les champs." & vbCrLf &
                  "NOM PRENOM ET EMAIL.",
                  MsgBoxStyle.Exclamation)
        Else
            If EnvoyerDemandeDemarrage(nom, prenom, email) = True Then
                MsgBox("Votre DEPUTAT va arriver incessamment sous peu ", MsgBoxStyle.Information)
                Me.Close()
                ' Environment.Exit ends the whole process, so the application does not go on
                ' running without a license.
                Environment.Exit(0)
                Return
            End If
            MsgBox("Une erreur s'est produite lors de l'envoi de votre DEMANDE." & vbCrLf &
                   "Veuillez redémarrer le POSTE.",
                   MsgBoxStyle.Critical)
            Environment.Exit(0)
            Return
        End If
    End Sub

    ''' <summary>
    ''' The expected key is rebuilt from this machine's hardware ID, so a key only matches on a
    ''' machine whose ID gives the same hash. The comparison is exact and case-sensitive, and
    ''' GenererCle returns uppercase text.
    ''' </summary>
    Private Sub BtnValiderCle_Click(sender As Object, e As EventArgs) Handles BtnValiderCle.Click

        ' Vérifier la clé saisie avec la clé attendue
        Dim cleAttendue As String = ModuleLicence.GenererCle(ModuleLicence.GetHardwareID())

        Dim cleSaisie As String = TextBoxCleSaisie.Text.Trim()

        If cleSaisie = cleAttendue Then
            ' Clé correcte → sauvegarder + démarrage
            My.Settings.licence = cleSaisie
            ' The key is saved to settings so that checkLIcence can read it on later runs. Setting
            ' DialogResult to OK tells a caller that used ShowDialog that activation succeeded.
            My.Settings.Save()

            MessageBox.Show("Licence activée avec succès." & vbCrLf &
                            "Le logiciel va démarrer.",
                            "Activation",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information)

            ' Fermer cette fenêtre en indiquant OK
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Else
            MessageBox.Show("Clé incorrecte." & vbCrLf &
                            "Veuillez vérifier votre e-mail ou réessayer.",
                            "Erreur",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
        End If
    End Sub
End Class
End Namespace
