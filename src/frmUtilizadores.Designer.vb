Partial Public Class frmUtilizadores
    Inherits System.Windows.Forms.Form

    Friend WithEvents tvUtilizadores As System.Windows.Forms.TreeView
    Friend WithEvents btCancelar As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btAceitar As System.Windows.Forms.Button
    Private components As System.ComponentModel.IContainer

    'Required by the Windows Form Designer
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If (Not components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.tvUtilizadores = New System.Windows.Forms.TreeView
        Me.btAceitar = New System.Windows.Forms.Button
        Me.btCancelar = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'tvUtilizadores
        '
        Me.tvUtilizadores.BackColor = System.Drawing.Color.LightSteelBlue
        Me.tvUtilizadores.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tvUtilizadores.CheckBoxes = True
        Me.tvUtilizadores.ImageIndex = -1
        Me.tvUtilizadores.Location = New System.Drawing.Point(8, 48)
        Me.tvUtilizadores.Name = "tvUtilizadores"
        Me.tvUtilizadores.SelectedImageIndex = -1
        Me.tvUtilizadores.Size = New System.Drawing.Size(232, 232)
        Me.tvUtilizadores.Sorted = True
        Me.tvUtilizadores.TabIndex = 0
        '
        'btAceitar
        '
        Me.btAceitar.BackColor = System.Drawing.SystemColors.Control
        Me.btAceitar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btAceitar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btAceitar.Location = New System.Drawing.Point(8, 288)
        Me.btAceitar.Name = "btAceitar"
        Me.btAceitar.Size = New System.Drawing.Size(112, 23)
        Me.btAceitar.TabIndex = 1
        Me.btAceitar.Text = "OK"
        '
        'btCancelar
        '
        Me.btCancelar.BackColor = System.Drawing.SystemColors.Control
        Me.btCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancelar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btCancelar.Location = New System.Drawing.Point(128, 288)
        Me.btCancelar.Name = "btCancelar"
        Me.btCancelar.Size = New System.Drawing.Size(112, 23)
        Me.btCancelar.TabIndex = 2
        Me.btCancelar.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(232, 32)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Click on the tree to select one or more users."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmUtilizadores
        '
        Me.AcceptButton = Me.btAceitar
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.btCancelar
        Me.ClientSize = New System.Drawing.Size(248, 325)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.btCancelar, Me.btAceitar, Me.tvUtilizadores})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUtilizadores"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Users filter"
        Me.ResumeLayout(False)

    End Sub

End Class
