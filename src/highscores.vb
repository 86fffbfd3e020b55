Option Strict On
Imports System

''' <summary>
''' mPunteggi and mGiocatori are parallel lists with the same index for each entry. They are kept in
''' descending score order and always hold mLimite items.
''' </summary>
<Serializable()> Public Class HighScores
    Dim mPunteggi As ArrayList              ' << Elenco dei punteggi
    Dim mGiocatori As ArrayList             ' << Elenco dei giocatori

    ' Proprietà
    Dim mLimite As Integer                  ' << Contiene il numero massimo di elementi da memorizzare

    Public Property limite() As Integer
        Get
            Return mLimite
        End Get
        Set(ByVal Value As Integer)
            mLimite = Value
            ' New slots start at 0, like those made by the constructor.
            Do While mPunteggi.Count < mLimite
                mPunteggi.Add(0)
                mGiocatori.Add("")
            Loop
        End Set
    End Property

    Public Sub New(ByVal l As Integer)
        mPunteggi = New ArrayList
        mGiocatori = New ArrayList

        mLimite = l

        ' Azzera elenchi giocatori e punteggi (deve essere 0 in quanto
        ' ha ordine decrescente di inserimento!
        Dim i As Integer
        ' Slots start at 0, so any positive score can enter the list. A score of 0 never enters,
        ' because the test below is strict.
        For i = 0 To mLimite - 1
            mPunteggi.Add(0)
            mGiocatori.Add("")
        Next
    End Sub

    ' Inserisce nell'elenco dei punteggi migliori
    ' il punteggio 'p' fatto dal giocatore 'g', nel
    ' caso che sia maggiore di uno dei punteggi
    ' già presenti!
    Public Function Aggiungi(ByVal g As String, ByVal p As Integer) As Boolean
        Dim i As Integer
        For i = 0 To mLimite - 1
            ' A tie does not displace an earlier entry. For example, with scores 500, 300, 0, a
            ' new 300 is placed at index 2.
            If p > CType(mPunteggi(i), Integer) Then
                mPunteggi.Insert(i, p)
                mGiocatori.Insert(i, g)

                ' Rimuove l'elemento eccedente
                mPunteggi.RemoveAt(mLimite)
                mGiocatori.RemoveAt(mLimite)

                Return True
            End If
        Next

        Return False
    End Function

    Default Public ReadOnly Property Elemento(ByVal indice As Integer) As String
        Get
            If indice < mLimite Then
                ' Entries are shown as score, then " - ", then name. An index of mLimite or more
                ' returns Nothing.
                Return CType(mPunteggi.Item(indice), String) & " - " & CType(mGiocatori.Item(indice), String)
            End If
        End Get
    End Property

End Class
