Public Class frmContas
    Inherits System.Windows.Forms.Form

    ' Define os campos da grelha de contas.

    Enum campos
        ID
        DESCRICAO
        PASSWORD
    End Enum

    Private dt As New DataTable()
    Private dv As New DataView()

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        ' A partir da BD de recursos, adiciona valores às etiquetas.
        dgContas.CaptionText = recursos.GetString("frmContas.dgContas.CaptionText")
        btCriarConta.Text = recursos.GetString("frmContas.btCriarConta.Text")
        btAbrirConta.Text = recursos.GetString("frmContas.btAbrirConta.Text")
        btApagarConta.Text = recursos.GetString("frmContas.btApagarConta.Text")
        Label1.Text = recursos.GetString("frmContas.Label1.Text")
        Label2.Text = recursos.GetString("frmContas.Label2.Text")
        Me.Text = recursos.GetString("frmContas.Text")
    End Sub

    'Preenche a ligação à tabela de contas.
    Private Sub Ligacoes()
        Me.OleDbContas.SelectCommand.Connection = DbLigacao
    End Sub

    ' Coloca o foco na grelha de contas.
    Private Sub frmContas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.dgContas.Select()
    End Sub

    ' Permite abrir a conta seleccionada com a tecla [ENTER].
    Private Sub dgContas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgContas.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.dgContas.Select(Me.dgContas.CurrentRowIndex)
            btAbrirConta.PerformClick()
        End If
    End Sub

    ' Mono's DataGrid keeps Enter for itself (ProcessDialogKey), so its KeyDown is raised from here.
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If keyData <> Keys.Enter OrElse Not dgContas.Focused Then Return MyBase.ProcessCmdKey(msg, keyData)
        dgContas_KeyDown(dgContas, New KeyEventArgs(keyData))
        Return True
    End Function

    Public Sub PreencheGrid()
        Ligacoes()
        ' Mono's DataGrid takes a CurrentRowIndex only while its window exists, which Main's first
        ' fill comes before and each close of the list ends. Bound while its view goes from no row
        ' to rows, it stops taking a current row, so the old source goes first.
        Dim janela As IntPtr = dgContas.Handle
        dgContas.DataSource = Nothing
        dt.Clear()
        dt.TableName = "contas"
        dv.Table = dt
        dv.AllowDelete = False
        dv.AllowEdit = False
        dv.AllowNew = False
        OleDbContas.Fill(dt)
        dgContas.DataSource = dv

        ' Posiciona o cursor no primeiro registo da grelha.
        If dv.Count > 0 Then dgContas.CurrentRowIndex = 0

        ' Activa os botões de acções correspondentes a uma conta.
        MudaBotoes(True)
    End Sub

    ' Esta rotina permite modificar o estado de acessibilidade dos botões.
    Private Sub MudaBotoes(ByVal estado As Boolean)
        Me.btCriarConta.Focus()      ' Coloca o Focus no botão 'Criar'.
        Me.btAbrirConta.Enabled = estado
        Me.btApagarConta.Enabled = estado
    End Sub

    Private Sub btAbrirConta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAbrirConta.Click
        If dgContas.CurrentRowIndex >= 0 Then
            ' Coloca os dados da conta escolhida num objecto temporário.
            gConta.codigo = Me.dgContas.Item(Me.dgContas.CurrentRowIndex, campos.ID)
            gConta.password = Me.dgContas.Item(Me.dgContas.CurrentRowIndex, campos.PASSWORD)

            If Not gConta.password.Equals("") Then
                ' A conta possui password e por esta razão deve ser verificada.

                ' Recolhe a password associada à conta a aceder.
                Dim dlg As New frmPasswordAsk()
                dlg.ShowDialog()

                ' Verifica se o utilizador acertou na password.
                If dlg.acertou = False Then
                    MsgBox(recursos.GetString("frmContas.PassErrada"))
                    Exit Sub
                End If
            End If

            ' Carrega a conta seleccionada.
            gConta.Carrega()

            ' Activa a janela principal da conta.
            frmPrincipal.AbrirConta()

            Me.Close()
        End If
    End Sub

    Private Sub btApagarConta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btApagarConta.Click
        If dgContas.CurrentRowIndex >= 0 Then
            ' Remover pede a password da conta, tal como Abrir.
            gConta.password = Me.dgContas.Item(Me.dgContas.CurrentRowIndex, campos.PASSWORD)
            If Not gConta.password.Equals("") Then
                Dim dlg As New frmPasswordAsk()
                dlg.ShowDialog()
                If Not dlg.acertou Then MsgBox(recursos.GetString("frmContas.PassErrada")) : Exit Sub
            End If
            Dim resposta As MsgBoxResult
            resposta = MsgBox(recursos.GetString("frmContas.RemoverConta") + "'" + Trim(dgContas(dgContas.CurrentRowIndex, campos.DESCRICAO)) + "'?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton1)

            If resposta = MsgBoxResult.Yes Then
                ApagarConta(dgContas(dgContas.CurrentRowIndex, campos.ID))
            End If
        End If
    End Sub

    Private Sub ApagarConta(ByVal codigo As Short)
        Dim Comando As New OleDb.OleDbCommand

        Comando.Connection = DbLigacao

        ' Abre a ligação à base de dados; os quatro deletes vão numa transacção, que o fecho
        ' desfaz se um deles falhar.
        DbLigacao.Open()
        Try
            Comando.Transaction = DbLigacao.BeginTransaction()

            ' Remove todos os movimentos, tipos e utilizadores da conta e depois apaga-a.

            ' Apaga todos os movimentos associados à conta.
            Comando.CommandText = "delete * from Movimentos where conta = " & CStr(codigo)
            Comando.ExecuteNonQuery()

            ' Apaga todos os tipos associados à conta.
            Comando.CommandText = "delete * from Tipos where conta = " & CStr(codigo)
            Comando.ExecuteNonQuery()

            ' Apaga todos os utilizadores associados à conta.
            Comando.CommandText = "delete * from Utilizadores where conta = " & CStr(codigo)
            Comando.ExecuteNonQuery()

            'Depois apaga-se a conta
            Comando.CommandText = "delete * from Contas where ID = " & CStr(codigo)
            Comando.ExecuteNonQuery()
            Comando.Transaction.Commit()
        Finally
            ' Fecha a ligação à base de dados.
            DbLigacao.Close()
        End Try

        'Mandar Mensagem
        MsgBox(recursos.GetString("frmContas.RemoverSucesso"), MsgBoxStyle.Information)

        'Actualizar a grelha
        Me.PreencheGrid()
    End Sub

    Private Sub btCriarConta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCriarConta.Click
        Dim dlg As New frmCriarContas()
        dlg.ShowDialog()
    End Sub
End Class
