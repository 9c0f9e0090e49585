' STAND-IN for Microsoft's Jet OLE DB provider (System.Data.OleDb), which can't be had here: Mono's
' OleDb classes are empty shells. Compiled into the program, these classes hand the work to SQLite
' through Mono.Data.Sqlite: a ".mdb" Data Source is an SQLite file, and the Jet password is ignored.
' Each statement runs as the program writes it, but for the few Jet forms that SQLite reads otherwise.
' Only the members the program calls are here.
Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Tables As New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")
    End Class

    Public Enum OleDbType
        [Integer] = 3
        Currency = 6
        DBTimeStamp = 135
        VarWChar = 202
    End Enum

    Public Class OleDbConnection
        Inherits Global.System.Data.Common.DbConnection

        Private mTexto As String = ""
        Friend mSqlite As Global.Mono.Data.Sqlite.SqliteConnection
        Friend mFicheiro As FicheiroJet
        Friend mTransaccao As OleDbTransaction

        Public Sub New()
        End Sub

        Public Sub New(ByVal ligacao As String)
            mTexto = ligacao
        End Sub

        Public Overrides Property ConnectionString() As String
            Get
                Return mTexto
            End Get
            Set(ByVal value As String)
                mTexto = value
            End Set
        End Property

        ''' <summary>The value of one key of the connection string, without its quotes.</summary>
        Friend Function Propriedade(ByVal chave As String) As String
            For Each parte As String In mTexto.Split(";"c)
                Dim igual As Integer = parte.IndexOf("="c)
                If igual > 0 AndAlso parte.Substring(0, igual).Trim().Equals(chave, StringComparison.OrdinalIgnoreCase) Then
                    Return parte.Substring(igual + 1).Trim().Trim(""""c)
                End If
            Next
            Return ""
        End Function

        Public Overrides ReadOnly Property DataSource() As String
            Get
                ' Backslashes become slashes here, while the real property gives the Data Source
                ' as written.
                Return Propriedade("Data Source").Replace("\"c, "/"c)
            End Get
        End Property

        Public Overrides ReadOnly Property Database() As String
            Get
                Return DataSource
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion() As String
            Get
                ' This is a fixed text even while closed, where the real connection asks the
                ' provider and throws InvalidOperationException when closed.
                Return "04.00.0000"
            End Get
        End Property

        Public Overrides ReadOnly Property State() As ConnectionState
            Get
                If mFicheiro IsNot Nothing Then Return ConnectionState.Open
                If mSqlite Is Nothing Then Return ConnectionState.Closed
                Return mSqlite.State
            End Get
        End Property

        Public Overrides Sub Open()
            If State = ConnectionState.Open Then
                Throw New InvalidOperationException("The connection is already open.")
            End If
            ' "Excel 8.0" and "Text" are Jet's file drivers (OleDbFicheiros.vb).
            Dim extra As String = Propriedade("Extended Properties")
            If extra.StartsWith("Excel") Or extra.StartsWith("Text") Then
                mFicheiro = New FicheiroJet(DataSource, extra.StartsWith("Excel"))
                Exit Sub
            End If
            ' Jet opens an existing database only; SQLite would make an empty one.
            mSqlite = New Global.Mono.Data.Sqlite.SqliteConnection("Data Source=" & DataSource & ";FailIfMissing=True")
            mSqlite.Open()
        End Sub

        Public Overrides Sub Close()
            If mTransaccao IsNot Nothing Then mTransaccao.Rollback()
            If mFicheiro IsNot Nothing Then
                mFicheiro.Fecha()
                mFicheiro = Nothing
            End If
            If mSqlite IsNot Nothing Then
                mSqlite.Close()
                mSqlite = Nothing
            End If
        End Sub

        Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
            Throw New NotSupportedException()
        End Sub

        ''' <summary>A Jet transaction is SQLite's; closing the connection before Commit undoes it.</summary>
        Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As Global.System.Data.Common.DbTransaction
            ' The isolation level is ignored. With a closed or file connection mSqlite is Nothing,
            ' so this fails with NullReferenceException rather than the real class's
            ' InvalidOperationException.
            mTransaccao = New OleDbTransaction(Me, mSqlite.BeginTransaction())
            Return mTransaccao
        End Function

        ''' <summary>The tables of the open database, one row each, named in TABLE_NAME.</summary>
        Public Function GetOleDbSchemaTable(ByVal schema As Guid, ByVal restricoes As Object()) As DataTable
            ' Schema and restrictions are ignored, and the result lists base tables in one
            ' TABLE_NAME column, where the real call honours them and also gives TABLE_CATALOG,
            ' TABLE_SCHEMA and TABLE_TYPE.
            If mFicheiro IsNot Nothing Then Return mFicheiro.Tabelas()
            Dim tabelas As New DataTable("Tables")
            Dim da As New OleDbDataAdapter("select name as TABLE_NAME from sqlite_master where type = 'table' order by name", Me)
            da.Fill(tabelas)
            Return tabelas
        End Function

        Protected Overrides Function CreateDbCommand() As Global.System.Data.Common.DbCommand
            Return New OleDbCommand("", Me)
        End Function
    End Class

    Public Class OleDbTransaction
        Inherits Global.System.Data.Common.DbTransaction

        Private mLigacao As OleDbConnection
        Friend mSqlite As Global.Mono.Data.Sqlite.SqliteTransaction

        Friend Sub New(ByVal ligacao As OleDbConnection, ByVal transaccao As Global.Mono.Data.Sqlite.SqliteTransaction)
            mLigacao = ligacao
            mSqlite = transaccao
        End Sub

        Protected Overrides ReadOnly Property DbConnection() As Global.System.Data.Common.DbConnection
            Get
                Return mLigacao
            End Get
        End Property

        Public Overrides ReadOnly Property IsolationLevel() As IsolationLevel
            Get
                Return mSqlite.IsolationLevel
            End Get
        End Property

        Public Overrides Sub Commit()
            mSqlite.Commit()
            mLigacao.mTransaccao = Nothing
        End Sub

        Public Overrides Sub Rollback()
            mSqlite.Rollback()
            mLigacao.mTransaccao = Nothing
        End Sub
    End Class

    Public Class OleDbParameter
        Inherits Global.System.Data.Common.DbParameter

        Private mNome As String = ""
        Private mColuna As String = ""
        Private mValor As Object
        Private mDireccao As ParameterDirection = ParameterDirection.Input
        Private mVersao As DataRowVersion = DataRowVersion.Current
        Private mTipo As OleDbType
        Private mTamanho As Integer
        Private mAceitaNulo As Boolean
        Private mColunaNula As Boolean

        Public Sub New()
        End Sub

        ''' <summary>
        ''' No type is inferred from the value: mTipo stays unset and DbType reports String, where
        ''' the real class infers the type from the value.
        ''' </summary>
        Public Sub New(ByVal nome As String, ByVal valor As Object)
            mNome = nome
            mValor = valor
        End Sub

        Public Sub New(ByVal nome As String, ByVal tipo As OleDbType, ByVal tamanho As Integer, ByVal coluna As String)
            mNome = nome
            mTipo = tipo
            mTamanho = tamanho
            mColuna = coluna
        End Sub

        Public Sub New(ByVal nome As String, ByVal tipo As OleDbType, ByVal tamanho As Integer, ByVal direccao As ParameterDirection, ByVal aceitaNulo As Boolean, ByVal precisao As Byte, ByVal escala As Byte, ByVal coluna As String, ByVal versao As DataRowVersion, ByVal valor As Object)
            ' Precision and scale are dropped, while the real class keeps them in Precision and
            ' Scale.
            Me.New(nome, tipo, tamanho, coluna)
            mDireccao = direccao
            mAceitaNulo = aceitaNulo
            mVersao = versao
            mValor = valor
        End Sub

        ''' <summary>
        ''' Setting DbType is ignored, and unlisted OleDbType values read as String, where the real
        ''' property maps both ways.
        ''' </summary>
        Public Overrides Property DbType() As DbType
            Get
                Select Case mTipo
                    Case OleDbType.Integer
                        Return DbType.Int32
                    Case OleDbType.Currency
                        Return DbType.Currency
                    Case OleDbType.DBTimeStamp
                        Return DbType.DateTime
                End Select
                Return DbType.String
            End Get
            Set(ByVal value As DbType)
            End Set
        End Property

        Public Overrides Property Direction() As ParameterDirection
            Get
                Return mDireccao
            End Get
            Set(ByVal value As ParameterDirection)
                mDireccao = value
            End Set
        End Property

        Public Overrides Property IsNullable() As Boolean
            Get
                Return mAceitaNulo
            End Get
            Set(ByVal value As Boolean)
                mAceitaNulo = value
            End Set
        End Property

        Public Overrides Property ParameterName() As String
            Get
                Return mNome
            End Get
            Set(ByVal value As String)
                mNome = value
            End Set
        End Property

        Public Overrides Property Size() As Integer
            Get
                Return mTamanho
            End Get
            Set(ByVal value As Integer)
                mTamanho = value
            End Set
        End Property

        Public Overrides Property SourceColumn() As String
            Get
                Return mColuna
            End Get
            Set(ByVal value As String)
                mColuna = value
            End Set
        End Property

        Public Overrides Property SourceColumnNullMapping() As Boolean
            Get
                Return mColunaNula
            End Get
            Set(ByVal value As Boolean)
                mColunaNula = value
            End Set
        End Property

        Public Overrides Property SourceVersion() As DataRowVersion
            Get
                Return mVersao
            End Get
            Set(ByVal value As DataRowVersion)
                mVersao = value
            End Set
        End Property

        Public Overrides Property Value() As Object
            Get
                Return mValor
            End Get
            Set(ByVal value As Object)
                mValor = value
            End Set
        End Property

        ''' <summary>
        ''' This is empty here, while the real method clears a set type so it is inferred again from
        ''' Value.
        ''' </summary>
        Public Overrides Sub ResetDbType()
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Inherits Global.System.Data.Common.DbParameterCollection

        Private mLista As New Global.System.Collections.Generic.List(Of OleDbParameter)

        Public Overloads Function Add(ByVal parametro As OleDbParameter) As OleDbParameter
            ' Nothing is checked, so Nothing or a parameter already in another collection is
            ' accepted, where the real collection throws.
            mLista.Add(parametro)
            Return parametro
        End Function

        Public Overloads Overrides Function Add(ByVal value As Object) As Integer
            mLista.Add(CType(value, OleDbParameter))
            Return mLista.Count - 1
        End Function

        Public Function AddWithValue(ByVal nome As String, ByVal valor As Object) As OleDbParameter
            Return Add(New OleDbParameter(nome, valor))
        End Function

        Default Public Overloads Property Item(ByVal nome As String) As OleDbParameter
            Get
                ' An unknown name gives IndexOf -1, so the list throws
                ' ArgumentOutOfRangeException, where the real collection throws
                ' IndexOutOfRangeException.
                Return mLista(IndexOf(nome))
            End Get
            Set(ByVal value As OleDbParameter)
                mLista(IndexOf(nome)) = value
            End Set
        End Property

        Default Public Overloads Property Item(ByVal indice As Integer) As OleDbParameter
            Get
                Return mLista(indice)
            End Get
            Set(ByVal value As OleDbParameter)
                mLista(indice) = value
            End Set
        End Property

        Public Overrides Sub AddRange(ByVal values As Array)
            For Each valor As Object In values
                Add(valor)
            Next
        End Sub

        Public Overrides Sub Clear()
            mLista.Clear()
        End Sub

        Public Overloads Overrides Function Contains(ByVal value As Object) As Boolean
            Return mLista.Contains(TryCast(value, OleDbParameter))
        End Function

        Public Overloads Overrides Function Contains(ByVal value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function

        Public Overrides Sub CopyTo(ByVal array As Array, ByVal index As Integer)
            CType(mLista, Global.System.Collections.ICollection).CopyTo(array, index)
        End Sub

        Public Overrides ReadOnly Property Count() As Integer
            Get
                Return mLista.Count
            End Get
        End Property

        Public Overrides Function GetEnumerator() As Global.System.Collections.IEnumerator
            Return mLista.GetEnumerator()
        End Function

        Public Overloads Overrides Function IndexOf(ByVal value As Object) As Integer
            Return mLista.IndexOf(TryCast(value, OleDbParameter))
        End Function

        Public Overloads Overrides Function IndexOf(ByVal parameterName As String) As Integer
            ' Names match case-sensitively only, while the real lookup also finds a name that
            ' differs in case.
            Return mLista.FindIndex(Function(p) p.ParameterName = parameterName)
        End Function

        Public Overrides Sub Insert(ByVal index As Integer, ByVal value As Object)
            mLista.Insert(index, CType(value, OleDbParameter))
        End Sub

        Public Overrides Sub Remove(ByVal value As Object)
            mLista.Remove(CType(value, OleDbParameter))
        End Sub

        Public Overloads Overrides Sub RemoveAt(ByVal index As Integer)
            mLista.RemoveAt(index)
        End Sub

        Public Overloads Overrides Sub RemoveAt(ByVal parameterName As String)
            mLista.RemoveAt(IndexOf(parameterName))
        End Sub

        Protected Overloads Overrides Function GetParameter(ByVal index As Integer) As Global.System.Data.Common.DbParameter
            Return mLista(index)
        End Function

        Protected Overloads Overrides Function GetParameter(ByVal parameterName As String) As Global.System.Data.Common.DbParameter
            Return mLista(IndexOf(parameterName))
        End Function

        Protected Overloads Overrides Sub SetParameter(ByVal index As Integer, ByVal value As Global.System.Data.Common.DbParameter)
            mLista(index) = CType(value, OleDbParameter)
        End Sub

        Protected Overloads Overrides Sub SetParameter(ByVal parameterName As String, ByVal value As Global.System.Data.Common.DbParameter)
            mLista(IndexOf(parameterName)) = CType(value, OleDbParameter)
        End Sub

        Public Overrides ReadOnly Property SyncRoot() As Object
            Get
                Return mLista
            End Get
        End Property
    End Class

    Public Class OleDbCommand
        Inherits Global.System.Data.Common.DbCommand

        Private mTexto As String = ""
        Private mLigacao As OleDbConnection
        Private mParametros As New OleDbParameterCollection
        Private mOrigem As UpdateRowSource = UpdateRowSource.None
        Private mTransaccao As OleDbTransaction

        Public Sub New()
        End Sub

        Public Sub New(ByVal texto As String, ByVal ligacao As OleDbConnection)
            mTexto = texto
            mLigacao = ligacao
        End Sub

        Public Overrides Property CommandText() As String
            Get
                Return mTexto
            End Get
            Set(ByVal value As String)
                mTexto = value
            End Set
        End Property

        Public Shadows Property Connection() As OleDbConnection
            Get
                Return mLigacao
            End Get
            Set(ByVal value As OleDbConnection)
                mLigacao = value
            End Set
        End Property

        Protected Overrides Property DbConnection() As Global.System.Data.Common.DbConnection
            Get
                Return mLigacao
            End Get
            Set(ByVal value As Global.System.Data.Common.DbConnection)
                mLigacao = CType(value, OleDbConnection)
            End Set
        End Property

        Public Shadows ReadOnly Property Parameters() As OleDbParameterCollection
            Get
                Return mParametros
            End Get
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection() As Global.System.Data.Common.DbParameterCollection
            Get
                Return mParametros
            End Get
        End Property

        Protected Overrides Property DbTransaction() As Global.System.Data.Common.DbTransaction
            Get
                Return mTransaccao
            End Get
            Set(ByVal value As Global.System.Data.Common.DbTransaction)
                mTransaccao = CType(value, OleDbTransaction)
            End Set
        End Property

        ''' <summary>
        ''' This is always 30 and the setter is ignored, where the real property keeps the value
        ''' set.
        ''' </summary>
        Public Overrides Property CommandTimeout() As Integer
            Get
                Return 30
            End Get
            Set(ByVal value As Integer)
            End Set
        End Property

        ''' <summary>
        ''' This is always Text and the setter is ignored, so stored procedures and TableDirect
        ''' don't work as they do in the real command.
        ''' </summary>
        Public Overrides Property CommandType() As CommandType
            Get
                Return CommandType.Text
            End Get
            Set(ByVal value As CommandType)
            End Set
        End Property

        Public Overrides Property DesignTimeVisible() As Boolean
            Get
                Return False
            End Get
            Set(ByVal value As Boolean)
            End Set
        End Property

        Public Overrides Property UpdatedRowSource() As UpdateRowSource
            Get
                Return mOrigem
            End Get
            Set(ByVal value As UpdateRowSource)
                mOrigem = value
            End Set
        End Property

        Public Overrides Sub Cancel()
        End Sub

        Public Overrides Sub Prepare()
        End Sub

        Protected Overrides Function CreateDbParameter() As Global.System.Data.Common.DbParameter
            Return New OleDbParameter()
        End Function

        ''' <summary>
        ''' Rewrites the Jet forms that SQLite reads otherwise: "delete * from", "+" beside a text
        ''' literal, #MM-dd-yyyy# dates, Date(), Format(x,'yyyy-mm'), Format(x,'yyyy') and year(x).
        ''' Sum(x) becomes total(x), a real number, as Jet answers a Currency sum with its cents;
        ''' @@IDENTITY, the last AutoNumber given on the connection, is SQLite's last_insert_rowid().
        ''' </summary>
        Friend Shared Function TraduzSql(ByVal sql As String) As String
            Dim opcoes As Global.System.Text.RegularExpressions.RegexOptions = Global.System.Text.RegularExpressions.RegexOptions.IgnoreCase
            Dim r As Global.System.Func(Of String, String, String) = Function(padrao, troca) Global.System.Text.RegularExpressions.Regex.Replace(sql, padrao, troca, opcoes)
            sql = r("delete\s+\*\s+from", "delete from")
            ' Only a + beside a text literal becomes ||, so SQLite adds two text columns joined
            ' with + as numbers.
            sql = r("\+\s*'", "|| '")
            sql = r("'\s*\+", "' ||")
            sql = r("#(\d{1,2})-(\d{1,2})-(\d{4})#", "printf('%04d-%02d-%02d 00:00:00', $3, $1, $2)")
            sql = r("\bDate\(\)", "datetime(date('now','localtime'))")
            ' An argument with a comma or parenthesis is not matched, so Format(Date(),'yyyy')
            ' keeps its Jet form, because Date() has already become a call with parentheses.
            sql = r("\bFormat\(([^,()]+),\s*'yyyy-mm'\)", "strftime('%Y-%m', $1)")
            sql = r("\bFormat\(([^,()]+),\s*'yyyy'\)", "strftime('%Y', $1)")
            sql = r("\byear\(([^()]+)\)", "cast(strftime('%Y', $1) as integer)")
            ' Over no rows, or only nulls, total gives 0.0 where Jet's Sum gives Null.
            sql = r("\bSum\(", "total(")
            sql = r("@@IDENTITY", "last_insert_rowid()")
            Return sql
        End Function

        Private Function ComandoSqlite() As Global.Mono.Data.Sqlite.SqliteCommand
            ' With no Connection set this throws NullReferenceException, not the
            ' InvalidOperationException of the real command.
            Dim cmd As New Global.Mono.Data.Sqlite.SqliteCommand(TraduzSql(mTexto), mLigacao.mSqlite)
            If mTransaccao IsNot Nothing Then cmd.Transaction = mTransaccao.mSqlite
            ' Jet binds "?" by position whatever the parameters' names; so does SQLite for "?".
            For Each p As OleDbParameter In mParametros
                ' Only Value passes on, and Direction, type and Size are dropped, so output
                ' parameters are never filled.
                cmd.Parameters.Add(New Global.Mono.Data.Sqlite.SqliteParameter With {.Value = If(p.Value, DBNull.Value)})
            Next
            Return cmd
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            If mLigacao.mFicheiro IsNot Nothing Then
                Return mLigacao.mFicheiro.Executa(mTexto, (From p As OleDbParameter In mParametros Select p.Value).ToList())
            End If
            Return ComandoSqlite().ExecuteNonQuery()
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Return ComandoSqlite().ExecuteScalar()
        End Function

        Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As Global.System.Data.Common.DbDataReader
            If mLigacao.mFicheiro IsNot Nothing Then Return mLigacao.mFicheiro.Le(mTexto).CreateDataReader()
            Return ComandoSqlite().ExecuteReader(behavior)
        End Function
    End Class

    Public Class OleDbDataAdapter
        Inherits Global.System.Data.Common.DbDataAdapter

        Public Sub New()
        End Sub

        Public Sub New(ByVal sql As String, ByVal ligacao As OleDbConnection)
            SelectCommand = New OleDbCommand(sql, ligacao)
        End Sub

        Public Sub New(ByVal sql As String, ByVal ligacao As String)
            Me.New(sql, New OleDbConnection(ligacao))
        End Sub

        Public Shadows Property SelectCommand() As OleDbCommand
            Get
                Return CType(MyBase.SelectCommand, OleDbCommand)
            End Get
            Set(ByVal value As OleDbCommand)
                MyBase.SelectCommand = value
            End Set
        End Property

        Public Shadows Property InsertCommand() As OleDbCommand
            Get
                Return CType(MyBase.InsertCommand, OleDbCommand)
            End Get
            Set(ByVal value As OleDbCommand)
                MyBase.InsertCommand = value
            End Set
        End Property

        Public Shadows Property UpdateCommand() As OleDbCommand
            Get
                Return CType(MyBase.UpdateCommand, OleDbCommand)
            End Get
            Set(ByVal value As OleDbCommand)
                MyBase.UpdateCommand = value
            End Set
        End Property

        Public Shadows Property DeleteCommand() As OleDbCommand
            Get
                Return CType(MyBase.DeleteCommand, OleDbCommand)
            End Get
            Set(ByVal value As OleDbCommand)
                MyBase.DeleteCommand = value
            End Set
        End Property

        ''' <summary>Raised after each row that Update writes, while the connection is open.</summary>
        Public Event RowUpdated As OleDbRowUpdatedEventHandler

        Protected Overrides Function CreateRowUpdatedEvent(ByVal dataRow As DataRow, ByVal command As IDbCommand, ByVal statementType As StatementType, ByVal tableMapping As Global.System.Data.Common.DataTableMapping) As Global.System.Data.Common.RowUpdatedEventArgs
            Return New OleDbRowUpdatedEventArgs(dataRow, command, statementType, tableMapping)
        End Function

        Protected Overrides Sub OnRowUpdated(ByVal value As Global.System.Data.Common.RowUpdatedEventArgs)
            RaiseEvent RowUpdated(Me, CType(value, OleDbRowUpdatedEventArgs))
        End Sub
    End Class

    Public Delegate Sub OleDbRowUpdatedEventHandler(ByVal sender As Object, ByVal e As OleDbRowUpdatedEventArgs)

    Public NotInheritable Class OleDbRowUpdatedEventArgs
        Inherits Global.System.Data.Common.RowUpdatedEventArgs

        Public Sub New(ByVal dataRow As DataRow, ByVal command As IDbCommand, ByVal statementType As StatementType, ByVal tableMapping As Global.System.Data.Common.DataTableMapping)
            MyBase.New(dataRow, command, statementType, tableMapping)
        End Sub
    End Class

End Namespace
