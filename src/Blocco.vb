' Represents one 20-pixel cell of the field, holding its top-left pixel position, its state and
' its colour, and draws itself as a shaded square.
Option Explicit On 
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Public Class blocco

    Private mColore As Color
    Private mX As Integer
    Private mY As Integer
    Private mStatoBlocco As StatoDelBlocco


    ''' <summary>
    ''' New cells start grey; the state comes from the caller.
    ''' </summary>
    Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal sb As StatoDelBlocco)
        mX = x
        mY = y
        mColore = Color.Gray
        mStatoBlocco = sb
    End Sub
    Public Property X() As Integer
        Get
            Return mX
        End Get
        Set(ByVal Value As Integer)
            mX = Value
        End Set
    End Property
    Public Property Y() As Integer
        Get
            Return mY
        End Get
        Set(ByVal Value As Integer)
            mY = Value
        End Set
    End Property
    Public Property StatoBlocco() As StatoDelBlocco
        Get
            Return mStatoBlocco
        End Get
        Set(ByVal Value As StatoDelBlocco)
            mStatoBlocco = Value
        End Set
    End Property
    Public Property ColoreBlocco() As Color
        Get
            Return mColore
        End Get
        Set(ByVal Value As Color)
            mColore = Value
        End Set
    End Property

    Public Sub Disegna(ByRef graph As Graphics)
        Dim br As LinearGradientBrush = New LinearGradientBrush( _
                New Rectangle(mX + 1, mY + 1, 19, 18), _
                mColore, Color.WhiteSmoke, 40)

        graph.FillRectangle(br, New Rectangle(mX + 1, mY + 1, 19, 18))
        Dim p As New Pen(Color.Black)

        graph.DrawLine(p, mX + 1, mY, mX + 20 - 2, mY)
        graph.DrawLine(p, mX, mY + 1, mX, mY + 20 - 2)
        graph.DrawLine(p, mX + 20 - 1, mY + 1, mX + 20 - 1, mY + 20 - 2)
        graph.DrawLine(p, mX + 1, mY + 20 - 1, mX + 20 - 2, mY + 20 - 1)
        Dim p1 As New Pen(Color.White)
        graph.DrawLine(p1, mX + 20 - 4, mY + 4, mX + 20 - 4, mY + 20 - 5)
        graph.DrawLine(p1, mX + 4, mY + 20 - 4, mX + 20 - 5, mY + 20 - 4)
        p1.Dispose()

        p.Dispose()
        br.Dispose()
    End Sub


End Class
