Partial Class frmContas

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dgContas As System.Windows.Forms.DataGrid
    Friend WithEvents pnContas As System.Windows.Forms.Panel
    Friend WithEvents btCriarConta As System.Windows.Forms.Button
    Friend WithEvents btAbrirConta As System.Windows.Forms.Button
    Friend WithEvents OleDbSelectCommand1 As System.Data.OleDb.OleDbCommand
    Friend WithEvents btApagarConta As System.Windows.Forms.Button
    Friend WithEvents dgContasPassword As SoftBanking.DataGridBrowser.DataGridNoActiveCellColumn
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents OleDbContas As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents dgContasDescricao As SoftBanking.DataGridBrowser.DataGridNoActiveCellColumn
    Friend WithEvents dgContasEstilo As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents dgContasID As SoftBanking.DataGridBrowser.DataGridNoActiveCellColumn
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.dgContas = New System.Windows.Forms.DataGrid
        Me.dgContasEstilo = New System.Windows.Forms.DataGridTableStyle
        Me.dgContasID = New SoftBanking.DataGridBrowser.DataGridNoActiveCellColumn
        Me.dgContasDescricao = New SoftBanking.DataGridBrowser.DataGridNoActiveCellColumn
        Me.dgContasPassword = New SoftBanking.DataGridBrowser.DataGridNoActiveCellColumn
        Me.OleDbContas = New System.Data.OleDb.OleDbDataAdapter
        Me.OleDbSelectCommand1 = New System.Data.OleDb.OleDbCommand
        Me.btCriarConta = New System.Windows.Forms.Button
        Me.btAbrirConta = New System.Windows.Forms.Button
        Me.btApagarConta = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.pnContas = New System.Windows.Forms.Panel
        CType(Me.dgContas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnContas.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgContas
        '
        Me.dgContas.AlternatingBackColor = System.Drawing.Color.LightSteelBlue
        Me.dgContas.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgContas.BackgroundColor = System.Drawing.Color.LightGray
        Me.dgContas.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgContas.CaptionBackColor = System.Drawing.Color.LightSteelBlue
        Me.dgContas.CaptionForeColor = System.Drawing.Color.MidnightBlue
        Me.dgContas.CaptionText = "                           CONTAS"
        Me.dgContas.CaptionVisible = False
        Me.dgContas.ColumnHeadersVisible = False
        Me.dgContas.DataMember = ""
        Me.dgContas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgContas.FlatMode = True
        Me.dgContas.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.dgContas.ForeColor = System.Drawing.Color.MidnightBlue
        Me.dgContas.GridLineColor = System.Drawing.Color.Black
        Me.dgContas.HeaderBackColor = System.Drawing.Color.MidnightBlue
        Me.dgContas.HeaderFont = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        Me.dgContas.HeaderForeColor = System.Drawing.Color.WhiteSmoke
        Me.dgContas.LinkColor = System.Drawing.Color.Teal
        Me.dgContas.Location = New System.Drawing.Point(0, 24)
        Me.dgContas.Name = "dgContas"
        Me.dgContas.ParentRowsBackColor = System.Drawing.Color.Gainsboro
        Me.dgContas.ParentRowsForeColor = System.Drawing.Color.MidnightBlue
        Me.dgContas.SelectionBackColor = System.Drawing.Color.CadetBlue
        Me.dgContas.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        Me.dgContas.Size = New System.Drawing.Size(254, 166)
        Me.dgContas.TabIndex = 0
        Me.dgContas.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.dgContasEstilo})
        '
        'dgContasEstilo
        '
        Me.dgContasEstilo.AlternatingBackColor = System.Drawing.Color.WhiteSmoke
        Me.dgContasEstilo.BackColor = System.Drawing.Color.White
        Me.dgContasEstilo.ColumnHeadersVisible = False
        Me.dgContasEstilo.DataGrid = Me.dgContas
        Me.dgContasEstilo.ForeColor = System.Drawing.Color.Black
        Me.dgContasEstilo.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.dgContasID, Me.dgContasDescricao, Me.dgContasPassword})
        Me.dgContasEstilo.GridLineColor = System.Drawing.Color.LightGray
        Me.dgContasEstilo.HeaderBackColor = System.Drawing.Color.Silver
        Me.dgContasEstilo.HeaderFont = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.dgContasEstilo.HeaderForeColor = System.Drawing.Color.Black
        Me.dgContasEstilo.LinkColor = System.Drawing.Color.Teal
        Me.dgContasEstilo.MappingName = "contas"
        Me.dgContasEstilo.ReadOnly = True
        Me.dgContasEstilo.RowHeadersVisible = False
        Me.dgContasEstilo.RowHeaderWidth = 0
        Me.dgContasEstilo.SelectionBackColor = System.Drawing.Color.LightBlue
        Me.dgContasEstilo.SelectionForeColor = System.Drawing.Color.Black
        '
        'dgContasID
        '
        Me.dgContasID.Format = ""
        Me.dgContasID.FormatInfo = Nothing
        Me.dgContasID.MappingName = "ID"
        Me.dgContasID.NullText = ""
        Me.dgContasID.ReadOnly = True
        Me.dgContasID.Width = 0
        '
        'dgContasDescricao
        '
        Me.dgContasDescricao.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.dgContasDescricao.Format = ""
        Me.dgContasDescricao.FormatInfo = Nothing
        Me.dgContasDescricao.MappingName = "descrição"
        Me.dgContasDescricao.NullText = ""
        Me.dgContasDescricao.Width = 254
        '
        'dgContasPassword
        '
        Me.dgContasPassword.Format = ""
        Me.dgContasPassword.FormatInfo = Nothing
        Me.dgContasPassword.MappingName = "password"
        Me.dgContasPassword.NullText = ""
        Me.dgContasPassword.Width = 0
        '
        'OleDbContas
        '
        Me.OleDbContas.SelectCommand = Me.OleDbSelectCommand1
        Me.OleDbContas.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "Contas", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("ID", "ID"), New System.Data.Common.DataColumnMapping("banco_associado", "banco_associado"), New System.Data.Common.DataColumnMapping("utilizador_principal", "utilizador_principal"), New System.Data.Common.DataColumnMapping("nib", "nib"), New System.Data.Common.DataColumnMapping("descrição", "descrição"), New System.Data.Common.DataColumnMapping("password", "password")})})
        '
        'OleDbSelectCommand1
        '
        Me.OleDbSelectCommand1.CommandText = "SELECT ID,descrição, [password] FROM Contas WHERE (ID >= 0)"
        '
        'btCriarConta
        '
        Me.btCriarConta.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btCriarConta.BackColor = System.Drawing.SystemColors.Control
        Me.btCriarConta.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btCriarConta.Location = New System.Drawing.Point(15, 248)
        Me.btCriarConta.Name = "btCriarConta"
        Me.btCriarConta.Size = New System.Drawing.Size(87, 23)
        Me.btCriarConta.TabIndex = 1
        Me.btCriarConta.Text = "Create"
        '
        'btAbrirConta
        '
        Me.btAbrirConta.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btAbrirConta.BackColor = System.Drawing.SystemColors.Control
        Me.btAbrirConta.Enabled = False
        Me.btAbrirConta.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btAbrirConta.Location = New System.Drawing.Point(102, 248)
        Me.btAbrirConta.Name = "btAbrirConta"
        Me.btAbrirConta.Size = New System.Drawing.Size(87, 23)
        Me.btAbrirConta.TabIndex = 2
        Me.btAbrirConta.Text = "Open"
        '
        'btApagarConta
        '
        Me.btApagarConta.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btApagarConta.BackColor = System.Drawing.SystemColors.Control
        Me.btApagarConta.Enabled = False
        Me.btApagarConta.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btApagarConta.Location = New System.Drawing.Point(189, 248)
        Me.btApagarConta.Name = "btApagarConta"
        Me.btApagarConta.Size = New System.Drawing.Size(87, 23)
        Me.btApagarConta.TabIndex = 3
        Me.btApagarConta.Text = "Remove"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(17, 210)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(256, 32)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Click on the list to select one account, and choose an option below."
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Navy
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(254, 24)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Accounts list"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnContas
        '
        Me.pnContas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnContas.Controls.AddRange(New System.Windows.Forms.Control() {Me.dgContas, Me.Label2})
        Me.pnContas.Location = New System.Drawing.Point(17, 10)
        Me.pnContas.Name = "pnContas"
        Me.pnContas.Size = New System.Drawing.Size(256, 192)
        Me.pnContas.TabIndex = 6
        '
        'frmContas
        '
        Me.AcceptButton = Me.btAbrirConta
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(290, 282)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.btApagarConta, Me.btAbrirConta, Me.btCriarConta, Me.pnContas})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmContas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Accounts"
        CType(Me.dgContas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnContas.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
