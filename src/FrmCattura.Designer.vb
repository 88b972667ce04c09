<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCattura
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
    'Non modificarla nella finestra di modifica del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCattura))
        Me.Label1 = New System.Windows.Forms.Label
        Me.txCodice = New System.Windows.Forms.TextBox
        Me.picIndietro = New System.Windows.Forms.PictureBox
        Me.picConferma = New System.Windows.Forms.PictureBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.txQuantita = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.picCancella = New System.Windows.Forms.PictureBox
        Me.lblInfoFile = New System.Windows.Forms.Label
        Me.picVisualLetture = New System.Windows.Forms.PictureBox
        Me.ckLetturaContinua = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.Label1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label1.Location = New System.Drawing.Point(3, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(83, 28)
        Me.Label1.Text = "Codice"
        '
        'txCodice
        '
        Me.txCodice.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.txCodice.Location = New System.Drawing.Point(5, 73)
        Me.txCodice.Name = "txCodice"
        Me.txCodice.Size = New System.Drawing.Size(232, 29)
        Me.txCodice.TabIndex = 1
        '
        'picIndietro
        '
        Me.picIndietro.Image = CType(resources.GetObject("picIndietro.Image"), System.Drawing.Image)
        Me.picIndietro.Location = New System.Drawing.Point(0, 0)
        Me.picIndietro.Name = "picIndietro"
        Me.picIndietro.Size = New System.Drawing.Size(38, 38)
        Me.picIndietro.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'picConferma
        '
        Me.picConferma.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.picConferma.Image = CType(resources.GetObject("picConferma.Image"), System.Drawing.Image)
        Me.picConferma.Location = New System.Drawing.Point(124, 219)
        Me.picConferma.Name = "picConferma"
        Me.picConferma.Size = New System.Drawing.Size(48, 51)
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(240, 38)
        Me.Label4.Text = "Cattura Dati"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 38)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(240, 1)
        '
        'txQuantita
        '
        Me.txQuantita.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.txQuantita.Location = New System.Drawing.Point(3, 184)
        Me.txQuantita.Name = "txQuantita"
        Me.txQuantita.Size = New System.Drawing.Size(232, 29)
        Me.txQuantita.TabIndex = 11
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular)
        Me.Label5.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label5.Location = New System.Drawing.Point(5, 155)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(83, 29)
        Me.Label5.Text = "Quantità"
        '
        'picCancella
        '
        Me.picCancella.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.picCancella.Image = CType(resources.GetObject("picCancella.Image"), System.Drawing.Image)
        Me.picCancella.Location = New System.Drawing.Point(70, 219)
        Me.picCancella.Name = "picCancella"
        Me.picCancella.Size = New System.Drawing.Size(48, 51)
        '
        'lblInfoFile
        '
        Me.lblInfoFile.ForeColor = System.Drawing.Color.Yellow
        Me.lblInfoFile.Location = New System.Drawing.Point(7, 282)
        Me.lblInfoFile.Name = "lblInfoFile"
        Me.lblInfoFile.Size = New System.Drawing.Size(167, 35)
        '
        'picVisualLetture
        '
        Me.picVisualLetture.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.picVisualLetture.BackColor = System.Drawing.Color.SteelBlue
        Me.picVisualLetture.Image = CType(resources.GetObject("picVisualLetture.Image"), System.Drawing.Image)
        Me.picVisualLetture.Location = New System.Drawing.Point(189, 269)
        Me.picVisualLetture.Name = "picVisualLetture"
        Me.picVisualLetture.Size = New System.Drawing.Size(48, 48)
        '
        'ckLetturaContinua
        '
        Me.ckLetturaContinua.Location = New System.Drawing.Point(98, 108)
        Me.ckLetturaContinua.Name = "ckLetturaContinua"
        Me.ckLetturaContinua.Size = New System.Drawing.Size(137, 24)
        Me.ckLetturaContinua.TabIndex = 17
        Me.ckLetturaContinua.Text = "Lettura Continua"
        '
        'FrmCattura
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.SteelBlue
        Me.ClientSize = New System.Drawing.Size(240, 320)
        Me.ControlBox = False
        Me.Controls.Add(Me.ckLetturaContinua)
        Me.Controls.Add(Me.picVisualLetture)
        Me.Controls.Add(Me.lblInfoFile)
        Me.Controls.Add(Me.picCancella)
        Me.Controls.Add(Me.picIndietro)
        Me.Controls.Add(Me.txQuantita)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.picConferma)
        Me.Controls.Add(Me.txCodice)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmCattura"
        Me.Text = "Cattura Dati"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txCodice As System.Windows.Forms.TextBox
    Friend WithEvents picIndietro As System.Windows.Forms.PictureBox
    Friend WithEvents picConferma As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents txQuantita As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents picCancella As System.Windows.Forms.PictureBox
    Friend WithEvents lblInfoFile As System.Windows.Forms.Label
    Friend WithEvents picVisualLetture As System.Windows.Forms.PictureBox
    Friend WithEvents ckLetturaContinua As System.Windows.Forms.CheckBox

End Class
