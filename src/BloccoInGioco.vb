' Defines the seven four-cell piece kinds and a block object that holds a piece's kind, colour,
' grid position, rotation number and a four-layer 4x4 occupancy grid. For each of the seven kinds
' the constructor writes every grid cell and picks the colour, so shape and colour are settled as
' soon as the object exists. Riga, Colonna and Rotazione are plain stored values that the caller
' moves and turns, and FormaBlocco hands out the grid for reading. Disegna paints the filled cells
' of layer 0 as bevelled, gradient-filled 20-pixel squares onto a caller-supplied Graphics.
Imports System.Drawing.Drawing2D
''' <summary>
''' The constructor's Select Case picks the grid and colour from this value; a number outside these
''' seven members matches no case.
''' </summary>
Public Enum TipoDiBlocco
    Quadrato
    Linea
    LSinistra
    LDestra
    ZigZagSinistra
    ZigZagDestra
    T
End Enum

Public Class BloccoInGioco
    ''' <summary>
    ''' Read only by the constructor's Select Case, so the grid is never rebuilt from it later.
    ''' </summary>
    Private mTipoBlocco As TipoDiBlocco
    Private mColore As Color
    ''' <summary>
    ''' Kept exactly as assigned; nothing here wraps it into 0-3 or checks it against the first
    ''' dimension of Forma.
    ''' </summary>
    Private mRotazione As Integer
    ''' <summary>
    ''' Indexed (layer, row, column) with bounds 0-3 in each dimension, so 4 layers of 4x4 cells,
    ''' where 1 marks a filled cell and 0 an empty one; it is allocated zeroed with the object
    ''' before the constructor writes it.
    ''' </summary>
    Private Forma(3, 3, 3) As Integer
    ''' <summary>
    ''' Grid position stored for the caller; nothing in this class reads it or relates it to the x
    ''' and y passed to Disegna.
    ''' </summary>
    Private mRiga As Integer
    Private mColonna As Integer
    ''' <summary>
    ''' Riga and Colonna are unchecked: any Integer, including negative or off-board values, is
    ''' stored as given.
    ''' </summary>
    Public Property Riga() As Integer
        Get
            Return mRiga
        End Get
        Set(ByVal value As Integer)
            mRiga = value
        End Set
    End Property
    Public Property Colonna() As Integer
        Get
            Return mColonna
        End Get
        Set(ByVal value As Integer)
            mColonna = value
        End Set
    End Property
    ''' <summary>
    ''' Any Integer is accepted and not folded back into 0-3, so a caller that uses it as the first
    ''' index of FormaBlocco must keep it in range or get an IndexOutOfRangeException.
    ''' </summary>
    Public Property Rotazione() As Integer
        Get
            Return mRotazione
        End Get
        Set(ByVal value As Integer)
            mRotazione = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the array object itself rather than a copy, so writes through it change this block's
    ''' grid and what Disegna paints.
    ''' </summary>
    Public ReadOnly Property FormaBlocco() As Integer(,,)
        Get
            Return Forma
        End Get
    End Property
    ''' <summary>
    ''' Starts as the kind's colour chosen in the constructor; setting it changes the gradient start
    ''' colour for every painted cell.
    ''' </summary>
    Public Property Colore() As Color
        Get
            Return mColore
        End Get
        Set(ByVal value As Color)
            mColore = value
        End Set
    End Property
    ''' <summary>
    ''' Uses (x, y) as the origin of the 4x4 grid, and cell (row j, column i) lands in a 20-pixel
    ''' slot shifted one slot in, so the piece spans x+20..x+99 and y+20..y+99. A brush and two pens
    ''' are created and disposed for each filled cell.
    ''' </summary>
    Public Sub Disegna(ByRef graph As Graphics, ByVal x As Integer, ByVal y As Integer)
        ' The outer loop walks rows (j, the y axis) and the inner loop walks columns (i, the x
        ' axis) of layer 0.
        For j As Integer = 0 To 3 Step 1
            For i As Integer = 0 To 3 Step 1
                If Forma(0, j, i) = 1 Then

                    ' Each slot is 20 pixels and index 0 already starts one slot in: with x = 100,
                    ' i = 0 gives 120 and i = 3 gives 160.
                    Dim xPos As Integer = x + 20 * (i + 1)
                    Dim yPos As Integer = y + 20 * (j + 1)

                    ' The fill covers xPos+1..xPos+19 and yPos+1..yPos+18, leaving column xPos and
                    ' row yPos for the black left and top edges; the right edge at xPos+19 is
                    ' drawn over the fill's last column afterwards.
                    Dim rect As New Rectangle(xPos + 1, yPos + 1, 19, 18)
                    Dim PennelloSkin As LinearGradientBrush
                    ' The gradient runs at 40 degrees from the piece colour to WhiteSmoke across
                    ' this one cell's rect, so every square gets its own shading instead of one
                    ' gradient across the whole piece.
                    PennelloSkin = New LinearGradientBrush(rect, mColore, Color.WhiteSmoke, 40.0F)


                    graph.FillRectangle(PennelloSkin, rect)

                    Dim pnBlack As New Pen(Color.Black)
                    ' The top edge spans xPos+1..xPos+18 on row yPos and the left edge spans
                    ' yPos+1..yPos+18 on column xPos, both stopping one pixel short of the
                    ' corners.
                    graph.DrawLine(pnBlack, xPos + 1, yPos, xPos + 20 - 2, yPos)
                    graph.DrawLine(pnBlack, xPos, yPos + 1, xPos, yPos + 20 - 2)

                    ' The right edge on column xPos+19 and the bottom edge on row yPos+19 close
                    ' the 20x20 outline, again leaving the four corner pixels out.
                    graph.DrawLine(pnBlack, xPos + 20 - 1, yPos + 1, xPos + 20 - 1, yPos + 20 - 2)
                    graph.DrawLine(pnBlack, xPos + 1, yPos + 20 - 1, xPos + 20 - 2, yPos + 20 - 1)

                    ' The white highlight sits 4 pixels inside the right and bottom edges: a
                    ' vertical line at xPos+16 over yPos+4..yPos+15 and a horizontal one at
                    ' yPos+16 over xPos+4..xPos+15.
                    Dim pnWhite As New Pen(Color.White)
                    graph.DrawLine(pnWhite, xPos + 20 - 4, yPos + 4, xPos + 20 - 4, yPos + 20 - 5)
                    graph.DrawLine(pnWhite, xPos + 4, yPos + 20 - 4, xPos + 20 - 5, yPos + 20 - 4)

                    ' The brush and pens hold GDI+ resources created anew for each cell, so they
                    ' are released here inside the loop.
                    pnWhite.Dispose()
                    pnBlack.Dispose()
                    PennelloSkin.Dispose()
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Stores the kind and rotation unchanged, then writes all 64 entries and the colour for the
    ''' chosen kind; each layer of every kind has exactly four filled cells. For the three-wide
    ''' kinds each layer is the previous one turned a quarter clockwise inside the top-left 3x3, (r,
    ''' c) becoming (c, 2 - r), while Linea turns in the full 4x4 with (r, c) becoming (c, 3 - r).
    ''' </summary>
    Public Sub New(ByVal f As TipoDiBlocco, ByVal rotazione As Integer)
        mTipoBlocco = f
        mRotazione = rotazione
        ' A value outside the seven members matches no Case, leaving Forma all zero and mColore at
        ' its default Color, so Disegna then paints nothing.
        Select Case mTipoBlocco
            ' Layer 0 is row 0, layer 1 is column 3, layer 2 is row 3 and layer 3 is column 0,
            ' each four cells long; for example (0, 0) in layer 0 becomes (0, 3) in layer 1 via
            ' (r, c) -> (c, 3 - r).
            Case TipoDiBlocco.Linea
                mColore = Color.Cyan
                Forma(0, 0, 0) = 1
                Forma(0, 0, 1) = 1
                Forma(0, 0, 2) = 1
                Forma(0, 0, 3) = 1
                Forma(0, 1, 0) = 0
                Forma(0, 1, 1) = 0
                Forma(0, 1, 2) = 0
                Forma(0, 1, 3) = 0
                Forma(0, 2, 0) = 0
                Forma(0, 2, 1) = 0
                Forma(0, 2, 2) = 0
                Forma(0, 2, 3) = 0
                Forma(0, 3, 0) = 0
                Forma(0, 3, 1) = 0
                Forma(0, 3, 2) = 0
                Forma(0, 3, 3) = 0
                Forma(1, 0, 0) = 0
                Forma(1, 0, 1) = 0
                Forma(1, 0, 2) = 0
                Forma(1, 0, 3) = 1
                Forma(1, 1, 0) = 0
                Forma(1, 1, 1) = 0
                Forma(1, 1, 2) = 0
                Forma(1, 1, 3) = 1
                Forma(1, 2, 0) = 0
                Forma(1, 2, 1) = 0
                Forma(1, 2, 2) = 0
                Forma(1, 2, 3) = 1
                Forma(1, 3, 0) = 0
                Forma(1, 3, 1) = 0
                Forma(1, 3, 2) = 0
                Forma(1, 3, 3) = 1
                Forma(2, 0, 0) = 0
                Forma(2, 0, 1) = 0
                Forma(2, 0, 2) = 0
                Forma(2, 0, 3) = 0
                Forma(2, 1, 0) = 0
                Forma(2, 1, 1) = 0
                Forma(2, 1, 2) = 0
                Forma(2, 1, 3) = 0
                Forma(2, 2, 0) = 0
                Forma(2, 2, 1) = 0
                Forma(2, 2, 2) = 0
                Forma(2, 2, 3) = 0
                Forma(2, 3, 0) = 1
                Forma(2, 3, 1) = 1
                Forma(2, 3, 2) = 1
                Forma(2, 3, 3) = 1
                Forma(3, 0, 0) = 1
                Forma(3, 0, 1) = 0
                Forma(3, 0, 2) = 0
                Forma(3, 0, 3) = 0
                Forma(3, 1, 0) = 1
                Forma(3, 1, 1) = 0
                Forma(3, 1, 2) = 0
                Forma(3, 1, 3) = 0
                Forma(3, 2, 0) = 1
                Forma(3, 2, 1) = 0
                Forma(3, 2, 2) = 0
                Forma(3, 2, 3) = 0
                Forma(3, 3, 0) = 1
                Forma(3, 3, 1) = 0
                Forma(3, 3, 2) = 0
                Forma(3, 3, 3) = 0
            ' All four layers are identical, filling rows 0-1 of columns 1-2, so a turn leaves the
            ' square unchanged.
            Case TipoDiBlocco.Quadrato
                mColore = Color.Yellow
                Forma(0, 0, 0) = 0
                Forma(0, 0, 1) = 1
                Forma(0, 0, 2) = 1
                Forma(0, 0, 3) = 0
                Forma(0, 1, 0) = 0
                Forma(0, 1, 1) = 1
                Forma(0, 1, 2) = 1
                Forma(0, 1, 3) = 0
                Forma(0, 2, 0) = 0
                Forma(0, 2, 1) = 0
                Forma(0, 2, 2) = 0
                Forma(0, 2, 3) = 0
                Forma(0, 3, 0) = 0
                Forma(0, 3, 1) = 0
                Forma(0, 3, 2) = 0
                Forma(0, 3, 3) = 0
                Forma(1, 0, 0) = 0
                Forma(1, 0, 1) = 1
                Forma(1, 0, 2) = 1
                Forma(1, 0, 3) = 0
                Forma(1, 1, 0) = 0
                Forma(1, 1, 1) = 1
                Forma(1, 1, 2) = 1
                Forma(1, 1, 3) = 0
                Forma(1, 2, 0) = 0
                Forma(1, 2, 1) = 0
                Forma(1, 2, 2) = 0
                Forma(1, 2, 3) = 0
                Forma(1, 3, 0) = 0
                Forma(1, 3, 1) = 0
                Forma(1, 3, 2) = 0
                Forma(1, 3, 3) = 0
                Forma(2, 0, 0) = 0
                Forma(2, 0, 1) = 1
                Forma(2, 0, 2) = 1
                Forma(2, 0, 3) = 0
                Forma(2, 1, 0) = 0
                Forma(2, 1, 1) = 1
                Forma(2, 1, 2) = 1
                Forma(2, 1, 3) = 0
                Forma(2, 2, 0) = 0
                Forma(2, 2, 1) = 0
                Forma(2, 2, 2) = 0
                Forma(2, 2, 3) = 0
                Forma(2, 3, 0) = 0
                Forma(2, 3, 1) = 0
                Forma(2, 3, 2) = 0
                Forma(2, 3, 3) = 0
                Forma(3, 0, 0) = 0
                Forma(3, 0, 1) = 1
                Forma(3, 0, 2) = 1
                Forma(3, 0, 3) = 0
                Forma(3, 1, 0) = 0
                Forma(3, 1, 1) = 1
                Forma(3, 1, 2) = 1
                Forma(3, 1, 3) = 0
                Forma(3, 2, 0) = 0
                Forma(3, 2, 1) = 0
                Forma(3, 2, 2) = 0
                Forma(3, 2, 3) = 0
                Forma(3, 3, 0) = 0
                Forma(3, 3, 1) = 0
                Forma(3, 3, 2) = 0
                Forma(3, 3, 3) = 0
            ' Layer 0 fills row 0, columns 0-2, plus (1, 2); the 3x3 quarter turn sends those
            ' cells to (0, 2), (1, 2), (2, 2) and (2, 1), which is exactly layer 1.
            Case TipoDiBlocco.LDestra
                mColore = Color.Orange
                Forma(0, 0, 0) = 1
                Forma(0, 0, 1) = 1
                Forma(0, 0, 2) = 1
                Forma(0, 0, 3) = 0
                Forma(0, 1, 0) = 0
                Forma(0, 1, 1) = 0
                Forma(0, 1, 2) = 1
                Forma(0, 1, 3) = 0
                Forma(0, 2, 0) = 0
                Forma(0, 2, 1) = 0
                Forma(0, 2, 2) = 0
                Forma(0, 2, 3) = 0
                Forma(0, 3, 0) = 0
                Forma(0, 3, 1) = 0
                Forma(0, 3, 2) = 0
                Forma(0, 3, 3) = 0
                Forma(1, 0, 0) = 0
                Forma(1, 0, 1) = 0
                Forma(1, 0, 2) = 1
                Forma(1, 0, 3) = 0
                Forma(1, 1, 0) = 0
                Forma(1, 1, 1) = 0
                Forma(1, 1, 2) = 1
                Forma(1, 1, 3) = 0
                Forma(1, 2, 0) = 0
                Forma(1, 2, 1) = 1
                Forma(1, 2, 2) = 1
                Forma(1, 2, 3) = 0
                Forma(1, 3, 0) = 0
                Forma(1, 3, 1) = 0
                Forma(1, 3, 2) = 0
                Forma(1, 3, 3) = 0
                Forma(2, 0, 0) = 0
                Forma(2, 0, 1) = 0
                Forma(2, 0, 2) = 0
                Forma(2, 0, 3) = 0
                Forma(2, 1, 0) = 1
                Forma(2, 1, 1) = 0
                Forma(2, 1, 2) = 0
                Forma(2, 1, 3) = 0
                Forma(2, 2, 0) = 1
                Forma(2, 2, 1) = 1
                Forma(2, 2, 2) = 1
                Forma(2, 2, 3) = 0
                Forma(2, 3, 0) = 0
                Forma(2, 3, 1) = 0
                Forma(2, 3, 2) = 0
                Forma(2, 3, 3) = 0
                Forma(3, 0, 0) = 1
                Forma(3, 0, 1) = 1
                Forma(3, 0, 2) = 0
                Forma(3, 0, 3) = 0
                Forma(3, 1, 0) = 1
                Forma(3, 1, 1) = 0
                Forma(3, 1, 2) = 0
                Forma(3, 1, 3) = 0
                Forma(3, 2, 0) = 1
                Forma(3, 2, 1) = 0
                Forma(3, 2, 2) = 0
                Forma(3, 2, 3) = 0
                Forma(3, 3, 0) = 0
                Forma(3, 3, 1) = 0
                Forma(3, 3, 2) = 0
                Forma(3, 3, 3) = 0

            ' Mirror of LDestra: layer 0 is row 0, columns 0-2, with the extra cell at (1, 0),
            ' which the 3x3 quarter turn sends to (0, 1) in layer 1.
            Case TipoDiBlocco.LSinistra
                mColore = Color.Blue
                Forma(0, 0, 0) = 1
                Forma(0, 0, 1) = 1
                Forma(0, 0, 2) = 1
                Forma(0, 0, 3) = 0
                Forma(0, 1, 0) = 1
                Forma(0, 1, 1) = 0
                Forma(0, 1, 2) = 0
                Forma(0, 1, 3) = 0
                Forma(0, 2, 0) = 0
                Forma(0, 2, 1) = 0
                Forma(0, 2, 2) = 0
                Forma(0, 2, 3) = 0
                Forma(0, 3, 0) = 0
                Forma(0, 3, 1) = 0
                Forma(0, 3, 2) = 0
                Forma(0, 3, 3) = 0
                Forma(1, 0, 0) = 0
                Forma(1, 0, 1) = 1
                Forma(1, 0, 2) = 1
                Forma(1, 0, 3) = 0
                Forma(1, 1, 0) = 0
                Forma(1, 1, 1) = 0
                Forma(1, 1, 2) = 1
                Forma(1, 1, 3) = 0
                Forma(1, 2, 0) = 0
                Forma(1, 2, 1) = 0
                Forma(1, 2, 2) = 1
                Forma(1, 2, 3) = 0
                Forma(1, 3, 0) = 0
                Forma(1, 3, 1) = 0
                Forma(1, 3, 2) = 0
                Forma(1, 3, 3) = 0
                Forma(2, 0, 0) = 0
                Forma(2, 0, 1) = 0
                Forma(2, 0, 2) = 0
                Forma(2, 0, 3) = 0
                Forma(2, 1, 0) = 0
                Forma(2, 1, 1) = 0
                Forma(2, 1, 2) = 1
                Forma(2, 1, 3) = 0
                Forma(2, 2, 0) = 1
                Forma(2, 2, 1) = 1
                Forma(2, 2, 2) = 1
                Forma(2, 2, 3) = 0
                Forma(2, 3, 0) = 0
                Forma(2, 3, 1) = 0
                Forma(2, 3, 2) = 0
                Forma(2, 3, 3) = 0
                Forma(3, 0, 0) = 1
                Forma(3, 0, 1) = 0
                Forma(3, 0, 2) = 0
                Forma(3, 0, 3) = 0
                Forma(3, 1, 0) = 1
                Forma(3, 1, 1) = 0
                Forma(3, 1, 2) = 0
                Forma(3, 1, 3) = 0
                Forma(3, 2, 0) = 1
                Forma(3, 2, 1) = 1
                Forma(3, 2, 2) = 0
                Forma(3, 2, 3) = 0
                Forma(3, 3, 0) = 0
                Forma(3, 3, 1) = 0
                Forma(3, 3, 2) = 0
                Forma(3, 3, 3) = 0
            ' Layer 0 is row 0, columns 0-2, with the stem at (1, 1), the 3x3 centre; the centre
            ' maps to itself under (r, c) -> (c, 2 - r), so all four layers contain (1, 1).
            Case TipoDiBlocco.T
                mColore = Color.Purple
                Forma(0, 0, 0) = 1
                Forma(0, 0, 1) = 1
                Forma(0, 0, 2) = 1
                Forma(0, 0, 3) = 0
                Forma(0, 1, 0) = 0
                Forma(0, 1, 1) = 1
                Forma(0, 1, 2) = 0
                Forma(0, 1, 3) = 0
                Forma(0, 2, 0) = 0
                Forma(0, 2, 1) = 0
                Forma(0, 2, 2) = 0
                Forma(0, 2, 3) = 0
                Forma(0, 3, 0) = 0
                Forma(0, 3, 1) = 0
                Forma(0, 3, 2) = 0
                Forma(0, 3, 3) = 0
                Forma(1, 0, 0) = 0
                Forma(1, 0, 1) = 0
                Forma(1, 0, 2) = 1
                Forma(1, 0, 3) = 0
                Forma(1, 1, 0) = 0
                Forma(1, 1, 1) = 1
                Forma(1, 1, 2) = 1
                Forma(1, 1, 3) = 0
                Forma(1, 2, 0) = 0
                Forma(1, 2, 1) = 0
                Forma(1, 2, 2) = 1
                Forma(1, 2, 3) = 0
                Forma(1, 3, 0) = 0
                Forma(1, 3, 1) = 0
                Forma(1, 3, 2) = 0
                Forma(1, 3, 3) = 0
                Forma(2, 0, 0) = 0
                Forma(2, 0, 1) = 0
                Forma(2, 0, 2) = 0
                Forma(2, 0, 3) = 0
                Forma(2, 1, 0) = 0
                Forma(2, 1, 1) = 1
                Forma(2, 1, 2) = 0
                Forma(2, 1, 3) = 0
                Forma(2, 2, 0) = 1
                Forma(2, 2, 1) = 1
                Forma(2, 2, 2) = 1
                Forma(2, 2, 3) = 0
                Forma(2, 3, 0) = 0
                Forma(2, 3, 1) = 0
                Forma(2, 3, 2) = 0
                Forma(2, 3, 3) = 0
                Forma(3, 0, 0) = 1
                Forma(3, 0, 1) = 0
                Forma(3, 0, 2) = 0
                Forma(3, 0, 3) = 0
                Forma(3, 1, 0) = 1
                Forma(3, 1, 1) = 1
                Forma(3, 1, 2) = 0
                Forma(3, 1, 3) = 0
                Forma(3, 2, 0) = 1
                Forma(3, 2, 1) = 0
                Forma(3, 2, 2) = 0
                Forma(3, 2, 3) = 0
                Forma(3, 3, 0) = 0
                Forma(3, 3, 1) = 0
                Forma(3, 3, 2) = 0
                Forma(3, 3, 3) = 0
            ' Layer 0 fills (0, 0), (0, 1), (1, 1) and (1, 2); layer 2 is layer 0 moved down one
            ' row and layer 3 is layer 1 moved left one column, since a half turn inside the 3x3
            ' shifts this shape rather than leaving it in place.
            Case TipoDiBlocco.ZigZagDestra
                mColore = Color.Red
                Forma(0, 0, 0) = 1
                Forma(0, 0, 1) = 1
                Forma(0, 0, 2) = 0
                Forma(0, 0, 3) = 0
                Forma(0, 1, 0) = 0
                Forma(0, 1, 1) = 1
                Forma(0, 1, 2) = 1
                Forma(0, 1, 3) = 0
                Forma(0, 2, 0) = 0
                Forma(0, 2, 1) = 0
                Forma(0, 2, 2) = 0
                Forma(0, 2, 3) = 0
                Forma(0, 3, 0) = 0
                Forma(0, 3, 1) = 0
                Forma(0, 3, 2) = 0
                Forma(0, 3, 3) = 0
                Forma(1, 0, 0) = 0
                Forma(1, 0, 1) = 0
                Forma(1, 0, 2) = 1
                Forma(1, 0, 3) = 0
                Forma(1, 1, 0) = 0
                Forma(1, 1, 1) = 1
                Forma(1, 1, 2) = 1
                Forma(1, 1, 3) = 0
                Forma(1, 2, 0) = 0
                Forma(1, 2, 1) = 1
                Forma(1, 2, 2) = 0
                Forma(1, 2, 3) = 0
                Forma(1, 3, 0) = 0
                Forma(1, 3, 1) = 0
                Forma(1, 3, 2) = 0
                Forma(1, 3, 3) = 0
                Forma(2, 0, 0) = 0
                Forma(2, 0, 1) = 0
                Forma(2, 0, 2) = 0
                Forma(2, 0, 3) = 0
                Forma(2, 1, 0) = 1
                Forma(2, 1, 1) = 1
                Forma(2, 1, 2) = 0
                Forma(2, 1, 3) = 0
                Forma(2, 2, 0) = 0
                Forma(2, 2, 1) = 1
                Forma(2, 2, 2) = 1
                Forma(2, 2, 3) = 0
                Forma(2, 3, 0) = 0
                Forma(2, 3, 1) = 0
                Forma(2, 3, 2) = 0
                Forma(2, 3, 3) = 0
                Forma(3, 0, 0) = 0
                Forma(3, 0, 1) = 1
                Forma(3, 0, 2) = 0
                Forma(3, 0, 3) = 0
                Forma(3, 1, 0) = 1
                Forma(3, 1, 1) = 1
                Forma(3, 1, 2) = 0
                Forma(3, 1, 3) = 0
                Forma(3, 2, 0) = 1
                Forma(3, 2, 1) = 0
                Forma(3, 2, 2) = 0
                Forma(3, 2, 3) = 0
                Forma(3, 3, 0) = 0
                Forma(3, 3, 1) = 0
                Forma(3, 3, 2) = 0
                Forma(3, 3, 3) = 0
            ' Layer 0 fills (0, 1), (0, 2), (1, 0) and (1, 1); as with ZigZagDestra, layer 2 is
            ' layer 0 moved down one row and layer 3 is layer 1 moved left one column.
            Case TipoDiBlocco.ZigZagSinistra
                mColore = Color.Green
                Forma(0, 0, 0) = 0
                Forma(0, 0, 1) = 1
                Forma(0, 0, 2) = 1
                Forma(0, 0, 3) = 0
                Forma(0, 1, 0) = 1
                Forma(0, 1, 1) = 1
                Forma(0, 1, 2) = 0
                Forma(0, 1, 3) = 0
                Forma(0, 2, 0) = 0
                Forma(0, 2, 1) = 0
                Forma(0, 2, 2) = 0
                Forma(0, 2, 3) = 0
                Forma(0, 3, 0) = 0
                Forma(0, 3, 1) = 0
                Forma(0, 3, 2) = 0
                Forma(0, 3, 3) = 0
                Forma(1, 0, 0) = 0
                Forma(1, 0, 1) = 1
                Forma(1, 0, 2) = 0
                Forma(1, 0, 3) = 0
                Forma(1, 1, 0) = 0
                Forma(1, 1, 1) = 1
                Forma(1, 1, 2) = 1
                Forma(1, 1, 3) = 0
                Forma(1, 2, 0) = 0
                Forma(1, 2, 1) = 0
                Forma(1, 2, 2) = 1
                Forma(1, 2, 3) = 0
                Forma(1, 3, 0) = 0
                Forma(1, 3, 1) = 0
                Forma(1, 3, 2) = 0
                Forma(1, 3, 3) = 0
                Forma(2, 0, 0) = 0
                Forma(2, 0, 1) = 0
                Forma(2, 0, 2) = 0
                Forma(2, 0, 3) = 0
                Forma(2, 1, 0) = 0
                Forma(2, 1, 1) = 1
                Forma(2, 1, 2) = 1
                Forma(2, 1, 3) = 0
                Forma(2, 2, 0) = 1
                Forma(2, 2, 1) = 1
                Forma(2, 2, 2) = 0
                Forma(2, 2, 3) = 0
                Forma(2, 3, 0) = 0
                Forma(2, 3, 1) = 0
                Forma(2, 3, 2) = 0
                Forma(2, 3, 3) = 0
                Forma(3, 0, 0) = 1
                Forma(3, 0, 1) = 0
                Forma(3, 0, 2) = 0
                Forma(3, 0, 3) = 0
                Forma(3, 1, 0) = 1
                Forma(3, 1, 1) = 1
                Forma(3, 1, 2) = 0
                Forma(3, 1, 3) = 0
                Forma(3, 2, 0) = 0
                Forma(3, 2, 1) = 1
                Forma(3, 2, 2) = 0
                Forma(3, 2, 3) = 0
                Forma(3, 3, 0) = 0
                Forma(3, 3, 1) = 0
                Forma(3, 3, 2) = 0
                Forma(3, 3, 3) = 0
        End Select
    End Sub
End Class
