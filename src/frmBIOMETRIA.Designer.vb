<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBIOMETRIA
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
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnFECHAR = New Secullum.ControlsNet.secBOTAO()
        Me.pnlFUNDO = New Secullum.ControlsNet.secPANEL()
        Me.lnkENVIAR = New System.Windows.Forms.LinkLabel()
        Me.lnkRECEBER = New System.Windows.Forms.LinkLabel()
        Me.pnlPROCESSANDO = New Secullum.ControlsNet.secPANEL()
        Me.btnCANCELAR = New Secullum.ControlsNet.secBOTAO()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.prbPROGRESSO = New System.Windows.Forms.ProgressBar()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFUNDO.SuspendLayout()
        Me.pnlPROCESSANDO.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = Global.NorbeVex.My.Resources.Resources.iDIGITAL
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 13
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(50, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(115, 18)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Biometria"
        '
        'btnFECHAR
        '
        Me.btnFECHAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFECHAR.Location = New System.Drawing.Point(205, 193)
        Me.btnFECHAR.Name = "btnFECHAR"
        Me.btnFECHAR.Size = New System.Drawing.Size(87, 20)
        Me.btnFECHAR.TabIndex = 17
        Me.btnFECHAR.Text = "Fechar"
        Me.btnFECHAR.UseVisualStyleBackColor = True
        '
        'pnlFUNDO
        '
        Me.pnlFUNDO.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlFUNDO.BackColor = System.Drawing.Color.White
        Me.pnlFUNDO.Controls.Add(Me.lnkENVIAR)
        Me.pnlFUNDO.Controls.Add(Me.lnkRECEBER)
        Me.pnlFUNDO.Location = New System.Drawing.Point(12, 56)
        Me.pnlFUNDO.Name = "pnlFUNDO"
        Me.pnlFUNDO.Size = New System.Drawing.Size(280, 129)
        Me.pnlFUNDO.TabIndex = 16
        '
        'lnkENVIAR
        '
        Me.lnkENVIAR.AutoSize = True
        Me.lnkENVIAR.Location = New System.Drawing.Point(16, 57)
        Me.lnkENVIAR.Name = "lnkENVIAR"
        Me.lnkENVIAR.Size = New System.Drawing.Size(119, 13)
        Me.lnkENVIAR.TabIndex = 18
        Me.lnkENVIAR.TabStop = True
        Me.lnkENVIAR.Text = "Enviar biometrias"
        '
        'lnkRECEBER
        '
        Me.lnkRECEBER.AutoSize = True
        Me.lnkRECEBER.Location = New System.Drawing.Point(16, 26)
        Me.lnkRECEBER.Name = "lnkRECEBER"
        Me.lnkRECEBER.Size = New System.Drawing.Size(126, 13)
        Me.lnkRECEBER.TabIndex = 17
        Me.lnkRECEBER.TabStop = True
        Me.lnkRECEBER.Text = "Receber biometrias"
        '
        'pnlPROCESSANDO
        '
        Me.pnlPROCESSANDO.Controls.Add(Me.btnCANCELAR)
        Me.pnlPROCESSANDO.Controls.Add(Me.Label2)
        Me.pnlPROCESSANDO.Controls.Add(Me.prbPROGRESSO)
        Me.pnlPROCESSANDO.Location = New System.Drawing.Point(298, 15)
        Me.pnlPROCESSANDO.Name = "pnlPROCESSANDO"
        Me.pnlPROCESSANDO.Size = New System.Drawing.Size(242, 111)
        Me.pnlPROCESSANDO.TabIndex = 18
        Me.pnlPROCESSANDO.Visible = False
        '
        'btnCANCELAR
        '
        Me.btnCANCELAR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCANCELAR.Location = New System.Drawing.Point(75, 77)
        Me.btnCANCELAR.Name = "btnCANCELAR"
        Me.btnCANCELAR.Size = New System.Drawing.Size(87, 20)
        Me.btnCANCELAR.TabIndex = 18
        Me.btnCANCELAR.Text = "Cancelar"
        Me.btnCANCELAR.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(236, 18)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Aguarde..."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'prbPROGRESSO
        '
        Me.prbPROGRESSO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.prbPROGRESSO.Location = New System.Drawing.Point(13, 48)
        Me.prbPROGRESSO.MarqueeAnimationSpeed = 50
        Me.prbPROGRESSO.Name = "prbPROGRESSO"
        Me.prbPROGRESSO.Size = New System.Drawing.Size(213, 23)
        Me.prbPROGRESSO.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.prbPROGRESSO.TabIndex = 13
        '
        'frmBIOMETRIA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(304, 225)
        Me.Controls.Add(Me.pnlPROCESSANDO)
        Me.Controls.Add(Me.btnFECHAR)
        Me.Controls.Add(Me.pnlFUNDO)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = Global.NorbeVex.My.Resources.Resources.digital
        Me.MaximizeBox = False
        Me.Name = "frmBIOMETRIA"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Biometria"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFUNDO.ResumeLayout(False)
        Me.pnlFUNDO.PerformLayout()
        Me.pnlPROCESSANDO.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnFECHAR As Secullum.ControlsNet.secBOTAO
    Friend WithEvents pnlFUNDO As Secullum.ControlsNet.secPANEL
    Friend WithEvents lnkRECEBER As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkENVIAR As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlPROCESSANDO As Secullum.ControlsNet.secPANEL
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents prbPROGRESSO As System.Windows.Forms.ProgressBar
    Friend WithEvents btnCANCELAR As Secullum.ControlsNet.secBOTAO
End Class
