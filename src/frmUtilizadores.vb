''' <summary>
''' Users filter dialog, twin of frmCategorias: each ticked user's ID goes into a RowFilter on the
''' Movimentos column login, which holds the user's ID. Rows with no user always pass.
''' </summary>
Public Class frmUtilizadores

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Text = variaveis.recursos.GetString("frmUtilizadores.Text")

        Label1.Text = variaveis.recursos.GetString("frmUtilizadores.Label1.Text")
        btAceitar.Text = variaveis.recursos.GetString("btAceitar")
        btCancelar.Text = variaveis.recursos.GetString("btCancelar")
    End Sub

    Dim filtro As String
    Dim filtroAnterior As String

    Private Sub btAceitar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAceitar.Click
        CriaQuery()
        Me.Close()
    End Sub

    Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelar.Click
        filtro = filtroAnterior
        Me.Close()
    End Sub

    Private Sub frmUtilizadores_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each user is ticked when its ID stands as a whole item of the "(a,b,c)" list.
        For Each node As TreeNode In tvUtilizadores.Nodes
            node.Checked = InStr(Replace(filtro, "(", ","), "," & node.Tag & ",") > 0 _
                        Or InStr(Replace(filtro, "(", ","), "," & node.Tag & ")") > 0
        Next
        filtroAnterior = filtro
    End Sub

    Public Sub CriaQuery()
        Dim utilizadores As String = ""

        For Each node As TreeNode In tvUtilizadores.Nodes
            If CStr(node.Tag) <> "" And node.Checked = True Then
                utilizadores = utilizadores & CStr(node.Tag) & ","
            End If
        Next
        If utilizadores <> "" Then
            ' Drops the trailing comma, so "3,7," gives "(login in (3,7) or login is null)".
            utilizadores = Mid(utilizadores, 1, Len(utilizadores) - 1)
            filtro = "(login in (" & utilizadores & ") or login is null)"
        Else
            filtro = "login is null"
        End If
    End Sub

    Public Function Devolve() As String
        Return filtro
    End Function
End Class
