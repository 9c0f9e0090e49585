Partial Class frmOpcoesAvancadas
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
    Friend WithEvents tpGeral As System.Windows.Forms.TabPage
    Friend WithEvents tbOpcoes As System.Windows.Forms.TabControl
    Friend WithEvents chkMaximizada As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btOk As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btOk = New System.Windows.Forms.Button
        Me.btCancel = New System.Windows.Forms.Button
        Me.tbOpcoes = New System.Windows.Forms.TabControl
        Me.tpGeral = New System.Windows.Forms.TabPage
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.chkMaximizada = New System.Windows.Forms.CheckBox
        Me.tbOpcoes.SuspendLayout()
        Me.tpGeral.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btOk
        '
        Me.btOk.BackColor = System.Drawing.SystemColors.Control
        Me.btOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btOk.Location = New System.Drawing.Point(48, 266)
        Me.btOk.Name = "btOk"
        Me.btOk.Size = New System.Drawing.Size(91, 24)
        Me.btOk.TabIndex = 14
        Me.btOk.Text = "OK"
        '
        'btCancel
        '
        Me.btCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btCancel.Location = New System.Drawing.Point(160, 266)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(91, 24)
        Me.btCancel.TabIndex = 15
        Me.btCancel.Text = "Cancel"
        '
        'tbOpcoes
        '
        Me.tbOpcoes.Controls.AddRange(New System.Windows.Forms.Control() {Me.tpGeral})
        Me.tbOpcoes.Location = New System.Drawing.Point(13, 16)
        Me.tbOpcoes.Name = "tbOpcoes"
        Me.tbOpcoes.SelectedIndex = 0
        Me.tbOpcoes.Size = New System.Drawing.Size(272, 240)
        Me.tbOpcoes.TabIndex = 16
        '
        'tpGeral
        '
        Me.tpGeral.BackColor = System.Drawing.SystemColors.Control
        Me.tpGeral.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tpGeral.Controls.AddRange(New System.Windows.Forms.Control() {Me.Panel1})
        Me.tpGeral.Location = New System.Drawing.Point(4, 22)
        Me.tpGeral.Name = "tpGeral"
        Me.tpGeral.Size = New System.Drawing.Size(264, 214)
        Me.tpGeral.TabIndex = 0
        Me.tpGeral.Text = "General"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.chkMaximizada})
        Me.Panel1.Location = New System.Drawing.Point(11, 8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(240, 32)
        Me.Panel1.TabIndex = 1
        '
        'chkMaximizada
        '
        Me.chkMaximizada.BackColor = System.Drawing.SystemColors.Control
        Me.chkMaximizada.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkMaximizada.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMaximizada.Location = New System.Drawing.Point(19, 3)
        Me.chkMaximizada.Name = "chkMaximizada"
        Me.chkMaximizada.Size = New System.Drawing.Size(200, 24)
        Me.chkMaximizada.TabIndex = 0
        Me.chkMaximizada.Text = "Open window maximized"
        Me.chkMaximizada.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmOpcoesAvancadas
        '
        Me.AcceptButton = Me.btOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(298, 296)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.tbOpcoes, Me.btCancel, Me.btOk})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmOpcoesAvancadas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        Me.tbOpcoes.ResumeLayout(False)
        Me.tpGeral.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
