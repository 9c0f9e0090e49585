Partial Class FrmSobre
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

    Friend WithEvents lblNome As System.Windows.Forms.Label
    Friend WithEvents lblVersao As System.Windows.Forms.Label
    Friend WithEvents lblLingua As System.Windows.Forms.Label
    Friend WithEvents lblSerie As System.Windows.Forms.Label
    Friend WithEvents txtEstado As System.Windows.Forms.TextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblNome = New System.Windows.Forms.Label
        Me.lblVersao = New System.Windows.Forms.Label
        Me.lblLingua = New System.Windows.Forms.Label
        Me.lblSerie = New System.Windows.Forms.Label
        Me.txtEstado = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'lblNome
        '
        Me.lblNome.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblNome.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        Me.lblNome.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblNome.Location = New System.Drawing.Point(8, 8)
        Me.lblNome.Name = "lblNome"
        Me.lblNome.Size = New System.Drawing.Size(336, 48)
        Me.lblNome.TabIndex = 0
        Me.lblNome.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVersao
        '
        Me.lblVersao.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblVersao.Location = New System.Drawing.Point(8, 64)
        Me.lblVersao.Name = "lblVersao"
        Me.lblVersao.Size = New System.Drawing.Size(336, 20)
        Me.lblVersao.TabIndex = 1
        '
        'lblLingua
        '
        Me.lblLingua.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblLingua.Location = New System.Drawing.Point(8, 88)
        Me.lblLingua.Name = "lblLingua"
        Me.lblLingua.Size = New System.Drawing.Size(336, 20)
        Me.lblLingua.TabIndex = 2
        '
        'lblSerie
        '
        Me.lblSerie.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblSerie.Location = New System.Drawing.Point(8, 112)
        Me.lblSerie.Name = "lblSerie"
        Me.lblSerie.Size = New System.Drawing.Size(336, 20)
        Me.lblSerie.TabIndex = 3
        '
        'txtEstado
        '
        Me.txtEstado.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtEstado.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEstado.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtEstado.Location = New System.Drawing.Point(8, 144)
        Me.txtEstado.Name = "txtEstado"
        Me.txtEstado.ReadOnly = True
        Me.txtEstado.Size = New System.Drawing.Size(336, 14)
        Me.txtEstado.TabIndex = 4
        Me.txtEstado.TabStop = False
        '
        'FrmSobre
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(352, 168)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtEstado, Me.lblSerie, Me.lblLingua, Me.lblVersao, Me.lblNome})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmSobre"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SoftBanking"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
