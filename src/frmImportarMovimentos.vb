' Runs a four-step wizard that imports bank movements from an Excel workbook, a text file or a QIF
' file into the current account's Movimentos table. Step 1 picks the file. In step 2 the user maps
' column numbers and a date pattern against a raw preview, unless a saved bank profile from
' Importacoes fills those choices and step 2 is skipped. Step 3 parses the file into dt with
' separate income and expense amounts. Step 4 keeps either the rows dated after the account's
' latest movement or the rows selected in the grid, adds them to gConta.DS.Movimentos, and can
' store the mapping under a bank name. mudaPainel drives every move and records the current step
' in painel, which the validation routines read to decide what to check.
Imports System.Globalization
Imports System.Threading
Imports System.IO
Imports System.Data.OleDb
Imports SoftBanking.DataGridBrowser


Public Class frmImportarMovimentos

    ''' <summary>
    ''' Builds the designer controls first, then replaces every caption and column header with the
    ''' text from recursos, keyed by form and control name.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Label11.Text = recursos.GetString("frmImportarMovimentos.Label11.Text")
        btBrowse.Text = recursos.GetString("frmImportarMovimentos.btBrowse.Text")
        lblFicheiro.Text = recursos.GetString("frmImportarMovimentos.lblFicheiro.Text")
        llFrente.Text = recursos.GetString("frmImportarMovimentos.llFrente.Text")
        llTras.Text = recursos.GetString("frmImportarMovimentos.llTras.Text")
        llCriar.Text = recursos.GetString("frmImportarMovimentos.llCriar.Text")
        Me.Text = recursos.GetString("frmImportarMovimentos.Text")
        dgDespesa.HeaderText = recursos.GetString("frmImportarMovimentos.dgDespesa.HeaderText")
        dgReceita.HeaderText = recursos.GetString("frmImportarMovimentos.dgReceita.HeaderText")
        dgDescricao.HeaderText = recursos.GetString("frmImportarMovimentos.dgDescricao.HeaderText")
        dgData.HeaderText = recursos.GetString("frmImportarMovimentos.dgData.HeaderText")
        Label9.Text = recursos.GetString("frmImportarMovimentos.Label9.Text")
        btTerminar.Text = recursos.GetString("frmImportarMovimentos.btTerminar.Text")
        btSalvar.Text = recursos.GetString("frmImportarMovimentos.btSalvar.Text")
        lblSalvar.Text = recursos.GetString("frmImportarMovimentos.lblSalvar.Text")
        Label7.Text = recursos.GetString("frmImportarMovimentos.Label7.Text")
        Label4.Text = recursos.GetString("frmImportarMovimentos.Label4.Text")
        Label3.Text = recursos.GetString("frmImportarMovimentos.Label3.Text")
        Label1.Text = recursos.GetString("frmImportarMovimentos.Label1.Text")
        Label6.Text = recursos.GetString("frmImportarMovimentos.Label6.Text")
        Label8.Text = recursos.GetString("frmImportarMovimentos.Label8.Text")
        Label12.Text = recursos.GetString("frmImportarMovimentos.Label12.Text")
        Label5.Text = recursos.GetString("frmImportarMovimentos.Label5.Text")
    End Sub


    ''' <summary>
    ''' Saved bank import profiles loaded from Importacoes by CarregarBancos; its id primary key
    ''' lets mudaPainel find the selected profile, and btSalvar scans its banco column for an
    ''' existing name.
    ''' </summary>
    Dim tbBancos As New DataTable
    ''' <summary>
    ''' Parsed movements with columns Data, Descricao, Receita and Despesa; rebuilt by
    ''' CarregarEspecifico, then filtered and copied into the account by PreencherMovimentos.
    ''' </summary>
    Public dt As New DataTable("importar")
    ''' <summary>
    ''' Step currently shown, 1 to 4, and 0 until Load calls mudaPainel(1); ValidacoesPainelGrid
    ''' checks the step being left, not the one being entered.
    ''' </summary>
    Dim painel As Short
    ''' <summary>
    ''' Latest date among the account's existing movements; VerificaDataSuperior sets it and
    ''' PreencherMovimentos reads it, so the check must run first.
    ''' </summary>
    Dim dtMax As Date
    ''' <summary>
    ''' How many column numbers each mapping combo offers, starting at 1.
    ''' </summary>
    Dim NUMEROCAMPOS As Short = 10
    ''' <summary>
    ''' Adapter used only to fill tbBancos, over the application's shared DbLigacao connection.
    ''' </summary>
    Dim sql As New OleDb.OleDbDataAdapter("select * from Importacoes", DbLigacao)
    ''' <summary>
    ''' Set by ValidacoesPainelGrid when leaving step 1; every loader reads its path, folder, name
    ''' or extension.
    ''' </summary>
    Dim ficheiro As FileInfo
    ''' <summary>
    ''' Column numbers as the user sees them, starting at 1; CarregarEspecifico subtracts one before
    ''' indexing the raw table.
    ''' </summary>
    Dim colData As Short
    Dim colDescricao As Short
    Dim colReceita As Short
    Dim colDespesa As Short
    ''' <summary>
    ''' True only when step 2 was reached through llCriar; it forces the raw preview even when a
    ''' saved bank is selected.
    ''' </summary>
    Dim CriarNovo As Boolean


    ''' <summary>
    ''' Stores the current column mapping and date pattern under the bank name in txtBanco, updating
    ''' the matching Importacoes row after a Yes or inserting a new one. The name is trimmed and
    ''' upper-cased both for the duplicate check and for the write, so " caixa " and "CAIXA" count
    ''' as one bank.
    ''' </summary>
    Private Sub btSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSalvar.Click
        Dim cmd As New OleDbCommand
        Dim Resultado As Short
        Dim row As DataRow
        Dim encontrou As Boolean
        Dim resp As MsgBoxResult

        If txtBanco.Text.Equals("") Then
            MsgBox(recursos.GetString("frmImportarMovimentos.BancoObrigatorio"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        'verificar se o banco existe
        encontrou = False
        ' Only the tbBancos rows loaded when the form opened are searched, skipping null names.
        For Each row In tbBancos.Rows
            If row("banco") IsNot DBNull.Value Then
                If row("banco") = UCase(Trim(txtBanco.Text)) Then
                    encontrou = True
                    Exit For
                End If
            End If
        Next

        cmd.Connection = DbLigacao

        If encontrou Then
            resp = MsgBox(recursos.GetString("frmImportarMovimentos.BancoExiste"), MsgBoxStyle.YesNo)
            If resp = MsgBoxResult.No Then Exit Sub

            ' OleDb parameters are positional: each "?" takes the next added parameter, so the Add
            ' calls must follow the placeholder order, which differs between this update and the
            ' insert. CShort requires every column combo to hold a whole number.
            cmd.CommandText = "update Importacoes set data = ?, descricao = ?, receita = ?, despesa = ?, formato_data = ? where banco = ?"
            cmd.Parameters.AddWithValue("?", CShort(cbData.Text))
            cmd.Parameters.AddWithValue("?", CShort(cbDescricao.Text))
            cmd.Parameters.AddWithValue("?", CShort(cbReceita.Text))
            cmd.Parameters.AddWithValue("?", CShort(cbDespesa.Text))
            cmd.Parameters.AddWithValue("?", cbDataFormato.Text)
            cmd.Parameters.AddWithValue("?", UCase(Trim(txtBanco.Text)))
            ' The connection is opened only for this command and closed in Finally even if the
            ' command throws.
            cmd.Connection.Open()
            Try
                Resultado = cmd.ExecuteNonQuery()
            Finally
                cmd.Connection.Close()
            End Try
        Else
            cmd.CommandText = "insert into Importacoes (banco,data,descricao,receita,despesa,formato_data) values (?,?,?,?,?,?)"
            cmd.Parameters.AddWithValue("?", UCase(Trim(txtBanco.Text)))
            cmd.Parameters.AddWithValue("?", CShort(cbData.Text))
            cmd.Parameters.AddWithValue("?", CShort(cbDescricao.Text))
            cmd.Parameters.AddWithValue("?", CShort(cbReceita.Text))
            cmd.Parameters.AddWithValue("?", CShort(cbDespesa.Text))
            cmd.Parameters.AddWithValue("?", cbDataFormato.Text)
            cmd.Connection.Open()
            Try
                Resultado = cmd.ExecuteNonQuery()
            Finally
                cmd.Connection.Close()
            End Try
        End If

        ' ExecuteNonQuery returns the number of rows affected; on 1 the button is disabled so the
        ' same step cannot save twice.
        If Resultado = 0 Then
            MsgBox(recursos.GetString("frmImportarMovimentos.BancoErro"))
        End If
        If Resultado = 1 Then
            MsgBox(recursos.GetString("frmImportarMovimentos.BancoGravado"))
            btSalvar.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Defines dt's four typed columns, fills the column combos and the bank list, then shows step
    ''' 1; CarregarBancos must run before any step looks up a saved bank.
    ''' </summary>
    Private Sub frmImportarMovimentos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dt.Columns.Clear()
        dt.TableName = "importar"
        dt.Columns.Add("Data", System.Type.GetType("System.DateTime"))
        dt.Columns.Add("Descricao", System.Type.GetType("System.String"))
        dt.Columns.Add("Receita", System.Type.GetType("System.Decimal"))
        dt.Columns.Add("Despesa", System.Type.GetType("System.Decimal"))
        CarregaCombos()
        CarregarBancos()
        mudaPainel(1)
    End Sub


    ''' <summary>
    ''' Recalculates the main form's balance before closing so the movements added in step 4 are
    ''' counted.
    ''' </summary>
    Private Sub btTerminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btTerminar.Click
        frmPrincipal.CalculaSaldo()
        Me.Close()
    End Sub

    Private Sub btBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBrowse.Click

        Dim OpenFileDialog1 As New System.Windows.Forms.OpenFileDialog()
        OpenFileDialog1.InitialDirectory = CurDir()
        OpenFileDialog1.Filter = recursos.GetString("frmImportarMovimentos.openFileDialog1.Filter")
        OpenFileDialog1.FilterIndex = 1

        ' Only a confirmed dialog changes txtCaminho; whether the file exists is checked later,
        ' when leaving step 1.
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            If OpenFileDialog1.CheckFileExists = True Then
                txtCaminho.Text = OpenFileDialog1.FileName
            End If
        End If

    End Sub

    ''' <summary>
    ''' Central navigation: ind is clamped to 1..4 and each block below tests ind in turn, so one
    ''' call can run two blocks when an earlier block changes ind. painel takes the final ind only
    ''' at the end, and an Exit Sub after a failed validation leaves both painel and the visible
    ''' panel unchanged.
    ''' </summary>
    Private Sub mudaPainel(ByVal ind As Short)
        If ind < 1 Then ind = 1
        If ind > 4 Then ind = 4

        ' Step 1 clears the grid and leaves only the forward link and llCriar available.
        If ind = 1 Then
            pnBrowse.BringToFront()
            MudaBotoes(False, True, True)
            dgImportar.DataSource = Nothing
            txtCaminho.Focus()
        End If

        If ind = 2 Then
            ' With no saved bank, or when llCriar forces it, the raw file goes into the grid so
            ' the user can read off column numbers for the mapping.
            If CriarNovo Or cbBanco.Text.Equals("") Then
                If Not ValidacoesPainelGrid() Then Exit Sub
                ImportarTudo()
                MudaBotoes(True, True, False)
                dgImportar.Visible = True
                pnConfigurar.BringToFront()
            Else
                ' Moving forward with a saved bank: the profile fills the combos and ind becomes
                ' 3, so the step 3 block runs in this same call and step 2 is never shown.
                ' Rows.Find relies on the primary key set in CarregarBancos.
                If painel < ind Then
                    Dim row As DataRow = tbBancos.Rows.Find(CShort(cbBanco.SelectedValue))
                    cbData.Text = row("data")
                    cbDescricao.Text = row("descricao")
                    cbReceita.Text = row("receita")
                    cbDespesa.Text = row("despesa")
                    cbDataFormato.Text = row("formato_data")
                    ind = ind + 1
                Else
                    ' Moving back from step 3 with a saved bank skips step 2 and returns to step
                    ' 1; the recursive call redraws step 1, and setting ind to 1 stops the later
                    ' blocks.
                    painel = 1
                    mudaPainel(1)
                    ind = 1
                End If
            End If
        End If

        ' Step 3 parses the whole file with the chosen columns; the combo texts convert to Short
        ' implicitly as they are stored.
        If ind = 3 Then
            If Not ValidacoesPainelGrid() Then Exit Sub
            colData = cbData.Text
            colDescricao = cbDescricao.Text
            colReceita = cbReceita.Text
            colDespesa = cbDespesa.Text
            ImportarEspecifico()
            MudaBotoes(True, True, False)
            pnFinal.BringToFront()
            ' cbTipo index 0 imports only rows later than the account's latest movement; index 1
            ' imports the rows selected in the grid.
            cbTipo.SelectedIndex = 0
        End If

        ' Step 4 commits the rows and disables both links, so this step has no way back.
        If ind = 4 Then
            If Not ValidacoesPainelTerminar() Then Exit Sub
            PreencherMovimentos()
            dgImportar.DataSource = Nothing

            ' The save-profile controls appear only when no saved bank is selected.
            If cbBanco.Text = "" Then
                btSalvar.Visible = True
                lblSalvar.Visible = True
                txtBanco.Visible = True
            Else
                btSalvar.Visible = False
                lblSalvar.Visible = False
                txtBanco.Visible = False
            End If
            pnTerminar.BringToFront()
            MudaBotoes(False, False, False)
        End If

        ' Set last, so every block above still compares against the step being left.
        painel = ind
    End Sub

    ''' <summary>
    ''' Returns False, with a message, at the first failed check; returns True only when dt has rows
    ''' and the check for the chosen cbTipo passes.
    ''' </summary>
    Private Function ValidacoesPainelTerminar() As Boolean

        If dt.Rows.Count = 0 Then
            MsgBox(recursos.GetString("frmImportarMovimentos.SemMovimentos"), MsgBoxStyle.Exclamation)
            Exit Function
        End If

        'activar a conta
        frmPrincipal.ContasSalvar.PerformClick()
        ' For "newer rows only" this also sets dtMax, which PreencherMovimentos reads next.
        If cbTipo.SelectedIndex = 0 Then
            If Not VerificaDataSuperior() Then Exit Function
        End If

        If cbTipo.SelectedIndex = 1 Then
            If Not VerificaSeleccionados() Then Exit Function
        End If
        ValidacoesPainelTerminar = True
    End Function

    ''' <summary>
    ''' Finds the latest Data among the account's existing movements, starting from 1 January 1800,
    ''' so an empty account lets every imported row count as newer. Returns True only if at least
    ''' one dt row is strictly later. Example: if the account's last movement is on day D and every
    ''' imported row is dated D or earlier, the result is False and a message is shown.
    ''' </summary>
    Private Function VerificaDataSuperior() As Boolean
        Dim dateM As Date
        Dim comparar As Boolean = False
        Dim row As DataRow

        dtMax = New Date(1800, 1, 1)

        'encontrar a data máxima
        For Each row In gConta.DS.Movimentos.Rows
            dateM = CDate(row("Data"))
            If dateM >= dtMax Then
                dtMax = dateM
            End If
        Next

        'para as datas superiores
        For Each row In dt.Rows
            ' The comparison is strict: a row on the same day as the latest movement is not new,
            ' which matches the <= removal in PreencherMovimentos.
            dateM = row("Data")
            If dateM > dtMax Then
                comparar = True
                Exit For
            End If
        Next

        If Not comparar Then
            MsgBox(recursos.GetString("frmImportarMovimentos.SemMovimentosNovos"), MsgBoxStyle.Information)
        End If

        VerificaDataSuperior = comparar
    End Function

    ''' <summary>
    ''' Returns True when at least one grid row within dt's row count is selected; otherwise shows a
    ''' message and returns False.
    ''' </summary>
    Private Function VerificaSeleccionados() As Boolean
        Dim Res As Boolean = False
        Dim i As Short

        For i = 0 To dt.Rows.Count - 1
            If dgImportar.IsSelected(i) Then
                Res = True
                Exit For
            End If
        Next
        If Not Res Then
            MsgBox(recursos.GetString("frmImportarMovimentos.SemMovimentoSelecciona"), MsgBoxStyle.Information)
        End If
        VerificaSeleccionados = Res
    End Function

    ''' <summary>
    ''' Works in two passes. The first collects, in ascending order, the indices of dt rows not to
    ''' import; the grid selection is read before any removal, while those indices still match. The
    ''' second removes them from the highest index down, so no removal shifts an index still
    ''' waiting. The remaining rows are then copied into the account's movements.
    ''' </summary>
    Private Function PreencherMovimentos()
        ' One slot larger than the row count, which is enough for every row; trimmed below to the
        ' slots actually used.
        Dim Apagar(dt.Rows.Count) As Short
        Dim rowIns As DSMovimentos.MovimentosRow
        Dim contApagar As Short

        'colocar em apagar todos os que não importar
        contApagar = 0
        If cbTipo.SelectedIndex = 0 Then
            For i As Short = 0 To dt.Rows.Count - 1
                If CDate(dt.Rows(i)("Data")) <= dtMax Then
                    Apagar.SetValue(i, contApagar)
                    contApagar = contApagar + 1
                End If
            Next
        End If

        If cbTipo.SelectedIndex = 1 Then
            For i As Short = 0 To dt.Rows.Count - 1
                If Not dgImportar.IsSelected(i) Then
                    Apagar.SetValue(i, contApagar)
                    contApagar = contApagar + 1
                End If
            Next
        End If

        ' contApagar now holds the last used index; with nothing to remove it is -1, ReDim yields
        ' an empty array and the loop runs zero times. Example: five rows with rows 1 and 3
        ' excluded give Apagar {1, 3}, removed as 3 then 1.
        contApagar = contApagar - 1

        'redimensionar
        ReDim Preserve Apagar(contApagar)

        For i As Short = contApagar To 0 Step -1
            dt.Rows.RemoveAt(Apagar(i))
        Next

        'inserir
        For Each row As DataRow In dt.Rows
            ' Each kept row maps Receita to credito and Despesa to debito and is tagged with the
            ' account's codigo.
            rowIns = gConta.DS.Movimentos.NewMovimentosRow
            rowIns.data = row("Data")
            rowIns.descrição = row("Descricao")
            rowIns.credito = row("Receita")
            rowIns.debito = row("Despesa")
            rowIns.conta = gConta.codigo
            gConta.DS.Movimentos.AddMovimentosRow(rowIns)
        Next
        MudarMovimentosAlterados(True)
    End Function

    ''' <summary>
    ''' Validates the step being left, not the target. From step 1 the file must exist; from step 2
    ''' every mapping combo and the date pattern must be filled; from any other step it returns True
    ''' at once. ficheiro is assigned here, so every loader depends on step 1 having passed.
    ''' </summary>
    Private Function ValidacoesPainelGrid() As Boolean
        ValidacoesPainelGrid = False

        If painel = 1 Then
            If txtCaminho.Text.Equals("") Then
                MsgBox(recursos.GetString("frmImportarMovimentos.FicheiroNaoExiste"))
                Exit Function
            End If
            'Verificar se o ficheiro é valido
            ficheiro = New FileInfo(txtCaminho.Text)
            If Not ficheiro.Exists Then
                MsgBox(recursos.GetString("frmImportarMovimentos.FicheiroNaoExiste"))
                Exit Function
            End If
        End If


        If painel = 2 Then
            If cbData.Text = "" Then
                MsgBox(recursos.GetString("frmImportarMovimentos.SeleccionaColunaData"), MsgBoxStyle.Exclamation)
                Exit Function
            End If
            If cbDescricao.Text = "" Then
                MsgBox(recursos.GetString("frmImportarMovimentos.SeleccionaColunaDesc"), MsgBoxStyle.Exclamation)
                Exit Function
            End If
            If cbReceita.Text = "" Then
                MsgBox(recursos.GetString("frmImportarMovimentos.SeleccionaColunaCredito"), MsgBoxStyle.Exclamation)
                Exit Function
            End If
            If cbDespesa.Text = "" Then
                MsgBox(recursos.GetString("frmImportarMovimentos.SeleccionaColunaDebito"), MsgBoxStyle.Exclamation)
                Exit Function
            End If
            If cbDataFormato.Text = "" Then
                MsgBox(recursos.GetString("frmImportarMovimentos.FormataColunaData"), MsgBoxStyle.Exclamation)
                Exit Function
            End If
            ' CompareMethod.Text makes each Replace case-blind, so any d or D becomes d, any y or
            ' Y becomes y, and any m or M becomes M (month). Example: "DD/mm/YYYY" becomes
            ' "dd/MM/yyyy", and the pattern cannot express minutes.
            Dim data_formato As String = cbDataFormato.Text
            data_formato = Replace(data_formato, "D", "d", , , CompareMethod.Text)
            data_formato = Replace(data_formato, "Y", "y", , , CompareMethod.Text)
            data_formato = Replace(data_formato, "m", "M", , , CompareMethod.Text)
            cbDataFormato.Text = data_formato
        End If
        ValidacoesPainelGrid = True
    End Function

    ''' <summary>
    ''' estado1 enables the back link, estado2 the forward link, and estadoCriar shows llCriar.
    ''' </summary>
    Private Sub MudaBotoes(ByVal estado1 As Boolean, ByVal estado2 As Boolean, ByVal estadoCriar As Boolean)
        llTras.Enabled = estado1
        llFrente.Enabled = estado2
        llCriar.Visible = estadoCriar
    End Sub

    ''' <summary>
    ''' Ordinary navigation clears CriarNovo, so a selected saved bank is used again unless llCriar
    ''' is chosen.
    ''' </summary>
    Private Sub llFrente_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llFrente.LinkClicked
        CriarNovo = False
        mudaPainel(painel + 1)
    End Sub

    Private Sub llTras_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llTras.LinkClicked
        CriarNovo = False
        mudaPainel(painel - 1)
    End Sub

    ''' <summary>
    ''' Selects the first bank in the list and forces the raw-preview path of step 2.
    ''' </summary>
    Private Sub llCriar_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llCriar.LinkClicked
        cbBanco.SelectedIndex = 0
        CriarNovo = True
        mudaPainel(painel + 1)
    End Sub

    ''' <summary>
    ''' Fills tbBancos from Importacoes and makes id the primary key that mudaPainel's Rows.Find
    ''' needs; the combo shows banco and returns id as SelectedValue.
    ''' </summary>
    Private Sub CarregarBancos()
        Dim key(1) As DataColumn

        sql.Fill(tbBancos)
        key(0) = tbBancos.Columns("id")
        tbBancos.PrimaryKey = key
        cbBanco.DataSource = tbBancos
        cbBanco.DisplayMember = "banco"
        cbBanco.ValueMember = "id"
    End Sub

    ''' <summary>
    ''' Loads the raw file into the grid for step 2, choosing the loader by extension.
    ''' </summary>
    Private Sub ImportarTudo()
        ' The extension is read case-blind, so ".XLS" is a workbook too. Anything other than ".xls"
        ' or ".qif" is read with the text driver.
        Dim extensao As String = LCase(ficheiro.Extension)
        If extensao = ".xls" Then
            ConnectToExcel()
            Exit Sub
        End If
        If extensao = ".qif" Then
            ConnectToQIF()
            Exit Sub
        End If
        ConnectToText()
    End Sub

    ''' <summary>
    ''' Uses the same extension routing as ImportarTudo and passes CarregarEspecifico its loader
    ''' code: 1 for Excel, 3 for QIF, 2 for anything else.
    ''' </summary>
    Private Sub ImportarEspecifico()
        Dim extensao As String = LCase(ficheiro.Extension)

        If extensao = ".xls" Then
            CarregarEspecifico(1)
            Exit Sub
        End If
        If extensao = ".qif" Then
            CarregarEspecifico(3)
            Exit Sub
        End If
        CarregarEspecifico(2)
    End Sub


    Private Sub ConnectToQIF()
        'coloca a informação na grid de todos
        Dim t As New DataTable

        CarregaTabelaQIF(t)
        dgImportar.DataSource = t
    End Sub

    ''' <summary>
    ''' Loads the raw table with the loader chosen by val, then rebuilds dt from it. A row is kept
    ''' only when its date column parses and both amount columns are numeric, so header and blank
    ''' lines drop out silently. Rows are read from last to first, so dt holds them in reverse file
    ''' order.
    ''' </summary>
    Private Sub CarregarEspecifico(ByVal val As Integer)
        'dt é a tabela que vai ser carregada com a informação
        Dim colDataT As Short = colData - 1
        ' The combos count columns from 1, while the raw table is indexed from 0.
        Dim colDescricaoT As Short = colDescricao - 1
        Dim colReceitaT As Short = colReceita - 1
        Dim colDespesaT As Short = colDespesa - 1
        Dim t As New DataTable
        Dim cultureOriginal As CultureInfo
        Dim nlet, i As Short
        Dim row As DataRow
        Dim data As Date
        Dim valor As String
        Dim Exc As Exception

        Select Case val
            Case 1
                CarregaTabelaExcel(t)
            Case 2
                CarregaTabelaText(t)
            Case 3
                CarregaTabelaQIF(t)
        End Select


        'guardar a cultura
        cultureOriginal = Thread.CurrentThread.CurrentCulture
        'colocar a cultura para USA
        Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture("en-US")
        'mudar o formato da data
        Thread.CurrentThread.CurrentCulture.DateTimeFormat.ShortDatePattern = cbDataFormato.Text

        ' IsDate and CDate parse with the thread culture, set above to en-US with the chosen
        ' ShortDatePattern. The original culture is restored in Finally, so an error cannot leave
        ' the thread switched.
        dt.Columns.Clear()
        dt.Rows.Clear()
        dt.Columns.Add("Data", System.Type.GetType("System.DateTime"))
        dt.Columns.Add("Descricao", System.Type.GetType("System.String"))
        dt.Columns.Add("Receita", System.Type.GetType("System.Decimal"))
        dt.Columns.Add("Despesa", System.Type.GetType("System.Decimal"))
        'rececorre todas as linhas

        Try
            For i = t.Rows.Count - 1 To 0 Step -1
                ' The progress bar cycles through 0..9 as the rows go by.
                pb.Value = i Mod 10
                'verifica se o conteudo da coluna colData é data
                If IsDate(t.Rows(i)(colDataT)) And IsNumeric(t.Rows(i)(colReceitaT)) And IsNumeric(t.Rows(i)(colDespesaT)) Then
                    row = dt.NewRow
                    data = CDate(t.Rows(i)(colDataT))
                    row("Data") = data
                    If t.Rows(i)(colDescricaoT) Is DBNull.Value Then
                        row("Descricao") = ""
                    Else
                        row("Descricao") = CStr(t.Rows(i)(colDescricaoT))
                    End If
                    'achar o número de caracteres a seguir a virgula
                    valor = CStr(t.Rows(i)(colReceitaT))
                    If Len(valor) - 3 >= 0 Then
                        nlet = Len(valor) - 2
                    End If
                    If nlet > 0 Then
                        ' Replace with a start position returns only the text from that position
                        ' on, so each line keeps the first nlet-1 characters and rewrites only the
                        ' last three. With the en-US defaults both decimal separators are a point,
                        ' so the first line changes nothing and the second turns a comma there
                        ' into a point: "12,50" gives nlet 3, then "12" & ".50" = "12.50".
                        valor = Mid(valor, 1, nlet - 1) & Replace(valor, Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator, Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencyDecimalSeparator, nlet, , CompareMethod.Binary)
                        valor = Mid(valor, 1, nlet - 1) & Replace(valor, Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencyGroupSeparator, Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencyDecimalSeparator, nlet, , CompareMethod.Binary)
                    End If
                    ' With one shared column, a zero or positive amount is income and a negative
                    ' one goes to Despesa below; with two columns each side takes the absolute
                    ' value of its own column. Example: a shared column holding "-20,00" gives
                    ' Receita 0 and Despesa 20.
                    If colReceitaT = colDespesaT And CDec(valor) >= 0 Then
                        row("Receita") = Math.Abs(CDec(valor))
                    Else
                        row("Receita") = 0
                    End If

                    If colReceitaT <> colDespesaT Then
                        row("Receita") = Math.Abs(CDec(valor))
                    End If

                    'achar o número de caracteres a seguir a virgula
                    valor = CStr(t.Rows(i)(colDespesaT))
                    If Len(valor) - 3 >= 0 Then
                        nlet = Len(valor) - 2
                    End If
                    If nlet > 0 Then
                        valor = Mid(valor, 1, nlet - 1) & Replace(valor, Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator, Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencyDecimalSeparator, nlet, , CompareMethod.Binary)
                        valor = Mid(valor, 1, nlet - 1) & Replace(valor, Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencyGroupSeparator, Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencyDecimalSeparator, nlet, , CompareMethod.Binary)
                    End If
                    ' Zero passes both the >= and <= tests, so a zero in a shared column gives 0
                    ' on both sides.
                    If colReceitaT = colDespesaT And CDec(valor) <= 0 Then
                        row("Despesa") = Math.Abs(CDec(valor))
                    Else
                        row("Despesa") = 0
                    End If
                    If colReceitaT <> colDespesaT Then
                        row("Despesa") = Math.Abs(CDec(valor))
                    End If
                    dt.Rows.Add(row)
                End If
            Next
        Catch Exc
            ' The first failing row ends the loop; rows already added stay in dt and are still
            ' shown.
            MsgBox(Exc.Message)
        Finally
            'na grid dt
            dgImportar.DataSource = dt
            'coloca a cultura original
            Thread.CurrentThread.CurrentCulture = cultureOriginal
            ' Hides the progress bar and resets its range to 0..10.
            ActivaPB(False, 0, 10)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the workbook through the Jet OLE DB provider and reads the first table the schema
    ''' lists. The columns are then renamed 1, 2, 3… to match the numbers in the mapping combos. An
    ''' error is shown and leaves tab with whatever had been filled.
    ''' </summary>
    Private Sub CarregaTabelaExcel(ByRef tab As DataTable)
        Dim conn As OleDbConnection
        Dim tabExc As DataTable
        Dim da As OleDbDataAdapter
        Dim str As String
        Dim Exc As Exception

        str = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ficheiro.FullName & ";Extended Properties=Excel 8.0"
        tab.Rows.Clear()
        conn = New OleDbConnection(str)

        Try
            conn.Open()

            'pegar no nome da primeira tabela
            tabExc = conn.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, Nothing)
            ' Every "$" is stripped from the table name and exactly one is appended inside the
            ' brackets.
            str = "select * from [" & Replace(CStr(tabExc.Rows(0)("TABLE_NAME")), "$", "") & "$]"
            da = New OleDbDataAdapter(str, conn)
            da.Fill(tab)

            'colocar o nome das colunas correctamente
            CabecalhoTabela(tab)

        Catch Exc
            MsgBox(Exc.Message)
        Finally
            conn.Close()
        End Try

    End Sub

    Private Sub ConnectToExcel()
        Dim t As New DataTable
        CarregaTabelaExcel(t)
        dgImportar.DataSource = t
    End Sub

    Private Sub ConnectToText()
        Dim t As New DataTable

        CarregaTabelaText(t)
        dgImportar.DataSource = t
    End Sub

    ''' <summary>
    ''' Reads the QIF file line by line into four text columns for date, payee, income and expense,
    ''' named with the grid's localized headers. The first character of each line picks the field: D
    ''' is the date, P the payee, T the amount. "^" adds the record and starts a new one, so a
    ''' record without a closing "^" is never added. Other lines are ignored.
    ''' </summary>
    Private Sub CarregaTabelaQIF(ByRef tab As DataTable)
        Dim ws As StreamReader
        Dim w As String
        Dim row As DataRow
        Dim Exc As Exception

        tab.Rows.Clear()
        tab.Columns.Clear()
        tab.Columns.Add(recursos.GetString("frmImportarMovimentos.dgData.HeaderText"), System.Type.GetType("System.String"))
        tab.Columns.Add(recursos.GetString("frmImportarMovimentos.dgDescricao.HeaderText"), System.Type.GetType("System.String"))
        tab.Columns.Add(recursos.GetString("frmImportarMovimentos.dgReceita.HeaderText"), System.Type.GetType("System.String"))
        tab.Columns.Add(recursos.GetString("frmImportarMovimentos.dgDespesa.HeaderText"), System.Type.GetType("System.String"))

        Try
            ws = File.OpenText(ficheiro.FullName)

            'tabela temporaria
            row = tab.NewRow
            While ws.Peek > -1
                w = ws.ReadLine
                If CStr(w.Chars(0)) = "P" Then
                    row(1) = Mid(w, 2)
                End If
                If CStr(w.Chars(0)) = "D" Then
                    row(0) = Mid(w, 2)
                End If

                If CStr(w.Chars(0)) = "T" Then
                    'Verifica se é recebimento ou despesa
                    ' QIF amounts use "." for decimals and may group thousands with ",", which Val
                    ' would stop at; so the commas go first. The text keeps no group separator of its
                    ' own, which CarregarEspecifico would not read under every culture.
                    Dim montante As Double = Val(Replace(Mid(w, 2), ",", ""))
                    ' Zero counts as income. Format uses the culture active at this point, before
                    ' CarregarEspecifico switches to en-US, so a comma-decimal culture writes
                    ' "1234,50", which CarregarEspecifico turns back into "1234.50".
                    If montante >= 0 Then
                        row(2) = Format(Math.Abs(montante), "0.00")
                        row(3) = 0
                    Else
                        row(3) = Format(Math.Abs(montante), "0.00")
                        row(2) = 0
                    End If
                End If

                If CStr(w.Chars(0)) = "^" Then
                    tab.Rows.Add(row)
                    row = tab.NewRow
                End If
            End While
        Catch Exc
            MsgBox(Exc.Message)
        Finally
            ' ws is still Nothing if opening the file failed.
            If ws IsNot Nothing Then
                ws.Close()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Uses the Jet text driver, where the data source is the file's folder and the table is the
    ''' file name. The columns keep the names the driver gives them, since CarregarEspecifico reads
    ''' them only by position.
    ''' </summary>
    Private Sub CarregaTabelaText(ByRef tab As DataTable)
        Dim da As OleDbDataAdapter
        Dim ligacao As OleDbConnection
        Dim textLig As String
        Dim Exc As Exception

        textLig = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ficheiro.DirectoryName & ";Extended Properties=Text"
        ligacao = New OleDbConnection(textLig)
        ligacao.Open()
        da = New OleDbDataAdapter("Select * from [" & ficheiro.Name & "]", ligacao)
        Try
            da.Fill(tab)
        Catch Exc
            MsgBox(Exc.Message)
        Finally
            ligacao.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Renames the columns "1", "2", … by position, matching the numbers offered in the mapping
    ''' combos.
    ''' </summary>
    Private Sub CabecalhoTabela(ByRef t As DataTable)
        Dim i As Integer

        For i = 0 To t.Columns.Count - 1
            t.Columns(i).ColumnName = CStr(i + 1)
        Next i
    End Sub

    ''' <summary>
    ''' Each combo lists the numbers 1 to NUMEROCAMPOS, the column numbers a user can map.
    ''' </summary>
    Private Sub CarregaCombos()
        Dim i As Short
        'limpar
        cbData.Items.Clear()
        cbDescricao.Items.Clear()
        cbReceita.Items.Clear()
        cbDespesa.Items.Clear()

        For i = 1 To NUMEROCAMPOS
            cbData.Items.Add(i)
            cbDescricao.Items.Add(i)
            cbReceita.Items.Add(i)
            cbDespesa.Items.Add(i)
        Next i
    End Sub

    ''' <summary>
    ''' The range is set before the value, so the value always falls between minimum and maximum.
    ''' </summary>
    Private Sub ActivaPB(ByVal estado As Boolean, ByVal minimo As Short, ByVal maximo As Short)
        pb.Minimum = minimo
        pb.Maximum = maximo
        pb.Value = minimo
        pb.Visible = estado
    End Sub

End Class
