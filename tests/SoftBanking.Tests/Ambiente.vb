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
        variaveis.frm2 = New frmMovimentos
        variaveis.frmMov = New frmMovimento
        variaveis.frmCategoria = New frmCategorias
        variaveis.frmUtilizador = New frmUtilizadores
        variaveis.frmConta = New frmContas
        variaveis.AplicaOpcoes()
        variaveis.frmMov.Inicializa()
        variaveis.frmConta.PreencheGrid()
        variaveis.frm2.frmEstadoFechado()
        variaveis.frm2.Show()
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

    ''' <summary>
    ''' Answers the newest modal window that is not already closing (a MsgBox is the active window
    ''' and stands outside OpenForms). The answer runs from the window's message queue, as a click
    ''' would, and the rest of the answers go on in a new timer.
    ''' </summary>
    Private Sub relogio_Tick(ByVal sender As Object, ByVal e As EventArgs)
        Dim janela As Form = Form.ActiveForm
        If janela Is Nothing OrElse Not janela.GetType().Name.Equals("MessageBoxForm") Then
            janela = Nothing
            For Each f As Form In Application.OpenForms
                If f.Modal AndAlso f.Visible AndAlso f.DialogResult = DialogResult.None Then janela = f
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
