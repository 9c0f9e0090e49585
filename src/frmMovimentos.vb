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
    Private anuncios As DataTable
    'Tabela dos anuncios, lida de urlAnuncios
    Private anuncioActual As Integer = -1
    'Anuncio que pbLogotipo mostra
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

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        UT_LIMPAR = recursos.GetString("frmMovimentos.UT_LIMPAR")
        CAT_LIMPAR = recursos.GetString("frmMovimentos.CAT_LIMPAR")
        btMore.Text = recursos.GetString("frmMovimentos.btMore.Text")
        ' The urlAnuncios setting gives the ads table, beside the program when the path is relative.
        urlAnuncios = Configuration.ConfigurationManager.AppSettings("urlAnuncios")
        If urlAnuncios <> "" Then
            urlAnuncios = IO.Path.Combine(Application.StartupPath, urlAnuncios)
            timerAnuncios.Start()
        End If
    End Sub

    ''' <summary>
    ''' No account is open: everything that works on one is disabled and the grid is emptied.
    ''' </summary>
    Public Sub frmEstadoFechado()
        Me.Text = strCaption
        grdMovimentos.DataSource = Nothing
        txtSaldo.Text = ""
        txtMovimentos.Text = ""
        tvCategorias.Nodes.Clear()
        tvUtilizadores.Nodes.Clear()
        EstadoConta(False)
    End Sub

    Private Sub EstadoConta(ByVal aberta As Boolean)
        ContasSalvar.Enabled = aberta
        ContasFechar.Enabled = aberta
        ContasExportarDados.Enabled = aberta
        opcoesAlterarPass.Enabled = aberta
        tbContasSalvar.Enabled = aberta
        tbMovInserir.Enabled = aberta
        tbMovEditar.Enabled = aberta
        tbMovRemover.Enabled = aberta
        tbImportarMovimentos.Enabled = aberta
        tbGraficos.Enabled = aberta
        pOpcoes.Enabled = aberta
        pnOpcoes2.Enabled = aberta
    End Sub

    ''' <summary>
    ''' Fills the window from gConta, just loaded by Carrega: trees, menus, grid, balance and the
    ''' general data. Every filter starts with all movements.
    ''' </summary>
    Public Sub AbrirConta()
        Me.Text = strCaption & " - " & gConta.DS.Contas(0).Item("descrição")
        MudarMovimentosAlterados(False)
        CategoriasRefresh()
        UtilizadoresRefresh()
        BindCampos()
        filtroMovimentos = ""
        filtroCategorias = frmCategoria.Devolve()
        filtroUtilizadores = frmUtilizador.Devolve()
        chkDatas.Checked = False
        chkCategorias.Checked = False
        chkUtilizadores.Checked = False
        grdMovimentos.DataSource = gConta.DVMovimentos
        RemoveHandler gConta.DVMovimentos.ListChanged, AddressOf DVMovimentos_ListChanged
        AddHandler gConta.DVMovimentos.ListChanged, AddressOf DVMovimentos_ListChanged
        Filtra(gConta.DVMovimentos)
        MudaDadosGerais(False)
        MudaCategorias(False)
        MudaUtilizadores(False)
        EstadoConta(True)
        tbOpcoes_ButtonClick(tbOpcoes, New ToolBarButtonClickEventArgs(tbMovimentos))
    End Sub

    ''' <summary>
    ''' Builds the grid's RowFilter from the date, category and user filters whose check boxes are
    ''' ticked. Movements changed since the last save (filtroMovimentos) stay visible.
    ''' </summary>
    Public Sub Filtra(ByVal dv As DataView)
        Dim filtro As String = ""
        If chkDatas.Checked Then filtro = filtroDatas
        If chkCategorias.Checked Then filtro = IIf(filtro = "", "", filtro & " and ") & filtroCategorias
        If chkUtilizadores.Checked Then filtro = IIf(filtro = "", "", filtro & " and ") & filtroUtilizadores
        If filtro <> "" And filtroMovimentos <> "" Then
            filtro = "(" & filtro & ") or ID in (" & Mid(filtroMovimentos, 1, Len(filtroMovimentos) - 1) & ")"
        End If
        ' Mono's DataGrid, bound while its view comes back from no row, shows none; so it leaves
        ' the view while the filter changes.
        grdMovimentos.DataSource = Nothing
        dv.RowFilter = filtro
        grdMovimentos.DataSource = dv
        CalculaSaldo()
    End Sub

    ''' <summary>
    ''' Running balance of the grid's movements in date order, into their saldo column, with the
    ''' count and the final balance in txtMovimentos and txtSaldo.
    ''' </summary>
    Public Sub CalculaSaldo()
        Dim saldo As Decimal = 0
        Dim dv As DataView = gConta.DVMovimentos
        For i As Integer = 0 To dv.Count - 1
            Dim linha As DataRow = dv(i).Row
            Dim estado As DataRowState = linha.RowState
            If Not IsDBNull(linha("credito")) Then saldo += linha("credito")
            If Not IsDBNull(linha("debito")) Then saldo -= linha("debito")
            linha("saldo") = saldo
            ' saldo is not stored, so a row that had no change keeps none.
            If estado = DataRowState.Unchanged Then linha.AcceptChanges()
        Next
        txtMovimentos.Text = CStr(dv.Count)
        txtSaldo.Text = Format(saldo, "c")
        ' Mono's DataGrid paints a changed value only when it is told to.
        grdMovimentos.Invalidate()
    End Sub

    ''' <summary>
    ''' Writes the account back through Conta's adapters: Contas, Utilizadores, Tipos, then
    ''' Movimentos, which refer to the users and categories.
    ''' </summary>
    Private Sub ContasSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContasSalvar.Click
        ' A value put in through the grid waits in the row's edit until the edit ends.
        Me.BindingContext(gConta.DVMovimentos).EndCurrentEdit()
        gConta.DAContas.Update(gConta.DS.Contas)
        Dim utilizadores As Boolean = GuardaComIdsDoFicheiro(gConta.DAUtilizadores, gConta.DS.Utilizadores, "login")
        Dim categorias As Boolean = GuardaComIdsDoFicheiro(gConta.DACategorias, gConta.DS.Tipos, "tipo")
        GuardaComIdsDoFicheiro(gConta.DAMovimentos, gConta.DS.Movimentos, Nothing)
        ' The trees, menus and filters hold the IDs of the users and categories too.
        If utilizadores Then UtilizadoresRefresh() : filtroUtilizadores = frmUtilizador.Devolve()
        If categorias Then CategoriasRefresh() : filtroCategorias = frmCategoria.Devolve()
        filtroMovimentos = ""
        MudarMovimentosAlterados(False)
    End Sub

    ''' <summary>
    ''' Saves one table of the account. The file gives each row that it inserts an ID of its own
    ''' (@@IDENTITY), which the row then takes, and the movements' column that refers to the table
    ''' (referencia) follows. True when an ID changed.
    ''' </summary>
    Private Function GuardaComIdsDoFicheiro(ByVal da As OleDb.OleDbDataAdapter, ByVal tabela As DataTable, ByVal referencia As String) As Boolean
        Dim dados As New Collections.Generic.Dictionary(Of DataRow, Integer)
        Dim identidade As OleDb.OleDbRowUpdatedEventHandler = Sub(s, e)
                                                                   If e.StatementType = StatementType.Insert Then dados(e.Row) = CInt(New OleDb.OleDbCommand("SELECT @@IDENTITY", DbLigacao).ExecuteScalar())
                                                               End Sub
        AddHandler da.RowUpdated, identidade
        da.Update(tabela)
        RemoveHandler da.RowUpdated, identidade
        ' Through negative IDs first, so that no row takes an ID that another one still holds.
        Dim mudou As Boolean = False
        For Each sinal As Integer In New Integer() {-1, 1}
            For Each dado As Collections.Generic.KeyValuePair(Of DataRow, Integer) In dados
                Dim antigo As Integer = dado.Key("ID")
                If antigo = dado.Value Then Continue For
                mudou = True
                dado.Key("ID") = sinal * dado.Value
                dado.Key.AcceptChanges()
                If referencia Is Nothing Then Continue For
                For Each movimento As DataRow In gConta.DS.Movimentos.Select(referencia & " = " & antigo)
                    movimento(referencia) = sinal * dado.Value
                Next
            Next
        Next
        Return mudou
    End Function

    Public Sub CriaMenuCategorias(ByVal tiposTemp As DSMovimentos.TiposDataTable)
        ' Apaga todos os itens de menu
        menuCategorias.MenuItems.Clear()
        tiposTemp.AcceptChanges()
        ' Each row adds an item a level (nivel0, nivel1, nivel2) under the item of the level
        ' above; rows that share a name share the item, and empty levels add none.
        For i As Short = 0 To tiposTemp.Count - 1
            Dim pai As Menu = menuCategorias
            For Each nivel As String In New String() {tiposTemp(i).nivel0, tiposTemp(i).nivel1, tiposTemp(i).nivel2}
                If nivel = "" Then Exit For
                Dim item As MenuItem = Nothing
                For Each existente As MenuItem In pai.MenuItems
                    If existente.Text = nivel Then item = existente
                Next
                If item Is Nothing Then item = pai.MenuItems.Add(nivel, AddressOf menuCategorias_Click)
                pai = item
            Next
        Next
        ' Cria um item para limpar
        menuCategorias.MenuItems.Add(CStr(CAT_LIMPAR), AddressOf menuCategorias_Click)
    End Sub

    ''' <summary>Carrega adds to what DS holds, so the open account is closed first.</summary>
    Private Sub ContasAbrir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContasAbrir.Click
        If gConta.aberta Then ContasFechar_Click(sender, e)
        frmConta.PreencheGrid()
        frmConta.ShowDialog()
    End Sub

    Private Sub ContasNova_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContasNova.Click
        If gConta.aberta Then ContasFechar_Click(sender, e)
        Dim dlg As New frmCriarContas()
        dlg.ShowDialog()
        ' CriaConta closes the accounts list, and Close disposes a list that was not open.
        If frmConta.IsDisposed Then
            frmConta = New frmContas
            frmConta.PreencheGrid()
        End If
    End Sub

    Private Sub ContasFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContasFechar.Click
        gConta.Fechar()
        frmEstadoFechado()
    End Sub

    Private Sub ContasSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContasSair.Click
        Me.Close()
    End Sub

    ''' <summary>Main runs Application.Run() with no form, so closing this window ends the program.</summary>
    Private Sub frmMovimentos_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Application.Exit()
    End Sub

    Private Sub opcoesAvancadas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcoesAvancadas.Click
        Dim dlg As New frmOpcoesAvancadas()
        dlg.ShowDialog()
    End Sub

    Private Sub tbPrincipal_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbPrincipal.ButtonClick
        If e.Button Is tbContasNova Then ContasNova.PerformClick()
        If e.Button Is tbContasAbrir Then ContasAbrir.PerformClick()
        If e.Button Is tbContasSalvar Then ContasSalvar.PerformClick()
        If e.Button Is tbGraficos Then menuGraficos.Show(tbPrincipal, New Point(e.Button.Rectangle.Left, e.Button.Rectangle.Bottom))
        If e.Button Is tbMovInserir Then gridInserirMov.PerformClick()
        If e.Button Is tbMovEditar Then gridEditarMov.PerformClick()
        If e.Button Is tbMovRemover Then gridApagarMov.PerformClick()
        If e.Button Is tbImportarMovimentos Then
            Dim dlg As New frmImportarMovimentos()
            dlg.ShowDialog()
        End If
        If e.Button Is tbCategoriasInserir Then CatInserir()
        If e.Button Is tbCategoriasEditar Then CatEditar()
        If e.Button Is tbCategoriasRemover Then CatRemover()
        If e.Button Is tbUtilizadoresInserir Then UtilInserir()
        If e.Button Is tbUtilizadoresEditar Then UtilEditar()
        If e.Button Is tbUtilizadoresRemover Then UtilRemover()
    End Sub

    ''' <summary>
    ''' When a new date moves the grid's current movement, the current row follows it, as frmMovimento
    ''' expects; Mono's currency manager stays at the old index.
    ''' </summary>
    Private Sub DVMovimentos_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs)
        If e.ListChangedType = System.ComponentModel.ListChangedType.ItemMoved AndAlso e.OldIndex = grdMovimentos.CurrentRowIndex Then
            grdMovimentos.CurrentRowIndex = e.NewIndex
        End If
    End Sub

    Private Sub gridInserirMov_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gridInserirMov.Click
        frmMov.Inserir()
        frmMov.ShowDialog()
    End Sub

    ''' <summary>Edit works on the grid's current movement, so an empty grid has none to edit.</summary>
    Private Sub gridEditarMov_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gridEditarMov.Click
        If grdMovimentos.CurrentRowIndex < 0 Or gConta.DVMovimentos.Count = 0 Then Exit Sub
        frmMov.Editar()
        frmMov.ShowDialog()
    End Sub

    ''' <summary>The view refuses deletes, so the grid's current movement is deleted through its row.</summary>
    Private Sub gridApagarMov_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gridApagarMov.Click
        Dim linha As Integer = grdMovimentos.CurrentRowIndex
        If linha < 0 Or gConta.DVMovimentos.Count = 0 Then Exit Sub
        gConta.DVMovimentos(linha).Row.Delete()
        ' After a delete of its last row Mono's DataGrid keeps a current row past its rows; so it
        ' leaves the view and stands on the row now at that place, or on the new last row.
        grdMovimentos.DataSource = Nothing
        grdMovimentos.DataSource = gConta.DVMovimentos
        If gConta.DVMovimentos.Count > 0 Then grdMovimentos.CurrentRowIndex = Math.Min(linha, gConta.DVMovimentos.Count - 1)
        CalculaSaldo()
        MudarMovimentosAlterados(True)
    End Sub

    Private Sub grdMovimentos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdMovimentos.KeyDown
        Select Case e.KeyCode
            Case Keys.Insert
                gridInserirMov.PerformClick()
            Case Keys.Delete
                gridApagarMov.PerformClick()
            Case Keys.Enter
                gridEditarMov.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' A right click on a category or user cell makes it the current cell and opens that column's
    ''' menu; anywhere else the grid's own menu opens.
    ''' </summary>
    Private Sub grdMovimentos_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdMovimentos.MouseDown
        If e.Button <> MouseButtons.Right Then Exit Sub
        Dim alvo As DataGrid.HitTestInfo = grdMovimentos.HitTest(e.X, e.Y)
        grdMovimentos.ContextMenu = menuGrid
        If alvo.Type <> DataGrid.HitTestType.Cell Then Exit Sub
        grdMovimentos.CurrentCell = New DataGridCell(alvo.Row, alvo.Column)
        If alvo.Column = GRID.CATEGORIA Then grdMovimentos.ContextMenu = menuCategorias
        If alvo.Column = GRID.UTILIZADOR Then grdMovimentos.ContextMenu = menuUtilizadores
    End Sub

    ''' <summary>Twin of menuUtilizadores_Popup: ticks the items of the current movement's category.</summary>
    Private Sub menuCategorias_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuCategorias.Popup
        Dim categoria As Object = grdMovimentos.Item(grdMovimentos.CurrentRowIndex, GRID.CATEGORIA)
        Dim niveis() As String = Split(IIf(IsDBNull(categoria), "", categoria), " | ")
        Dim itens As Menu.MenuItemCollection = menuCategorias.MenuItems
        For Each item As MenuItem In itens
            MarcaCategoria(item, False)
        Next
        For Each nivel As String In niveis
            Dim achado As MenuItem = Nothing
            For Each item As MenuItem In itens
                If nivel <> "" And item.Text = nivel Then achado = item
            Next
            If achado Is Nothing Then Exit For
            achado.Checked = True
            itens = achado.MenuItems
        Next
    End Sub

    Private Sub MarcaCategoria(ByVal item As MenuItem, ByVal estado As Boolean)
        item.Checked = estado
        For Each filho As MenuItem In item.MenuItems
            MarcaCategoria(filho, estado)
        Next
    End Sub

    Private Sub chkCategorias_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCategorias.CheckedChanged
        If chkCategorias.CheckState = CheckState.Checked Then
            ' The string is only re-read when the box is ticked. Unticking keeps the last value.
            filtroCategorias = frmCategoria.Devolve()
        End If
        Filtra(gConta.DVMovimentos)
    End Sub

    ''' <summary>A new date refilters while the dates box is ticked.</summary>
    Private Sub dtInicio_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtInicio.ValueChanged, dtFim.ValueChanged
        If chkDatas.Checked Then chkDatas_CheckedChanged(sender, e)
    End Sub

    Private Sub opcoesAlterarPass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opcoesAlterarPass.Click
        Dim dlg As New frmPassword()
        dlg.ShowDialog()
    End Sub

    Private Sub ContasExportarDados_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContasExportarDados.Click
        Dim dlg As New frmExportar()
        dlg.ShowDialog()
    End Sub


    ''' <summary>The left-hand buttons each show their panel and stay pressed while it shows.</summary>
    Private Sub tbOpcoes_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbOpcoes.ButtonClick
        Dim paineis() As Panel = {pnOpcoesDir, pnMovimentos, pnCategorias, pnUtilizadores}
        Dim botoes() As ToolBarButton = {tbGeral, tbMovimentos, tbCategorias, tbUtilizadores}
        For i As Integer = 0 To botoes.Length - 1
            botoes(i).Pushed = botoes(i) Is e.Button
            paineis(i).Visible = botoes(i) Is e.Button
        Next
    End Sub


    Private Sub ajudaAjuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ajudaAjuda.Click
        Help.ShowHelp(Me, IO.Path.Combine(Application.StartupPath, "SoftBanking.htm"))
    End Sub

    ''' <summary>The help page's index; Mono's Help.ShowHelpIndex opens nothing, so the anchor asks for it.</summary>
    Private Sub AjudaIndice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AjudaIndice.Click
        Help.ShowHelp(Me, IO.Path.Combine(Application.StartupPath, "SoftBanking.htm") & "#index")
    End Sub

    ''' <summary>Help.ShowHelp opens an http address in the browser.</summary>
    Private Sub AjudaHomePage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AjudaHomePage.Click
        Help.ShowHelp(Me, "http://www.jalrorex.net/softbanking")
    End Sub

    Private Sub AjudaSobre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AjudaSobre.Click
        Dim sobre As New FrmSobre()
        sobre.ShowDialog()
    End Sub

    Private Sub ajudaRegistar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ajudaRegistar.Click
        Dim dlg As New frmRegister()
        dlg.ShowDialog()
    End Sub

    ''' <summary>
    ''' Shows the next ad of the ads table (read once from urlAnuncios: rows of imagem, a picture
    ''' beside the table, and ligacao, its link) in pbLogotipo.
    ''' </summary>
    Private Sub timerAnuncios_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timerAnuncios.Tick
        If anuncios Is Nothing Then
            Dim tabela As New DataSet
            tabela.ReadXml(urlAnuncios)
            anuncios = tabela.Tables(0)
        End If
        anuncioActual = (anuncioActual + 1) Mod anuncios.Rows.Count
        pbLogotipo.Image = Image.FromFile(IO.Path.Combine(IO.Path.GetDirectoryName(urlAnuncios), CStr(anuncios.Rows(anuncioActual)("imagem"))))
    End Sub

    ''' <summary>A click opens the link of the ad on show.</summary>
    Private Sub pbLogotipo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbLogotipo.Click
        If pbLogotipo.Image Is Nothing Then Exit Sub
        Help.ShowHelp(Me, CStr(anuncios.Rows(anuncioActual)("ligacao")))
    End Sub

End Class
