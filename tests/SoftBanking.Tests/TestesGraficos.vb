''' <summary>
''' The charts of the Gráficos menu, on an account with movements over three months and two years,
''' in two categories and for two users, saved before each chart.
''' </summary>
<TestFixture()> Public Class TestesGraficos

    ''' <summary>
    ''' Each test gets the account Casa with an opening credit of 100, a second user ana, and four
    ''' saved movements from December 2024 to February 2025 in Salary, Food and Water.
    ''' </summary>
    <SetUp()> Public Sub Prepara()
        IniciaPrograma()
        CriaConta("Casa", "100")
        gConta.DS.Utilizadores.AddUtilizadoresRow(gConta.codigo, "ana", "Ana")
        ' Saving first gives ana an ID in the file, which the query below reads.
        frmPrincipal.ContasSalvar.PerformClick()
        UtilizadoresRefresh()
        ' The owner query is limited to this account, while the ana query is not, because only one
        ' user has that login.
        Dim dono As Integer = CInt(Consulta("select ID from Utilizadores where login = 'owner' and conta = " & gConta.codigo))
        Dim ana As Integer = CInt(Consulta("select ID from Utilizadores where login = 'ana'"))
        ' Categories are given in the "level0 | level1 | level2" form, with empty levels left
        ' blank as in "Food |  | ".
        Movimento(#12/20/2024#, 1000D, 0D, "Salary |  | ", dono)
        Movimento(#1/5/2025#, 0D, 100D, "Food |  | ", dono)
        Movimento(#1/15/2025#, 0D, 50D, "Food |  | ", ana)
        Movimento(#2/3/2025#, 0D, 30D, "Home | Bills | Water", ana)
        ' The charts read the saved data, so the movements are saved before any chart opens.
        frmPrincipal.ContasSalvar.PerformClick()
    End Sub

    Private Sub Movimento(ByVal data As Date, ByVal credito As Decimal, ByVal debito As Decimal, ByVal categoria As String, ByVal utilizador As Integer)
        Dim linha As DSMovimentos.MovimentosRow = gConta.DS.Movimentos.NewMovimentosRow()
        linha.conta = gConta.codigo
        linha.data = data
        linha.descrição = categoria
        linha.credito = credito
        linha.debito = debito
        ' The last category whose text matches wins. With no match, tipo is left unset and the
        ' movement has no category.
        For Each t As DSMovimentos.TiposRow In gConta.DS.Tipos
            If t.categoria = categoria Then linha.tipo = t.ID
        Next
        ' The login column is set by name and holds the user's ID, not the login text.
        linha("login") = utilizador
        gConta.DS.Movimentos.AddMovimentosRow(linha)
    End Sub

    ''' <summary>Opens a chart from its menu item and returns its window.</summary>
    Private Function Abre(ByVal item As MenuItem) As frmGraficos
        ' The click shows the chart, and the loop keeps the last frmGraficos found among the open
        ' forms. If none is open, janela stays Nothing and Close throws, failing the test.
        item.PerformClick()
        Dim janela As frmGraficos = Nothing
        For Each f As Form In Application.OpenForms
            If TypeOf f Is frmGraficos Then janela = f
        Next
        ' The window is closed before it is returned, and callers then read its chart and dt from
        ' the closed window.
        janela.Close()
        Return janela
    End Function

    ''' <summary>The chart's columns as "label=value" (with the row's label for bars), row by row.</summary>
    Private Function Grelha(ByVal janela As frmGraficos) As String()
        ' MSChart counts rows and columns from 1. Setting Row and Column selects the point, so
        ' RowLabel and ColumnLabel then refer to it.
        Dim g As AxMSChart20Lib.AxMSChart = janela.grafico
        Dim celulas As New Collections.Generic.List(Of String)
        For l As Short = 1 To g.RowCount
            For c As Short = 1 To g.ColumnCount
                g.Row = l
                g.Column = c
                If g.chartType = MSChart20Lib.VtChChartType.VtChChartType2dBar Then
                    celulas.Add(g.RowLabel & "/" & g.ColumnLabel & "=" & g.Valor(l, c))
                Else
                    ' Non-bar charts are rounded to two places: Salary's 1000 of 1100 receipts is
                    ' 90.909…, which becomes 90.91.
                    celulas.Add(g.ColumnLabel & "=" & Math.Round(g.Valor(l, c), 2))
                End If
            Next
        Next
        Return celulas.ToArray()
    End Function

    <Test()> Public Sub CadaUmDosQuinzeGraficosAbreDoMenu()
        Dim folhas As New Collections.Generic.List(Of MenuItem)
        Dim junta As Action(Of Menu) = Nothing
        ' junta is declared as Nothing first so the lambda can call itself on submenus; only items
        ' with no children count as charts.
        junta = Sub(m)
                    For Each i As MenuItem In m.MenuItems
                        If i.MenuItems.Count = 0 Then folhas.Add(i) Else junta(i)
                    Next
                End Sub
        junta(frmPrincipal.menuGraficos)
        Assert.AreEqual(15, folhas.Count)
        Dim titulos As New Collections.Generic.HashSet(Of String)
        For Each folha As MenuItem In folhas
            Dim janela As frmGraficos = Abre(folha)
            Assert.IsTrue(janela.dt.Rows.Count > 0, folha.Text)
            ' The HashSet drops repeats, so a count of 15 shows every title and description pair
            ' is distinct.
            titulos.Add(janela.lblTitulo.Text & janela.lblDescricao.Text)
        Next
        Assert.AreEqual(15, titulos.Count, "each chart has its own title and description")
        Assert.AreEqual("", Abre(frmPrincipal.grafEvolucaoSaldoA).lblAviso.Text)
        MudarMovimentosAlterados(True)
        ' Once movements are marked as changed, the chart shows the warning that unsaved data is
        ' missing.
        Assert.AreEqual(recursos.GetString("frmGraficos.lblAviso.Text"), Abre(frmPrincipal.grafEvolucaoSaldoA).lblAviso.Text, "unsaved movements are not in the chart")
    End Sub

    <Test()> Public Sub MacaPorCategoriaEmPercentagens()
        Dim janela As frmGraficos = Abre(frmPrincipal.grfRecCategoriaR)
        Assert.AreEqual(MSChart20Lib.VtChChartType.VtChChartType2dPie, janela.grafico.chartType)
        Assert.AreEqual(2, janela.dt.Rows.Count)
        ' Receipts are the 100 opening credit with no category and the 1000 Salary credit:
        ' 100/1100 = 9.09% and 1000/1100 = 90.91%. AreEquivalent ignores order.
        CollectionAssert.AreEquivalent(New String() {Format(100D, "c") & " (9.09%)  - (none)=9.09", Format(1000D, "c") & " (90.91%)  - Salary=90.91"}, Grelha(janela))

        ' Expenses are Food 100 + 50 = 150 and Water 30: 150/180 = 83.33% and 30/180 = 16.67%,
        ' with the three levels joined by spaces.
        Assert.AreEqual(New String() {Format(150D, "c") & " (83.33%)  - Food=83.33", Format(30D, "c") & " (16.67%)  - Home Bills Water=16.67"}, Grelha(Abre(frmPrincipal.grafDespCategoriaD)))
    End Sub

    <Test()> Public Sub SomasComCentimosDepoisDeUmaSomaInteira()
        Movimento(#2/10/2025#, 0D, 40.25D, "Home | Bills | Water", CInt(Consulta("select ID from Utilizadores where login = 'ana'")))
        frmPrincipal.ContasSalvar.PerformClick()
        ' With 40.25 more on Water, it is 70.25 of 220.25 = 31.90%. The rounded value prints as
        ' 31.9, while the label keeps two places.
        Assert.AreEqual(New String() {Format(150D, "c") & " (68.10%)  - Food=68.1", Format(70.25D, "c") & " (31.90%)  - Home Bills Water=31.9"}, Grelha(Abre(frmPrincipal.grafDespCategoriaD)))
        ' February's balance is −30 − 40.25 = −70.25.
        Assert.Contains("2025-02/=-70.25", Grelha(Abre(frmPrincipal.grafEvolucaoSaldoM)))
    End Sub

    <Test()> Public Sub MacaPorUtilizador()
        ' The owner spent 100 and ana 50 + 30 = 80, so 100/180 = 55.56%.
        CollectionAssert.AreEquivalent(New String() {Format(100D, "c") & " (55.56%)  - owner=55.56", Format(80D, "c") & " (44.44%)  - ana=44.44"}, Grelha(Abre(frmPrincipal.grafDespUtilizador)))
    End Sub

    <Test()> Public Sub BarrasPorMesUmaLinhaPorPeriodoEUmaColunaPorCategoria()
        Dim janela As frmGraficos = Abre(frmPrincipal.grafEvolucaoCatMR)
        Assert.AreEqual(MSChart20Lib.VtChChartType.VtChChartType2dBar, janela.grafico.chartType)
        ' The four rows are December, January, February and the current month of the opening
        ' credit. The four columns are Salary, Food, Home Bills and (none).
        Assert.AreEqual(4, janela.grafico.RowCount)
        Assert.AreEqual(4, janela.grafico.ColumnCount)
        Dim celulas As New Collections.Generic.List(Of String)(Grelha(janela))
        Dim mes As String = Format(Today, "yyyy-MM")
        ' Monthly bars group on two levels ("Home Bills"), and a period with no movement in a
        ' category shows 0, as with Salary in January.
        For Each esperada As String In {"2024-12/Salary=1000", "2025-01/Food=150", "2025-02/Home Bills=30", mes & "/(none)=100", "2025-01/Salary=0"}
            Assert.Contains(esperada, celulas)
        Next
    End Sub

    <Test()> Public Sub BarrasPorAnoEPorUtilizador()
        Dim janela As frmGraficos = Abre(frmPrincipal.grafEvolucaoCatAD)
        Assert.AreEqual(3, janela.grafico.RowCount)
        Dim celulas As New Collections.Generic.List(Of String)(Grelha(janela))
        Assert.Contains("2024/Salary=1000", celulas)
        Assert.Contains("2025/Home Bills Water=30", celulas)

        celulas = New Collections.Generic.List(Of String)(Grelha(Abre(frmPrincipal.grafEvolucaoUtilA)))
        ' The user chart sums signed amounts: ana's debits of 50 and 30 give −80.
        Assert.Contains("2025/ana=-80", celulas)
        Assert.Contains("2025/owner=-100", celulas)
        Assert.Contains("2024/owner=1000", celulas)
    End Sub

    <Test()> Public Sub SaldoPorMesEAno()
        Dim mes As String = Format(Today, "yyyy-MM")
        ' Each period holds its net amount: 1000 in December, −100 − 50 = −150 in January, −30 in
        ' February, and the opening 100 in the current month.
        Assert.AreEqual(New String() {"2024-12/=1000", "2025-01/=-150", "2025-02/=-30", mes & "/=100"}, Grelha(Abre(frmPrincipal.grafEvolucaoSaldoM)))
        Assert.AreEqual(New String() {"2024/=1000", "2025/=-180", Today.Year & "/=100"}, Grelha(Abre(frmPrincipal.grafEvolucaoSaldoA)))
    End Sub

    <Test()> Public Sub FiltroAteUmDiaTemOsMovimentosDeTodoEsseDia()
        ' A movement at 15:30 on the same day as ana's 50 debit checks that an end date of 15
        ' January includes the whole day.
        Movimento(#1/15/2025 3:30:00 PM#, 0D, 7D, "Food |  | ", CInt(Consulta("select ID from Utilizadores where login = 'ana'")))
        frmPrincipal.ContasSalvar.PerformClick()
        frmPrincipal.btMore.PerformClick()
        frmPrincipal.dtInicio.Value = #1/15/2025#
        frmPrincipal.dtFim.Value = #1/15/2025#
        frmPrincipal.chkDatas.Checked = True
        Assert.AreEqual(New Object() {50D, 7D}, (From v As DataRowView In gConta.DVMovimentos Select v("debito")).ToArray())
        ' The monthly chart takes the grid's date filter: −(50 + 7) = −57.
        Assert.AreEqual(New String() {"2025-01/=-57"}, Grelha(Abre(frmPrincipal.grafEvolucaoSaldoM)))
    End Sub

    <Test()> Public Sub FiltrosDaGrelhaPassamParaOSqlEVazioDaGraficoVazio()
        frmPrincipal.btMore.PerformClick()
        frmPrincipal.dtInicio.Value = #1/1/2025#
        frmPrincipal.dtFim.Value = #1/31/2025#
        frmPrincipal.chkDatas.Checked = True
        ' With the grid limited to January 2025, the monthly chart has only January, at −150.
        Assert.AreEqual(New String() {"2025-01/=-150"}, Grelha(Abre(frmPrincipal.grafEvolucaoSaldoM)))

        ' Only ana ticked in the users filter (the list is sorted).
        frmUtilizador.tvUtilizadores.Nodes(1).Checked = False
        frmUtilizador.CriaQuery()
        ' Ticking the box applies the users filter that CriaQuery built, and the chart then takes
        ' it too: ana's January debit of 50 is 100%.
        frmPrincipal.chkUtilizadores.Checked = True
        Assert.AreEqual(New String() {Format(50D, "c") & " (100.00%)  - ana=100"}, Grelha(Abre(frmPrincipal.grafDespUtilizador)))

        ' Receipts by user: no movement matches, so the chart is empty.
        Dim janela As frmGraficos = Abre(frmPrincipal.grfRecUtilizador)
        ' An empty result leaves the chart with no columns, not a zero column.
        Assert.AreEqual(0, janela.dt.Rows.Count)
        Assert.AreEqual(0, janela.grafico.ColumnCount)
    End Sub
End Class
