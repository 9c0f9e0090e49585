Option Explicit On 

Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Runtime.InteropServices

Partial Friend Class frmMovimentos
    Inherits System.Windows.Forms.Form
    '*******************************Modificação*******************************
#Region "Filtros"
#End Region
#Region "Utilizadores"


    '************************************************************************************************
    '*******************************************TREEVIEW*********************************************
    '************************************************************************************************
    Private Sub UtilizadoresPercorre(ByVal tCol As TreeNodeCollection)
        'Irá percorrer o TreeView e criar um DS temporário com as ligacoes, após o qual
        'este é usado para acertar as ligacoes existentes fisicamente apagadas no TreeView
        Dim node As TreeNode

        'Obter o valor máximo de ID dos utilizadores
        Dim Cmd As New OleDbCommand("select max(id) from utilizadores", variaveis.DbLigacao)

        ' This sets the DataTable seed above the largest ID in the database, so new rows don't
        ' collide with existing rows. For example, max(id) = 41 gives a seed of 42. On an empty
        ' table max returns DBNull and the seed is left unchanged. This runs again on every
        ' recursive call.
        Cmd.Connection.Open()
        Dim valor As Object = Cmd.ExecuteScalar()
        If valor IsNot DBNull.Value Then
            variaveis.gConta.DS.Utilizadores.IDColumn.AutoIncrementSeed = CLng(valor) + 1
        End If
        Cmd.Connection.Close()

        For Each node In tCol
            ' Only leaf nodes become rows. Inner nodes are recursed into, and no row is made for
            ' them.
            If node.GetNodeCount(True) = 0 Then
                ' Calcular o código do utilizador
                Dim id As Short
                ' Tag holds the row ID and must fit in a Short (up to 32,767). An empty Tag marks
                ' a node added in the tree. It is looked up as ID 0, and if no row has ID 0 a new
                ' row is added.
                If CStr(node.Tag) <> "" Then
                    id = CShort(node.Tag)
                Else
                    id = 0
                End If
                ' Tentar encontrar a linha correspondente
                Dim row As DSMovimentos.UtilizadoresRow = gConta.DS.Utilizadores.FindByID(id)
                ' Nao encontrou
                If row Is Nothing Then
                    ' Adiciona uma linha
                    row = gConta.ds.Utilizadores.AddUtilizadoresRow(CInt(gConta.codigo), node.Text, node.FullPath)
                Else
                    row.login = node.Text
                End If
                ' Insere o codigo da tash na tabela de nosTree
                nosTree.SetValue(row.ID, nosTemp)
                ' nosTemp is the next free slot in nosTree. The array has one slot per tree node,
                ' which is at least the number of leaves, so it never runs past the end. Any
                ' unused slots stay 0.
                nosTemp += 1S
            Else
                UtilizadoresPercorre(node.Nodes)
            End If
        Next node
    End Sub

    Private Sub UtilizadoresAlteraDS()
        'Redimensionar a tabela para ter o número exacto de nós
        nosTree = Array.CreateInstance(GetType(Integer), tvUtilizadores.GetNodeCount(True))
        nosTemp = 0
        ' Acertar a tabela "Utilizadores" no Dataset
        UtilizadoresPercorre(tvUtilizadores.Nodes)
        ' Elimina do DS os que já nao existem
        For Each Lin As DSMovimentos.UtilizadoresRow In gConta.ds.Utilizadores
            ' A row whose ID wasn't recorded during the walk has no leaf left in the tree, so it
            ' is deleted from the DataSet.
            If Array.IndexOf(nosTree, Lin.ID) < 0 Then
                Lin.Delete()
            End If
        Next
        ' HasErrors reports row errors on the table after the sync.
        If gConta.ds.Utilizadores.HasErrors Then
            MsgBox(recursos.GetString("frmMovimentos.ArvoreNaoCriadaUtil"), MsgBoxStyle.OkOnly)
        Else
            ' Meter as alterações no ficheiro físico
        End If
    End Sub

    Private Sub UtilEditar()
        If Not UtilItemValido() Then Exit Sub
        tvUtilizadores.SelectedNode.BeginEdit()
    End Sub

    Private Sub UtilRemover()
        If Not UtilItemValido() Then Exit Sub

        ' GetNodeCount(True) counts every node. At least one user must always remain.
        If tvUtilizadores.GetNodeCount(True) = 1 Then
            MsgBox(recursos.GetString("frmMovimentos.UtilizadorObrigatorio"), MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        Dim ret As MsgBoxResult = MsgBox(recursos.GetString("frmMovimentos.RemoverUtil1") _
                                       & " '" & tvUtilizadores.SelectedNode.Text & "'?", _
                                         MsgBoxStyle.YesNo)

        If ret = MsgBoxResult.Yes Then
            tvUtilizadores.SelectedNode.Remove()
            ' Selection is cleared so that later actions don't use the removed node.
            tvUtilizadores.SelectedNode = Nothing
        End If
    End Sub

    Private Sub UtilInserir()
        Dim node As TreeNode
        ' The node starts empty. If its edit ends blank, AfterLabelEdit removes it.
        node = tvUtilizadores.Nodes.Add("")
        node.BeginEdit()
    End Sub

    Private Function UtilItemValido() As Boolean
        ' Verifica se o item é válido
        Dim valido As Boolean = True
        If tvUtilizadores.SelectedNode Is Nothing Then
            MsgBox(recursos.GetString("frmMovimentos.SeleccioneUtil"), MsgBoxStyle.OkOnly)
            valido = False
        End If
        Return valido
    End Function

    Private Sub tvUtilizadores_AfterLabelEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles tvUtilizadores.AfterLabelEdit
        ' A cancelled edit gives a Label of Nothing, which VB compares equal to "". An existing
        ' node keeps its old name, but a new node that is still empty is removed.
        If (e.Node.Text <> "") And (e.Label = "") Then
            e.CancelEdit = True
        ElseIf e.Label = "" Then
            e.Node.Remove()
        End If
    End Sub

#End Region


    'Categorias usadas no menu destas aplicacao
    'Variáveis usadas nas funções que movem os nós do TreeView para o DS

    Private Sub CategoriasAlteraDSTipos()
        'Redimensionar a tabela para ter o número exacto de nós
        nosTree = Array.CreateInstance(GetType(Integer), tvCategorias.GetNodeCount(True))
        nosTemp = 0
        ' Acertar a tabela "Tipos" no Dataset
        CategoriasPercorre(tvCategorias.Nodes)
        ' Elimina do DS os que já nao existem
        For Each lin As DSMovimentos.TiposRow In gConta.ds.Tipos
            ' The rule is the same as for users: a Tipos row with no leaf left in tvCategorias is
            ' deleted.
            If Array.IndexOf(nosTree, lin.ID) < 0 Then
                lin.Delete()
            End If
        Next
        If gConta.ds.Tipos.HasErrors Then
            MsgBox(recursos.GetString("frmMovimentos.ArvoreNaoCriada"), MsgBoxStyle.OkOnly)
        Else
            ' Meter as alterações no ficheiro físico
        End If
    End Sub

    Private Sub CategoriasAlteraMovimentos()
        ' Acerta as ligacoes existentes
        ' para cada linha da tabela Movimentos 
        For Each lin As DSMovimentos.MovimentosRow In gConta.ds.Movimentos
            'tenta encontrar a linha correspondente ao código
            If Not lin.IstipoNull Then   ' Verifica se foi colocada a informação mínima
                ' This relies on nosTree as filled by CategoriasAlteraDSTipos. A movement whose
                ' type was removed loses both the type and the category text.
                If Array.IndexOf(nosTree, lin.tipo) < 0 Then
                    'Não possui ligacao
                    lin.SettipoNull()
                    lin.SetCategoriaNull()
                Else
                    ' The type still exists here, so FindByID finds it. Its categoria is copied so
                    ' that renamed categories show on the movements.
                    Dim tipoLin As DSMovimentos.TiposRow = gConta.ds.Tipos.FindByID(lin.tipo)
                    If Not lin.Categoria.Equals(tipoLin.categoria) Then
                        lin.Categoria = tipoLin.categoria
                    End If
                End If
            End If
        Next
    End Sub


    ' Funcoes auxiliares para alterar Categorias

    Private Sub btCatAceitar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCatAceitar.Click
        ' The order matters. The DataSet is updated first, then the tree is rebuilt from it, then
        ' the filter string is re-read and applied, and only then is the account saved.
        CategoriasAlteraDSTipos()
        CategoriasAlteraMovimentos()

        CategoriasRefresh()
        filtroCategorias = frmCategoria.Devolve()
        'Filtro adicional devido a mudancas nas categorias da tabela actual 
        Filtra(gConta.DVMovimentos)

        MudaCategorias(False)
        ' acção de salvar a conta
        ContasSalvar_Click(sender, e)
    End Sub

    Private Function CatItemValido() As Boolean
        ' Verifica se o item é válido
        Dim valido As Boolean = True
        If tvCategorias.SelectedNode Is Nothing Then
            MsgBox(recursos.GetString("frmMovimentos.SeleccioneNo"), MsgBoxStyle.OkOnly)
            valido = False
        ElseIf tvCategorias.SelectedNode.Parent Is Nothing Then
            valido = False
        End If
        Return valido
    End Function

    Private Sub CatInserir()
        If tvCategorias.SelectedNode Is Nothing Then
            MsgBox(recursos.GetString("frmMovimentos.SeleccioneNo"), MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        'Verifica se já é uma categoria de nivel 2
        Dim nivel2 As TreeNode = tvCategorias.SelectedNode.Parent
        ' Categories have at most three levels (nivel0 to nivel2). A node that already has a
        ' grandparent can't get children.
        If nivel2 IsNot Nothing Then
            nivel2 = nivel2.Parent
            If nivel2 IsNot Nothing Then
                MsgBox(recursos.GetString("frmMovimentos.NaoPodeAdicionarCat"))
                Exit Sub
            End If
        End If
        'Adiciona uma categoria-filha
        Dim noNovo As TreeNode
        noNovo = tvCategorias.SelectedNode.Nodes.Add("")
        'expande o node para se poder adicionar as categorias 
        noNovo.Parent.Expand()
        noNovo.BeginEdit()
    End Sub

    Private Sub tvCategorias_AfterLabelEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles tvCategorias.AfterLabelEdit
        If (e.Node.Text <> "") And (e.Label = "") Then
            e.CancelEdit = True
        ElseIf InStr(e.Label, "|") Then
            MsgBox(recursos.GetString("frmMovimentos.CaracterNaoPermitido"), MsgBoxStyle.OkOnly)
            e.CancelEdit = True
            ' A node that was just inserted still has empty Text. If its only label is rejected,
            ' the node is removed so that no blank category remains.
            If e.Node.Text = "" Then
                e.Node.Remove()
            End If
        ElseIf e.Label = "" Then
            e.Node.Remove()
        End If
    End Sub

    Private Sub CatRemover()
        If Not CatItemValido() Then Exit Sub
        Dim ret As MsgBoxResult = MsgBox(recursos.GetString("frmMovimentos.RemoverCat1") _
                                       & " '" & tvCategorias.SelectedNode.Text & "' " _
                                       & recursos.GetString("frmMovimentos.RemoverCat2"), _
                                         MsgBoxStyle.YesNo)

        If ret = MsgBoxResult.Yes Then
            tvCategorias.SelectedNode.Remove()
            tvCategorias.SelectedNode = Nothing
        End If
    End Sub

    Private Sub CatEditar()
        If Not CatItemValido() Then Exit Sub
        'inicia a rotina de edição do nome da Categoria
        tvCategorias.SelectedNode.BeginEdit()
    End Sub

#Region "Categorias"
    ' Efectuar alterações no treeview das Categorias
    Private Sub menuEditaCatIns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuEditaCatIns.Click
        CatInserir()
    End Sub

    Private Sub menuEditaCatEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuEditaCatEdit.Click
        CatEditar()
    End Sub

    Private Sub menuEditaCatApagar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuEditaCatApagar.Click
        CatRemover()
    End Sub

    Private Sub btCatModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCatModificar.Click
        MudaCategorias(True)
    End Sub

    Private Sub MudaCategorias(ByVal estado As Boolean)
        'Habilita ou desabilita a modificacao das categorias
        tvCategorias.Enabled = estado
        btCatAceitar.Enabled = estado
        btCatCancelar.Enabled = estado
        tbCategoriasInserir.Enabled = estado
        tbCategoriasEditar.Enabled = estado
        tbCategoriasRemover.Enabled = estado
        'Não permite edição de Contas e Movimentos durante as alterações 
        btCatModificar.Enabled = Not estado
        ' The options panel and the account buttons stay locked until Accept or Cancel.
        pOpcoes.Enabled = Not estado
        tbContasAbrir.Enabled = Not estado
        tbContasNova.Enabled = Not estado
        tbContasSalvar.Enabled = Not estado


        ' While editing, Enter triggers Accept and Esc triggers Cancel.
        If estado Then
            Me.AcceptButton = Me.btCatAceitar
            Me.CancelButton = Me.btCatCancelar
        End If
    End Sub
    ' funcao inversa de MudaCategorias para habilitar a modificacao das contas
    Private Sub MudaMovimentos(ByVal estado As Boolean)
        tbPrincipal.Enabled = estado
        tbMovInserir.Enabled = estado
        tbMovEditar.Enabled = estado
        tbMovRemover.Enabled = estado
        tbContasNova.Enabled = estado
        tbContasAbrir.Enabled = estado
        tbContasSalvar.Enabled = estado


        ' Clearing these stops Enter and Esc from triggering the tree buttons.
        If estado Then
            Me.AcceptButton = Nothing
            Me.CancelButton = Nothing
        End If
    End Sub

    Private Sub btCatCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCatCancelar.Click
        'se cancelar uma alteração
        CategoriasRefresh()
        MudaCategorias(False)
    End Sub

    Private Sub btMore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btMore.Click
        If pnMore.Visible Then
            pnMore.Hide()
            btMore.Text = recursos.GetString("frmMovimentos.btMore.Text")
            ' Height is only adjusted in the Normal state, so a maximised form keeps its size.
            If Me.WindowState = FormWindowState.Normal Then
                Me.Height -= pnMore.Height
            End If
        Else
            pnMore.Show()
            btMore.Text = recursos.GetString("frmMovimentos.btMore.Text2")
            If Me.WindowState = FormWindowState.Normal Then
                Me.Height += pnMore.Height
            End If
        End If
    End Sub
#End Region
    ' The filter boxes answer CheckedChanged: Mono raises CheckStateChanged on a click only, not when
    ' code sets Checked (as frmMovimento does before an insert).
    Private Sub chkDatas_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDatas.CheckedChanged
        If chkDatas.CheckState = CheckState.Checked Then
            ' RowFilter date literals between # signs are read in month-day-year order, whatever
            ' the UI culture. A movement keeps the time it was entered, so the end is the next day.
            filtroDatas = "data >= #" & Format(dtInicio.Value, "MM-dd-yyyy") & "# and data < #" & Format(dtFim.Value.AddDays(1), "MM-dd-yyyy") & "# "
        Else
            ' When unticked, the clause spans the picker's whole allowed range, so every row
            ' passes.
            filtroDatas = "data >= #" & Format(dtInicio.MinDate, "MM-dd-yyyy") & "# and data <= #" & Format(dtInicio.MaxDate, "MM-dd-yyyy") & "# "
        End If
        Filtra(gConta.DVMovimentos)
    End Sub

    Private Sub btCategorias_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCategorias.Click
        'Mostra o form de categorias
        frmCategoria.ShowDialog()
        ' The old value is kept so that filtering runs only when the dialog actually changed the
        ' selection. A change also ticks the checkbox.
        Dim antigoCat As String = filtroCategorias
        filtroCategorias = frmCategoria.Devolve()
        'devolve a variável com o mesmo valor caso tenha sido cancelada a operação
        'caso ela tenha mudado, executa a filtragem
        If Not antigoCat.Equals(filtroCategorias) Then
            chkCategorias.CheckState = CheckState.Checked
            Filtra(gConta.DVMovimentos)
        End If
    End Sub

    Private Sub chkUtilizadores_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUtilizadores.CheckedChanged
        If chkUtilizadores.CheckState = CheckState.Checked Then
            ' The string is only re-read when the box is ticked. Unticking keeps the last value.
            filtroUtilizadores = frmUtilizador.Devolve()
        End If
        Filtra(gConta.DVMovimentos)
    End Sub

    Private Sub btUtilizadores_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUtilizadores.Click
        frmUtilizador.ShowDialog()
        Dim antigoUtil As String = filtroUtilizadores
        filtroUtilizadores = frmUtilizador.Devolve()
        If Not antigoUtil.Equals(filtroUtilizadores) Then
            chkUtilizadores.CheckState = CheckState.Checked
            Filtra(gConta.DVMovimentos)
        End If
    End Sub


#Region "Utilizadores"
    ' Efectuar alterações no treeview dos Utilizadores
    Private Sub menuEditaUtilIns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuEditaUtilIns.Click
        UtilInserir()
    End Sub

    Private Sub menuEditaUtilEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuEditaUtilEdit.Click
        UtilEditar()
    End Sub

    Private Sub menuEditaUtilApagar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuEditaUtilApagar.Click
        UtilRemover()
    End Sub
    Private Sub btUtCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUtCancelar.Click
        UtilizadoresRefresh()
        MudaUtilizadores(False)
    End Sub

    Private Sub btUtAceitar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUtAceitar.Click
        ' The order is the same as for categories: update the DataSet, rebuild the tree, re-read
        ' and apply the filter, unlock the controls, then save.
        UtilizadoresAlteraDS()
        UtilizadoresRefresh()
        filtroUtilizadores = frmUtilizador.Devolve()
        'Filtro adicional devido a mudancas no identificador do utilizador 
        Filtra(gConta.DVMovimentos)
        MudaUtilizadores(False)
        'acção de salvar a conta
        ContasSalvar_Click(sender, e)
    End Sub

    Private Sub btUtModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUtModificar.Click
        MudaUtilizadores(True)
    End Sub

    Private Sub MudaUtilizadores(ByVal estado As Boolean)
        'para permitir as mudanças 
        tvUtilizadores.Enabled = estado
        btUtAceitar.Enabled = estado
        btUtCancelar.Enabled = estado
        tbUtilizadoresInserir.Enabled = estado
        tbUtilizadoresEditar.Enabled = estado
        tbUtilizadoresRemover.Enabled = estado

        ' não permitir alterações em nada
        btUtModificar.Enabled = Not estado
        pOpcoes.Enabled = Not estado
        tbContasAbrir.Enabled = Not estado
        tbContasNova.Enabled = Not estado
        tbContasSalvar.Enabled = Not estado


        If estado Then
            Me.AcceptButton = Me.btUtAceitar
            Me.CancelButton = Me.btUtCancelar
        End If
    End Sub
#End Region


#Region "MenuUtilizadores"
    Public Sub CriaMenuUtilizadores(ByVal utilTemp As DSMovimentos.UtilizadoresDataTable)
        ' Apaga todos os itens de menu
        menuUtilizadores.MenuItems.Clear()
        ' AcceptChanges is run on the caller's table. It commits pending edits and drops Deleted
        ' rows, so Item(i) only reaches live rows. The Short index limits this to 32,767 rows.
        utilTemp.AcceptChanges()
        For i As Short = 0 To utilTemp.count - 1
            ' Cria um item e adiciona-o ao menu 
            menuUtilizadores.MenuItems.Add(utilTemp.Item(i).login, AddressOf menuUtilizadores_Click)
        Next
        ' Cria um item para limpar e loga adiciona-o ao menu
        menuUtilizadores.MenuItems.Add(CStr(UT_LIMPAR), AddressOf menuUtilizadores_Click)
    End Sub

    Private Sub AlteraMenuUtilizadores(ByRef login As Object)
        Dim iten As MenuItem
        ' Retira todos os "ticks" para terminar a função, mantendo-os apenas num item de menu caso
        ' a coluna seja alterada
        For Each iten In menuUtilizadores.MenuItems
            iten.Checked = False
        Next
        ' An empty user cell in the grid leaves every item unticked.
        If login.GetType.ToString = "System.DBNull" Then Exit Sub
        ' Coloca o tick no correcto
        For i As Short = 0 To menuUtilizadores.MenuItems.Count - 1
            If menuUtilizadores.MenuItems.Item(i).Text = login Then
                menuUtilizadores.MenuItems.Item(i).Checked = True
            Else
                menuUtilizadores.MenuItems.Item(i).Checked = False
            End If
        Next

    End Sub

    Private Sub menuUtilizadores_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuUtilizadores.Popup
        ' The ticks follow the user of the grid's current row each time the menu opens.
        AlteraMenuUtilizadores(grdMovimentos.Item(grdMovimentos.CurrentRowIndex, GRID.UTILIZADOR))
    End Sub
#End Region

    ' Evento do menu para edição da categoria
    Public Sub menuCategorias_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Dim item1 As MenuItem
        Dim item2 As MenuItem
        Dim val As Short
        Dim cat0, cat1, cat2 As String

        ' se é um sub-menu retorna  
        If eventSender.Checked Then Exit Sub

        If eventSender.Text.Equals(CAT_LIMPAR) Then
            grdMovimentos(grdMovimentos.CurrentRowIndex, GRID.TIPO) = DBNull.Value
            grdMovimentos(grdMovimentos.CurrentRowIndex, GRID.categoria) = DBNull.Value
            IdModificado(CStr(gConta.DVMovimentos.Item(grdMovimentos.CurrentRowIndex).Item("ID")))
            MudarMovimentosAlterados(True)
            grdMovimentos.UnSelect(grdMovimentos.CurrentRowIndex)
        Else
            ' Obter o item e o seu pai de acordo com o nivel da hierarquia (solução provisória)
            If eventSender.parent Is menuCategorias Then
                ' The menu depth is normalised to three levels: item1 is level 0, item2 is level
                ' 1, and eventSender is level 2. New, empty MenuItems give empty Text for the
                ' levels that don't exist, so they match empty nivel columns.
                item1 = CType(eventSender, MenuItem)
                item2 = New MenuItem
                eventSender = New MenuItem
            ElseIf eventSender.parent.parent Is menuCategorias Then
                item1 = CType(eventSender.parent, MenuItem)
                item2 = CType(eventSender, MenuItem)
                eventSender = New MenuItem
            ElseIf eventSender.parent.parent.parent Is menuCategorias Then
                item1 = CType(eventSender.parent.parent, MenuItem)
                item2 = CType(eventSender.parent, MenuItem)
            End If
            ' Percorre a estrutura daora para encontrar o ID
            Dim tiposTemp As DSMovimentos.TiposDataTable
            tiposTemp = gConta.ds.Tipos
            ' The cat variables start as Nothing and are reset to "" after each row that doesn't
            ' match. A null nivel column therefore compares as "", which is equal to Nothing in
            ' VB.
            For val = 0 To tiposTemp.count - 1
                If Not tiposTemp.Item(val).Isnivel0Null Then cat0 = tiposTemp.Item(val).nivel0
                If Not tiposTemp.Item(val).Isnivel1Null Then cat1 = tiposTemp.Item(val).nivel1
                If Not tiposTemp.Item(val).Isnivel2Null Then cat2 = tiposTemp.Item(val).nivel2

                If (cat0 = item1.Text And cat1 = item2.Text And cat2 = eventSender.Text) Then
                    ' Se encontrou o tipo
                    grdMovimentos(grdMovimentos.CurrentRowIndex, GRID.TIPO) = tiposTemp.Item(val).ID
                    ' This must use the same format as the categoria column in CategoriasPercorre.
                    ' For example, a two-level type A/B gives "A | B | ".
                    grdMovimentos(grdMovimentos.CurrentRowIndex, GRID.categoria) = cat0 + " | " + cat1 + " | " + cat2
                    Exit For
                End If
                ' Limpar as variáveis
                cat0 = ""
                cat1 = ""
                cat2 = ""
            Next
            ' The grid's current row index is used on DVMovimentos, so the grid must show that
            ' view in the same row order.
            IdModificado(CStr(gConta.DVMovimentos.Item(grdMovimentos.CurrentRowIndex).Item("ID")))
            MudarMovimentosAlterados(True)
            grdMovimentos.UnSelect(grdMovimentos.CurrentRowIndex)
        End If
    End Sub


#Region "MenuCategorias"
    Private Sub CategoriasPercorre(ByVal tCol As TreeNodeCollection)
        'Irá percorrer o TreeView e criar um DS temporário com as ligacoes, após o qual
        'este é usado para acertar as ligacoes existentes fisicamente apagadas no TreeView
        Dim vet(2) As String
        Dim vetCur() As String
        Dim node As TreeNode

        'Obter o valor máximo de ID dos Tipos (categorias)
        Dim Cmd As New OleDbCommand("select max(id) from tipos", variaveis.DbLigacao)

        ' The Tipos seed is set the same way as for Utilizadores: max(id) + 1, and it is skipped
        ' when the table is empty.
        Cmd.Connection.Open()
        Dim valor As Object = Cmd.ExecuteScalar()
        If valor IsNot DBNull.Value Then
            variaveis.gConta.DS.Tipos.IDColumn.AutoIncrementSeed = CLng(valor) + 1
        End If
        Cmd.Connection.Close()

        For Each node In tCol
            If node.GetNodeCount(True) = 0 Then
                ' The limit of 3 keeps any extra separators inside the third part. For example, "A
                ' | B" splits into {"A", "B"}, and the loop below pads nivel2 with "".
                vetCur = Split(node.FullPath, " | ", 3)
                ' Percorre todos os elementos da categoria 
                For c As Short = 0 To 2
                    If c < vetCur.Length Then
                        vet(c) = vetCur(c)
                    Else
                        vet(c) = ""
                    End If
                Next
                ' Calcular o código da categoria
                Dim id As Short
                ' The rule is the same as for users: Tag holds the ID and must fit in a Short, and
                ' an empty Tag is looked up as ID 0.
                If CStr(node.Tag) <> "" Then
                    id = CShort(node.Tag)
                Else
                    id = 0
                End If
                ' Tentar encontrar a linha correspondente
                Dim lin As DSMovimentos.TiposRow = variaveis.gConta.DS.Tipos.FindByID(id)
                ' Nao encontrou
                If lin Is Nothing Then
                    ' Adiciona uma linha
                    lin = variaveis.gConta.DS.Tipos.AddTiposRow(CInt(variaveis.gConta.codigo), vet(0), vet(1), vet(2), vet(0) & " | " & vet(1) & " | " & vet(2))
                Else
                    lin.nivel0 = vet(0)
                    lin.nivel1 = vet(1)
                    lin.nivel2 = vet(2)
                    lin.categoria = lin.nivel0 & " | " & lin.nivel1 & " | " & lin.nivel2
                End If
                ' Insere o codigo da tash na tabela de nosTree
                nosTree.SetValue(lin.ID, nosTemp)
                nosTemp += 1S
            Else
                CategoriasPercorre(node.Nodes)
            End If
        Next node
    End Sub
#End Region

End Class
