Partial Class frmRegisterBuy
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
    Friend WithEvents lblMensagem As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtNumeroSerie As System.Windows.Forms.TextBox
    Friend WithEvents lblInformacaoDG As System.Windows.Forms.Label
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btComprar As System.Windows.Forms.Button
    Friend WithEvents btOk As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblInformacao As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtNumeroSerie = New System.Windows.Forms.TextBox
        Me.lblInformacaoDG = New System.Windows.Forms.Label
        Me.btCancel = New System.Windows.Forms.Button
        Me.btOk = New System.Windows.Forms.Button
        Me.lblMensagem = New System.Windows.Forms.Label
        Me.btComprar = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lblInformacao = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtNumeroSerie
        '
        Me.txtNumeroSerie.BackColor = System.Drawing.Color.LightSteelBlue
        Me.txtNumeroSerie.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNumeroSerie.Location = New System.Drawing.Point(18, 40)
        Me.txtNumeroSerie.Name = "txtNumeroSerie"
        Me.txtNumeroSerie.Size = New System.Drawing.Size(229, 20)
        Me.txtNumeroSerie.TabIndex = 27
        Me.txtNumeroSerie.Text = ""
        Me.txtNumeroSerie.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblInformacaoDG
        '
        Me.lblInformacaoDG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInformacaoDG.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblInformacaoDG.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInformacaoDG.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblInformacaoDG.Location = New System.Drawing.Point(18, 16)
        Me.lblInformacaoDG.Name = "lblInformacaoDG"
        Me.lblInformacaoDG.Size = New System.Drawing.Size(229, 20)
        Me.lblInformacaoDG.TabIndex = 26
        Me.lblInformacaoDG.Text = "Enter Serial Number:"
        Me.lblInformacaoDG.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btCancel
        '
        Me.btCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btCancel.Location = New System.Drawing.Point(137, 64)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(110, 24)
        Me.btCancel.TabIndex = 30
        Me.btCancel.Text = "Cancel"
        '
        'btOk
        '
        Me.btOk.BackColor = System.Drawing.SystemColors.Control
        Me.btOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btOk.Location = New System.Drawing.Point(17, 64)
        Me.btOk.Name = "btOk"
        Me.btOk.Size = New System.Drawing.Size(110, 24)
        Me.btOk.TabIndex = 29
        Me.btOk.Text = "Register"
        '
        'lblMensagem
        '
        Me.lblMensagem.Location = New System.Drawing.Point(13, 96)
        Me.lblMensagem.Name = "lblMensagem"
        Me.lblMensagem.Size = New System.Drawing.Size(238, 24)
        Me.lblMensagem.TabIndex = 31
        Me.lblMensagem.Text = "It may take a few minutes according to your internet connection."
        Me.lblMensagem.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btComprar
        '
        Me.btComprar.BackColor = System.Drawing.SystemColors.Control
        Me.btComprar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btComprar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btComprar.Location = New System.Drawing.Point(19, 8)
        Me.btComprar.Name = "btComprar"
        Me.btComprar.Size = New System.Drawing.Size(227, 24)
        Me.btComprar.TabIndex = 32
        Me.btComprar.Text = "Purchase"
        '
        'Panel1
        '
        Me.Panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblMensagem, Me.txtNumeroSerie, Me.lblInformacaoDG, Me.btCancel, Me.btOk})
        Me.Panel1.Location = New System.Drawing.Point(17, 72)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(264, 128)
        Me.Panel1.TabIndex = 33
        '
        'Panel2
        '
        Me.Panel2.Controls.AddRange(New System.Windows.Forms.Control() {Me.btComprar})
        Me.Panel2.Location = New System.Drawing.Point(17, 208)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(264, 40)
        Me.Panel2.TabIndex = 34
        '
        'lblInformacao
        '
        Me.lblInformacao.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblInformacao.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblInformacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInformacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInformacao.Location = New System.Drawing.Point(17, 8)
        Me.lblInformacao.Name = "lblInformacao"
        Me.lblInformacao.Size = New System.Drawing.Size(264, 56)
        Me.lblInformacao.TabIndex = 35
        Me.lblInformacao.Text = "The Evaluation Period is over. Thank you for trying SoftBanking. To keep using it," & _
            " please register."
        '
        'frmRegisterBuy
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(298, 258)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblInformacao, Me.Panel2, Me.Panel1})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmRegisterBuy"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Evaluation Period has ended."
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
