<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMain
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

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form.
    'Può essere modificato in Progettazione Windows Form.  Non modificarlo mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlBottom = New System.Windows.Forms.Panel
        Me.picLogo = New System.Windows.Forms.PictureBox
        Me.lblVersion = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.picExit = New System.Windows.Forms.PictureBox
        Me.picCatturaDati = New System.Windows.Forms.PictureBox
        Me.lblCatturaDati = New System.Windows.Forms.Label
        Me.lblImpostazioni = New System.Windows.Forms.Label
        Me.picImpostazioni = New System.Windows.Forms.PictureBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.pnlBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 23)
        Me.Label1.Text = "JCatch"
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.Color.SteelBlue
        Me.pnlBottom.Controls.Add(Me.picLogo)
        Me.pnlBottom.Controls.Add(Me.lblVersion)
        Me.pnlBottom.Controls.Add(Me.Panel2)
        Me.pnlBottom.Controls.Add(Me.Label1)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlBottom.Location = New System.Drawing.Point(0, 0)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(240, 38)
        '
        'picLogo
        '
        Me.picLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picLogo.Image = CType(resources.GetObject("picLogo.Image"), System.Drawing.Image)
        Me.picLogo.Location = New System.Drawing.Point(184, 3)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Size = New System.Drawing.Size(54, 32)
        Me.picLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lblVersion
        '
        Me.lblVersion.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lblVersion.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblVersion.Location = New System.Drawing.Point(3, 22)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(82, 12)
        Me.lblVersion.Text = "ver."
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 37)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(240, 1)
        '
        'picExit
        '
        Me.picExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picExit.Image = CType(resources.GetObject("picExit.Image"), System.Drawing.Image)
        Me.picExit.Location = New System.Drawing.Point(27, 200)
        Me.picExit.Name = "picExit"
        Me.picExit.Size = New System.Drawing.Size(72, 72)
        Me.picExit.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'picCatturaDati
        '
        Me.picCatturaDati.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.picCatturaDati.Image = CType(resources.GetObject("picCatturaDati.Image"), System.Drawing.Image)
        Me.picCatturaDati.Location = New System.Drawing.Point(27, 44)
        Me.picCatturaDati.Name = "picCatturaDati"
        Me.picCatturaDati.Size = New System.Drawing.Size(72, 72)
        Me.picCatturaDati.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lblCatturaDati
        '
        Me.lblCatturaDati.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblCatturaDati.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
        Me.lblCatturaDati.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblCatturaDati.Location = New System.Drawing.Point(105, 67)
        Me.lblCatturaDati.Name = "lblCatturaDati"
        Me.lblCatturaDati.Size = New System.Drawing.Size(132, 23)
        Me.lblCatturaDati.Text = "1 - Raccolta Dati"
        '
        'lblImpostazioni
        '
        Me.lblImpostazioni.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblImpostazioni.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
        Me.lblImpostazioni.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblImpostazioni.Location = New System.Drawing.Point(105, 143)
        Me.lblImpostazioni.Name = "lblImpostazioni"
        Me.lblImpostazioni.Size = New System.Drawing.Size(132, 27)
        Me.lblImpostazioni.Text = "2 - Impostazioni"
        '
        'picImpostazioni
        '
        Me.picImpostazioni.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.picImpostazioni.Image = CType(resources.GetObject("picImpostazioni.Image"), System.Drawing.Image)
        Me.picImpostazioni.Location = New System.Drawing.Point(27, 122)
        Me.picImpostazioni.Name = "picImpostazioni"
        Me.picImpostazioni.Size = New System.Drawing.Size(72, 72)
        Me.picImpostazioni.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
        Me.Label4.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label4.Location = New System.Drawing.Point(105, 223)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(132, 27)
        Me.Label4.Text = "ESC - Esci"
        '
        'FrmMain
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.SteelBlue
        Me.ClientSize = New System.Drawing.Size(240, 320)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.picExit)
        Me.Controls.Add(Me.lblImpostazioni)
        Me.Controls.Add(Me.picImpostazioni)
        Me.Controls.Add(Me.lblCatturaDati)
        Me.Controls.Add(Me.picCatturaDati)
        Me.Controls.Add(Me.pnlBottom)
        Me.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmMain"
        Me.Text = "JCatch by PelveVo"
        Me.pnlBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents picExit As System.Windows.Forms.PictureBox
    Friend WithEvents picCatturaDati As System.Windows.Forms.PictureBox
    Friend WithEvents lblCatturaDati As System.Windows.Forms.Label
    Friend WithEvents lblImpostazioni As System.Windows.Forms.Label
    Friend WithEvents picImpostazioni As System.Windows.Forms.PictureBox
    Friend WithEvents picLogo As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label

End Class
