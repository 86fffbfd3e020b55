''' <summary>
''' Three enums with no behaviour: scroll directions, block states, and key kinds nested in
''' [global].
''' </summary>
Public Enum TipoDiScorrimento
    Basso
    Sinistra
    Destra
End Enum
Public Enum StatoDelBlocco
    Vuoto
    Pieno
    PezzoCorrente
End Enum
Public Module [global]
    Public Enum TipoDiTasto
        Basso
        Sinistra
        Destra
        Pausa
        Rotazione
    End Enum
End Module
