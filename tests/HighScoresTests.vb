Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>
''' The window at start, its About menu, and the high scores: their order, and their trip through
''' the scores file that the form writes on closing and reads at start.
''' </summary>
Public Class HighScoresTests

    <Fact> Public Sub StartShowsTheWindowAndLoadsStoredScores()
        Dim hs As New HighScores(10)
        hs.Aggiungi("Carla", 900)
        ' The file is written with BinaryFormatter, the same way the form stores scores, before
        ' the form is shown, because Show is when the form reads it.
        Using fs As New FileStream(FileDeiPunteggi, FileMode.Create)
            Dim bf As New BinaryFormatter
            bf.Serialize(fs, hs)
        End Using
        Try
            Using f As New frmTetris
                f.Show()
                ' Each entry reads as score, " - ", and then the name.
                Assert.Equal("900 - Carla", Campo(f, "objHS")(0))
                Assert.Same(f.mnuPrincipale, f.Menu)
                Assert.Equal({"Nuova partita", "High Scores"}, From m As MenuItem In f.mnuTetris.MenuItems Select m.Text)
                Assert.Equal({"Livello:", "Punteggio: ", "Righe: "}, {f.Label1.Text, f.Label2.Text, f.Label4.Text})
                Assert.Equal("Istruzioni", f.GroupBox1.Text)
            End Using
        Finally
            ' The file is deleted so that the other tests start without stored scores.
            File.Delete(FileDeiPunteggi)
        End Try
    End Sub

    <Fact> Public Sub AboutSitsUnderTheQuestionMark()
        Using f As New frmTetris
            Assert.Equal("?", f.MenuItem2.Text)
            Assert.Same(f.MenuItem3, f.MenuItem2.MenuItems(0))
            Assert.Equal("About", f.MenuItem3.Text)
        End Using
    End Sub

    <Fact> Public Sub TheTableListsScoreAndNameBestFirst()
        Dim hs As New HighScores(10)
        hs.Aggiungi("Anna", 300)
        hs.Aggiungi("Bruno", 500)
        ' Slots not yet used read "0 - ", down to the last of the 10 slots set in the constructor.
        Assert.Equal({"500 - Bruno", "300 - Anna", "0 - "}, {hs(0), hs(1), hs(9)})
    End Sub

    <Fact> Public Sub TiesKeepTheEarlierEntryTenAreKeptAndZeroIsRefused()
        Dim hs As New HighScores(10)
        For i = 1 To 11
            hs.Aggiungi("G" & i, 100 * i)
        Next
        ' With 11 entries from 100 to 1100, the 100 entry falls off, so the tenth slot holds 200.
        Assert.Equal("200 - G2", hs(9))
        ' An index past the limit gives Nothing.
        Assert.Null(hs(10))
        Assert.True(hs.Aggiungi("Eva", 500))
        ' A tie is placed after the earlier 500 entry; adding Eva pushes 200 - G2 out of the ten
        ' slots.
        Assert.Equal({"500 - G5", "500 - Eva"}, {hs(6), hs(7)})
        Assert.False(New HighScores(10).Aggiungi("Zero", 0))
        hs.limite = 12
        Assert.True(hs.Aggiungi("Ugo", 150))
        ' Raising limite to 12 opens two slots: Ugo fills index 10 and index 11 stays empty.
        Assert.Equal({"150 - Ugo", "0 - "}, {hs(10), hs(11)})
    End Sub

    <Fact> Public Sub ScoresAreSavedOnCloseAndReadAtTheNextStart()
        Try
            Dim f As New frmTetris
            f.Show()
            Campo(f, "objHS").Aggiungi("Anna", 700)
            ' Closing the form writes the scores file, and the second form reads it when it is
            ' shown.
            f.Close()
            Dim g As New frmTetris
            g.Show()
            Assert.Equal("700 - Anna", Campo(g, "objHS")(0))
            g.Close()
        Finally
            File.Delete(FileDeiPunteggi)
        End Try
    End Sub

    <Fact> Public Sub LoadingRefusesATypeOutsideTheBindersList()
        Dim bf As New BinaryFormatter
        Dim ms As New MemoryStream
        bf.Serialize(ms, New Hashtable)
        ms.Position = 0
        bf.Binder = Activator.CreateInstance(GetType(frmTetris).GetNestedType("HighScoresBinder", Reflection.BindingFlags.NonPublic))
        ' A Hashtable is not among the types that HighScoresBinder allows, so deserializing it
        ' throws.
        Assert.Throws(Of SerializationException)(Function() bf.Deserialize(ms))
    End Sub

End Class
