' Backs the general-data panel, the user choice on the movements grid, the chart menu and the
' in-app purchase for frmMovimentos. The general-data buttons switch the form between edit and
' view mode. The nib and description boxes are bound to the first Contas row, and that table is
' refilled on cancel. Each chart handler follows one order: graficoWhere limits the query to the
' current account, the grid's RowFilter and, when valido is not set, the IDs visible in
' DVMovimentos; CarregaGrafico loads the query into a new frmGraficos table; FazGraficoMaca or
' FazGraficoBarra fills the chart from it; MostraGrafico shows it. The purchase handler calls the
' imported purchase control and, on success, stores the serial and hides the buying menu entries.
Imports ESELLERATECONTROL350Lib

Partial Friend Class frmMovimentos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' eventSender is used late-bound (Checked, Text), so it must be a menu item. The login goes
    ''' into the current cell and the user ID into the grid's GRID.ID column.
    ''' </summary>
    Public Sub menuUtilizadores_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim util As DSMovimentos.UtilizadoresRow
        ' caso esteja a fazer novo registo
        If eventSender.Checked Then
            ' A checked menu item returns at once, so neither the cell nor the ID column changes.
            Exit Sub
        End If
        ' caso o objectsender seja de limpar...
        If eventSender.Text.Equals(UT_LIMPAR) Then
            ' The grid's hidden GRID.ID column holds the user ID, here and below.
            grdMovimentos.Item(grdMovimentos.CurrentCell) = System.DBNull.Value
            ' por lista derrepente pode estar vazio e assim zero
            ' e um utilizador...
            grdMovimentos.Item(grdMovimentos.CurrentRowIndex, GRID.ID) = System.DBNull.Value
            ' The cleared row counts as changed, as a chosen user does below.
            IdModificado(gConta.DVMovimentos.Item(grdMovimentos.CurrentRowIndex).Item("ID"))
            ' Runs after IdModificado has flagged the row; both use the grid's CurrentRowIndex on
            ' DVMovimentos, so the grid and the view must list rows in the same order.
            MudarMovimentosAlterados(True)
            grdMovimentos.UnSelect(grdMovimentos.CurrentRowIndex)
        Else
            ' faz se a mudanca
            grdMovimentos.Item(grdMovimentos.CurrentCell) = eventSender.Text
            ' poe com um quando
            ' por lista derrepente pode estar vazio e assim zero
            ' e um utilizador...
            For Each util In gConta.DS.Utilizadores
                ' Scans every user. When several share the login, the last match sets the ID. When
                ' none match, GRID.ID keeps whatever it held before.
                If util.login = eventSender.text Then
                    grdMovimentos.Item(grdMovimentos.CurrentRowIndex, GRID.ID) = util.ID
                End If
            Next
            ' esta mudanca ao id da linha passa a estar modificado
            IdModificado(gConta.DVMovimentos.Item(grdMovimentos.CurrentRowIndex).Item("ID"))
            ' poe na DS de movimentos que foi modificada
            MudarMovimentosAlterados(True)
            ' deixa de estar marcada
            ' por causa do Fire_Conta que obriga a recarregar
            grdMovimentos.UnSelect(grdMovimentos.CurrentRowIndex)
        End If
    End Sub

    ''' <summary>
    ''' Binds txtNib and txtDescricao to the nib and descrição columns of the first Contas row, so
    ''' Contas must hold at least one row or Item(0) fails. It is called again after Contas is
    ''' refilled, because the old bindings point at row objects that were cleared.
    ''' </summary>
    Private Sub BindCampos()
        Dim bindText As System.Windows.Forms.Binding
        Dim bindDescricao As System.Windows.Forms.Binding
        ' Add binding objects
        bindText = New System.Windows.Forms.Binding("Text", gConta.DS.Contas.Item(0), "nib")
        bindDescricao = New System.Windows.Forms.Binding("Text", gConta.DS.Contas.Item(0), "descrição")
        ' limpa as binding existentes
        ' senao quando recarrega fica a dobrar
        ' e poe de novo
        txtNib.DataBindings.Clear()
        ' Clearing first matters because WinForms refuses a second binding on the same Text
        ' property of a control.
        txtNib.DataBindings.Add(bindText)
        txtDescricao.DataBindings.Clear()
        txtDescricao.DataBindings.Add(bindDescricao)
    End Sub

    ''' <summary>
    ''' With estado True the panel is in edit mode: accept, cancel and the fields are on, and the
    ''' modify button and pOpcoes are off. With False it is in view mode, where each of these is the
    ''' reverse.
    ''' </summary>
    Private Sub MudaDadosGerais(ByVal estado As Boolean)
        btDgAceitar.Enabled = estado
        btDgCancelar.Enabled = estado
        pnDadosGerais.Enabled = estado
        btDgModificar.Enabled = Not (estado)
        pOpcoes.Enabled = Not (estado)
        ' de acordo com o estado muda o accept e o cancel buton
        If estado = True Then
            ' Only entering edit mode assigns the form's Enter and Esc buttons; going back to view
            ' mode leaves them as they were.
            AcceptButton = btDgAceitar
            CancelButton = btDgCancelar
        End If
    End Sub

    ''' <summary>
    ''' Starts editing the account's general data; btDgAceitar or btDgCancelar ends it.
    ''' </summary>
    Private Sub btDgModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDgModificar.Click
        MudaDadosGerais(True)
    End Sub

    ''' <summary>
    ''' Saves the general data only when a description is present, then returns to view mode and
    ''' hands the same sender and arguments to ContasSalvar_Click.
    ''' </summary>
    Private Sub btDgAceitar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDgAceitar.Click
        ' tem que ter uma descricao
        If txtDescricao.Text.Equals("") Then
            MsgBox(recursos.GetString("frmMovimentos.DescricaoContaObrigatorio"), MsgBoxStyle.OkOnly)
            txtDescricao.Focus()
            ' Leaves before MudaDadosGerais and ContasSalvar_Click, so edit mode stays on and
            ' nothing is saved; text made only of spaces is not empty and passes.
            Exit Sub
        End If
        ' troca os campos
        MudaDadosGerais(False)
        ' guarda no bd
        ContasSalvar_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Drops unsaved edits by reloading Contas from the database through DAContas. It then rebinds
    ''' the text boxes to the new first row and returns to view mode.
    ''' </summary>
    Private Sub btDgCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDgCancelar.Click
        ' Clear comes before Fill so the table holds only the freshly read rows.
        gConta.DS.Contas.Clear()
        gConta.DAContas.Fill(gConta.DS.Contas)
        BindCampos()
        MudaDadosGerais(False)
    End Sub

    ''' <summary>
    ''' Same check as btDgAceitar, run on leaving the box: an empty description shows the message
    ''' and takes the focus back, without cancelling anything.
    ''' </summary>
    Private Sub txtDescricao_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescricao.Leave
        ' tem que ter uma descricao
        If txtDescricao.Text.Equals("") Then
            MsgBox(recursos.GetString("frmMovimentos.DescricaoContaObrigatorio"), MsgBoxStyle.OkOnly)
            txtDescricao.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Returns an extra SQL condition that restricts the chart to the movements currently in
    ''' DVMovimentos. It returns an empty string when valido is set or the view is empty. For view
    ''' IDs 4 and 9 the loop builds "4,9,", the last comma is cut, and the result is " and
    ''' movimentos.ID in (4,9)".
    ''' </summary>
    Private Function Codigos() As String
        Dim lista As String = ""
        ' isto so serve para ir buscar os ids
        ' se nao estah valido significa que deve ser
        ' seleccionado todos
        If Not valido Then
            With gConta.DVMovimentos
                ' para todos os items do dataview
                Dim i As Integer
                ' Each ID is added with a trailing comma. The leading space of the final text lets
                ' it follow the account condition directly.
                For i = 0 To .Count - 1
                    ' vai buscar o id do registo e adiciona uma virgula
                    lista = lista & .Item(i).Item("ID") & ","
                Next i
                ' caso a lista nao seja "" muda a ultima virgula para )" se nao estah vazio
                If Not lista = "" Then
                    ' remove a ultima virgula
                    lista = Mid(lista, 1, Len(lista) - 1)
                    lista = " and movimentos.ID in (" & lista & ")"
                Else
                    lista = ""
                End If
            End With
        End If
        Codigos = lista
    End Function

    ''' <summary>
    ''' Builds the WHERE clause shared by all chart queries: the account code first, then the grid's
    ''' RowFilter if any, then the ID list from Codigos. With codigo 5, no filter and IDs 4 and 9 it
    ''' gives "where (Movimentos.conta = 5 and movimentos.ID in (4,9))". It always ends in ")", so
    ''' callers can append "GROUP BY" with no space.
    ''' </summary>
    Private Function graficoWhere() As String
        Dim where As String
        Dim listaCodigos As String
        listaCodigos = Codigos()
        ' An empty RowFilter adds nothing; otherwise the filter text, written against the view's
        ' columns, is spliced into the SQL as it stands.
        If gConta.DVMovimentos.RowFilter.Equals("") Then
            where = "where (Movimentos.conta = " & CStr(gConta.codigo) & listaCodigos & ")"
        Else
            where = "where (Movimentos.conta = " & CStr(gConta.codigo) & " and " & gConta.DVMovimentos.RowFilter & listaCodigos & ")"
            ' The Movimentos table names its user column utilizador, as the joins below show, so
            ' each "login" in the clause is renamed. Replace works on the whole string, not only
            ' on the filter part.
            where = Replace(where, "login", "utilizador")
        End If
        graficoWhere = where
    End Function

    ''' <summary>
    ''' Runs qry over DbLigacao and loads the result into the data table of a new frmGraficos held
    ''' in frmGrafico. The chart builders and MostraGrafico read that form, so this must run first.
    ''' </summary>
    Private Sub CarregaGrafico(ByVal qry As String)
        Dim DA As OleDb.OleDbDataAdapter
        DA = New OleDb.OleDbDataAdapter(qry, DbLigacao)
        ' A new form is made for every chart, so the window of an earlier chart is not reused.
        frmGrafico = New frmGraficos
        frmGrafico.dt.Clear()
        frmGrafico.dt.Columns.Clear()
        ' Columns are cleared too, so the table takes the shape of this query. The builders rely
        ' on column 0, and column 1 for bars, holding the labels.
        DA.Fill(frmGrafico.dt)
    End Sub

    ''' <summary>
    ''' Sets the title and description labels and shows the form non-modally; call it after a
    ''' builder has filled the chart.
    ''' </summary>
    Private Sub MostraGrafico(ByVal titulo As String, ByVal descricao As String)
        frmGrafico.lblTitulo.Text = titulo
        frmGrafico.lblDescricao.Text = descricao
        frmGrafico.Show()
    End Sub

    ''' <summary>
    ''' Draws a 2D pie from frmGrafico.dt with one chart row and one column per table row. Each
    ''' slice is that row's share of the campo total, in percent. It is labelled with the amount,
    ''' the percentage and the name from column 0.
    ''' </summary>
    Private Sub FazGraficoMaca(ByVal campo As String)
        Dim nome As String
        Dim i As Short
        Dim dr As DataRow
        Dim total As Double
        Dim percentagem As Double
        Dim msg As Exception   '(usado no MsgBox da captura do erro do parâmetro campo)

        frmGrafico.grafico.chartType = MSChart20Lib.VtChChartType.VtChChartType2dPie
        frmGrafico.grafico.RowCount = 1
        frmGrafico.grafico.ColumnCount = frmGrafico.dt.Rows.Count

        frmGrafico.grafico.Row = 1
        ' safa se e titulo da linha data
        frmGrafico.grafico.RowLabel = ""
        i = 1
        ' faz primeiro o calculo da coluna total
        For Each dr In frmGrafico.dt.Rows
            ' The total is summed first because every percentage needs it. The queries feeding
            ' this pie keep only groups whose sum is above zero, so the total is positive. With
            ' amounts 30 and 70 the total is 100 and the slices get 30 and 70 percent.
            total = total + CDbl(dr(campo))
        Next dr
        For Each dr In frmGrafico.dt.Rows
            Try
                ' A value that campo cannot convert shows its message, and the loop still goes on
                ' to set the label and the slice.
                percentagem = CDbl(dr(campo)) / total * 100
            Catch msg
                MsgBox(msg.Message)
            End Try
            frmGrafico.grafico.Column = i
            ' o nome e dr(0)
            ' se estiver vazio coloca o nome do grafico a vazio
            If dr(0) Is DBNull.Value Then
                ' A null name, such as movements with no matching type or user from the LEFT JOIN,
                ' gets the localized empty-category text.
                nome = recursos.GetString("frmMovimentos.GraficoCatVazia")
            Else
                nome = Trim(dr.Item(0))
            End If
            ' For 30 of 100 the label is 30 in the culture's currency format, then the percentage
            ' with two decimals in brackets, then the name.
            frmGrafico.grafico.ColumnLabel = Format(dr(campo), "c") & " (" & Format(percentagem, "f") & "%)  - " & nome
            ' The slice value is the percentage, not the amount, so the pie's proportions match
            ' the labels.
            frmGrafico.grafico.DataGrid.SetData(1, i, percentagem, 0)
            i = i + 1
        Next dr
    End Sub

    ''' <summary>
    ''' Draws a 2D bar chart from frmGrafico.dt. Each distinct value of column 0, a period, becomes
    ''' a chart row, and each name in column 1 becomes a series column that ProcuraColuna finds or
    ''' adds. It depends on the queries' ORDER BY putting equal periods next to each other; a period
    ''' seen again after another one would open a second row.
    ''' </summary>
    Private Sub FazGraficoBarra(ByVal campo As String)
        Dim nome As String
        Dim i As Short
        Dim campoAgrupado As String
        Dim dr As DataRow
        Dim valor As Double
        Dim msg As Exception     '(usado no MsgBox da captura do erro do parâmetro campo)

        frmGrafico.grafico.chartType = MSChart20Lib.VtChChartType.VtChChartType2dBar
        ' Starts from an empty grid; rows and columns grow as the data is read.
        frmGrafico.grafico.RowCount = 0
        frmGrafico.grafico.ColumnCount = 0
        ' ira sobrepor as colunas
        ' como os valores passam a estar agrupados por mes e contas
        ' vai ver se a conta mudou
        ' se sim, passa para aa proxima linha
        ' e poe o titulo dela
        ' caso nao seja poe o simbolo por debaixo
        ' do dado anterior
        i = 1
        ' vai dar sempre na primeira column
        campoAgrupado = ""
        For Each dr In frmGrafico.dt.Rows
            Try
                valor = dr(campo)
            Catch msg
                MsgBox(msg.Message)
            End Try
            ' A new period opens the next chart row. For rows (2020, A, 5), (2020, B, 3), (2021,
            ' A, 7), row 1 is 2020, with A=5 in column 1 and B=3 in column 2. Row 2 is 2021, and
            ' A=7 goes into column 1 again because ProcuraColuna finds the A label.
            If Not CStr(dr(0)) = campoAgrupado Then
                frmGrafico.grafico.RowCount = i
                frmGrafico.grafico.Row = i
                ' o grafico e por conta
                ' asap a cont activa vem a vazio
                campoAgrupado = CStr(dr(0))
                ' i is the number of the next row to open, so RowCount always equals the number of
                ' rows opened so far.
                i = i + 1
            End If
            ' ve a descricao da linha
            ' se e vazio
            If dr(1) Is DBNull.Value Then
                nome = recursos.GetString("frmMovimentos.GraficoCatVazia")
            Else
                nome = Trim(dr(1))
            End If
            ' para ver se a coluna existe
            ProcuraColuna(nome)
            ' ProcuraColuna has just pointed Column at the series for nome, so the label writes
            ' land on the current Row and that column.
            frmGrafico.grafico.RowLabel = CStr(dr(0))
            frmGrafico.grafico.ColumnLabel = nome
            ' The value is written as text into the cell at the current Row and Column.
            frmGrafico.grafico.Data = CStr(valor)
        Next dr
    End Sub

    ''' <summary>
    ''' Points the chart's current Column at the column labelled campo, adding a new last column
    ''' when none matches. When nothing matches, the For loop ends with j one past ColumnCount: with
    ''' columns A and B and campo C, j is 3, so ColumnCount becomes 3 and Column is 3. On an empty
    ''' chart the loop does not run, and column 1 is created.
    ''' </summary>
    Private Sub ProcuraColuna(ByVal campo As String)
        Dim j As Short
        ' asap ele nao encontre
        j = 1
        ' Exit For leaves j and Column on the matching column, so nothing more is needed in that
        ' case.
        For j = 1 To frmGrafico.grafico.ColumnCount
            ' poe a pointar para depois verificar se encontrou
            frmGrafico.grafico.Column = j
            If frmGrafico.grafico.ColumnLabel.Equals(campo) Then
                Exit For
            End If
        Next j
        ' depois verifica se a coluna existe ou se temque ser criada
        If j > frmGrafico.grafico.ColumnCount Then
            ' The caller sets the new column's label right after this returns.
            frmGrafico.grafico.ColumnCount = j
            frmGrafico.grafico.Column = j
        End If
    End Sub

    ''' <summary>
    ''' Pie of credit totals per first two type levels for the filtered movements; the HAVING leaves
    ''' out groups with no credit.
    ''' </summary>
    Private Sub grfRecCategoriaR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grfRecCategoriaR.Click
        Dim qry As String
        Dim where As String
        where = graficoWhere()
        ' The steps must run in this order: the WHERE is built, the query is loaded into a new
        ' chart form, the pie is drawn, and then the form is shown.
        qry = "SELECT  Tipos.nivel0 + ' ' + Tipos.nivel1 as niveis, Sum(Movimentos.credito) AS SumCredito FROM Movimentos LEFT JOIN Tipos ON Movimentos.tipo = Tipos.ID " & where & "GROUP BY Tipos.nivel0 + ' ' + Tipos.nivel1 HAVING (((Sum(Movimentos.credito))>0));"
        CarregaGrafico(qry)
        FazGraficoMaca("SumCredito")

        MostraGrafico(recursos.GetString("frmMovimentos.grfRecCategoriaRTit"), recursos.GetString("frmMovimentos.grfRecCategoriaRDesc"))
    End Sub

    Private Sub grfRecCategoriaD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grfRecCategoriaD.Click
        Dim qry As String
        Dim where As String
        where = graficoWhere()
        ' Same as the two-level credit pie with nivel2 added to the grouping, which gives finer
        ' slices.
        qry = "SELECT  Tipos.nivel0 + ' ' + Tipos.nivel1 + ' ' + Tipos.nivel2 as nivel, Sum(Movimentos.credito) AS SumCredito FROM Movimentos LEFT JOIN Tipos ON Movimentos.tipo = Tipos.ID " & where & "GROUP BY Tipos.nivel0 + ' ' + Tipos.nivel1 + ' ' + Tipos.nivel2 HAVING (((Sum(Movimentos.credito))>0));"
        CarregaGrafico(qry)
        FazGraficoMaca("SumCredito")
        MostraGrafico(recursos.GetString("frmMovimentos.grfRecCategoriaDTit"), recursos.GetString("frmMovimentos.grfRecCategoriaDDesc"))
    End Sub

    ''' <summary>
    ''' Debit counterpart of the two-level credit pie; it sums debito and keeps only groups with
    ''' debit above zero.
    ''' </summary>
    Private Sub grafDespCategoriaR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grafDespCategoriaR.Click
        Dim qry As String
        Dim where As String
        where = graficoWhere()
        qry = "SELECT  Tipos.nivel0 + ' ' + Tipos.nivel1 as niveis, Sum(Movimentos.debito) AS SumDebito FROM Movimentos LEFT JOIN Tipos ON Movimentos.tipo = Tipos.ID " & where & "GROUP BY Tipos.nivel0 + ' ' + Tipos.nivel1  HAVING (((Sum(Movimentos.debito))>0));"
        CarregaGrafico(qry)
        FazGraficoMaca("SumDebito")
        MostraGrafico(recursos.GetString("frmMovimentos.grafDespCategoriaRTit"), recursos.GetString("frmMovimentos.grafDespCategoriaRDesc"))
    End Sub

    ''' <summary>
    ''' Debit pie grouped by all three type levels.
    ''' </summary>
    Private Sub grafDespCategoriaD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grafDespCategoriaD.Click
        Dim qry As String
        Dim where As String
        where = graficoWhere()
        qry = "SELECT Tipos.nivel0 + ' ' + Tipos.nivel1 + ' ' + Tipos.nivel2 as nivel, Sum(Movimentos.debito) AS SumDebito FROM Movimentos LEFT JOIN Tipos ON Movimentos.tipo = Tipos.ID " & where & "GROUP BY Tipos.nivel0 + ' ' + Tipos.nivel1 + ' ' + Tipos.nivel2  HAVING (((Sum(Movimentos.debito))>0));"
        CarregaGrafico(qry)
        FazGraficoMaca("SumDebito")
        MostraGrafico(recursos.GetString("frmMovimentos.grafDespCategoriaDTit"), recursos.GetString("frmMovimentos.grafDespCategoriaDDesc"))
    End Sub

    ''' <summary>
    ''' Credit pie grouped by the login of the user on each movement; movements whose user is not in
    ''' Utilizadores group under a null login.
    ''' </summary>
    Private Sub grfRecUtilizador_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grfRecUtilizador.Click
        Dim qry As String
        Dim where As String
        where = graficoWhere()
        qry = "SELECT  Utilizadores.login, Sum(Movimentos.credito) AS SumCredito FROM Movimentos LEFT JOIN Utilizadores ON Movimentos.utilizador = Utilizadores.ID " & where & "GROUP BY Utilizadores.login HAVING (((Sum(Movimentos.credito))>0));"
        CarregaGrafico(qry)
        FazGraficoMaca("SumCredito")
        MostraGrafico(recursos.GetString("frmMovimentos.grfRecUtilizadorTit"), recursos.GetString("frmMovimentos.grfRecUtilizadorDesc"))
    End Sub

    ''' <summary>
    ''' Debit pie per user login, built the same way as the credit one.
    ''' </summary>
    Private Sub grafDespUtilizador_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grafDespUtilizador.Click
        Dim qry As String
        Dim where As String
        where = graficoWhere()
        qry = "SELECT  Utilizadores.login, Sum(Movimentos.debito) AS SumDebito FROM Movimentos LEFT JOIN Utilizadores ON Movimentos.utilizador = Utilizadores.ID " & where & "GROUP BY Utilizadores.login HAVING (((Sum(Movimentos.debito))>0));"
        CarregaGrafico(qry)
        FazGraficoMaca("SumDebito")
        MostraGrafico(recursos.GetString("frmMovimentos.grafDespUtilizadorTit"), recursos.GetString("frmMovimentos.grafDespUtilizadorDesc"))
    End Sub

    ''' <summary>
    ''' Monthly bars per nivel1 only, with each month a chart row and each nivel1 a series. The
    ''' value is the absolute difference of credit and debit, so credit 100 against debit 150 shows
    ''' a bar of 50.
    ''' </summary>
    Private Sub grafEvolucaoCatM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grafEvolucaoCatM.Click
        Dim qry As String
        Dim where As String
        where = graficoWhere()
        ' pelo mes e nivel 1
        qry = "SELECT  Format(Movimentos.Data,'yyyy-mm') as AnoData,Tipos.nivel1, ABS(Sum(Movimentos.credito) - Sum(Movimentos.debito)) AS SumTotal FROM Movimentos LEFT JOIN Tipos ON Movimentos.tipo = Tipos.ID " & where & "GROUP BY Format(Movimentos.Data,'yyyy-mm'),Tipos.nivel1 ORDER BY Format(Movimentos.Data,'yyyy-mm'),Tipos.nivel1;"
        CarregaGrafico(qry)
        FazGraficoBarra("SumTotal")
        MostraGrafico(recursos.GetString("frmMovimentos.grafEvolucaoCatMTit"), recursos.GetString("frmMovimentos.grafEvolucaoCatMDesc"))
    End Sub

    ''' <summary>
    ''' Yearly bars per first two type levels, with the same absolute credit-minus-debit value.
    ''' </summary>
    Private Sub grafEvolucaoCatAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grafEvolucaoCatAR.Click
        Dim qry As String
        Dim where As String
        where = graficoWhere()
        ' Para cada um dá ano dá todos
        qry = "SELECT  year(Movimentos.Data) as AnoData,Tipos.nivel0 + ' ' + Tipos.nivel1 as niveis, ABS(Sum(Movimentos.credito) - Sum(Movimentos.debito)) AS SumTotal FROM Movimentos LEFT JOIN Tipos ON Movimentos.tipo = Tipos.ID " & where & "GROUP BY year(Movimentos.Data),Tipos.nivel0 + ' ' + Tipos.nivel1 ORDER BY year(Movimentos.Data),Tipos.nivel0 + ' ' + Tipos.nivel1;"
        CarregaGrafico(qry)
        FazGraficoBarra("SumTotal")
        MostraGrafico(recursos.GetString("frmMovimentos.grafEvolucaoCatARTit"), recursos.GetString("frmMovimentos.grafEvolucaoCatARDesc"))
    End Sub

    ''' <summary>
    ''' Yearly bars per all three type levels, with the absolute net value.
    ''' </summary>
    Private Sub grafEvolucaoCatAD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grafEvolucaoCatAD.Click
        Dim qry As String
        Dim where As String
        where = graficoWhere()
        qry = "SELECT  year(Movimentos.Data) as AnoData,Tipos.nivel0 + ' ' + Tipos.nivel1  + ' ' + Tipos.nivel2 as niveis, ABS(Sum(Movimentos.credito) - Sum(Movimentos.debito)) AS SumTotal FROM Movimentos LEFT JOIN Tipos ON Movimentos.tipo = Tipos.ID " & where & "GROUP BY year(Movimentos.Data),Tipos.nivel0 + ' ' + Tipos.nivel1  + ' ' + Tipos.nivel2 ORDER BY year(Movimentos.Data),Tipos.nivel0 + ' ' + Tipos.nivel1  + ' ' + Tipos.nivel2;"
        CarregaGrafico(qry)
        FazGraficoBarra("SumTotal")
        MostraGrafico(recursos.GetString("frmMovimentos.grafEvolucaoCatADTit"), recursos.GetString("frmMovimentos.grafEvolucaoCatADDesc"))
    End Sub

    ''' <summary>
    ''' Monthly bars per first two type levels, with the absolute net value.
    ''' </summary>
    Private Sub grafEvolucaoCatMR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grafEvolucaoCatMR.Click
        Dim qry As String
        Dim where As String
        where = graficoWhere()
        qry = "SELECT  Format(Movimentos.Data,'yyyy-mm') as AnoData,Tipos.nivel0 + ' ' + Tipos.nivel1 as niveis, ABS(Sum(Movimentos.credito) - Sum(Movimentos.debito)) AS SumTotal FROM Movimentos LEFT JOIN Tipos ON Movimentos.tipo = Tipos.ID " & where & "GROUP BY Format(Movimentos.Data,'yyyy-mm'),Tipos.nivel0 + ' ' + Tipos.nivel1  ORDER BY Format(Movimentos.Data,'yyyy-mm'),Tipos.nivel0 + ' ' + Tipos.nivel1;"
        CarregaGrafico(qry)
        FazGraficoBarra("SumTotal")
        MostraGrafico(recursos.GetString("frmMovimentos.grafEvolucaoCatMRTit"), recursos.GetString("frmMovimentos.grafEvolucaoCatMRDesc"))
    End Sub

    ''' <summary>
    ''' Monthly bars per all three type levels, with the absolute net value.
    ''' </summary>
    Private Sub grafEvolucaoCatMD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grafEvolucaoCatMD.Click
        Dim qry As String
        Dim where As String
        where = graficoWhere()
        qry = "SELECT  Format(Movimentos.Data,'yyyy-mm') as AnoData,Tipos.nivel0 + ' ' + Tipos.nivel1 + ' ' + Tipos.nivel2 as niveis, ABS(Sum(Movimentos.credito) - Sum(Movimentos.debito)) AS SumTotal FROM Movimentos LEFT JOIN Tipos ON Movimentos.tipo = Tipos.ID " & where & "GROUP BY Format(Movimentos.Data,'yyyy-mm'),Tipos.nivel0 + ' ' + Tipos.nivel1 + ' ' + Tipos.nivel2 ORDER BY Format(Movimentos.Data,'yyyy-mm'),Tipos.nivel0 + ' ' + Tipos.nivel1 + ' ' + Tipos.nivel2;"
        CarregaGrafico(qry)
        FazGraficoBarra("SumTotal")
        MostraGrafico(recursos.GetString("frmMovimentos.grafEvolucaoCatMDTit"), recursos.GetString("frmMovimentos.grafEvolucaoCatMDDesc"))

    End Sub

    ''' <summary>
    ''' Yearly bars per user login. Unlike the category charts, the net total is not made absolute,
    ''' so a year with more debit than credit gives a negative value.
    ''' </summary>
    Private Sub grafEvolucaoUtilA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grafEvolucaoUtilA.Click
        Dim qry As String
        Dim where As String
        where = graficoWhere()
        qry = "SELECT  Format(Movimentos.Data,'yyyy') as AnoData,Login, Sum(Movimentos.credito) - Sum(Movimentos.debito) AS SumTotal FROM Movimentos LEFT JOIN Utilizadores ON Movimentos.utilizador = Utilizadores.ID " & where & "GROUP BY Format(Movimentos.Data,'yyyy'),Login ORDER BY Format(Movimentos.Data,'yyyy'),Login;"
        CarregaGrafico(qry)
        FazGraficoBarra("SumTotal")
        MostraGrafico(recursos.GetString("frmMovimentos.grafEvolucaoUtilATit"), recursos.GetString("frmMovimentos.grafEvolucaoUtilADesc"))
    End Sub

    ''' <summary>
    ''' Monthly counterpart of the yearly per-user chart, which also keeps the sign.
    ''' </summary>
    Private Sub grafEvolucaoUtilM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grafEvolucaoUtilM.Click
        Dim qry As String
        Dim where As String
        where = graficoWhere()
        qry = "SELECT  Format(Movimentos.Data,'yyyy-mm') as AnoData,Login, Sum(Movimentos.credito) - Sum(Movimentos.debito) AS SumTotal FROM Movimentos LEFT JOIN Utilizadores ON Movimentos.utilizador = Utilizadores.ID " & where & "GROUP BY Format(Movimentos.Data,'yyyy-mm'),Login ORDER BY Format(Movimentos.Data,'yyyy-mm'),Login;"
        CarregaGrafico(qry)
        FazGraficoBarra("SumTotal")
        MostraGrafico(recursos.GetString("frmMovimentos.grafEvolucaoUtilMTit"), recursos.GetString("frmMovimentos.grafEvolucaoUtilMDesc"))

    End Sub

    ''' <summary>
    ''' Yearly net balance for the filtered movements. The constant ' ' second column gives every
    ''' row the same name, which Trim makes empty. ProcuraColuna creates column 1 for it once and
    ''' finds it again for each later year, so the chart has a single series with one bar per year.
    ''' </summary>
    Private Sub grafEvolucaoSaldoA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grafEvolucaoSaldoA.Click
        Dim qry As String
        Dim where As String
        where = graficoWhere()
        qry = "SELECT  Format(Movimentos.Data,'yyyy') as AnoData,' ' as niveis, Sum(Movimentos.credito) - Sum(Movimentos.debito) AS SumTotal FROM Movimentos  " & where & "GROUP BY Format(Movimentos.Data,'yyyy'),' '  ORDER BY Format(Movimentos.Data,'yyyy'),' ' ;"
        CarregaGrafico(qry)
        FazGraficoBarra("SumTotal")
        MostraGrafico(recursos.GetString("frmMovimentos.grafEvolucaoSaldoATit"), recursos.GetString("frmMovimentos.grafEvolucaoSaldoADesc"))
    End Sub

    ''' <summary>
    ''' Monthly net balance, built the same way as the yearly one, with one bar per month.
    ''' </summary>
    Private Sub grafEvolucaoSaldoM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grafEvolucaoSaldoM.Click
        Dim qry As String
        Dim where As String
        where = graficoWhere()
        qry = "SELECT  Format(Movimentos.Data,'yyyy-mm') as AnoData,' ' as niveis, Sum(Movimentos.credito) - Sum(Movimentos.debito) AS SumTotal FROM Movimentos  " & where & "GROUP BY Format(Movimentos.Data,'yyyy-mm'),' '  ORDER BY Format(Movimentos.Data,'yyyy-mm'),' ' ;"
        CarregaGrafico(qry)
        FazGraficoBarra("SumTotal")
        MostraGrafico(recursos.GetString("frmMovimentos.grafEvolucaoSaldoMTit"), recursos.GetString("frmMovimentos.grafEvolucaoSaldoMDesc"))
    End Sub

    ''' <summary>
    ''' Runs the purchase through the late-bound purchase control and acts on its return code. Each
    ''' listed negative code shows the localized message keyed "esell" plus that code, 0 registers
    ''' the program, and any other value ends with no message.
    ''' </summary>
    Private Sub AjudaComprar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AjudaComprar.Click
        Dim Obj As eSeller

        'ID da loja deve-se manter.
        Obj = CreateObject("eSellerateControl.350")

        ' The Purchase arguments are fixed text and empty values; the return code is kept in c.
        Dim c As Integer = Obj.Purchase("PUBLISHER_ID", "ESELLER_ID", "", "http://www.vendor.example/softbanking", _
            "", "", 0, "", "", "", "", "")

        Select Case c
            Case -3
                MsgBox(recursos.GetString("esell-3"), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, recursos.GetString("esellErro"))
            Case -2
                MsgBox(recursos.GetString("esell-2"), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, recursos.GetString("esellErro"))
            Case -1
                MsgBox(recursos.GetString("esell-1"), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, recursos.GetString("esellErro"))

            ' From here each message's button result is stored back in c, but c is not read again
            ' after the Select.
            Case -25000
                '<div>eseller Error. [NS_E_PURCHASED_PKG_EXPIRED]</div>
                c = MsgBox(recursos.GetString("esell-25000"), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, recursos.GetString("esellErro"))
            Case -25001
                '<div>eseller Error. [NS_E_PUB_UNKNOWN]</div> :Or invalid publisher id
                c = MsgBox(recursos.GetString("esell-25001"), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, recursos.GetString("esellErro"))
            Case -25002
                '<div>eseller Error. [NS_E_STORE_UNKNOWN]</div> : Or invalid eSeller ID
                c = MsgBox(recursos.GetString("esell-25002"), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, recursos.GetString("esellErro"))
            Case -25003
                '<div>eseller Error. [NS_E_PKG_UNKNOWN]</div> : Or invalid product id
                c = MsgBox(recursos.GetString("esell-25003"), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, recursos.GetString("esellErro"))
            Case -25004
                '<div>eseller Error. [NS_E_PKG_INACTIVE]</div> : Or product has expired
                c = MsgBox(recursos.GetString("esell-25004"), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, recursos.GetString("esellErro"))
            Case -25005
                '<div>eseller Error. [NS_E_PAYMENT_FAILED]</div>  :Or could not be processed
                c = MsgBox(recursos.GetString("esell-25005"), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, recursos.GetString("esellErro"))
            Case -25009
                '<div>eseller Error. [error_code]</div>
                c = MsgBox(recursos.GetString("esell-25009"), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, recursos.GetString("esellErro"))
            Case 0

                ' Reads the serial count, then the serial at that position, and uses it both in
                ' the settings and in numeroSerie.
                Dim l As Long = Obj.GetSerialNumberCount()
                Dim serial As String = Obj.GetSerialNumber(l)

                ' SaveSetting writes under the current user's Visual Basic program settings, where
                ' the second argument is only a section name under the given application name.
                SaveSetting("SoftBanking", "HKEY_LOCAL_MACHINE\Software\", "SerialNumber", serial)
                numeroSerie = serial
                ' Once the program is registered, the buy and register menu entries and their
                ' separator are hidden.
                AjudaComprar.Visible = False
                Me.ajudaRegistar.Visible = False
                ajudaSep.Visible = False
                Dim msgCorrecto As String = recursos.GetString("frmRegister.SoftwareRegistado1") + ControlChars.NewLine + recursos.GetString("frmRegister.SoftwareRegistado2")
                MsgBox(msgCorrecto)

        End Select
        ' Drops the reference to the control whether the purchase succeeded or not.
        Obj = Nothing
    End Sub
End Class
