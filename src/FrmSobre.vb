''' <summary>
''' The splash that Main shows while it starts (txtEstado carries each step) and the About window:
''' program name, version, language and serial number.
''' </summary>
Public Class FrmSobre

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Text = recursos.GetString("FrmSobre.Text")
    End Sub

    ''' <summary>
    ''' Main refreshes the splash after each start-up step, before any message loop runs: Mono paints
    ''' only when the messages waiting are handled.
    ''' </summary>
    Public Overrides Sub Refresh()
        MyBase.Refresh()
        Application.DoEvents()
    End Sub

    ''' <summary>Load runs at the first Show, after Main has set numeroSerie.</summary>
    Private Sub FrmSobre_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblNome.Text = Application.ProductName
        lblVersao.Text = recursos.GetString("FrmSobre.lblVersao.Text") & " " & Application.ProductVersion
        lblLingua.Text = recursos.GetString("FrmSobre.lblLingua.Text") & " " & lingua
        lblSerie.Text = numeroSerie
    End Sub

End Class
