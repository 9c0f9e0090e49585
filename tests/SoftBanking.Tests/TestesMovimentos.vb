''' <summary>
''' The main window with an account open: movements, their category and user menus, the filters,
''' the categories and users trees, the account data and the password. Each job ends saved.
''' </summary>
<TestFixture()> Public Class TestesMovimentos

    ''' <summary>A fault in the movement dialog's OK, which the dialog's loop would otherwise keep.</summary>
    Private erroNoOk As Exception

    ''' <summary>
    ''' erroNoOk is cleared first, so a fault kept by one test cannot fail the next.
    ''' </summary>
    <SetUp()> Public Sub Prepara()
        erroNoOk = Nothing
        IniciaPrograma()
        ' Each test has one account with its "Initial Balance" movement: credit 100, dated today.
        CriaConta("Casa", "100")
    End Sub

    <TearDown()> Public Sub Verifica()
        ' The dialog's fault was caught inside the Responde handler, so it is raised here as the
        ' test's failure.
        If erroNoOk IsNot Nothing Then Assert.Fail(erroNoOk.ToString())
    End Sub

    ''' <summary>
    ''' Matches the category's full text, nivel0, nivel1 and nivel2 joined by " | "; a top-level
    ''' category with no sub-levels reads "Salary |  | ". Returns -1 when none matches.
    ''' </summary>
    Private Function IdTipo(ByVal categoria As String) As Integer
        For Each t As DSMovimentos.TiposRow In gConta.DS.Tipos
            If t.categoria = categoria Then Return t.ID
        Next
        Return -1
    End Function

    Private Function IdDono() As Integer
        ' The account's first user row; the tests use its ID as the movement's user.
        Return gConta.DS.Utilizadores(0).ID
    End Function

    ''' <summary>
    ''' Fills the movement dialog that the next action opens, leaves its boxes and presses OK; a
    ''' fault there closes the dialog and fails the test.
    ''' </summary>
    Private Sub Preenche(ByVal data As Date, ByVal descricao As String, ByVal credito As String, ByVal debito As String, ByVal tipo As Object, ByVal utilizador As Object)
        ' The action runs on the next form shown, the movement dialog that the following toolbar
        ' click opens. Preenche must therefore be called before that click.
        Responde(Sub(f)
                     Dim m As frmMovimento = CType(f, frmMovimento)
                     m.txtDtInicio.Value = data
                     m.txtDescricao.Text = descricao
                     m.txtReceita.Text = credito
                     m.txtDespesa.Text = debito
                     ' DBNull.Value as tipo or utilizador leaves the movement with no category or
                     ' no user.
                     m.cbCategorias.SelectedValue = tipo
                     m.cbUtilizador.SelectedValue = utilizador
                     ' Runs the boxes' validation as if the user had left each one, so amounts are
                     ' normalized before OK reads them; for example, "abc" becomes 0.
                     m.ValidateChildren()
                     Try
                         Clica(m, "OK")
                     Catch ex As Exception
                         erroNoOk = ex
                         ' Closing the dialog lets the toolbar click that opened it return, so the
                         ' test reaches Verifica.
                         m.Close()
                     End Try
                 End Sub)
    End Sub

    Private Sub InsereDois()
        ' Salário, 10 Jan 2025: credit 500, Salary category, first user. Água, 5 Jan 2025: debit
        ' 30, Water category, no user.
        Preenche(#1/10/2025#, "Salário", "500", "0", IdTipo("Salary |  | "), IdDono())
        frmPrincipal.gridInserirMov.PerformClick()
        Preenche(#1/5/2025#, "Água", "0", "30", IdTipo("Home | Bills | Water"), DBNull.Value)
        frmPrincipal.gridInserirMov.PerformClick()
    End Sub

    Private Function Coluna(ByVal nome As String) As Object()
        ' Values in the view's order, which is the grid's order, so filters and sorting show in
        ' the result.
        Return (From v As DataRowView In gConta.DVMovimentos Select v(nome)).ToArray()
    End Function

    Private Sub Separador(ByVal botao As ToolBarButton)
        ' Raises the options toolbar's click with the given button to bring up that page.
        Dispara(frmPrincipal.tbOpcoes, "OnButtonClick", New ToolBarButtonClickEventArgs(botao))
    End Sub

    Private Sub Seleciona(ByVal no As TreeNode)
        ' EnsureVisible expands the node's parents first, so a node deep in the tree can be
        ' selected.
        no.EnsureVisible()
        no.TreeView.SelectedNode = no
    End Sub

    <Test()> Public Sub InsereMovimentosEmOrdemDeDataComSaldo()
        InsereDois()
        ' The view runs by date: 5 Jan, then 10 Jan, then today's opening balance.
        Assert.AreEqual(New Object() {"Água", "Salário", "Initial Balance"}, Coluna("descrição"))
        ' Running balances: -30, then -30 + 500 = 470, then 470 + 100 = 570.
        Assert.AreEqual(New Object() {-30D, 470D, 570D}, Coluna("saldo"))
        Assert.AreEqual(New Object() {"Home | Bills | Water", "Salary |  | ", DBNull.Value}, Coluna("Categoria"))
        Assert.AreEqual("3", frmPrincipal.txtMovimentos.Text)
        ' The balance box shows the last row's balance in the currency format.
        Assert.AreEqual(Format(570D, "c"), frmPrincipal.txtSaldo.Text)
        Assert.IsTrue(frmPrincipal.Text.EndsWith("*"))

        frmPrincipal.ContasSalvar.PerformClick()
        ' The save writes the chosen user's and category's IDs into the movement rows.
        Assert.AreEqual(IdDono(), CInt(Consulta("select utilizador from Movimentos where descrição = 'Salário'")))
        Assert.AreEqual(IdTipo("Home | Bills | Water"), CInt(Consulta("select tipo from Movimentos where descrição = 'Água'")))
        Assert.AreEqual(30D, CDec(Consulta("select debito from Movimentos where descrição = 'Água'")))
        Assert.IsFalse(frmPrincipal.Text.EndsWith("*"))
    End Sub

    <Test()> Public Sub ValoresDoMovimentoExclusivosENaoNumericoFicaZero()
        ' Prepares the shared dialog for a new movement; the dialog is shown without a modal loop,
        ' so the test can type into it directly.
        frmMov.Inserir()
        frmMov.Show()
        frmMov.txtReceita.Text = "12"
        Assert.AreEqual("0", frmMov.txtDespesa.Text, "a credit clears the debit")
        frmMov.txtDespesa.Text = "7"
        Assert.AreEqual("0", frmMov.txtReceita.Text, "a debit clears the credit")
        ' A credit below one is typed a key at a time, through its zero.
        frmMov.txtReceita.Text = ""
        ' Keys are typed one at a time with the culture's decimal separator, so "0", then "0" plus
        ' the separator, then "0" plus the separator and "5" must each survive the box's handling;
        ' the result is 0.5.
        For Each tecla As String In {"0", Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator, "5"}
            frmMov.txtReceita.AppendText(tecla)
        Next
        Assert.AreEqual(0.5D, CDec(frmMov.txtReceita.Text))
        Assert.AreEqual("0", frmMov.txtDespesa.Text)
        ' Non-numeric text becomes 0 when the box is validated.
        frmMov.txtDespesa.Text = "abc"
        frmMov.ValidateChildren()
        Assert.AreEqual(0D, CDec(frmMov.txtDespesa.Text))
        frmMov.Hide()
    End Sub

    <Test()> Public Sub EditaEApagaMovimentos()
        InsereDois()
        frmPrincipal.ContasSalvar.PerformClick()
        ' Row 0 is Água, the earliest movement.
        frmPrincipal.grdMovimentos.CurrentRowIndex = 0
        Preenche(#2/1/2025#, "Água de Fevereiro", "0", "45", IdTipo("Home | Bills | Water"), DBNull.Value)
        ' The new date, 1 Feb, moves the row after Salário (10 Jan).
        frmPrincipal.gridEditarMov.PerformClick()
        Assert.AreEqual(New Object() {"Salário", "Água de Fevereiro", "Initial Balance"}, Coluna("descrição"))
        ' 500, then 500 - 45 = 455, then 455 + 100 = 555.
        Assert.AreEqual(New Object() {500D, 455D, 555D}, Coluna("saldo"))
        ' The category's text and the changed ID follow the row that the new date moved.
        Assert.AreEqual(New Object() {"Salary |  | ", "Home | Bills | Water", DBNull.Value}, Coluna("Categoria"))
        ' filtroMovimentos holds the edited row's ID followed by a comma; the ID is read at index
        ' 1, where the row now stands.
        Assert.AreEqual(Coluna("ID")(1) & ",", frmPrincipal.filtroMovimentos)

        ' The Delete key deletes the grid's current movement.
        frmPrincipal.grdMovimentos.CurrentRowIndex = 0
        Dispara(frmPrincipal.grdMovimentos, "OnKeyDown", New KeyEventArgs(Keys.Delete))
        Assert.AreEqual(New Object() {"Água de Fevereiro", "Initial Balance"}, Coluna("descrição"))
        ' An insert after an unsaved delete fills the new row, not another.
        Preenche(#3/1/2025#, "Luz", "0", "20", DBNull.Value, DBNull.Value)
        frmPrincipal.gridInserirMov.PerformClick()
        Assert.AreEqual(New Object() {"Água de Fevereiro", "Luz", "Initial Balance"}, Coluna("descrição"))
        frmPrincipal.ContasSalvar.PerformClick()
        Assert.AreEqual(1L, Consulta("select count(*) from Movimentos where descrição = 'Luz'"))
        Assert.AreEqual(0L, Consulta("select count(*) from Movimentos where descrição = 'Salário'"))
        ' Only the day is compared, whatever time the stored value carries.
        Assert.AreEqual(#2/1/2025#, CDate(Consulta("select data from Movimentos where descrição = 'Água de Fevereiro'")).Date)
        Assert.AreEqual(45D, CDec(Consulta("select debito from Movimentos where descrição = 'Água de Fevereiro'")))
    End Sub

    <Test()> Public Sub LinhasNovasTomamOsIdsDoFicheiroEUmaMudancaSeguinteChegaLa()
        ' An insert and a delete before the save spend an ID that the file does not give.
        Preenche(#1/10/2025#, "A", "5", "0", DBNull.Value, DBNull.Value)
        frmPrincipal.gridInserirMov.PerformClick()
        ' Deletes the grid's current row, A, before any save.
        frmPrincipal.gridApagarMov.PerformClick()
        Preenche(#1/11/2025#, "B", "7", "0", DBNull.Value, DBNull.Value)
        frmPrincipal.gridInserirMov.PerformClick()
        ' The category and the user of the highest ID go, new ones come, and B refers to them.
        gConta.DS.Tipos(gConta.DS.Tipos.Count - 1).Delete()
        gConta.DS.Utilizadores(0).Delete()
        Dim tipo As DSMovimentos.TiposRow = gConta.DS.Tipos.AddTiposRow(gConta.codigo, "Gifts", "", "", "Gifts |  | ")
        Dim utilizador As DSMovimentos.UtilizadoresRow = gConta.DS.Utilizadores.AddUtilizadoresRow(gConta.codigo, "ana", "Ana")
        Dim b As DataRow = gConta.DS.Movimentos.Select("descrição = 'B'")(0)
        b("tipo") = tipo.ID
        ' In the dataset the movement's user is the "login" column; in the file it is
        ' "utilizador".
        b("login") = utilizador.ID
        frmPrincipal.ContasSalvar.PerformClick()
        Assert.AreEqual(tipo.ID, CInt(Consulta("select ID from Tipos where nivel0 = 'Gifts'")))
        Assert.AreEqual(utilizador.ID, CInt(Consulta("select ID from Utilizadores where login = 'ana'")))
        ' After the save, each new row's in-memory ID equals the one the file gave it.
        Assert.AreEqual(b("ID"), CInt(Consulta("select ID from Movimentos where descrição = 'B'")))
        Assert.AreEqual(tipo.ID & "," & utilizador.ID, Consulta("select tipo || ',' || utilizador from Movimentos where descrição = 'B'"))
        Assert.IsNotNull(No(frmPrincipal.tvCategorias, "Gifts"))
        ' The categories tree keeps the file's ID in each node's Tag.
        Assert.AreEqual(tipo.ID, No(frmPrincipal.tvCategorias, "Gifts").Tag, "the tree holds the file's ID")

        b("descrição") = "B2"
        tipo.nivel0 = "Presents"
        utilizador.login = "bia"
        ' Updates find their rows by these IDs, so the changes below land on the right rows.
        frmPrincipal.ContasSalvar.PerformClick()
        Assert.AreEqual("B2", Consulta("select descrição from Movimentos where ID = " & b("ID")))
        Assert.AreEqual("Presents", Consulta("select nivel0 from Tipos where ID = " & tipo.ID))
        Assert.AreEqual("bia", Consulta("select login from Utilizadores where ID = " & utilizador.ID))
        b.Delete()
        ' The delete also reaches the file by the row's ID.
        frmPrincipal.ContasSalvar.PerformClick()
        Assert.AreEqual(0L, Consulta("select count(*) from Movimentos where descrição like 'B%'"))
    End Sub

    <Test()> Public Sub IdsDoFicheiroQueOutraLinhaNovaTemNaoColidem()
        ' Another account's movement holds the next ID, so the file gives each row the import adds
        ' the ID that the next one holds in memory.
        Consulta("insert into Movimentos (conta, descrição) values (-2, 'outra')")
        For Each descricao As String In {"C", "D"}
            Dim linha As DSMovimentos.MovimentosRow = gConta.DS.Movimentos.NewMovimentosRow()
            linha.conta = gConta.codigo
            linha.data = #2/1/2025#
            linha.descrição = descricao
            gConta.DS.Movimentos.AddMovimentosRow(linha)
        Next
        frmPrincipal.ContasSalvar.PerformClick()
        ' Every row in the view, the opening balance included, must find its own description under
        ' its in-memory ID.
        For Each v As DataRowView In gConta.DVMovimentos
            Assert.AreEqual(v("descrição"), Consulta("select descrição from Movimentos where ID = " & v("ID")))
        Next
    End Sub

    <Test()> Public Sub InsereNumaContaSemMovimentos()
        ' The grid stands on the only movement, the opening balance, so the account is left with
        ' none.
        frmPrincipal.gridApagarMov.PerformClick()
        frmPrincipal.ContasSalvar.PerformClick()
        Preenche(#1/20/2025#, "Gamma", "10", "0", DBNull.Value, DBNull.Value)
        frmPrincipal.gridInserirMov.PerformClick()
        ' The first insert into an empty account shows up as the only row.
        Assert.AreEqual(New Object() {"Gamma"}, Coluna("descrição"))
        frmPrincipal.ContasSalvar.PerformClick()
        Assert.AreEqual("Gamma", Consulta("select group_concat(coalesce(descrição, '')) from Movimentos"))
    End Sub

    <Test()> Public Sub ApagaAUltimaDuasVezesEEditaALinhaOndeAGrelhaFica()
        Preenche(Today.AddDays(1), "A", "0", "1", DBNull.Value, DBNull.Value)
        frmPrincipal.gridInserirMov.PerformClick()
        Preenche(Today.AddDays(2), "B", "0", "2", DBNull.Value, DBNull.Value)
        frmPrincipal.gridInserirMov.PerformClick()
        frmPrincipal.ContasSalvar.PerformClick()
        ' The grid stands on B, the last row; after each delete it stands on the new last row.
        frmPrincipal.gridApagarMov.PerformClick()
        frmPrincipal.gridApagarMov.PerformClick()
        Preenche(Today, "Saldo", "150", "0", DBNull.Value, DBNull.Value)
        ' The grid now stands on the opening balance, dated today, and the edit replaces it with
        ' Saldo, a credit of 150.
        frmPrincipal.gridEditarMov.PerformClick()
        frmPrincipal.ContasSalvar.PerformClick()
        Assert.AreEqual("Saldo:150", Consulta("select group_concat(descrição || ':' || credito) from Movimentos"))
    End Sub

    <Test()> Public Sub GrelhaVoltaDeUmFiltroVazioDepoisDeApagarAUltimaEInsereNaLinhaNova()
        Preenche(Today.AddDays(1), "C", "5", "0", DBNull.Value, DBNull.Value)
        frmPrincipal.gridInserirMov.PerformClick()
        frmPrincipal.ContasSalvar.PerformClick()
        ' The last row goes, while the grid stands on it; the dates' filter keeps today's row.
        ClicaCelula(frmPrincipal.grdMovimentos, 1, GRID.DATA)
        frmPrincipal.gridApagarMov.PerformClick()
        frmPrincipal.ContasSalvar.PerformClick()
        frmPrincipal.btMore.PerformClick()
        frmPrincipal.chkDatas.Checked = True
        frmPrincipal.dtFim.Value = #1/15/2026#
        Assert.AreEqual(0, gConta.DVMovimentos.Count)
        ' A click into the empty grid gives it the focus, and nothing else.
        Dispara(frmPrincipal.grdMovimentos, "OnEnter", EventArgs.Empty)
        ' With the filter off, both remaining rows come back.
        frmPrincipal.chkDatas.Checked = False
        Preenche(#1/20/2025#, "Gamma", "7", "0", DBNull.Value, DBNull.Value)
        frmPrincipal.gridInserirMov.PerformClick()
        ' Gamma (20 Jan 2025) comes before today's opening balance.
        Assert.AreEqual(New Object() {"Gamma", "Initial Balance"}, Coluna("descrição"))
        ' 7, then 7 + 100 = 107.
        Assert.AreEqual(New Object() {7D, 107D}, Coluna("saldo"))
        frmPrincipal.ContasSalvar.PerformClick()
        Assert.AreEqual("Gamma,Initial Balance", Consulta("select group_concat(coalesce(descrição, '')) from (select descrição from Movimentos order by data)"))
        ' The insert filled a new row; the opening balance keeps its credit of 100.
        Assert.AreEqual(100D, CDec(Consulta("select credito from Movimentos where descrição = 'Initial Balance'")))
    End Sub

    <Test()> Public Sub MenusDeCategoriaEUtilizadorDoMovimento()
        frmPrincipal.grdMovimentos.CurrentCell = New DataGridCell(0, GRID.CATEGORIA)
        ' Home's first submenu is Bills; Water sits under it.
        Dim casa As MenuItem = (From m As MenuItem In frmPrincipal.menuCategorias.MenuItems Where m.Text = "Home").First()
        Dim agua As MenuItem = (From m As MenuItem In casa.MenuItems(0).MenuItems Where m.Text = "Water").First()
        agua.PerformClick()
        ' The popup ticks the item that matches the current cell's category.
        Dispara(frmPrincipal.menuCategorias, "OnPopup", EventArgs.Empty)
        Assert.IsTrue(agua.Checked)
        Assert.IsFalse(casa.MenuItems(1).Checked, "Rent is not ticked")
        ' The cell shows the category's full joined text.
        Assert.AreEqual("Home | Bills | Water", frmPrincipal.grdMovimentos(0, GRID.CATEGORIA))

        frmPrincipal.grdMovimentos.CurrentCell = New DataGridCell(0, GRID.UTILIZADOR)
        ' The first user item sets the cell to the first user, whose ID IdDono returns.
        frmPrincipal.menuUtilizadores.MenuItems(0).PerformClick()
        Dispara(frmPrincipal.menuUtilizadores, "OnPopup", EventArgs.Empty)
        Assert.IsTrue(frmPrincipal.menuUtilizadores.MenuItems(0).Checked)
        frmPrincipal.ContasSalvar.PerformClick()
        Assert.AreEqual(IdTipo("Home | Bills | Water"), CInt(Consulta("select tipo from Movimentos")))
        Assert.AreEqual(IdDono(), CInt(Consulta("select utilizador from Movimentos")))

        ' The last item of each menu clears the cell, which then waits for Save.
        frmPrincipal.menuCategorias.MenuItems(frmPrincipal.menuCategorias.MenuItems.Count - 1).PerformClick()
        Assert.IsTrue(frmPrincipal.Text.EndsWith("*"))
        frmPrincipal.ContasSalvar.PerformClick()
        frmPrincipal.grdMovimentos.CurrentCell = New DataGridCell(0, GRID.UTILIZADOR)
        frmPrincipal.menuUtilizadores.MenuItems(1).PerformClick()
        Assert.IsTrue(frmPrincipal.Text.EndsWith("*"))
        frmPrincipal.ContasSalvar.PerformClick()
        Assert.AreEqual(DBNull.Value, Consulta("select tipo from Movimentos"))
        Assert.AreEqual(DBNull.Value, Consulta("select utilizador from Movimentos"))
    End Sub

    <Test()> Public Sub FiltraPorDatasCategoriasEUtilizadores()
        InsereDois()
        frmPrincipal.ContasSalvar.PerformClick()
        frmPrincipal.btMore.PerformClick()
        ' 1 to 7 Jan takes in Água (5 Jan) only.
        frmPrincipal.dtInicio.Value = #1/1/2025#
        frmPrincipal.dtFim.Value = #1/7/2025#
        frmPrincipal.chkDatas.Checked = True
        Assert.AreEqual(New Object() {"Água"}, Coluna("descrição"))
        frmPrincipal.dtFim.Value = #1/31/2025#
        Assert.AreEqual(New Object() {"Água", "Salário"}, Coluna("descrição"))
        ' The balance box follows the filtered view: -30 + 500 = 470, without the opening balance.
        Assert.AreEqual(Format(470D, "c"), frmPrincipal.txtSaldo.Text)
        frmPrincipal.chkDatas.Checked = False
        ' Unticking the filter brings back all three rows.
        Assert.AreEqual("3", frmPrincipal.txtMovimentos.Text)

        For Each n As TreeNode In frmCategoria.tvCategorias.Nodes
            ' Only the top node "Salary" stays ticked.
            n.Checked = n.Text = "Salary"
        Next
        frmCategoria.CriaQuery()
        frmPrincipal.chkCategorias.Checked = True
        ' Salário passes the category filter; the opening balance, which has no category, stays as
        ' well.
        Assert.AreEqual(New Object() {"Salário", "Initial Balance"}, Coluna("descrição"))
        frmPrincipal.chkCategorias.Checked = False
        Assert.AreEqual("3", frmPrincipal.txtMovimentos.Text)

        ' With the only user unticked, Salário goes, while Água and the opening balance, which
        ' have no user, stay.
        frmUtilizador.tvUtilizadores.Nodes(0).Checked = False
        frmUtilizador.CriaQuery()
        frmPrincipal.chkUtilizadores.Checked = True
        Assert.AreEqual(New Object() {"Água", "Initial Balance"}, Coluna("descrição"))
        frmPrincipal.chkUtilizadores.Checked = False
        Assert.AreEqual("3", frmPrincipal.txtMovimentos.Text)
    End Sub

    <Test()> Public Sub ArvoreDeCategoriasTresNiveisSemBarraGuardaECancela()
        InsereDois()
        frmPrincipal.ContasSalvar.PerformClick()
        Dim arvore As TreeView = frmPrincipal.tvCategorias
        Separador(frmPrincipal.tbCategorias)
        ' Puts the tree into edit mode; the changes reach the file only on btCatAceitar.
        frmPrincipal.btCatModificar.PerformClick()

        ' A third level takes no child.
        Seleciona(No(arvore, "Home/Bills/Water"))
        RespondeMsgBox("OK")
        frmPrincipal.menuEditaCatIns.PerformClick()
        ' "|" is refused, and the new node goes.
        Seleciona(No(arvore, "Transport"))
        RespondeMsgBox("OK")
        ' Inserts a node with empty text under Transport, which "Transport/" then finds.
        frmPrincipal.menuEditaCatIns.PerformClick()
        Edita(No(arvore, "Transport/"), "Bus|Train")
        Assert.AreEqual(New String() {recursos.GetString("frmMovimentos.NaoPodeAdicionarCat"), recursos.GetString("frmMovimentos.CaracterNaoPermitido")}, mensagens.ToArray())
        ' Transport keeps only its existing child, Fuel.
        Assert.AreEqual(1, No(arvore, "Transport").Nodes.Count)

        frmPrincipal.menuEditaCatIns.PerformClick()
        Edita(No(arvore, "Transport/"), "Bus")
        Seleciona(No(arvore, "Home/Rent"))
        frmPrincipal.menuEditaCatEdit.PerformClick()
        Edita(arvore.SelectedNode, "Mortgage")
        Seleciona(No(arvore, "Home/Bills/Water"))
        ' "Yes" answers the question before Water is deleted.
        RespondeMsgBox("Yes")
        frmPrincipal.menuEditaCatApagar.PerformClick()
        frmPrincipal.btCatAceitar.PerformClick()

        Dim conta As Integer = gConta.codigo
        Assert.AreEqual(1L, Consulta("select count(*) from Tipos where conta = " & conta & " and nivel0 = 'Transport' and nivel1 = 'Bus'"))
        Assert.AreEqual(1L, Consulta("select count(*) from Tipos where conta = " & conta & " and nivel1 = 'Mortgage'"))
        Assert.AreEqual(0L, Consulta("select count(*) from Tipos where conta = " & conta & " and nivel2 = 'Water'"))
        ' Deleting the category clears it from its movements in the file.
        Assert.AreEqual(DBNull.Value, Consulta("select tipo from Movimentos where descrição = 'Água'"), "the movement loses the removed category")
        Assert.IsNotNull(No(frmPrincipal.tvCategorias, "Transport/Bus"))

        ' Cancel brings back the tree as saved.
        frmPrincipal.btCatModificar.PerformClick()
        Seleciona(No(arvore, "Transport/Fuel"))
        frmPrincipal.menuEditaCatEdit.PerformClick()
        Edita(arvore.SelectedNode, "Diesel")
        ' Cancel throws away the rename and rebuilds the tree as saved.
        frmPrincipal.btCatCancelar.PerformClick()
        Assert.IsNotNull(No(frmPrincipal.tvCategorias, "Transport/Fuel"))
        Assert.IsNull(No(frmPrincipal.tvCategorias, "Transport/Diesel"))
    End Sub

    <Test()> Public Sub UtilizadoresAcrescentaMudaRemoveMenosOUltimo()
        Dim arvore As TreeView = frmPrincipal.tvUtilizadores
        Separador(frmPrincipal.tbUtilizadores)
        frmPrincipal.btUtModificar.PerformClick()
        frmPrincipal.menuEditaUtilIns.PerformClick()
        ' The new user's node starts with empty text, which is why No finds it by "".
        Edita(No(arvore, ""), "ana")
        Seleciona(No(arvore, "owner"))
        frmPrincipal.menuEditaUtilEdit.PerformClick()
        Edita(arvore.SelectedNode, "dono")
        frmPrincipal.btUtAceitar.PerformClick()
        Dim conta As Integer = gConta.codigo
        ' Sorted by login, so the check does not depend on insert order.
        Assert.AreEqual("ana,dono", Consulta("select group_concat(login) from (select login from Utilizadores where conta = " & conta & " order by login)"))

        frmPrincipal.btUtModificar.PerformClick()
        Seleciona(No(arvore, "ana"))
        ' "Yes" answers the question before ana is deleted.
        RespondeMsgBox("Yes")
        frmPrincipal.menuEditaUtilApagar.PerformClick()
        Seleciona(No(arvore, "dono"))
        ' Deleting dono, the account's only remaining user, is refused; "OK" answers that message.
        RespondeMsgBox("OK")
        frmPrincipal.menuEditaUtilApagar.PerformClick()
        frmPrincipal.btUtAceitar.PerformClick()
        ' Index 1: the first message was the question about ana.
        Assert.AreEqual(recursos.GetString("frmMovimentos.UtilizadorObrigatorio"), mensagens(1))
        Assert.AreEqual("dono", Consulta("select group_concat(login) from Utilizadores where conta = " & conta))
    End Sub

    <Test()> Public Sub DadosDaContaAceitaRecusaVaziaECancela()
        Separador(frmPrincipal.tbGeral)
        frmPrincipal.btDgModificar.PerformClick()
        frmPrincipal.txtDescricao.Text = "Casa nova"
        frmPrincipal.txtNib.Text = "0035 0001"
        ' Commits the typed boxes before Accept reads them.
        frmPrincipal.ValidateChildren()
        frmPrincipal.btDgAceitar.PerformClick()
        Assert.AreEqual("Casa nova", Consulta("select descrição from Contas"))
        Assert.AreEqual("0035 0001", Consulta("select nib from Contas"))

        frmPrincipal.btDgModificar.PerformClick()
        frmPrincipal.txtDescricao.Text = ""
        frmPrincipal.ValidateChildren()
        RespondeMsgBox("OK")
        ' An empty description is refused, and the account stays in edit mode.
        frmPrincipal.btDgAceitar.PerformClick()
        Assert.AreEqual(New String() {recursos.GetString("frmMovimentos.DescricaoContaObrigatorio")}, mensagens.ToArray())
        ' Cancel refills the box from the saved account data.
        frmPrincipal.btDgCancelar.PerformClick()
        Assert.AreEqual("Casa nova", frmPrincipal.txtDescricao.Text)
        Assert.AreEqual("Casa nova", Consulta("select descrição from Contas"))
    End Sub

    <Test()> Public Sub MudaPasswordComConfirmacaoEPedeANova()
        ' Queues the answers for the next password dialog: current password, new password,
        ' confirmation, then OK.
        Dim pede As Action(Of String, String, String) = Sub(actual, nova, confirmacao)
                                                            Responde(Sub(f)
                                                                         Dim p As frmPassword = CType(f, frmPassword)
                                                                         p.txtOldPass.Text = actual
                                                                         p.txtNewPass.Text = nova
                                                                         p.txtNewPassConf.Text = confirmacao
                                                                         Clica(p, "OK")
                                                                     End Sub)
                                                        End Sub
        ' The confirmation differs from the new password, so the dialog shows
        ' PassConfirmacaoErrada and is answered again, this time correctly.
        pede("", "abc", "abd")
        RespondeMsgBox("OK")
        pede("", "abc", "abc")
        RespondeMsgBox("OK")
        frmPrincipal.opcoesAlterarPass.PerformClick()
        ' The password is stored as typed.
        Assert.AreEqual("abc", Consulta("select [password] from Contas"))

        ' A wrong current password gives PassActualErrada; the queued Cancel then closes the
        ' dialog with nothing changed.
        pede("errada", "x", "x")
        RespondeMsgBox("OK")
        Responde(Sub(f) Clica(f, "Cancel"))
        frmPrincipal.opcoesAlterarPass.PerformClick()
        Assert.AreEqual(New String() {recursos.GetString("frmPassword.PassConfirmacaoErrada"), recursos.GetString("frmPassword.PassAlterada"), recursos.GetString("frmPassword.PassActualErrada")}, mensagens.ToArray())
        Assert.AreEqual("abc", Consulta("select [password] from Contas"))

        Dim pedida As Boolean
        ' Opening the account from the list asks for the password, which is now set.
        AbreLista(Sub(f) Clica(f, "Open"), Sub(f)
                                                pedida = TypeOf f Is frmPasswordAsk
                                                CType(f, frmPasswordAsk).txtPass.Text = "abc"
                                                Clica(f, "OK")
                                            End Sub)
        Assert.IsTrue(pedida)
        Assert.IsTrue(gConta.aberta)
    End Sub
End Class
