Public Class frmMovimento

    Private bmMovimento As BindingManagerBase

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        Me.lblDescricao.Text = recursos.GetString("frmMovimento.lblDescricao.Text")
        Me.Label1.Text = recursos.GetString("frmMovimento.Label1.Text")
        Me.lblReceita.Text = recursos.GetString("frmMovimento.lblReceita.Text")
        Me.Label2.Text = recursos.GetString("frmMovimento.Label2.Text")
        Me.Label3.Text = recursos.GetString("frmMovimento.Label3.Text")
        Me.Label4.Text = recursos.GetString("frmMovimento.Label4.Text")
        btOk.Text = recursos.GetString("btAceitar")
        btCancel.Text = recursos.GetString("btCancelar")
    End Sub

    Private Sub frmMovimento_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'faz com que os combos quando carregado o form fique em branco
        cbUtilizador.SelectedValue = DBNull.Value
        cbCategorias.SelectedValue = DBNull.Value

        If Me.Text = recursos.GetString("frmMovimento.TextAdd") Then
            txtDtInicio.Value = Now
            txtDescricao.Text = ""
            txtReceita.Text = "0"
            txtDespesa.Text = "0"
            cbUtilizador.SelectedValue = DBNull.Value
            cbCategorias.SelectedValue = DBNull.Value
        Else
            ' Edit mode reads the row at the grid's current index, so that row must be the
            ' selected movement before the form loads.
            With gConta.DVMovimentos.Item(frmPrincipal.grdMovimentos.CurrentRowIndex)
                txtDtInicio.Value = .Item("data")
                txtDescricao.Text = .Item("descrição")
                ' Currency text matches what the Validating handler produces, and CDec reads it
                ' back on save.
                txtReceita.Text = Format(.Item("credito"), "c")
                txtDespesa.Text = Format(.Item("debito"), "c")
                cbUtilizador.SelectedValue = .Item("login")
                cbCategorias.SelectedValue = .Item("tipo")
            End With
        End If
    End Sub

    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click
        Dim DR As DataRow
        If Me.Text = recursos.GetString("frmMovimento.TextAdd") Then
            'garantir q todas as linhas de movimentos são visiveis quando se insere uma nova
            frmPrincipal.chkDatas.Checked = False
            frmPrincipal.chkCategorias.Checked = False
            frmPrincipal.chkUtilizadores.Checked = False

            ' The sort by date is required for the placeholder date below to place the new row
            ' last.
            gConta.DVMovimentos.Sort = "data"
            DR = gConta.DVMovimentos.Table.NewRow()
            DR("conta") = gConta.codigo
            ' The far-future date makes the new row sort last in the date-sorted view, so the last
            ' view row index below addresses it until the real date is written.
            DR("data") = #12/31/9998#
            ' Mono's DataGrid, bound while its view goes from no row to rows, stops following them.
            If gConta.DVMovimentos.Count = 0 Then frmPrincipal.grdMovimentos.DataSource = Nothing
            gConta.DVMovimentos.Table.Rows.Add(DR)
            If frmPrincipal.grdMovimentos.DataSource Is Nothing Then frmPrincipal.grdMovimentos.DataSource = gConta.DVMovimentos
            frmPrincipal.grdMovimentos.CurrentRowIndex = gConta.DVMovimentos.Count - 1
        Else
            DR = gConta.DVMovimentos.Item(frmPrincipal.grdMovimentos.CurrentRowIndex).Row
        End If

        ' The values go into the row itself: the new one, or the grid's current one for an edit.
        With DR
            .Item("data") = txtDtInicio.Value
            .Item("descrição") = txtDescricao.Text
            .Item("credito") = CDec(txtReceita.Text)
            .Item("debito") = CDec(txtDespesa.Text)
            .Item("login") = IIf(Not cbUtilizador.SelectedValue Is Nothing, cbUtilizador.SelectedValue, DBNull.Value)
            .Item("tipo") = IIf(Not cbCategorias.SelectedValue Is Nothing, cbCategorias.SelectedValue, DBNull.Value)
        End With
        'como o dataview não tem códigos, passa-se os valores manualmente do texto dos combos
        DR("Categoria") = cbCategorias.Text
        DR("utilizador") = cbUtilizador.Text
        frmPrincipal.CalculaSaldo()
        frmPrincipal.grdMovimentos.Refresh()

        If gConta.DVMovimentos.Count > 1 Then
            If frmPrincipal.grdMovimentos.CurrentRowIndex > 0 Then
                frmPrincipal.grdMovimentos.CurrentRowIndex -= 1
                'isto é para selecionar na grelha a linha onde está o focus, pois apesar de estar selecionada isso não a identifica a 100%
                frmPrincipal.grdMovimentos.CurrentRowIndex += 1
            Else
                frmPrincipal.grdMovimentos.CurrentRowIndex += 1
                frmPrincipal.grdMovimentos.CurrentRowIndex -= 1
            End If
        End If
        frmPrincipal.grdMovimentos.Select(frmPrincipal.grdMovimentos.CurrentRowIndex)

        ' The ID is read from the row itself, which the date change may have moved in the view.
        IdModificado(DR("ID"))
        MudarMovimentosAlterados(True)


        Me.Close()

    End Sub

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        Me.Close()
    End Sub

    Public Sub Inserir()
        Dim CMD As OleDb.OleDbCommand

        ' Load and btOk compare this title to choose add mode, so call this before showing the
        ' form.
        Me.Text = recursos.GetString("frmMovimento.TextAdd")
        'caso o dataset não tenha um valor inicial para a coluna com autoincrementação
        If gConta.DS.Movimentos.IDColumn.AutoIncrementSeed = 0 Then
            CMD = New OleDb.OleDbCommand("select max(id) from Movimentos", DbLigacao)

            CMD.Connection.Open()
            'devolve o identity maximo

            Dim RES As Object = CMD.ExecuteScalar

            If Not RES Is DBNull.Value Then
                gConta.DS.Movimentos.IDColumn.AutoIncrementSeed = CLng(RES) + 1
            End If
            CMD.Connection.Close()
        End If

    End Sub

    Public Sub Editar()
        Me.Text = recursos.GetString("frmMovimento.TextEdit")
    End Sub


    ''' <summary>
    ''' Binds the combos by ID; it must run before Load sets SelectedValue from stored IDs.
    ''' </summary>
    Public Sub Inicializa()
        'atribuição da fonte de dados para o combo dos utilizadores
        cbUtilizador.DataSource = gConta.DS.Utilizadores
        cbUtilizador.DisplayMember = "login"
        cbUtilizador.ValueMember = "ID"

        cbCategorias.DataSource = gConta.DS.Tipos
        cbCategorias.DisplayMember = "categoria"
        cbCategorias.ValueMember = "ID"
    End Sub

    Private Sub txtReceita_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtReceita.TextChanged
        If Not IsNumeric(txtReceita.Text) Then Exit Sub
        ' A positive credit sets the debit to 0 and a negative one is reset to "0", which keeps the
        ' two boxes exclusive; a zero, such as "0" and its decimal separator on the way to 0.5, stays.
        If CDec(txtReceita.Text) > Decimal.Zero Then
            txtDespesa.Text = 0
        ElseIf CDec(txtReceita.Text) < Decimal.Zero Then
            txtReceita.Text = "0"
        End If
    End Sub


    Private Sub txtDespesa_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDespesa.TextChanged
        If Not IsNumeric(txtDespesa.Text) Then Exit Sub
        If CDec(txtDespesa.Text) > Decimal.Zero Then
            txtReceita.Text = 0
        ElseIf CDec(txtDespesa.Text) < Decimal.Zero Then
            txtDespesa.Text = "0"
        End If
    End Sub

    Private Sub ValidaTextBoxes(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtReceita.Validating, txtDespesa.Validating
        ' Non-numeric input becomes 0 before formatting, so CDec on save never receives arbitrary
        ' text.
        If Not IsNumeric(sender.Text) Then sender.Text = 0
        sender.Text = Format(CDec(sender.Text), "c")
    End Sub

End Class
