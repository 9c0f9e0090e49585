Partial Class FrmVersoesAnteriores
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
        Me.btActualiza = New System.Windows.Forms.Button
        Me.chkApaga = New System.Windows.Forms.CheckBox
        Me.btCancelar = New System.Windows.Forms.Button
        Me.lblMensagem = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btActualiza
        '
        Me.btActualiza.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btActualiza.Location = New System.Drawing.Point(312, 8)
        Me.btActualiza.Name = "btActualiza"
        Me.btActualiza.Size = New System.Drawing.Size(96, 24)
        Me.btActualiza.TabIndex = 0
        Me.btActualiza.Text = "&Import Accounts"
        '
        'chkApaga
        '
        Me.chkApaga.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkApaga.Location = New System.Drawing.Point(16, 96)
        Me.chkApaga.Name = "chkApaga"
        Me.chkApaga.Size = New System.Drawing.Size(288, 24)
        Me.chkApaga.TabIndex = 2
        Me.chkApaga.Text = "Don't show this message again"
        '
        'btCancelar
        '
        Me.btCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancelar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btCancelar.Location = New System.Drawing.Point(312, 40)
        Me.btCancelar.Name = "btCancelar"
        Me.btCancelar.Size = New System.Drawing.Size(96, 24)
        Me.btCancelar.TabIndex = 1
        Me.btCancelar.Text = "&Continue"
        '
        'lblMensagem
        '
        Me.lblMensagem.BackColor = System.Drawing.SystemColors.Window
        Me.lblMensagem.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMensagem.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblMensagem.Location = New System.Drawing.Point(16, 8)
        Me.lblMensagem.Name = "lblMensagem"
        Me.lblMensagem.Size = New System.Drawing.Size(288, 80)
        Me.lblMensagem.TabIndex = 3
        Me.lblMensagem.Text = "SoftBanking has detected accounts from previous versions. Would you like to impo" & _
            "rt those accounts to this version?"
        '
        'FrmVersoesAnteriores
        '
        Me.AcceptButton = Me.btActualiza
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btCancelar
        Me.ClientSize = New System.Drawing.Size(416, 125)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblMensagem, Me.btCancelar, Me.chkApaga, Me.btActualiza})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "FrmVersoesAnteriores"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SoftBanking"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btActualiza As System.Windows.Forms.Button
    Friend WithEvents chkApaga As System.Windows.Forms.CheckBox
    Friend WithEvents btCancelar As System.Windows.Forms.Button
    Friend WithEvents lblMensagem As System.Windows.Forms.Label

End Class
