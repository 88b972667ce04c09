<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmLetture
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmLetture))
        Me.picIndietro = New System.Windows.Forms.PictureBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ListLetture = New System.Windows.Forms.ListView()
        Me.Codice = New System.Windows.Forms.ColumnHeader()
        Me.Quantita = New System.Windows.Forms.ColumnHeader()
        Me.picElimina = New System.Windows.Forms.PictureBox()
        Me.lblInfoFile = New System.Windows.Forms.Label()
        Me.lblOrdinamento = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'picIndietro
        '
        Me.picIndietro.Image = CType(resources.GetObject("picIndietro.Image"), System.Drawing.Image)
        Me.picIndietro.Location = New System.Drawing.Point(0, 0)
        Me.picIndietro.Name = "picIndietro"
        Me.picIndietro.Size = New System.Drawing.Size(38, 38)
        Me.picIndietro.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 38)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(240, 1)
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(240, 38)
        Me.Label4.Text = "Letture"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ListLetture
        '
        Me.ListLetture.Columns.Add(Me.Codice)
        Me.ListLetture.Columns.Add(Me.Quantita)
        Me.ListLetture.FullRowSelect = True
        Me.ListLetture.Location = New System.Drawing.Point(1, 57)
        Me.ListLetture.Name = "ListLetture"
        Me.ListLetture.Size = New System.Drawing.Size(237, 171)
        Me.ListLetture.TabIndex = 3
        Me.ListLetture.View = System.Windows.Forms.View.Details
        '
        'Codice
        '
        Me.Codice.Text = "Codice"
        Me.Codice.Width = 150
        '
        'Quantita
        '
        Me.Quantita.Text = "Q.tà"
        Me.Quantita.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Quantita.Width = 75
        '
        'picElimina
        '
        Me.picElimina.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.picElimina.Image = CType(resources.GetObject("picElimina.Image"), System.Drawing.Image)
        Me.picElimina.Location = New System.Drawing.Point(93, 234)
        Me.picElimina.Name = "picElimina"
        Me.picElimina.Size = New System.Drawing.Size(48, 48)
        '
        'lblInfoFile
        '
        Me.lblInfoFile.ForeColor = System.Drawing.Color.Yellow
        Me.lblInfoFile.Location = New System.Drawing.Point(7, 282)
        Me.lblInfoFile.Name = "lblInfoFile"
        Me.lblInfoFile.Size = New System.Drawing.Size(230, 35)
        '
        'lblOrdinamento
        '
        Me.lblOrdinamento.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblOrdinamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lblOrdinamento.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblOrdinamento.Location = New System.Drawing.Point(3, 41)
        Me.lblOrdinamento.Name = "lblOrdinamento"
        Me.lblOrdinamento.Size = New System.Drawing.Size(234, 12)
        '
        'FrmLetture
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.SteelBlue
        Me.ClientSize = New System.Drawing.Size(240, 320)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblOrdinamento)
        Me.Controls.Add(Me.lblInfoFile)
        Me.Controls.Add(Me.picElimina)
        Me.Controls.Add(Me.ListLetture)
        Me.Controls.Add(Me.picIndietro)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Label4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmLetture"
        Me.Text = "FrmLetture"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents picIndietro As System.Windows.Forms.PictureBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ListLetture As System.Windows.Forms.ListView
    Friend WithEvents picElimina As System.Windows.Forms.PictureBox
    Friend WithEvents Codice As System.Windows.Forms.ColumnHeader
    Friend WithEvents Quantita As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblInfoFile As System.Windows.Forms.Label
    Friend WithEvents lblOrdinamento As System.Windows.Forms.Label
End Class
