Imports System.IO
Imports System.Reflection
Imports spintarget
Imports Roulette

Public Class TableTests

    ''' <summary>
    ''' Returns the alert list's trigger numbers in their display order.
    ''' </summary>
    Private Shared Function Listed(f As Form1) As Integer()
        Return f.listBoxAlertes.Items.Cast(Of Integer).ToArray()
    End Function

    <Fact>
    Public Sub Start_makes_the_default_Form1_the_main_form()
        Dim app As New My.MyApplication()
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        ' Calls the generated startup method by reflection to show that the form Form1Behind
        ' prepares is the form the application would show.
        GetType(My.MyApplication).GetMethod("OnCreateMainForm", flags).Invoke(app, Nothing)
        Assert.Same(My.MyProject.Forms.Form1, GetType(My.MyApplication).GetProperty("MainForm", flags).GetValue(app))
    End Sub

    <Fact>
    Public Sub Click_on_the_table_flashes_for_one_tick_and_plays_the_number()
        Dim f As Form1 = Form1Behind()
        Dim size As Size = f.PicTapis.ClientSize
        ' Paints the table into an off-screen bitmap through OnPaint and samples one pixel, so the
        ' test can see the click flash.
        Dim paintedAt = Function(at As Point) As Color
                            Using picture As New Bitmap(size.Width, size.Height), g As Graphics = Graphics.FromImage(picture)
                                Raise(f.PicTapis, "OnPaint", New PaintEventArgs(g, New Rectangle(Point.Empty, size)))
                                Return picture.GetPixel(at.X, at.Y)
                            End Using
                        End Function

        ' The expected numbers in these tests fit number = 3 × row + column, so row 5, column 2
        ' gives 17.
        ClickTable(f, 0.5, 0.5)   ' column 2, row 5
        Dim spot As Point = FieldOf(Of Point)(f, "mClickFeedback")
        Assert.Equal(New Point(CInt(size.Width * 0.5), CInt(size.Height * 0.5)), spot)
        Assert.StartsWith("17 |", CStr(f.lstHistorique.Items(0)))
        Dim gold As Color = paintedAt(spot)
        Assert.True(gold.R > 150 AndAlso gold.B < 100, gold.ToString())

        ' The feedback timer only ticks while messages are pumped, so the test waits here until it
        ' has switched itself off.
        Assert.True(PumpUntil(Function() Not f.feedbackTimer.Enabled, 2000))
        Assert.Equal(Point.Empty, FieldOf(Of Point)(f, "mClickFeedback"))
        Assert.True(paintedAt(spot).R < 100)
    End Sub

    <Fact>
    Public Sub Click_mapping_at_the_edges_of_the_hit_band()
        Dim f As Form1 = Form1Behind()
        ClickTable(f, 0.1, 0.5)     ' left of the band
        ClickTable(f, 0.5, 0.005)   ' above the band
        Assert.Empty(f.lstHistorique.Items)
        Assert.Equal(Point.Empty, FieldOf(Of Point)(f, "mClickFeedback"))

        ClickTable(f, 0.5, 0.05)    ' zero band
        ClickTable(f, 0.19, 0.99)   ' bottom edge: row 11, column 1
        ClickTable(f, 0.85, 0.11)   ' row 0, column 3
        ' History lists the newest number first, so the three clicks read in reverse order: 0.85,
        ' 0.11 gives 03, then 34, then the zero band's 00.
        Assert.Equal({"03", "34", "00"}, f.lstHistorique.Items.Cast(Of String).Select(Function(line) line.Substring(0, 2)))
    End Sub

    <Fact>
    Public Sub Spins_fill_the_triggers_start_a_cycle_raise_the_stake_and_win()
        Dim f As Form1 = Form1Behind()
        ' Raises the cap above the default 6, so the trigger list can grow past six numbers.
        f.nrcMaxNumeros.Value = 12

        Play(f, 5)    ' a 5 has no trigger numbers
        Assert.Empty(Listed(f))

        Play(f, 12)
        Assert.Equal({4, 21, 36}, Listed(f))
        Assert.False(f.jeuEnCours)

        ' 4, 21, 36 plus 13, 31, 12 make six triggers, the minimum, and 6 × 1 gives the stake of
        ' 6.
        Play(f, 13)   ' six triggers: the cycle starts with a stake of 1 on each
        Assert.Equal({4, 21, 36, 13, 31, 12}, Listed(f))
        Assert.True(f.jeuEnCours)
        Assert.Equal("6", f.lblMiseCumulée.Text)

        ' The cumulative stake grows from 6 by seven stakes of 1 to 13.
        Play(f, 19)   ' a loss adds 10 and stakes 1 on seven numbers
        Assert.Equal({4, 21, 36, 13, 31, 12, 10}, Listed(f))
        Assert.Equal("13", f.lblMiseCumulée.Text)

        Play(f, 21)   ' a win
        Assert.Equal({"JACKPOT"}, Boxes)
        ' The winning 21 leaves the list, and six triggers still meet the minimum, so the cycle
        ' goes on with the stake back at 6.
        Assert.Equal({4, 36, 13, 31, 12, 10}, Listed(f))
        Assert.True(f.jeuEnCours)
        Assert.Equal(6, Form1.miseCumulee)
    End Sub

    <Fact>
    Public Sub A_win_below_the_min_count_ends_the_cycle()
        Dim f As Form1 = Form1Behind()
        ' The 5 comes after the cycle has started, so it is a loss: 6 + 6 = 12.
        Play(f, 12, 13, 5)
        Assert.Equal("12", f.lblMiseCumulée.Text)

        Play(f, 21)
        Assert.Equal({"JACKPOT"}, Boxes)
        ' Five triggers remain after the win, below the minimum of 6, so the cycle ends and its
        ' stake and label are reset.
        Assert.Equal({4, 36, 13, 31, 12}, Listed(f))
        Assert.False(f.jeuEnCours)
        Assert.Equal(0, Form1.miseCumulee)
        Assert.Equal(".", f.lblMiseCumulée.Text)
        Assert.Equal("En attente de déclencheur ...", f.lblnotification.Text)
    End Sub

    <Fact>
    Public Sub ComputeNextBet_raises_the_stake_until_a_win_covers_the_cumulative_stake()
        Dim f As Form1 = Form1Behind()
        Assert.Equal(1, RouletteTable.ComputeNextBet(1, 6, 0, 36))
        Assert.Equal(6, Form1.miseCumulee)
        ' With 40 passed in, a stake of 1 on six numbers makes 46 against a win of 36, so the bet
        ' rises to 2, which gives 72 against 52; miseCumulee grows from the previous 6 by 2 × 6 to
        ' 18.
        Assert.Equal(2, RouletteTable.ComputeNextBet(1, 6, 40, 36))   ' 1 a number would win 36 for 46 staked
        Assert.Equal(18, Form1.miseCumulee)
        Assert.Equal("18", f.lblMiseCumulée.Text)
    End Sub

    <Fact>
    Public Sub History_line_shows_number_colour_and_dozen()
        Dim f As Form1 = Form1Behind()
        Play(f, 0, 2, 14, 36)
        ' Numbers are padded to two digits, and zero has no dozen, so its dozen column is blank.
        Assert.Equal({"36 | Rouge  | D12   Dernière douzaine",
                      "14 | Rouge  | M12   Moyenne douzaine",
                      "02 | Noire  | P12   Première douzaine",
                      "00 | Zéro 🍀 |       "}, f.lstHistorique.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub Spots_of_the_table()
        Assert.True(RouletteRules.IsNumberInSpot(1, "Rouge"))
        Assert.False(RouletteRules.IsNumberInSpot(0, "Rouge"))
        Assert.True(RouletteRules.IsNumberInSpot(24, "M12"))
        Assert.False(RouletteRules.IsNumberInSpot(25, "M12"))
        ' A spot name the rules do not know is never matched.
        Assert.False(RouletteRules.IsNumberInSpot(5, "Vert"))
        Assert.Equal("", RouletteRules.GetSpotLabel(0, "long"))
    End Sub

    <Fact>
    Public Sub RAZ_clears_the_triggers_the_stake_and_the_cycle()
        Dim f As Form1 = Form1Behind()
        Play(f, 12, 13)
        Raise(f.btnRaz, "OnClick", EventArgs.Empty)
        Assert.Empty(RouletteTable._pickedNumbers)
        Assert.Empty(f.listBoxAlertes.Items)
        Assert.Equal(0, Form1.miseCumulee)
        Assert.Equal(".", f.lblMiseCumulée.Text)
        Assert.False(f.jeuEnCours)
    End Sub

    <Fact>
    Public Sub Min_and_max_settings_apply_from_the_next_spin()
        Dim f As Form1 = Form1Behind()
        f.nrcMinNumeros.Value = 2
        f.nrcMaxNumeros.Value = 2
        ' Of the three triggers for 12, only two are kept under the cap of 2, and these two
        ' already reach the minimum, so the cycle starts.
        Play(f, 12)
        Assert.Equal({4, 21}, Listed(f))
        Assert.True(f.jeuEnCours)
    End Sub

    <Fact>
    Public Sub Replay_of_a_file_plays_each_number_with_the_tempo()
        Dim f As Form1 = Form1Behind()
        f.nrcTempo.Value = 200
        Dim numbers As String = Path.GetTempFileName()
        ' Commas, semicolons, spaces and line breaks all separate numbers here; the empty entry
        ' and the "x" are skipped, so 1, 2, 3 and 4 are played.
        File.WriteAllText(numbers, "1,,2" & vbCrLf & "x;3 4")
        ' The closer types this path into the open-file dialog and clicks Open.
        FileToOpen = numbers
        Raise(f.btnChargerFichier, "OnClick", EventArgs.Empty)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Assert.True(PumpUntil(Function() Boxes.Contains("Information"), 10000))
        ' Four numbers 200 ms apart take at least three gaps, which is why the lower bound is 600
        ' ms.
        Assert.InRange(watch.ElapsedMilliseconds, 600, 5000)
        Assert.Equal({"04", "03", "02", "01"}, f.lstHistorique.Items.Cast(Of String).Select(Function(line) line.Substring(0, 2)))
        Assert.Equal({3, 12, 27, 0, 7}, Listed(f))
        File.Delete(numbers)
    End Sub
End Class
