<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPasswordAsk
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
        Me.txtPass = New System.Windows.Forms.TextBox
        Me.lblInformacaoDG = New System.Windows.Forms.Label
        Me.btCancel = New System.Windows.Forms.Button
        Me.btOk = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'txtPass
        '
        Me.txtPass.BackColor = System.Drawing.Color.LightSteelBlue
        Me.txtPass.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPass.Location = New System.Drawing.Point(23, 40)
        Me.txtPass.Name = "txtPass"
        Me.txtPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPass.Size = New System.Drawing.Size(246, 20)
        Me.txtPass.TabIndex = 27
        Me.txtPass.Text = ""
        Me.txtPass.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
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
        Me.lblInformacaoDG.Text = "Password:"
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
        Me.btOk.Size = New System.Drawing.Size(112, 24)
        Me.btOk.TabIndex = 29
        Me.btOk.Text = "OK"
        '
        'frmPasswordAsk
        '
        Me.AcceptButton = Me.btOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(292, 104)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btOk, Me.txtPass, Me.lblInformacaoDG, Me.btCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmPasswordAsk"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Account protected with a Password"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btOk As System.Windows.Forms.Button
    Friend WithEvents lblInformacaoDG As System.Windows.Forms.Label
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents txtPass As System.Windows.Forms.TextBox

End Class
