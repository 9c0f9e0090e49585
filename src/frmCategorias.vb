' Shows a checkable category tree and turns the checked nodes into a filter expression on the tipo
' column. On load, ConstroiTree marks the nodes whose Tag appears in the current filtro, and
' CatRemoveRaizes then unchecks parents that have nothing checked beneath them. The incoming
' filtro is saved in filtroAnterior so Cancel can restore it. Accept calls CriaQuery to rebuild
' filtro, and callers read the result through Devolve.
Option Strict Off
Option Explicit On
Partial Public Class frmCategorias

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()
		Me.Text = variaveis.recursos.GetString("frmCategorias.Text")

		Label1.Text = variaveis.recursos.GetString("frmCategorias.Label1.Text")
		btAceitar.Text = variaveis.recursos.GetString("btAceitar")
		btCancelar.Text = variaveis.recursos.GetString("btCancelar")
    End Sub

    ''' <summary>
    ''' Current filter text: ConstroiTree reads it, while CriaQuery and Cancel overwrite it.
    ''' </summary>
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

    Private Function CatRemoveRaizes(ByVal nodes As TreeNodeCollection) As Short
        Dim conta As Short
        Dim node As TreeNode
        For Each node In nodes
            ' The recursive call runs for every node before its own check is tested, so
            ' descendants settle first; a parent whose children end up all unchecked is cleared,
            ' and leaves keep their state.
            If (CatRemoveRaizes(node.Nodes) = 0) And (node.GetNodeCount(False) > 0) Then
                node.Checked = False
            End If
            If node.Checked() Then conta = conta + 1

        Next
        CatRemoveRaizes = conta
    End Function

    Private Sub ConstroiTree(ByVal nodes As TreeNodeCollection)
        Dim node As TreeNode
        For Each node In nodes
            ' Untagged nodes stay checked. A tagged node is checked only if its tag is an item of
            ' the list, in first, middle, last or sole position, so with "(tipo in (3,7) ...)" tag
            ' 3 matches "(3," and tag 7 matches ",7)".
            node.Checked = True
            If CStr(node.Tag) <> "" Then
                If InStr(filtro, "," & node.Tag & ")") > 0 Then
                    node.Checked = True
                ElseIf InStr(filtro, "," & node.Tag & ",") > 0 Then
                    node.Checked = True
                ElseIf InStr(filtro, "(" & node.Tag & ",") > 0 Then
                    node.Checked = True
                ElseIf InStr(filtro, "(" & node.Tag & ")") > 0 Then
                    node.Checked = True

                Else
                    node.Checked = False
                End If
            End If
            ConstroiTree(node.Nodes)
        Next
    End Sub

    Private Sub frmCategorias_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ConstroiTree(tvCategorias.Nodes)
        CatRemoveRaizes(tvCategorias.Nodes)

        filtroAnterior = filtro

    End Sub
    Private Sub tvCategorias_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvCategorias.AfterCheck
        Dim node As TreeNode
        ' Setting a child's Checked raises AfterCheck for that child too, so the change cascades
        ' through the whole subtree.
        For Each node In e.Node.Nodes
            node.Checked = e.Node.Checked
        Next
    End Sub

    Public Sub CriaQuery()
        Dim categoria As String
        Dim node0 As New TreeNode, node1 As New TreeNode, node2 As New TreeNode

        categoria = ""
        ' Only three tree levels are walked, and deeper nodes are ignored.
        For Each node0 In tvCategorias.Nodes
            If CStr(node0.Tag) <> "" And node0.Checked = True Then
                categoria = categoria & CStr(node0.Tag) & ","
            End If

            For Each node1 In node0.Nodes

                If CStr(node1.Tag) <> "" And node1.Checked = True Then
                    categoria = categoria & CStr(node1.Tag) & ","
                End If

                For Each node2 In node1.Nodes
                    If CStr(node2.Tag) <> "" And node2.Checked = True Then
                        categoria = categoria & CStr(node2.Tag) & ","
                    End If
                Next

            Next
        Next
        If categoria <> "" Then
            ' Drops the trailing comma, so tags 3 and 7 give "3,7," and then "(tipo in (3,7) or
            ' tipo is null)".
            categoria = Mid(categoria, 1, Len(categoria) - 1)
            filtro = "(tipo in (" & categoria & ") or tipo is null)"
        Else
            ' With nothing checked, only rows without a tipo pass.
            filtro = "tipo is null"
        End If

    End Sub

    Public Function Devolve() As String
        Return filtro
    End Function
End Class
