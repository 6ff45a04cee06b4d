Partial Class frmCONFIG
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnCONCLUIR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents tbcCONFIGS As System.Windows.Forms.TabControl
    Friend WithEvents btnFECHAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents tbpGERAL As System.Windows.Forms.TabPage
    Friend WithEvents btnVERAO_FIM As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents mskVERAO_FIM As Galnelia.ControlsNet.secMASKED
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnVERAO_INI As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents mskVERAO_INI As Galnelia.ControlsNet.secMASKED
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboAVANCO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents cboTIPO_CORTE As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtIP As Galnelia.ControlsNet.secTEXT
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbpENTRADA_DADOS As System.Windows.Forms.TabPage
    Friend WithEvents cboTECLADO_COD_USADO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkHABILITAR_TECLADO As System.Windows.Forms.CheckBox
    Friend WithEvents cboTECLADO_AUTENTICACAO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cboCRACHA_AUTENTICACAO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cboCRACHA_COD_USADO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents chkHABILITAR_CRACHA As System.Windows.Forms.CheckBox
    Friend WithEvents tbpBIOMETRIA As System.Windows.Forms.TabPage
    Friend WithEvents cboBIOMETRIA_AUTENTICACAO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cbo1N_AUTENTICACAO As Galnelia.ControlsNet.secCOMBOBOX
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents chkHABILITAR_1N As System.Windows.Forms.CheckBox
    Friend WithEvents tbpSTATUS As System.Windows.Forms.TabPage
    Friend WithEvents btnSTATUS As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents dgvSTATUS As System.Windows.Forms.DataGridView
    Friend WithEvents mc As System.Windows.Forms.MonthCalendar
    Friend WithEvents btnENVIAR As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents btnRECEBER As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents tbpMRP As System.Windows.Forms.TabPage
    Friend WithEvents txtNSR As Galnelia.ControlsNet.secTEXT
    Friend WithEvents btnDATA_MRP As Galnelia.ControlsNet.secFLATBOTAO
    Friend WithEvents mskDATA_MRP As Galnelia.ControlsNet.secMASKED
    Friend WithEvents btnENVIAR_REPOSICIONAR As Galnelia.ControlsNet.secBOTAO
    Friend WithEvents optNSR_NSR As System.Windows.Forms.RadioButton
    Friend WithEvents optNSR_DATA As System.Windows.Forms.RadioButton
    Friend WithEvents optNSR_PRIMEIRO As System.Windows.Forms.RadioButton
    Friend WithEvents Label13 As System.Windows.Forms.Label

End Class
