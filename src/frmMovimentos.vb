Partial Friend Class frmMovimentos
    Inherits System.Windows.Forms.Form

#Region "Variaveis"
    ''' <summary>
    ''' A class-level Dim is Private, so only this form can use it.
    ''' </summary>
    Dim filtroDatas As String
    'Filtro utilizado para as datas da grid de movimentos
    Dim filtroCategorias As String
    'Filtro utilizado para as categorias da grid de movimentos
    Dim filtroUtilizadores As String
    'Filtro utilizado para os utilizadores da grid de movimentos
    Public filtroMovimentos As String
    'Filtro utilizado na grid de movimentos
    Private nosTree As Array
    'Nós da arvore
    Private nosTemp As Short
    'Variavel para uso temporario dos nós da arvore
    Private urlAnuncios As String
    'Variavel para o URL da tabela dos anuncios
    Private UT_LIMPAR As Object
    'Variavel para guardar o estado da checkbox dos utilizadores no estado anterior ao fecho dÉste
    Private CAT_LIMPAR As Object
    'Variavel para guardar o estado da checkbox das categorias no estado anterior ao fecho dÉste
    Private frmGrafico As frmGraficos
    'Variavel para indicar um formulario de graficos
#End Region
#Region "propriedades controlo"
    ''' <summary>
    ''' WithEvents lets handlers bind through Handles clauses; assigning another instance to the
    ''' field moves those handlers off the old object and onto the new one.
    ''' </summary>
    Public WithEvents Ajuda As System.Windows.Forms.MenuItem
    Public WithEvents chkUtilizadores As System.Windows.Forms.CheckBox
    Friend WithEvents ajudaAjuda As System.Windows.Forms.MenuItem
    Friend WithEvents AjudaComprar As System.Windows.Forms.MenuItem
    Friend WithEvents AjudaHomePage As System.Windows.Forms.MenuItem
    Public WithEvents chkCategorias As System.Windows.Forms.CheckBox
    Public WithEvents AjudaIndice As System.Windows.Forms.MenuItem
    Friend WithEvents ajudaRegistar As System.Windows.Forms.MenuItem
    Public WithEvents AjudaSobre As System.Windows.Forms.MenuItem
#End Region

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents ContasExportarDados As System.Windows.Forms.MenuItem
    Friend WithEvents tbOpcoes As System.Windows.Forms.ToolBar

    Friend WithEvents grafEvolucaoCatMD As System.Windows.Forms.MenuItem
    Friend WithEvents grafEvolucaoCatMR As System.Windows.Forms.MenuItem
    Friend WithEvents grafEvolucaoCatAD As System.Windows.Forms.MenuItem
    Friend WithEvents tvCategorias As System.Windows.Forms.TreeView
    Friend WithEvents grafEvolucaoCatAR As System.Windows.Forms.MenuItem
    Friend WithEvents grafEvolucaoSaldoM As System.Windows.Forms.MenuItem
    Friend WithEvents grafEvolucaoSaldoA As System.Windows.Forms.MenuItem
    Friend WithEvents grafEvolucaoUtilM As System.Windows.Forms.MenuItem
    Friend WithEvents ajudaSep As System.Windows.Forms.MenuItem
    Friend WithEvents grafEvolucaoUtilA As System.Windows.Forms.MenuItem

    Friend WithEvents pnLogo As System.Windows.Forms.Panel
    Friend WithEvents grafEvolucaoCatM As System.Windows.Forms.MenuItem
    Friend WithEvents grafEvolucaoCatA As System.Windows.Forms.MenuItem
    Friend WithEvents grafEvolucaoSaldo As System.Windows.Forms.MenuItem
    Friend WithEvents grafEvolucaoUtil As System.Windows.Forms.MenuItem
    Friend WithEvents grafEvolucaoCat As System.Windows.Forms.MenuItem
    Friend WithEvents grafEvolucao As System.Windows.Forms.MenuItem
    Friend WithEvents grafDespCategoriaD As System.Windows.Forms.MenuItem
    Friend WithEvents grafDespCategoriaR As System.Windows.Forms.MenuItem
    Friend WithEvents ContasSalvar As System.Windows.Forms.MenuItem
    Friend WithEvents grafDespUtilizador As System.Windows.Forms.MenuItem
    Friend WithEvents gridInserirMov As System.Windows.Forms.MenuItem
    Friend WithEvents gridEditarMov As System.Windows.Forms.MenuItem
    Friend WithEvents grafDespCategoria As System.Windows.Forms.MenuItem
    Friend WithEvents gridApagarMov As System.Windows.Forms.MenuItem
    Friend WithEvents grafDespesas As System.Windows.Forms.MenuItem
    Friend WithEvents menuEditaCatIns As System.Windows.Forms.MenuItem
    Friend WithEvents menuEditaCatEdit As System.Windows.Forms.MenuItem
    Friend WithEvents menuEditaCatApagar As System.Windows.Forms.MenuItem
    Friend WithEvents grfRecCategoriaD As System.Windows.Forms.MenuItem
    Friend WithEvents btCategorias As System.Windows.Forms.Button
    Friend WithEvents grfRecCategoriaR As System.Windows.Forms.MenuItem
    Friend WithEvents grfRecUtilizador As System.Windows.Forms.MenuItem
    Friend WithEvents grfRecCategoria As System.Windows.Forms.MenuItem
    Friend WithEvents grafReceitas As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Columns added to a table style appear in the order they were added, so the order of these
    ''' column fields in the style sets the grid's column order.
    ''' </summary>
    Friend WithEvents grdData As SoftBanking.DataGridBrowser.DataGridNoActiveCellColumn
    Friend WithEvents grdDescricao As SoftBanking.DataGridBrowser.DataGridNoActiveCellColumn
    Friend WithEvents menuGraficos As System.Windows.Forms.ContextMenu
    Friend WithEvents grdCategorias As SoftBanking.DataGridBrowser.DataGridNoActiveCellColumn
    Friend WithEvents grdUtilizador As SoftBanking.DataGridBrowser.DataGridNoActiveCellColumn
    Friend WithEvents grdReceita As SoftBanking.DataGridBrowser.DataGridNoActiveCellColumn
    Friend WithEvents grdDespesa As SoftBanking.DataGridBrowser.DataGridNoActiveCellColumn
    Friend WithEvents grdSaldo As SoftBanking.DataGridBrowser.DataGridNoActiveCellColumn
    Friend WithEvents grdMovimentos As System.Windows.Forms.DataGrid
    Friend WithEvents btMore As System.Windows.Forms.Button
    Friend WithEvents lblInformacaoDG As System.Windows.Forms.Label
    Friend WithEvents lblInformacaoCat As System.Windows.Forms.Label
    Friend WithEvents lblInformacaoUt As System.Windows.Forms.Label
    Friend WithEvents lblInformacao As System.Windows.Forms.Label
    Friend WithEvents lblMovimentos As System.Windows.Forms.Label
    Friend WithEvents lblSaldo As System.Windows.Forms.Label
    Friend WithEvents lblNib As System.Windows.Forms.Label
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents pnUtilizadores As System.Windows.Forms.Panel
    Friend WithEvents txtNib As System.Windows.Forms.TextBox
    Friend WithEvents tvUtilizadores As System.Windows.Forms.TreeView
    Friend WithEvents pnDadosGerais As System.Windows.Forms.Panel
    Friend WithEvents btUtilizadores As System.Windows.Forms.Button
    Friend WithEvents pnFiltroUtil As System.Windows.Forms.Panel
    Friend WithEvents menuEditaUtilApagar As System.Windows.Forms.MenuItem
    Friend WithEvents menuEditaUtilEdit As System.Windows.Forms.MenuItem
    Friend WithEvents menuEditaUtilIns As System.Windows.Forms.MenuItem
    Friend WithEvents menuEditaUtil As System.Windows.Forms.ContextMenu
    Friend WithEvents grdLogin As SoftBanking.DataGridBrowser.DataGridNoActiveCellColumn

End Class
