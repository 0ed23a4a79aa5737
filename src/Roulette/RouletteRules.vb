Namespace Roulette
Friend Module RouletteRules

    Public _numerosRouges As Integer() = {1, 3, 5, 7, 9, 12, 14, 16, 18, 19, 21, 23, 25, 27, 30, 32, 34, 36}

    ' Douzaines : libellé court, libellé long
    Public _douzaines As String(,) = {{"P12", "Première douzaine"}, {"M12", "Moyenne douzaine"}, {"D12", "Dernière douzaine"}}

    ''' <summary>
    ''' Indique si le numéro appartient au spot nommé du tapis ("Rouge", "P12", "M12", "D12").
    ''' Un spot inconnu répond False.
    ''' </summary>
    Public Function IsNumberInSpot(num As Integer, spot As String) As Boolean

        Select Case (spot)
            Case "Rouge"
                Return _numerosRouges.Contains(num)

            Case "P12"
                Return num >= 1 AndAlso num <= 12

            Case "M12"
                Return num >= 13 AndAlso num <= 24

            Case "D12"
                Return num >= 25 AndAlso num <= 36

        End Select

        Return False
    End Function

    ''' <summary>
    ''' Libellé de la douzaine du numéro : "court" (P12, M12, D12) ou "long". Le zéro n'en a pas.
    ''' </summary>
    Public Function GetSpotLabel(num As Integer, format As String) As String
        For i As Integer = 0 To 2
            If IsNumberInSpot(num, _douzaines(i, 0)) Then
                If format = "long" Then Return _douzaines(i, 1)
                Return _douzaines(i, 0)
            End If
        Next
        Return String.Empty
    End Function

End Module
End Namespace
