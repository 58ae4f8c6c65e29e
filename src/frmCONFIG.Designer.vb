<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCONFIG
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCONFIG))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnCANCELAR = New Secullum.ControlsNet.secBOTAO()
        Me.btnCONCLUIR = New Secullum.ControlsNet.secBOTAO()
        Me.tabPRINCIPAL = New System.Windows.Forms.TabControl()
        Me.tbpREDE_REP = New System.Windows.Forms.TabPage()
        Me.txtREP_DNS = New Secullum.ControlsNet.secTEXT()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtREP_GATEWAY = New Secullum.ControlsNet.secTEXT()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtREP_MASCARA = New Secullum.ControlsNet.secTEXT()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtREP_IP = New Secullum.ControlsNet.secTEXT()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkREP_DHCP = New System.Windows.Forms.CheckBox()
        Me.tbpREDE_SERVIDOR = New System.Windows.Forms.TabPage()
        Me.txtSERV_PORTA = New Secullum.ControlsNet.secTEXT()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtSERV_IP = New Secullum.ControlsNet.secTEXT()
        Me.chkSERV_IP_AUTO = New System.Windows.Forms.CheckBox()
        Me.tbpOUTROS = New System.Windows.Forms.TabPage()
        Me.txtQuant_dig_mifare = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chkSENHA_PADRAO = New System.Windows.Forms.CheckBox()
        Me.txtQTD_DIGITOS = New Secullum.ControlsNet.secTEXT()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtULT_NSR = New Secullum.ControlsNet.secTEXT()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtSENHA = New Secullum.ControlsNet.secTEXT()
        Me.Label7 = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPRINCIPAL.SuspendLayout()
        Me.tbpREDE_REP.SuspendLayout()
        Me.tbpREDE_SERVIDOR.SuspendLayout()
        Me.tbpOUTROS.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.iEQUIPS
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 11
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(50, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(260, 18)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Configurações do Equipamento"
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.Location = New System.Drawing.Point(105, 342)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(87, 20)
        Me.btnCANCELAR.TabIndex = 2
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'btnCONCLUIR
        '
        Me.btnCONCLUIR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCONCLUIR.Location = New System.Drawing.Point(12, 342)
        Me.btnCONCLUIR.Name = "btnCONCLUIR"
        Me.btnCONCLUIR.Size = New System.Drawing.Size(87, 20)
        Me.btnCONCLUIR.TabIndex = 1
        Me.btnCONCLUIR.Text = "Concluir"
        Me.btnCONCLUIR.UseVisualStyleBackColor = True
        '
        'tabPRINCIPAL
        '
        Me.tabPRINCIPAL.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabPRINCIPAL.Controls.Add(Me.tbpREDE_REP)
        Me.tabPRINCIPAL.Controls.Add(Me.tbpREDE_SERVIDOR)
        Me.tabPRINCIPAL.Controls.Add(Me.tbpOUTROS)
        Me.tabPRINCIPAL.Location = New System.Drawing.Point(12, 55)
        Me.tabPRINCIPAL.Name = "tabPRINCIPAL"
        Me.tabPRINCIPAL.SelectedIndex = 0
        Me.tabPRINCIPAL.Size = New System.Drawing.Size(497, 281)
        Me.tabPRINCIPAL.TabIndex = 0
        '
        'tbpREDE_REP
        '
        Me.tbpREDE_REP.Controls.Add(Me.txtREP_DNS)
        Me.tbpREDE_REP.Controls.Add(Me.Label5)
        Me.tbpREDE_REP.Controls.Add(Me.txtREP_GATEWAY)
        Me.tbpREDE_REP.Controls.Add(Me.Label4)
        Me.tbpREDE_REP.Controls.Add(Me.txtREP_MASCARA)
        Me.tbpREDE_REP.Controls.Add(Me.Label3)
        Me.tbpREDE_REP.Controls.Add(Me.txtREP_IP)
        Me.tbpREDE_REP.Controls.Add(Me.Label2)
        Me.tbpREDE_REP.Controls.Add(Me.chkREP_DHCP)
        Me.tbpREDE_REP.Location = New System.Drawing.Point(4, 22)
        Me.tbpREDE_REP.Name = "tbpREDE_REP"
        Me.tbpREDE_REP.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpREDE_REP.Size = New System.Drawing.Size(489, 255)
        Me.tbpREDE_REP.TabIndex = 0
        Me.tbpREDE_REP.Text = "Configurações de Rede do REP"
        Me.tbpREDE_REP.UseVisualStyleBackColor = True
        '
        'txtREP_DNS
        '
        Me.txtREP_DNS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtREP_DNS.Location = New System.Drawing.Point(147, 140)
        Me.txtREP_DNS.MaxLength = 20
        Me.txtREP_DNS.Name = "txtREP_DNS"
        Me.txtREP_DNS.Size = New System.Drawing.Size(147, 21)
        Me.txtREP_DNS.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(57, 148)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 13)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "DNS"
        '
        'txtREP_GATEWAY
        '
        Me.txtREP_GATEWAY.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtREP_GATEWAY.Location = New System.Drawing.Point(147, 113)
        Me.txtREP_GATEWAY.MaxLength = 20
        Me.txtREP_GATEWAY.Name = "txtREP_GATEWAY"
        Me.txtREP_GATEWAY.Size = New System.Drawing.Size(147, 21)
        Me.txtREP_GATEWAY.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(57, 121)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Gateway"
        '
        'txtREP_MASCARA
        '
        Me.txtREP_MASCARA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtREP_MASCARA.Location = New System.Drawing.Point(147, 86)
        Me.txtREP_MASCARA.MaxLength = 20
        Me.txtREP_MASCARA.Name = "txtREP_MASCARA"
        Me.txtREP_MASCARA.Size = New System.Drawing.Size(147, 21)
        Me.txtREP_MASCARA.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(57, 94)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Máscara"
        '
        'txtREP_IP
        '
        Me.txtREP_IP.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtREP_IP.Location = New System.Drawing.Point(147, 59)
        Me.txtREP_IP.MaxLength = 20
        Me.txtREP_IP.Name = "txtREP_IP"
        Me.txtREP_IP.Size = New System.Drawing.Size(147, 21)
        Me.txtREP_IP.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(57, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(19, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "IP"
        '
        'chkREP_DHCP
        '
        Me.chkREP_DHCP.AutoSize = True
        Me.chkREP_DHCP.Location = New System.Drawing.Point(25, 29)
        Me.chkREP_DHCP.Name = "chkREP_DHCP"
        Me.chkREP_DHCP.Size = New System.Drawing.Size(102, 17)
        Me.chkREP_DHCP.TabIndex = 0
        Me.chkREP_DHCP.Text = "Utilizar DHCP"
        Me.chkREP_DHCP.UseVisualStyleBackColor = True
        '
        'tbpREDE_SERVIDOR
        '
        Me.tbpREDE_SERVIDOR.Controls.Add(Me.txtSERV_PORTA)
        Me.tbpREDE_SERVIDOR.Controls.Add(Me.Label6)
        Me.tbpREDE_SERVIDOR.Controls.Add(Me.txtSERV_IP)
        Me.tbpREDE_SERVIDOR.Controls.Add(Me.chkSERV_IP_AUTO)
        Me.tbpREDE_SERVIDOR.Location = New System.Drawing.Point(4, 22)
        Me.tbpREDE_SERVIDOR.Name = "tbpREDE_SERVIDOR"
        Me.tbpREDE_SERVIDOR.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpREDE_SERVIDOR.Size = New System.Drawing.Size(489, 255)
        Me.tbpREDE_SERVIDOR.TabIndex = 1
        Me.tbpREDE_SERVIDOR.Text = "Configurações de Rede do Servidor"
        Me.tbpREDE_SERVIDOR.UseVisualStyleBackColor = True
        '
        'txtSERV_PORTA
        '
        Me.txtSERV_PORTA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtSERV_PORTA.Location = New System.Drawing.Point(121, 129)
        Me.txtSERV_PORTA.MaxLength = 5
        Me.txtSERV_PORTA.Name = "txtSERV_PORTA"
        Me.txtSERV_PORTA.Size = New System.Drawing.Size(90, 21)
        Me.txtSERV_PORTA.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(40, 137)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(37, 13)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Porta"
        '
        'txtSERV_IP
        '
        Me.txtSERV_IP.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtSERV_IP.Location = New System.Drawing.Point(263, 70)
        Me.txtSERV_IP.MaxLength = 20
        Me.txtSERV_IP.Name = "txtSERV_IP"
        Me.txtSERV_IP.Size = New System.Drawing.Size(147, 21)
        Me.txtSERV_IP.TabIndex = 1
        '
        'chkSERV_IP_AUTO
        '
        Me.chkSERV_IP_AUTO.AutoSize = True
        Me.chkSERV_IP_AUTO.Location = New System.Drawing.Point(43, 74)
        Me.chkSERV_IP_AUTO.Name = "chkSERV_IP_AUTO"
        Me.chkSERV_IP_AUTO.Size = New System.Drawing.Size(214, 17)
        Me.chkSERV_IP_AUTO.TabIndex = 0
        Me.chkSERV_IP_AUTO.Text = "Identificar o IP automaticamente"
        Me.chkSERV_IP_AUTO.UseVisualStyleBackColor = True
        '
        'tbpOUTROS
        '
        Me.tbpOUTROS.Controls.Add(Me.txtQuant_dig_mifare)
        Me.tbpOUTROS.Controls.Add(Me.Label10)
        Me.tbpOUTROS.Controls.Add(Me.chkSENHA_PADRAO)
        Me.tbpOUTROS.Controls.Add(Me.txtQTD_DIGITOS)
        Me.tbpOUTROS.Controls.Add(Me.Label9)
        Me.tbpOUTROS.Controls.Add(Me.txtULT_NSR)
        Me.tbpOUTROS.Controls.Add(Me.Label8)
        Me.tbpOUTROS.Controls.Add(Me.txtSENHA)
        Me.tbpOUTROS.Controls.Add(Me.Label7)
        Me.tbpOUTROS.Location = New System.Drawing.Point(4, 22)
        Me.tbpOUTROS.Name = "tbpOUTROS"
        Me.tbpOUTROS.Padding = New System.Windows.Forms.Padding(3)
        Me.tbpOUTROS.Size = New System.Drawing.Size(489, 255)
        Me.tbpOUTROS.TabIndex = 2
        Me.tbpOUTROS.Text = "Outros"
        Me.tbpOUTROS.UseVisualStyleBackColor = True
        '
        'txtQuant_dig_mifare
        '
        Me.txtQuant_dig_mifare.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtQuant_dig_mifare.Location = New System.Drawing.Point(315, 81)
        Me.txtQuant_dig_mifare.Name = "txtQuant_dig_mifare"
        Me.txtQuant_dig_mifare.Size = New System.Drawing.Size(57, 21)
        Me.txtQuant_dig_mifare.TabIndex = 6
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(37, 91)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(234, 13)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "Quantidade de Dígitos do Código Mifare"
        '
        'chkSENHA_PADRAO
        '
        Me.chkSENHA_PADRAO.AutoSize = True
        Me.chkSENHA_PADRAO.Location = New System.Drawing.Point(322, 123)
        Me.chkSENHA_PADRAO.Name = "chkSENHA_PADRAO"
        Me.chkSENHA_PADRAO.Size = New System.Drawing.Size(134, 17)
        Me.chkSENHA_PADRAO.TabIndex = 4
        Me.chkSENHA_PADRAO.Text = "Usar senha padrão"
        Me.chkSENHA_PADRAO.UseVisualStyleBackColor = True
        '
        'txtQTD_DIGITOS
        '
        Me.txtQTD_DIGITOS.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtQTD_DIGITOS.Location = New System.Drawing.Point(315, 50)
        Me.txtQTD_DIGITOS.MaxLength = 2
        Me.txtQTD_DIGITOS.Name = "txtQTD_DIGITOS"
        Me.txtQTD_DIGITOS.Size = New System.Drawing.Size(58, 21)
        Me.txtQTD_DIGITOS.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(37, 58)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(255, 13)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "Quantidade de Dígitos do Código de Barras"
        '
        'txtULT_NSR
        '
        Me.txtULT_NSR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtULT_NSR.Location = New System.Drawing.Point(219, 164)
        Me.txtULT_NSR.MaxLength = 8
        Me.txtULT_NSR.Name = "txtULT_NSR"
        Me.txtULT_NSR.Size = New System.Drawing.Size(97, 21)
        Me.txtULT_NSR.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(37, 172)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(126, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Último NSR Coletado"
        '
        'txtSENHA
        '
        Me.txtSENHA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.txtSENHA.Location = New System.Drawing.Point(219, 119)
        Me.txtSENHA.MaxLength = 5
        Me.txtSENHA.Name = "txtSENHA"
        Me.txtSENHA.Size = New System.Drawing.Size(97, 21)
        Me.txtSENHA.TabIndex = 1
        Me.txtSENHA.UseSystemPasswordChar = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(37, 127)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(139, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Senha do equipamento"
        '
        'frmCONFIG
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(521, 374)
        Me.Controls.Add(Me.tabPRINCIPAL)
        Me.Controls.Add(Me.btnCANCELAR)
        Me.Controls.Add(Me.btnCONCLUIR)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmCONFIG"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurações do Equipamento"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPRINCIPAL.ResumeLayout(False)
        Me.tbpREDE_REP.ResumeLayout(False)
        Me.tbpREDE_REP.PerformLayout()
        Me.tbpREDE_SERVIDOR.ResumeLayout(False)
        Me.tbpREDE_SERVIDOR.PerformLayout()
        Me.tbpOUTROS.ResumeLayout(False)
        Me.tbpOUTROS.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnCANCELAR As Secullum.ControlsNet.secBOTAO
    Friend WithEvents btnCONCLUIR As Secullum.ControlsNet.secBOTAO
    Friend WithEvents tabPRINCIPAL As System.Windows.Forms.TabControl
    Friend WithEvents tbpREDE_REP As System.Windows.Forms.TabPage
    Friend WithEvents tbpREDE_SERVIDOR As System.Windows.Forms.TabPage
    Friend WithEvents tbpOUTROS As System.Windows.Forms.TabPage
    Friend WithEvents txtREP_DNS As Secullum.ControlsNet.secTEXT
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtREP_GATEWAY As Secullum.ControlsNet.secTEXT
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtREP_MASCARA As Secullum.ControlsNet.secTEXT
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtREP_IP As Secullum.ControlsNet.secTEXT
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkREP_DHCP As System.Windows.Forms.CheckBox
    Friend WithEvents txtSERV_PORTA As Secullum.ControlsNet.secTEXT
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtSERV_IP As Secullum.ControlsNet.secTEXT
    Friend WithEvents chkSERV_IP_AUTO As System.Windows.Forms.CheckBox
    Friend WithEvents txtSENHA As Secullum.ControlsNet.secTEXT
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtULT_NSR As Secullum.ControlsNet.secTEXT
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtQTD_DIGITOS As Secullum.ControlsNet.secTEXT
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents chkSENHA_PADRAO As System.Windows.Forms.CheckBox
    Friend WithEvents txtQuant_dig_mifare As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
End Class
