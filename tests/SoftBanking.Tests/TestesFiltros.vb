''' <summary>
''' The filter dialogs, the categories tree and the grid's filter and balance, on the account that
''' frmCriarContas makes from the shipped templates.
''' </summary>
<TestFixture()> Public Class TestesFiltros

    <SetUp()> Public Sub Prepara()
        IniciaPrograma()
        CriaConta("Casa", "100")
    End Sub

    Private Function IdTipo(ByVal nivel0 As String, ByVal nivel1 As String, ByVal nivel2 As String) As Integer
        For Each t As DSMovimentos.TiposRow In gConta.DS.Tipos
            If t.nivel0 = nivel0 And t.nivel1 = nivel1 And t.nivel2 = nivel2 Then Return t.ID
        Next
        Return -1
    End Function

    <Test()> Public Sub ArvoreDeCategoriasTemTresNiveisEIdSoNasFolhas()
        Dim arvore As TreeView = frmPrincipal.tvCategorias
        Assert.AreEqual(New String() {"Food", "Home", "Salary", "Transport"}, (From n As TreeNode In arvore.Nodes Select n.Text).ToArray())
        Assert.AreEqual("", CStr(No(arvore, "Home").Tag))
        Assert.AreEqual("", CStr(No(arvore, "Home/Bills").Tag))
        Assert.AreEqual(IdTipo("Home", "Bills", "Water"), CInt(No(arvore, "Home/Bills/Water").Tag))
        Assert.AreEqual(IdTipo("Food", "", ""), CInt(No(arvore, "Food").Tag))
        Assert.AreEqual(0, No(arvore, "Food").Nodes.Count)
        Assert.AreEqual("Home | Bills | Water", No(arvore, "Home/Bills/Water").FullPath)
        ' The filter dialog's tree starts with every node ticked.
        Assert.IsTrue(No(frmCategoria.tvCategorias, "Home/Bills/Water").Checked)
    End Sub

    <Test()> Public Sub FiltroDeCategoriasGuardaOsMarcadosEVoltaAMarcalosAoAbrir()
        Dim arvore As TreeView = frmCategoria.tvCategorias
        No(arvore, "Home").Checked = False
        No(arvore, "Food").Checked = False
        frmCategoria.CriaQuery()
        Dim filtro As String = frmCategoria.Devolve()
        Assert.AreEqual("(tipo in (" & IdTipo("Salary", "", "") & "," & IdTipo("Transport", "Fuel", "") & ") or tipo is null)", filtro)

        ' The tree is built again with every node ticked; Load ticks only what the filter holds.
        CarregarTreeView(frmCategoria.tvCategorias, gConta.DS.Tipos.Copy())
        Responde(Sub(f)
                     Assert.IsFalse(No(arvore, "Home").Checked, "a parent with no ticked child is unticked")
                     Assert.IsFalse(No(arvore, "Home/Bills/Water").Checked)
                     Assert.IsTrue(No(arvore, "Transport/Fuel").Checked)
                     Assert.IsTrue(No(arvore, "Salary").Checked)
                     Clica(f, "Cancel")
                 End Sub)
        frmCategoria.ShowDialog()
        Assert.AreEqual(filtro, frmCategoria.Devolve(), "Cancel keeps the filter the dialog opened with")

        ' Nothing ticked keeps only the movements with no category.
        For Each n As TreeNode In arvore.Nodes
            n.Checked = False
        Next
        frmCategoria.CriaQuery()
        Assert.AreEqual("tipo is null", frmCategoria.Devolve())
    End Sub

    <Test()> Public Sub FiltroDeUtilizadoresUsaOIdNaColunaLogin()
        gConta.DS.Utilizadores.AddUtilizadoresRow(gConta.codigo, "ana", "Ana")
        UtilizadoresRefresh()
        ' The list is sorted: "ana" before "owner".
        Dim ids As New Collections.Generic.List(Of Integer)
        For Each login As String In {"ana", "owner"}
            For Each u As DSMovimentos.UtilizadoresRow In gConta.DS.Utilizadores
                If u.login = login Then ids.Add(u.ID)
            Next
        Next
        frmUtilizador.CriaQuery()
        Assert.AreEqual("(login in (" & ids(0) & "," & ids(1) & ") or login is null)", frmUtilizador.Devolve())

        frmUtilizador.tvUtilizadores.Nodes(1).Checked = False
        frmUtilizador.CriaQuery()
        Dim filtro As String = frmUtilizador.Devolve()
        ' Built again all ticked, the dialog's Load ticks only the user in the filter, and OK
        ' keeps it: the grid is filtered on it.
        CarregaUtilizadores(frmUtilizador.tvUtilizadores, gConta.DS.Utilizadores.Copy())
        Responde(Sub(f)
                     Assert.IsTrue(frmUtilizador.tvUtilizadores.Nodes(0).Checked)
                     Assert.IsFalse(frmUtilizador.tvUtilizadores.Nodes(1).Checked)
                     Clica(f, "OK")
                 End Sub)
        frmPrincipal.btMore.PerformClick()
        frmPrincipal.btUtilizadores.PerformClick()
        Assert.AreEqual(filtro, frmUtilizador.Devolve())
        Assert.IsTrue(frmPrincipal.chkUtilizadores.Checked)
        Assert.AreEqual(filtro, gConta.DVMovimentos.RowFilter)

        frmUtilizador.tvUtilizadores.Nodes(0).Checked = False
        frmUtilizador.CriaQuery()
        Assert.AreEqual("login is null", frmUtilizador.Devolve())
    End Sub

    <Test()> Public Sub FiltraComAsCaixasMarcadasECalculaOSaldoPorData()
        Dim agua As Integer = IdTipo("Home", "Bills", "Water")
        Dim comida As DSMovimentos.MovimentosRow = Nothing
        For Each m As Object() In {New Object() {#1/10/2025#, 0D, 30D, agua}, New Object() {#1/5/2025#, 50D, 0D, IdTipo("Food", "", "")}}
            Dim linha As DSMovimentos.MovimentosRow = gConta.DS.Movimentos.NewMovimentosRow()
            linha.conta = gConta.codigo
            linha.data = m(0)
            linha.credito = m(1)
            linha.debito = m(2)
            linha.tipo = m(3)
            gConta.DS.Movimentos.AddMovimentosRow(linha)
            comida = linha
        Next
        frmPrincipal.Filtra(gConta.DVMovimentos)
        Assert.AreEqual("", gConta.DVMovimentos.RowFilter)
        Assert.AreEqual("3", frmPrincipal.txtMovimentos.Text)
        ' In date order: 50 on 5 January, then -30 on 10 January, then the opening 100 today.
        Assert.AreEqual(New Decimal() {50D, 20D, 120D}, (From v As DataRowView In gConta.DVMovimentos Select CDec(v("saldo"))).ToArray())
        Assert.AreEqual(Format(120D, "c"), frmPrincipal.txtSaldo.Text)

        ' The dialog opens on a filter of Water alone, and OK ticks the box and filters.
        For Each n As TreeNode In frmCategoria.tvCategorias.Nodes
            n.Checked = False
        Next
        No(frmCategoria.tvCategorias, "Home/Bills/Water").Checked = True
        frmCategoria.CriaQuery()
        Responde(Sub(f) Clica(f, "OK"))
        frmPrincipal.btMore.PerformClick()
        frmPrincipal.btCategorias.PerformClick()
        Assert.IsTrue(frmPrincipal.chkCategorias.Checked)
        Assert.AreEqual("(tipo in (" & agua & ") or tipo is null)", gConta.DVMovimentos.RowFilter)
        Assert.AreEqual(New Decimal() {-30D, 70D}, (From v As DataRowView In gConta.DVMovimentos Select CDec(v("saldo"))).ToArray())
        Assert.AreEqual("2", frmPrincipal.txtMovimentos.Text)

        ' A movement changed since the last save stays in sight.
        IdModificado(CStr(comida("ID")))
        frmPrincipal.Filtra(gConta.DVMovimentos)
        Assert.AreEqual("3", frmPrincipal.txtMovimentos.Text)
    End Sub
End Class
