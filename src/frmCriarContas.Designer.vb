<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCriarContas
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
        Me.lblInfo = New System.Windows.Forms.Label
        Me.lblDescricao = New System.Windows.Forms.Label
        Me.txtDescricao = New System.Windows.Forms.TextBox
        Me.lblReceita = New System.Windows.Forms.Label
        Me.txtReceita = New System.Windows.Forms.TextBox
        Me.btCancel = New System.Windows.Forms.Button
        Me.btOk = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblInfo
        '
        Me.lblInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInfo.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInfo.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblInfo.Location = New System.Drawing.Point(13, 17)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(424, 32)
        Me.lblInfo.TabIndex = 17
        Me.lblInfo.Text = "Fill in the account description and initial balance."
        '
        'lblDescricao
        '
        Me.lblDescricao.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDescricao.Location = New System.Drawing.Point(52, 67)
        Me.lblDescricao.Name = "lblDescricao"
        Me.lblDescricao.Size = New System.Drawing.Size(346, 20)
        Me.lblDescricao.TabIndex = 18
        Me.lblDescricao.Text = "Account Description"
        Me.lblDescricao.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDescricao
        '
        Me.txtDescricao.BackColor = System.Drawing.Color.LightSteelBlue
        Me.txtDescricao.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDescricao.Location = New System.Drawing.Point(53, 91)
        Me.txtDescricao.Name = "txtDescricao"
        Me.txtDescricao.Size = New System.Drawing.Size(344, 20)
        Me.txtDescricao.TabIndex = 19
        Me.txtDescricao.Text = ""
        Me.txtDescricao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblReceita
        '
        Me.lblReceita.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblReceita.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblReceita.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblReceita.Location = New System.Drawing.Point(177, 131)
        Me.lblReceita.Name = "lblReceita"
        Me.lblReceita.Size = New System.Drawing.Size(96, 20)
        Me.lblReceita.TabIndex = 20
        Me.lblReceita.Text = "Initial Balance"
        Me.lblReceita.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtReceita
        '
        Me.txtReceita.BackColor = System.Drawing.Color.LightSteelBlue
        Me.txtReceita.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtReceita.Location = New System.Drawing.Point(177, 155)
        Me.txtReceita.Name = "txtReceita"
        Me.txtReceita.Size = New System.Drawing.Size(96, 20)
        Me.txtReceita.TabIndex = 21
        Me.txtReceita.Text = ""
        Me.txtReceita.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btCancel
        '
        Me.btCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btCancel.ImageIndex = 1
        Me.btCancel.Location = New System.Drawing.Point(233, 190)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(96, 24)
        Me.btCancel.TabIndex = 23
        Me.btCancel.Text = "&Cancel"
        '
        'btOk
        '
        Me.btOk.BackColor = System.Drawing.SystemColors.Control
        Me.btOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btOk.ImageIndex = 0
        Me.btOk.Location = New System.Drawing.Point(121, 190)
        Me.btOk.Name = "btOk"
        Me.btOk.Size = New System.Drawing.Size(96, 24)
        Me.btOk.TabIndex = 22
        Me.btOk.Text = "&Confirm"
        '
        'frmCriarContas
        '
        Me.AcceptButton = Me.btOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(450, 231)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btCancel, Me.btOk, Me.lblReceita, Me.txtReceita, Me.lblDescricao, Me.txtDescricao, Me.lblInfo})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmCriarContas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Create New Account"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtReceita As System.Windows.Forms.TextBox
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents lblDescricao As System.Windows.Forms.Label
    Friend WithEvents txtDescricao As System.Windows.Forms.TextBox
    Friend WithEvents lblReceita As System.Windows.Forms.Label
    Friend WithEvents btOk As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
End Class
