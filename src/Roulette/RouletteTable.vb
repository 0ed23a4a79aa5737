Imports spintarget

Namespace Roulette
Friend Module RouletteTable
    Public _slotBuffer As Integer()
    Public _chipUnit As Decimal = 0.1D
    Public _sessionLimit As Integer = 6
    Public _autoPlay As Boolean = False

    Public _currentSlots As Integer() = {-1}

    Public _pickedNumbers As List(Of Integer) = New List(Of Integer)()

    Public _currentBet As Integer = 1  'Mise courante multiplicatif pour la couverture

    ''' <summary>
    ''' Maps a drawn number from 0 to 36 to a set of slots, then merges them into _pickedNumbers.
    ''' For any other value no case matches, so _currentSlots keeps the previous set and it is
    ''' merged again; numbers already picked are skipped.
    ''' </summary>
    Public Sub SelectSlots(numeroTirage As Integer)


        Select Case (numeroTirage)
            Case 0
                _currentSlots = {0, 26}

            Case 1
                _currentSlots = {3}

            Case 2
                _currentSlots = {12}

            Case 3
                _currentSlots = {27}

            Case 4
                _currentSlots = {0, 7}

            Case 5
                ' Drawing 5 yields an empty set, so nothing is added to the picked numbers for
                ' this draw.
                _currentSlots = New Integer() {}

            Case 6
                _currentSlots = {1, 9}

            Case 7
                _currentSlots = {1, 26}

            Case 8
                _currentSlots = {8}

            Case 9
                _currentSlots = {2, 4}

            Case 10
                _currentSlots = {3}

            Case 11
                _currentSlots = {3, 6}

            Case 12
                _currentSlots = {4, 21, 36}

            Case 13
                _currentSlots = {13, 31, 12}

            Case 14
                _currentSlots = {5, 9}

            Case 15
                _currentSlots = {6, 8}

            Case 16
                _currentSlots = {7}

            Case 17
                _currentSlots = {8}

            Case 18
                _currentSlots = {2, 9, 18}

            Case 19
                _currentSlots = {10, 36}

            Case 20
                _currentSlots = {12}

            Case 21
                _currentSlots = {12, 13, 36}

            Case 22
                _currentSlots = {14, 6}

            Case 23
                _currentSlots = {16, 3, 32}

            Case 24
                _currentSlots = {17}

            Case 25
                _currentSlots = {18}

            Case 26
                _currentSlots = {20}

            Case 27
                _currentSlots = {22, 9}

            Case 28
                _currentSlots = {23}

            Case 29
                _currentSlots = {25}

            Case 30
                _currentSlots = {27}

            Case 31
                _currentSlots = {12, 13, 31}

            Case 32
                _currentSlots = {23, 3}

            Case 33
                _currentSlots = {33}

            Case 34
                _currentSlots = {35, 3}

            Case 35
                _currentSlots = {12}

            Case 36
                _currentSlots = {27}

        End Select

        ' The merge skips negative values (the initial {-1}) and numbers already picked, and stops
        ' adding once Form1.nbTableauPlein numbers are held. For example, with a cap of 3 and two
        ' numbers held, drawing 12 ({4, 21, 36}) adds only 4, provided 4 is not already picked.
        For Each num As Integer In _currentSlots
            If num >= 0 AndAlso Not _pickedNumbers.Contains(num) AndAlso _pickedNumbers.Count < Form1.nbTableauPlein Then
                _pickedNumbers.Add(num)
            End If
        Next


    End Sub

    ''' <summary>
    ''' Returns True and refreshes the notification label with the remaining count only when the
    ''' number was picked. An absent number returns False and leaves the label unchanged.
    ''' </summary>
    Public Function RemoveNumber(num As Integer) As Boolean
        If _pickedNumbers.Contains(num) Then
            _pickedNumbers.Remove(num)
            'Afficher le nombre de couverture en temps réel 
            Form1.lblnotification.Text = "Couverture restante " & _pickedNumbers.Count
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Finds the smallest stake, in steps of the initial miseBase, at which a full-number win pays
    ''' back everything staked. Both loops end only when miseBase is positive and gainPlein exceeds
    ''' nbchipparChance. Example: base 1, 2 chips, 40 already staked, payout 36. At base 1,
    ''' (2+40)/36 = 1.17, so it steps to 2, where (4+40)/72 = 0.61. The net is 72-40-4 = 28, so 2 is
    ''' returned and 4 is added to Form1.miseCumulee.
    ''' </summary>
    Public Function ComputeNextBet(miseBase As Integer, nbchipparChance As Integer, miseDejaCumulee As Integer, gainPlein As Integer) As Integer

        Dim miseIncrement As Integer = miseBase ' Mise initiale = 1
        Dim calculMiseCouverture As Integer

        ' The division is floating-point. The loop runs while this round's stake plus the earlier
        ' stakes would reach the payout of one number.
        While (miseBase * nbchipparChance + miseDejaCumulee) / (miseBase * gainPlein) >= 0.99999
            miseBase = miseBase + miseIncrement 'Mise courante / total chip
        End While

        _currentBet = miseBase

        ' Net gain if a covered number hits: the payout minus earlier stakes minus this round's
        ' stakes. The second loop raises the bet until this gain is at least 1.
        calculMiseCouverture = _currentBet * gainPlein - miseDejaCumulee - (nbchipparChance * _currentBet)

        While calculMiseCouverture < 1
            _currentBet = _currentBet + miseIncrement ' Mise initiale = 1
            calculMiseCouverture = _currentBet * gainPlein - miseDejaCumulee - (nbchipparChance * _currentBet)
        End While

        ' The running total on Form1 is updated here, so callers must not add this round's stake
        ' again.
        Form1.miseCumulee = Form1.miseCumulee + _currentBet * nbchipparChance



        Form1.lblMiseCumulée.Text = Form1.miseCumulee.ToString()
        Return _currentBet

    End Function

End Module
End Namespace
