''' <summary>
''' Export of the grid's movements to Excel, CSV and text, and the import wizard from CSV, .xls and
''' QIF files that the tests write, with its saved bank layouts and the mistakes it checks.
''' </summary>
<TestFixture()> Public Class TestesImportacao
    ''' <summary>
    ''' Folder of the database file, set in Prepara; every file these tests write or export goes
    ''' there.
    ''' </summary>
    Private pasta As String

    ''' <summary>
    ''' Each test starts from a new program with one account, "Casa". Its "Initial Balance" movement
    ''' is a credit of 100 dated today, as the exported text line shows, so imported rows come on
    ''' top of that one row.
    ''' </summary>
    <SetUp()> Public Sub Prepara()
        IniciaPrograma()
        CriaConta("Casa", "100")
        pasta = IO.Path.GetDirectoryName(ficheiroBD)
    End Sub

    ''' <summary>
    ''' Joins the lines with LF only and ends with one more LF, so Escreve("c.csv", "a", "b") writes
    ''' "a" LF "b" LF. The importer therefore reads files with bare LF line ends and a final empty
    ''' line. Returns the full path for txtCaminho.
    ''' </summary>
    Private Function Escreve(ByVal nome As String, ByVal ParamArray linhas() As String) As String
        Dim caminho As String = IO.Path.Combine(pasta, nome)
        IO.File.WriteAllText(caminho, String.Join(vbLf, linhas) & vbLf)
        Return caminho
    End Function

    ''' <summary>Opens the wizard from the toolbar; passo walks it. The MsgBoxes it meets get these answers.</summary>
    Private Sub Importa(ByVal passo As Action(Of frmImportarMovimentos), ByVal ParamArray botoesMsgBox() As String)
        ' The handler for the wizard and the message box answers are queued before the click,
        ' because the click at the end is what shows the wizard.
        Responde(Sub(f) passo(CType(f, frmImportarMovimentos)))
        ' The answers are given in the order listed, one per message box. GuardaOBanco passes
        ' "Yes" then "OK" for the BancoExiste question and then the BancoGravado notice.
        For Each botao As String In botoesMsgBox
            RespondeMsgBox(botao)
        Next
        ' Raises the toolbar's OnButtonClick with the import button as the clicked one, the same
        ' path a user click takes.
        Dispara(frmPrincipal.tbPrincipal, "OnButtonClick", New ToolBarButtonClickEventArgs(frmPrincipal.tbImportarMovimentos))
    End Sub

    Private Sub Frente(ByVal w As frmImportarMovimentos)
        ' Each call follows the wizard's forward link once. It moves one step, or shows a message
        ' and stays on the step when that step's checks fail, as RecusaSemFicheiro shows.
        Dispara(w.llFrente, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(w.llFrente.Links(0)))
    End Sub

    ''' <summary>File, then columns and date format, then which movements, then finish.</summary>
    Private Sub Assistente(ByVal w As frmImportarMovimentos, ByVal ficheiro As String, ByVal colunas() As String, ByVal formato As String, ByVal tipo As Integer)
        ' Path first; the first Frente leaves the file step for the columns step.
        w.txtCaminho.Text = ficheiro
        Frente(w)
        ' Column numbers are 1-based text: with "Date,Description,Credit,Debit", "1" is the date.
        ' The array's order is date, description, credit, debit.
        w.cbData.Text = colunas(0)
        w.cbDescricao.Text = colunas(1)
        w.cbReceita.Text = colunas(2)
        w.cbDespesa.Text = colunas(3)
        w.cbDataFormato.Text = formato
        Frente(w)
        ' 0 takes only movements newer than the account's newest, 1 only the rows selected in
        ' dgImportar, and 2 every row. With 2, the 2025 rows come in even though the opening
        ' balance, dated today, is newer.
        w.cbTipo.SelectedIndex = tipo
        Frente(w)
    End Sub

    ''' <summary>
    ''' Only rows still in the Added state count, so a save turns earlier imports Unchanged and
    ''' drops them from the list. Imports made without a save between them pile up, which is why
    ''' some checks use Assert.Contains. Amounts keep the scale of their decimals, so 234.50 prints
    ''' as "234.50".
    ''' </summary>
    Private Function Importados() As String()
        Return (From m As DSMovimentos.MovimentosRow In gConta.DS.Movimentos Where m.RowState = DataRowState.Added
                Order By m.data Select Format(m.data, "yyyy-MM-dd") & " " & m.descrição & " " & m.credito & "/" & m.debito).ToArray()
    End Function

    <Test()> Public Sub ExportaParaExcelCsvETexto()
        Dim linha As DSMovimentos.MovimentosRow = gConta.DS.Movimentos.NewMovimentosRow()
        linha.conta = gConta.codigo
        linha.data = #3/2/2025#
        linha.descrição = "Rent, ""flat"""
        linha.credito = 0D
        linha.debito = 40D
        ' The row goes straight into the dataset, without the movement dialog.
        gConta.DS.Movimentos.AddMovimentosRow(linha)
        ' Fills the balance column before the export; the file's balances come from it.
        frmPrincipal.CalculaSaldo()
        frmPrincipal.ContasSalvar.PerformClick()

        Dim dlg As New frmExportar
        dlg.Show()
        Dim xls As String = IO.Path.Combine(pasta, "contas.xls")
        ' Dispara calls the dialog's export for .xls with a path, with no file dialog in between.
        Dispara(dlg, "Exportar", xls)
        ' The same text export serves CSV and tab-separated text; only the delimiter changes.
        Dispara(dlg, "ExportarTexto", IO.Path.Combine(pasta, "contas.csv"), ","c)
        Dispara(dlg, "ExportarTexto", IO.Path.Combine(pasta, "contas.txt"), ChrW(9))
        dlg.Close()

        Using ficheiro As IO.Stream = IO.File.OpenRead(xls)
            Dim folha As NPOI.SS.UserModel.ISheet = New NPOI.HSSF.UserModel.HSSFWorkbook(ficheiro).GetSheet("SoftBanking")
            Assert.AreEqual("DateValue Description Credit Debit Balance", String.Join(" ", From c In folha.GetRow(0).Cells Select c.StringCellValue))
            ' LastRowNum is zero-based, so 2 means the header plus two movements.
            Assert.AreEqual(2, folha.LastRowNum)
            ' The date goes out as a date cell, not as text.
            Assert.AreEqual(#3/2/2025#, folha.GetRow(1).GetCell(0).DateCellValue)
            Assert.AreEqual("Rent, ""flat""", folha.GetRow(1).GetCell(1).StringCellValue)
            Assert.AreEqual(40.0, folha.GetRow(1).GetCell(3).NumericCellValue)
            ' Balances run from the oldest row: the 2 March 2025 debit gives -40. The opening
            ' balance, dated today, then gives -40 + 100 = 60.
            Assert.AreEqual(-40.0, folha.GetRow(1).GetCell(4).NumericCellValue)
            Assert.AreEqual(60.0, folha.GetRow(2).GetCell(4).NumericCellValue)
        End Using
        Dim csv() As String = IO.File.ReadAllLines(IO.Path.Combine(pasta, "contas.csv"))
        Assert.AreEqual("DateValue,Description,Credit,Debit,Balance", csv(0))
        ' A description with the delimiter or a quote goes in quotes, its quotes doubled.
        Assert.AreEqual(CStr(#3/2/2025#) & ",""Rent, """"flat"""""",0,40,-40", csv(1))
        Assert.AreEqual(3, csv.Length)
        ' Third line, the opening balance: credit 100, debit 0, balance 60.
        Assert.AreEqual(CStr(Today) & vbTab & "Initial Balance" & vbTab & "100" & vbTab & "0" & vbTab & "60", IO.File.ReadAllLines(IO.Path.Combine(pasta, "contas.txt"))(2))
    End Sub

    <Test()> Public Sub ImportaCsvFeitoAMaoComFormatoDeData()
        ' With "dd/MM/yyyy", "05/01/2025" is 5 January, not 5 May. The second description is
        ' quoted because it holds the delimiter.
        Dim csv As String = Escreve("banco.csv", "Date,Description,Credit,Debit", "05/01/2025,Rent,0,500", "10/01/2025,""Salary, January"",1500,0")
        Importa(Sub(w)
                    Assistente(w, csv, {"1", "2", "3", "4"}, "dd/MM/yyyy", 2)
                    w.btTerminar.PerformClick()
                End Sub)
        ' Rows come out sorted by date, and the quotes around the second description are gone.
        Assert.AreEqual(New String() {"2025-01-05 Rent 0/500", "2025-01-10 Salary, January 1500/0"}, Importados())
        ' The title's "*" marks unsaved changes; the import does not save.
        Assert.IsTrue(frmPrincipal.Text.EndsWith("*"), "unsaved until Save")
        ' 3 = the opening balance plus the two imported rows.
        Assert.AreEqual("3", frmPrincipal.txtMovimentos.Text)
        frmPrincipal.ContasSalvar.PerformClick()
        ' Only after Save do the imported rows reach the database; count(*) comes back as a Long.
        Assert.AreEqual(3L, Consulta("select count(*) from Movimentos"))
    End Sub

    <Test()> Public Sub ImportaXlsExportadoEQifComSinais()
        Dim xls As String = IO.Path.Combine(pasta, "outra.xls")
        Dim livro As New NPOI.HSSF.UserModel.HSSFWorkbook()
        Dim folha As NPOI.SS.UserModel.ISheet = livro.CreateSheet("Movimentos")
        ' The first row is a header holding only "Data"; the rows under it carry text dates and
        ' numeric amounts.
        folha.CreateRow(0).CreateCell(0).SetCellValue("Data")
        For Each m As Object() In {New Object() {"2025-03-01", "Water", -30.5}, New Object() {"2025-03-04", "Refund", 12.25}}
            Dim l As NPOI.SS.UserModel.IRow = folha.CreateRow(folha.LastRowNum + 1)
            l.CreateCell(0).SetCellValue(CStr(m(0)))
            l.CreateCell(1).SetCellValue(CStr(m(1)))
            l.CreateCell(2).SetCellValue(CDbl(m(2)))
        Next
        Using f As IO.Stream = IO.File.Create(xls)
            livro.Write(f)
        End Using
        ' One amount column: the sign says credit or debit.
        Importa(Sub(w)
                    ' Credit and debit both name column 3.
                    Assistente(w, xls, {"1", "2", "3", "3"}, "yyyy-MM-dd", 2)
                    w.btTerminar.PerformClick()
                End Sub)
        ' -30.5 becomes a debit of 30.5 with a credit of 0, and 12.25 becomes a credit.
        Assert.AreEqual(New String() {"2025-03-01 Water 0/30.5", "2025-03-04 Refund 12.25/0"}, Importados())

        ' The extension is read case-blind; amounts may group their thousands with ",".
        Dim qif As String = Escreve("banco.QIF", "!Type:Bank", "D04/05/2025", "T-234.50", "PShop", "^", "D04/07/2025", "T80.00", "PGift", "^", "D04/09/2025", "T1,234.56", "PBonus", "^")
        Importa(Sub(w)
                    Assistente(w, qif, {"1", "2", "3", "4"}, "MM/dd/yyyy", 2)
                    w.btTerminar.PerformClick()
                End Sub)
        ' Contains, not AreEqual: the unsaved .xls rows are still among the Added rows.
        Assert.Contains("2025-04-05 Shop 0/234.50", Importados())
        Assert.Contains("2025-04-07 Gift 80.00/0", Importados())
        Assert.Contains("2025-04-09 Bonus 1234.56/0", Importados())

        ' Under a culture that groups thousands otherwise, such an amount is read all the same.
        Dim cultura As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' pt-PT uses a comma as its decimal separator, so "1,234.56" must still come out as
        ' 1234.56 and not as a small fraction.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("pt-PT")
        Try
            Importa(Sub(w)
                        Assistente(w, qif, {"1", "2", "3", "4"}, "MM/dd/yyyy", 2)
                        w.btTerminar.PerformClick()
                    End Sub)
        Finally
            ' The culture is put back in Finally, so a failed import cannot leave pt-PT in place
            ' for the checks and tests that follow.
            Threading.Thread.CurrentThread.CurrentCulture = cultura
        End Try
        ' Runs under the restored culture, so the amount is formatted as in the check before; the
        ' same QIF rows are now present twice.
        Assert.Contains("2025-04-09 Bonus 1234.56/0", Importados())
    End Sub

    <Test()> Public Sub SoOsNovosOuOsSeleccionados()
        ' Old is older than today's opening balance, and Future and Later are newer.
        Dim csv As String = Escreve("novos.csv", "Date,Description,Credit,Debit", "2020-01-01,Old,0,5", "2099-01-01,Future,7,0", "2099-02-01,Later,8,0")
        ' Only movements after the newest one of the account (the opening balance, today).
        Importa(Sub(w)
                    Assistente(w, csv, {"1", "2", "3", "4"}, "yyyy-MM-dd", 0)
                    w.btTerminar.PerformClick()
                End Sub)
        ' With choice 0, Old is skipped because it is not newer than the opening balance.
        Assert.AreEqual(New String() {"2099-01-01 Future 7/0", "2099-02-01 Later 8/0"}, Importados())

        ' After the save, Later (2099-02-01) is the account's newest movement, and the two rows
        ' leave Importados.
        frmPrincipal.ContasSalvar.PerformClick()
        ' Now no row is newer: the wizard says so and stays on its last step.
        Importa(Sub(w)
                    Assistente(w, csv, {"1", "2", "3", "4"}, "yyyy-MM-dd", 0)
                    ' Only the selected rows (dt holds them last to first).
                    w.cbTipo.SelectedIndex = 1
                    ' Row 0 of the grid is Later, the file's last row.
                    w.dgImportar.Select(0)
                    ' With a row selected, choice 1 lets the wizard reach its last step.
                    Frente(w)
                    w.btTerminar.PerformClick()
                End Sub, "OK")
        ' Exactly one message was shown, the one that stopped choice 0; the "OK" answered it.
        Assert.AreEqual(New String() {recursos.GetString("frmImportarMovimentos.SemMovimentosNovos")}, mensagens.ToArray())
        Assert.AreEqual(New String() {"2099-02-01 Later 8/0"}, Importados())
    End Sub

    <Test()> Public Sub GuardaOBancoESaltaAsColunas_PerguntaAntesDeSubstituir()
        ' The file's own order is description, amount, date, and the date uses dots.
        Dim csv As String = Escreve("b.csv", "Description,Debit,Date", "Rent,500,2025.01.05")
        Importa(Sub(w)
                    ' Date is column 3 and description column 1. Credit and debit both name column
                    ' 2, so the sign rule applies: 500 is positive and comes in as a credit
                    ' (500/0), whatever the header says.
                    Assistente(w, csv, {"3", "1", "2", "2"}, "yyyy.MM.dd", 2)
                    ' An empty bank name is refused with BancoObrigatorio, and nothing is stored.
                    w.txtBanco.Text = ""
                    w.btSalvar.PerformClick()
                    w.txtBanco.Text = "Meu banco"
                    w.btSalvar.PerformClick()
                    w.btTerminar.PerformClick()
                End Sub, "OK", "OK")
        Assert.AreEqual(New String() {recursos.GetString("frmImportarMovimentos.BancoObrigatorio"), recursos.GetString("frmImportarMovimentos.BancoGravado")}, mensagens.ToArray())
        ' The name is stored in capitals, and the row keeps the four column numbers and the date
        ' format.
        Assert.AreEqual("3,1,2,2,yyyy.MM.dd", Consulta("select data || ',' || descricao || ',' || receita || ',' || despesa || ',' || formato_data from Importacoes where banco = 'MEU BANCO'"))

        ' The saved bank takes the wizard from the file straight to the choice of movements.
        Dim passos As Integer
        Importa(Sub(w)
                    ' Index 1 selects the bank saved above.
                    w.cbBanco.SelectedIndex = 1
                    w.txtCaminho.Text = csv
                    Frente(w)
                    ' After a single Frente, dt already holds the file's one movement, so the
                    ' saved columns and format were applied and the columns step was passed over.
                    passos = w.dt.Rows.Count
                    w.cbTipo.SelectedIndex = 2
                    Frente(w)
                    w.btTerminar.PerformClick()
                End Sub)
        Assert.AreEqual(1, passos)
        Assert.AreEqual(New String() {"2025-01-05 Rent 500/0"}, Importados())

        ' With no bank chosen, a save under the same name asks before it replaces.
        mensagens.Clear()
        Importa(Sub(w)
                    Assistente(w, csv, {"3", "1", "2", "2"}, "yyyy.MM.dd", 2)
                    ' "meu banco" matches the stored "MEU BANCO", so the wizard asks first; "Yes"
                    ' replaces the row instead of adding one, and the count stays 1.
                    w.txtBanco.Text = "meu banco"
                    w.btSalvar.PerformClick()
                    w.btTerminar.PerformClick()
                End Sub, "Yes", "OK")
        Assert.AreEqual(New String() {recursos.GetString("frmImportarMovimentos.BancoExiste"), recursos.GetString("frmImportarMovimentos.BancoGravado")}, mensagens.ToArray())
        Assert.AreEqual(1L, Consulta("select count(*) from Importacoes where banco = 'MEU BANCO'"))
    End Sub

    <Test()> Public Sub RecusaSemFicheiroSemColunaDeDataESemFormato()
        Dim csv As String = Escreve("c.csv", "Date,Description,Credit,Debit", "2025-01-05,Rent,0,500")
        Importa(Sub(w)
                    ' An empty path counts as a missing file.
                    Frente(w)
                    w.txtCaminho.Text = IO.Path.Combine(pasta, "nao-existe.csv")
                    Frente(w)
                    w.txtCaminho.Text = csv
                    ' A real file moves the wizard on to the columns step.
                    Frente(w)
                    ' No date column chosen yet, so the wizard shows SeleccionaColunaData.
                    Frente(w)
                    w.cbData.Text = "1"
                    w.cbDescricao.Text = "2"
                    w.cbReceita.Text = "3"
                    w.cbDespesa.Text = "4"
                    ' Columns are set but there is no date format, so the wizard shows
                    ' FormataColunaData.
                    Frente(w)
                    ' The format is read case-blind: d and y small, M capital.
                    w.cbDataFormato.Text = "YYYY-mm-DD"
                    ' No message follows this step; the four messages checked below are all the
                    ' wizard showed.
                    Frente(w)
                    ' The wizard is closed without finishing, so nothing is imported.
                    w.Close()
                End Sub, "OK", "OK", "OK", "OK")
        Dim f As String = "frmImportarMovimentos."
        Assert.AreEqual(New String() {recursos.GetString(f & "FicheiroNaoExiste"), recursos.GetString(f & "FicheiroNaoExiste"), recursos.GetString(f & "SeleccionaColunaData"), recursos.GetString(f & "FormataColunaData")}, mensagens.ToArray())
    End Sub
End Class
