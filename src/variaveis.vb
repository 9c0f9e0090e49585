' Holds the program's shared state and runs its startup. Main sets the UI culture, checks the
' licence, builds the database connection string and may stop at an expired trial. Otherwise it
' creates the main forms, applies saved window preferences and starts a message loop that has no
' main form. The other helpers here read the shared fields and form references (DbLigacao, gConta,
' frmPrincipal, frmCategoria, frmUtilizador), so Main must assign them before the refresh
' routines, AplicaOpcoes or the tree loaders run. The trial logic keeps a remaining-days count in
' two places, a registry serial and a database field, and rewrites both when the day changes.
Imports System.Data.OleDb
Imports System.Windows
Imports Microsoft.Win32
Friend Module variaveis
    ''' <summary>
    ''' Culture name passed to MudaLingua at startup; every recursos lookup resolves against the
    ''' culture set from it.
    ''' </summary>
    Public linguaCompilacao As String = "en"
    ''' <summary>
    ''' When False, VerificaRegisto marks the copy valid without creating the serial control, so the
    ''' trial branch in Main never runs.
    ''' </summary>
    Public shareware As Boolean = False
    ''' <summary>
    ''' The one shared connection; diasValidos opens and closes it, and InicializaComponentes sets
    ''' its connection string.
    ''' </summary>
    Public WithEvents DbLigacao As New OleDbConnection
    Public nomeBD As String = "database11.mdb"
    Public passBD As String = "lbcPass"
    Public strCaption As String = "SoftBanking"
    Public lingua As String
    ''' <summary>
    ''' GetString on this manager picks the satellite resources for the thread's CurrentUICulture.
    ''' </summary>
    Public recursos As New Resources.ResourceManager("SoftBanking.strings", System.Reflection.Assembly.GetExecutingAssembly)

    ''' <summary>
    ''' Changed through MudarMovimentosAlterados, which also keeps the asterisk in the main window
    ''' title in step with it.
    ''' </summary>
    Public movimentosAlterados As Boolean
    Public gConta As Conta
    Public frmSplash As FrmSobre
    Public frmPrincipal As frmMovimentos
    Public frmMov As frmMovimento
    Public frmCategoria As frmCategorias
    Public frmUtilizador As frmUtilizadores
    Public frmConta As frmContas
    Public valido As Boolean
    Public numeroSerie As String


    Private Sub MudaLingua(ByVal lg As Globalization.CultureInfo)
        ' Only the UI culture changes, so resource lookups follow lg while number and date
        ' formatting keep the thread's CurrentCulture.
        Threading.Thread.CurrentThread.CurrentUICulture = lg
        lingua = lg.DisplayName
    End Sub
    Public Sub Main()
        MudaLingua(New Globalization.CultureInfo(linguaCompilacao))
        frmSplash = New FrmSobre
        ' Runs before InicializaComponentes; it sets valido and numeroSerie and may replace
        ' strCaption.
        VerificaRegisto()
        frmSplash.Show()
        frmSplash.txtEstado.Text = recursos.GetString("FrmSobre.txtEstadoInicializa")
        frmSplash.Refresh()
        ' Must come before diasValidos, which uses the connection string set here.
        InicializaComponentes()
        If Not valido Then
            'shareware expirado
            If Not diasValidos() Then
                Dim frmBuy As New frmRegisterBuy
                frmSplash.Close()
                frmSplash = Nothing
                frmBuy.Show()
                ' Running the loop on frmBuy ends it when that form closes, and Main then returns
                ' without creating the main windows.
                Application.Run(frmBuy)
                Exit Sub
            End If
        End If

        VerificaVersoes()
        frmSplash.txtEstado.Text = recursos.GetString("FrmSobre.txtEstadoSeleccionaDados")
        frmSplash.Refresh()
        ' The main windows are created before AplicaOpcoes and the tree loaders run, because those
        ' read frmPrincipal, frmCategoria and frmUtilizador.
        gConta = New Conta
        frmPrincipal = New frmMovimentos
        frmMov = New frmMovimento
        frmCategoria = New frmCategorias
        frmUtilizador = New frmUtilizadores
        frmConta = New frmContas
        frmSplash.txtEstado.Text = recursos.GetString("FrmSobre.txtEstadoOpcoesUtilizadores")
        frmSplash.Refresh()
        AplicaOpcoes()
        frmMov.Inicializa()
        frmConta.PreencheGrid()
        frmSplash.txtEstado.Text = recursos.GetString("FrmSobre.txtEstadoOpcoesTerminado")
        frmSplash.Refresh()
        frmSplash.Close()
        frmPrincipal.frmEstadoFechado()
        frmPrincipal.Show()
        ' PerformClick raises the menu item's Click handler as if the user had chosen it.
        frmPrincipal.ContasAbrir.PerformClick()
        frmSplash = Nothing
        ' Run without a form, so closing frmPrincipal does not end this loop by itself.
        Application.Run()
    End Sub


    ''' <summary>
    ''' Builds up to three levels from each row's nivel0, nivel1 and nivel2 text and reuses a node
    ''' whose text already exists at that level. Each new node takes the row ID as its Tag, and when
    ''' a child is added the parent's Tag is cleared to "". Example: rows (A,"","") with ID 1, then
    ''' (A,B,"") with ID 2. The first row adds A with Tag 1, and the empty levels add nothing. The
    ''' second row finds A, adds B under it, and leaves A.Tag "" and B.Tag 2.
    ''' </summary>
    Public Sub CarregarTreeView(ByRef tvTemp As Windows.Forms.TreeView, ByVal tiposTemp As DSMovimentos.TiposDataTable)
        'passa os tipos para o treeview
        Dim arvoreN0, arvoreN1, arvoreN2 As New Windows.Forms.TreeNode
        Dim j As Int16

        tvTemp.Nodes.Clear()
        ' AcceptChanges runs on the table passed in; callers pass a Copy, so gConta.DS keeps its
        ' pending changes.
        tiposTemp.AcceptChanges()

        tvTemp.ImageList = frmPrincipal.ilBotoes
        tvTemp.ImageIndex = 5
        tvTemp.SelectedImageIndex = 5

        For j = 0 To tiposTemp.Count - 1
            arvoreN0 = PosicionarNo(tvTemp.Nodes, tiposTemp(j).nivel0)
            If arvoreN0 Is Nothing Then
                arvoreN0 = tvTemp.Nodes.Add(tiposTemp(j).nivel0)
                arvoreN0.Tag = tiposTemp(j).ID
                arvoreN0.ImageIndex = 4
                arvoreN0.SelectedImageIndex = 4
            End If

            'node1
            arvoreN1 = PosicionarNo(arvoreN0.Nodes, tiposTemp(j).nivel1)
            If arvoreN1 Is Nothing Then
                arvoreN1 = arvoreN0.Nodes.Add(tiposTemp(j).nivel1)
                arvoreN0.Tag = ""
                arvoreN1.Tag = tiposTemp(j).ID
            End If

            'node2
            arvoreN2 = PosicionarNo(arvoreN1.Nodes, tiposTemp(j).nivel2)
            If arvoreN2 Is Nothing Then
                arvoreN2 = arvoreN1.Nodes.Add(tiposTemp(j).nivel2)
                arvoreN1.Tag = ""
                arvoreN2.Tag = tiposTemp(j).ID
                arvoreN1.ImageIndex = 4
                arvoreN1.SelectedImageIndex = 4
            End If
        Next
        ' Only the tree on the categories form has every node checked after loading.
        If tvTemp Is frmCategoria.tvCategorias Then
            CheckaTree(tvTemp.Nodes, True)
        End If
    End Sub
    ''' <summary>
    ''' Recursively sets Checked to estado on every node at every depth.
    ''' </summary>
    Private Sub CheckaTree(ByVal tvTemp As Windows.Forms.TreeNodeCollection, ByVal estado As Boolean)
        'coloca a true todos os nos no tvCategorias
        Dim no As Windows.Forms.TreeNode
        For Each no In tvTemp
            no.Checked = estado
            If no.GetNodeCount(True) > 0 Then
                CheckaTree(no.Nodes, estado)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Looks for an exact, case-sensitive text match among direct children only and returns Nothing
    ''' when none matches. For empty text it returns a new unattached node, so the caller treats
    ''' that level as present, adds no blank node, and later searches that empty node's children.
    ''' </summary>
    Private Function PosicionarNo(ByVal tvTemp As Windows.Forms.TreeNodeCollection, ByVal nodeTemp As String) As Windows.Forms.TreeNode
        Dim no As Windows.Forms.TreeNode

        If nodeTemp.Equals("") Then
            Return New Windows.Forms.TreeNode
        End If
        For Each no In tvTemp
            If no.Text.Equals(nodeTemp) Then
                Return no
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Each consumer gets its own Copy of the table because CarregarTreeView calls AcceptChanges on
    ''' what it receives.
    ''' </summary>
    Public Sub CategoriasRefresh()
        frmPrincipal.CriaMenuCategorias(gConta.DS.Tipos.Copy())
        CarregarTreeView(frmPrincipal.tvCategorias, gConta.DS.Tipos.Copy())
        CarregarTreeView(frmCategoria.tvCategorias, gConta.DS.Tipos.Copy())
        frmCategoria.CriaQuery()

    End Sub
    ''' <summary>
    ''' Flat list with one node per user: the text is the login, the Tag is the ID and the icon is
    ''' index 6.
    ''' </summary>
    Public Sub CarregaUtilizadores(ByRef tvTemp As Windows.Forms.TreeView, ByVal utilTemp As DSMovimentos.UtilizadoresDataTable)
        tvTemp.ImageList = frmPrincipal.ilBotoes
        tvTemp.ImageIndex = 6
        tvTemp.SelectedImageIndex = 6
        tvTemp.Nodes.Clear()
        utilTemp.AcceptChanges()
        Dim no As Windows.Forms.TreeNode
        Dim util As DSMovimentos.UtilizadoresRow
        For Each util In utilTemp
            no = New Windows.Forms.TreeNode
            no.Text = util.login
            no.Tag = util.ID
            no.ImageIndex = 6
            no.SelectedImageIndex = 6
            tvTemp.Nodes.Add(no)
        Next
        If tvTemp Is frmUtilizador.tvUtilizadores Then
            CheckaTree(tvTemp.Nodes, True)
        End If
    End Sub
    Public Sub UtilizadoresRefresh()
        frmPrincipal.CriaMenuUtilizadores(gConta.DS.Utilizadores.Copy())
        CarregaUtilizadores(frmPrincipal.tvUtilizadores, gConta.DS.Utilizadores.Copy())
        CarregaUtilizadores(frmUtilizador.tvUtilizadores, gConta.DS.Utilizadores.Copy())
        frmUtilizador.CriaQuery()
    End Sub

    ''' <summary>
    ''' If an older database file sits next to the executable and the form reports that it can
    ''' connect, the dialog is shown modally before the main forms exist.
    ''' </summary>
    Private Sub VerificaVersoes()
        If System.IO.File.Exists(Application.StartupPath & "\database.mdb") Then
            Dim frm As New FrmVersoesAnteriores(Application.StartupPath & "\database.mdb", "lbcPass")
            If frm.VerificaLigacao Then
                frm.ShowDialog()
            End If
        End If
    End Sub



    ''' <summary>
    ''' Returns True only when the stored serial and the first character of opcoes.obs agree on a
    ''' day count from 1 to 15 and a stored date parses. On a day other than the stored one, it
    ''' writes the count less one to both places. Every early exit returns False.
    ''' </summary>
    Private Function diasValidos() As Boolean
        Dim comando As New OleDbCommand
        Dim chaveCarac As Integer
        Dim chaveTemp As Char
        Dim chaveSTR As String
        Dim ret As Boolean = False
        comando.Connection = DbLigacao
        Dim dia As DateTime
        Dim dias As Integer
        'verificar numero de dias a validade do produto
        Dim serial As String = GetSetting("SoftBanking", "\HKEY_LOCAL_MACHINE\Software", "SerialVal", "")
        If serial.Equals("") Then
            'nunca correu
            Exit Function
        End If
        ' Nineteen characters means four groups of four joined by three dashes, the form
        ' DecrescimoDias returns.
        If serial.Length <> 19 Then
            'serial invalido
            Exit Function
        End If

        Try
            comando.Connection.Open()
            comando.CommandText = "select obs from opcoes"
            Dim obs As String = comando.ExecuteScalar

            ' The code of the first character minus 100; the update below writes this field as
            ' Chr(count + 100).
            chaveCarac = Asc(obs) - 100

            'extrair o numero de dias
            serial = Replace(serial, "-", "")
            Dim dia1 As Integer
            ' With the dashes removed, the code of the first character minus 100 gives the index
            ' of the day character. Example: code 103 gives index 3, and a code of 110 there gives
            ' dias 10.
            dia1 = Asc(serial(0)) - 100
            dias = Asc(serial(dia1)) - 100

            If chaveCarac <> dias Then
                Exit Function
            End If
            If chaveCarac <= 0 Or chaveCarac > 15 Then
                Exit Function
            End If

            'obter a data da valdidade
            serial = GetSetting("SoftBanking", "\HKEY_LOCAL_MACHINE\Software", "DateVal", "")
            If serial.Equals("") Then
                Exit Function
            End If
            If Not IsDate(serial) Then
                Exit Function
            End If
            dia = CDate(serial)

            ret = True

            ' Any stored date other than today, earlier or later, uses up one day.
            If Today <> dia Then
                ' chaveTemp comes back through ByRef as the character whose code is the new count
                ' plus 100.
                serial = DecrescimoDias(dias, chaveTemp)
                dia = Today

                comando.CommandText = "update opcoes set obs = ?"
                comando.Parameters.AddWithValue("@obs", CStr(chaveTemp))
                dia1 = comando.ExecuteNonQuery
                ' The registry is rewritten only if exactly one opcoes row changed, which keeps
                ' the two stores in step. chaveCarac then holds the new count shown in the
                ' caption.
                If dia1 = 1 Then
                    SaveSetting("SoftBanking", "\HKEY_LOCAL_MACHINE\Software", "SerialVal", serial)
                    SaveSetting("SoftBanking", "\HKEY_LOCAL_MACHINE\Software", "DateVal", dia)
                    chaveCarac = chaveCarac - 1
                End If
            End If
            ' Appends the remaining count to the caption; a stored 10 rewritten today shows 9.
            strCaption = strCaption & chaveCarac.ToString
        Finally
            ' Closes the connection even when a query or Asc throws; the exception still reaches
            ' Main.
            comando.Connection.Close()
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Builds 16 characters. Index 0 holds code 100+p, with p from 1 to 15; index p holds code 100
    ''' plus the new count; every other index holds a random code from 48 to 121. The result is
    ''' grouped 4-4-4-4 with dashes. Example: dias 10 and p 3 put code 103 first and code 109 at
    ''' index 3.
    ''' </summary>
    Private Function DecrescimoDias(ByVal dias As Integer, ByRef charTemp As Char) As String
        Dim i As Integer
        'decrementar o numero de dias a validade do produto
        dias = dias - 1
        dias = dias + 100
        Randomize()
        ' Rnd lies in [0,1), so Int(15*Rnd()+1) ranges from 1 to 15.
        Dim direccao As Integer = Int((15 * Rnd()) + 1)

        direccao = direccao + 100

        Dim serial As String = Chr(direccao)

        For i = 1 To 15
            Randomize()
            If i = direccao - 100 Then
                serial = serial & Chr(dias)
            Else
                serial = serial & Chr(Int((74 * Rnd()) + 48))
            End If
        Next
        charTemp = Chr(dias)

        Return Mid(serial, 1, 4) & "-" & Mid(serial, 5, 4) & "-" & Mid(serial, 9, 4) & "-" & Mid(serial, 13, 4)


    End Function

    ''' <summary>
    ''' Assembles a Jet 4.0 OLE DB connection string: the path goes in unquoted and the password
    ''' inside double quotes.
    ''' </summary>
    Public Function CriaStringLigacao(ByVal bdAbrir As String, ByVal passAbrir As String) As String
        'cria a string para ligacao 'a bd
        Dim stringL As String
        stringL = "Provider=Microsoft.Jet.OLEDB.4.0;Password=""""" & _
                      ";User ID=Admin;Data Source=" & bdAbrir & _
                ";Mode=Share Deny None;Extended Properties=""""" & _
                ";Jet OLEDB:System database=""""" & _
                ";Jet OLEDB:Registry Path=""""" & _
                ";Jet OLEDB:Database Password=""" & passAbrir & _
                """;Jet OLEDB:Engine Type=5" & _
                ";Jet OLEDB:Database Locking Mode=1" & _
                ";Jet OLEDB:Global Partial Bulk Ops=2" & _
                ";Jet OLEDB:Global Bulk Transactions=1" & _
                ";Jet OLEDB:New Database Password=""""" & _
                ";Jet OLEDB:Create System Database=False" & _
                ";Jet OLEDB:Encrypt Database=False" & _
                ";Jet OLEDB:Don't Copy Locale on Compact=False" & _
                ";Jet OLEDB:Compact Without Replica Repair=False" & _
                ";Jet OLEDB:SFP=False"
        Return stringL

    End Function
    Private Sub InicializaComponentes()
        movimentosAlterados = False

        DbLigacao.ConnectionString = CriaStringLigacao(Application.StartupPath & "\" & nomeBD, passBD)

    End Sub


    ''' <summary>
    ''' A missing preference gives Val of an empty value, which is 0, so the window opens Normal.
    ''' The Catch ignores any error from setting WindowState.
    ''' </summary>
    Public Sub AplicaOpcoes()
        Dim tempo As String

        tempo = AbreChave(RegistryHive.CurrentUser, "Software\JalroRex\SoftBanking\Preferences", "Maximize")
        Try
            If Val(tempo) = 1 Then
                frmPrincipal.WindowState = FormWindowState.Maximized
            Else
                frmPrincipal.WindowState = FormWindowState.Normal
            End If
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' The subkey handle stays usable after the base key is disposed. A missing value makes
    ''' GetValue return Nothing, which converts to a Nothing string.
    ''' </summary>
    Public Function AbreChave(ByVal c As RegistryHive, ByVal chave As String, ByVal valor As String) As String
        Dim Temp As RegistryKey

        ' The local hive is opened. A missing subkey returns an empty string. Each key is closed
        ' once read.
        Using base As RegistryKey = RegistryKey.OpenBaseKey(c, RegistryView.Default)
            Temp = base.OpenSubKey(chave)
        End Using
        If Temp Is Nothing Then Return String.Empty
        Using Temp
            Return Temp.GetValue(valor)
        End Using
    End Function
    ''' <summary>
    ''' CreateSubKey opens the key for writing, creating it if absent, and the value is stored as a
    ''' string.
    ''' </summary>
    Public Sub GravaChave(ByVal c As RegistryHive, ByVal chave As String, ByVal nome As String, ByVal valor As String)
        Dim Temp As RegistryKey

        Using base As RegistryKey = RegistryKey.OpenBaseKey(c, RegistryView.Default)
            Temp = base.CreateSubKey(chave)
        End Using
        Using Temp
            Temp.SetValue(nome, valor)
        End Using
    End Sub

    ''' <summary>
    ''' The function result is never assigned, so it returns False; the outcome lives in valido,
    ''' numeroSerie and strCaption.
    ''' </summary>
    Public Function VerificaRegisto() As Boolean
        If Not shareware Then
            valido = True
            numeroSerie = recursos.GetString("strFreeware")
            Exit Function
        End If
        Dim Serial As ESELLERATECONTROL350Lib.eSeller
        Dim res As Integer
        Dim SerialNumber As String

        Serial = CreateObject("eSellerateControl.350")

        ' The default passed is the still-unset SerialNumber, so an absent setting leaves it
        ' Nothing, and Nothing <> "" is False in VB.
        SerialNumber = GetSetting("SoftBanking", "HKEY_LOCAL_MACHINE\Software\", "SerialNumber", SerialNumber)
        valido = False
        strCaption = recursos.GetString("strLimite")
        numeroSerie = recursos.GetString("txtUnregistered")

        If SerialNumber <> "" Then
            'Use the eSellerateControl.ValidateSerialNumber function to 
            'see if this serial number is valid.
            res = Serial.ValidateSerialNumber(SerialNumber, "", "", "")

            ' Any nonzero result from the control counts as a valid serial.
            If res <> 0 Then
                'the serial number is valid
                valido = True
                strCaption = "SoftBanking"
                numeroSerie = SerialNumber
            End If
        End If
        'Free the eSellerateControl object
        Serial = Nothing

    End Function

    ''' <summary>
    ''' Grid column indexes: DATA to UTILIZADOR are 0 to 3, TIPO is 7 and ID is 8; columns 4 to 6
    ''' have no name here.
    ''' </summary>
    Public Enum GRID
        DATA
        DESCRICAO
        CATEGORIA
        UTILIZADOR
        TIPO = 7
        ID = 8
    End Enum
    ''' <summary>
    ''' Appends the ID and a comma, so "3," then becomes "3,7,"; repeated IDs are appended again.
    ''' </summary>
    Public Sub IdModificado(ByVal id As String)
        frmPrincipal.filtroMovimentos = frmPrincipal.filtroMovimentos & id & ","
    End Sub
    ''' <summary>
    ''' Removes every asterisk from the title before optionally adding one, so repeated calls never
    ''' stack them; an asterisk elsewhere in the title is removed too.
    ''' </summary>
    Public Sub MudarMovimentosAlterados(ByVal estado As Boolean)
        movimentosAlterados = estado
        frmPrincipal.Text = Replace(frmPrincipal.Text, "*", "")
        If estado Then
            frmPrincipal.Text = frmPrincipal.Text & "*"
        End If
    End Sub

End Module
