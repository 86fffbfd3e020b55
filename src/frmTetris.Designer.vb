Partial Public Class frmTetris
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents mnuTetris As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNuova As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPrincipale As System.Windows.Forms.MainMenu
    Friend WithEvents tmrTetris As System.Windows.Forms.Timer
    Friend WithEvents grpTetris As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblLivello As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblPunteggio As System.Windows.Forms.Label
    Friend WithEvents lblRighe As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblPausa As System.Windows.Forms.Label
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.mnuPrincipale = New System.Windows.Forms.MainMenu
        Me.mnuTetris = New System.Windows.Forms.MenuItem
        Me.mnuNuova = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.tmrTetris = New System.Windows.Forms.Timer(Me.components)
        Me.grpTetris = New System.Windows.Forms.GroupBox
        Me.lblPausa = New System.Windows.Forms.Label
        Me.lblRighe = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblPunteggio = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblLivello = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.grpTetris.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuPrincipale
        '
        Me.mnuPrincipale.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuTetris, Me.MenuItem2})
        '
        'mnuTetris
        '
        Me.mnuTetris.Index = 0
        Me.mnuTetris.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNuova, Me.MenuItem1})
        Me.mnuTetris.Text = "Tetris"
        '
        'mnuNuova
        '
        Me.mnuNuova.Index = 0
        Me.mnuNuova.Text = "Nuova partita"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 1
        Me.MenuItem1.Text = "High Scores"
        '
        'grpTetris
        '
        Me.grpTetris.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblPausa, Me.lblRighe, Me.Label4, Me.lblPunteggio, Me.Label2, Me.lblLivello, Me.Label1})
        Me.grpTetris.Location = New System.Drawing.Point(328, 8)
        Me.grpTetris.Name = "grpTetris"
        Me.grpTetris.Size = New System.Drawing.Size(144, 192)
        Me.grpTetris.TabIndex = 1
        Me.grpTetris.TabStop = False
        Me.grpTetris.Text = "Tetris"
        '
        'lblPausa
        '
        Me.lblPausa.Location = New System.Drawing.Point(40, 160)
        Me.lblPausa.Name = "lblPausa"
        Me.lblPausa.Size = New System.Drawing.Size(64, 24)
        Me.lblPausa.TabIndex = 6
        '
        'lblRighe
        '
        Me.lblRighe.Location = New System.Drawing.Point(80, 116)
        Me.lblRighe.Name = "lblRighe"
        Me.lblRighe.Size = New System.Drawing.Size(56, 24)
        Me.lblRighe.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 116)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 24)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Righe: "
        '
        'lblPunteggio
        '
        Me.lblPunteggio.Location = New System.Drawing.Point(80, 68)
        Me.lblPunteggio.Name = "lblPunteggio"
        Me.lblPunteggio.Size = New System.Drawing.Size(56, 24)
        Me.lblPunteggio.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 24)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Punteggio: "
        '
        'lblLivello
        '
        Me.lblLivello.Location = New System.Drawing.Point(80, 28)
        Me.lblLivello.Name = "lblLivello"
        Me.lblLivello.Size = New System.Drawing.Size(32, 24)
        Me.lblLivello.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Livello:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label5, Me.Label3})
        Me.GroupBox1.Location = New System.Drawing.Point(328, 312)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(144, 144)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Istruzioni"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(128, 56)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Freccia SX, DX e Basso per muoversi. Freccia in alto per ruotare; P attiva la pau" & _
        "sa."
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 80)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(128, 48)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Ogni 10 righe completate viene incrementato il livello di difficoltà."
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem3})
        Me.MenuItem2.Text = "?"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 0
        Me.MenuItem3.Text = "About"
        '
        'frmTetris
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(488, 465)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.GroupBox1, Me.grpTetris})
        Me.Menu = Me.mnuPrincipale
        Me.Name = "frmTetris"
        Me.Text = "Il Tetris del Pupazzo"
        Me.grpTetris.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
