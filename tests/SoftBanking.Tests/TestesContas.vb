''' <summary>
''' Start, and accounts kept in the database: create, open, password, delete, save, close, reopen,
''' and the maximized option kept in the registry.
''' </summary>
<TestFixture()> Public Class TestesContas

    ''' <summary>
    ''' NUnit runs this before each test, so every test starts from the state IniciaPrograma leaves,
    ''' and the later asserts on the database and on mensagens see only that test's work.
    ''' </summary>
    <SetUp()> Public Sub Prepara()
        IniciaPrograma()
    End Sub

    ''' <summary>
    ''' Starts the program through Arranca with a callback that records the list window and the main
    ''' window's visibility, so the asserts can run after the copied database is gone.
    ''' </summary>
    <Test()> Public Sub ArrancaComAbertura_JanelaPrincipalEListaDeContas()
        ' Main reads the database beside the program, which under the test runner is its folder.
        Dim ficheiro As String = IO.Path.Combine(Application.StartupPath, variaveis.nomeBD)
        ' Overwrite is True, so a copy left by an earlier run does not make Copy throw.
        IO.File.Copy(ficheiroBD, ficheiro, True)
        Dim lista As Form = Nothing
        Dim principalVisivel As Boolean
        Try
            ' The callback only stores its two arguments; asserting inside it would run before
            ' Finally removes the database copy.
            Arranca(Sub(f, visivel)
                        lista = f
                        principalVisivel = visivel
                    End Sub)
        Finally
            ' In Finally, so the copy beside the program is removed even when Arranca throws.
            IO.File.Delete(ficheiro)
        End Try
        Assert.IsInstanceOf(Of frmContas)(lista)
        Assert.IsTrue(principalVisivel)
        Assert.IsNull(variaveis.frmSplash, "the splash is closed")
        Assert.IsFalse(frmPrincipal.ContasSalvar.Enabled, "no account is open yet")
    End Sub

    ''' <summary>
    ''' An empty description must be refused with the ContaReq message and write nothing, while a
    ''' valid one creates the account with its movement, categories and user, and opens it.
    ''' </summary>
    <Test()> Public Sub CriaContaComSaldoInicialEModelos_DescricaoVaziaRecusada()
        CriaConta("", "10", True)
        Assert.Contains(recursos.GetString("frmCriarConta.ContaReq"), mensagens)
        ' count(*) comes back as a Long, so the expected value is 0L; AreEqual would not treat an
        ' Integer 0 as equal.
        Assert.AreEqual(0L, Consulta("select count(*) from Contas"))

        CriaConta("Casa", "250")
        Dim conta As Object = Consulta("select ID from Contas where descrição = 'Casa'")
        ' The opening balance of 250 is stored as a credit movement with that fixed description.
        ' CDec makes the compare independent of the numeric type the provider returns.
        Assert.AreEqual(250D, CDec(Consulta("select credito from Movimentos where descrição = 'Initial Balance' and conta = " & conta)))
        ' The six category rows match the six template rows with conta = -1 that ApagaConta checks
        ' below.
        Assert.AreEqual(6L, Consulta("select count(*) from Tipos where conta = " & conta))
        Assert.AreEqual("owner", Consulta("select login from Utilizadores where conta = " & conta))
        Assert.IsTrue(gConta.aberta)
        ' Format with "c" uses the current culture, so the expected text is built the same way as
        ' the program builds it.
        Assert.AreEqual(Format(250D, "c"), frmPrincipal.txtSaldo.Text)
        Assert.AreEqual(strCaption & " - Casa", frmPrincipal.Text)
    End Sub

    <Test()> Public Sub ContaComPasswordPedeAERecusaAErrada()
        CriaConta("Casa", "0")
        ' Closing the account lets the list open it again, and keeps the password check from being
        ' skipped for an account that is already open.
        frmPrincipal.ContasFechar.PerformClick()
        Dim conta As Object = Consulta("select ID from Contas")
        ' The password is written straight to the file, so PreencheGrid must reload the list for
        ' the dialog to see it.
        Consulta("update Contas set [password] = 'segredo' where ID = " & conta)
        frmConta.PreencheGrid()
        ' An account loaded by another Conta, before the main one, keeps its own password.
        Dim outra As New Conta
        outra.codigo = conta
        outra.Carrega()
        Assert.AreEqual("segredo", outra.password)
        ' Remove asks for the password as Open does: a wrong one keeps the account.
        AbreLista(Sub(f) Clica(f, "Remove"), Sub(f)
                                                 If TypeOf f Is frmPasswordAsk Then CType(f, frmPasswordAsk).txtPass.Text = "errada" : Clica(f, "OK") Else Clica(f, "Yes")
                                             End Sub, Sub(f) Clica(f, "OK"), Sub(f) f.Close())
        Assert.AreEqual(1L, Consulta("select count(*) from Contas"))
        Assert.AreEqual(New String() {recursos.GetString("frmContas.PassErrada")}, mensagens.ToArray())
        ' Cleared so the assertion after Open counts only the messages from the two Open attempts.
        mensagens.Clear()

        ' Each call queues two answers: Open on the list, then the given password typed into the
        ' prompt and confirmed.
        Dim pede As Action(Of String) = Sub(pass)
                                            Responde(Sub(f) Clica(f, "Open"))
                                            Responde(Sub(f)
                                                         CType(f, frmPasswordAsk).txtPass.Text = pass
                                                         Clica(f, "OK")
                                                     End Sub)
                                        End Sub
        pede("errada")
        ' All five answers are queued before the click and are consumed in order as windows and
        ' message boxes appear, so the second Open comes after the wrong-password message is
        ' dismissed.
        RespondeMsgBox("OK")
        pede("segredo")
        frmPrincipal.ContasAbrir.PerformClick()
        ' Still a single PassErrada, so the right password raised no message.
        Assert.AreEqual(New String() {recursos.GetString("frmContas.PassErrada")}, mensagens.ToArray())
        Assert.IsTrue(gConta.aberta)
        Assert.AreEqual("segredo", gConta.password)
    End Sub

    <Test()> Public Sub ApagaContaComMovimentosCategoriasEUtilizadores()
        CriaConta("Velha", "5")
        CriaConta("Nova", "7")
        frmPrincipal.ContasFechar.PerformClick()
        Dim velha As Object = Consulta("select ID from Contas where descrição = 'Velha'")
        ' No cell is clicked, so Remove acts on the grid's current row, which holds Velha, the
        ' first account created.
        AbreLista(Sub(f) Clica(f, "Remove"), Sub(f) Clica(f, "Yes"), Sub(f) Clica(f, "OK"), Sub(f) f.Close())
        For Each tabela As String In {"Movimentos", "Tipos", "Utilizadores"}
            Assert.AreEqual(0L, Consulta("select count(*) from " & tabela & " where conta = " & velha), tabela)
        Next
        Assert.AreEqual("Nova", Consulta("select group_concat(descrição) from Contas"))
        ' Rows with conta = -1 are the templates new accounts copy from, and removing an account
        ' leaves them.
        Assert.AreEqual(6L, Consulta("select count(*) from Tipos where conta = -1"), "the templates stay")
    End Sub

    <Test()> Public Sub ListaDeContasAbreApagaEAbreComEnterALinhaClicada()
        CriaConta("Primeira", "1")
        CriaConta("Segunda", "2")
        CriaConta("Terceira", "3")
        frmPrincipal.ContasFechar.PerformClick()
        AbreLista(Sub(f)
                      ' Row index 1 counts from zero, so in creation order it is Segunda.
                      ClicaCelula(frmConta.dgContas, 1, frmContas.campos.DESCRICAO)
                      Clica(f, "Open")
                  End Sub)
        Assert.AreEqual(strCaption & " - Segunda", frmPrincipal.Text)
        ' Only Segunda's movements are loaded: its single opening credit of 2.
        Assert.AreEqual(New Object() {2D}, (From v As DataRowView In gConta.DVMovimentos Select v("credito")).ToArray())

        ' &H100 is the Windows WM_KEYDOWN message, with the Enter key code as wParam.
        Dim enter As Message = Message.Create(IntPtr.Zero, &H100, New IntPtr(Keys.Enter), IntPtr.Zero)
        AbreLista(Sub(f)
                      ClicaCelula(frmConta.dgContas, 2, frmContas.campos.DESCRICAO)
                      Clica(f, "Remove")
                  End Sub, Sub(f) Clica(f, "Yes"), Sub(f) Clica(f, "OK"), Sub(f)
                                                                          ClicaCelula(frmConta.dgContas, 1, frmContas.campos.DESCRICAO)
                                                                          frmConta.dgContas.Focus()
                                                                          ' PreProcessMessage hands the key to the grid as the
                                                                          ' message loop would, and Enter opens the selected
                                                                          ' row. That may close the list, which is why the
                                                                          ' close below checks Visible.
                                                                          frmConta.dgContas.PreProcessMessage(enter)
                                                                          If f.Visible Then f.Close()
                                                                      End Sub)
        ' Terceira, at row 2, is the account removed.
        Assert.AreEqual("Primeira,Segunda", Consulta("select group_concat(descrição) from Contas"))
        Assert.AreEqual(strCaption & " - Segunda", frmPrincipal.Text, "Enter opens the row")
    End Sub

    <Test()> Public Sub GuardaFechaEReabreAConta()
        CriaConta("Casa", "100")
        ' Row 0 is the opening-balance movement created with the account.
        Dim linha As DSMovimentos.MovimentosRow = gConta.DS.Movimentos(0)
        linha.descrição = "Saldo inicial"
        linha.credito = 120D
        frmMov.Inserir()
        Dim nova As DSMovimentos.MovimentosRow = gConta.DS.Movimentos.NewMovimentosRow()
        nova.conta = gConta.codigo
        nova.data = #3/1/2025#
        nova.descrição = "Renda"
        nova.debito = 40D
        nova.credito = 0D
        gConta.DS.Movimentos.AddMovimentosRow(nova)
        ' Marks the movements as changed, which appends "*" to the window title.
        MudarMovimentosAlterados(True)
        Assert.IsTrue(frmPrincipal.Text.EndsWith("*"))

        frmPrincipal.ContasSalvar.PerformClick()
        Assert.IsFalse(frmPrincipal.Text.EndsWith("*"))
        frmPrincipal.ContasFechar.PerformClick()
        Assert.IsFalse(gConta.aberta)
        ' Closing empties the in-memory movements and disables Save until an account is opened
        ' again.
        Assert.AreEqual(0, gConta.DS.Movimentos.Count)
        Assert.IsFalse(frmPrincipal.ContasSalvar.Enabled)

        AbreLista(Sub(f) Clica(f, "Open"))
        Assert.IsTrue(gConta.aberta)
        Assert.AreEqual(120D, CDec(Consulta("select credito from Movimentos where descrição = 'Saldo inicial'")))
        ' The view is ordered by date, so Renda, on 1 March 2025, comes before the opening row.
        ' The balance is 120 − 40 = 80.
        Assert.AreEqual(New String() {"Renda", "Saldo inicial"}, (From v As DataRowView In gConta.DVMovimentos Select CStr(v("descrição"))).ToArray())
        Assert.AreEqual(Format(80D, "c"), frmPrincipal.txtSaldo.Text)

        ' The new movement's ID in memory is the one in the file, so a second change reaches it.
        gConta.DVMovimentos(0).Row("descrição") = "Renda de Março"
        frmPrincipal.ContasSalvar.PerformClick()
        ' Had the reloaded ID differed from the file's, the update would miss the row and the
        ' count would be 0.
        Assert.AreEqual(1L, Consulta("select count(*) from Movimentos where descrição = 'Renda de Março'"))
    End Sub

    <Test()> Public Sub OpcaoMaximizadaFicaNoRegistoParaOArranque()
        Try
            ' Responde queues a handler for the next dialog shown; here it ticks Maximized and
            ' confirms.
            Responde(Sub(f)
                         CType(f, frmOpcoesAvancadas).chkMaximizada.Checked = True
                         Clica(f, "OK")
                     End Sub)
            frmPrincipal.opcoesAvancadas.PerformClick()
            ' A new start reads it before the main window shows.
            frmPrincipal = New frmMovimentos
            AplicaOpcoes()
            Assert.AreEqual(FormWindowState.Maximized, frmPrincipal.WindowState)
            ' The dialog must open with the box still ticked, read back from the registry;
            ' unticking it must restore the running window to Normal.
            Responde(Sub(f)
                         Assert.IsTrue(CType(f, frmOpcoesAvancadas).chkMaximizada.Checked)
                         CType(f, frmOpcoesAvancadas).chkMaximizada.Checked = False
                         Clica(f, "OK")
                     End Sub)
            frmPrincipal.opcoesAvancadas.PerformClick()
            Assert.AreEqual(FormWindowState.Normal, frmPrincipal.WindowState)
        Finally
            ' In Finally, the registry value is reset to "0" even when an assert fails, so later
            ' tests and starts are not maximized.
            GravaChave(Microsoft.Win32.RegistryHive.CurrentUser, "Software\JalroRex\SoftBanking\Preferences", "Maximize", "0")
        End Try
    End Sub
End Class
