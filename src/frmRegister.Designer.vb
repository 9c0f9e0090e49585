Partial Class frmRegister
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtNumeroSerie = New System.Windows.Forms.TextBox()
        Me.lblInformacaoDG = New System.Windows.Forms.Label()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btOk = New System.Windows.Forms.Button()
        Me.lblMensagem = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txtNumeroSerie
        '
        Me.txtNumeroSerie.BackColor = System.Drawing.Color.LightSteelBlue
        Me.txtNumeroSerie.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNumeroSerie.Location = New System.Drawing.Point(23, 40)
        Me.txtNumeroSerie.Name = "txtNumeroSerie"
        Me.txtNumeroSerie.Size = New System.Drawing.Size(246, 20)
        Me.txtNumeroSerie.TabIndex = 27
        Me.txtNumeroSerie.Text = ""
        Me.txtNumeroSerie.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblInformacaoDG
        '
        Me.lblInformacaoDG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInformacaoDG.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblInformacaoDG.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInformacaoDG.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblInformacaoDG.Location = New System.Drawing.Point(23, 8)
        Me.lblInformacaoDG.Name = "lblInformacaoDG"
        Me.lblInformacaoDG.Size = New System.Drawing.Size(246, 24)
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
        Me.btCancel.Location = New System.Drawing.Point(157, 72)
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
        Me.btOk.Location = New System.Drawing.Point(26, 72)
        Me.btOk.Name = "btOk"
        Me.btOk.Size = New System.Drawing.Size(110, 24)
        Me.btOk.TabIndex = 29
        Me.btOk.Text = "Register"
        '
        'lblMensagem
        '
        Me.lblMensagem.Location = New System.Drawing.Point(26, 104)
        Me.lblMensagem.Name = "lblMensagem"
        Me.lblMensagem.Size = New System.Drawing.Size(238, 24)
        Me.lblMensagem.TabIndex = 31
        Me.lblMensagem.Text = "It may take a few minutes according to your internet connection."
        Me.lblMensagem.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmRegister
        '
        Me.AcceptButton = Me.btOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(292, 136)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblMensagem, Me.btOk, Me.txtNumeroSerie, Me.lblInformacaoDG, Me.btCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmRegister"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Register"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblInformacaoDG As System.Windows.Forms.Label
    Friend WithEvents lblMensagem As System.Windows.Forms.Label
    Friend WithEvents txtNumeroSerie As System.Windows.Forms.TextBox
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btOk As System.Windows.Forms.Button

End Class
