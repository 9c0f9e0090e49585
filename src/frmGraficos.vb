Public Class frmGraficos
    Public dt As New DataTable

    Public Sub New()
        InitializeComponent()
        Me.Text = recursos.GetString("frmGraficos.Text")
    End Sub

    ''' <summary>
    ''' Re-checked on every activation, because saving can happen while this window stays open, and at
    ''' Load, since a window that no window manager activates gets no Activated.
    ''' </summary>
    Private Sub frmGraficos_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated, MyBase.Load
        If movimentosAlterados Then
            lblAviso.Text = recursos.GetString("frmGraficos.lblAviso.Text")
        Else
            lblAviso.Text = ""
        End If
        Me.Refresh()
    End Sub

End Class
