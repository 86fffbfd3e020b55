' Keeps the playing field as a list of rows of cells, each cell empty, settled or part of the
' falling piece, and spawns, moves, rotates, settles and clears pieces on it. PosizionaNuovoBlocco
' places the current piece and picks the next one. ScorriBlocco and RuotaBlocco first test the
' target cells and, if they are free, erase the piece with PulisciPezzoCorrente, change its
' position or rotation, then repaint it with AggiornaAreaDiGioco. After a downward move fails, the
' caller settles the piece with ConsolidaPezzoCorrente and calls ControllaRigheComplete before the
' next spawn. Each change raises Ridisegna with the screen rectangle to repaint, held in the
' shared mRegion field.
Option Explicit On 
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Public Class AreaDiGioco

    Public Event Ridisegna(ByVal region As Region)
    Public Event CambioLivello()

    Private mRighe As Integer
    Private mColonne As Integer
    ''' <summary>
    ''' Rows of riga objects, index 0 at the top; row i is drawn at Y = 20 * (i + 1).
    ''' </summary>
    Private mColRighe As New ArrayList
    ''' <summary>
    ''' Text buffer rebuilt from empty on each DisegnaAreaDiGioco call.
    ''' </summary>
    Private mStringaAreaDiGioco As String
    Private moBloccoInGioco As BloccoInGioco
    Private moProssimoBlocco As BloccoInGioco
    Private mPosizionePartenzaBlocco As Integer
    Private mRotazioneBloccoCorrente As Integer
    ''' <summary>
    ''' Count of cleared rows; each multiple of 10 raises the level in ControllaRigheComplete.
    ''' </summary>
    Private mRigheEliminate As Integer
    ''' <summary>
    ''' Region passed with Ridisegna; every method disposes the previous one before creating the
    ''' next.
    ''' </summary>
    Private mRegion As Region

    ''' <summary>
    ''' Draws the board outline with 20-pixel cells starting at (20, 20), then every row, then the
    ''' next-piece preview at (350, 220); moProssimoBlocco must already be set, so
    ''' PosizionaNuovoBlocco has to run before the first paint.
    ''' </summary>
    Public Sub Disegna(ByRef graph As Graphics)
        graph.DrawRectangle( _
                             Pens.Black, 20, 20, mColonne * 20, mRighe * 20 _
                         )
        Dim i As Integer, r As riga
        For i = 0 To mColRighe.Count - 1
            r = mColRighe(i)
            If Not r Is Nothing Then
                r.Disegna(graph)
            End If
        Next
        moProssimoBlocco.Disegna(graph, 350, 220)
    End Sub
    Public Sub New(ByVal righe As Integer, ByVal colonne As Integer)
        Dim i As Integer, r As riga
        mRighe = righe
        mColonne = colonne
        For i = 0 To mRighe - 1
            ' Row numbers passed here start at 1, so the top row sits one cell below the origin,
            ' inside the outline drawn by Disegna.
            r = New riga(mColonne, i + 1)
            mColRighe.Add(r)
        Next
        moBloccoInGioco = Nothing
        moProssimoBlocco = Nothing
        mRegion = New Region(New Rectangle(20, 20, mColonne * 20, mRighe * 20))
        mRigheEliminate = 0
    End Sub

    Public Property RigheEliminate() As Integer
        Get
            Return mRigheEliminate
        End Get
        Set(ByVal Value As Integer)
            mRigheEliminate = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns 1 when the new piece overlaps a settled cell, which the caller treats as game over;
    ''' otherwise the function ends without Return and yields the Integer default 0.
    ''' </summary>
    Public Function PosizionaNuovoBlocco() As Integer
        Dim vCurVal As Integer, cnt As Integer
        Dim rnd As Random
        ' Only the first spawn draws the current piece at random; later spawns promote the preview
        ' piece.
        If moBloccoInGioco Is Nothing Then
            rnd = New Random(DateTime.Now.Millisecond)
            Select Case rnd.Next(1, 8)
                Case 1
                    moBloccoInGioco = New BloccoInGioco(TipoDiBlocco.Quadrato, 0)
                Case 2
                    moBloccoInGioco = New BloccoInGioco(TipoDiBlocco.LSinistra, 0)
                Case 3
                    moBloccoInGioco = New BloccoInGioco(TipoDiBlocco.ZigZagSinistra, 0)
                Case 4
                    moBloccoInGioco = New BloccoInGioco(TipoDiBlocco.Linea, 0)
                Case 5
                    moBloccoInGioco = New BloccoInGioco(TipoDiBlocco.LDestra, 0)
                Case 6
                    moBloccoInGioco = New BloccoInGioco(TipoDiBlocco.ZigZagDestra, 0)
                Case 7
                    moBloccoInGioco = New BloccoInGioco(TipoDiBlocco.T, 0)
            End Select
        Else
            moBloccoInGioco = moProssimoBlocco
        End If

        ' rnd is still Nothing when the preview branch ran, so a generator is made here; Next(1,
        ' 8) yields 1 through 7, one value per piece type.
        If rnd Is Nothing Then rnd = New Random(DateTime.Now.Millisecond)
        Select Case rnd.Next(1, 8)
            Case 1
                moProssimoBlocco = New BloccoInGioco(TipoDiBlocco.Quadrato, 0)
            Case 2
                moProssimoBlocco = New BloccoInGioco(TipoDiBlocco.LSinistra, 0)
            Case 3
                moProssimoBlocco = New BloccoInGioco(TipoDiBlocco.ZigZagSinistra, 0)
            Case 4
                moProssimoBlocco = New BloccoInGioco(TipoDiBlocco.Linea, 0)
            Case 5
                moProssimoBlocco = New BloccoInGioco(TipoDiBlocco.LDestra, 0)
            Case 6
                moProssimoBlocco = New BloccoInGioco(TipoDiBlocco.ZigZagDestra, 0)
            Case 7
                moProssimoBlocco = New BloccoInGioco(TipoDiBlocco.T, 0)
        End Select
        ' The floating division is rounded on assignment to Integer: with 10 columns the piece's
        ' 4x4 grid starts at column 5 - 2 = 3, roughly centred.
        mPosizionePartenzaBlocco = mColonne / 2 - 2
        moBloccoInGioco.Riga = 0
        moBloccoInGioco.Colonna = mPosizionePartenzaBlocco
        mRotazioneBloccoCorrente = 0
        ' Only cells already Pieno block the spawn; the shape is tested over rows 0 to 3 at the
        ' start column.
        vCurVal = moBloccoInGioco.Riga
        For cnt = 0 To 3
            For c As Integer = 0 To 3
                If moBloccoInGioco.FormaBlocco(mRotazioneBloccoCorrente, cnt, c) = 1 Then
                    If DirectCast(mColRighe(vCurVal + cnt), riga)(moBloccoInGioco.Colonna + c).StatoBlocco = StatoDelBlocco.Pieno Then
                        Return 1
                    End If
                End If
            Next
        Next

        ' se arriviamo a questo punto vuol dire che possiamo inserire il blocco

        Me.AggiornaAreaDiGioco()

        mRegion.Dispose()
        ' Repaints the top four rows (80 pixels), where the new piece appears, then the preview
        ' area.
        mRegion = New Region(New Rectangle(20, 20, (mColonne + 1) * 20, 80))
        RaiseEvent Ridisegna(mRegion)

        mRegion.Dispose()
        mRegion = New Region(New Rectangle(350, 220, 450, 320))
        RaiseEvent Ridisegna(mRegion)
    End Function
    ''' <summary>
    ''' Returns 1 when a sideways move is blocked and 2 when a downward move is blocked, so the
    ''' caller can tell a landing from a wall hit; a successful move falls through to the Integer
    ''' default 0. Cells in PezzoCorrente state belong to the piece itself and never block it.
    ''' </summary>
    Public Function ScorriBlocco(ByVal d As TipoDiScorrimento) As Integer
        Dim cnt As Integer, count As Integer, vCurVal As Integer, vOffset As Integer, hOffset As Integer, errCode As Integer
        vCurVal = moBloccoInGioco.Riga
        vOffset = 0
        hOffset = 0
        Select Case d
            Case TipoDiScorrimento.Destra
                hOffset = 1
                errCode = 1
            Case TipoDiScorrimento.Sinistra
                hOffset = -1
                errCode = 1
            Case TipoDiScorrimento.Basso
                vOffset = 1
                errCode = 2
        End Select
        For cnt = 0 To 3
            For count = 0 To 3
                If moBloccoInGioco.FormaBlocco(moBloccoInGioco.Rotazione, cnt, count) = 1 Then

                    ' Each filled cell of the shape is tested at its shifted spot: below the last
                    ' row, outside the columns, or on a settled cell. Example: at Riga 17 in a
                    ' 20-row field, a filled cell in shape row 2 moved down would land on row 20,
                    ' so 2 is returned.
                    If vCurVal + cnt + vOffset > mRighe - 1 Then
                        Return errCode
                    ElseIf moBloccoInGioco.Colonna + count + hOffset > mColonne - 1 Or moBloccoInGioco.Colonna + count + hOffset < 0 Then
                        Return errCode
                    ElseIf DirectCast(mColRighe(vCurVal + cnt + vOffset), riga)(moBloccoInGioco.Colonna + count + hOffset).StatoBlocco = StatoDelBlocco.Pieno Then
                        Return errCode
                    End If
                End If
            Next
        Next

        'bisogna cancellare prima della modifica delle coordinate perchè la funzione 
        'di modifica probabilmente cambia la ubicazione dell'array e quindi andiamo 
        'a lavorare sull'elemento sbagliato dell'array.

        Me.PulisciPezzoCorrente()

        ' Left is -1 column and right +1; down adds 1 row.
        moBloccoInGioco.Colonna += hOffset
        moBloccoInGioco.Riga += vOffset

        Me.AggiornaAreaDiGioco()

        mRegion.Dispose()
        ' Repaints the whole board, one cell wider and taller than the field.
        mRegion = New Region(New Rectangle(20, 20, (mColonne + 1) * 20, (mRighe + 1) * 20))
        RaiseEvent Ridisegna(mRegion)

    End Function
    ''' <summary>
    ''' Turns the piece's cells back to empty grey using the current Riga, Colonna and Rotazione, so
    ''' it must run before any of them change. The outer loop acts only on the pass equal to Riga,
    ''' then touches rows Riga to Riga + 3.
    ''' </summary>
    Public Sub PulisciPezzoCorrente()
        Dim cnt As Integer, count As Integer, i As Integer
        For i = 0 To mRighe - 1
            If i = moBloccoInGioco.Riga Then
                For cnt = 0 To 3
                    For count = 0 To 3
                        If moBloccoInGioco.FormaBlocco(moBloccoInGioco.Rotazione, cnt, count) = 1 Then
                            DirectCast(mColRighe(i + cnt), riga)(moBloccoInGioco.Colonna + count).StatoBlocco = StatoDelBlocco.Vuoto
                            DirectCast(mColRighe(i + cnt), riga)(moBloccoInGioco.Colonna + count).ColoreBlocco = Color.Gray
                        End If
                    Next
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Marks the piece's cells as settled in the piece colour; from then on they block later pieces
    ''' and count toward full rows.
    ''' </summary>
    Public Sub ConsolidaPezzoCorrente()
        Dim cnt As Integer, count As Integer, i As Integer
        For i = 0 To mRighe - 1
            If i = moBloccoInGioco.Riga Then
                For cnt = 0 To 3
                    For count = 0 To 3
                        If moBloccoInGioco.FormaBlocco(moBloccoInGioco.Rotazione, cnt, count) = 1 Then
                            DirectCast(mColRighe(i + cnt), riga)(moBloccoInGioco.Colonna + count).StatoBlocco = StatoDelBlocco.Pieno
                            DirectCast(mColRighe(i + cnt), riga)(moBloccoInGioco.Colonna + count).ColoreBlocco = moBloccoInGioco.Colore
                        End If
                    Next
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Paints the piece at its current position as PezzoCorrente cells, which the collision tests
    ''' skip.
    ''' </summary>
    Public Sub AggiornaAreaDiGioco()
        Dim cnt As Integer, count As Integer, i As Integer
        For i = 0 To mRighe - 1
            If i = moBloccoInGioco.Riga Then
                For cnt = 0 To 3
                    For count = 0 To 3
                        If moBloccoInGioco.FormaBlocco(moBloccoInGioco.Rotazione, cnt, count) = 1 Then
                            DirectCast(mColRighe(i + cnt), riga)(moBloccoInGioco.Colonna + count).StatoBlocco = StatoDelBlocco.PezzoCorrente
                            DirectCast(mColRighe(i + cnt), riga)(moBloccoInGioco.Colonna + count).ColoreBlocco = moBloccoInGioco.Colore
                        End If
                    Next
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Builds a text picture of the field, one line per row: 0 for empty, 1 for settled, X for the
    ''' falling piece; a 4-column row with one settled cell and two piece cells could read 1XX0.
    ''' </summary>
    Public Function DisegnaAreaDiGioco() As String
        Dim r As Integer, c As Integer
        mStringaAreaDiGioco = ""
        For r = 0 To mRighe - 1
            For c = 0 To mColonne - 1
                If DirectCast(mColRighe(r), riga)(c).StatoBlocco = StatoDelBlocco.Vuoto Then
                    mStringaAreaDiGioco &= "0"
                End If
                If DirectCast(mColRighe(r), riga)(c).StatoBlocco = StatoDelBlocco.Pieno Then
                    mStringaAreaDiGioco &= "1"
                End If
                If DirectCast(mColRighe(r), riga)(c).StatoBlocco = StatoDelBlocco.PezzoCorrente Then
                    mStringaAreaDiGioco &= "X"
                End If
            Next
            mStringaAreaDiGioco &= ControlChars.NewLine
        Next
        Return mStringaAreaDiGioco
    End Function
    ''' <summary>
    ''' Advances the rotation 0, 1, 2, 3, then back to 0, and applies it only if the next shape fits
    ''' without moving the piece; returns 1 when blocked and the Integer default 0 otherwise.
    ''' </summary>
    Public Function RuotaBlocco() As Integer
        Dim i As Integer, count As Integer, vCurVal As Integer, prossimaRotazione As Integer
        vCurVal = moBloccoInGioco.Riga
        Select Case moBloccoInGioco.Rotazione
            Case 0
                prossimaRotazione = 1
            Case 1
                prossimaRotazione = 2
            Case 2
                prossimaRotazione = 3
            Case 3
                prossimaRotazione = 0
        End Select
        ' Same bounds and settled-cell tests as ScorriBlocco, with no offset.
        For i = 0 To 3
            For count = 0 To 3
                If moBloccoInGioco.FormaBlocco(prossimaRotazione, i, count) = 1 Then
                    If vCurVal + i > mRighe - 1 Then
                        Return 1
                    ElseIf moBloccoInGioco.Colonna + count > mColonne - 1 Or moBloccoInGioco.Colonna + count < 0 Then
                        Return 1
                    ElseIf DirectCast(mColRighe(vCurVal + i), riga)(moBloccoInGioco.Colonna + count).StatoBlocco = StatoDelBlocco.Pieno Then
                        Return 1
                    End If
                End If
            Next
        Next
        ' se arriviamo a questo punto vuol dire che possiamo ruotare il blocco corrente
        Me.PulisciPezzoCorrente()
        moBloccoInGioco.Rotazione = prossimaRotazione
        Me.AggiornaAreaDiGioco()

        mRegion.Dispose()
        mRegion = New Region(New Rectangle(20, 20, (mColonne + 1) * 20, (mRighe + 1) * 20))
        RaiseEvent Ridisegna(mRegion)
    End Function

    ''' <summary>
    ''' Scans rows from bottom to top; a row counts as full when none of its cells is Vuoto.
    ''' </summary>
    Public Sub ControllaRigheComplete()
        Dim cnt As Integer
        For i As Integer = mRighe - 1 To 0 Step -1
            ' ci auguriamo che sia piena..
            DirectCast(mColRighe(i), riga).RigaPiena = True
            For cnt = 0 To mColonne - 1
                If DirectCast(mColRighe(i), riga)(cnt).StatoBlocco = StatoDelBlocco.Vuoto Then
                    DirectCast(mColRighe(i), riga).RigaPiena = False
                    Exit For
                End If
            Next
            If DirectCast(mColRighe(i), riga).RigaPiena = True Then
                mRigheEliminate += 1
                ' Every tenth cleared row raises the shared level, and the bonus on the next line
                ' then uses the new level: clearing the tenth row at level 1 scores 200.
                If mRigheEliminate Mod 10 = 0 Then
                    partita.Livello += 1
                    RaiseEvent CambioLivello()
                End If
                partita.Punteggio += 100 * partita.Livello
                ' Removing the full row and inserting an empty one at the top keeps mRighe rows
                ' while shifting everything above down by one.
                mColRighe.RemoveAt(i)
                mColRighe.Insert(0, New riga(mColonne, 1))
                ' Cells store pixel positions, so after the shift they must be recomputed from
                ' their new indexes.
                Me.RicalcolaCoordinateBlocchi()
                mRegion.Dispose()
                mRegion = New Region(New Rectangle(20, 20, (mColonne + 1) * 20, (mRighe + 1) * 20))
                RaiseEvent Ridisegna(mRegion)
                ' Setting i to mRighe lets Step -1 resume at mRighe - 1, restarting the scan from
                ' the bottom because rows have moved.
                i = mRighe '! per ricontrollare
            End If
        Next
    End Sub
    ''' <summary>
    ''' Resets each cell's pixel position from its row and column index with the same formula as
    ''' riga's constructor: row 3, column 0 gets X = 20, Y = 80.
    ''' </summary>
    Private Sub RicalcolaCoordinateBlocchi()
        For i As Integer = 0 To mRighe - 1
            For j As Integer = 0 To mColonne - 1
                DirectCast(mColRighe(i), riga)(j).X = 20 * (j + 1)
                DirectCast(mColRighe(i), riga)(j).Y = 20 * (i + 1)
            Next
        Next

    End Sub


End Class
