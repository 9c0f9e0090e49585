''' <summary>
''' Typed dataset shared by Conta and the forms: one account's Contas row, its Movimentos, its
''' Utilizadores and its Tipos (categories), with the columns that Conta's selects return.
''' </summary>
Public Class DSMovimentos
    Inherits DataSet

    ''' <summary>
    ''' Each table is created once with the dataset, and its property below returns that same object
    ''' every time.
    ''' </summary>
    Private tableContas As New ContasDataTable
    Private tableMovimentos As New MovimentosDataTable
    Private tableUtilizadores As New UtilizadoresDataTable
    Private tableTipos As New TiposDataTable

    Public Sub New()
        MyBase.New()
        ' Tables.Add registers each table under the name passed to TabelaTipada, so the four names
        ' must differ, because DataSet rejects a second table with the same name.
        Me.Tables.Add(tableContas)
        Me.Tables.Add(tableMovimentos)
        Me.Tables.Add(tableUtilizadores)
        Me.Tables.Add(tableTipos)
    End Sub

    Public ReadOnly Property Contas() As ContasDataTable
        Get
            Return tableContas
        End Get
    End Property

    Public ReadOnly Property Movimentos() As MovimentosDataTable
        Get
            Return tableMovimentos
        End Get
    End Property

    Public ReadOnly Property Utilizadores() As UtilizadoresDataTable
        Get
            Return tableUtilizadores
        End Get
    End Property

    Public ReadOnly Property Tipos() As TiposDataTable
        Get
            Return tableTipos
        End Get
    End Property

    ''' <summary>
    ''' What the four typed tables share: an autonumber ID that is the primary key, the row
    ''' indexer, Count, For Each over the rows, FindByID and a Copy of the same typed table.
    ''' </summary>
    Public MustInherit Class TabelaTipada(Of TTabela As {TabelaTipada(Of TTabela, TLinha), New}, TLinha As DataRow)
        Inherits DataTable
        Implements IEnumerable

        ''' <summary>
        ''' colunas must hold an even number of items, each odd item must be a Type, and one name
        ''' must be "ID", because IDColumn is read right after the loop.
        ''' </summary>
        Protected Sub New(ByVal nome As String, ByVal ParamArray colunas() As Object)
            MyBase.New(nome)
            ' The columns come in pairs of name and type, in the order of the select.
            For i As Integer = 0 To colunas.Length - 1 Step 2
                ' For example, ContasDataTable passes 8 items, so i runs 0, 2, 4, 6 and adds ID,
                ' descrição, password and nib in that order.
                Me.Columns.Add(CStr(colunas(i)), CType(colunas(i + 1), Type))
            Next
            ' DataColumn defaults to seed 0 and step 1, so a table whose seed is never raised
            ' gives its first new row ID 0. frmMovimentos raises the seed from max(id) before it
            ' adds rows.
            Me.IDColumn.AutoIncrement = True
            ' With ID as the primary key, Rows.Find can search it, and a row with a duplicate or
            ' null ID makes Rows.Add throw.
            Me.PrimaryKey = New DataColumn() {Me.IDColumn}
        End Sub

        Public ReadOnly Property IDColumn() As DataColumn
            Get
                Return Me.Columns("ID")
            End Get
        End Property

        ''' <summary>
        ''' The cast holds because NewRowFromBuilder in each subclass builds TLinha rows. Rows still
        ''' includes rows marked Deleted until AcceptChanges, and reading a field of one throws.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As TLinha
            Get
                Return CType(Me.Rows(index), TLinha)
            End Get
        End Property

        ''' <summary>
        ''' Count includes rows marked Deleted until AcceptChanges is run.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Public Function FindByID(ByVal ID As Integer) As TLinha
            ' Rows.Find returns Nothing when no row has this ID, and CType of Nothing yields
            ' Nothing, so callers test the result with Is Nothing.
            Return CType(Me.Rows.Find(ID), TLinha)
        End Function

        Public Shadows Function Copy() As TTabela
            ' DataTable builds the copy through CreateInstance below, so the base result is
            ' already TTabela and the cast succeeds.
            Return CType(MyBase.Copy(), TTabela)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            ' For Each yields the DataRow objects of Rows, Deleted ones included, and callers cast
            ' them to the typed row in the loop variable.
            Return Me.Rows.GetEnumerator()
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            ' The New constraint on TTabela is what allows this line; it makes DataTable's own
            ' copies of the table use the subclass type.
            Return New TTabela
        End Function

        Protected Overrides Function GetRowType() As Type
            ' GetRowType must match the class that NewRowFromBuilder creates in each subclass.
            Return GetType(TLinha)
        End Function
    End Class

    Public Class ContasDataTable
        Inherits TabelaTipada(Of ContasDataTable, ContasRow)

        Public Sub New()
            ' The column names are the ones that the row properties index by, so renaming one here
            ' means changing the matching property too.
            MyBase.New("Contas", "ID", GetType(Integer), "descrição", GetType(String), "password", GetType(String), "nib", GetType(String))
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' NewRow goes through this override, so every row of this table is a ContasRow.
            Return New ContasRow(builder)
        End Function
    End Class

    Public Class MovimentosDataTable
        Inherits TabelaTipada(Of MovimentosDataTable, MovimentosRow)

        Public Sub New()
            ' utilizador, login and saldo have no typed property on MovimentosRow.
            MyBase.New("Movimentos", "ID", GetType(Integer), "conta", GetType(Integer), "data", GetType(Date), "descrição", GetType(String), _
                       "Categoria", GetType(String), "utilizador", GetType(String), "credito", GetType(Decimal), "debito", GetType(Decimal), _
                       "tipo", GetType(Integer), "login", GetType(Integer), "saldo", GetType(Decimal))
        End Sub

        Public Function NewMovimentosRow() As MovimentosRow
            ' NewRow gives a row that is detached until AddMovimentosRow, but its autoincrement ID
            ' is already drawn from the seed at this point.
            Return CType(Me.NewRow(), MovimentosRow)
        End Function

        Public Sub AddMovimentosRow(ByVal row As MovimentosRow)
            ' Rows.Add throws if the row's ID is already used or if the row was made by a
            ' different table.
            Me.Rows.Add(row)
        End Sub

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New MovimentosRow(builder)
        End Function
    End Class

    Public Class UtilizadoresDataTable
        Inherits TabelaTipada(Of UtilizadoresDataTable, UtilizadoresRow)

        Public Sub New()
            ' conta comes before ID here, but the primary key is still found by the name "ID".
            MyBase.New("Utilizadores", "conta", GetType(Integer), "ID", GetType(Integer), "login", GetType(String), "nome", GetType(String))
        End Sub

        ''' <summary>
        ''' ID is never set here, so it comes from the autoincrement seed. For example, a seed of 42
        ''' gives 42 and then 43 for the next call. The row is returned so that the caller can read
        ''' that ID.
        ''' </summary>
        Public Function AddUtilizadoresRow(ByVal conta As Integer, ByVal login As String, ByVal nome As String) As UtilizadoresRow
            Dim row As DataRow = Me.NewRow()
            row("conta") = conta
            row("login") = login
            row("nome") = nome
            Me.Rows.Add(row)
            Return CType(row, UtilizadoresRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New UtilizadoresRow(builder)
        End Function
    End Class

    Public Class TiposDataTable
        Inherits TabelaTipada(Of TiposDataTable, TiposRow)

        Public Sub New()
            MyBase.New("Tipos", "conta", GetType(Integer), "ID", GetType(Integer), "nivel0", GetType(String), "nivel1", GetType(String), _
                       "nivel2", GetType(String), "categoria", GetType(String))
        End Sub

        ''' <summary>
        ''' Unused levels arrive as "". categoria is stored exactly as passed and is never built
        ''' from the levels here.
        ''' </summary>
        Public Function AddTiposRow(ByVal conta As Integer, ByVal nivel0 As String, ByVal nivel1 As String, ByVal nivel2 As String, ByVal categoria As String) As TiposRow
            Dim row As DataRow = Me.NewRow()
            row("conta") = conta
            row("nivel0") = nivel0
            row("nivel1") = nivel1
            row("nivel2") = nivel2
            row("categoria") = categoria
            Me.Rows.Add(row)
            Return CType(row, TiposRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New TiposRow(builder)
        End Function
    End Class

    Public Class ContasRow
        Inherits DataRow

        ''' <summary>
        ''' Rows are only built by the tables' NewRowFromBuilder, which passes the builder that ties
        ''' the row to its table.
        ''' </summary>
        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        ''' <summary>nib and descrição are bound by name to the general data text boxes.</summary>
        Public Property nib() As String
            Get
                ' CStr throws InvalidCastException when the column holds DBNull, so every getter
                ' in these row classes needs a non-null value.
                Return CStr(Me("nib"))
            End Get
            Set(ByVal value As String)
                Me("nib") = value
            End Set
        End Property

        Public Property descrição() As String
            Get
                Return CStr(Me("descrição"))
            End Get
            Set(ByVal value As String)
                Me("descrição") = value
            End Set
        End Property

        Public Property password() As String
            Get
                Return CStr(Me("password"))
            End Get
            Set(ByVal value As String)
                Me("password") = value
            End Set
        End Property
    End Class

    Public Class MovimentosRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property conta() As Integer
            Get
                ' CInt on DBNull throws, so conta must be set before it is read.
                Return CInt(Me("conta"))
            End Get
            Set(ByVal value As Integer)
                Me("conta") = value
            End Set
        End Property

        Public Property data() As Date
            Get
                Return CDate(Me("data"))
            End Get
            Set(ByVal value As Date)
                Me("data") = value
            End Set
        End Property

        Public Property descrição() As String
            Get
                Return CStr(Me("descrição"))
            End Get
            Set(ByVal value As String)
                Me("descrição") = value
            End Set
        End Property

        Public Property Categoria() As String
            Get
                ' After SetCategoriaNull, reading Categoria throws until a value is written back.
                Return CStr(Me("Categoria"))
            End Get
            Set(ByVal value As String)
                Me("Categoria") = value
            End Set
        End Property

        Public Property credito() As Decimal
            Get
                Return CDec(Me("credito"))
            End Get
            Set(ByVal value As Decimal)
                Me("credito") = value
            End Set
        End Property

        Public Property debito() As Decimal
            Get
                Return CDec(Me("debito"))
            End Get
            Set(ByVal value As Decimal)
                Me("debito") = value
            End Set
        End Property

        Public Property tipo() As Integer
            Get
                ' Callers test IstipoNull first, because tipo may be null after SettipoNull.
                Return CInt(Me("tipo"))
            End Get
            Set(ByVal value As Integer)
                Me("tipo") = value
            End Set
        End Property

        Public Function IstipoNull() As Boolean
            ' IsNull is true only for DBNull, so this is the test to make before reading tipo.
            Return Me.IsNull("tipo")
        End Function

        Public Sub SettipoNull()
            ' DBNull.Value is what the column stores for no type, and it is what IstipoNull tests
            ' for.
            Me("tipo") = DBNull.Value
        End Sub

        Public Sub SetCategoriaNull()
            Me("Categoria") = DBNull.Value
        End Sub
    End Class

    Public Class UtilizadoresRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property ID() As Integer
            Get
                Return CInt(Me("ID"))
            End Get
            Set(ByVal value As Integer)
                Me("ID") = value
            End Set
        End Property

        Public Property login() As String
            Get
                Return CStr(Me("login"))
            End Get
            Set(ByVal value As String)
                Me("login") = value
            End Set
        End Property
    End Class

    Public Class TiposRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property ID() As Integer
            Get
                ' A row added through AddTiposRow gets its ID from the autoincrement seed, and
                ' frmMovimentos records that ID in nosTree.
                Return CInt(Me("ID"))
            End Get
            Set(ByVal value As Integer)
                Me("ID") = value
            End Set
        End Property

        Public Property nivel0() As String
            Get
                Return CStr(Me("nivel0"))
            End Get
            Set(ByVal value As String)
                Me("nivel0") = value
            End Set
        End Property

        Public Property nivel1() As String
            Get
                Return CStr(Me("nivel1"))
            End Get
            Set(ByVal value As String)
                Me("nivel1") = value
            End Set
        End Property

        Public Property nivel2() As String
            Get
                Return CStr(Me("nivel2"))
            End Get
            Set(ByVal value As String)
                Me("nivel2") = value
            End Set
        End Property

        Public Property categoria() As String
            Get
                Return CStr(Me("categoria"))
            End Get
            Set(ByVal value As String)
                Me("categoria") = value
            End Set
        End Property

        Public Function Isnivel0Null() As Boolean
            ' These tests let callers skip a null level instead of reading it through the getter,
            ' which would throw.
            Return Me.IsNull("nivel0")
        End Function

        Public Function Isnivel1Null() As Boolean
            Return Me.IsNull("nivel1")
        End Function

        Public Function Isnivel2Null() As Boolean
            Return Me.IsNull("nivel2")
        End Function
    End Class

End Class
