' Holds one row of blocco cells, drawn at Y = row number times 20, and a full-row flag set by the
' field.
Option Explicit On
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Public Class riga

    Private mColBlocchi As New ArrayList
    Private mNumBlocchi As Integer
    Private mNumRiga As Integer
    Private mRigaPiena As Boolean

    Public Sub Disegna(ByRef graph As Graphics)
        Dim b As blocco, i As Integer
        ' Draws only the first NumeroBlocchi cells.
        For i = 0 To mNumBlocchi - 1
            b = mColBlocchi(i)
            If Not b Is Nothing Then
                b.Disegna(graph)
            End If
        Next
    End Sub
    Public Property NumeroBlocchi() As Integer
        Get
            Return mNumBlocchi
        End Get
        Set(ByVal Value As Integer)
            mNumBlocchi = Value
        End Set
    End Property
    Public Property RigaPiena() As Boolean
        Get
            Return mRigaPiena
        End Get
        Set(ByVal Value As Boolean)
            mRigaPiena = Value
        End Set
    End Property


    ''' <summary>
    ''' Cell i, counted from 1, is placed at X = 20 * i, so index 0 sits at X = 20 and row 1 at Y =
    ''' 20.
    ''' </summary>
    Public Sub New(ByVal nb As Integer, ByVal nr As Integer)
        Dim i As Integer, b As blocco
        mNumBlocchi = nb
        For i = 1 To mNumBlocchi
            b = New blocco(20 * i, nr * 20, StatoDelBlocco.Vuoto)
            mColBlocchi.Add(b)
        Next
        mRigaPiena = False
    End Sub
    ''' <summary>
    ''' Default property, so callers write r(c) to reach the cell in column c, with index 0 on the
    ''' left.
    ''' </summary>
    Default Public ReadOnly Property CollezioneBlocchi(ByVal indice As Integer) As blocco
        Get
            Return mColBlocchi(indice)
        End Get
    End Property

End Class
