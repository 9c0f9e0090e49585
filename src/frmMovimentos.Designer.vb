Partial Class frmMovimentos
    Inherits System.Windows.Forms.Form

    Public WithEvents opcoes As System.Windows.Forms.MenuItem
    Friend WithEvents opcoesAlterarPass As System.Windows.Forms.MenuItem
    Public WithEvents opcoesAvancadas As System.Windows.Forms.MenuItem
    Friend WithEvents tbCategorias As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbCategoriasEditar As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbCategoriasInserir As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbCategoriasRemover As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbContasAbrir As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbContasNova As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbContasSalvar As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbGeral As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbGraficos As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbImportarMovimentos As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbMovEditar As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbMovimentos As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbMovInserir As System.Windows.Forms.ToolBarButton
    Friend WithEvents StatusBar As System.Windows.Forms.StatusBar
    Public WithEvents Contas As System.Windows.Forms.MenuItem
    Friend WithEvents tbMovRemover As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbUtilizadores As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbUtilizadoresEditar As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbUtilizadoresInserir As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbUtilizadoresRemover As System.Windows.Forms.ToolBarButton
    Friend WithEvents btCatAceitar As System.Windows.Forms.Button
    Friend WithEvents btCatCancelar As System.Windows.Forms.Button
    Friend WithEvents btCatModificar As System.Windows.Forms.Button
    Friend WithEvents btDgAceitar As System.Windows.Forms.Button
    Friend WithEvents btDgCancelar As System.Windows.Forms.Button
    Friend WithEvents btDgModificar As System.Windows.Forms.Button
    Friend WithEvents btUtAceitar As System.Windows.Forms.Button
    Friend WithEvents btUtCancelar As System.Windows.Forms.Button
    Friend WithEvents btUtModificar As System.Windows.Forms.Button
    Friend WithEvents grdMovimentosEstilo As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents menuUtilizadores As System.Windows.Forms.ContextMenu
    Friend WithEvents menuCategorias As System.Windows.Forms.ContextMenu
    Friend WithEvents menuGrid As System.Windows.Forms.ContextMenu
    Friend WithEvents StatusBarPanel2 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents menuEditaCat As System.Windows.Forms.ContextMenu
    Friend WithEvents ilOpcoes As System.Windows.Forms.ImageList
    Friend WithEvents dtFim As System.Windows.Forms.DateTimePicker
    Public WithEvents dtInicio As System.Windows.Forms.DateTimePicker
    Friend WithEvents pnMore As System.Windows.Forms.Panel
    Friend WithEvents pnMovimentos As System.Windows.Forms.Panel
    Friend WithEvents pnCategorias As System.Windows.Forms.Panel
    Friend WithEvents pCima As System.Windows.Forms.Panel
    Friend WithEvents grdTipo As SoftBanking.DataGridBrowser.DataGridNoActiveCellColumn
    Public WithEvents MainMenu As System.Windows.Forms.MainMenu
    Friend WithEvents pOpcoes As System.Windows.Forms.Panel
    Friend WithEvents pnOpcoes2 As System.Windows.Forms.Panel
    Friend WithEvents txtDescricao As System.Windows.Forms.TextBox
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter3 As System.Windows.Forms.Splitter
    Friend WithEvents timerAnuncios As System.Windows.Forms.Timer
    Friend WithEvents pnOpcoesEsq As System.Windows.Forms.Panel
    Friend WithEvents pnOpcoesDir As System.Windows.Forms.Panel
    Friend WithEvents tbPrincipal As System.Windows.Forms.ToolBar
    Friend WithEvents tbSep As System.Windows.Forms.ToolBarButton
    Friend WithEvents Splitter4 As System.Windows.Forms.Splitter
    Friend WithEvents ilToolBar As System.Windows.Forms.ImageList
    Friend WithEvents pnMore2 As System.Windows.Forms.Panel
    Friend WithEvents pnDatas As System.Windows.Forms.Panel
    Friend WithEvents lblDescricao As System.Windows.Forms.Label
    Friend WithEvents pnFiltroCat As System.Windows.Forms.Panel
    Friend WithEvents txtMovimentos As System.Windows.Forms.TextBox
    Friend WithEvents txtSaldo As System.Windows.Forms.TextBox
    Friend WithEvents pbLogotipo As System.Windows.Forms.PictureBox
    Friend WithEvents ilBotoes As System.Windows.Forms.ImageList
    Friend WithEvents StatusBarPanel3 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.MainMenu = New System.Windows.Forms.MainMenu
        Me.menuGraficos = New System.Windows.Forms.ContextMenu
        Me.menuGrid = New System.Windows.Forms.ContextMenu
        Me.menuEditaCat = New System.Windows.Forms.ContextMenu
        Me.menuEditaUtil = New System.Windows.Forms.ContextMenu
        Me.menuCategorias = New System.Windows.Forms.ContextMenu
        Me.menuUtilizadores = New System.Windows.Forms.ContextMenu
        Me.Contas = New System.Windows.Forms.MenuItem
        Me.opcoes = New System.Windows.Forms.MenuItem
        Me.Ajuda = New System.Windows.Forms.MenuItem
        Me.ContasAbrir = New System.Windows.Forms.MenuItem
        Me.ContasNova = New System.Windows.Forms.MenuItem
        Me.ContasSalvar = New System.Windows.Forms.MenuItem
        Me.ContasFechar = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.ContasExportarDados = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.ContasSair = New System.Windows.Forms.MenuItem
        Me.opcoesAlterarPass = New System.Windows.Forms.MenuItem
        Me.opcoesAvancadas = New System.Windows.Forms.MenuItem
        Me.ajudaAjuda = New System.Windows.Forms.MenuItem
        Me.AjudaIndice = New System.Windows.Forms.MenuItem
        Me.AjudaHomePage = New System.Windows.Forms.MenuItem
        Me.ajudaSep = New System.Windows.Forms.MenuItem
        Me.ajudaRegistar = New System.Windows.Forms.MenuItem
        Me.AjudaComprar = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.AjudaSobre = New System.Windows.Forms.MenuItem
        Me.grafReceitas = New System.Windows.Forms.MenuItem
        Me.grafDespesas = New System.Windows.Forms.MenuItem
        Me.grafEvolucao = New System.Windows.Forms.MenuItem
        Me.grfRecCategoria = New System.Windows.Forms.MenuItem
        Me.grfRecUtilizador = New System.Windows.Forms.MenuItem
        Me.grfRecCategoriaR = New System.Windows.Forms.MenuItem
        Me.grfRecCategoriaD = New System.Windows.Forms.MenuItem
        Me.grafDespCategoria = New System.Windows.Forms.MenuItem
        Me.grafDespUtilizador = New System.Windows.Forms.MenuItem
        Me.grafDespCategoriaR = New System.Windows.Forms.MenuItem
        Me.grafDespCategoriaD = New System.Windows.Forms.MenuItem
        Me.grafEvolucaoCat = New System.Windows.Forms.MenuItem
        Me.grafEvolucaoUtil = New System.Windows.Forms.MenuItem
        Me.grafEvolucaoSaldo = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.grafEvolucaoCatA = New System.Windows.Forms.MenuItem
        Me.grafEvolucaoCatM = New System.Windows.Forms.MenuItem
        Me.grafEvolucaoCatMR = New System.Windows.Forms.MenuItem
        Me.grafEvolucaoCatMD = New System.Windows.Forms.MenuItem
        Me.grafEvolucaoCatAR = New System.Windows.Forms.MenuItem
        Me.grafEvolucaoCatAD = New System.Windows.Forms.MenuItem
        Me.grafEvolucaoUtilM = New System.Windows.Forms.MenuItem
        Me.grafEvolucaoUtilA = New System.Windows.Forms.MenuItem
        Me.grafEvolucaoSaldoM = New System.Windows.Forms.MenuItem
        Me.grafEvolucaoSaldoA = New System.Windows.Forms.MenuItem
        Me.gridInserirMov = New System.Windows.Forms.MenuItem
        Me.gridEditarMov = New System.Windows.Forms.MenuItem
        Me.gridApagarMov = New System.Windows.Forms.MenuItem
        Me.menuEditaCatIns = New System.Windows.Forms.MenuItem
        Me.menuEditaCatEdit = New System.Windows.Forms.MenuItem
        Me.menuEditaCatApagar = New System.Windows.Forms.MenuItem
        Me.menuEditaUtilIns = New System.Windows.Forms.MenuItem
        Me.menuEditaUtilEdit = New System.Windows.Forms.MenuItem
        Me.menuEditaUtilApagar = New System.Windows.Forms.MenuItem
        Me.tbContasNova = New System.Windows.Forms.ToolBarButton
        Me.tbContasAbrir = New System.Windows.Forms.ToolBarButton
        Me.tbContasSalvar = New System.Windows.Forms.ToolBarButton
        Me.tbSep = New System.Windows.Forms.ToolBarButton
        Me.tbMovInserir = New System.Windows.Forms.ToolBarButton
        Me.tbMovEditar = New System.Windows.Forms.ToolBarButton
        Me.tbMovRemover = New System.Windows.Forms.ToolBarButton
        Me.tbImportarMovimentos = New System.Windows.Forms.ToolBarButton
        Me.tbGraficos = New System.Windows.Forms.ToolBarButton
        Me.tbCategoriasInserir = New System.Windows.Forms.ToolBarButton
        Me.tbCategoriasEditar = New System.Windows.Forms.ToolBarButton
        Me.tbCategoriasRemover = New System.Windows.Forms.ToolBarButton
        Me.tbUtilizadoresInserir = New System.Windows.Forms.ToolBarButton
        Me.tbUtilizadoresEditar = New System.Windows.Forms.ToolBarButton
        Me.tbUtilizadoresRemover = New System.Windows.Forms.ToolBarButton
        Me.tbGeral = New System.Windows.Forms.ToolBarButton
        Me.tbMovimentos = New System.Windows.Forms.ToolBarButton
        Me.tbCategorias = New System.Windows.Forms.ToolBarButton
        Me.tbUtilizadores = New System.Windows.Forms.ToolBarButton
        Me.pCima = New System.Windows.Forms.Panel
        Me.tbPrincipal = New System.Windows.Forms.ToolBar
        Me.pnLogo = New System.Windows.Forms.Panel
        Me.pbLogotipo = New System.Windows.Forms.PictureBox
        Me.pOpcoes = New System.Windows.Forms.Panel
        Me.tbOpcoes = New System.Windows.Forms.ToolBar
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.pnOpcoes2 = New System.Windows.Forms.Panel
        Me.pnDadosGerais = New System.Windows.Forms.Panel
        Me.lblInformacaoDG = New System.Windows.Forms.Label
        Me.lblDescricao = New System.Windows.Forms.Label
        Me.txtDescricao = New System.Windows.Forms.TextBox
        Me.lblNib = New System.Windows.Forms.Label
        Me.txtNib = New System.Windows.Forms.TextBox
        Me.btDgModificar = New System.Windows.Forms.Button
        Me.btDgAceitar = New System.Windows.Forms.Button
        Me.btDgCancelar = New System.Windows.Forms.Button
        Me.pnMovimentos = New System.Windows.Forms.Panel
        Me.lblInformacao = New System.Windows.Forms.Label
        Me.grdMovimentos = New System.Windows.Forms.DataGrid
        Me.grdMovimentosEstilo = New System.Windows.Forms.DataGridTableStyle
        Me.pnOpcoesEsq = New System.Windows.Forms.Panel
        Me.pnOpcoesDir = New System.Windows.Forms.Panel
        Me.lblMovimentos = New System.Windows.Forms.Label
        Me.txtMovimentos = New System.Windows.Forms.TextBox
        Me.lblSaldo = New System.Windows.Forms.Label
        Me.txtSaldo = New System.Windows.Forms.TextBox
        Me.btMore = New System.Windows.Forms.Button
        Me.pnMore = New System.Windows.Forms.Panel
        Me.pnMore2 = New System.Windows.Forms.Panel
        Me.pnDatas = New System.Windows.Forms.Panel
        Me.chkDatas = New System.Windows.Forms.CheckBox
        Me.label1 = New System.Windows.Forms.Label
        Me.dtInicio = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.dtFim = New System.Windows.Forms.DateTimePicker
        Me.pnFiltroCat = New System.Windows.Forms.Panel
        Me.chkCategorias = New System.Windows.Forms.CheckBox
        Me.btCategorias = New System.Windows.Forms.Button
        Me.pnFiltroUtil = New System.Windows.Forms.Panel
        Me.chkUtilizadores = New System.Windows.Forms.CheckBox
        Me.btUtilizadores = New System.Windows.Forms.Button
        Me.pnCategorias = New System.Windows.Forms.Panel
        Me.lblInformacaoCat = New System.Windows.Forms.Label
        Me.tvCategorias = New System.Windows.Forms.TreeView
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.btCatModificar = New System.Windows.Forms.Button
        Me.btCatAceitar = New System.Windows.Forms.Button
        Me.btCatCancelar = New System.Windows.Forms.Button
        Me.pnUtilizadores = New System.Windows.Forms.Panel
        Me.lblInformacaoUt = New System.Windows.Forms.Label
        Me.tvUtilizadores = New System.Windows.Forms.TreeView
        Me.Splitter3 = New System.Windows.Forms.Splitter
        Me.btUtModificar = New System.Windows.Forms.Button
        Me.btUtAceitar = New System.Windows.Forms.Button
        Me.btUtCancelar = New System.Windows.Forms.Button
        Me.Splitter4 = New System.Windows.Forms.Splitter
        Me.StatusBar = New System.Windows.Forms.StatusBar
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel2 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel3 = New System.Windows.Forms.StatusBarPanel
        Me.grdData = New SoftBanking.DataGridBrowser.DataGridNoActiveCellColumn
        Me.grdDescricao = New SoftBanking.DataGridBrowser.DataGridNoActiveCellColumn
        Me.grdCategorias = New SoftBanking.DataGridBrowser.DataGridNoActiveCellColumn
        Me.grdUtilizador = New SoftBanking.DataGridBrowser.DataGridNoActiveCellColumn
        Me.grdReceita = New SoftBanking.DataGridBrowser.DataGridNoActiveCellColumn
        Me.grdDespesa = New SoftBanking.DataGridBrowser.DataGridNoActiveCellColumn
        Me.grdSaldo = New SoftBanking.DataGridBrowser.DataGridNoActiveCellColumn
        Me.grdTipo = New SoftBanking.DataGridBrowser.DataGridNoActiveCellColumn
        Me.grdLogin = New SoftBanking.DataGridBrowser.DataGridNoActiveCellColumn
        Me.ilToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.ilOpcoes = New System.Windows.Forms.ImageList(Me.components)
        Me.ilBotoes = New System.Windows.Forms.ImageList(Me.components)
        Me.timerAnuncios = New System.Windows.Forms.Timer(Me.components)
        CType(Me.grdMovimentos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainMenu
        '
        Me.MainMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Contas, Me.opcoes, Me.Ajuda})
        '
        'Contas
        '
        Me.Contas.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ContasAbrir, Me.ContasNova, Me.ContasSalvar, Me.ContasFechar, Me.MenuItem1, Me.ContasExportarDados, Me.MenuItem2, Me.ContasSair})
        '
        'opcoes
        '
        Me.opcoes.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.opcoesAlterarPass, Me.opcoesAvancadas})
        '
        'Ajuda
        '
        Me.Ajuda.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ajudaAjuda, Me.AjudaIndice, Me.AjudaHomePage, Me.ajudaSep, Me.ajudaRegistar, Me.AjudaComprar, Me.MenuItem4, Me.AjudaSobre})
        '
        'menuGraficos
        '
        Me.menuGraficos.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.grafReceitas, Me.grafDespesas, Me.grafEvolucao})
        '
        'grafReceitas
        '
        Me.grafReceitas.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.grfRecCategoria, Me.grfRecUtilizador})
        '
        'grfRecCategoria
        '
        Me.grfRecCategoria.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.grfRecCategoriaR, Me.grfRecCategoriaD})
        '
        'grafDespesas
        '
        Me.grafDespesas.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.grafDespCategoria, Me.grafDespUtilizador})
        '
        'grafDespCategoria
        '
        Me.grafDespCategoria.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.grafDespCategoriaR, Me.grafDespCategoriaD})
        '
        'grafEvolucao
        '
        Me.grafEvolucao.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.grafEvolucaoCat, Me.grafEvolucaoUtil, Me.grafEvolucaoSaldo})
        '
        'grafEvolucaoCat
        '
        Me.grafEvolucaoCat.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem3, Me.grafEvolucaoCatA})
        '
        'MenuItem3
        '
        Me.MenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.grafEvolucaoCatM, Me.grafEvolucaoCatMR, Me.grafEvolucaoCatMD})
        '
        'grafEvolucaoCatA
        '
        Me.grafEvolucaoCatA.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.grafEvolucaoCatAR, Me.grafEvolucaoCatAD})
        '
        'grafEvolucaoUtil
        '
        Me.grafEvolucaoUtil.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.grafEvolucaoUtilM, Me.grafEvolucaoUtilA})
        '
        'grafEvolucaoSaldo
        '
        Me.grafEvolucaoSaldo.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.grafEvolucaoSaldoM, Me.grafEvolucaoSaldoA})
        '
        'menuGrid
        '
        Me.menuGrid.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.gridInserirMov, Me.gridEditarMov, Me.gridApagarMov})
        '
        'menuEditaCat
        '
        Me.menuEditaCat.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuEditaCatIns, Me.menuEditaCatEdit, Me.menuEditaCatApagar})
        '
        'menuEditaUtil
        '
        Me.menuEditaUtil.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuEditaUtilIns, Me.menuEditaUtilEdit, Me.menuEditaUtilApagar})
        '
        'Contas
        '
        Me.Contas.Index = 0
        Me.Contas.Text = "&Accounts"
        '
        'opcoes
        '
        Me.opcoes.Index = 1
        Me.opcoes.Text = "&Options"
        '
        'Ajuda
        '
        Me.Ajuda.Index = 2
        Me.Ajuda.Text = "&Help"
        '
        'ContasAbrir
        '
        Me.ContasAbrir.Index = 0
        Me.ContasAbrir.Text = "&Open..."
        '
        'ContasNova
        '
        Me.ContasNova.Index = 1
        Me.ContasNova.Text = "&New..."
        '
        'ContasSalvar
        '
        Me.ContasSalvar.Index = 2
        Me.ContasSalvar.Text = "&Save"
        '
        'ContasFechar
        '
        Me.ContasFechar.Index = 3
        Me.ContasFechar.Text = "&Close"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 4
        Me.MenuItem1.Text = "-"
        '
        'ContasExportarDados
        '
        Me.ContasExportarDados.Index = 5
        Me.ContasExportarDados.Text = "&Export data..."
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 6
        Me.MenuItem2.Text = "-"
        '
        'ContasSair
        '
        Me.ContasSair.Index = 7
        Me.ContasSair.Text = "E&xit"
        '
        'opcoesAlterarPass
        '
        Me.opcoesAlterarPass.Index = 0
        Me.opcoesAlterarPass.Text = "Change &password..."
        '
        'opcoesAvancadas
        '
        Me.opcoesAvancadas.Index = 1
        Me.opcoesAvancadas.Text = "&Advanced..."
        '
        'ajudaAjuda
        '
        Me.ajudaAjuda.Index = 0
        Me.ajudaAjuda.Text = "&Help"
        '
        'AjudaIndice
        '
        Me.AjudaIndice.Index = 1
        Me.AjudaIndice.Text = "&Index"
        '
        'AjudaHomePage
        '
        Me.AjudaHomePage.Index = 2
        Me.AjudaHomePage.Text = "Home &page"
        '
        'ajudaSep
        '
        Me.ajudaSep.Index = 3
        Me.ajudaSep.Text = "-"
        '
        'ajudaRegistar
        '
        Me.ajudaRegistar.Index = 4
        Me.ajudaRegistar.Text = "&Register..."
        '
        'AjudaComprar
        '
        Me.AjudaComprar.Index = 5
        Me.AjudaComprar.Text = "&Buy..."
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 6
        Me.MenuItem4.Text = "-"
        '
        'AjudaSobre
        '
        Me.AjudaSobre.Index = 7
        Me.AjudaSobre.Text = "&About..."
        '
        'grafReceitas
        '
        Me.grafReceitas.Index = 0
        Me.grafReceitas.Text = "Receipts"
        '
        'grafDespesas
        '
        Me.grafDespesas.Index = 1
        Me.grafDespesas.Text = "Expenses"
        '
        'grafEvolucao
        '
        Me.grafEvolucao.Index = 2
        Me.grafEvolucao.Text = "Evolution"
        '
        'grfRecCategoria
        '
        Me.grfRecCategoria.Index = 0
        Me.grfRecCategoria.Text = "By category"
        '
        'grfRecUtilizador
        '
        Me.grfRecUtilizador.Index = 1
        Me.grfRecUtilizador.Text = "By user"
        '
        'grfRecCategoriaR
        '
        Me.grfRecCategoriaR.Index = 0
        Me.grfRecCategoriaR.Text = "Levels 1 and 2"
        '
        'grfRecCategoriaD
        '
        Me.grfRecCategoriaD.Index = 1
        Me.grfRecCategoriaD.Text = "All levels"
        '
        'grafDespCategoria
        '
        Me.grafDespCategoria.Index = 0
        Me.grafDespCategoria.Text = "By category"
        '
        'grafDespUtilizador
        '
        Me.grafDespUtilizador.Index = 1
        Me.grafDespUtilizador.Text = "By user"
        '
        'grafDespCategoriaR
        '
        Me.grafDespCategoriaR.Index = 0
        Me.grafDespCategoriaR.Text = "Levels 1 and 2"
        '
        'grafDespCategoriaD
        '
        Me.grafDespCategoriaD.Index = 1
        Me.grafDespCategoriaD.Text = "All levels"
        '
        'grafEvolucaoCat
        '
        Me.grafEvolucaoCat.Index = 0
        Me.grafEvolucaoCat.Text = "By category"
        '
        'grafEvolucaoUtil
        '
        Me.grafEvolucaoUtil.Index = 1
        Me.grafEvolucaoUtil.Text = "By user"
        '
        'grafEvolucaoSaldo
        '
        Me.grafEvolucaoSaldo.Index = 2
        Me.grafEvolucaoSaldo.Text = "Balance"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 0
        Me.MenuItem3.Text = "Monthly"
        '
        'grafEvolucaoCatA
        '
        Me.grafEvolucaoCatA.Index = 1
        Me.grafEvolucaoCatA.Text = "Yearly"
        '
        'grafEvolucaoCatM
        '
        Me.grafEvolucaoCatM.Index = 0
        Me.grafEvolucaoCatM.Text = "Level 2"
        '
        'grafEvolucaoCatMR
        '
        Me.grafEvolucaoCatMR.Index = 1
        Me.grafEvolucaoCatMR.Text = "Levels 1 and 2"
        '
        'grafEvolucaoCatMD
        '
        Me.grafEvolucaoCatMD.Index = 2
        Me.grafEvolucaoCatMD.Text = "All levels"
        '
        'grafEvolucaoCatAR
        '
        Me.grafEvolucaoCatAR.Index = 0
        Me.grafEvolucaoCatAR.Text = "Levels 1 and 2"
        '
        'grafEvolucaoCatAD
        '
        Me.grafEvolucaoCatAD.Index = 1
        Me.grafEvolucaoCatAD.Text = "All levels"
        '
        'grafEvolucaoUtilM
        '
        Me.grafEvolucaoUtilM.Index = 0
        Me.grafEvolucaoUtilM.Text = "Monthly"
        '
        'grafEvolucaoUtilA
        '
        Me.grafEvolucaoUtilA.Index = 1
        Me.grafEvolucaoUtilA.Text = "Yearly"
        '
        'grafEvolucaoSaldoM
        '
        Me.grafEvolucaoSaldoM.Index = 0
        Me.grafEvolucaoSaldoM.Text = "Monthly"
        '
        'grafEvolucaoSaldoA
        '
        Me.grafEvolucaoSaldoA.Index = 1
        Me.grafEvolucaoSaldoA.Text = "Yearly"
        '
        'gridInserirMov
        '
        Me.gridInserirMov.Index = 0
        Me.gridInserirMov.Text = "&Insert"
        '
        'gridEditarMov
        '
        Me.gridEditarMov.Index = 1
        Me.gridEditarMov.Text = "&Edit"
        '
        'gridApagarMov
        '
        Me.gridApagarMov.Index = 2
        Me.gridApagarMov.Text = "&Delete"
        '
        'menuEditaCatIns
        '
        Me.menuEditaCatIns.Index = 0
        Me.menuEditaCatIns.Text = "&Insert"
        '
        'menuEditaCatEdit
        '
        Me.menuEditaCatEdit.Index = 1
        Me.menuEditaCatEdit.Text = "&Rename"
        '
        'menuEditaCatApagar
        '
        Me.menuEditaCatApagar.Index = 2
        Me.menuEditaCatApagar.Text = "&Delete"
        '
        'menuEditaUtilIns
        '
        Me.menuEditaUtilIns.Index = 0
        Me.menuEditaUtilIns.Text = "&Insert"
        '
        'menuEditaUtilEdit
        '
        Me.menuEditaUtilEdit.Index = 1
        Me.menuEditaUtilEdit.Text = "&Rename"
        '
        'menuEditaUtilApagar
        '
        Me.menuEditaUtilApagar.Index = 2
        Me.menuEditaUtilApagar.Text = "&Delete"
        Me.ContasSalvar.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.ajudaAjuda.Shortcut = System.Windows.Forms.Shortcut.F1
        '
        'ilToolBar
        '
        Me.ilToolBar.ImageSize = New System.Drawing.Size(16, 16)
        ' Blank placeholder images, one for each index the buttons and trees use.
        For i As Integer = 1 To 8
            Me.ilToolBar.Images.Add(New System.Drawing.Bitmap(16, 16))
        Next
        '
        'ilOpcoes
        '
        Me.ilOpcoes.ImageSize = New System.Drawing.Size(16, 16)
        ' Blank placeholder images, one for each index the buttons and trees use.
        For i As Integer = 1 To 4
            Me.ilOpcoes.Images.Add(New System.Drawing.Bitmap(16, 16))
        Next
        '
        'ilBotoes
        '
        Me.ilBotoes.ImageSize = New System.Drawing.Size(16, 16)
        ' Blank placeholder images, one for each index the buttons and trees use.
        For i As Integer = 1 To 7
            Me.ilBotoes.Images.Add(New System.Drawing.Bitmap(16, 16))
        Next
        '
        'tbPrincipal
        '
        Me.tbPrincipal.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.tbPrincipal.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbContasNova, Me.tbContasAbrir, Me.tbContasSalvar, Me.tbSep, Me.tbMovInserir, Me.tbMovEditar, Me.tbMovRemover, Me.tbImportarMovimentos, Me.tbGraficos, Me.tbCategoriasInserir, Me.tbCategoriasEditar, Me.tbCategoriasRemover, Me.tbUtilizadoresInserir, Me.tbUtilizadoresEditar, Me.tbUtilizadoresRemover})
        Me.tbPrincipal.Dock = System.Windows.Forms.DockStyle.Top
        Me.tbPrincipal.DropDownArrows = True
        Me.tbPrincipal.ImageList = Me.ilToolBar
        Me.tbPrincipal.Name = "tbPrincipal"
        Me.tbPrincipal.ShowToolTips = True
        Me.tbPrincipal.Wrappable = False
        Me.tbPrincipal.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right
        '
        'tbContasNova
        '
        Me.tbContasNova.ImageIndex = 0
        Me.tbContasNova.Text = "New"
        Me.tbContasNova.ToolTipText = "New account"
        '
        'tbContasAbrir
        '
        Me.tbContasAbrir.ImageIndex = 1
        Me.tbContasAbrir.Text = "Open"
        Me.tbContasAbrir.ToolTipText = "Open account"
        '
        'tbContasSalvar
        '
        Me.tbContasSalvar.ImageIndex = 2
        Me.tbContasSalvar.Text = "Save"
        Me.tbContasSalvar.ToolTipText = "Save"
        '
        'tbSep
        '
        Me.tbSep.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbMovInserir
        '
        Me.tbMovInserir.ImageIndex = 3
        Me.tbMovInserir.Text = "Insert"
        Me.tbMovInserir.ToolTipText = "Insert transaction"
        '
        'tbMovEditar
        '
        Me.tbMovEditar.ImageIndex = 4
        Me.tbMovEditar.Text = "Edit"
        Me.tbMovEditar.ToolTipText = "Edit transaction"
        '
        'tbMovRemover
        '
        Me.tbMovRemover.ImageIndex = 5
        Me.tbMovRemover.Text = "Delete"
        Me.tbMovRemover.ToolTipText = "Delete transaction"
        '
        'tbImportarMovimentos
        '
        Me.tbImportarMovimentos.ImageIndex = 6
        Me.tbImportarMovimentos.Text = "Import"
        Me.tbImportarMovimentos.ToolTipText = "Import transactions"
        '
        'tbGraficos
        '
        Me.tbGraficos.ImageIndex = 7
        Me.tbGraficos.Text = "Charts"
        Me.tbGraficos.ToolTipText = "Charts"
        '
        'tbCategoriasInserir
        '
        Me.tbCategoriasInserir.ImageIndex = 3
        Me.tbCategoriasInserir.Text = "Insert"
        Me.tbCategoriasInserir.ToolTipText = "Insert category"
        Me.tbCategoriasInserir.Enabled = False
        '
        'tbCategoriasEditar
        '
        Me.tbCategoriasEditar.ImageIndex = 4
        Me.tbCategoriasEditar.Text = "Rename"
        Me.tbCategoriasEditar.ToolTipText = "Rename category"
        Me.tbCategoriasEditar.Enabled = False
        '
        'tbCategoriasRemover
        '
        Me.tbCategoriasRemover.ImageIndex = 5
        Me.tbCategoriasRemover.Text = "Delete"
        Me.tbCategoriasRemover.ToolTipText = "Delete category"
        Me.tbCategoriasRemover.Enabled = False
        '
        'tbUtilizadoresInserir
        '
        Me.tbUtilizadoresInserir.ImageIndex = 3
        Me.tbUtilizadoresInserir.Text = "Insert"
        Me.tbUtilizadoresInserir.ToolTipText = "Insert user"
        Me.tbUtilizadoresInserir.Enabled = False
        '
        'tbUtilizadoresEditar
        '
        Me.tbUtilizadoresEditar.ImageIndex = 4
        Me.tbUtilizadoresEditar.Text = "Rename"
        Me.tbUtilizadoresEditar.ToolTipText = "Rename user"
        Me.tbUtilizadoresEditar.Enabled = False
        '
        'tbUtilizadoresRemover
        '
        Me.tbUtilizadoresRemover.ImageIndex = 5
        Me.tbUtilizadoresRemover.Text = "Delete"
        Me.tbUtilizadoresRemover.ToolTipText = "Delete user"
        Me.tbUtilizadoresRemover.Enabled = False
        Me.tbGraficos.DropDownMenu = Me.menuGraficos
        Me.tbGraficos.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
        '
        'pbLogotipo
        '
        Me.pbLogotipo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbLogotipo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbLogotipo.Name = "pbLogotipo"
        Me.pbLogotipo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'pnLogo
        '
        Me.pnLogo.Controls.Add(Me.pbLogotipo)
        Me.pnLogo.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnLogo.Name = "pnLogo"
        Me.pnLogo.Size = New System.Drawing.Size(234, 60)
        '
        'pCima
        '
        Me.pCima.Controls.AddRange(New System.Windows.Forms.Control() {Me.tbPrincipal, Me.pnLogo})
        Me.pCima.Dock = System.Windows.Forms.DockStyle.Top
        Me.pCima.Name = "pCima"
        Me.pCima.Size = New System.Drawing.Size(792, 60)
        '
        'tbOpcoes
        '
        Me.tbOpcoes.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.tbOpcoes.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbGeral, Me.tbMovimentos, Me.tbCategorias, Me.tbUtilizadores})
        Me.tbOpcoes.ButtonSize = New System.Drawing.Size(96, 48)
        Me.tbOpcoes.Dock = System.Windows.Forms.DockStyle.Left
        Me.tbOpcoes.ImageList = Me.ilOpcoes
        Me.tbOpcoes.Name = "tbOpcoes"
        Me.tbOpcoes.Wrappable = True
        '
        'tbGeral
        '
        Me.tbGeral.ImageIndex = 0
        Me.tbGeral.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbGeral.Text = "General"
        '
        'tbMovimentos
        '
        Me.tbMovimentos.ImageIndex = 1
        Me.tbMovimentos.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbMovimentos.Text = "Transactions"
        '
        'tbCategorias
        '
        Me.tbCategorias.ImageIndex = 2
        Me.tbCategorias.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbCategorias.Text = "Categories"
        '
        'tbUtilizadores
        '
        Me.tbUtilizadores.ImageIndex = 3
        Me.tbUtilizadores.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbUtilizadores.Text = "Users"
        '
        'pOpcoes
        '
        Me.pOpcoes.Controls.Add(Me.tbOpcoes)
        Me.pOpcoes.Dock = System.Windows.Forms.DockStyle.Left
        Me.pOpcoes.Name = "pOpcoes"
        Me.pOpcoes.Size = New System.Drawing.Size(104, 443)
        '
        'Splitter1
        '
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 443)
        '
        'lblInformacaoDG
        '
        Me.lblInformacaoDG.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblInformacaoDG.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInformacaoDG.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblInformacaoDG.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblInformacaoDG.Name = "lblInformacaoDG"
        Me.lblInformacaoDG.Size = New System.Drawing.Size(685, 24)
        Me.lblInformacaoDG.Text = "Account data"
        '
        'lblDescricao
        '
        Me.lblDescricao.Location = New System.Drawing.Point(8, 16)
        Me.lblDescricao.Name = "lblDescricao"
        Me.lblDescricao.Size = New System.Drawing.Size(100, 20)
        Me.lblDescricao.Text = "Description"
        '
        'txtDescricao
        '
        Me.txtDescricao.Location = New System.Drawing.Point(112, 16)
        Me.txtDescricao.Name = "txtDescricao"
        Me.txtDescricao.Size = New System.Drawing.Size(300, 20)
        '
        'lblNib
        '
        Me.lblNib.Location = New System.Drawing.Point(8, 48)
        Me.lblNib.Name = "lblNib"
        Me.lblNib.Size = New System.Drawing.Size(100, 20)
        Me.lblNib.Text = "Account number"
        '
        'txtNib
        '
        Me.txtNib.Location = New System.Drawing.Point(112, 48)
        Me.txtNib.Name = "txtNib"
        Me.txtNib.Size = New System.Drawing.Size(300, 20)
        '
        'btDgModificar
        '
        Me.btDgModificar.Text = "Modify"
        Me.btDgModificar.Location = New System.Drawing.Point(112, 120)
        Me.btDgModificar.Name = "btDgModificar"
        Me.btDgModificar.Size = New System.Drawing.Size(96, 23)
        '
        'btDgAceitar
        '
        Me.btDgAceitar.Text = "OK"
        Me.btDgAceitar.Enabled = False
        Me.btDgAceitar.Location = New System.Drawing.Point(216, 120)
        Me.btDgAceitar.Name = "btDgAceitar"
        Me.btDgAceitar.Size = New System.Drawing.Size(96, 23)
        '
        'btDgCancelar
        '
        Me.btDgCancelar.Text = "Cancel"
        Me.btDgCancelar.Enabled = False
        Me.btDgCancelar.Location = New System.Drawing.Point(320, 120)
        Me.btDgCancelar.Name = "btDgCancelar"
        Me.btDgCancelar.Size = New System.Drawing.Size(96, 23)
        '
        'pnDadosGerais
        '
        Me.pnDadosGerais.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtNib, Me.lblNib, Me.txtDescricao, Me.lblDescricao})
        Me.pnDadosGerais.Location = New System.Drawing.Point(0, 24)
        Me.pnDadosGerais.Name = "pnDadosGerais"
        Me.pnDadosGerais.Size = New System.Drawing.Size(420, 80)
        '
        'pnOpcoesDir
        '
        Me.pnOpcoesDir.Controls.AddRange(New System.Windows.Forms.Control() {Me.btDgCancelar, Me.btDgAceitar, Me.btDgModificar, Me.pnDadosGerais, Me.lblInformacaoDG})
        Me.pnOpcoesDir.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnOpcoesDir.Name = "pnOpcoesDir"
        '
        'grdMovimentos
        '
        Me.grdMovimentos.AlternatingBackColor = System.Drawing.Color.LightSteelBlue
        Me.grdMovimentos.BackgroundColor = System.Drawing.Color.LightGray
        Me.grdMovimentos.CaptionVisible = False
        Me.grdMovimentos.ContextMenu = Me.menuGrid
        Me.grdMovimentos.DataMember = ""
        Me.grdMovimentos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdMovimentos.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdMovimentos.Name = "grdMovimentos"
        Me.grdMovimentos.ReadOnly = True
        Me.grdMovimentos.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.grdMovimentosEstilo})
        '
        'grdMovimentosEstilo
        '
        Me.grdMovimentosEstilo.AlternatingBackColor = System.Drawing.Color.WhiteSmoke
        Me.grdMovimentosEstilo.DataGrid = Me.grdMovimentos
        ' The columns stand in the order of the GRID enum: 0 data ... 6 saldo, 7 tipo, 8 login.
        Me.grdMovimentosEstilo.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.grdData, Me.grdDescricao, Me.grdCategorias, Me.grdUtilizador, Me.grdReceita, Me.grdDespesa, Me.grdSaldo, Me.grdTipo, Me.grdLogin})
        Me.grdMovimentosEstilo.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdMovimentosEstilo.MappingName = "Movimentos"
        Me.grdMovimentosEstilo.ReadOnly = True
        '
        'grdData
        '
        Me.grdData.Format = "d"
        Me.grdData.HeaderText = "Date"
        Me.grdData.MappingName = "data"
        Me.grdData.NullText = ""
        Me.grdData.Width = 80
        '
        'grdDescricao
        '
        Me.grdDescricao.HeaderText = "Description"
        Me.grdDescricao.MappingName = "descrição"
        Me.grdDescricao.NullText = ""
        Me.grdDescricao.Width = 200
        '
        'grdCategorias
        '
        Me.grdCategorias.HeaderText = "Category"
        Me.grdCategorias.MappingName = "Categoria"
        Me.grdCategorias.NullText = ""
        Me.grdCategorias.Width = 150
        '
        'grdUtilizador
        '
        Me.grdUtilizador.HeaderText = "User"
        Me.grdUtilizador.MappingName = "utilizador"
        Me.grdUtilizador.NullText = ""
        Me.grdUtilizador.Width = 60
        '
        'grdReceita
        '
        Me.grdReceita.Format = "c"
        Me.grdReceita.HeaderText = "Credit"
        Me.grdReceita.MappingName = "credito"
        Me.grdReceita.NullText = ""
        Me.grdReceita.Width = 70
        '
        'grdDespesa
        '
        Me.grdDespesa.Format = "c"
        Me.grdDespesa.HeaderText = "Debit"
        Me.grdDespesa.MappingName = "debito"
        Me.grdDespesa.NullText = ""
        Me.grdDespesa.Width = 70
        '
        'grdSaldo
        '
        Me.grdSaldo.Format = "c"
        Me.grdSaldo.HeaderText = "Balance"
        Me.grdSaldo.MappingName = "saldo"
        Me.grdSaldo.NullText = ""
        Me.grdSaldo.Width = 80
        '
        'grdTipo
        '
        Me.grdTipo.HeaderText = ""
        Me.grdTipo.MappingName = "tipo"
        Me.grdTipo.NullText = ""
        Me.grdTipo.Width = 0
        '
        'grdLogin
        '
        Me.grdLogin.HeaderText = ""
        Me.grdLogin.MappingName = "login"
        Me.grdLogin.NullText = ""
        Me.grdLogin.Width = 0
        '
        'lblInformacao
        '
        Me.lblInformacao.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblInformacao.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInformacao.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblInformacao.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblInformacao.Name = "lblInformacao"
        Me.lblInformacao.Size = New System.Drawing.Size(685, 24)
        Me.lblInformacao.Text = "Transactions"
        '
        'lblMovimentos
        '
        Me.lblMovimentos.Location = New System.Drawing.Point(8, 8)
        Me.lblMovimentos.Name = "lblMovimentos"
        Me.lblMovimentos.Size = New System.Drawing.Size(80, 20)
        Me.lblMovimentos.Text = "Transactions:"
        '
        'txtMovimentos
        '
        Me.txtMovimentos.ReadOnly = True
        Me.txtMovimentos.Location = New System.Drawing.Point(88, 6)
        Me.txtMovimentos.Name = "txtMovimentos"
        Me.txtMovimentos.Size = New System.Drawing.Size(60, 20)
        '
        'lblSaldo
        '
        Me.lblSaldo.Location = New System.Drawing.Point(160, 8)
        Me.lblSaldo.Name = "lblSaldo"
        Me.lblSaldo.Size = New System.Drawing.Size(56, 20)
        Me.lblSaldo.Text = "Balance:"
        '
        'txtSaldo
        '
        Me.txtSaldo.ReadOnly = True
        Me.txtSaldo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSaldo.Location = New System.Drawing.Point(216, 6)
        Me.txtSaldo.Name = "txtSaldo"
        Me.txtSaldo.Size = New System.Drawing.Size(100, 20)
        '
        'btMore
        '
        Me.btMore.Text = "More >>"
        Me.btMore.Location = New System.Drawing.Point(330, 5)
        Me.btMore.Name = "btMore"
        Me.btMore.Size = New System.Drawing.Size(96, 23)
        '
        'pnOpcoesEsq
        '
        Me.pnOpcoesEsq.Controls.AddRange(New System.Windows.Forms.Control() {Me.btMore, Me.txtSaldo, Me.lblSaldo, Me.txtMovimentos, Me.lblMovimentos})
        Me.pnOpcoesEsq.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnOpcoesEsq.Name = "pnOpcoesEsq"
        Me.pnOpcoesEsq.Size = New System.Drawing.Size(685, 34)
        '
        'chkDatas
        '
        Me.chkDatas.Text = "Dates"
        Me.chkDatas.Location = New System.Drawing.Point(8, 6)
        Me.chkDatas.Name = "chkDatas"
        Me.chkDatas.Size = New System.Drawing.Size(72, 20)
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(84, 8)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(36, 20)
        Me.label1.Text = "From"
        '
        'dtInicio
        '
        Me.dtInicio.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtInicio.Location = New System.Drawing.Point(120, 6)
        Me.dtInicio.Name = "dtInicio"
        Me.dtInicio.Size = New System.Drawing.Size(110, 20)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(236, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(20, 20)
        Me.Label2.Text = "to"
        '
        'dtFim
        '
        Me.dtFim.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtFim.Location = New System.Drawing.Point(256, 6)
        Me.dtFim.Name = "dtFim"
        Me.dtFim.Size = New System.Drawing.Size(110, 20)
        '
        'pnDatas
        '
        Me.pnDatas.Controls.AddRange(New System.Windows.Forms.Control() {Me.dtFim, Me.Label2, Me.dtInicio, Me.label1, Me.chkDatas})
        Me.pnDatas.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnDatas.Name = "pnDatas"
        Me.pnDatas.Size = New System.Drawing.Size(685, 30)
        '
        'chkCategorias
        '
        Me.chkCategorias.Text = "Categories"
        Me.chkCategorias.Location = New System.Drawing.Point(8, 4)
        Me.chkCategorias.Name = "chkCategorias"
        Me.chkCategorias.Size = New System.Drawing.Size(100, 20)
        '
        'btCategorias
        '
        Me.btCategorias.Text = "Select..."
        Me.btCategorias.Location = New System.Drawing.Point(112, 2)
        Me.btCategorias.Name = "btCategorias"
        Me.btCategorias.Size = New System.Drawing.Size(96, 23)
        '
        'pnFiltroCat
        '
        Me.pnFiltroCat.Controls.AddRange(New System.Windows.Forms.Control() {Me.btCategorias, Me.chkCategorias})
        Me.pnFiltroCat.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnFiltroCat.Name = "pnFiltroCat"
        Me.pnFiltroCat.Size = New System.Drawing.Size(224, 30)
        '
        'chkUtilizadores
        '
        Me.chkUtilizadores.Text = "Users"
        Me.chkUtilizadores.Location = New System.Drawing.Point(8, 4)
        Me.chkUtilizadores.Name = "chkUtilizadores"
        Me.chkUtilizadores.Size = New System.Drawing.Size(100, 20)
        '
        'btUtilizadores
        '
        Me.btUtilizadores.Text = "Select..."
        Me.btUtilizadores.Location = New System.Drawing.Point(112, 2)
        Me.btUtilizadores.Name = "btUtilizadores"
        Me.btUtilizadores.Size = New System.Drawing.Size(96, 23)
        '
        'pnFiltroUtil
        '
        Me.pnFiltroUtil.Controls.AddRange(New System.Windows.Forms.Control() {Me.btUtilizadores, Me.chkUtilizadores})
        Me.pnFiltroUtil.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnFiltroUtil.Name = "pnFiltroUtil"
        Me.pnFiltroUtil.Size = New System.Drawing.Size(224, 30)
        '
        'pnMore2
        '
        Me.pnMore2.Controls.AddRange(New System.Windows.Forms.Control() {Me.pnFiltroUtil, Me.pnFiltroCat})
        Me.pnMore2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnMore2.Name = "pnMore2"
        '
        'pnMore
        '
        Me.pnMore.Controls.AddRange(New System.Windows.Forms.Control() {Me.pnMore2, Me.pnDatas})
        Me.pnMore.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnMore.Name = "pnMore"
        Me.pnMore.Size = New System.Drawing.Size(685, 62)
        Me.pnMore.Visible = False
        '
        'pnMovimentos
        '
        Me.pnMovimentos.Controls.AddRange(New System.Windows.Forms.Control() {Me.grdMovimentos, Me.lblInformacao, Me.pnMore, Me.pnOpcoesEsq})
        Me.pnMovimentos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnMovimentos.Name = "pnMovimentos"
        '
        'lblInformacaoCat
        '
        Me.lblInformacaoCat.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblInformacaoCat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInformacaoCat.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblInformacaoCat.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblInformacaoCat.Name = "lblInformacaoCat"
        Me.lblInformacaoCat.Size = New System.Drawing.Size(685, 24)
        Me.lblInformacaoCat.Text = "Categories"
        '
        'tvCategorias
        '
        Me.tvCategorias.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tvCategorias.ContextMenu = Me.menuEditaCat
        Me.tvCategorias.Enabled = False
        Me.tvCategorias.HideSelection = False
        Me.tvCategorias.ImageList = Me.ilBotoes
        Me.tvCategorias.ImageIndex = 5
        Me.tvCategorias.LabelEdit = True
        Me.tvCategorias.SelectedImageIndex = 5
        Me.tvCategorias.PathSeparator = " | "
        Me.tvCategorias.Sorted = True
        Me.tvCategorias.Location = New System.Drawing.Point(0, 27)
        Me.tvCategorias.Name = "tvCategorias"
        Me.tvCategorias.Size = New System.Drawing.Size(685, 376)
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(685, 3)
        '
        'btCatModificar
        '
        Me.btCatModificar.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.btCatModificar.Text = "Modify"
        Me.btCatModificar.Location = New System.Drawing.Point(8, 409)
        Me.btCatModificar.Name = "btCatModificar"
        Me.btCatModificar.Size = New System.Drawing.Size(96, 23)
        '
        'btCatAceitar
        '
        Me.btCatAceitar.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.btCatAceitar.Text = "OK"
        Me.btCatAceitar.Enabled = False
        Me.btCatAceitar.Location = New System.Drawing.Point(112, 409)
        Me.btCatAceitar.Name = "btCatAceitar"
        Me.btCatAceitar.Size = New System.Drawing.Size(96, 23)
        '
        'btCatCancelar
        '
        Me.btCatCancelar.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.btCatCancelar.Text = "Cancel"
        Me.btCatCancelar.Enabled = False
        Me.btCatCancelar.Location = New System.Drawing.Point(216, 409)
        Me.btCatCancelar.Name = "btCatCancelar"
        Me.btCatCancelar.Size = New System.Drawing.Size(96, 23)
        '
        'pnCategorias
        '
        Me.pnCategorias.Size = New System.Drawing.Size(685, 443)
        Me.pnCategorias.Controls.AddRange(New System.Windows.Forms.Control() {Me.tvCategorias, Me.Splitter2, Me.lblInformacaoCat, Me.btCatCancelar, Me.btCatAceitar, Me.btCatModificar})
        Me.pnCategorias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnCategorias.Name = "pnCategorias"
        '
        'lblInformacaoUt
        '
        Me.lblInformacaoUt.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblInformacaoUt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInformacaoUt.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblInformacaoUt.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblInformacaoUt.Name = "lblInformacaoUt"
        Me.lblInformacaoUt.Size = New System.Drawing.Size(685, 24)
        Me.lblInformacaoUt.Text = "Users"
        '
        'tvUtilizadores
        '
        Me.tvUtilizadores.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tvUtilizadores.ContextMenu = Me.menuEditaUtil
        Me.tvUtilizadores.Enabled = False
        Me.tvUtilizadores.HideSelection = False
        Me.tvUtilizadores.ImageList = Me.ilBotoes
        Me.tvUtilizadores.ImageIndex = 6
        Me.tvUtilizadores.LabelEdit = True
        Me.tvUtilizadores.SelectedImageIndex = 6
        Me.tvUtilizadores.Location = New System.Drawing.Point(0, 27)
        Me.tvUtilizadores.Name = "tvUtilizadores"
        Me.tvUtilizadores.Size = New System.Drawing.Size(685, 376)
        '
        'Splitter3
        '
        Me.Splitter3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Size = New System.Drawing.Size(685, 3)
        '
        'btUtModificar
        '
        Me.btUtModificar.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.btUtModificar.Text = "Modify"
        Me.btUtModificar.Location = New System.Drawing.Point(8, 409)
        Me.btUtModificar.Name = "btUtModificar"
        Me.btUtModificar.Size = New System.Drawing.Size(96, 23)
        '
        'btUtAceitar
        '
        Me.btUtAceitar.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.btUtAceitar.Text = "OK"
        Me.btUtAceitar.Enabled = False
        Me.btUtAceitar.Location = New System.Drawing.Point(112, 409)
        Me.btUtAceitar.Name = "btUtAceitar"
        Me.btUtAceitar.Size = New System.Drawing.Size(96, 23)
        '
        'btUtCancelar
        '
        Me.btUtCancelar.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.btUtCancelar.Text = "Cancel"
        Me.btUtCancelar.Enabled = False
        Me.btUtCancelar.Location = New System.Drawing.Point(216, 409)
        Me.btUtCancelar.Name = "btUtCancelar"
        Me.btUtCancelar.Size = New System.Drawing.Size(96, 23)
        '
        'pnUtilizadores
        '
        Me.pnUtilizadores.Size = New System.Drawing.Size(685, 443)
        Me.pnUtilizadores.Controls.AddRange(New System.Windows.Forms.Control() {Me.tvUtilizadores, Me.Splitter3, Me.lblInformacaoUt, Me.btUtCancelar, Me.btUtAceitar, Me.btUtModificar})
        Me.pnUtilizadores.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnUtilizadores.Name = "pnUtilizadores"
        '
        'pnOpcoes2
        '
        Me.pnOpcoes2.Size = New System.Drawing.Size(685, 443)
        Me.pnOpcoes2.Controls.AddRange(New System.Windows.Forms.Control() {Me.pnMovimentos, Me.pnOpcoesDir, Me.pnCategorias, Me.pnUtilizadores})
        Me.pnOpcoes2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnOpcoes2.Name = "pnOpcoes2"
        '
        'Splitter4
        '
        Me.Splitter4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter4.Name = "Splitter4"
        Me.Splitter4.Size = New System.Drawing.Size(792, 3)
        '
        'StatusBar
        '
        Me.StatusBar.Name = "StatusBar"
        Me.StatusBar.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1, Me.StatusBarPanel2, Me.StatusBarPanel3})
        Me.StatusBar.ShowPanels = True
        Me.StatusBarPanel1.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        '
        'timerAnuncios
        '
        Me.timerAnuncios.Interval = 10000
        '
        'frmMovimentos
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(792, 528)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.pnOpcoes2, Me.Splitter1, Me.pOpcoes, Me.Splitter4, Me.pCima, Me.StatusBar})
        Me.Menu = Me.MainMenu
        Me.Name = "frmMovimentos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SoftBanking"
        CType(Me.grdMovimentos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
