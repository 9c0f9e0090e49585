''' <summary>
''' An earlier version's database beside the program, help, home page, About, ads, register and buy.
''' The help viewer and the browser are a logging script named in MONO_HELP_VIEWER.
''' </summary>
<TestFixture()> Public Class TestesAjuda
    ''' <summary>
    ''' Each test starts from IniciaPrograma's fresh database and points MONO_HELP_VIEWER at a shell
    ''' script that adds one line of its arguments to a log, which Lancados reads back. The import
    ''' tests build an older database with BaseAnterior, and AoLadoDoPrograma puts it beside the
    ''' program for the duration of an action. Dialogs are answered through queued Responde calls.
    ''' These must be queued before the click or ShowDialog that opens the window, because that call
    ''' blocks until the window closes. registo is the log's path, in the test's temporary folder.
    ''' </summary>
    Private registo As String

    <SetUp()> Public Sub Prepara()
        IniciaPrograma()
        registo = IO.Path.Combine(IO.Path.GetDirectoryName(ficheiroBD), "lancados.log")
        Dim visor As String = IO.Path.Combine(IO.Path.GetDirectoryName(ficheiroBD), "visor")
        ' "$*" joins all arguments into one line, so each launch adds exactly one line; the log
        ' path is single-quoted so that spaces in the temporary path do not split it.
        IO.File.WriteAllText(visor, "#!/bin/sh" & vbLf & "echo ""$*"" >> '" & registo & "'" & vbLf)
        ' The script must be executable before any menu launches it, so the test waits for chmod
        ' to finish.
        Process.Start("chmod", "+x " & visor).WaitForExit()
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", visor)
    End Sub

    ''' <summary>What the viewer was called with, once it was called n times (each call runs apart).</summary>
    Private Function Lancados(ByVal n As Integer) As String()
        ' The script runs as its own process and writes later, so the log is polled up to 50 times
        ' at 100 ms, about five seconds. After that, whatever lines exist are returned and the
        ' assertion shows what arrived; a log that never appeared makes the read throw.
        For i As Integer = 1 To 50
            If IO.File.Exists(registo) AndAlso IO.File.ReadAllLines(registo).Length >= n Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Return IO.File.ReadAllLines(registo)
    End Function

    ''' <summary>
    ''' A database of the shipped schema, with opcoes.bd and the rows of one account: its ID and its
    ''' movement's are id, its category's id + 6 and its user's id + 1 (past the template rows).
    ''' </summary>
    Private Function BaseAnterior(ByVal versao As String, ByVal id As Integer) As String
        ' NovaBaseDados moves ficheiroBD and the connection string to the new file, so the current
        ' path is kept here and both are restored before returning.
        Dim actual As String = ficheiroBD
        NovaBaseDados()
        Dim antiga As String = ficheiroBD
        Dim sql As String = "update opcoes set bd = '" & versao & "';" &
            "insert into Contas (ID, descrição, [password], nib) values ({0}, 'Velha', '', '');" &
            "insert into Tipos (ID, conta, nivel0, nivel1, nivel2) values ({1}, {0}, 'Antiga', '', '');" &
            "insert into Utilizadores (ID, conta, login, nome) values ({2}, {0}, 'ze', 'Zé');" &
            "insert into Movimentos (ID, conta, data, descrição, tipo, utilizador, credito, debito) values ({0}, {0}, '2020-02-03 00:00:00', 'Antigo', {1}, {2}, 33, 0);"
        Using ligacao As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & antiga)
            ligacao.Open()
            Using cmd As Mono.Data.Sqlite.SqliteCommand = ligacao.CreateCommand()
                ' For example, with id 1 the rows get Contas 1, Tipos 7, Utilizadores 2 and
                ' Movimentos 1, and the movement points at category 7 and user 2 with a credit of
                ' 33.
                cmd.CommandText = String.Format(sql, id, id + 6, id + 1)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        ficheiroBD = actual
        variaveis.DbLigacao.ConnectionString = variaveis.CriaStringLigacao(actual, variaveis.passBD)
        Return antiga
    End Function

    ''' <summary>Runs acao with the current and the old database beside the program, as Main finds them.</summary>
    Private Sub AoLadoDoPrograma(ByVal antiga As String, ByVal acao As Action)
        ' The current database goes beside the program under nomeBD, and the old one as
        ' database.mdb, where the program looks for an earlier version.
        Dim actual As String = IO.Path.Combine(Application.StartupPath, variaveis.nomeBD)
        Dim anterior As String = IO.Path.Combine(Application.StartupPath, "database.mdb")
        IO.File.Copy(ficheiroBD, actual, True)
        IO.File.Copy(antiga, anterior, True)
        Try
            acao()
        Finally
            ' Copying the program-folder file back into ficheiroBD lets Consulta see what the
            ' action changed. Deleting both copies leaves the program folder clean for the next
            ' test.
            IO.File.Copy(actual, ficheiroBD, True)
            IO.File.Delete(actual)
            ' antiga mirrors what the program did with database.mdb: kept means its current
            ' content returns to antiga, and removed means antiga is deleted. That way the
            ' File.Exists(antiga) assertions report the program's choice.
            If IO.File.Exists(anterior) Then
                IO.File.Copy(anterior, antiga, True)
                IO.File.Delete(anterior)
            Else
                IO.File.Delete(antiga)
            End If
        End Try
    End Sub

    <Test()> Public Sub ArranqueComBaseAnteriorActualizaRenumeraEApaga()
        ' Creating Casa gives the current database account ID 1, which clashes with the old
        ' database's ID 1.
        CriaConta("Casa", "100")
        Dim antiga As String = BaseAnterior("1.0.0", 1)
        AoLadoDoPrograma(antiga, Sub()
                                     ' Queued before Arranca because Main blocks in its message
                                     ' loop: the old-versions dialog meets this answer first, and
                                     ' Arranca's own answer then closes the accounts list.
                                     Responde(Sub(f) Clica(f, "Import Accounts"))
                                     Arranca()
                                 End Sub)
        Assert.IsFalse(IO.File.Exists(antiga), "the old database is removed")
        ' Every clashing ID moved up by the current maximum, and the references with it.
        Assert.AreEqual("2", CStr(Consulta("select ID from Contas where descrição = 'Velha'")))
        Assert.AreEqual("19,2", Consulta("select ID || ',' || conta from Tipos where nivel0 = 'Antiga'"))
        Assert.AreEqual("4,2", Consulta("select ID || ',' || conta from Utilizadores where login = 'ze'"))
        Assert.AreEqual("2,2,19,4,33", Consulta("select ID || ',' || conta || ',' || tipo || ',' || utilizador || ',' || credito from Movimentos where descrição = 'Antigo'"))
    End Sub

    <Test()> Public Sub SemChoqueGuardaOsIdsEOutraVersaoNaoSeImporta()
        ' ID 50 lies above every current ID, so nothing clashes and the expected row keeps 50, 56
        ' (50 + 6), 51 (50 + 1) and 50.
        Dim antiga As String = BaseAnterior("1.0.0", 50)
        AoLadoDoPrograma(antiga, Sub()
                                     ' The dialog is built directly on the program-folder copy,
                                     ' and its connection is checked before it is shown.
                                     Dim dlg As New FrmVersoesAnteriores(IO.Path.Combine(Application.StartupPath, "database.mdb"), "lbcPass")
                                     Assert.IsTrue(dlg.VerificaLigacao())
                                     Responde(Sub(f) Clica(f, "Import Accounts"))
                                     dlg.ShowDialog()
                                 End Sub)
        Assert.AreEqual("50,56,51,50", Consulta("select c.ID || ',' || t.ID || ',' || u.ID || ',' || m.ID from Contas c, Tipos t, Utilizadores u, Movimentos m where t.conta = c.ID and u.conta = c.ID and m.conta = c.ID"))

        Dim outra As String = BaseAnterior("0.9.0", 60)
        AoLadoDoPrograma(outra, Sub()
                                    Dim dlg As New FrmVersoesAnteriores(IO.Path.Combine(Application.StartupPath, "database.mdb"), "lbcPass")
                                    Responde(Sub(f) Clica(f, "Import Accounts"))
                                    ' For another version the test expects the dialog to stay open
                                    ' after Import Accounts, so a second answer, Continue, is
                                    ' needed to close it.
                                    Responde(Sub(f) Clica(f, "Continue"))
                                    dlg.ShowDialog()
                                End Sub)
        Assert.IsTrue(IO.File.Exists(outra), "a database of another version is kept")
        Assert.AreEqual(0L, Consulta("select count(*) from Contas where ID = 60"))

        ' An insert that fails on the way, here on a column that the old movements lack, leaves
        ' none of the rows before it.
        Dim falha As String = BaseAnterior("1.0.0", 70)
        Using ligacao As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & falha)
            ligacao.Open()
            ' Renaming saldo makes the import's movement insert fail after the account and user
            ' rows have been sent.
            Using cmd As New Mono.Data.Sqlite.SqliteCommand("alter table Movimentos rename column saldo to antigo", ligacao)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        AoLadoDoPrograma(falha, Sub()
                                    Dim dlg As New FrmVersoesAnteriores(IO.Path.Combine(Application.StartupPath, "database.mdb"), "lbcPass")
                                    Responde(Sub(f) Clica(f, "Import Accounts"))
                                    ' Answers the error message the failed import shows before
                                    ' Continue closes the dialog.
                                    RespondeMsgBox("OK")
                                    Responde(Sub(f) Clica(f, "Continue"))
                                    dlg.ShowDialog()
                                End Sub)
        Assert.IsTrue(IO.File.Exists(falha), "the old database is kept for another try")
        Assert.AreEqual(0L, Consulta("select count(*) from Contas where ID = 70"))
        Assert.AreEqual(0L, Consulta("select count(*) from Utilizadores where conta = 70"))
    End Sub

    <Test()> Public Sub CancelarGuardaABaseSalvoSeACaixaPedeParaApagar()
        ' Each round builds a new old database with ID 1. No account was created in the current
        ' database, so a count of 0 shows that Continue imported nothing in either round.
        For Each apaga As Boolean In {False, True}
            Dim antiga As String = BaseAnterior("1.0.0", 1)
            AoLadoDoPrograma(antiga, Sub()
                                         Dim dlg As New FrmVersoesAnteriores(IO.Path.Combine(Application.StartupPath, "database.mdb"), "lbcPass")
                                         Responde(Sub(f)
                                                      CType(f, FrmVersoesAnteriores).chkApaga.Checked = apaga
                                                      Clica(f, "Continue")
                                                  End Sub)
                                         dlg.ShowDialog()
                                     End Sub)
            Assert.AreEqual(Not apaga, IO.File.Exists(antiga))
            Assert.AreEqual(0L, Consulta("select count(*) from Contas"))
        Next
    End Sub

    <Test()> Public Sub AjudaIndiceEPaginaAbremOVisor()
        frmPrincipal.ajudaAjuda.PerformClick()
        frmPrincipal.AjudaIndice.PerformClick()
        frmPrincipal.AjudaHomePage.PerformClick()
        Dim pagina As String = IO.Path.Combine(Application.StartupPath, "SoftBanking.htm")
        ' AreEquivalent, not AreEqual: the three launches run as separate processes and may append
        ' in any order.
        CollectionAssert.AreEquivalent(New String() {pagina, pagina & "#index", "http://www.jalrorex.net/softbanking"}, Lancados(3))
    End Sub

    <Test()> Public Sub SobreMostraNomeVersaoLinguaESerie()
        Dim textos As String = ""
        Responde(Sub(f)
                     Dim sobre As FrmSobre = CType(f, FrmSobre)
                     textos = sobre.lblNome.Text & "|" & sobre.lblVersao.Text & "|" & sobre.lblLingua.Text & "|" & sobre.lblSerie.Text
                     f.Close()
                 End Sub)
        frmPrincipal.AjudaSobre.PerformClick()
        Assert.AreEqual("SoftBanking|Version 2.0.0|Language: " & lingua & "|Freeware", textos)
    End Sub

    <Test()> Public Sub AnunciosMudamComOTempoEOCliqueAbreALigacao()
        Dim campo As Reflection.FieldInfo = GetType(frmMovimentos).GetField("urlAnuncios", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' The private urlAnuncios field is pointed at a local ads file. Each OnTick is then fired
        ' directly instead of waiting for the timer, and one pixel of the logo tells the images
        ' apart.
        campo.SetValue(frmPrincipal, IO.Path.Combine(TestContext.CurrentContext.TestDirectory, "anuncios", "anuncios.xml"))
        Dim cores As New Collections.Generic.List(Of Color)
        For i As Integer = 1 To 3
            Dispara(frmPrincipal.timerAnuncios, "OnTick", EventArgs.Empty)
            cores.Add(CType(frmPrincipal.pbLogotipo.Image, Bitmap).GetPixel(1, 1))
        Next
        Assert.AreNotEqual(cores(0), cores(1), "the next ad shows")
        Assert.AreEqual(cores(0), cores(2), "after the last ad the first comes again")
        Dispara(frmPrincipal.pbLogotipo, "OnClick", EventArgs.Empty)
        ' After three ticks the first ad shows again, so clicking the logo launches that ad's
        ' link.
        Assert.AreEqual(New String() {"http://localhost/softbanking/anuncio1"}, Lancados(1))
    End Sub

    <Test()> Public Sub RegistoRecusadoECompraPorPagar()
        ' Each call queues an answer for the register dialog and one for the MsgBox it raises. The
        ' dialog stays open after a refusal, so the next queued answer lands on the same window,
        ' and the final Cancel closes it.
        Dim serie As Action(Of String) = Sub(texto)
                                             Responde(Sub(f)
                                                          CType(f, frmRegister).txtNumeroSerie.Text = texto
                                                          Clica(f, "OK")
                                                      End Sub)
                                             RespondeMsgBox("OK")
                                         End Sub
        serie("")
        serie("ABCD-EFGH-IJKL-MNOP")
        Responde(Sub(f) Clica(f, "Cancel"))
        frmPrincipal.ajudaRegistar.PerformClick()
        RespondeMsgBox("OK")
        frmPrincipal.AjudaComprar.PerformClick()
        ' The messages come in order: the empty serial is asked for again, the stub refuses
        ' activation with -25003, and Purchase answers unpaid with -25005.
        Assert.AreEqual(New String() {recursos.GetString("frmRegister.PedeSerial"), recursos.GetString("esell-25003"), recursos.GetString("esell-25005")}, mensagens.ToArray())
        Assert.AreEqual(recursos.GetString("strFreeware"), numeroSerie)
        Assert.IsTrue(frmPrincipal.AjudaComprar.Visible And frmPrincipal.ajudaRegistar.Visible)
    End Sub

    <Test()> Public Sub CompraPagaSoPorUmTesteGuardaASerieEEscondeOsMenus()
        ' Pago is shared, so the Finally block resets it. It also deletes the saved serial and
        ' calls VerificaRegisto to reload the freeware state, so later tests start unregistered.
        ESELLERATECONTROL350Lib.eSeller.Pago = True
        Try
            RespondeMsgBox("OK")
            frmPrincipal.AjudaComprar.PerformClick()
            ' 19 is the length of the GUID prefix the stub hands out as a serial.
            Assert.AreEqual(19, numeroSerie.Length)
            Assert.AreEqual(numeroSerie, GetSetting("SoftBanking", "HKEY_LOCAL_MACHINE\Software\", "SerialNumber", ""))
            Assert.IsFalse(frmPrincipal.AjudaComprar.Visible Or frmPrincipal.ajudaRegistar.Visible Or frmPrincipal.ajudaSep.Visible)
        Finally
            ESELLERATECONTROL350Lib.eSeller.Pago = False
            DeleteSetting("SoftBanking")
            VerificaRegisto()
        End Try
    End Sub
End Class
