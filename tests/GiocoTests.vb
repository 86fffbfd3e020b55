''' <summary>
''' The jobs of a game, played through the form's menu, keys and timer, and the board rules they
''' rest on.
''' </summary>
Public Class GiocoTests

    <Fact> Public Sub NewGameFromTheMenu()
        Using f As New frmTetris
            f.mnuNuova.PerformClick()
            Dim area = PartitaDi(f).AreaGioco
            Dim g = Griglia(area)
            ' A new game from the menu gives a board of 20 rows, each 10 characters wide, holding
            ' only the four X cells of the current piece.
            Assert.Equal(20, g.Length)
            Assert.All(g, Sub(r) Assert.Equal(10, r.Length))
            Assert.Equal(4, String.Concat(g).Count(Function(ch) ch = "X"c))
            ' The new piece starts at row 0, column 3, the same spot the other tests give
            ' MettiPezzo.
            Assert.Equal(0, Pezzo(area).Riga)
            Assert.Equal(3, Pezzo(area).Colonna)
            ' Every piece fills cell (0, 1) of its shape, drawn in the preview at (390, 240).
            Using bmp As New Bitmap(500, 500), gr = Graphics.FromImage(bmp)
                PartitaDi(f).Disegna(gr)
                Assert.NotEqual(0, bmp.GetPixel(400, 250).A)
            End Using
            Assert.Equal({"1", "0", "0"}, {f.lblLivello.Text, f.lblPunteggio.Text, f.lblRighe.Text})
            ' The tick interval is 1400 ms at level 1; the tests below expect 1300 ms at level 2
            ' and 100 ms at level 15.
            Assert.Equal(1400, f.tmrTetris.Interval)
            Assert.True(f.tmrTetris.Enabled)
        End Using
    End Sub

    <Fact> Public Sub ArrowsMoveThePieceOneColumn()
        Using f As New frmTetris
            f.mnuNuova.PerformClick()
            Dim b = MettiPezzo(PartitaDi(f).AreaGioco, TipoDiBlocco.T, 0, 3)
            Premi(f, Keys.Left)
            Assert.Equal(2, b.Colonna)
            Premi(f, Keys.Right)
            ' Right and NumPad6 both move right, so column 2 becomes 3 and then 4; NumPad4 then
            ' moves it back to 3.
            Premi(f, Keys.NumPad6)
            Assert.Equal(4, b.Colonna)
            Premi(f, Keys.NumPad4)
            ' In rotation 0 at column 3, the T fills columns 3 to 5 of row 0.
            Assert.Equal("000XXX0000", Griglia(PartitaDi(f).AreaGioco)(0))
        End Using
    End Sub

    <Fact> Public Sub WallsAndSettledBlocksStopMoves()
        Dim area = New partita(1, 20, 10).AreaGioco
        MettiPezzo(area, TipoDiBlocco.Quadrato, 0, 3)
        For i = 1 To 5
            area.ScorriBlocco(TipoDiScorrimento.Sinistra)
        Next
        ' The square drawn at column 3 fills columns 4 and 5, so four moves reach the wall and the
        ' fifth is refused.
        Assert.Equal("XX00000000", Griglia(area)(0))
        ' ScorriBlocco returns 1 when a sideways move is refused.
        Assert.Equal(1, area.ScorriBlocco(TipoDiScorrimento.Sinistra))
        For i = 1 To 9
            area.ScorriBlocco(TipoDiScorrimento.Destra)
        Next
        Assert.Equal("00000000XX", Griglia(area)(0))
        Assert.Equal(1, area.ScorriBlocco(TipoDiScorrimento.Destra))
        Riempi(area, 1, 7)
        Riempi(area, 2, 8)
        ' Moving left would put the square's lower cell on the block settled at row 1, column 7.
        Assert.Equal(1, area.ScorriBlocco(TipoDiScorrimento.Sinistra))
        ' A blocked drop returns 2 and leaves the piece where it is; row 0 still shows X, not 1,
        ' so ScorriBlocco does not settle it.
        Assert.Equal(2, area.ScorriBlocco(TipoDiScorrimento.Basso))
        Assert.Equal("00000000XX", Griglia(area)(0))
        MettiPezzo(area, TipoDiBlocco.Quadrato, 18, 3)
        ' At row 18 the square fills rows 18 and 19, so dropping it would reach row 20, which is
        ' off the board.
        Assert.Equal(2, area.ScorriBlocco(TipoDiScorrimento.Basso))
    End Sub

    <Fact> Public Sub UpTurnsThePieceAQuarter()
        Using f As New frmTetris
            f.mnuNuova.PerformClick()
            Dim b = MettiPezzo(PartitaDi(f).AreaGioco, TipoDiBlocco.T, 0, 3)
            Premi(f, Keys.Up)
            Assert.Equal(1, b.Rotazione)
            ' Rotation 1 turns the T so that it points left, using rows 0 to 2.
            Assert.Equal({"00000X0000", "0000XX0000", "00000X0000"}, Griglia(PartitaDi(f).AreaGioco).Take(3))
            Premi(f, Keys.NumPad8)
            Assert.Equal(2, b.Rotazione)
        End Using
    End Sub

    <Fact> Public Sub RotationIsRefusedOffTheBoardOrOnSettledBlocks()
        Dim area = New partita(1, 20, 10).AreaGioco
        ' Upright in column 7: lying flat it would reach column 10.
        Dim b = MettiPezzo(area, TipoDiBlocco.Linea, 0, 7, 3)
        ' RuotaBlocco returns 1 when a turn is refused, and the rotation is kept.
        Assert.Equal(1, area.RuotaBlocco())
        Assert.Equal(3, b.Rotazione)
        ' Flat in row 17: upright it would reach row 20.
        MettiPezzo(area, TipoDiBlocco.Linea, 17, 3)
        Assert.Equal(1, area.RuotaBlocco())
        b = MettiPezzo(area, TipoDiBlocco.T, 0, 3)
        ' Rotation 1 would need row 2, column 5 (see UpTurnsThePieceAQuarter), which is now
        ' settled.
        Riempi(area, 2, 5)
        Assert.Equal(1, area.RuotaBlocco())
        Assert.Equal(0, b.Rotazione)
        Assert.Equal("000XXX0000", Griglia(area)(0))
    End Sub

    <Fact> Public Sub DownAndTimerDropOneRow()
        Using f As New frmTetris
            f.mnuNuova.PerformClick()
            Dim b = MettiPezzo(PartitaDi(f).AreaGioco, TipoDiBlocco.T, 0, 3)
            Premi(f, Keys.Down)
            Assert.Equal(1, b.Riga)
            ' Punteggio and Livello are read through the class, so they are shared state; the
            ' menu's new game resets the score to 0.
            Assert.Equal(1, partita.Punteggio)
            Premi(f, Keys.NumPad2)
            Scatta(f)
            Assert.Equal(3, b.Riga)
            ' The timer tick drops the piece like the Down key does, and scores the same one
            ' point: 2 becomes 3.
            Assert.Equal(3, partita.Punteggio)
        End Using
    End Sub

    <Fact> Public Sub APieceThatCannotDropSettlesAndThePreviewComesIn()
        Dim p As New partita(1, 20, 10)
        partita.Livello = 3
        MettiPezzo(p.AreaGioco, TipoDiBlocco.Quadrato, 18, 3)
        Dim prossimo = Campo(p.AreaGioco, "moProssimoBlocco")
        p.Tasto(TipoDiTasto.Basso)
        ' The square that cannot drop settles into 1 cells in columns 4 and 5.
        Assert.Equal({"0000110000", "0000110000"}, Griglia(p.AreaGioco).Skip(18))
        ' At level 3, the Down press gives 3 and the settling gives 30.
        Assert.Equal(3 + 30, partita.Punteggio)
        ' The preview piece becomes the current one, and a new preview is made.
        Assert.Same(prossimo, Pezzo(p.AreaGioco))
        Assert.NotSame(prossimo, Campo(p.AreaGioco, "moProssimoBlocco"))
    End Sub

    <Fact> Public Sub FullRowsGoAndTheRowsAboveMoveDown()
        Using f As New frmTetris
            f.mnuNuova.PerformClick()
            Dim area = PartitaDi(f).AreaGioco
            MettiPezzo(area, TipoDiBlocco.Quadrato, 18, 3)
            Riempi(area, 18, 0, 1, 2, 3, 6, 7, 8, 9)
            Riempi(area, 19, 0, 1, 2, 3, 6, 7, 8, 9)
            Riempi(area, 17, 0)
            Premi(f, Keys.Down)
            ' Both full rows go, and the block from row 17 drops two rows to row 19.
            Assert.Equal({"0000000000", "1000000000"}, Griglia(area).Skip(18))
            Assert.Equal(2, area.RigheEliminate)
            Assert.Equal(1 + 10 + 2 * 100, partita.Punteggio)
            Scatta(f)
            ' The row count on the label is checked after a tick.
            Assert.Equal("2", f.lblRighe.Text)
        End Using
    End Sub

    ' A new game from the menu that has cleared righeGia rows at the given level clears one more.
    Private Sub CompletaUnaRiga(ByVal f As frmTetris, ByVal righeGia As Integer, ByVal livello As Integer)
        f.mnuNuova.PerformClick()
        Dim area = PartitaDi(f).AreaGioco
        ' Starting from righeGia, the one row that clears makes the total righeGia + 1.
        area.RigheEliminate = righeGia
        partita.Livello = livello
        MettiPezzo(area, TipoDiBlocco.Quadrato, 18, 3)
        Riempi(area, 19, 0, 1, 2, 3, 6, 7, 8, 9)
        Premi(f, Keys.Down)
    End Sub

    <Fact> Public Sub TheTenthRowRaisesTheLevelAndShortensTheTimer()
        Using f As New frmTetris
            CompletaUnaRiga(f, 9, 1)
            ' Nine cleared rows plus one gives 10, which raises the level from 1 to 2.
            Assert.Equal("2", f.lblLivello.Text)
            Assert.Equal(1300, f.tmrTetris.Interval)
            Assert.True(f.tmrTetris.Enabled)
            ' Only one row clears here, at the raised level, yet the score is the same 211 as the
            ' two rows at level 1.
            Assert.Equal(1 + 10 + 2 * 100, partita.Punteggio)
        End Using
    End Sub

    <Fact> Public Sub FromLevelFifteenTheTimerStaysAt100Ms()
        Using f As New frmTetris
            ' 139 + 1 gives 140 rows, which moves the game from level 14 to 15.
            CompletaUnaRiga(f, 139, 14)
            Assert.Equal("15", f.lblLivello.Text)
            Assert.Equal(100, f.tmrTetris.Interval)
        End Using
    End Sub

    <Fact> Public Sub PTogglesPauseAndFreezesTheGame()
        Using f As New frmTetris
            f.mnuNuova.PerformClick()
            Dim b = MettiPezzo(PartitaDi(f).AreaGioco, TipoDiBlocco.T, 0, 3)
            Premi(f, Keys.P)
            Premi(f, Keys.Left)
            Premi(f, Keys.Down)
            Premi(f, Keys.Up)
            Scatta(f)
            Assert.Equal("PAUSA", f.lblPausa.Text)
            ' While paused, the moves, the rotation and the tick all leave the piece and the score
            ' unchanged.
            Assert.Equal({0, 3, 0, 0}, {b.Riga, b.Colonna, b.Rotazione, partita.Punteggio})
            Premi(f, Keys.P)
            Scatta(f)
            Assert.Equal("", f.lblPausa.Text)
            ' After the second P, the tick works again and drops the piece one row.
            Assert.Equal(1, b.Riga)
        End Using
    End Sub

    <Fact> Public Sub ANewPieceOnSettledBlocksEndsTheGame()
        Dim p As New partita(1, 20, 10)
        Dim fini As Integer
        AddHandler p.GameOver, Sub() fini += 1
        MettiPezzo(p.AreaGioco, TipoDiBlocco.Quadrato, 0, 3)
        ' The block at row 2 stops the square, so Down settles it in rows 0 and 1.
        Riempi(p.AreaGioco, 2, 4)
        ' The next piece comes in at row 0, column 3; its cell (0, 1) lands on the settled square
        ' at (0, 4), so the game ends.
        p.Tasto(TipoDiTasto.Basso)
        Assert.Equal(1, fini)
        ' Once the game is over, keys change nothing and the game does not end twice.
        Dim punti = partita.Punteggio
        Dim prima = p.AreaGioco.DisegnaAreaDiGioco()
        p.Tasto(TipoDiTasto.Basso)
        p.Tasto(TipoDiTasto.Sinistra)
        Assert.Equal(1, fini)
        Assert.Equal(punti, partita.Punteggio)
        Assert.Equal(prima, p.AreaGioco.DisegnaAreaDiGioco())
    End Sub

    <Fact> Public Sub TheBoardAsText()
        Dim area = New partita(1, 20, 10).AreaGioco
        MettiPezzo(area, TipoDiBlocco.Quadrato, 0, 3)
        Riempi(area, 19, 0)
        Dim s = area.DisegnaAreaDiGioco()
        Assert.StartsWith("0000XX0000" & vbCrLf & "0000XX0000" & vbCrLf & "0000000000" & vbCrLf, s)
        Assert.EndsWith("0000000000" & vbCrLf & "1000000000" & vbCrLf, s)
        ' Each of the 20 rows is 10 characters plus vbCrLf, making 12 characters a row, and the
        ' last row ends with a newline too.
        Assert.Equal(20 * 12, s.Length)
    End Sub

End Class
