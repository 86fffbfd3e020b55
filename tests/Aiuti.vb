Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests need of the game's hidden state: the form's game and high scores, the board's
''' rows and its current piece, and the key presses and timer ticks that reach the form.
''' </summary>
Friend Module Aiuti
    Private Const Nascosto As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
    Public Const FileDeiPunteggi As String = "c:\scores.txt"

    Public Function Campo(ByVal o As Object, ByVal nome As String) As Object
        Return o.GetType().GetField(nome, Nascosto).GetValue(o)
    End Function

    Public Function PartitaDi(ByVal f As frmTetris) As partita
        Return Campo(f, "oPartita")
    End Function

    Public Function Pezzo(ByVal area As AreaDiGioco) As BloccoInGioco
        Return Campo(area, "moBloccoInGioco")
    End Function

    ''' <summary> Puts a known piece in place of the random one. </summary>
    Public Function MettiPezzo(ByVal area As AreaDiGioco, ByVal tipo As TipoDiBlocco, ByVal r As Integer, ByVal c As Integer, Optional ByVal rotazione As Integer = 0) As BloccoInGioco
        Dim b As New BloccoInGioco(tipo, rotazione)
        area.PulisciPezzoCorrente()
        b.Riga = r
        b.Colonna = c
        GetType(AreaDiGioco).GetField("moBloccoInGioco", Nascosto).SetValue(area, b)
        area.AggiornaAreaDiGioco()
        Return b
    End Function

    ''' <summary> Settles blocks in row r at the given columns. </summary>
    Public Sub Riempi(ByVal area As AreaDiGioco, ByVal r As Integer, ByVal ParamArray colonne As Integer())
        Dim righe As ArrayList = Campo(area, "mColRighe")
        For Each c As Integer In colonne
            DirectCast(righe(r), riga)(c).StatoBlocco = StatoDelBlocco.Pieno
        Next
    End Sub

    Public Function Griglia(ByVal area As AreaDiGioco) As String()
        Return area.DisegnaAreaDiGioco().Split(New String() {ControlChars.NewLine}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    Public Sub Premi(ByVal f As frmTetris, ByVal tasto As Keys)
        GetType(Control).GetMethod("OnKeyDown", Nascosto).Invoke(f, New Object() {New KeyEventArgs(tasto)})
    End Sub

    Public Sub Scatta(ByVal f As frmTetris)
        GetType(Timer).GetMethod("OnTick", Nascosto).Invoke(f.tmrTetris, New Object() {EventArgs.Empty})
    End Sub
End Module
