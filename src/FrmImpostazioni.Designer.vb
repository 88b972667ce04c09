<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmImpostazioni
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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmImpostazioni))
        Me.Label4 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.picIndietro = New System.Windows.Forms.PictureBox
        Me.tabCtrlImpostazione = New System.Windows.Forms.TabControl
        Me.tabFileOutput = New System.Windows.Forms.TabPage
        Me.pnlEdit = New System.Windows.Forms.Panel
        Me.rbCSV = New System.Windows.Forms.RadioButton
        Me.rbLF = New System.Windows.Forms.RadioButton
        Me.txNomeFileOutput = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.picEliminaFile = New System.Windows.Forms.PictureBox
        Me.picConferma = New System.Windows.Forms.PictureBox
        Me.tabCtrlImpostazione.SuspendLayout()
        Me.tabFileOutput.SuspendLayout()
        Me.pnlEdit.SuspendLayout()
        Me.SuspendLayout()
        'Label4
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(240, 38)
        Me.Label4.Text = "Impostazioni"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'Panel2
        Me.Panel2.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 38)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(240, 1)
        'picIndietro
        Me.picIndietro.Image = CType(resources.GetObject("picIndietro.Image"), System.Drawing.Image)
        Me.picIndietro.Location = New System.Drawing.Point(0, 0)
        Me.picIndietro.Name = "picIndietro"
        Me.picIndietro.Size = New System.Drawing.Size(38, 38)
        Me.picIndietro.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        'tabCtrlImpostazione
        Me.tabCtrlImpostazione.Controls.Add(Me.tabFileOutput)
        Me.tabCtrlImpostazione.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabCtrlImpostazione.Location = New System.Drawing.Point(0, 39)
        Me.tabCtrlImpostazione.Name = "tabCtrlImpostazione"
        Me.tabCtrlImpostazione.SelectedIndex = 0
        Me.tabCtrlImpostazione.Size = New System.Drawing.Size(240, 281)
        Me.tabCtrlImpostazione.TabIndex = 8
        'tabFileOutput
        Me.tabFileOutput.BackColor = System.Drawing.Color.SteelBlue
        Me.tabFileOutput.Controls.Add(Me.pnlEdit)
        Me.tabFileOutput.Controls.Add(Me.Label3)
        Me.tabFileOutput.Controls.Add(Me.picEliminaFile)
        Me.tabFileOutput.Location = New System.Drawing.Point(4, 25)
        Me.tabFileOutput.Name = "tabFileOutput"
        Me.tabFileOutput.Size = New System.Drawing.Size(232, 252)
        Me.tabFileOutput.Text = "File Ouput"
        'pnlEdit
        Me.pnlEdit.BackColor = System.Drawing.Color.SteelBlue
        Me.pnlEdit.Controls.Add(Me.rbCSV)
        Me.pnlEdit.Controls.Add(Me.rbLF)
        Me.pnlEdit.Controls.Add(Me.txNomeFileOutput)
        Me.pnlEdit.Controls.Add(Me.Label2)
        Me.pnlEdit.Controls.Add(Me.Label1)
        Me.pnlEdit.Enabled = False
        Me.pnlEdit.Location = New System.Drawing.Point(4, 77)
        Me.pnlEdit.Name = "pnlEdit"
        Me.pnlEdit.Size = New System.Drawing.Size(224, 169)
        'rbCSV
        Me.rbCSV.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.rbCSV.Location = New System.Drawing.Point(4, 3)
        Me.rbCSV.Name = "rbCSV"
        Me.rbCSV.Size = New System.Drawing.Size(100, 20)
        Me.rbCSV.TabIndex = 6
        Me.rbCSV.Text = "CSV"
        'rbLF
        Me.rbLF.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.rbLF.Location = New System.Drawing.Point(121, 3)
        Me.rbLF.Name = "rbLF"
        Me.rbLF.Size = New System.Drawing.Size(100, 20)
        Me.rbLF.TabIndex = 7
        Me.rbLF.Text = "Lung. Fissa"
        'txNomeFileOutput
        Me.txNomeFileOutput.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txNomeFileOutput.Location = New System.Drawing.Point(3, 72)
        Me.txNomeFileOutput.Name = "txNomeFileOutput"
        Me.txNomeFileOutput.Size = New System.Drawing.Size(218, 21)
        Me.txNomeFileOutput.TabIndex = 8
        'Label2
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label2.Location = New System.Drawing.Point(3, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(218, 17)
        Me.Label2.Text = "(Es. JCatchDati.csv, JCatchDati.txt)"
        'Label1
        Me.Label1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label1.Location = New System.Drawing.Point(4, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(218, 17)
        Me.Label1.Text = "Nome File"
        'Label3
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label3.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Label3.Location = New System.Drawing.Point(58, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(170, 71)
        Me.Label3.Text = "Eliminazione del file di letture." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Prima di procedere con la " & _
            "modifica delle impostazioni è necessario eliminare le letture precedenti."
        'picEliminaFile
        Me.picEliminaFile.Image = CType(resources.GetObject("picEliminaFile.Image"), System.Drawing.Image)
        Me.picEliminaFile.Location = New System.Drawing.Point(4, 3)
        Me.picEliminaFile.Name = "picEliminaFile"
        Me.picEliminaFile.Size = New System.Drawing.Size(48, 48)
        'picConferma
        Me.picConferma.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.picConferma.Image = CType(resources.GetObject("picConferma.Image"), System.Drawing.Image)
        Me.picConferma.Location = New System.Drawing.Point(201, 0)
        Me.picConferma.Name = "picConferma"
        Me.picConferma.Size = New System.Drawing.Size(38, 38)
        Me.picConferma.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        'FrmImpostazioni
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.SteelBlue
        Me.ClientSize = New System.Drawing.Size(240, 320)
        Me.ControlBox = False
        Me.Controls.Add(Me.picConferma)
        Me.Controls.Add(Me.tabCtrlImpostazione)
        Me.Controls.Add(Me.picIndietro)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Label4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmImpostazioni"
        Me.Text = "FrmImpostazioni"
        Me.tabCtrlImpostazione.ResumeLayout(False)
        Me.tabFileOutput.ResumeLayout(False)
        Me.pnlEdit.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents picIndietro As System.Windows.Forms.PictureBox
    Friend WithEvents tabCtrlImpostazione As System.Windows.Forms.TabControl
    Friend WithEvents tabFileOutput As System.Windows.Forms.TabPage
    Friend WithEvents rbLF As System.Windows.Forms.RadioButton
    Friend WithEvents rbCSV As System.Windows.Forms.RadioButton
    Friend WithEvents txNomeFileOutput As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents picConferma As System.Windows.Forms.PictureBox
    Friend WithEvents pnlEdit As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents picEliminaFile As System.Windows.Forms.PictureBox
End Class
