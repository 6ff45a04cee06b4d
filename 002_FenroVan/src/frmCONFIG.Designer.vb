Partial Class frmCONFIG
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCONFIG))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnCONCLUIR = New Galnelia.ControlsNet.secBOTAO()
        Me.tbcCONFIGS = New System.Windows.Forms.TabControl()
        Me.tbpGERAL = New System.Windows.Forms.TabPage()
        Me.txtPORTA = New Galnelia.ControlsNet.secTEXT()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.lnkRSA = New System.Windows.Forms.LinkLabel()
        Me.SecBOTAO1 = New Galnelia.ControlsNet.secBOTAO()
        Me.chkSALVAR_USB = New System.Windows.Forms.CheckBox()
        Me.txtVERSAO = New Galnelia.ControlsNet.secTEXT()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cboMODELO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtFIRMWARE = New Galnelia.ControlsNet.secTEXT()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.chkVERAO = New System.Windows.Forms.CheckBox()
        Me.txtIP = New Galnelia.ControlsNet.secTEXT()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboAVANCO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.cboTIPO_CORTE = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnVERAO_FIM = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.mskVERAO_FIM = New Galnelia.ControlsNet.secMASKED()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnVERAO_INI = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.mskVERAO_INI = New Galnelia.ControlsNet.secMASKED()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tbpENTRADA_DADOS = New System.Windows.Forms.TabPage()
        Me.cboCRACHA_AUTENTICACAO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboCRACHA_COD_USADO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chkHABILITAR_CRACHA = New System.Windows.Forms.CheckBox()
        Me.cboTECLADO_AUTENTICACAO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cboTECLADO_COD_USADO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkHABILITAR_TECLADO = New System.Windows.Forms.CheckBox()
        Me.tbpBIOMETRIA = New System.Windows.Forms.TabPage()
        Me.cboTIPO_BIOMETRIA = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.cbo1N_AUTENTICACAO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.chkHABILITAR_1N = New System.Windows.Forms.CheckBox()
        Me.cboBIOMETRIA_AUTENTICACAO = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.tbpSTATUS = New System.Windows.Forms.TabPage()
        Me.btnSTATUS = New Galnelia.ControlsNet.secBOTAO()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.dgvSTATUS = New System.Windows.Forms.DataGridView()
        Me.tbpMRP = New System.Windows.Forms.TabPage()
        Me.nudINTERVALO_RECEBER_REGISTROS = New System.Windows.Forms.NumericUpDown()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtNSR = New Galnelia.ControlsNet.secTEXT()
        Me.btnDATA_MRP = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.mskDATA_MRP = New Galnelia.ControlsNet.secMASKED()
        Me.btnENVIAR_REPOSICIONAR = New Galnelia.ControlsNet.secBOTAO()
        Me.optNSR_NSR = New System.Windows.Forms.RadioButton()
        Me.optNSR_DATA = New System.Windows.Forms.RadioButton()
        Me.optNSR_PRIMEIRO = New System.Windows.Forms.RadioButton()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.tbpCREDENCIAIS = New System.Windows.Forms.TabPage()
        Me.pnlDICA = New Galnelia.ControlsNet.secPANEL()
        Me.lblDICA = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.btnDESMARCAR_EQUIP = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnMARCAR_EQUIP = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnAPAGAR_EQUIP = New Galnelia.ControlsNet.secBOTAO()
        Me.btnLISTAR = New Galnelia.ControlsNet.secBOTAO()
        Me.dgvCREDENCIAIS = New System.Windows.Forms.DataGridView()
        Me.btnFECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.mc = New System.Windows.Forms.MonthCalendar()
        Me.btnENVIAR = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.btnRECEBER = New Galnelia.ControlsNet.secFLATBOTAO()
        Me.lblVERSAO = New System.Windows.Forms.Label()
        Me.pnlSELECIONAR_DRIVE = New Galnelia.ControlsNet.secPANEL()
        Me.cboDRIVE = New Galnelia.ControlsNet.secCOMBOBOX()
        Me.lblDISPOSITIVO = New System.Windows.Forms.Label()
        Me.btnDRIVE_FECHAR = New Galnelia.ControlsNet.secBOTAO()
        Me.btnDRIVE_OK = New Galnelia.ControlsNet.secBOTAO()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.pnlRSA = New Galnelia.ControlsNet.secPANEL()
        Me.txtUSUARIO = New Galnelia.ControlsNet.secTEXT()
        Me.txtSENHA = New Galnelia.ControlsNet.secTEXT()
        Me.txtCPF = New Galnelia.ControlsNet.secMASKED()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtCHAVE_RSA = New Galnelia.ControlsNet.secTEXT()
        Me.txtEXPOENTE = New Galnelia.ControlsNet.secTEXT()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.btnFECHAR_RSA = New Galnelia.ControlsNet.secBOTAO()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbcCONFIGS.SuspendLayout()
        Me.tbpGERAL.SuspendLayout()
        Me.tbpENTRADA_DADOS.SuspendLayout()
        Me.tbpBIOMETRIA.SuspendLayout()
        Me.tbpSTATUS.SuspendLayout()
        CType(Me.dgvSTATUS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpMRP.SuspendLayout()
        CType(Me.nudINTERVALO_RECEBER_REGISTROS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpCREDENCIAIS.SuspendLayout()
        Me.pnlDICA.SuspendLayout()
        CType(Me.dgvCREDENCIAIS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSELECIONAR_DRIVE.SuspendLayout()
        Me.pnlRSA.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(50, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(123, 18)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Configurações"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.iEQUIPS
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'btnCONCLUIR
        '
        Me.btnCONCLUIR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCONCLUIR.Location = New System.Drawing.Point(12, 523)
        Me.btnCONCLUIR.Name = "btnCONCLUIR"
        Me.btnCONCLUIR.Size = New System.Drawing.Size(75, 20)
        Me.btnCONCLUIR.TabIndex = 8
        Me.btnCONCLUIR.Text = "Concluir"
        Me.btnCONCLUIR.UseVisualStyleBackColor = True
        '
        'tbcCONFIGS
        '
        Me.tbcCONFIGS.Controls.Add(Me.tbpGERAL)
        Me.tbcCONFIGS.Controls.Add(Me.tbpENTRADA_DADOS)
        Me.tbcCONFIGS.Controls.Add(Me.tbpBIOMETRIA)
        Me.tbcCONFIGS.Controls.Add(Me.tbpSTATUS)
        Me.tbcCONFIGS.Controls.Add(Me.tbpMRP)
        Me.tbcCONFIGS.Controls.Add(Me.tbpCREDENCIAIS)
        Me.tbcCONFIGS.Location = New System.Drawing.Point(12, 59)
        Me.tbcCONFIGS.Name = "tbcCONFIGS"
        Me.tbcCONFIGS.SelectedIndex = 0
        Me.tbcCONFIGS.Size = New System.Drawing.Size(578, 453)
        Me.tbcCONFIGS.TabIndex = 0
        '
        'tbpGERAL
        '
        Me.tbpGERAL.Controls.Add(Me.txtPORTA)
        Me.tbpGERAL.Controls.Add(Me.Label23)
        Me.tbpGERAL.Controls.Add(Me.lnkRSA)
        Me.tbpGERAL.Controls.Add(Me.SecBOTAO1)
        Me.tbpGERAL.Controls.Add(Me.chkSALVAR_USB)
        Me.tbpGERAL.Controls.Add(Me.txtVERSAO)
        Me.tbpGERAL.Controls.Add(Me.Label18)
        Me.tbpGERAL.Controls.Add(Me.cboMODELO)
        Me.tbpGERAL.Controls.Add(Me.Label15)
        Me.tbpGERAL.Controls.Add(Me.txtFIRMWARE)
        Me.tbpGERAL.Controls.Add(Me.Label14)
        Me.tbpGERAL.Controls.Add(Me.chkVERAO)
        Me.tbpGERAL.Controls.Add(Me.txtIP)
        Me.tbpGERAL.Controls.Add(Me.Label2)
        Me.tbpGERAL.Controls.Add(Me.cboAVANCO)
        Me.tbpGERAL.Controls.Add(Me.cboTIPO_CORTE)
        Me.tbpGERAL.Controls.Add(Me.Label6)
        Me.tbpGERAL.Controls.Add(Me.Label5)
        Me.tbpGERAL.Controls.Add(Me.btnVERAO_FIM)
        Me.tbpGERAL.Controls.Add(Me.mskVERAO_FIM)
        Me.tbpGERAL.Controls.Add(Me.Label4)
        Me.tbpGERAL.Controls.Add(Me.btnVERAO_INI)
        Me.tbpGERAL.Controls.Add(Me.mskVERAO_INI)
        Me.tbpGERAL.Controls.Add(Me.Label3)
        Me.tbpGERAL.Location = New System.Drawing.Point(4, 22)
        Me.tbpGERAL.Name = "tbpGERAL"
        Me.tbpGERAL.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpGERAL.Size = New System.Drawing.Size(570, 427)
        Me.tbpGERAL.TabIndex = 1
        Me.tbpGERAL.Text = "Geral"
        Me.tbpGERAL.UseVisualStyleBackColor = True
        '
        'txtPORTA
        '
        Me.txtPORTA.AutoTab = True
        Me.txtPORTA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtPORTA.Location = New System.Drawing.Point(237, 62)
        Me.txtPORTA.MaxLength = 5
        Me.txtPORTA.Name = "txtPORTA"
        Me.txtPORTA.Size = New System.Drawing.Size(146, 21)
        Me.txtPORTA.TabIndex = 1
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(39, 70)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(37, 13)
        Me.Label23.TabIndex = 146
        Me.Label23.Text = "Porta"
        '
        'lnkRSA
        '
        Me.lnkRSA.AutoSize = True
        Me.lnkRSA.Location = New System.Drawing.Point(390, 97)
        Me.lnkRSA.Name = "lnkRSA"
        Me.lnkRSA.Size = New System.Drawing.Size(145, 13)
        Me.lnkRSA.TabIndex = 3
        Me.lnkRSA.TabStop = True
        Me.lnkRSA.Text = "Configurar Autenticação"
        Me.lnkRSA.Visible = False
        '
        'SecBOTAO1
        '
        Me.SecBOTAO1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SecBOTAO1.Location = New System.Drawing.Point(393, 273)
        Me.SecBOTAO1.Name = "SecBOTAO1"
        Me.SecBOTAO1.Size = New System.Drawing.Size(133, 20)
        Me.SecBOTAO1.TabIndex = 9
        Me.SecBOTAO1.Text = "Enviar Horario Verão"
        Me.SecBOTAO1.UseVisualStyleBackColor = True
        Me.SecBOTAO1.Visible = False
        '
        'chkSALVAR_USB
        '
        Me.chkSALVAR_USB.AutoSize = True
        Me.chkSALVAR_USB.Location = New System.Drawing.Point(237, 367)
        Me.chkSALVAR_USB.Name = "chkSALVAR_USB"
        Me.chkSALVAR_USB.Size = New System.Drawing.Size(146, 17)
        Me.chkSALVAR_USB.TabIndex = 12
        Me.chkSALVAR_USB.TabStop = False
        Me.chkSALVAR_USB.Text = "Salvar listas em USB"
        Me.chkSALVAR_USB.UseVisualStyleBackColor = True
        '
        'txtVERSAO
        '
        Me.txtVERSAO.AutoTab = True
        Me.txtVERSAO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtVERSAO.Location = New System.Drawing.Point(237, 142)
        Me.txtVERSAO.MaxLength = 15
        Me.txtVERSAO.Name = "txtVERSAO"
        Me.txtVERSAO.ReadOnly = True
        Me.txtVERSAO.Size = New System.Drawing.Size(146, 21)
        Me.txtVERSAO.TabIndex = 5
        Me.txtVERSAO.TabStop = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(39, 150)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(71, 13)
        Me.Label18.TabIndex = 138
        Me.Label18.Text = "Versão DLL"
        '
        'cboMODELO
        '
        Me.cboMODELO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMODELO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboMODELO.FormattingEnabled = True
        Me.cboMODELO.Location = New System.Drawing.Point(237, 89)
        Me.cboMODELO.Name = "cboMODELO"
        Me.cboMODELO.Size = New System.Drawing.Size(146, 21)
        Me.cboMODELO.TabIndex = 2
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(39, 97)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(47, 13)
        Me.Label15.TabIndex = 136
        Me.Label15.Text = "Modelo"
        '
        'txtFIRMWARE
        '
        Me.txtFIRMWARE.AutoTab = True
        Me.txtFIRMWARE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtFIRMWARE.Location = New System.Drawing.Point(237, 115)
        Me.txtFIRMWARE.MaxLength = 15
        Me.txtFIRMWARE.Name = "txtFIRMWARE"
        Me.txtFIRMWARE.Size = New System.Drawing.Size(146, 21)
        Me.txtFIRMWARE.TabIndex = 4
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(39, 123)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(103, 13)
        Me.Label14.TabIndex = 134
        Me.Label14.Text = "Versão Firmware"
        '
        'chkVERAO
        '
        Me.chkVERAO.AutoSize = True
        Me.chkVERAO.Location = New System.Drawing.Point(42, 195)
        Me.chkVERAO.Name = "chkVERAO"
        Me.chkVERAO.Size = New System.Drawing.Size(173, 17)
        Me.chkVERAO.TabIndex = 6
        Me.chkVERAO.TabStop = False
        Me.chkVERAO.Text = "Habilitar horário de verão"
        Me.chkVERAO.UseVisualStyleBackColor = True
        '
        'txtIP
        '
        Me.txtIP.AutoTab = True
        Me.txtIP.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtIP.Location = New System.Drawing.Point(237, 35)
        Me.txtIP.MaxLength = 80
        Me.txtIP.Name = "txtIP"
        Me.txtIP.Size = New System.Drawing.Size(292, 21)
        Me.txtIP.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(39, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 13)
        Me.Label2.TabIndex = 131
        Me.Label2.Text = "IP / Endereço"
        '
        'cboAVANCO
        '
        Me.cboAVANCO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAVANCO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboAVANCO.FormattingEnabled = True
        Me.cboAVANCO.Location = New System.Drawing.Point(237, 303)
        Me.cboAVANCO.Name = "cboAVANCO"
        Me.cboAVANCO.Size = New System.Drawing.Size(146, 21)
        Me.cboAVANCO.TabIndex = 10
        '
        'cboTIPO_CORTE
        '
        Me.cboTIPO_CORTE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPO_CORTE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboTIPO_CORTE.FormattingEnabled = True
        Me.cboTIPO_CORTE.Location = New System.Drawing.Point(237, 330)
        Me.cboTIPO_CORTE.Name = "cboTIPO_CORTE"
        Me.cboTIPO_CORTE.Size = New System.Drawing.Size(146, 21)
        Me.cboTIPO_CORTE.TabIndex = 11
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(39, 338)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(173, 13)
        Me.Label6.TabIndex = 128
        Me.Label6.Text = "Tipo de Corte da Impressora"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(39, 311)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(137, 13)
        Me.Label5.TabIndex = 127
        Me.Label5.Text = "Avanço da Impressora"
        '
        'btnVERAO_FIM
        '
        Me.btnVERAO_FIM.BackColor = System.Drawing.Color.Transparent
        Me.btnVERAO_FIM.BackgroundImage = CType(resources.GetObject("btnVERAO_FIM.BackgroundImage"), System.Drawing.Image)
        Me.btnVERAO_FIM.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnVERAO_FIM.Enabled = False
        Me.btnVERAO_FIM.FlatAppearance.BorderSize = 0
        Me.btnVERAO_FIM.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnVERAO_FIM.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnVERAO_FIM.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnVERAO_FIM.Location = New System.Drawing.Point(336, 244)
        Me.btnVERAO_FIM.Name = "btnVERAO_FIM"
        Me.btnVERAO_FIM.Size = New System.Drawing.Size(21, 21)
        Me.btnVERAO_FIM.TabIndex = 126
        Me.btnVERAO_FIM.TabStop = False
        Me.btnVERAO_FIM.UseVisualStyleBackColor = False
        '
        'mskVERAO_FIM
        '
        Me.mskVERAO_FIM.Enabled = False
        Me.mskVERAO_FIM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.mskVERAO_FIM.Location = New System.Drawing.Point(256, 244)
        Me.mskVERAO_FIM.Mask = "##/##/####"
        Me.mskVERAO_FIM.Name = "mskVERAO_FIM"
        Me.mskVERAO_FIM.Size = New System.Drawing.Size(74, 21)
        Me.mskVERAO_FIM.TabIndex = 8
        Me.mskVERAO_FIM.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskVERAO_FIM.ValidatingType = GetType(Date)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(58, 252)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 13)
        Me.Label4.TabIndex = 124
        Me.Label4.Text = "Horário Verão Fim"
        '
        'btnVERAO_INI
        '
        Me.btnVERAO_INI.BackColor = System.Drawing.Color.Transparent
        Me.btnVERAO_INI.BackgroundImage = CType(resources.GetObject("btnVERAO_INI.BackgroundImage"), System.Drawing.Image)
        Me.btnVERAO_INI.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnVERAO_INI.Enabled = False
        Me.btnVERAO_INI.FlatAppearance.BorderSize = 0
        Me.btnVERAO_INI.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnVERAO_INI.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnVERAO_INI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnVERAO_INI.Location = New System.Drawing.Point(336, 217)
        Me.btnVERAO_INI.Name = "btnVERAO_INI"
        Me.btnVERAO_INI.Size = New System.Drawing.Size(21, 21)
        Me.btnVERAO_INI.TabIndex = 123
        Me.btnVERAO_INI.TabStop = False
        Me.btnVERAO_INI.UseVisualStyleBackColor = False
        '
        'mskVERAO_INI
        '
        Me.mskVERAO_INI.Enabled = False
        Me.mskVERAO_INI.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.mskVERAO_INI.Location = New System.Drawing.Point(256, 217)
        Me.mskVERAO_INI.Mask = "##/##/####"
        Me.mskVERAO_INI.Name = "mskVERAO_INI"
        Me.mskVERAO_INI.Size = New System.Drawing.Size(74, 21)
        Me.mskVERAO_INI.TabIndex = 7
        Me.mskVERAO_INI.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskVERAO_INI.ValidatingType = GetType(Date)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(58, 225)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(121, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Horário Verão Início"
        '
        'tbpENTRADA_DADOS
        '
        Me.tbpENTRADA_DADOS.Controls.Add(Me.cboCRACHA_AUTENTICACAO)
        Me.tbpENTRADA_DADOS.Controls.Add(Me.Label9)
        Me.tbpENTRADA_DADOS.Controls.Add(Me.cboCRACHA_COD_USADO)
        Me.tbpENTRADA_DADOS.Controls.Add(Me.Label10)
        Me.tbpENTRADA_DADOS.Controls.Add(Me.chkHABILITAR_CRACHA)
        Me.tbpENTRADA_DADOS.Controls.Add(Me.cboTECLADO_AUTENTICACAO)
        Me.tbpENTRADA_DADOS.Controls.Add(Me.Label8)
        Me.tbpENTRADA_DADOS.Controls.Add(Me.cboTECLADO_COD_USADO)
        Me.tbpENTRADA_DADOS.Controls.Add(Me.Label7)
        Me.tbpENTRADA_DADOS.Controls.Add(Me.chkHABILITAR_TECLADO)
        Me.tbpENTRADA_DADOS.Location = New System.Drawing.Point(4, 22)
        Me.tbpENTRADA_DADOS.Name = "tbpENTRADA_DADOS"
        Me.tbpENTRADA_DADOS.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpENTRADA_DADOS.Size = New System.Drawing.Size(570, 427)
        Me.tbpENTRADA_DADOS.TabIndex = 2
        Me.tbpENTRADA_DADOS.Text = "Entrada de Dados"
        Me.tbpENTRADA_DADOS.UseVisualStyleBackColor = True
        '
        'cboCRACHA_AUTENTICACAO
        '
        Me.cboCRACHA_AUTENTICACAO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCRACHA_AUTENTICACAO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboCRACHA_AUTENTICACAO.FormattingEnabled = True
        Me.cboCRACHA_AUTENTICACAO.Location = New System.Drawing.Point(182, 245)
        Me.cboCRACHA_AUTENTICACAO.Name = "cboCRACHA_AUTENTICACAO"
        Me.cboCRACHA_AUTENTICACAO.Size = New System.Drawing.Size(230, 21)
        Me.cboCRACHA_AUTENTICACAO.TabIndex = 5
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(67, 253)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 13)
        Me.Label9.TabIndex = 138
        Me.Label9.Text = "Autenticação"
        '
        'cboCRACHA_COD_USADO
        '
        Me.cboCRACHA_COD_USADO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCRACHA_COD_USADO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboCRACHA_COD_USADO.FormattingEnabled = True
        Me.cboCRACHA_COD_USADO.Location = New System.Drawing.Point(182, 218)
        Me.cboCRACHA_COD_USADO.Name = "cboCRACHA_COD_USADO"
        Me.cboCRACHA_COD_USADO.Size = New System.Drawing.Size(133, 21)
        Me.cboCRACHA_COD_USADO.TabIndex = 4
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(67, 226)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(98, 13)
        Me.Label10.TabIndex = 136
        Me.Label10.Text = "Código utilizado"
        '
        'chkHABILITAR_CRACHA
        '
        Me.chkHABILITAR_CRACHA.AutoSize = True
        Me.chkHABILITAR_CRACHA.Checked = True
        Me.chkHABILITAR_CRACHA.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHABILITAR_CRACHA.Location = New System.Drawing.Point(48, 193)
        Me.chkHABILITAR_CRACHA.Name = "chkHABILITAR_CRACHA"
        Me.chkHABILITAR_CRACHA.Size = New System.Drawing.Size(115, 17)
        Me.chkHABILITAR_CRACHA.TabIndex = 3
        Me.chkHABILITAR_CRACHA.TabStop = False
        Me.chkHABILITAR_CRACHA.Text = "Habilitar crachá"
        Me.chkHABILITAR_CRACHA.UseVisualStyleBackColor = True
        '
        'cboTECLADO_AUTENTICACAO
        '
        Me.cboTECLADO_AUTENTICACAO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTECLADO_AUTENTICACAO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboTECLADO_AUTENTICACAO.FormattingEnabled = True
        Me.cboTECLADO_AUTENTICACAO.Location = New System.Drawing.Point(182, 112)
        Me.cboTECLADO_AUTENTICACAO.Name = "cboTECLADO_AUTENTICACAO"
        Me.cboTECLADO_AUTENTICACAO.Size = New System.Drawing.Size(230, 21)
        Me.cboTECLADO_AUTENTICACAO.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(67, 120)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 13)
        Me.Label8.TabIndex = 133
        Me.Label8.Text = "Autenticação"
        '
        'cboTECLADO_COD_USADO
        '
        Me.cboTECLADO_COD_USADO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTECLADO_COD_USADO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboTECLADO_COD_USADO.FormattingEnabled = True
        Me.cboTECLADO_COD_USADO.Location = New System.Drawing.Point(182, 85)
        Me.cboTECLADO_COD_USADO.Name = "cboTECLADO_COD_USADO"
        Me.cboTECLADO_COD_USADO.Size = New System.Drawing.Size(133, 21)
        Me.cboTECLADO_COD_USADO.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(67, 93)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(98, 13)
        Me.Label7.TabIndex = 131
        Me.Label7.Text = "Código utilizado"
        '
        'chkHABILITAR_TECLADO
        '
        Me.chkHABILITAR_TECLADO.AutoSize = True
        Me.chkHABILITAR_TECLADO.Checked = True
        Me.chkHABILITAR_TECLADO.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHABILITAR_TECLADO.Location = New System.Drawing.Point(48, 60)
        Me.chkHABILITAR_TECLADO.Name = "chkHABILITAR_TECLADO"
        Me.chkHABILITAR_TECLADO.Size = New System.Drawing.Size(118, 17)
        Me.chkHABILITAR_TECLADO.TabIndex = 0
        Me.chkHABILITAR_TECLADO.TabStop = False
        Me.chkHABILITAR_TECLADO.Text = "Habilitar teclado"
        Me.chkHABILITAR_TECLADO.UseVisualStyleBackColor = True
        '
        'tbpBIOMETRIA
        '
        Me.tbpBIOMETRIA.Controls.Add(Me.cboTIPO_BIOMETRIA)
        Me.tbpBIOMETRIA.Controls.Add(Me.Label24)
        Me.tbpBIOMETRIA.Controls.Add(Me.cbo1N_AUTENTICACAO)
        Me.tbpBIOMETRIA.Controls.Add(Me.Label47)
        Me.tbpBIOMETRIA.Controls.Add(Me.chkHABILITAR_1N)
        Me.tbpBIOMETRIA.Controls.Add(Me.cboBIOMETRIA_AUTENTICACAO)
        Me.tbpBIOMETRIA.Controls.Add(Me.Label11)
        Me.tbpBIOMETRIA.Location = New System.Drawing.Point(4, 22)
        Me.tbpBIOMETRIA.Name = "tbpBIOMETRIA"
        Me.tbpBIOMETRIA.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpBIOMETRIA.Size = New System.Drawing.Size(570, 427)
        Me.tbpBIOMETRIA.TabIndex = 3
        Me.tbpBIOMETRIA.Text = "Biometria"
        Me.tbpBIOMETRIA.UseVisualStyleBackColor = True
        '
        'cboTIPO_BIOMETRIA
        '
        Me.cboTIPO_BIOMETRIA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTIPO_BIOMETRIA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboTIPO_BIOMETRIA.FormattingEnabled = True
        Me.cboTIPO_BIOMETRIA.Location = New System.Drawing.Point(179, 65)
        Me.cboTIPO_BIOMETRIA.Name = "cboTIPO_BIOMETRIA"
        Me.cboTIPO_BIOMETRIA.Size = New System.Drawing.Size(165, 21)
        Me.cboTIPO_BIOMETRIA.TabIndex = 137
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(42, 68)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(107, 13)
        Me.Label24.TabIndex = 138
        Me.Label24.Text = "Tipo da biometria"
        '
        'cbo1N_AUTENTICACAO
        '
        Me.cbo1N_AUTENTICACAO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo1N_AUTENTICACAO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cbo1N_AUTENTICACAO.FormattingEnabled = True
        Me.cbo1N_AUTENTICACAO.Location = New System.Drawing.Point(179, 219)
        Me.cbo1N_AUTENTICACAO.Name = "cbo1N_AUTENTICACAO"
        Me.cbo1N_AUTENTICACAO.Size = New System.Drawing.Size(188, 21)
        Me.cbo1N_AUTENTICACAO.TabIndex = 2
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(64, 227)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(80, 13)
        Me.Label47.TabIndex = 136
        Me.Label47.Text = "Autenticação"
        '
        'chkHABILITAR_1N
        '
        Me.chkHABILITAR_1N.AutoSize = True
        Me.chkHABILITAR_1N.Checked = True
        Me.chkHABILITAR_1N.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHABILITAR_1N.Location = New System.Drawing.Point(45, 194)
        Me.chkHABILITAR_1N.Name = "chkHABILITAR_1N"
        Me.chkHABILITAR_1N.Size = New System.Drawing.Size(126, 17)
        Me.chkHABILITAR_1N.TabIndex = 1
        Me.chkHABILITAR_1N.TabStop = False
        Me.chkHABILITAR_1N.Text = "Habilitar 1 para N"
        Me.chkHABILITAR_1N.UseVisualStyleBackColor = True
        '
        'cboBIOMETRIA_AUTENTICACAO
        '
        Me.cboBIOMETRIA_AUTENTICACAO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBIOMETRIA_AUTENTICACAO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.cboBIOMETRIA_AUTENTICACAO.FormattingEnabled = True
        Me.cboBIOMETRIA_AUTENTICACAO.Location = New System.Drawing.Point(179, 115)
        Me.cboBIOMETRIA_AUTENTICACAO.Name = "cboBIOMETRIA_AUTENTICACAO"
        Me.cboBIOMETRIA_AUTENTICACAO.Size = New System.Drawing.Size(165, 21)
        Me.cboBIOMETRIA_AUTENTICACAO.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(42, 118)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 13)
        Me.Label11.TabIndex = 133
        Me.Label11.Text = "Autenticação"
        '
        'tbpSTATUS
        '
        Me.tbpSTATUS.Controls.Add(Me.btnSTATUS)
        Me.tbpSTATUS.Controls.Add(Me.Label12)
        Me.tbpSTATUS.Controls.Add(Me.dgvSTATUS)
        Me.tbpSTATUS.Location = New System.Drawing.Point(4, 22)
        Me.tbpSTATUS.Name = "tbpSTATUS"
        Me.tbpSTATUS.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpSTATUS.Size = New System.Drawing.Size(570, 427)
        Me.tbpSTATUS.TabIndex = 4
        Me.tbpSTATUS.Text = "Status"
        Me.tbpSTATUS.UseVisualStyleBackColor = True
        '
        'btnSTATUS
        '
        Me.btnSTATUS.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSTATUS.Location = New System.Drawing.Point(9, 343)
        Me.btnSTATUS.Name = "btnSTATUS"
        Me.btnSTATUS.Size = New System.Drawing.Size(94, 20)
        Me.btnSTATUS.TabIndex = 0
        Me.btnSTATUS.Text = "Obter Status"
        Me.btnSTATUS.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 7)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(43, 13)
        Me.Label12.TabIndex = 134
        Me.Label12.Text = "Status"
        '
        'dgvSTATUS
        '
        Me.dgvSTATUS.AllowUserToAddRows = False
        Me.dgvSTATUS.AllowUserToDeleteRows = False
        Me.dgvSTATUS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvSTATUS.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvSTATUS.BackgroundColor = System.Drawing.Color.White
        Me.dgvSTATUS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvSTATUS.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Navy
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSTATUS.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvSTATUS.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSTATUS.Cursor = System.Windows.Forms.Cursors.Default
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(231, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvSTATUS.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvSTATUS.GridColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.dgvSTATUS.Location = New System.Drawing.Point(9, 23)
        Me.dgvSTATUS.Name = "dgvSTATUS"
        Me.dgvSTATUS.ReadOnly = True
        Me.dgvSTATUS.RowHeadersVisible = False
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.dgvSTATUS.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvSTATUS.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvSTATUS.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.dgvSTATUS.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSTATUS.Size = New System.Drawing.Size(548, 314)
        Me.dgvSTATUS.TabIndex = 7
        '
        'tbpMRP
        '
        Me.tbpMRP.Controls.Add(Me.nudINTERVALO_RECEBER_REGISTROS)
        Me.tbpMRP.Controls.Add(Me.Label28)
        Me.tbpMRP.Controls.Add(Me.Label27)
        Me.tbpMRP.Controls.Add(Me.Label26)
        Me.tbpMRP.Controls.Add(Me.txtNSR)
        Me.tbpMRP.Controls.Add(Me.btnDATA_MRP)
        Me.tbpMRP.Controls.Add(Me.mskDATA_MRP)
        Me.tbpMRP.Controls.Add(Me.btnENVIAR_REPOSICIONAR)
        Me.tbpMRP.Controls.Add(Me.optNSR_NSR)
        Me.tbpMRP.Controls.Add(Me.optNSR_DATA)
        Me.tbpMRP.Controls.Add(Me.optNSR_PRIMEIRO)
        Me.tbpMRP.Controls.Add(Me.Label13)
        Me.tbpMRP.Location = New System.Drawing.Point(4, 22)
        Me.tbpMRP.Name = "tbpMRP"
        Me.tbpMRP.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpMRP.Size = New System.Drawing.Size(570, 427)
        Me.tbpMRP.TabIndex = 5
        Me.tbpMRP.Text = "MRP"
        Me.tbpMRP.UseVisualStyleBackColor = True
        '
        'nudINTERVALO_RECEBER_REGISTROS
        '
        Me.nudINTERVALO_RECEBER_REGISTROS.Location = New System.Drawing.Point(217, 310)
        Me.nudINTERVALO_RECEBER_REGISTROS.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.nudINTERVALO_RECEBER_REGISTROS.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudINTERVALO_RECEBER_REGISTROS.Name = "nudINTERVALO_RECEBER_REGISTROS"
        Me.nudINTERVALO_RECEBER_REGISTROS.Size = New System.Drawing.Size(58, 21)
        Me.nudINTERVALO_RECEBER_REGISTROS.TabIndex = 148
        Me.nudINTERVALO_RECEBER_REGISTROS.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(281, 312)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(61, 13)
        Me.Label28.TabIndex = 147
        Me.Label28.Text = "segundos"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(23, 312)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(188, 13)
        Me.Label27.TabIndex = 146
        Me.Label27.Text = "Verificar novos registros a cada"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(23, 283)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(165, 13)
        Me.Label26.TabIndex = 142
        Me.Label26.Text = "Reportar Eventos Online"
        '
        'txtNSR
        '
        Me.txtNSR.AutoTab = True
        Me.txtNSR.Enabled = False
        Me.txtNSR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtNSR.Location = New System.Drawing.Point(147, 160)
        Me.txtNSR.MaxLength = 9
        Me.txtNSR.Name = "txtNSR"
        Me.txtNSR.Size = New System.Drawing.Size(74, 21)
        Me.txtNSR.TabIndex = 139
        '
        'btnDATA_MRP
        '
        Me.btnDATA_MRP.BackColor = System.Drawing.Color.Transparent
        Me.btnDATA_MRP.BackgroundImage = CType(resources.GetObject("btnDATA_MRP.BackgroundImage"), System.Drawing.Image)
        Me.btnDATA_MRP.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDATA_MRP.Enabled = False
        Me.btnDATA_MRP.FlatAppearance.BorderSize = 0
        Me.btnDATA_MRP.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnDATA_MRP.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnDATA_MRP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDATA_MRP.Location = New System.Drawing.Point(227, 133)
        Me.btnDATA_MRP.Name = "btnDATA_MRP"
        Me.btnDATA_MRP.Size = New System.Drawing.Size(21, 21)
        Me.btnDATA_MRP.TabIndex = 141
        Me.btnDATA_MRP.TabStop = False
        Me.btnDATA_MRP.UseVisualStyleBackColor = False
        '
        'mskDATA_MRP
        '
        Me.mskDATA_MRP.Enabled = False
        Me.mskDATA_MRP.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.mskDATA_MRP.Location = New System.Drawing.Point(147, 133)
        Me.mskDATA_MRP.Mask = "##/##/####"
        Me.mskDATA_MRP.Name = "mskDATA_MRP"
        Me.mskDATA_MRP.Size = New System.Drawing.Size(74, 21)
        Me.mskDATA_MRP.TabIndex = 120
        Me.mskDATA_MRP.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.mskDATA_MRP.ValidatingType = GetType(Date)
        '
        'btnENVIAR_REPOSICIONAR
        '
        Me.btnENVIAR_REPOSICIONAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnENVIAR_REPOSICIONAR.Location = New System.Drawing.Point(26, 214)
        Me.btnENVIAR_REPOSICIONAR.Name = "btnENVIAR_REPOSICIONAR"
        Me.btnENVIAR_REPOSICIONAR.Size = New System.Drawing.Size(75, 20)
        Me.btnENVIAR_REPOSICIONAR.TabIndex = 140
        Me.btnENVIAR_REPOSICIONAR.Text = "Enviar"
        Me.btnENVIAR_REPOSICIONAR.UseVisualStyleBackColor = True
        '
        'optNSR_NSR
        '
        Me.optNSR_NSR.AutoSize = True
        Me.optNSR_NSR.Location = New System.Drawing.Point(26, 164)
        Me.optNSR_NSR.Name = "optNSR_NSR"
        Me.optNSR_NSR.Size = New System.Drawing.Size(114, 17)
        Me.optNSR_NSR.TabIndex = 137
        Me.optNSR_NSR.Text = "A partir do NSR"
        Me.optNSR_NSR.UseVisualStyleBackColor = True
        '
        'optNSR_DATA
        '
        Me.optNSR_DATA.AutoSize = True
        Me.optNSR_DATA.Location = New System.Drawing.Point(26, 137)
        Me.optNSR_DATA.Name = "optNSR_DATA"
        Me.optNSR_DATA.Size = New System.Drawing.Size(115, 17)
        Me.optNSR_DATA.TabIndex = 136
        Me.optNSR_DATA.Text = "A partir da data"
        Me.optNSR_DATA.UseVisualStyleBackColor = True
        '
        'optNSR_PRIMEIRO
        '
        Me.optNSR_PRIMEIRO.AutoSize = True
        Me.optNSR_PRIMEIRO.Checked = True
        Me.optNSR_PRIMEIRO.Location = New System.Drawing.Point(26, 110)
        Me.optNSR_PRIMEIRO.Name = "optNSR_PRIMEIRO"
        Me.optNSR_PRIMEIRO.Size = New System.Drawing.Size(186, 17)
        Me.optNSR_PRIMEIRO.TabIndex = 135
        Me.optNSR_PRIMEIRO.TabStop = True
        Me.optNSR_PRIMEIRO.Text = "A partir do primeiro registro"
        Me.optNSR_PRIMEIRO.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(23, 64)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(235, 13)
        Me.Label13.TabIndex = 134
        Me.Label13.Text = "Reposicionar ponteiro de leitura da MRP"
        '
        'tbpCREDENCIAIS
        '
        Me.tbpCREDENCIAIS.Controls.Add(Me.pnlDICA)
        Me.tbpCREDENCIAIS.Controls.Add(Me.Label25)
        Me.tbpCREDENCIAIS.Controls.Add(Me.btnDESMARCAR_EQUIP)
        Me.tbpCREDENCIAIS.Controls.Add(Me.btnMARCAR_EQUIP)
        Me.tbpCREDENCIAIS.Controls.Add(Me.btnAPAGAR_EQUIP)
        Me.tbpCREDENCIAIS.Controls.Add(Me.btnLISTAR)
        Me.tbpCREDENCIAIS.Controls.Add(Me.dgvCREDENCIAIS)
        Me.tbpCREDENCIAIS.Location = New System.Drawing.Point(4, 22)
        Me.tbpCREDENCIAIS.Name = "tbpCREDENCIAIS"
        Me.tbpCREDENCIAIS.Size = New System.Drawing.Size(570, 427)
        Me.tbpCREDENCIAIS.TabIndex = 6
        Me.tbpCREDENCIAIS.Text = "Funcionários"
        Me.tbpCREDENCIAIS.UseVisualStyleBackColor = True
        '
        'pnlDICA
        '
        Me.pnlDICA.BackColor = System.Drawing.SystemColors.Info
        Me.pnlDICA.Controls.Add(Me.lblDICA)
        Me.pnlDICA.Location = New System.Drawing.Point(9, 373)
        Me.pnlDICA.Name = "pnlDICA"
        Me.pnlDICA.Size = New System.Drawing.Size(529, 36)
        Me.pnlDICA.TabIndex = 136
        Me.pnlDICA.Visible = False
        '
        'lblDICA
        '
        Me.lblDICA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDICA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.lblDICA.Location = New System.Drawing.Point(42, 9)
        Me.lblDICA.Name = "lblDICA"
        Me.lblDICA.Size = New System.Drawing.Size(448, 18)
        Me.lblDICA.TabIndex = 83
        Me.lblDICA.Text = "Opção para listar credenciais não está habilitada para este equipamento"
        Me.lblDICA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(6, 7)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(65, 13)
        Me.Label25.TabIndex = 135
        Me.Label25.Text = "Cadastros"
        '
        'btnDESMARCAR_EQUIP
        '
        Me.btnDESMARCAR_EQUIP.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDESMARCAR_EQUIP.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDESMARCAR_EQUIP.FlatAppearance.BorderSize = 0
        Me.btnDESMARCAR_EQUIP.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnDESMARCAR_EQUIP.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnDESMARCAR_EQUIP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDESMARCAR_EQUIP.Image = My.Resources.Resources.desmarcar
        Me.btnDESMARCAR_EQUIP.Location = New System.Drawing.Point(544, 56)
        Me.btnDESMARCAR_EQUIP.Name = "btnDESMARCAR_EQUIP"
        Me.btnDESMARCAR_EQUIP.Size = New System.Drawing.Size(18, 18)
        Me.btnDESMARCAR_EQUIP.TabIndex = 105
        Me.btnDESMARCAR_EQUIP.TabStop = False
        Me.btnDESMARCAR_EQUIP.UseVisualStyleBackColor = True
        '
        'btnMARCAR_EQUIP
        '
        Me.btnMARCAR_EQUIP.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMARCAR_EQUIP.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnMARCAR_EQUIP.FlatAppearance.BorderSize = 0
        Me.btnMARCAR_EQUIP.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnMARCAR_EQUIP.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnMARCAR_EQUIP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMARCAR_EQUIP.Image = My.Resources.Resources.marcar
        Me.btnMARCAR_EQUIP.Location = New System.Drawing.Point(544, 32)
        Me.btnMARCAR_EQUIP.Name = "btnMARCAR_EQUIP"
        Me.btnMARCAR_EQUIP.Size = New System.Drawing.Size(18, 18)
        Me.btnMARCAR_EQUIP.TabIndex = 104
        Me.btnMARCAR_EQUIP.TabStop = False
        Me.btnMARCAR_EQUIP.UseVisualStyleBackColor = True
        '
        'btnAPAGAR_EQUIP
        '
        Me.btnAPAGAR_EQUIP.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAPAGAR_EQUIP.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAPAGAR_EQUIP.Location = New System.Drawing.Point(100, 343)
        Me.btnAPAGAR_EQUIP.Name = "btnAPAGAR_EQUIP"
        Me.btnAPAGAR_EQUIP.Size = New System.Drawing.Size(84, 20)
        Me.btnAPAGAR_EQUIP.TabIndex = 102
        Me.btnAPAGAR_EQUIP.Text = "Apagar"
        Me.btnAPAGAR_EQUIP.UseVisualStyleBackColor = True
        '
        'btnLISTAR
        '
        Me.btnLISTAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLISTAR.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLISTAR.Location = New System.Drawing.Point(9, 343)
        Me.btnLISTAR.Name = "btnLISTAR"
        Me.btnLISTAR.Size = New System.Drawing.Size(84, 20)
        Me.btnLISTAR.TabIndex = 101
        Me.btnLISTAR.Text = "Listar"
        Me.btnLISTAR.UseVisualStyleBackColor = True
        '
        'dgvCREDENCIAIS
        '
        Me.dgvCREDENCIAIS.AllowUserToAddRows = False
        Me.dgvCREDENCIAIS.AllowUserToDeleteRows = False
        Me.dgvCREDENCIAIS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvCREDENCIAIS.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvCREDENCIAIS.BackgroundColor = System.Drawing.Color.White
        Me.dgvCREDENCIAIS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvCREDENCIAIS.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.Navy
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCREDENCIAIS.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvCREDENCIAIS.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCREDENCIAIS.Cursor = System.Windows.Forms.Cursors.Default
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(231, Byte), Integer))
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvCREDENCIAIS.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvCREDENCIAIS.GridColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(214, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.dgvCREDENCIAIS.Location = New System.Drawing.Point(9, 23)
        Me.dgvCREDENCIAIS.Name = "dgvCREDENCIAIS"
        Me.dgvCREDENCIAIS.ReadOnly = True
        Me.dgvCREDENCIAIS.RowHeadersVisible = False
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.dgvCREDENCIAIS.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvCREDENCIAIS.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvCREDENCIAIS.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.dgvCREDENCIAIS.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvCREDENCIAIS.Size = New System.Drawing.Size(528, 314)
        Me.dgvCREDENCIAIS.TabIndex = 103
        Me.dgvCREDENCIAIS.TabStop = False
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnFECHAR.Location = New System.Drawing.Point(93, 523)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(75, 20)
        Me.btnFECHAR.TabIndex = 9
        Me.btnFECHAR.Text = "Fechar"
        Me.btnFECHAR.UseVisualStyleBackColor = True
        '
        'mc
        '
        Me.mc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.mc.Location = New System.Drawing.Point(193, 542)
        Me.mc.Name = "mc"
        Me.mc.TabIndex = 134
        Me.mc.Visible = False
        '
        'btnENVIAR
        '
        Me.btnENVIAR.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnENVIAR.FlatAppearance.BorderSize = 0
        Me.btnENVIAR.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnENVIAR.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnENVIAR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnENVIAR.Image = My.Resources.Resources.enviar
        Me.btnENVIAR.Location = New System.Drawing.Point(376, 12)
        Me.btnENVIAR.Name = "btnENVIAR"
        Me.btnENVIAR.Size = New System.Drawing.Size(104, 32)
        Me.btnENVIAR.TabIndex = 138
        Me.btnENVIAR.TabStop = False
        Me.btnENVIAR.Text = "Enviar"
        Me.btnENVIAR.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnENVIAR.UseVisualStyleBackColor = True
        '
        'btnRECEBER
        '
        Me.btnRECEBER.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRECEBER.FlatAppearance.BorderSize = 0
        Me.btnRECEBER.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.btnRECEBER.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnRECEBER.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRECEBER.Image = My.Resources.Resources.receber
        Me.btnRECEBER.Location = New System.Drawing.Point(486, 12)
        Me.btnRECEBER.Name = "btnRECEBER"
        Me.btnRECEBER.Size = New System.Drawing.Size(104, 32)
        Me.btnRECEBER.TabIndex = 137
        Me.btnRECEBER.TabStop = False
        Me.btnRECEBER.Text = "Receber"
        Me.btnRECEBER.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnRECEBER.UseVisualStyleBackColor = True
        '
        'lblVERSAO
        '
        Me.lblVERSAO.Location = New System.Drawing.Point(454, 527)
        Me.lblVERSAO.Name = "lblVERSAO"
        Me.lblVERSAO.Size = New System.Drawing.Size(136, 19)
        Me.lblVERSAO.TabIndex = 140
        Me.lblVERSAO.Text = "Versão {0}.{1}"
        Me.lblVERSAO.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlSELECIONAR_DRIVE
        '
        Me.pnlSELECIONAR_DRIVE.Controls.Add(Me.cboDRIVE)
        Me.pnlSELECIONAR_DRIVE.Controls.Add(Me.lblDISPOSITIVO)
        Me.pnlSELECIONAR_DRIVE.Controls.Add(Me.btnDRIVE_FECHAR)
        Me.pnlSELECIONAR_DRIVE.Controls.Add(Me.btnDRIVE_OK)
        Me.pnlSELECIONAR_DRIVE.Controls.Add(Me.Label16)
        Me.pnlSELECIONAR_DRIVE.Location = New System.Drawing.Point(596, 170)
        Me.pnlSELECIONAR_DRIVE.Name = "pnlSELECIONAR_DRIVE"
        Me.pnlSELECIONAR_DRIVE.Size = New System.Drawing.Size(320, 98)
        Me.pnlSELECIONAR_DRIVE.TabIndex = 141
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
        Me.cboDRIVE.TabIndex = 45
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
        Me.btnDRIVE_FECHAR.Location = New System.Drawing.Point(100, 64)
        Me.btnDRIVE_FECHAR.Name = "btnDRIVE_FECHAR"
        Me.btnDRIVE_FECHAR.Size = New System.Drawing.Size(84, 20)
        Me.btnDRIVE_FECHAR.TabIndex = 44
        Me.btnDRIVE_FECHAR.Text = "Fechar"
        Me.btnDRIVE_FECHAR.UseVisualStyleBackColor = True
        '
        'btnDRIVE_OK
        '
        Me.btnDRIVE_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDRIVE_OK.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDRIVE_OK.Location = New System.Drawing.Point(10, 64)
        Me.btnDRIVE_OK.Name = "btnDRIVE_OK"
        Me.btnDRIVE_OK.Size = New System.Drawing.Size(84, 20)
        Me.btnDRIVE_OK.TabIndex = 43
        Me.btnDRIVE_OK.Text = "OK"
        Me.btnDRIVE_OK.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(7, 7)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(269, 13)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "Em qual dispositivo você deseja salvar?"
        '
        'pnlRSA
        '
        Me.pnlRSA.Controls.Add(Me.txtUSUARIO)
        Me.pnlRSA.Controls.Add(Me.txtSENHA)
        Me.pnlRSA.Controls.Add(Me.txtCPF)
        Me.pnlRSA.Controls.Add(Me.Label17)
        Me.pnlRSA.Controls.Add(Me.Label22)
        Me.pnlRSA.Controls.Add(Me.Label21)
        Me.pnlRSA.Controls.Add(Me.Label20)
        Me.pnlRSA.Controls.Add(Me.Label19)
        Me.pnlRSA.Controls.Add(Me.txtCHAVE_RSA)
        Me.pnlRSA.Controls.Add(Me.txtEXPOENTE)
        Me.pnlRSA.Controls.Add(Me.Label33)
        Me.pnlRSA.Controls.Add(Me.btnFECHAR_RSA)
        Me.pnlRSA.Location = New System.Drawing.Point(448, 523)
        Me.pnlRSA.Name = "pnlRSA"
        Me.pnlRSA.Size = New System.Drawing.Size(363, 350)
        Me.pnlRSA.TabIndex = 142
        Me.pnlRSA.Visible = False
        '
        'txtUSUARIO
        '
        Me.txtUSUARIO.AutoTab = True
        Me.txtUSUARIO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtUSUARIO.Location = New System.Drawing.Point(112, 41)
        Me.txtUSUARIO.MaxLength = 20
        Me.txtUSUARIO.Name = "txtUSUARIO"
        Me.txtUSUARIO.Size = New System.Drawing.Size(107, 21)
        Me.txtUSUARIO.TabIndex = 0
        '
        'txtSENHA
        '
        Me.txtSENHA.AutoTab = True
        Me.txtSENHA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtSENHA.Location = New System.Drawing.Point(112, 68)
        Me.txtSENHA.MaxLength = 20
        Me.txtSENHA.Name = "txtSENHA"
        Me.txtSENHA.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSENHA.Size = New System.Drawing.Size(107, 21)
        Me.txtSENHA.TabIndex = 1
        '
        'txtCPF
        '
        Me.txtCPF.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCPF.Location = New System.Drawing.Point(112, 95)
        Me.txtCPF.Mask = "###,###,###-##"
        Me.txtCPF.Name = "txtCPF"
        Me.txtCPF.Size = New System.Drawing.Size(107, 21)
        Me.txtCPF.TabIndex = 2
        Me.txtCPF.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.txtCPF.ValidatingType = GetType(Date)
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(12, 103)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(29, 13)
        Me.Label17.TabIndex = 149
        Me.Label17.Text = "CPF"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(11, 49)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(50, 13)
        Me.Label22.TabIndex = 148
        Me.Label22.Text = "Usuario"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(11, 76)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(43, 13)
        Me.Label21.TabIndex = 146
        Me.Label21.Text = "Senha"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(11, 162)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(72, 13)
        Me.Label20.TabIndex = 144
        Me.Label20.Text = "Chave RSA"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(11, 130)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(60, 13)
        Me.Label19.TabIndex = 143
        Me.Label19.Text = "Expoente"
        '
        'txtCHAVE_RSA
        '
        Me.txtCHAVE_RSA.AutoTab = True
        Me.txtCHAVE_RSA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtCHAVE_RSA.Location = New System.Drawing.Point(112, 150)
        Me.txtCHAVE_RSA.MaxLength = 1024
        Me.txtCHAVE_RSA.Multiline = True
        Me.txtCHAVE_RSA.Name = "txtCHAVE_RSA"
        Me.txtCHAVE_RSA.Size = New System.Drawing.Size(239, 137)
        Me.txtCHAVE_RSA.TabIndex = 4
        '
        'txtEXPOENTE
        '
        Me.txtEXPOENTE.AutoTab = True
        Me.txtEXPOENTE.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtEXPOENTE.Location = New System.Drawing.Point(112, 122)
        Me.txtEXPOENTE.MaxLength = 15
        Me.txtEXPOENTE.Name = "txtEXPOENTE"
        Me.txtEXPOENTE.Size = New System.Drawing.Size(239, 21)
        Me.txtEXPOENTE.TabIndex = 3
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(7, 8)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(92, 13)
        Me.Label33.TabIndex = 0
        Me.Label33.Text = "Autenticação"
        '
        'btnFECHAR_RSA
        '
        Me.btnFECHAR_RSA.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFECHAR_RSA.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFECHAR_RSA.Location = New System.Drawing.Point(267, 314)
        Me.btnFECHAR_RSA.Name = "btnFECHAR_RSA"
        Me.btnFECHAR_RSA.Size = New System.Drawing.Size(84, 20)
        Me.btnFECHAR_RSA.TabIndex = 5
        Me.btnFECHAR_RSA.Text = "Fechar"
        Me.btnFECHAR_RSA.UseVisualStyleBackColor = True
        '
        'frmCONFIG
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(602, 555)
        Me.Controls.Add(Me.pnlRSA)
        Me.Controls.Add(Me.pnlSELECIONAR_DRIVE)
        Me.Controls.Add(Me.lblVERSAO)
        Me.Controls.Add(Me.btnENVIAR)
        Me.Controls.Add(Me.btnRECEBER)
        Me.Controls.Add(Me.mc)
        Me.Controls.Add(Me.btnFECHAR)
        Me.Controls.Add(Me.tbcCONFIGS)
        Me.Controls.Add(Me.btnCONCLUIR)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmCONFIG"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurações"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbcCONFIGS.ResumeLayout(False)
        Me.tbpGERAL.ResumeLayout(False)
        Me.tbpGERAL.PerformLayout()
        Me.tbpENTRADA_DADOS.ResumeLayout(False)
        Me.tbpENTRADA_DADOS.PerformLayout()
        Me.tbpBIOMETRIA.ResumeLayout(False)
        Me.tbpBIOMETRIA.PerformLayout()
        Me.tbpSTATUS.ResumeLayout(False)
        Me.tbpSTATUS.PerformLayout()
        CType(Me.dgvSTATUS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpMRP.ResumeLayout(False)
        Me.tbpMRP.PerformLayout()
        CType(Me.nudINTERVALO_RECEBER_REGISTROS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpCREDENCIAIS.ResumeLayout(False)
        Me.tbpCREDENCIAIS.PerformLayout()
        Me.pnlDICA.ResumeLayout(False)
        CType(Me.dgvCREDENCIAIS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSELECIONAR_DRIVE.ResumeLayout(False)
        Me.pnlSELECIONAR_DRIVE.PerformLayout()
        Me.pnlRSA.ResumeLayout(False)
        Me.pnlRSA.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
