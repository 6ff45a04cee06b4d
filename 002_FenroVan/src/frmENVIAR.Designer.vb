<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmENVIAR
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmENVIAR))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.SecPANEL1 = New Galnelia.ControlsNet.secPANEL()
        Me.lnkEMPRESA = New System.Windows.Forms.LinkLabel()
        Me.lnkFUNCIONARIOS = New System.Windows.Forms.LinkLabel()
        Me.lnkDATA_HORA = New System.Windows.Forms.LinkLabel()
        Me.pnlSELECIONAR_DRIVE = New Galnelia.ControlsNet.secPANEL()
        Me.cboDRIVE = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblDISPOSITIVO = New System.Windows.Forms.Label()
        Me.btnDRIVE_FECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnDRIVE_OK = New Galnelia.ControlsNet.secBOTAO()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlENVIANDO = New Galnelia.ControlsNet.secPANEL()
        Me.lblENVIANDO = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SecPANEL1.SuspendLayout()
        Me.pnlSELECIONAR_DRIVE.SuspendLayout()
        Me.pnlENVIANDO.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(50, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(113, 18)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Enviar dados"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = Global.FenroVan.My.Resources.Resources.iEQUIPS
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFECHAR.Location = New System.Drawing.Point(293, 198)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(75, 20)
        Me.btnFECHAR.TabIndex = 7
        Me.btnFECHAR.Text = "Fechar"
        Me.btnFECHAR.UseVisualStyleBackColor = True
        '
        'SecPANEL1
        '
        Me.SecPANEL1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.SecPANEL1.BackColor = System.Drawing.Color.White
        Me.SecPANEL1.Controls.Add(Me.lnkEMPRESA)
        Me.SecPANEL1.Controls.Add(Me.lnkFUNCIONARIOS)
        Me.SecPANEL1.Controls.Add(Me.lnkDATA_HORA)
        Me.SecPANEL1.Location = New System.Drawing.Point(12, 55)
        Me.SecPANEL1.Name = "SecPANEL1"
        Me.SecPANEL1.Size = New System.Drawing.Size(356, 137)
        Me.SecPANEL1.TabIndex = 8
        '
        'lnkEMPRESA
        '
        Me.lnkEMPRESA.AutoSize = True
        Me.lnkEMPRESA.Location = New System.Drawing.Point(18, 94)
        Me.lnkEMPRESA.Name = "lnkEMPRESA"
        Me.lnkEMPRESA.Size = New System.Drawing.Size(97, 13)
        Me.lnkEMPRESA.TabIndex = 2
        Me.lnkEMPRESA.TabStop = True
        Me.lnkEMPRESA.Text = "Enviar Empresa"
        '
        'lnkFUNCIONARIOS
        '
        Me.lnkFUNCIONARIOS.AutoSize = True
        Me.lnkFUNCIONARIOS.Location = New System.Drawing.Point(18, 60)
        Me.lnkFUNCIONARIOS.Name = "lnkFUNCIONARIOS"
        Me.lnkFUNCIONARIOS.Size = New System.Drawing.Size(118, 13)
        Me.lnkFUNCIONARIOS.TabIndex = 1
        Me.lnkFUNCIONARIOS.TabStop = True
        Me.lnkFUNCIONARIOS.Text = "Enviar Funcionários"
        '
        'lnkDATA_HORA
        '
        Me.lnkDATA_HORA.AutoSize = True
        Me.lnkDATA_HORA.Location = New System.Drawing.Point(18, 25)
        Me.lnkDATA_HORA.Name = "lnkDATA_HORA"
        Me.lnkDATA_HORA.Size = New System.Drawing.Size(116, 13)
        Me.lnkDATA_HORA.TabIndex = 0
        Me.lnkDATA_HORA.TabStop = True
        Me.lnkDATA_HORA.Text = "Enviar Data e Hora"
        '
        'pnlSELECIONAR_DRIVE
        '
        Me.pnlSELECIONAR_DRIVE.Controls.Add(Me.cboDRIVE)
        Me.pnlSELECIONAR_DRIVE.Controls.Add(Me.lblDISPOSITIVO)
        Me.pnlSELECIONAR_DRIVE.Controls.Add(Me.btnDRIVE_FECHAR)
        Me.pnlSELECIONAR_DRIVE.Controls.Add(Me.btnDRIVE_OK)
        Me.pnlSELECIONAR_DRIVE.Controls.Add(Me.Label3)
        Me.pnlSELECIONAR_DRIVE.Location = New System.Drawing.Point(187, 35)
        Me.pnlSELECIONAR_DRIVE.Name = "pnlSELECIONAR_DRIVE"
        Me.pnlSELECIONAR_DRIVE.Size = New System.Drawing.Size(320, 98)
        Me.pnlSELECIONAR_DRIVE.TabIndex = 77
        Me.pnlSELECIONAR_DRIVE.Visible = False
        '
        'cboDRIVE
        '
        Me.cboDRIVE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDRIVE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboDRIVE.FormattingEnabled = True
        Me.cboDRIVE.Location = New System.Drawing.Point(92, 33)
        Me.cboDRIVE.Name = "cboDRIVE"
        Me.cboDRIVE.Size = New System.Drawing.Size(217, 21)
        Me.cboDRIVE.TabIndex = 4
        '
        'lblDISPOSITIVO
        '
        Me.lblDISPOSITIVO.AutoSize = True
        Me.lblDISPOSITIVO.Location = New System.Drawing.Point(7, 41)
        Me.lblDISPOSITIVO.Name = "lblDISPOSITIVO"
        Me.lblDISPOSITIVO.Size = New System.Drawing.Size(69, 13)
        Me.lblDISPOSITIVO.TabIndex = 46
        Me.lblDISPOSITIVO.Text = "Dispositivo"
        '
        'btnDRIVE_FECHAR
        '
        Me.btnDRIVE_FECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDRIVE_FECHAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDRIVE_FECHAR.Location = New System.Drawing.Point(100, 67)
        Me.btnDRIVE_FECHAR.Name = "btnDRIVE_FECHAR"
        Me.btnDRIVE_FECHAR.Size = New System.Drawing.Size(84, 20)
        Me.btnDRIVE_FECHAR.TabIndex = 6
        Me.btnDRIVE_FECHAR.Text = "Fechar"
        Me.btnDRIVE_FECHAR.UseVisualStyleBackColor = True
        '
        'btnDRIVE_OK
        '
        Me.btnDRIVE_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDRIVE_OK.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDRIVE_OK.Location = New System.Drawing.Point(10, 67)
        Me.btnDRIVE_OK.Name = "btnDRIVE_OK"
        Me.btnDRIVE_OK.Size = New System.Drawing.Size(84, 20)
        Me.btnDRIVE_OK.TabIndex = 5
        Me.btnDRIVE_OK.Text = "OK"
        Me.btnDRIVE_OK.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(7, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(269, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Em qual dispositivo você deseja salvar?"
        '
        'pnlENVIANDO
        '
        Me.pnlENVIANDO.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.pnlENVIANDO.Controls.Add(Me.lblENVIANDO)
        Me.pnlENVIANDO.Controls.Add(Me.ProgressBar1)
        Me.pnlENVIANDO.Location = New System.Drawing.Point(336, 12)
        Me.pnlENVIANDO.Name = "pnlENVIANDO"
        Me.pnlENVIANDO.Size = New System.Drawing.Size(256, 96)
        Me.pnlENVIANDO.TabIndex = 3
        Me.pnlENVIANDO.Visible = False
        '
        'lblENVIANDO
        '
        Me.lblENVIANDO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblENVIANDO.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblENVIANDO.Location = New System.Drawing.Point(3, 17)
        Me.lblENVIANDO.Name = "lblENVIANDO"
        Me.lblENVIANDO.Size = New System.Drawing.Size(250, 18)
        Me.lblENVIANDO.TabIndex = 6
        Me.lblENVIANDO.Text = "Enviando dados"
        Me.lblENVIANDO.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(10, 51)
        Me.ProgressBar1.MarqueeAnimationSpeed = 50
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(235, 18)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar1.TabIndex = 0
        '
        'frmENVIAR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(380, 230)
        Me.Controls.Add(Me.pnlSELECIONAR_DRIVE)
        Me.Controls.Add(Me.pnlENVIANDO)
        Me.Controls.Add(Me.SecPANEL1)
        Me.Controls.Add(Me.btnFECHAR)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmENVIAR"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Enviar dados"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SecPANEL1.ResumeLayout(False)
        Me.SecPANEL1.PerformLayout()
        Me.pnlSELECIONAR_DRIVE.ResumeLayout(False)
        Me.pnlSELECIONAR_DRIVE.PerformLayout()
        Me.pnlENVIANDO.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnFECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents SecPANEL1 As Galnelia.ControlsNet.secPANEL
    Friend WithEvents lnkDATA_HORA As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkEMPRESA As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkFUNCIONARIOS As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlENVIANDO As Galnelia.ControlsNet.secPANEL
    Friend WithEvents lblENVIANDO As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents pnlSELECIONAR_DRIVE As Galnelia.ControlsNet.secPANEL
    Friend WithEvents cboDRIVE As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents lblDISPOSITIVO As System.Windows.Forms.Label
    Friend WithEvents btnDRIVE_FECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnDRIVE_OK As Galnelia.ControlsNet.secBOTAO
End Class
