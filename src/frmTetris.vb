Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Public Class frmTetris
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        'Impostazioni per ottenere un disegno senza flicker e più fluido
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
    End Sub

    ' DESCRIZIONE DEL PROGRAMMA:
    '   Il gioco del Tetris classico, ricostruito ad oggetti in modo da consentire la facile
    '   trasposizione in piattaforme mobile.

    ' Questa classe rappresenta la GUI di gioco, che crea la partita, visualizza l'area
    ' di gioco ed il punteggio del giocatore, e scandisce la caduta dei pezzi con un Timer.

    ' <summary> Liscea la partita corrente di Tetris </summary>
    Dim oPartita As partita

    ' <summary> Elenco dei migliori punteggi </summary>
    Dim objHS As New HighScores(10)

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment for the message loop and modal dialogs such
    ''' as MessageBox and InputBox.
    ''' </summary>
    <STAThread()> Shared Sub Main()
        Application.Run(New frmTetris)
    End Sub

    Private Sub mnuNuova_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNuova.Click
        ' Instancia un nuovo oggetto Partita, che rappresenta la partita
        ' corrente.
        oPartita = New partita(1, 20, 10)

        ' Ridisegna tutta l'area di gioco lato client del Form
        Invalidate()

        ' Aggiunge gli EventHandlers corrispondenti a GameOver, Ridisegna
        ' e Cambio livello, segnalati dall0oggetto oPartita
        AddHandler oPartita.GameOver, New partita.GameOverEventHandler(AddressOf OnGameOver)
        AddHandler oPartita.RidisegnaAreaGioco, New partita.RidisegnaAreaGiocoEventHandler(AddressOf OnRidisegnaAreaGioco)
        AddHandler oPartita.SegnalaCambioLivello, New partita.SegnalaCambioLivelloEventHandler(AddressOf OnSegnalaCambioLivello)

        ' Carica l'intervallo del Timer in base al livello
        ' (la velocità delle cascate di figure)
        tmrTetris.Interval = 1500 - 100 * partita.Livello

        tmrTetris.Enabled = True

        ' Aggiorna l'area Punteggio (lblLIvello, lblPunteggio, lblRighe)
        lblLivello.Text = partita.Livello
        lblPunteggio.Text = partita.Punteggio
        lblRighe.Text = oPartita.AreaGioco.RigheEliminate

    End Sub

    Private Sub OnSegnalaCambioLivello()
        ' Assicurarsi che quando si cambia velocità e si imposta
        ' il tmrTetris, non ci siano ulteriori rientri
        tmrTetris.Enabled = False

        ' Controlla che il livello di gioco non sia già al limite, ovvero al livello 15, 
        ' quindi calcola la velocità in base all'intervello di tempo per
        ' ciascun livello, riattiva il controllo Timer, che aggiorna il
        ' giocatore in base alla velocità di discesa delle figure.
        If partita.Livello < 15 Then
            ' The timer period shrinks by 100 ms per level. For example, level 1 gives 1400 ms and
            ' level 5 gives 1000 ms.
            tmrTetris.Interval = 1500 - 100 * partita.Livello
        Else
            ' From level 15 on the period stays fixed at 100 ms.
            tmrTetris.Interval = 100
        End If

        ' Riattiva l'evento del Timer
        tmrTetris.Enabled = True

        ' Aggiorna l'area Punteggio (lblLIvello, lblPunteggio, lblRighe)
        lblLivello.Text = partita.Livello
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Copy the backbuffer to the frontbuffer
        e.Graphics.Flush(System.Drawing.Drawing2D.FlushIntention.Flush)

        ' Before the first new game oPartita is Nothing, so only the empty form is painted.
        If (Not oPartita Is Nothing) Then
            oPartita.Disegna(e.Graphics)
        End If
    End Sub


    ''' <summary>
    ''' This handler assumes oPartita is set. The timer is enabled only in mnuNuova_Click, after
    ''' oPartita has been assigned.
    ''' </summary>
    Private Sub tmrTetris_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrTetris.Tick
        ' Controlla se la partita è in pausa, in caso affermativo,
        ' provvede semplicemente ad aggiornare la visualizzazione
        ' del tempo che scorre, altrimenti provvede a segnalare ad
        ' oPartita, che deve spostare in basso di una riga il pezzo
        ' corrente ed aggiornare il tabellone.
        If Not oPartita.Pausa Then
            ' Aggiorna l'area Punteggio (lblLIvello, lblPunteggio, lblRighe)
            lblPunteggio.Text = partita.Punteggio
            ' The labels are refreshed before the piece moves down, so they show the state left by
            ' the previous tick.
            lblRighe.Text = oPartita.AreaGioco.RigheEliminate

            ' Cancella la serigrafia "PAUSA" (in caso fosse presente!)
            lblPausa.Text = ""

            ' Segnala un movimento verso il basso del pezzo corrente
            oPartita.Tasto(TipoDiTasto.Basso)
        Else
            ' Segnala sulla label dedicata alla Pausa il messaggio "PAUSA"
            lblPausa.Text = "PAUSA"
        End If
    End Sub

    Private Sub OnGameOver()
        ' The timer is stopped first so that no tick runs while the modal message box and input
        ' box are open.
        tmrTetris.Enabled = False

        ' Aggiorna punteggio
        lblPunteggio.Text = partita.Punteggio

        MessageBox.Show("Game Over", "Tetris", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        ' Chiede il nome del giocatore, quindi provvede ad aggiungere
        ' il punteggio all'elenco dei migliori punteggi
        Dim nuovo As String
        nuovo = InputBox("Hai fatto un buon punteggio, digita il tuo nome:", "Tetris", "")
        ' The name is asked for after every game. Aggiungi keeps it only if the score beats a
        ' stored one, and a cancelled input box gives an empty name.
        objHS.Aggiungi(nuovo, partita.Punteggio)
    End Sub

    Private Sub OnRidisegnaAreaGioco(ByVal region As Region)
        ' Only the region reported by the game is marked for repainting. OnPaint still calls
        ' Disegna, and anything drawn outside that region is clipped.
        Invalidate(region)
    End Sub

    Private Sub frmTetris_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim tasto As TipoDiTasto

        ' Se la partita non è attivata allora
        ' ritorna senza effettuare ulteriori controlli
        If oPartita Is Nothing Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Left, Keys.NumPad4 : tasto = TipoDiTasto.Sinistra
            Case Keys.Right, Keys.NumPad6 : tasto = TipoDiTasto.Destra
            Case Keys.Down, Keys.NumPad2 : tasto = TipoDiTasto.Basso
            Case Keys.Up, Keys.NumPad8 : tasto = TipoDiTasto.Rotazione
            Case Keys.P : tasto = TipoDiTasto.Pausa
            ' Any other key leaves the handler without sending anything to the game.
            Case Else : Exit Sub ' Ignora tutti gli altri tasti premuti
        End Select

        oPartita.Tasto(tasto)
    End Sub


    Private Sub frmTetris_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' File txt dove verranno memorizzati gli ultimi 10 punteggio fatti
        Dim bf As New BinaryFormatter
        ' The binder must be set before Deserialize. It is consulted for every type found in the
        ' stream, not only for the root object.
        bf.Binder = New HighScoresBinder
        Dim fs As New FileStream("c:\scores.txt", FileMode.OpenOrCreate)

        ' OpenOrCreate makes an empty file on the first run. With no data, the initial list of ten
        ' zero scores is kept.
        If fs.Length > 0 Then
            Try
                objHS = CType(bf.Deserialize(fs), HighScores)
            Catch ex As System.Runtime.Serialization.SerializationException
                ' A damaged file, or a type that the binder refuses, also keeps the ten zero scores.
            End Try
        End If

        fs.Close()
    End Sub

    Private Sub frmTetris_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim bf As New BinaryFormatter
        Dim fs As New FileStream("c:\scores.txt", FileMode.OpenOrCreate)

        If Not objHS Is Nothing Then
            bf.Serialize(fs, objHS)
        End If

        fs.Close()
    End Sub
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Dim i As Integer
        Dim mess As String

        ' Costruisce la stringa con i migliori punteggi di gioco
        For i = 0 To objHS.limite - 1
            mess &= objHS.Elemento(i)
            mess &= vbCrLf
        Next

        MessageBox.Show(mess, "High Scores", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        MessageBox.Show( _
            "Il Tetris del Pupazzo - by Mario Rossi (2003)" & vbCrLf & _
            "Una versione didattica del gioco del Tetris realizzato con VB.NET" & vbCrLf & _
            "email: mario.rossi@posta.example web: www.sito-autore.example" & vbCrLf & _
            "Questo programma è distribuibile liberamente.", "Tetris", _
            MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ' Limita la deserializzazione ai soli tipi usati dall'elenco dei punteggi
    Private Class HighScoresBinder
        Inherits System.Runtime.Serialization.SerializationBinder

        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            ' Only these types are accepted: HighScores, its ArrayList fields, their Object()
            ' backing arrays, Integer scores and String names. A new field of any other type must
            ' be added here, or the stored scores will not load.
            If typeName = GetType(HighScores).FullName Then Return GetType(HighScores)
            If typeName = GetType(ArrayList).FullName Then Return GetType(ArrayList)
            If typeName = GetType(Object()).FullName Then Return GetType(Object())
            If typeName = GetType(Integer).FullName Then Return GetType(Integer)
            If typeName = GetType(String).FullName Then Return GetType(String)
            Throw New System.Runtime.Serialization.SerializationException("Tipo non consentito: " & typeName)
        End Function
    End Class
End Class
