' STAND-IN, with stubs/OleDb.vb, for Jet's two file drivers behind System.Data.OleDb, which can't be
' had here: "Excel 8.0" (an .xls workbook, read and written through NPOI; a table is a sheet whose
' first row holds the column names) and "Text" (a folder whose files are tables: the first line holds
' the column names and commas part the fields). Only the statements the program sends: CREATE TABLE,
' INSERT INTO ... VALUES (?, ...) and SELECT * FROM [table].
Namespace Global.System.Data.OleDb

    ''' <summary>
    ''' Holds one data source: for Excel the whole workbook is loaded into memory when the object is
    ''' built, or a new empty workbook is made when the file is absent. Executa changes only that
    ''' in-memory copy and marks it altered, and Fecha writes it back to the path only in that case,
    ''' so nothing reaches the disk before Fecha is called. For a text folder no workbook exists, so
    ''' Executa refuses every statement and Le reads the file afresh on each call.
    ''' </summary>
    Friend Class FicheiroJet
        Private mCaminho As String
        Private mLivro As Global.NPOI.HSSF.UserModel.HSSFWorkbook
        Private mAlterado As Boolean

        ''' <summary>A workbook (excel) or a folder of text files, at caminho.</summary>
        Friend Sub New(ByVal caminho As String, ByVal excel As Boolean)
            mCaminho = caminho
            If excel Then
                If Global.System.IO.File.Exists(caminho) Then
                    Using ficheiro As Global.System.IO.Stream = Global.System.IO.File.OpenRead(caminho)
                        mLivro = New Global.NPOI.HSSF.UserModel.HSSFWorkbook(ficheiro)
                    End Using
                Else
                    mLivro = New Global.NPOI.HSSF.UserModel.HSSFWorkbook()
                End If
            ElseIf Not Global.System.IO.Directory.Exists(caminho) Then
                Throw New Global.System.IO.DirectoryNotFoundException("'" & caminho & "' is not a valid path.")
            End If
        End Sub

        ''' <summary>Writes the workbook back when a statement changed it.</summary>
        Friend Sub Fecha()
            If mAlterado Then
                Using ficheiro As Global.System.IO.Stream = Global.System.IO.File.Create(mCaminho)
                    mLivro.Write(ficheiro)
                End Using
            End If
        End Sub

        ''' <summary>Each sheet of the workbook as Jet names it, with a "$" at the end.</summary>
        Friend Function Tabelas() As DataTable
            Dim tabela As New DataTable("Tables")
            tabela.Columns.Add("TABLE_NAME", GetType(String))
            For i As Integer = 0 To mLivro.NumberOfSheets - 1
                tabela.Rows.Add(mLivro.GetSheetName(i) & "$")
            Next
            Return tabela
        End Function

        Private Shared Function Procura(ByVal sql As String, ByVal padrao As String) As Global.System.Text.RegularExpressions.Match
            Return Global.System.Text.RegularExpressions.Regex.Match(sql, padrao, Global.System.Text.RegularExpressions.RegexOptions.IgnoreCase Or Global.System.Text.RegularExpressions.RegexOptions.Singleline)
        End Function

        ''' <summary>CREATE TABLE makes a sheet with the column names; INSERT adds a row of the values.</summary>
        Friend Function Executa(ByVal sql As String, ByVal valores As Global.System.Collections.Generic.List(Of Object)) As Integer
            Dim criar As Global.System.Text.RegularExpressions.Match = Procura(sql, "^\s*CREATE\s+TABLE\s+\[?(\w+)\]?\s*\((.*)\)\s*$")
            Dim inserir As Global.System.Text.RegularExpressions.Match = Procura(sql, "^\s*INSERT\s+INTO\s+\[?(\w+)\$?\]?\s+VALUES\s*\(")
            If mLivro Is Nothing Or Not (criar.Success Or inserir.Success) Then
                Throw New NotSupportedException("The statement is not one the Jet stand-in runs: " & sql)
            End If
            mAlterado = True
            If criar.Success Then
                Dim cabecalho As Global.NPOI.SS.UserModel.IRow = mLivro.CreateSheet(criar.Groups(1).Value).CreateRow(0)
                Dim colunas() As String = criar.Groups(2).Value.Split(","c)
                For i As Integer = 0 To colunas.Length - 1
                    cabecalho.CreateCell(i).SetCellValue(colunas(i).Trim().Split(" "c)(0))
                Next
                Return 0
            End If
            Dim folha As Global.NPOI.SS.UserModel.ISheet = mLivro.GetSheet(inserir.Groups(1).Value)
            Dim linha As Global.NPOI.SS.UserModel.IRow = folha.CreateRow(folha.LastRowNum + 1)
            For i As Integer = 0 To valores.Count - 1
                Dim celula As Global.NPOI.SS.UserModel.ICell = linha.CreateCell(i)
                Dim valor As Object = valores(i)
                If TypeOf valor Is Date Then
                    celula.SetCellValue(CDate(valor))
                    celula.CellStyle = mLivro.CreateCellStyle()
                    celula.CellStyle.DataFormat = Global.NPOI.HSSF.UserModel.HSSFDataFormat.GetBuiltinFormat("m/d/yy")
                ElseIf TypeOf valor Is Decimal Or TypeOf valor Is Double Or TypeOf valor Is Integer Then
                    celula.SetCellValue(CDbl(valor))
                ElseIf valor IsNot Nothing AndAlso Not IsDBNull(valor) Then
                    celula.SetCellValue(CStr(valor))
                End If
            Next
            Return 1
        End Function

        ''' <summary>SELECT * FROM [table]: a sheet ("name$") or a text file of the folder.</summary>
        Friend Function Le(ByVal sql As String) As DataTable
            Dim seleccao As Global.System.Text.RegularExpressions.Match = Procura(sql, "^\s*SELECT\s+\*\s+FROM\s+\[([^\]]+)\]\s*$")
            If Not seleccao.Success Then Throw New NotSupportedException("The statement is not one the Jet stand-in runs: " & sql)
            Dim linhas As New Global.System.Collections.Generic.List(Of Object())
            If mLivro Is Nothing Then
                For Each texto As String In Global.System.IO.File.ReadAllLines(Global.System.IO.Path.Combine(mCaminho, seleccao.Groups(1).Value))
                    If texto <> "" Then linhas.Add(Campos(texto))
                Next
            Else
                Dim folha As Global.NPOI.SS.UserModel.ISheet = mLivro.GetSheet(seleccao.Groups(1).Value.TrimEnd("$"c))
                If folha Is Nothing Then Throw New ArgumentException("The table '" & seleccao.Groups(1).Value & "' does not exist.")
                For l As Integer = 0 To folha.LastRowNum
                    Dim linha As Global.NPOI.SS.UserModel.IRow = folha.GetRow(l)
                    Dim valores As New Global.System.Collections.Generic.List(Of Object)
                    If linha IsNot Nothing Then
                        For c As Integer = 0 To linha.LastCellNum - 1
                            valores.Add(ValorCelula(linha.GetCell(c)))
                        Next
                    End If
                    linhas.Add(valores.ToArray())
                Next
            End If
            ' The first line names the columns; a missing name becomes F1, F2, ... as in Jet.
            Dim tabela As New DataTable(seleccao.Groups(1).Value)
            Dim nomes() As Object = If(linhas.Count > 0, linhas(0), New Object() {})
            Dim largura As Integer = 0
            For Each l As Object() In linhas
                largura = Math.Max(largura, l.Length)
            Next
            For c As Integer = 0 To largura - 1
                Dim nome As String = If(c < nomes.Length AndAlso Not IsDBNull(nomes(c)), CStr(nomes(c)), "")
                If nome = "" Or tabela.Columns.Contains(nome) Then nome = "F" & (c + 1)
                ' Every column of a text file is typed String here, whereas Jet's Text driver
                ' guesses each column's type from the rows it scans.
                tabela.Columns.Add(nome, If(mLivro Is Nothing, GetType(String), GetType(Object)))
            Next
            For l As Integer = 1 To linhas.Count - 1
                Dim linha As DataRow = tabela.NewRow()
                For c As Integer = 0 To linhas(l).Length - 1
                    linha(c) = linhas(l)(c)
                Next
                tabela.Rows.Add(linha)
            Next
            Return tabela
        End Function

        Private Shared Function ValorCelula(ByVal celula As Global.NPOI.SS.UserModel.ICell) As Object
            If celula Is Nothing Then Return DBNull.Value
            Select Case celula.CellType
                Case Global.NPOI.SS.UserModel.CellType.Numeric
                    If Global.NPOI.SS.UserModel.DateUtil.IsCellDateFormatted(celula) Then Return celula.DateCellValue
                    Return celula.NumericCellValue
                Case Global.NPOI.SS.UserModel.CellType.String
                    Return celula.StringCellValue
                Case Global.NPOI.SS.UserModel.CellType.Boolean
                    Return celula.BooleanCellValue
            End Select
            Return DBNull.Value
        End Function

        ''' <summary>The comma-parted fields of a line; a field in double quotes may hold commas.</summary>
        Private Shared Function Campos(ByVal texto As String) As Object()
            Dim campo As New Global.System.Text.StringBuilder
            Dim lista As New Global.System.Collections.Generic.List(Of Object)
            Dim aspas As Boolean
            For i As Integer = 0 To texto.Length - 1
                Dim c As Char = texto(i)
                If c = """"c Then
                    If aspas And i + 1 < texto.Length AndAlso texto(i + 1) = """"c Then
                        campo.Append(c)
                        i += 1
                    Else
                        aspas = Not aspas
                    End If
                ElseIf c = ","c And Not aspas Then
                    lista.Add(If(campo.Length = 0, CObj(DBNull.Value), campo.ToString()))
                    campo.Clear()
                Else
                    campo.Append(c)
                End If
            Next
            lista.Add(If(campo.Length = 0, CObj(DBNull.Value), campo.ToString()))
            Return lista.ToArray()
        End Function
    End Class

End Namespace
