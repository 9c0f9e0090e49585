<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExportar
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
        Me.btExportar = New System.Windows.Forms.Button
        Me.cbTipoFicheiro = New System.Windows.Forms.ComboBox
        Me.lblInfo = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblExportados = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btExportar
        '
        Me.btExportar.BackColor = System.Drawing.SystemColors.Control
        Me.btExportar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btExportar.Location = New System.Drawing.Point(160, 66)
        Me.btExportar.Name = "btExportar"
        Me.btExportar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btExportar.TabIndex = 0
        Me.btExportar.Text = "Export"
        '
        'cbTipoFicheiro
        '
        Me.cbTipoFicheiro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTipoFicheiro.Location = New System.Drawing.Point(168, 12)
        Me.cbTipoFicheiro.Name = "cbTipoFicheiro"
        Me.cbTipoFicheiro.Size = New System.Drawing.Size(216, 21)
        Me.cbTipoFicheiro.TabIndex = 1
        Me.cbTipoFicheiro.Visible = False
        '
        'lblInfo
        '
        Me.lblInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInfo.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInfo.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblInfo.Location = New System.Drawing.Point(9, 5)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(376, 32)
        Me.lblInfo.TabIndex = 18
        Me.lblInfo.Text = "Click to export your transactions to the following formats: xls,csv,txt."
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(376, 16)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Note: only visible transactions will be exported."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblExportados
        '
        Me.lblExportados.Location = New System.Drawing.Point(9, 91)
        Me.lblExportados.Name = "lblExportados"
        Me.lblExportados.Size = New System.Drawing.Size(376, 16)
        Me.lblExportados.TabIndex = 20
        Me.lblExportados.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmExportar
        '
        Me.AcceptButton = Me.btExportar
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(394, 112)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblExportados, Me.Label1, Me.lblInfo, Me.cbTipoFicheiro, Me.btExportar})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmExportar"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Export Transactions"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblExportados As System.Windows.Forms.Label
    Friend WithEvents cbTipoFicheiro As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents btExportar As System.Windows.Forms.Button
End Class
