' Form for creating an account from a description and an opening amount. On OK, CriaConta does all
' its database work in one transaction: it inserts the account row, copies the Tipos and
' Utilizadores template rows to the new ID, and records the amount as a credit movement. It then
' refreshes the account list form's grid and loads the new account into the shared current-account
' object. Finally it closes this form and the list form, and opens the account through the main
' form.
Imports System.Data.OleDb
Imports SoftBanking.variaveis
Public Class frmCriarContas
    Private rowConta As DSMovimentos.ContasRow
    Private rowMovimento As DSMovimentos.MovimentosRow

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.lblInfo.Text = variaveis.recursos.GetString("frmCriarConta.lblInfo.Text")
        Me.lblDescricao.Text = variaveis.recursos.GetString("frmCriarConta.lblDescricao.Text")
        Me.Text = variaveis.recursos.GetString("frmCriarConta.Text")
        Me.lblReceita.Text = variaveis.recursos.GetString("frmCriarConta.lblReceita.Text")
        Me.btOk.Text = variaveis.recursos.GetString("btAceitar")
        Me.btCancel.Text = variaveis.recursos.GetString("btCancelar")

    End Sub


    Private Sub frmCriarContas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.txtReceita.Text = Decimal.Zero.ToString("c")
        Me.txtDescricao.Text = variaveis.recursos.GetString("frmCriarConta.txtDescricao.Text")
    End Sub

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Normalises the amount on exit so that CriaConta can later convert it to Double. Non-numeric
    ''' text, zero and negatives all become zero currency, so "-5" shows as 0.
    ''' </summary>
    Private Sub txtReceita_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtReceita.Leave
        If IsNumeric(Me.txtReceita.Text) = False Then
            Me.txtReceita.Text = Decimal.Zero.ToString("c")
        Else

            If CDec(Me.txtReceita.Text) > Decimal.Zero Then
                Me.txtReceita.Text = CDec(Me.txtReceita.Text).ToString("c")
            Else
                Me.txtReceita.Text = Decimal.Zero.ToString("c")
            End If

        End If
    End Sub

    Private Sub txtDescricao_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescricao.Leave
        ' Only an exactly empty string is rejected; whitespace passes this check.
        If Me.txtDescricao.Text.Equals("") Then
            MsgBox(variaveis.recursos.GetString("frmCriarConta.ContaReq"), MsgBoxStyle.Exclamation)
            Me.txtDescricao.Focus()
        End If
    End Sub

    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click
        ' Moving focus here raises Leave on the textbox being edited, so the amount is normalised
        ' before it is read.
        Me.btOk.Focus()
        ' Repeated here because a Leave check may never have run, for example if OK is clicked
        ' without entering the description field.
        If Me.txtDescricao.Text.Equals("") Then
            MsgBox(variaveis.recursos.GetString("frmCriarConta.ContaReq"), MsgBoxStyle.Exclamation)
            Me.txtDescricao.Focus()
            Return
        End If

        Me.CriaConta()
    End Sub

    Private Sub CriaConta()
        Dim cmd As OleDbCommand
        Dim codigoconta As Int16

        cmd = New OleDb.OleDbCommand
        cmd.Connection = variaveis.DbLigacao
        cmd.Connection.Open()
        ' The account, its templates and its opening balance go in one transaction, which the
        ' close undoes if any of them fails.
        Try
            cmd.Transaction = cmd.Connection.BeginTransaction()
            cmd.CommandText = "insert into Contas (descrição,nib,[password]) VALUES (?,'','')"
            cmd.Parameters.AddWithValue("@descricao", Me.txtDescricao.Text)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            ' Runs inside the same transaction and assumes the newest insert holds the highest ID.
            cmd.CommandText = "select max(ID) from Contas"
            codigoconta = cmd.ExecuteScalar

            ' Rows with conta = -1 act as templates; each one is copied under the new account's
            ' ID.
            cmd.CommandText = "insert into Tipos (conta,nivel0,nivel1,nivel2) select " + codigoconta.ToString() + ",nivel0,nivel1,nivel2 from Tipos where conta = -1"
            cmd.ExecuteNonQuery()
            cmd.CommandText = "insert into Utilizadores (conta,login,nome) select " + codigoconta.ToString() + ",login,nome from Utilizadores where conta = -1"
            cmd.ExecuteNonQuery()
            ' The currency text is parsed back to a number and stored as a credit. It has no type
            ' and no user.
            cmd.CommandText = "insert into Movimentos (conta,data,descrição,credito,tipo,utilizador) VALUES (" + codigoconta.ToString() + ",Date(),'Initial Balance','" + CType(Me.txtReceita.Text, Double).ToString() + "',null,null)"
            cmd.ExecuteNonQuery()
            cmd.Transaction.Commit()
        Finally
            cmd.Connection.Close()
        End Try
        ' Reached only after a commit; an exception from any insert propagates past Finally and
        ' skips this navigation.
        variaveis.frmConta.PreencheGrid()

        variaveis.gConta.codigo = codigoconta
        variaveis.gConta.Carrega()

        Me.Close()
        variaveis.frmConta.Close()
        variaveis.frmPrincipal.AbrirConta()

    End Sub


End Class
