Imports SoftBanking.DataGridBrowser

Partial Class frmImportarMovimentos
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
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cbDataFormato As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cbDescricao As System.Windows.Forms.ComboBox
    Friend WithEvents btTerminar As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbDespesa As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbData As System.Windows.Forms.ComboBox
    Friend WithEvents cbBanco As System.Windows.Forms.ComboBox
    Friend WithEvents cbReceita As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents pnConfigurar As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnFinal As System.Windows.Forms.Panel
    Friend WithEvents llTras As System.Windows.Forms.LinkLabel
    Friend WithEvents llFrente As System.Windows.Forms.LinkLabel
    Friend WithEvents dgDespesa As DataGridBrowser.DataGridNoActiveCellColumn
    Friend WithEvents dgReceita As DataGridBrowser.DataGridNoActiveCellColumn
    Friend WithEvents dgDescricao As DataGridBrowser.DataGridNoActiveCellColumn
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents dgData As DataGridBrowser.DataGridNoActiveCellColumn
    Friend WithEvents dgImportarEstilo As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents pnTerminar As System.Windows.Forms.Panel
    Friend WithEvents cbTipo As System.Windows.Forms.ComboBox
    Friend WithEvents dgImportar As System.Windows.Forms.DataGrid
    Friend WithEvents ligacaoTemp As System.Data.OleDb.OleDbConnection
    Friend WithEvents txtCaminho As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btBrowse As System.Windows.Forms.Button
    Friend WithEvents lblFicheiro As System.Windows.Forms.Label
    Friend WithEvents openDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents pnBrowse As System.Windows.Forms.Panel
    Friend WithEvents pnGlobal As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pb As System.Windows.Forms.ProgressBar
    Friend WithEvents llCriar As System.Windows.Forms.LinkLabel
    Friend WithEvents txtBanco As System.Windows.Forms.TextBox
    Friend WithEvents btSalvar As System.Windows.Forms.Button
    Friend WithEvents lblSalvar As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.pnGlobal = New System.Windows.Forms.Panel
        Me.pnConfigurar = New System.Windows.Forms.Panel
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.cbDataFormato = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.cbReceita = New System.Windows.Forms.ComboBox
        Me.cbData = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cbDespesa = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cbDescricao = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.pnTerminar = New System.Windows.Forms.Panel
        Me.txtBanco = New System.Windows.Forms.TextBox
        Me.lblSalvar = New System.Windows.Forms.Label
        Me.btSalvar = New System.Windows.Forms.Button
        Me.btTerminar = New System.Windows.Forms.Button
        Me.pnFinal = New System.Windows.Forms.Panel
        Me.Label9 = New System.Windows.Forms.Label
        Me.cbTipo = New System.Windows.Forms.ComboBox
        Me.pnBrowse = New System.Windows.Forms.Panel
        Me.Label11 = New System.Windows.Forms.Label
        Me.cbBanco = New System.Windows.Forms.ComboBox
        Me.txtCaminho = New System.Windows.Forms.TextBox
        Me.btBrowse = New System.Windows.Forms.Button
        Me.lblFicheiro = New System.Windows.Forms.Label
        Me.dgImportar = New System.Windows.Forms.DataGrid
        Me.dgImportarEstilo = New System.Windows.Forms.DataGridTableStyle
        Me.dgData = New DataGridBrowser.DataGridNoActiveCellColumn
        Me.dgDescricao = New DataGridBrowser.DataGridNoActiveCellColumn
        Me.dgReceita = New DataGridBrowser.DataGridNoActiveCellColumn
        Me.dgDespesa = New DataGridBrowser.DataGridNoActiveCellColumn
        Me.openDialog = New System.Windows.Forms.OpenFileDialog
        Me.ligacaoTemp = New System.Data.OleDb.OleDbConnection
        Me.llFrente = New System.Windows.Forms.LinkLabel
        Me.llTras = New System.Windows.Forms.LinkLabel
        Me.llCriar = New System.Windows.Forms.LinkLabel
        Me.pb = New System.Windows.Forms.ProgressBar
        Me.pnGlobal.SuspendLayout()
        Me.pnConfigurar.SuspendLayout()
        Me.pnTerminar.SuspendLayout()
        Me.pnFinal.SuspendLayout()
        Me.pnBrowse.SuspendLayout()
        CType(Me.dgImportar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnGlobal
        '
        Me.pnGlobal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnGlobal.Controls.AddRange(New System.Windows.Forms.Control() {Me.pnConfigurar, Me.pnTerminar, Me.pnFinal, Me.pnBrowse, Me.dgImportar})
        Me.pnGlobal.Location = New System.Drawing.Point(18, 17)
        Me.pnGlobal.Name = "pnGlobal"
        Me.pnGlobal.Size = New System.Drawing.Size(582, 359)
        Me.pnGlobal.TabIndex = 0
        '
        'pnConfigurar
        '
        Me.pnConfigurar.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label5, Me.Label12, Me.cbDataFormato, Me.Label8, Me.Label6, Me.cbReceita, Me.cbData, Me.Label1, Me.Label3, Me.cbDespesa, Me.Label4, Me.cbDescricao, Me.Label7})
        Me.pnConfigurar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnConfigurar.Location = New System.Drawing.Point(0, 208)
        Me.pnConfigurar.Name = "pnConfigurar"
        Me.pnConfigurar.Size = New System.Drawing.Size(580, 149)
        Me.pnConfigurar.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.Label5.Location = New System.Drawing.Point(8, 93)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(288, 22)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "Column ""Date"" format:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.Label12.Location = New System.Drawing.Point(8, 10)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(561, 22)
        Me.Label12.TabIndex = 24
        Me.Label12.Text = "Select the table column number of each item:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbDataFormato
        '
        Me.cbDataFormato.BackColor = System.Drawing.Color.LightSteelBlue
        Me.cbDataFormato.Items.AddRange(New Object() {"dd/MM/yyyy", "MM/dd/yyyy", "yyyy/MM/dd"})
        Me.cbDataFormato.Location = New System.Drawing.Point(151, 117)
        Me.cbDataFormato.Name = "cbDataFormato"
        Me.cbDataFormato.Size = New System.Drawing.Size(145, 21)
        Me.cbDataFormato.TabIndex = 4
        '
        'Label8
        '
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Label8.Location = New System.Drawing.Point(8, 117)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(141, 21)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "Date Format:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.Label6.Location = New System.Drawing.Point(296, 61)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(272, 32)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "(if ""credit"" and ""debit"" are in the same column, select  the column number in bot" & _
        "h)"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbReceita
        '
        Me.cbReceita.BackColor = System.Drawing.Color.LightSteelBlue
        Me.cbReceita.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbReceita.Location = New System.Drawing.Point(373, 37)
        Me.cbReceita.Name = "cbReceita"
        Me.cbReceita.Size = New System.Drawing.Size(56, 21)
        Me.cbReceita.TabIndex = 2
        '
        'cbData
        '
        Me.cbData.BackColor = System.Drawing.Color.LightSteelBlue
        Me.cbData.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbData.Location = New System.Drawing.Point(89, 37)
        Me.cbData.Name = "cbData"
        Me.cbData.Size = New System.Drawing.Size(56, 21)
        Me.cbData.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Label1.Location = New System.Drawing.Point(9, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 21)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Date:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Label3.Location = New System.Drawing.Point(293, 37)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 21)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Credit:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbDespesa
        '
        Me.cbDespesa.BackColor = System.Drawing.Color.LightSteelBlue
        Me.cbDespesa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDespesa.Location = New System.Drawing.Point(515, 37)
        Me.cbDespesa.Name = "cbDespesa"
        Me.cbDespesa.Size = New System.Drawing.Size(56, 21)
        Me.cbDespesa.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Label4.Location = New System.Drawing.Point(435, 37)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 21)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Debit:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbDescricao
        '
        Me.cbDescricao.BackColor = System.Drawing.Color.LightSteelBlue
        Me.cbDescricao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDescricao.Location = New System.Drawing.Point(231, 37)
        Me.cbDescricao.Name = "cbDescricao"
        Me.cbDescricao.Size = New System.Drawing.Size(56, 21)
        Me.cbDescricao.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Label7.Location = New System.Drawing.Point(151, 37)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 21)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Description:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnTerminar
        '
        Me.pnTerminar.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtBanco, Me.lblSalvar, Me.btSalvar, Me.btTerminar})
        Me.pnTerminar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnTerminar.Location = New System.Drawing.Point(0, 208)
        Me.pnTerminar.Name = "pnTerminar"
        Me.pnTerminar.Size = New System.Drawing.Size(580, 149)
        Me.pnTerminar.TabIndex = 2
        '
        'txtBanco
        '
        Me.txtBanco.AutoSize = False
        Me.txtBanco.BackColor = System.Drawing.Color.LightSteelBlue
        Me.txtBanco.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtBanco.Location = New System.Drawing.Point(344, 126)
        Me.txtBanco.Name = "txtBanco"
        Me.txtBanco.Size = New System.Drawing.Size(160, 21)
        Me.txtBanco.TabIndex = 28
        Me.txtBanco.Text = ""
        '
        'lblSalvar
        '
        Me.lblSalvar.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblSalvar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSalvar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblSalvar.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.lblSalvar.Location = New System.Drawing.Point(3, 126)
        Me.lblSalvar.Name = "lblSalvar"
        Me.lblSalvar.Size = New System.Drawing.Size(333, 21)
        Me.lblSalvar.TabIndex = 27
        Me.lblSalvar.Text = "To save this bank configuration, fill in the name:"
        '
        'btSalvar
        '
        Me.btSalvar.BackColor = System.Drawing.SystemColors.Control
        Me.btSalvar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btSalvar.Location = New System.Drawing.Point(512, 126)
        Me.btSalvar.Name = "btSalvar"
        Me.btSalvar.Size = New System.Drawing.Size(64, 21)
        Me.btSalvar.TabIndex = 1
        Me.btSalvar.Text = "&Save"
        '
        'btTerminar
        '
        Me.btTerminar.BackColor = System.Drawing.SystemColors.Control
        Me.btTerminar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btTerminar.Location = New System.Drawing.Point(226, 58)
        Me.btTerminar.Name = "btTerminar"
        Me.btTerminar.Size = New System.Drawing.Size(128, 32)
        Me.btTerminar.TabIndex = 0
        Me.btTerminar.Text = "&Finish"
        '
        'pnFinal
        '
        Me.pnFinal.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label9, Me.cbTipo})
        Me.pnFinal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnFinal.Location = New System.Drawing.Point(0, 208)
        Me.pnFinal.Name = "pnFinal"
        Me.pnFinal.Size = New System.Drawing.Size(580, 149)
        Me.pnFinal.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.Label9.Location = New System.Drawing.Point(122, 48)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(336, 21)
        Me.Label9.TabIndex = 26
        Me.Label9.Text = "Import type:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbTipo
        '
        Me.cbTipo.BackColor = System.Drawing.Color.LightSteelBlue
        Me.cbTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTipo.Items.AddRange(New Object() {"Only new transactions", "Only selected transactions", "All transactions"})
        Me.cbTipo.Location = New System.Drawing.Point(122, 80)
        Me.cbTipo.Name = "cbTipo"
        Me.cbTipo.Size = New System.Drawing.Size(336, 21)
        Me.cbTipo.TabIndex = 6
        '
        'pnBrowse
        '
        Me.pnBrowse.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label11, Me.cbBanco, Me.txtCaminho, Me.btBrowse, Me.lblFicheiro})
        Me.pnBrowse.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnBrowse.Location = New System.Drawing.Point(0, 208)
        Me.pnBrowse.Name = "pnBrowse"
        Me.pnBrowse.Size = New System.Drawing.Size(580, 149)
        Me.pnBrowse.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.Label11.Location = New System.Drawing.Point(19, 31)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(360, 22)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "Choose your bank:"
        '
        'cbBanco
        '
        Me.cbBanco.BackColor = System.Drawing.Color.LightSteelBlue
        Me.cbBanco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbBanco.Items.AddRange(New Object() {""})
        Me.cbBanco.Location = New System.Drawing.Point(387, 31)
        Me.cbBanco.Name = "cbBanco"
        Me.cbBanco.Size = New System.Drawing.Size(174, 21)
        Me.cbBanco.TabIndex = 0
        '
        'txtCaminho
        '
        Me.txtCaminho.AutoSize = False
        Me.txtCaminho.BackColor = System.Drawing.Color.LightSteelBlue
        Me.txtCaminho.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCaminho.Location = New System.Drawing.Point(19, 95)
        Me.txtCaminho.Name = "txtCaminho"
        Me.txtCaminho.Size = New System.Drawing.Size(542, 23)
        Me.txtCaminho.TabIndex = 2
        Me.txtCaminho.Text = ""
        '
        'btBrowse
        '
        Me.btBrowse.BackColor = System.Drawing.SystemColors.Control
        Me.btBrowse.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btBrowse.Location = New System.Drawing.Point(387, 71)
        Me.btBrowse.Name = "btBrowse"
        Me.btBrowse.Size = New System.Drawing.Size(174, 23)
        Me.btBrowse.TabIndex = 1
        Me.btBrowse.Text = "(Browse...)"
        '
        'lblFicheiro
        '
        Me.lblFicheiro.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblFicheiro.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFicheiro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblFicheiro.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.lblFicheiro.Location = New System.Drawing.Point(19, 71)
        Me.lblFicheiro.Name = "lblFicheiro"
        Me.lblFicheiro.Size = New System.Drawing.Size(360, 22)
        Me.lblFicheiro.TabIndex = 0
        Me.lblFicheiro.Text = "Choose file to import:"
        '
        'dgImportar
        '
        Me.dgImportar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dgImportar.CaptionText = "Transactions list"
        Me.dgImportar.DataMember = ""
        Me.dgImportar.Dock = System.Windows.Forms.DockStyle.Top
        Me.dgImportar.FlatMode = True
        Me.dgImportar.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgImportar.Name = "dgImportar"
        Me.dgImportar.ReadOnly = True
        Me.dgImportar.Size = New System.Drawing.Size(580, 208)
        Me.dgImportar.TabIndex = 5
        Me.dgImportar.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.dgImportarEstilo})
        '
        'dgImportarEstilo
        '
        Me.dgImportarEstilo.DataGrid = Me.dgImportar
        Me.dgImportarEstilo.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.dgData, Me.dgDescricao, Me.dgReceita, Me.dgDespesa})
        Me.dgImportarEstilo.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgImportarEstilo.MappingName = "importar"
        Me.dgImportarEstilo.ReadOnly = True
        Me.dgImportarEstilo.RowHeaderWidth = 20
        '
        'dgData
        '
        Me.dgData.Format = "d"
        Me.dgData.FormatInfo = Nothing
        Me.dgData.HeaderText = "Date"
        Me.dgData.MappingName = "data"
        Me.dgData.NullText = ""
        Me.dgData.Width = 65
        '
        'dgDescricao
        '
        Me.dgDescricao.Format = ""
        Me.dgDescricao.FormatInfo = Nothing
        Me.dgDescricao.HeaderText = "Description"
        Me.dgDescricao.MappingName = "descricao"
        Me.dgDescricao.NullText = ""
        Me.dgDescricao.Width = 215
        '
        'dgReceita
        '
        Me.dgReceita.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.dgReceita.Format = "c"
        Me.dgReceita.FormatInfo = Nothing
        Me.dgReceita.HeaderText = "Credit"
        Me.dgReceita.MappingName = "receita"
        Me.dgReceita.NullText = ""
        Me.dgReceita.Width = 60
        '
        'dgDespesa
        '
        Me.dgDespesa.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.dgDespesa.Format = "c"
        Me.dgDespesa.FormatInfo = Nothing
        Me.dgDespesa.HeaderText = "Debit"
        Me.dgDespesa.MappingName = "despesa"
        Me.dgDespesa.NullText = ""
        Me.dgDespesa.Width = 60
        '
        'llFrente
        '
        Me.llFrente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.llFrente.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.llFrente.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llFrente.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.llFrente.Location = New System.Drawing.Point(560, 380)
        Me.llFrente.Name = "llFrente"
        Me.llFrente.Size = New System.Drawing.Size(40, 23)
        Me.llFrente.TabIndex = 1
        Me.llFrente.TabStop = True
        Me.llFrente.Text = ">>"
        Me.llFrente.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'llTras
        '
        Me.llTras.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.llTras.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.llTras.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llTras.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.llTras.Location = New System.Drawing.Point(512, 380)
        Me.llTras.Name = "llTras"
        Me.llTras.Size = New System.Drawing.Size(40, 23)
        Me.llTras.TabIndex = 0
        Me.llTras.TabStop = True
        Me.llTras.Text = "<<"
        Me.llTras.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'llCriar
        '
        Me.llCriar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.llCriar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.llCriar.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llCriar.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.llCriar.Location = New System.Drawing.Point(18, 380)
        Me.llCriar.Name = "llCriar"
        Me.llCriar.Size = New System.Drawing.Size(127, 23)
        Me.llCriar.TabIndex = 2
        Me.llCriar.TabStop = True
        Me.llCriar.Text = "Create new bank"
        Me.llCriar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pb
        '
        Me.pb.Location = New System.Drawing.Point(512, 407)
        Me.pb.Name = "pb"
        Me.pb.Size = New System.Drawing.Size(88, 16)
        Me.pb.TabIndex = 3
        Me.pb.Visible = False
        '
        'frmImportarMovimentos
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(618, 426)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.llCriar, Me.llFrente, Me.llTras, Me.pnGlobal, Me.pb})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImportarMovimentos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Import File"
        Me.pnGlobal.ResumeLayout(False)
        Me.pnConfigurar.ResumeLayout(False)
        Me.pnTerminar.ResumeLayout(False)
        Me.pnFinal.ResumeLayout(False)
        Me.pnBrowse.ResumeLayout(False)
        CType(Me.dgImportar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
