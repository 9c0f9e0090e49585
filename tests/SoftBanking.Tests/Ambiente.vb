''' <summary>
''' Test helpers: a new copy of the shipped database in a temporary folder, the program's objects
''' joined as Main joins them, and answers for the modal dialogs (MsgBox too) that a test meets.
''' </summary>
Module Ambiente
    Public ficheiroBD As String
    Private respostas As New Collections.Generic.Queue(Of Action(Of Form))
    Private soMsgBox As New Collections.Generic.Queue(Of Boolean)
    Private relogio As Timer
    Private vista As Form
    ''' <summary>The text of each MsgBox answered, in order.</summary>
    Public mensagens As New Collections.Generic.List(Of String)

    Public Sub NovaBaseDados()
        Dim pasta As String = IO.Path.Combine(IO.Path.GetTempPath(), "softbanking-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(pasta)
        ficheiroBD = IO.Path.Combine(pasta, variaveis.nomeBD)
        Using ligacao As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & ficheiroBD)
            ligacao.Open()
            Using cmd As Mono.Data.Sqlite.SqliteCommand = ligacao.CreateCommand()
                cmd.CommandText = IO.File.ReadAllText(IO.Path.Combine(TestContext.CurrentContext.TestDirectory, "database11.sql"))
                cmd.ExecuteNonQuery()
            End Using
        End Using
        variaveis.DbLigacao.ConnectionString = variaveis.CriaStringLigacao(ficheiroBD, variaveis.passBD)
    End Sub

    ''' <summary>What Main does before its message loop, without showing a window.</summary>
    Public Sub IniciaPrograma()
        NovaBaseDados()
        respostas.Clear()
        soMsgBox.Clear()
        mensagens.Clear()
        variaveis.VerificaRegisto()
        variaveis.gConta = New Conta
        variaveis.frmPrincipal = New frmMovimentos
        variaveis.frmMov = New frmMovimento
        variaveis.frmCategoria = New frmCategorias
        variaveis.frmUtilizador = New frmUtilizadores
        variaveis.frmConta = New frmContas
        variaveis.AplicaOpcoes()
        variaveis.frmMov.Inicializa()
        variaveis.frmConta.PreencheGrid()
        variaveis.frmPrincipal.frmEstadoFechado()
        variaveis.frmPrincipal.Show()
    End Sub

    ''' <summary>One value read from the test's database.</summary>
    Public Function Consulta(ByVal sql As String) As Object
        Using ligacao As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & ficheiroBD)
            ligacao.Open()
            Using cmd As Mono.Data.Sqlite.SqliteCommand = ligacao.CreateCommand()
                cmd.CommandText = sql
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>The next modal window that opens gets this answer, from a timer in its loop.</summary>
    Public Sub Responde(ByVal acao As Action(Of Form), Optional ByVal mensagem As Boolean = False)
        respostas.Enqueue(acao)
        soMsgBox.Enqueue(mensagem)
        If relogio Is Nothing OrElse Not relogio.Enabled Then NovoRelogio()
    End Sub

    ''' <summary>
    ''' Answers the next MsgBox with the button of this text, keeping its message; dropped when the
    ''' next window to answer is no MsgBox.
    ''' </summary>
    Public Sub RespondeMsgBox(ByVal botao As String)
        Responde(Sub(f) Clica(f, botao), True)
    End Sub

    ''' <summary>Clicks the button of this text (without its "&amp;") among the window's controls.</summary>
    Public Sub Clica(ByVal janela As Control, ByVal texto As String)
        For Each c As Control In janela.Controls
            If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = texto Then
                CType(c, Button).PerformClick()
                Exit Sub
            End If
            If c.HasChildren Then Clica(c, texto)
        Next
    End Sub

    ''' <summary>A click in the middle of a grid's cell, as the mouse gives it.</summary>
    Public Sub ClicaCelula(ByVal grelha As DataGrid, ByVal linha As Integer, ByVal coluna As Integer)
        Dim celula As Rectangle = grelha.GetCellBounds(linha, coluna)
        Dim rato As New MouseEventArgs(MouseButtons.Left, 1, celula.X + celula.Width \ 2, celula.Y + celula.Height \ 2, 0)
        Dispara(grelha, "OnMouseDown", rato)
        Dispara(grelha, "OnMouseUp", rato)
    End Sub

    ''' <summary>Calls a protected member, as the control itself would (OnButtonClick, OnPopup).</summary>
    Public Sub Dispara(ByVal alvo As Object, ByVal metodo As String, ByVal ParamArray argumentos() As Object)
        alvo.GetType().GetMethod(metodo, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(alvo, argumentos)
    End Sub

    ''' <summary>Types a node's new name in the tree's edit box and ends the edit, as a user does.</summary>
    Public Sub Edita(ByVal no As TreeNode, ByVal texto As String)
        If Not no.IsEditing Then no.BeginEdit()
        Dim caixa As TextBox = GetType(TreeView).GetField("edit_text_box", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(no.TreeView)
        caixa.Text = texto
        no.EndEdit(False)
    End Sub

    ''' <summary>
    ''' Runs Main to its message loop; the accounts list that it opens is closed, and then the main
    ''' window, which ends the loop. lista gets the list and whether the main window showed.
    ''' </summary>
    Public Sub Arranca(Optional ByVal lista As Action(Of Form, Boolean) = Nothing)
        Responde(Sub(f)
                     If lista IsNot Nothing Then lista(f, frmPrincipal.Visible)
                     f.Close()
                     Dim fecho As New Timer With {.Interval = 100}
                     AddHandler fecho.Tick, Sub()
                                                fecho.Stop()
                                                frmPrincipal.Close()
                                            End Sub
                     fecho.Start()
                 End Sub)
        variaveis.Main()
    End Sub

    ''' <summary>The node at caminho ("a/b/c"), or Nothing.</summary>
    Public Function No(ByVal arvore As TreeView, ByVal caminho As String) As TreeNode
        Dim nos As TreeNodeCollection = arvore.Nodes
        Dim achado As TreeNode = Nothing
        For Each parte As String In Split(caminho, "/")
            achado = Nothing
            For Each n As TreeNode In nos
                If n.Text = parte Then achado = n
            Next
            If achado Is Nothing Then Return Nothing
            nos = achado.Nodes
        Next
        Return achado
    End Function

    ''' <summary>Creates an account from the menu, which leaves it open.</summary>
    Public Sub CriaConta(ByVal descricao As String, ByVal saldo As String, Optional ByVal recusada As Boolean = False)
        Responde(Sub(f)
                     CType(f, frmCriarContas).txtDescricao.Text = descricao
                     CType(f, frmCriarContas).txtReceita.Text = saldo
                     Clica(f, "OK")
                 End Sub)
        If recusada Then
            ' Leaving the empty box and the OK button may each say so; then Cancel.
            RespondeMsgBox("OK")
            RespondeMsgBox("OK")
            Responde(Sub(f) Clica(f, "Cancel"))
        End If
        frmPrincipal.ContasNova.PerformClick()
    End Sub

    ''' <summary>Opens the accounts list from the menu; each answer acts on it or on what it opens.</summary>
    Public Sub AbreLista(ByVal ParamArray acoes() As Action(Of Form))
        For Each acao As Action(Of Form) In acoes
            Responde(acao)
        Next
        frmPrincipal.ContasAbrir.PerformClick()
    End Sub

    ''' <summary>
    ''' Answers the newest modal window (a MsgBox is the active window
    ''' and stands outside OpenForms). The answer runs from the window's message queue, as a click
    ''' would, and the rest of the answers go on in a new timer.
    ''' </summary>
    Private Sub relogio_Tick(ByVal sender As Object, ByVal e As EventArgs)
        Dim janela As Form = Form.ActiveForm
        If janela Is Nothing OrElse Not janela.GetType().Name.Equals("MessageBoxForm") Then
            janela = Nothing
            For Each f As Form In Application.OpenForms
                If f.Modal AndAlso f.Visible Then janela = f
            Next
        End If
        ' A window is answered at the tick after the one that first sees it, once its Load has run.
        If janela Is Nothing OrElse janela IsNot vista OrElse respostas.Count = 0 Then
            vista = janela
            Exit Sub
        End If
        vista = Nothing
        Dim campo As Reflection.FieldInfo = janela.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If soMsgBox.Dequeue() And campo Is Nothing Then
            respostas.Dequeue()
            Exit Sub
        End If
        CType(sender, Timer).Stop()
        If campo IsNot Nothing Then mensagens.Add(CStr(campo.GetValue(janela)))
        Dim acao As Action(Of Form) = respostas.Dequeue()
        If respostas.Count > 0 Then NovoRelogio()
        janela.BeginInvoke(acao, janela)
    End Sub

    Private Sub NovoRelogio()
        relogio = New Timer With {.Interval = 50}
        AddHandler relogio.Tick, AddressOf relogio_Tick
        relogio.Start()
    End Sub
End Module
