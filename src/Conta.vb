''' <summary>
''' Holds one account in memory: four OleDb adapters on a shared connection fill the typed DataSet
''' DS with the account row, its movements, its users and its categories, each filtered by the
''' account code. Set codigo, then call Carrega to load the data and mark the account open. Fechar
''' empties DS and marks the account closed. DVMovimentos is a sorted view over the movements table
''' for binding. Each adapter also carries insert, update and delete commands, so DataAdapter.Update
''' on a DS table can write changes back, though this class never calls it.
''' </summary>
Friend Class Conta

    ''' <summary>
    ''' Loads and writes DS.Tipos, the account's categories. It is wired in New to the commands
    ''' numbered 3.
    ''' </summary>
    Friend WithEvents DACategorias As System.Data.OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Command numbers match their adapters as wired in New: 1 goes with DAMovimentos, 2 with
    ''' DAUtilizadores, 3 with DACategorias and 4 with DAContas.
    ''' </summary>
    Friend WithEvents OleDbDeleteCommand3 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbSelectCommand1 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand3 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand3 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbSelectCommand3 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand1 As System.Data.OleDb.OleDbCommand
    Friend WithEvents DAUtilizadores As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents OleDbDeleteCommand2 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand2 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand2 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbSelectCommand2 As System.Data.OleDb.OleDbCommand
    Friend WithEvents DAContas As System.Data.OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Anything bound to the movements goes through this view, so its sort and row-state filter,
    ''' set in New, decide the order and which rows appear.
    ''' </summary>
    Friend WithEvents DVMovimentos As System.Data.DataView
    Friend WithEvents DAMovimentos As System.Data.OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Each instance creates its own DataSet in New, so two Conta objects never share rows. Carrega
    ''' fills it and Fechar empties it.
    ''' </summary>
    Friend WithEvents DS As SoftBanking.DSMovimentos
    Friend WithEvents OleDbUpdateCommand1 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbDeleteCommand4 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand4 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand4 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbSelectCommand4 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbDeleteCommand1 As System.Data.OleDb.OleDbCommand

    ''' <summary>
    ''' The account key sent to every select. As a Short, it widens to the Integer parameters
    ''' without loss.
    ''' </summary>
    Private mCodigo As Short
    ''' <summary>
    ''' True after a successful Carrega until the next Fechar. New starts it at False.
    ''' </summary>
    Private mAberta As Boolean
    ''' <summary>
    ''' Copied from the loaded account row by Carrega. Fechar leaves it as it was.
    ''' </summary>
    Private mPass As String

    ''' <summary>
    ''' A plain store that triggers no reload. A new code only takes effect on the next Carrega.
    ''' </summary>
    Public Property codigo() As Short
        Get
            Return mCodigo
        End Get
        Set(ByVal Value As Short)
            mCodigo = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds whatever Carrega last read from Contas. Setting it changes only this field, not the
    ''' Contas row in DS.
    ''' </summary>
    Public Property password() As String
        Get
            Return mPass
        End Get
        Set(ByVal Value As String)
            mPass = Value
        End Set
    End Property

    ''' <summary>
    ''' Set by Carrega and Fechar. Setting it directly loads or clears nothing.
    ''' </summary>
    Public Property aberta() As Boolean
        Get
            Return mAberta
        End Get
        Set(ByVal Value As Boolean)
            mAberta = Value
        End Set
    End Property

    ''' <summary>
    ''' Runs the four selects in order, each with codigo as its only parameter, and fills the
    ''' matching DS tables. Fill adds to the rows a table already holds, merging by primary key
    ''' where the table defines one and appending otherwise. So a second Carrega without a Fechar in
    ''' between does not start from empty tables. When the shared connection is closed, each Fill
    ''' opens it and closes it again.
    ''' </summary>
    Public Sub Carrega()
        ' OleDb binds ? placeholders by position, so the name is only used to find the parameter
        ' in the collection. Example: codigo 7 fills DS.Contas with the Contas rows whose ID is 7.
        DAContas.SelectCommand.Parameters("ID").Value = codigo
        DAContas.Fill(DS.Contas)

        ' The movements come joined with their user and category, so each Movimentos row carries
        ' display text (utilizador, Categoria) next to the stored keys.
        DAMovimentos.SelectCommand.Parameters("conta").Value = codigo
        DAMovimentos.Fill(DS.Movimentos)

        ' Only the users whose Utilizadores.conta equals the code are loaded.
        DAUtilizadores.SelectCommand.Parameters("conta").Value = codigo
        DAUtilizadores.Fill(DS.Utilizadores)

        ' The categories land in DS.Tipos, the table DACategorias maps them to.
        DACategorias.SelectCommand.Parameters("conta").Value = codigo
        DACategorias.Fill(DS.Tipos)

        ' Index 0 is the row that the first fill loaded into this instance's DS. With no account of
        ' that code this line throws after all four fills have run, and aberta keeps its old value.
        password = DS.Contas(0).password

        ' Reached only if reading the account row succeeded, so when Carrega returns, aberta True
        ' means DS.Contas holds at least one row.
        aberta = True

    End Sub

    ''' <summary>
    ''' Builds DS, the view, the four adapters and their sixteen commands, then wires each adapter
    ''' to its commands, its table mapping and the shared connection. No query runs here: the object
    ''' starts closed, with empty tables.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        DS = New SoftBanking.DSMovimentos
        Me.DVMovimentos = New System.Data.DataView
        Me.DAMovimentos = New System.Data.OleDb.OleDbDataAdapter
        Me.DAContas = New System.Data.OleDb.OleDbDataAdapter
        Me.OleDbDeleteCommand1 = New System.Data.OleDb.OleDbCommand
        Me.OleDbInsertCommand1 = New System.Data.OleDb.OleDbCommand
        Me.OleDbSelectCommand1 = New System.Data.OleDb.OleDbCommand
        Me.OleDbUpdateCommand1 = New System.Data.OleDb.OleDbCommand
        Me.DAUtilizadores = New System.Data.OleDb.OleDbDataAdapter
        Me.OleDbDeleteCommand2 = New System.Data.OleDb.OleDbCommand
        Me.OleDbInsertCommand2 = New System.Data.OleDb.OleDbCommand
        Me.OleDbSelectCommand2 = New System.Data.OleDb.OleDbCommand
        Me.OleDbUpdateCommand2 = New System.Data.OleDb.OleDbCommand
        Me.DACategorias = New System.Data.OleDb.OleDbDataAdapter
        Me.OleDbDeleteCommand3 = New System.Data.OleDb.OleDbCommand
        Me.OleDbInsertCommand3 = New System.Data.OleDb.OleDbCommand
        Me.OleDbSelectCommand3 = New System.Data.OleDb.OleDbCommand
        Me.OleDbUpdateCommand3 = New System.Data.OleDb.OleDbCommand
        Me.OleDbSelectCommand4 = New System.Data.OleDb.OleDbCommand
        Me.OleDbInsertCommand4 = New System.Data.OleDb.OleDbCommand
        Me.OleDbUpdateCommand4 = New System.Data.OleDb.OleDbCommand
        Me.OleDbDeleteCommand4 = New System.Data.OleDb.OleDbCommand
        '
        'DS
        '
        Me.DS.DataSetName = "DS"
        ' pt-PT governs string comparison and sorting inside DS, including DataView sorts and
        ' filters on text columns.
        Me.DS.Locale = New System.Globalization.CultureInfo("pt-PT")
        ' Only affects the XML namespace used when DS is written as XML. Queries don't use it.
        Me.DS.Namespace = "http://www.tempuri.org/DSMovimentos.xsd"
        '
        'DVMovimentos
        '
        Me.DVMovimentos.AllowDelete = False
        Me.DVMovimentos.AllowNew = False
        Me.DVMovimentos.Table = Me.DS.Movimentos
        Me.DVMovimentos.RowStateFilter = System.Data.DataViewRowState.CurrentRows
        ' The view sorts by data ascending, overriding the select's DESC order for anything bound
        ' to it. CurrentRows hides rows marked deleted. The view itself refuses deletes, and new
        ' rows, which come through the table: Mono's DataGrid opens no edit in an empty grid then.
        Me.DVMovimentos.Sort = "data"
        '
        'DAContas
        '
        Me.DAContas.DeleteCommand = Me.OleDbDeleteCommand4
        ' The adapter uses these commands only during Update: insert for Added rows, update for
        ' Modified rows and delete for Deleted rows.
        Me.DAContas.InsertCommand = Me.OleDbInsertCommand4
        Me.DAContas.SelectCommand = Me.OleDbSelectCommand4
        ' Maps the default source table "Table" that Fill produces to DS.Contas, each column to
        ' the same name.
        Me.DAContas.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "Contas", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("ID", "ID"), New System.Data.Common.DataColumnMapping("descrição", "descrição"), New System.Data.Common.DataColumnMapping("password", "password"), New System.Data.Common.DataColumnMapping("nib", "nib")})})
        Me.DAContas.UpdateCommand = Me.OleDbUpdateCommand4
        '
        'OleDbSelectCommand4
        '
        Me.OleDbSelectCommand4.CommandText = "SELECT ID, descrição, [password], nib FROM Contas WHERE (ID = ?)"
        ' Each command keeps the connection object that variaveis.DbLigacao holds when New runs.
        ' Assigning a different connection there later does not reach an existing Conta.
        Me.OleDbSelectCommand4.Connection = variaveis.DbLigacao
        ' Declared as Integer while codigo is a Short. The assignment in Carrega widens the value.
        Me.OleDbSelectCommand4.Parameters.Add(New System.Data.OleDb.OleDbParameter("ID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "ID", System.Data.DataRowVersion.Current, Nothing))
        '
        'OleDbInsertCommand4
        '
        Me.OleDbInsertCommand4.CommandText = "INSERT INTO Contas(descrição, [password], nib) VALUES (?, ?, ?)"
        ' ID is left out, so the database assigns it. This command returns no rows or output
        ' values, so the DS row keeps whatever ID it had locally.
        Me.OleDbInsertCommand4.Connection = variaveis.DbLigacao
        Me.OleDbInsertCommand4.Parameters.Add(New System.Data.OleDb.OleDbParameter("descrição", System.Data.OleDb.OleDbType.VarWChar, 50, "descrição"))
        Me.OleDbInsertCommand4.Parameters.Add(New System.Data.OleDb.OleDbParameter("password", System.Data.OleDb.OleDbType.VarWChar, 30, "password"))
        Me.OleDbInsertCommand4.Parameters.Add(New System.Data.OleDb.OleDbParameter("nib", System.Data.OleDb.OleDbType.VarWChar, 50, "nib"))
        '
        'OleDbUpdateCommand4
        '
        Me.OleDbUpdateCommand4.CommandText = "UPDATE Contas SET descrição = ?, [password] = ?, nib = ? WHERE (ID = ?)"
        Me.OleDbUpdateCommand4.Connection = variaveis.DbLigacao
        Me.OleDbUpdateCommand4.Parameters.Add(New System.Data.OleDb.OleDbParameter("descrição", System.Data.OleDb.OleDbType.VarWChar, 50, "descrição"))
        Me.OleDbUpdateCommand4.Parameters.Add(New System.Data.OleDb.OleDbParameter("password", System.Data.OleDb.OleDbType.VarWChar, 30, "password"))
        Me.OleDbUpdateCommand4.Parameters.Add(New System.Data.OleDb.OleDbParameter("nib", System.Data.OleDb.OleDbType.VarWChar, 50, "nib"))
        ' Original_ID reads the ID as it was when filled (DataRowVersion.Original), so a row whose
        ' ID was edited in memory still targets the database row it came from. Only the key is
        ' compared, so the other columns are overwritten whatever the database holds now.
        Me.OleDbUpdateCommand4.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "ID", System.Data.DataRowVersion.Original, Nothing))
        '
        'OleDbDeleteCommand4
        '
        Me.OleDbDeleteCommand4.CommandText = "DELETE FROM Contas WHERE (ID = ?) "
        Me.OleDbDeleteCommand4.Connection = variaveis.DbLigacao
        ' Deletes by the original key alone. If no row has that ID, Update sees zero rows affected
        ' and throws DBConcurrencyException.
        Me.OleDbDeleteCommand4.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "ID", System.Data.DataRowVersion.Original, Nothing))
        '
        'DAMovimentos
        '
        Me.DAMovimentos.DeleteCommand = Me.OleDbDeleteCommand1
        Me.DAMovimentos.InsertCommand = Me.OleDbInsertCommand1
        Me.DAMovimentos.SelectCommand = Me.OleDbSelectCommand1
        ' Categoria and utilizador are display columns from the joins. The select's login column
        ' (the user's ID) is not listed here, so under the adapter's default mapping action it
        ' passes through under its own name. The insert and update commands read that login
        ' column, not utilizador, for the stored user key.
        Me.DAMovimentos.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "Movimentos", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("ID", "ID"), New System.Data.Common.DataColumnMapping("conta", "conta"), New System.Data.Common.DataColumnMapping("data", "data"), New System.Data.Common.DataColumnMapping("descrição", "descrição"), New System.Data.Common.DataColumnMapping("Categoria", "Categoria"), New System.Data.Common.DataColumnMapping("utilizador", "utilizador"), New System.Data.Common.DataColumnMapping("credito", "credito"), New System.Data.Common.DataColumnMapping("debito", "debito"), New System.Data.Common.DataColumnMapping("tipo", "tipo")})})
        Me.DAMovimentos.UpdateCommand = Me.OleDbUpdateCommand1
        '
        'OleDbDeleteCommand1
        '
        Me.OleDbDeleteCommand1.CommandText = "DELETE FROM Movimentos WHERE (ID = ?) "
        Me.OleDbDeleteCommand1.Connection = variaveis.DbLigacao
        ' Movements are deleted by their original ID only, with no check on other columns.
        Me.OleDbDeleteCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "ID", System.Data.DataRowVersion.Original, Nothing))
        '
        'OleDbInsertCommand1
        '
        Me.OleDbInsertCommand1.CommandText = "INSERT INTO Movimentos(conta, data, descrição, utilizador, credito, debito, tipo)" & _
            " VALUES (?, ?, ?, ?, ?, ?, ?)"
        ' Neither ID nor Categoria is inserted: the database supplies ID, and Categoria exists
        ' only as computed select output.
        Me.OleDbInsertCommand1.Connection = variaveis.DbLigacao
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("conta", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "conta", System.Data.DataRowVersion.Current, Nothing))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("data", System.Data.OleDb.OleDbType.DBTimeStamp, 0, "data"))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("descrição", System.Data.OleDb.OleDbType.VarWChar, 80, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "descrição", System.Data.DataRowVersion.Current, ""))
        ' The source column login holds Utilizadores.ID from the select, so the stored user key is
        ' that ID, not the login text shown in utilizador. Example: a row whose login column holds
        ' 3 inserts utilizador = 3, whatever text its utilizador column displays.
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("utilizador", System.Data.OleDb.OleDbType.[Integer], 10, "login"))
        ' credito and debito are separate Currency values. The order of these two Add calls must
        ' match the order credito, debito in the column list.
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("credito", System.Data.OleDb.OleDbType.Currency, 0, System.Data.ParameterDirection.Input, False, CType(19, Byte), CType(0, Byte), "credito", System.Data.DataRowVersion.Current, Nothing))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("debito", System.Data.OleDb.OleDbType.Currency, 0, System.Data.ParameterDirection.Input, False, CType(19, Byte), CType(0, Byte), "debito", System.Data.DataRowVersion.Current, Nothing))
        Me.OleDbInsertCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("tipo", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "tipo", System.Data.DataRowVersion.Current, Nothing))
        '
        'OleDbSelectCommand1
        '
        Me.OleDbSelectCommand1.CommandText = "SELECT Movimentos.ID, Movimentos.conta, Movimentos.data, Movimentos.descrição, Ti" & _
            "pos.nivel0 + ' | ' + Tipos.nivel1 + ' | ' + Tipos.nivel2 AS Categoria, Utilizador" & _
            "es.login AS utilizador, Movimentos.credito, Movimentos.debito, Movimentos.tipo, " & _
            "Utilizadores.ID AS login FROM (Movimentos LEFT JOIN Utilizadores ON Movimentos.u" & _
            "tilizador = Utilizadores.ID) LEFT JOIN Tipos ON Movimentos.tipo = Tipos.ID WHERE " & _
            "(Movimentos.conta = ?) ORDER BY Movimentos.Data DESC"
        ' Categoria joins the three levels with ' | '. For a movement with no matching Tipos row,
        ' or with any null level, it comes out null, because + concatenation propagates null. The
        ' LEFT JOINs keep movements that have no user or no category.
        Me.OleDbSelectCommand1.Connection = variaveis.DbLigacao
        ' Fill never reads this parameter's source column. Only the value that Carrega assigns is
        ' sent.
        Me.OleDbSelectCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("conta", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "conta", System.Data.DataRowVersion.Current, Nothing))
        '
        'OleDbUpdateCommand1
        '
        Me.OleDbUpdateCommand1.CommandText = "UPDATE Movimentos SET conta = ?, data = ?, descrição = ?, utilizador = ?, credito " & _
            "= ?, debito = ?, tipo = ? WHERE (ID = ?) "
        Me.OleDbUpdateCommand1.Connection = variaveis.DbLigacao
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("conta", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "conta", System.Data.DataRowVersion.Current, Nothing))
        ' The parameters follow the SET order exactly, then Original_ID for the WHERE. Reordering
        ' the Add calls would shift every value into the wrong column, since OleDb binds by
        ' position.
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("data", System.Data.OleDb.OleDbType.DBTimeStamp, 0, "data"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("descrição", System.Data.OleDb.OleDbType.VarWChar, 80, "descrição"))
        ' As in the insert, the user key comes from the login column, not from the utilizador
        ' text.
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("utilizador", System.Data.OleDb.OleDbType.[Integer], 10, "login"))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("credito", System.Data.OleDb.OleDbType.Currency, 0, System.Data.ParameterDirection.Input, False, CType(19, Byte), CType(0, Byte), "credito", System.Data.DataRowVersion.Current, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("debito", System.Data.OleDb.OleDbType.Currency, 0, System.Data.ParameterDirection.Input, False, CType(19, Byte), CType(0, Byte), "debito", System.Data.DataRowVersion.Current, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("tipo", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "tipo", System.Data.DataRowVersion.Current, Nothing))
        Me.OleDbUpdateCommand1.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "ID", System.Data.DataRowVersion.Original, Nothing))
        '
        'DAUtilizadores
        '
        Me.DAUtilizadores.DeleteCommand = Me.OleDbDeleteCommand2
        Me.DAUtilizadores.InsertCommand = Me.OleDbInsertCommand2
        Me.DAUtilizadores.SelectCommand = Me.OleDbSelectCommand2
        Me.DAUtilizadores.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "Utilizadores", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("ID", "ID"), New System.Data.Common.DataColumnMapping("conta", "conta"), New System.Data.Common.DataColumnMapping("login", "login"), New System.Data.Common.DataColumnMapping("nome", "nome")})})
        Me.DAUtilizadores.UpdateCommand = Me.OleDbUpdateCommand2
        '
        'OleDbDeleteCommand2
        '
        Me.OleDbDeleteCommand2.CommandText = "DELETE FROM Utilizadores WHERE (ID = ?) AND (login = ? OR ? IS NULL AND login IS " & _
            "NULL) AND (nome = ? OR ? IS NULL AND nome IS NULL)"
        ' Each original value appears twice because the text uses it twice. When the original
        ' login is null, login = ? is unknown, so the second branch, ? IS NULL AND login IS NULL,
        ' matches the row if the stored login is still null. If neither branch matches, Update
        ' sees zero rows and throws DBConcurrencyException.
        Me.OleDbDeleteCommand2.Connection = variaveis.DbLigacao
        Me.OleDbDeleteCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "ID", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_login", System.Data.OleDb.OleDbType.VarWChar, 10, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "login", System.Data.DataRowVersion.Original, Nothing))
        ' Original_login and Original_login1 read the same original value, one for each ? in that
        ' order. The nome pair works the same way.
        Me.OleDbDeleteCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_login1", System.Data.OleDb.OleDbType.VarWChar, 10, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "login", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_nome", System.Data.OleDb.OleDbType.VarWChar, 100, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "nome", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_nome1", System.Data.OleDb.OleDbType.VarWChar, 100, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "nome", System.Data.DataRowVersion.Original, Nothing))
        '
        'OleDbInsertCommand2
        '
        Me.OleDbInsertCommand2.CommandText = "INSERT INTO Utilizadores(conta, login, nome) VALUES (?, ?, ?)"
        ' The DS row's own conta column supplies the account, not codigo.
        Me.OleDbInsertCommand2.Connection = variaveis.DbLigacao
        Me.OleDbInsertCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("conta", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "conta", System.Data.DataRowVersion.Current, Nothing))
        Me.OleDbInsertCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("login", System.Data.OleDb.OleDbType.VarWChar, 10, "login"))
        Me.OleDbInsertCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("nome", System.Data.OleDb.OleDbType.VarWChar, 100, "nome"))
        '
        'OleDbSelectCommand2
        '
        Me.OleDbSelectCommand2.CommandText = "SELECT conta, ID, login, nome FROM Utilizadores WHERE (conta = ?)"
        ' conta is selected before ID, but the mapping matches columns by name, so the column
        ' order here doesn't affect Fill.
        Me.OleDbSelectCommand2.Connection = variaveis.DbLigacao
        Me.OleDbSelectCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("conta", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "conta", System.Data.DataRowVersion.Current, Nothing))
        '
        'OleDbUpdateCommand2
        '
        Me.OleDbUpdateCommand2.CommandText = "UPDATE Utilizadores SET conta = ?, login = ?, nome = ? WHERE (ID = ?) AND (login " & _
            "= ? OR ? IS NULL AND login IS NULL) AND (nome = ? OR ? IS NULL AND nome IS NULL)"
        Me.OleDbUpdateCommand2.Connection = variaveis.DbLigacao
        ' The update checks ID plus the original login and nome. If either changed in the database
        ' since the fill, no row matches and Update throws DBConcurrencyException.
        Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("conta", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "conta", System.Data.DataRowVersion.Current, Nothing))
        Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("login", System.Data.OleDb.OleDbType.VarWChar, 10, "login"))
        Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("nome", System.Data.OleDb.OleDbType.VarWChar, 100, "nome"))
        Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "ID", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_login", System.Data.OleDb.OleDbType.VarWChar, 10, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "login", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_login1", System.Data.OleDb.OleDbType.VarWChar, 10, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "login", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_nome", System.Data.OleDb.OleDbType.VarWChar, 100, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "nome", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand2.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_nome1", System.Data.OleDb.OleDbType.VarWChar, 100, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "nome", System.Data.DataRowVersion.Original, Nothing))
        '
        'DACategorias
        '
        Me.DACategorias.DeleteCommand = Me.OleDbDeleteCommand3
        Me.DACategorias.InsertCommand = Me.OleDbInsertCommand3
        Me.DACategorias.SelectCommand = Me.OleDbSelectCommand3
        ' The computed Categoria column of the select is not mapped, so it passes through by name,
        ' like the login column of the movements.
        Me.DACategorias.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "Tipos", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("ID", "ID"), New System.Data.Common.DataColumnMapping("conta", "conta"), New System.Data.Common.DataColumnMapping("nivel0", "nivel0"), New System.Data.Common.DataColumnMapping("nivel1", "nivel1"), New System.Data.Common.DataColumnMapping("nivel2", "nivel2")})})
        Me.DACategorias.UpdateCommand = Me.OleDbUpdateCommand3
        '
        'OleDbDeleteCommand3
        '
        Me.OleDbDeleteCommand3.CommandText = "DELETE FROM Tipos WHERE (ID = ?) AND (nivel0 = ? OR ? IS NULL AND nivel0 IS NULL)" & _
            "AND (nivel1 = ? OR ? IS NULL AND nivel1 IS NULL) AND (nivel2 = ? OR ? IS NULL A" & _
            "ND nivel2 IS NULL)"
        ' Same pattern as the users' delete, over nivel0, nivel1 and nivel2. Each original level
        ' binds twice, Original_nivelN then Original_nivelN1, matching the two ? of its clause.
        Me.OleDbDeleteCommand3.Connection = variaveis.DbLigacao
        Me.OleDbDeleteCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "ID", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_nivel0", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "nivel0", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_nivel01", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "nivel0", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_nivel1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "nivel1", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_nivel11", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "nivel1", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_nivel2", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "nivel2", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbDeleteCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_nivel21", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "nivel2", System.Data.DataRowVersion.Original, Nothing))
        '
        'OleDbInsertCommand3
        '
        Me.OleDbInsertCommand3.CommandText = "INSERT INTO Tipos(conta, nivel0, nivel1, nivel2) VALUES (?, ?, ?, ?)"
        ' Only conta and the three levels are sent. The Categoria text for a new row exists only
        ' after a fresh select.
        Me.OleDbInsertCommand3.Connection = variaveis.DbLigacao
        Me.OleDbInsertCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("conta", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "conta", System.Data.DataRowVersion.Current, Nothing))
        Me.OleDbInsertCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("nivel0", System.Data.OleDb.OleDbType.VarWChar, 50, "nivel0"))
        Me.OleDbInsertCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("nivel1", System.Data.OleDb.OleDbType.VarWChar, 50, "nivel1"))
        Me.OleDbInsertCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("nivel2", System.Data.OleDb.OleDbType.VarWChar, 50, "nivel2"))
        '
        'OleDbSelectCommand3
        '
        Me.OleDbSelectCommand3.CommandText = "SELECT conta, ID, nivel0, nivel1, nivel2, nivel0 + ' | ' + nivel1 + ' | ' + nivel" & _
            "2 AS Categoria  FROM Tipos WHERE (conta = ?) ORDER BY nivel0, nivel1, nivel2"
        ' Rows arrive ordered by nivel0, then nivel1, then nivel2. Categoria follows the same null
        ' rule as in the movements select.
        Me.OleDbSelectCommand3.Connection = variaveis.DbLigacao
        Me.OleDbSelectCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("conta", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "conta", System.Data.DataRowVersion.Current, Nothing))
        '
        'OleDbUpdateCommand3
        '
        Me.OleDbUpdateCommand3.CommandText = "UPDATE Tipos SET conta = ?, nivel0 = ?, nivel1 = ?, nivel2 = ? WHERE (ID = ?) AND " & _
            "(nivel0 = ? OR ? IS NULL AND nivel0 IS NULL) AND (nivel1 = ? OR ? IS NULL AND ni" & _
            "vel1 IS NULL) AND (nivel2 = ? OR ? IS NULL AND nivel2 IS NULL)"
        Me.OleDbUpdateCommand3.Connection = variaveis.DbLigacao
        Me.OleDbUpdateCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("conta", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "conta", System.Data.DataRowVersion.Current, Nothing))
        Me.OleDbUpdateCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("nivel0", System.Data.OleDb.OleDbType.VarWChar, 50, "nivel0"))
        Me.OleDbUpdateCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("nivel1", System.Data.OleDb.OleDbType.VarWChar, 50, "nivel1"))
        Me.OleDbUpdateCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("nivel2", System.Data.OleDb.OleDbType.VarWChar, 50, "nivel2"))
        ' Seven WHERE values follow the four SET values: the original ID, then each original level
        ' twice.
        Me.OleDbUpdateCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "ID", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_nivel0", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "nivel0", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_nivel01", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "nivel0", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_nivel1", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "nivel1", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_nivel11", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "nivel1", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_nivel2", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "nivel2", System.Data.DataRowVersion.Original, Nothing))
        Me.OleDbUpdateCommand3.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_nivel21", System.Data.OleDb.OleDbType.VarWChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "nivel2", System.Data.DataRowVersion.Original, Nothing))

        ' The object starts closed. Only Carrega marks it open.
        aberta = False

    End Sub

    ''' <summary>
    ''' Empties every table of DS and marks the account closed without writing anything back, so
    ''' unsaved edits are discarded. codigo and password keep their values, so a later Carrega with
    ''' the same code reloads the same account.
    ''' </summary>
    Public Sub Fechar()
        ' Only the account select's parameter is reset here. The other three keep the old code,
        ' which Carrega overwrites before every fill.
        DAContas.SelectCommand.Parameters("ID").Value = 0

        ' Clear removes all rows from every table outright, so no Deleted rows remain for a later
        ' Update to send.
        DS.Clear()
        ' Accepts the now-empty state across all tables, leaving no row marked Added, Modified or
        ' Deleted.
        DS.AcceptChanges()

        ' Unlike Carrega, this step cannot be skipped by a failure, since nothing before it reads
        ' a row.
        aberta = False
    End Sub

End Class
