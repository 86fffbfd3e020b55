' Runs one game: it owns the playing field, turns key presses into moves, adds score and detects
' the end of the game. Field events are passed on to listeners through its own events. Score and
' level are Shared, so AreaDiGioco can raise them through the class name, and every partita
' instance shares one score and level.
Option Explicit On 
Imports System
Imports System.Drawing

Public Class partita

    Public Event RidisegnaAreaGioco(ByVal region As Region)
    Public Event SegnalaCambioLivello()
    Public Event GameOver()
    Private mAreaDiGioco As AreaDiGioco
    Private mPausa As Boolean
    Private mGameOver As Boolean
    Private Shared sPunteggio As Integer, sLivello As Integer

    Public Sub New(ByVal l As Integer, ByVal righe As Integer, ByVal colonne As Integer)
        mAreaDiGioco = New AreaDiGioco(righe, colonne)
        sLivello = l
        sPunteggio = 0
        mPausa = False
        mGameOver = False
        ' Handlers are attached before the first spawn, so its redraw events already pass through
        ' OnRidisegna.
        AddHandler mAreaDiGioco.CambioLivello, AddressOf OnCambioLivello
        AddHandler mAreaDiGioco.Ridisegna, AddressOf OnRidisegna
        mAreaDiGioco.PosizionaNuovoBlocco()
    End Sub

    Private Sub OnRidisegna(ByVal region As Region)
        RaiseEvent RidisegnaAreaGioco(region)
    End Sub

    Private Sub OnCambioLivello()
        RaiseEvent SegnalaCambioLivello()
    End Sub

    Public Property Pausa() As Boolean
        Get
            Return mPausa
        End Get
        Set(ByVal Value As Boolean)
            mPausa = Value
        End Set
    End Property

    Public Shared Property Punteggio() As Integer
        Get
            Return sPunteggio
        End Get
        Set(ByVal Value As Integer)
            sPunteggio = Value
        End Set
    End Property

    Public Shared Property Livello() As Integer
        Get
            Return sLivello
        End Get
        Set(ByVal Value As Integer)
            sLivello = Value
        End Set
    End Property

    Public ReadOnly Property AreaGioco() As AreaDiGioco
        Get
            Return mAreaDiGioco
        End Get
    End Property

    ''' <summary>
    ''' Every key is ignored once the game is over. Until then Pausa toggles in any state, and
    ''' every other key is ignored while paused.
    ''' </summary>
    Public Sub Tasto(ByVal t As TipoDiTasto)
        Dim c As Integer
        If mGameOver Then Exit Sub
        Select Case t
            Case TipoDiTasto.Sinistra
                If Not mPausa Then
                    c = mAreaDiGioco.ScorriBlocco(TipoDiScorrimento.Sinistra)
                End If
            Case TipoDiTasto.Destra
                If Not mPausa Then
                    c = mAreaDiGioco.ScorriBlocco(TipoDiScorrimento.Destra)
                End If
            Case TipoDiTasto.Basso
                If Not mPausa Then
                    ' Each down press scores the level once, even when the move is blocked; a
                    ' landing adds 10 times the level, so at level 2 a landing press gives 2 + 20
                    ' points before any row bonus.
                    sPunteggio += 1 * sLivello
                    c = mAreaDiGioco.ScorriBlocco(TipoDiScorrimento.Basso)
                    If c = 2 Then
                        ' The order matters: the piece is settled before rows are checked, and
                        ' rows are cleared before the next piece is placed, so the spawn test sees
                        ' the final field.
                        mAreaDiGioco.ConsolidaPezzoCorrente()
                        sPunteggio += 10 * sLivello
                        mAreaDiGioco.ControllaRigheComplete()
                        If mAreaDiGioco.PosizionaNuovoBlocco = 1 Then
                            mGameOver = True
                            RaiseEvent GameOver()
                        End If
                    End If
                End If
            Case TipoDiTasto.Pausa
                mPausa = Not mPausa
            Case TipoDiTasto.Rotazione
                If Not mPausa Then
                    ' The return code of a blocked rotation is not used.
                    mAreaDiGioco.RuotaBlocco()
                End If
        End Select
    End Sub

    Public Sub Disegna(ByRef graph As Graphics)
        If Not mAreaDiGioco Is Nothing Then
            mAreaDiGioco.Disegna(graph)
        End If
    End Sub

End Class
