' Imports an older-format database into the application's current database and then removes the
' old file. The form is built with the old file's path and password. ImportarBD reads the version
' from the opcoes table and, for version 1.0.0 only, runs three steps in order. ImportaGeral
' copies accounts, users, types and transactions into four in-memory tables, ExisteIDs shifts IDs
' that clash with the current database, and PreencherBDActual inserts the shifted rows. The four
' DataTables carry rows between these steps, so the steps must run in that order.
Imports System.Data.OleDb
Public Class FrmVersoesAnteriores
    ''' <summary>
    ''' Connection to the old database. Its connection string is set from bdAbrir and passAbrir
    ''' before each use, and ImportaGeral reuses that string for its adapters.
    ''' </summary>
    Dim pLigacao As New OleDbConnection
    Dim bdAbrir As String
    Dim passAbrir As String
    ''' <summary>
    ''' Rows read from the old database are kept here in memory, so ID renumbering can change them
    ''' before they are written to the current database.
    ''' </summary>
    Dim dtContas As New DataTable
    Dim dtUtilizadores As New DataTable
    Dim dtTipos As New DataTable
    Dim dtMovimentos As New DataTable
    ''' <summary>
    ''' Sets the captions from the resource strings and keeps the old database's path and password;
    ''' no connection is opened here.
    ''' </summary>
    Sub New(ByVal bd As String, ByVal pass As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Text = variaveis.recursos.GetString("frmVersoesAnteriores.Text")
        Me.btActualiza.Text = variaveis.recursos.GetString("frmVersoesAnteriores.btActualiza.Text")
        Me.chkApaga.Text = variaveis.recursos.GetString("frmVersoesAnteriores.chkApaga.Text")
        Me.btCancelar.Text = variaveis.recursos.GetString("frmVersoesAnteriores.btCancelar.Text")
        Me.lblMensagem.Text = variaveis.recursos.GetString("frmVersoesAnteriores.lblMensagem.Text")

        bdAbrir = bd
        passAbrir = pass

    End Sub

    ''' <summary>
    ''' Funçao que verifica a ligação com a BD.
    ''' </summary>
    ''' <returns>Devolve true caso haja ligacao ou false caso contrario</returns>
    Public Function VerificaLigacao() As Boolean
        ' Opens and closes the old database only to test that it can be reached. On failure the
        ' message is shown, and the Finally still closes the connection before False is returned.
        pLigacao.ConnectionString = variaveis.CriaStringLigacao(bdAbrir, passAbrir)
        Try
            pLigacao.Open()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)

            Return False
        Finally
            pLigacao.Close()
        End Try

        Return True
    End Function

    Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelar.Click
        ' Cancelling deletes the old file only when the check box is ticked; the form closes
        ' either way.
        If Me.chkApaga.Checked Then
            ApagaBD()
        End If

        Me.Close()
    End Sub

    Private Function ApagaBD() As Boolean
        Try
            ' Kill removes the file at bdAbrir from disk. Any exception is shown and makes the
            ' function return False.
            Kill(bdAbrir)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Return False
        End Try
        Return True
    End Function

    Private Sub btActualiza_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btActualiza.Click
        ' After a successful import the old file is deleted whatever the check box says. On
        ' failure the form stays open, so the user can still cancel.
        If ImportarBD() Then
            ApagaBD()
            Me.Close()
        End If

    End Sub

    Private Function ImportarBD() As Boolean
        Dim cmd As OleDbCommand
        Dim versao As String
        pLigacao.ConnectionString = variaveis.CriaStringLigacao(bdAbrir, passAbrir)
        Try
            pLigacao.Open()
            cmd = New OleDbCommand("select bd from opcoes", pLigacao)
            versao = cmd.ExecuteScalar()
            ' Only version 1.0.0 has an import path. Any other value falls through to the final
            ' Return False with no message.
            If versao.Equals("1.0.0") Then
                ' The import runs while the old connection is still open; the Finally closes it
                ' after ImportaBD100 returns.
                Return ImportaBD100()
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Return False
        Finally
            pLigacao.Close()
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Each step depends on the tables filled or changed by the previous one, and the first failure
    ''' stops the chain. The steps show their own messages.
    ''' </summary>
    Private Function ImportaBD100() As Boolean
        Try
            If Not ImportaGeral() Then
                Return False
            End If
            
            If Not ExisteIDs() Then
                Return False
            End If

            If Not PreencherBDActual() Then
                Return False
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Accounts go in first and transactions last, so each row is inserted after the rows it refers
    ''' to. IDs are written explicitly, so the renumbering must already have removed any clashes.
    ''' All the inserts go in one transaction: a failed one leaves none of them.
    ''' </summary>
    Private Function PreencherBDActual() As Boolean
        Dim destino As New OleDbConnection(variaveis.CriaStringLigacao(Application.StartupPath & "\" & variaveis.nomeBD, variaveis.passBD))
        Dim cmd As OleDbCommand
        Dim transaccao As OleDbTransaction = Nothing
        Try
            cmd = New OleDbCommand
            cmd.Connection = destino
            destino.Open()
            transaccao = destino.BeginTransaction()
            cmd.Transaction = transaccao
            ' ID comes from the source row rather than being generated, so the value already
            ' shifted by ActualizaID is the one stored.
            For Each dr As DataRow In dtContas.Rows
                cmd.CommandText = "insert into contas(ID,banco_associado,utilizador_principal,nib,descrição,[password]) "
                cmd.CommandText &= " values (?, ?, ?, ?, ?, ?)"
                ' OleDb binds ? placeholders by position, not by name, so the AddWithValue calls
                ' must follow the column order. The list is cleared because the same command is
                ' reused for every row.
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("ID", dr("ID"))
                cmd.Parameters.AddWithValue("banco_associado", dr("banco_associado"))
                cmd.Parameters.AddWithValue("utilizador_principal", dr("utilizador_principal"))
                cmd.Parameters.AddWithValue("nib", dr("nib"))
                cmd.Parameters.AddWithValue("descricao", dr("descrição"))
                cmd.Parameters.AddWithValue("password", dr("password"))
                cmd.ExecuteNonQuery()
            Next

            For Each dr As DataRow In dtTipos.Rows
                cmd.CommandText = "insert into Tipos(ID,conta,nivel0,nivel1,nivel2) "
                cmd.CommandText &= " values (?, ?, ?, ?, ?)"
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("ID", dr("ID"))
                cmd.Parameters.AddWithValue("conta", dr("conta"))
                cmd.Parameters.AddWithValue("nivel0", dr("nivel0"))
                cmd.Parameters.AddWithValue("nivel1", dr("nivel1"))
                cmd.Parameters.AddWithValue("nivel2", dr("nivel2"))
                cmd.ExecuteNonQuery()
            Next

            For Each dr As DataRow In dtUtilizadores.Rows
                cmd.CommandText = "insert into Utilizadores(ID,conta,login,nome) "
                cmd.CommandText &= " values (?, ?, ?, ?)"
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("ID", dr("ID"))
                cmd.Parameters.AddWithValue("conta", dr("conta"))
                cmd.Parameters.AddWithValue("login", dr("login"))
                cmd.Parameters.AddWithValue("nome", dr("nome"))
                cmd.ExecuteNonQuery()
            Next

            For Each dr As DataRow In dtMovimentos.Rows
                cmd.CommandText = "insert into Movimentos(ID,conta,data,descrição,tipo,utilizador,credito,debito,saldo,categoria) "
                cmd.CommandText &= " values (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("ID", dr("ID"))
                cmd.Parameters.AddWithValue("conta", dr("conta"))
                cmd.Parameters.AddWithValue("data", dr("data"))
                cmd.Parameters.AddWithValue("descricao", dr("descrição"))
                cmd.Parameters.AddWithValue("tipo", dr("tipo"))
                cmd.Parameters.AddWithValue("utilizador", dr("utilizador"))
                cmd.Parameters.AddWithValue("credito", dr("credito"))
                cmd.Parameters.AddWithValue("debito", dr("debito"))
                cmd.Parameters.AddWithValue("saldo", dr("saldo"))
                cmd.Parameters.AddWithValue("categoria", dr("categoria"))
                cmd.ExecuteNonQuery()
            Next
            transaccao.Commit()

        Catch ex As Exception
            ' transaccao is still Nothing when Open or BeginTransaction failed, and then there is
            ' nothing to roll back.
            If transaccao IsNot Nothing Then transaccao.Rollback()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Return False
        Finally
            destino.Close()
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Shifts the primary key of the named table by the current database's highest ID, then shifts
    ''' every column that refers to it by the same amount, so links between imported rows stay
    ''' intact. For example, if the current contas maximum is 7, imported accounts 1 and 2 become 8
    ''' and 9, and types, users and transactions with conta 1 move to 8. A table name that matches
    ''' none of the four cases changes nothing and returns True.
    ''' </summary>
    Private Function ActualizaID(ByVal tabela As String) As Boolean
        Dim acrescento As Integer
        If tabela.Equals("contas") Then
            acrescento = MaxCodigo("contas", "id")
            If Not ActualizaTabela(dtContas, "id", acrescento) Then
                Return False
            End If
            If Not ActualizaTabela(dtTipos, "conta", acrescento) Then
                Return False
            End If
            If Not ActualizaTabela(dtUtilizadores, "conta", acrescento) Then
                Return False
            End If
            If Not ActualizaTabela(dtMovimentos, "conta", acrescento) Then
                Return False
            End If
        End If
        If tabela.Equals("tipos") Then
            acrescento = MaxCodigo("tipos", "id")
            If Not ActualizaTabela(dtTipos, "id", acrescento) Then
                Return False
            End If
            ' Only Movimentos refers to types and users, so those keys update just two tables.
            ' Nothing refers to transactions, so their shift touches one table.
            If Not ActualizaTabela(dtMovimentos, "tipo", acrescento) Then
                Return False
            End If
        End If
        If tabela.Equals("utilizadores") Then
            acrescento = MaxCodigo("utilizadores", "id")
            If Not ActualizaTabela(dtUtilizadores, "id", acrescento) Then
                Return False
            End If
            If Not ActualizaTabela(dtMovimentos, "utilizador", acrescento) Then
                Return False
            End If
        End If
        If tabela.Equals("movimentos") Then
            acrescento = MaxCodigo("movimentos", "id")
            If Not ActualizaTabela(dtMovimentos, "id", acrescento) Then
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Calcula o valor maximo de um determinado campo numa tabela
    ''' </summary>
    ''' <param name="tabela">Nome da tabela</param>
    ''' <param name="campo">Nome do campo</param>
    ''' <returns>Valor maximo do campo</returns>
    Private Function MaxCodigo(ByVal tabela As String, ByVal campo As String) As Integer
        Dim bdDestino As New OleDbConnection(variaveis.CriaStringLigacao(Application.StartupPath & "\" & variaveis.nomeBD, variaveis.passBD))
        ' Table and field names are joined into the SQL text because they can't be passed as
        ' parameters; the callers pass only fixed literals.
        Dim cmd As New OleDbCommand("select max(" & campo & ") from " & tabela, bdDestino)
        Try
            bdDestino.Open()
            Return cmd.ExecuteScalar

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        Finally
            bdDestino.Close()
        End Try
        ' Reached only after an error, which has already been shown.
        Return -1
    End Function

    ''' <summary>
    ''' Adds acrescento to campo in each row, changing the rows in place. Values that are not
    ''' numeric, such as DBNull, are left as they are. With acrescento 7, a conta of 3 becomes 10
    ''' and a null conta stays null.
    ''' </summary>
    Private Function ActualizaTabela(ByVal dt As DataTable, ByVal campo As String, ByVal acrescento As Integer) As Boolean

        Try
            For Each dr As DataRow In dt.Rows
                If IsNumeric(dr(campo)) Then
                    dr(campo) = CInt(dr(campo)) + acrescento
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Return False
        End Try
        Return True
    End Function

    Private Function ImportaGeral() As Boolean
        Dim da As OleDbDataAdapter
        Try
            ' Clearing first keeps a repeated import from appending rows to those already loaded.
            dtContas.Clear()
            dtUtilizadores.Clear()
            dtTipos.Clear()
            dtMovimentos.Clear()

            ' Each adapter opens its own connection from the string. Only accounts with ID above 0
            ' are copied, along with users, types and transactions whose conta is above 0, so rows
            ' with conta 0 or below stay behind.
            da = New OleDbDataAdapter("select * from contas where ID > 0", pLigacao.ConnectionString)
            da.Fill(dtContas)
            da = New OleDbDataAdapter("select * from Utilizadores where conta > 0", pLigacao.ConnectionString)
            da.Fill(dtUtilizadores)
            da = New OleDbDataAdapter("select * from Tipos where conta > 0", pLigacao.ConnectionString)
            da.Fill(dtTipos)
            da = New OleDbDataAdapter("select * from Movimentos where conta > 0", pLigacao.ConnectionString)
            da.Fill(dtMovimentos)
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Checks each table against the current database and renumbers it only when at least one of
    ''' its IDs is already taken. Accounts come first because their shift also rewrites the conta
    ''' column of the other three tables. Each later check looks only at that table's own id column.
    ''' </summary>
    Private Function ExisteIDs() As Boolean
        If ExisteIDTabela(dtContas, "contas", "id", Application.StartupPath & "\" & variaveis.nomeBD, variaveis.passBD) Then
            If Not ActualizaID("contas") Then
                Return False
            End If
        End If
        If ExisteIDTabela(dtTipos, "tipos", "id", Application.StartupPath & "\" & variaveis.nomeBD, variaveis.passBD) Then
            If Not ActualizaID("tipos") Then
                Return False
            End If
        End If

        If ExisteIDTabela(dtUtilizadores, "utilizadores", "id", Application.StartupPath & "\" & variaveis.nomeBD, variaveis.passBD) Then
            If Not ActualizaID("utilizadores") Then
                Return False
            End If
        End If

        If ExisteIDTabela(dtMovimentos, "movimentos", "id", Application.StartupPath & "\" & variaveis.nomeBD, variaveis.passBD) Then
            If Not ActualizaID("movimentos") Then
                Return False
            End If
        End If
        Return True

    End Function

    ''' <summary>
    ''' Runs one count query per local row against the database at bdTemp and returns True at the
    ''' first ID already present there. An error also returns True after the message, so the caller
    ''' then renumbers that table.
    ''' </summary>
    Private Function ExisteIDTabela(ByVal tabelaLocal As DataTable, ByVal tabela As String, ByVal campo As String, ByVal bdTemp As String, ByVal passTemp As String) As Boolean
        Dim bdTemporaria As New OleDbConnection(variaveis.CriaStringLigacao(bdTemp, passTemp))

        Try
            bdTemporaria.Open()
            For Each dr As DataRow In tabelaLocal.Rows
                Dim cmd As New OleDbCommand("select count(*) from " & tabela & " where " & campo & " = ?", bdTemporaria)
                cmd.Parameters.AddWithValue(campo, dr(campo))
                If CInt(cmd.ExecuteScalar) > 0 Then
                    Return True
                End If
            Next
        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Return True
        Finally
            bdTemporaria.Close()
        End Try

        ' False only when every row was checked and none matched, which includes an empty table.
        Return False
    End Function

End Class
