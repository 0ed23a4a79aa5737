Imports System.Math
Imports System.IO
Imports Roulette

Namespace spintarget
Public Class Form1

    Public lastNumSorti As Integer
    Public nbDeclenchementDuJeu As Integer = 6
    Public jeuEnCours As Boolean = False

    Public Shared miseCumulee As Integer = 0
    Public Shared nbTableauPlein As Integer = 6
    Private mIslicenseOK As Boolean = False
    ' --- Feedback visuel de clic ---
    Private mClickFeedback As Point = Point.Empty
    Private tempo As Integer = 500 ' ms
    Private mEtat As Boolean = False

    Private Sub LoadApp(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' --- 1. Calcul de la licence attendue ---
            Dim expectedLicence As String = ModuleLicence.GenererCle(ModuleLicence.GetHardwareID())

            ' Start-up continues only when the stored setting equals the key generated from this
            ' machine's hardware ID. It is compared again after the dialog returns OK.
            If My.Settings.licence <> expectedLicence Then
                Dim demandeLicence As New FrmDemandeLicence()

                If demandeLicence.ShowDialog() = DialogResult.OK Then

                    If My.Settings.licence = expectedLicence Then
                        ' ✅ Licence valide
                        mIslicenseOK = True
                    Else
                        ' Message d'erreur + fermeture totale
                        mIslicenseOK = False
                        Me.Text = My.Application.Info.ProductName & My.Settings.version & " (Licence non valide)"
                        ' Fermeture totale
                        Environment.Exit(0)
                    End If

                Else
                    mIslicenseOK = False
                    ' 👉 Annulation : sortie complète
                    Environment.Exit(0) ' exit complet
                End If
            Else
                ' ✅ Licence déjà OK
                mIslicenseOK = True
            End If

            ' --- 2. Vérification de la licence authentifiée ---
            If mIslicenseOK AndAlso Not ModuleLicence.checkLIcence() Then
                mIslicenseOK = False
                MsgBox("Licence non authentifiée, veuillez vous connecter avec une licence valide", MsgBoxStyle.Information)
                Me.Close()
                Environment.Exit(0) ' sortie totale
            End If

            ' --- 3. Titre avec version ---
            If mIslicenseOK Then
                Me.Text = My.Application.Info.ProductName & My.Settings.version & " (Version Licenciée) "
            End If

        Catch ex As Exception
            ' Any exception during the licence steps ends the process rather than leaving the form
            ' open.
            mIslicenseOK = False
            MsgBox("Erreur licence", MsgBoxStyle.Critical)
            Environment.Exit(0) ' sortie totale
        End Try


        Me.CenterToScreen()

        lblnotification.Font = New System.Drawing.Font("Arial Black", 10, FontStyle.Bold)
        lblnotification.Text = String.Empty
    End Sub
    Private Sub declencheurs_numeros(num As Integer)
        ' Every spin, clicked or replayed, checks the licence flag set at load. If it is not set,
        ' the process ends.
        If mIslicenseOK <> True Then
            Environment.Exit(0)
            Exit Sub
        End If
        Dim miseSuivante As Integer = 0

        LogHistorique(num)
        ' Outside a cycle, each spin is added to the trigger list straight away. During a cycle,
        ' the branch below decides whether to remove it or add it.
        If jeuEnCours = False Then
            RouletteTable.SelectSlots(num)
        End If

        ' A cycle can start only once the trigger list holds at least nbDeclenchementDuJeu numbers
        ' (1 to 6 from nrcMinNumeros).
        If RouletteTable._pickedNumbers.Count >= nbDeclenchementDuJeu Then

            ' Déclenchement du tableau possible
            lblnotification.Text = "Déclencheur possible (" & RouletteTable._pickedNumbers.Count & " nums en C1)"
            ' bloc du jeu maintenant
            If jeuEnCours = True Then

                ' on gère le numéro sorti qui a déclenché avec un jeu en cours , tout se passe ici
                If RouletteTable.RemoveNumber(num) = True Then    ' on suppose une victoire sur le numéro sorti
                    ' ouf !!
                    ' faire un affichage après mise à jour de la liste
                    ajouter_liste(miseSuivante)
                    lblnotification.Text = "Numéro sptié: " & num & " | " & 1 & " MONUMENTAL!"

                    MessageBox.Show("Numéro sorti: " & num & " SPIN TARGE WINER GO EAT SANKAACCCKKK, ......... le jeu est fini", "JACKPOT", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    ' petit plug pour remettre à 0
                    miseCumulee = 0
                    lblMiseCumulée.Text = "." 'effacement mise cumulée

                    ' After the removal, the cycle ends only if the list has dropped below the
                    ' threshold. Otherwise the next stake is computed from the new count.
                    If RouletteTable._pickedNumbers.Count < nbDeclenchementDuJeu Then
                        jeuEnCours = False
                        lblnotification.Text = "En attente de déclencheur ..."
                    Else
                        miseSuivante = RouletteTable.ComputeNextBet(1, RouletteTable._pickedNumbers.Count, miseCumulee, 36)
                    End If
                Else ' non pas encore 
                    ajouter_liste(miseSuivante) ' on gère d'abord l'affichage de la liste
                    ' Message avant maj

                    RouletteTable.SelectSlots(num)
                    ' Message apres maj
                    miseSuivante = RouletteTable.ComputeNextBet(1, RouletteTable._pickedNumbers.Count, miseCumulee, 36)
                    lblnotification.Text = "Déclencheur possible (" & RouletteTable._pickedNumbers.Count & " | " & miseSuivante & ")"

                End If

            Else 'Sinon, le jeu n’est pas encore lancé : vous activez un premier cycle.
                ' The spin that reaches the threshold only starts the cycle. The first stake is
                ' computed from the current count and the zero cumulative stake.
                jeuEnCours = True
                miseSuivante = RouletteTable.ComputeNextBet(1, RouletteTable._pickedNumbers.Count, miseCumulee, 36)
                lblnotification.Text = "Déclencheur possible (" & RouletteTable._pickedNumbers.Count & " | " & miseSuivante & ")"


            End If

        Else

            jeuEnCours = False
            ajouter_liste(miseSuivante) ' on affiche la liste à jour actuelle
            RouletteTable.SelectSlots(num)

            lblnotification.Text = "En attente de déclencheur ..."
        End If

        ' Rebuilds the list once more so it shows the numbers after SelectSlots or RemoveNumber in
        ' every branch.
        ajouter_liste(miseSuivante)

    End Sub

    ''' <summary>
    ''' Rebuilds listBoxAlertes from _pickedNumbers in the table's order. The parameter is not read.
    ''' </summary>
    Private Sub ajouter_liste(num As Integer)
        listBoxAlertes.Items.Clear()
        For Each n In RouletteTable._pickedNumbers
            listBoxAlertes.Items.Add(n)
        Next
    End Sub

    ' OnPaint: dessine le carré du tapis + flash
    Private Sub DrawTapisFlash(ByVal sender As Object, ByVal e As PaintEventArgs) Handles PicTapis.Paint
        Dim w As Integer = PicTapis.ClientSize.Width
        Dim h As Integer = PicTapis.ClientSize.Height

        ' Point.Empty means "no flash". A real click at (0,0) never sets it, because it falls
        ' outside the hit band.
        If mClickFeedback <> Point.Empty Then
            e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

            ' Carré (même zone que celle utilisée pour détecter les clics)
            Dim carreX As Integer = CInt(w * 0.13)
            Dim carreY As Integer = CInt(h * 0.02)
            Dim carreW As Integer = CInt(w * 0.74)
            Dim carreH As Integer = CInt(h * 0.96)

            ' Cadre Cyan
            Using pen As New Pen(Color.Cyan, 2)
                e.Graphics.DrawRectangle(pen, New Rectangle(carreX, carreY, carreW, carreH))
            End Using

            ' Cercle Or, centré sur le point cliqué
            Dim diametre As Integer = 35
            Dim circleRect As New Rectangle(mClickFeedback.X - diametre \ 2, mClickFeedback.Y - diametre \ 2, diametre, diametre)

            Using brushOr As New SolidBrush(Color.FromArgb(200, 212, 175, 55))
                e.Graphics.FillEllipse(brushOr, circleRect)
            End Using
            Using penBlanc As New Pen(Color.White, 2)
                e.Graphics.DrawEllipse(penBlanc, circleRect)
            End Using
        End If
    End Sub


    ' Gestion du clic : on déclenche le feedback ET le traitement existant
    Private Sub StartFlash(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PicTapis.MouseClick
        ' Dimensions actuelles de la PictureBox
        Dim w As Double = PicTapis.ClientSize.Width
        Dim h As Double = PicTapis.ClientSize.Height


        ' Feedback visuel (carré + disque doré)
        ' Calcul relatif du clic (0 → 1)
        Dim relX As Double = e.X / w
        Dim relY As Double = e.Y / h

        ' Clicks outside the hit band (14%–86% of the width, 1%–99% of the height) do nothing: no
        ' flash and no spin.
        If relX < 0.14 Or relX > 0.86 Or relY < 0.01 Or relY > 0.99 Then
        ElseIf relY < 0.1 Then
            ' Premier cas : la zone du zéro
            mClickFeedback = e.Location
            PicTapis.Invalidate()
            feedbackTimer.Start()
            declencheurs_numeros(0)
        Else
            mClickFeedback = e.Location
            PicTapis.Invalidate()
            feedbackTimer.Start()
            ' Rescales the 0.14–0.86 band to 0–1. For example, relX 0.5 gives (0.5 - 0.14) / 0.72
            ' = 0.5, which is column 2.
            Dim relRect As Double = (relX - 0.14) / 0.72  ' mapping dans [0 ; 1]
            Dim colIndex As Integer = 0

            ' Déterminer la colonne (1,2,3)
            If relRect < 0.333 Then
                colIndex = 1
            ElseIf relRect < 0.666 Then
                colIndex = 2
            Else
                colIndex = 3
            End If

            ' Déterminer la rangée (0…11)
            Dim relY_rect As Double = relY - 0.1
            ' The twelve rows share the 0.88 of the height below the zero band. For example, relY
            ' 0.5 gives 0.4 / 0.0733 = 5.45, so row 5.
            Dim rowHeight As Double = 0.88 / 12
            Dim rowIndex As Integer = CInt(Math.Floor(relY_rect / rowHeight))
            ' The clamp is needed near the bottom edge. relY 0.99 gives 0.89 / 0.0733 = 12.1,
            ' which would be row 12, one past the last row.
            If rowIndex > 11 Then rowIndex = 11
            If rowIndex < 0 Then rowIndex = 0
            ' Extraire le numéro
            lastNumSorti = rowIndex * 3 + colIndex
            declencheurs_numeros(lastNumSorti)
        End If

    End Sub


    ' Fin du flash
    Private Sub StopFlash(ByVal sender As Object, ByVal e As EventArgs) Handles feedbackTimer.Tick
        ' One-shot timer: stopping on the first tick keeps the disc visible for a single interval
        ' (500 ms in the designer).
        feedbackTimer.Stop()
        mClickFeedback = Point.Empty
        PicTapis.Invalidate()
    End Sub

    Private Sub MinNumerosChanges(sender As Object, e As EventArgs) Handles nrcMinNumeros.ValueChanged
        ' Changement du nombre min de declencheurs
        nbDeclenchementDuJeu = Convert.ToInt32(nrcMinNumeros.Value)
    End Sub
    Private Sub LogHistorique(num As Integer)
        ' Any non-zero number that is not in the "Rouge" spot is logged as black.
        Dim couleurName As String = "Noire"
        If num = 0 Then
            couleurName = "Zéro 🍀"
        ElseIf RouletteRules.IsNumberInSpot(num, "Rouge") Then
            couleurName = "Rouge"
        End If

        ' Labels court et long
        Dim shortStr As String = RouletteRules.GetSpotLabel(num, "court")
        Dim longStr As String = RouletteRules.GetSpotLabel(num, "long")

        ' Largeurs fixes
        Dim couleurWidth As Integer = 6

        ' Pads to fixed widths so columns line up, for example "05 | Noire  | ". Longer values are
        ' not cut, so they push later columns right.
        Dim numStr As String = num.ToString.PadLeft(2, "0"c)
        Dim colorPadded As String = couleurName.PadRight(couleurWidth)
        Dim shortPadded As String = shortStr.PadRight(5)

        ' Ligne finale formatée
        Dim entry As String = $"{numStr} | {colorPadded} | {shortPadded} {longStr}"


        ' Insertion en tête, rafraîchissement visuel
        lstHistorique.Items.Insert(0, entry)

    End Sub
    ''' <summary>
    ''' Clears the trigger list, the cumulative stake and the cycle flag together, so the next spin
    ''' starts from an empty state.
    ''' </summary>
    Private Sub RazTableau(sender As Object, e As EventArgs) Handles btnRaz.Click
        ' Reinitialisation liste declencheurs
        RouletteTable._pickedNumbers.Clear()

        ' Reinitialisation de la liste affichant la liste declencheurs
        listBoxAlertes.Items.Clear()

        ' same 
        lblnotification.Text = "RéInitialisation liste , deplacement tout en bas"

        ' RAZ mise 
        miseCumulee = 0
        ' arrêt du jeu en cours 
        jeuEnCours = False
        lblMiseCumulée.Text = "."
    End Sub

    Private Sub MaxNumerosChanges(sender As Object, e As EventArgs) Handles nrcMaxNumeros.ValueChanged
        ' Changement du nombre max de numeros du declencheur
        nbTableauPlein = Convert.ToInt32(nrcMaxNumeros.Value)
    End Sub

    Private Async Sub BtnChargerFichier_Click(
    sender As Object,
    e As EventArgs
) Handles btnChargerFichier.Click

        Using dlg As New OpenFileDialog

            dlg.Title = "Choisir le fichier"
            dlg.Filter = "Text files (*.txt;*.csv)|*.txt;*.csv|All files (*.*)|*.*"

            If dlg.ShowDialog() <> DialogResult.OK Then Return

            ' Pas de second parcours ni de clic sur le tapis pendant les pauses du parcours
            btnChargerFichier.Enabled = False
            PicTapis.Enabled = False
            Try
                Dim content As String = File.ReadAllText(dlg.FileName)

                ' Split sur ; , espaces ou retours ligne
                Dim separators As Char() = {Chr(13), Chr(10), ","c, ";"c, " "c}
                ' RemoveEmptyEntries drops runs of separators. For example, "1,,2" followed by CR
                ' LF and "3" yields 1, 2 and 3. Tokens that fail to parse are skipped and not
                ' counted.
                Dim tokens As String() = content.Split(separators, StringSplitOptions.RemoveEmptyEntries)
                Dim compteurNumeros As Integer = 0

                ' Boucle sur les numéros
                For Each tok As String In tokens

                    Dim n As Integer
                    If Integer.TryParse(tok.Trim(), n) Then
                        lstHistorique.Text = n.ToString()
                        lstHistorique.Visible = True
                        lastNumSorti = n
                        declencheurs_numeros(n)
                        Application.DoEvents()
                        compteurNumeros += 1
                        ' Awaiting rather than sleeping keeps the window responsive between
                        ' replayed spins. tempo is read on each pass, so a change in nrcTempo
                        ' applies from the next number.
                        Await Task.Delay(tempo)  ' par ex. tempo = 500
                    End If
                Next

                ' Fin

                MessageBox.Show(
                    $"Fin du parcours. Vous avez joué sur {compteurNumeros} numéros.",
                    "Information",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Information
                )
            Catch ex As Exception
                MessageBox.Show("Erreur lors du chargement : " & ex.Message, "Erreur", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                btnChargerFichier.Enabled = True
                PicTapis.Enabled = True
            End Try
        End Using

    End Sub

    Private Sub TempoChanges(sender As Object, e As EventArgs) Handles nrcTempo.ValueChanged
        ' Changement de la tempo
        tempo = Convert.ToInt32(nrcTempo.Value)
    End Sub
End Class
End Namespace
