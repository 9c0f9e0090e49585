''' <summary>
''' Compares a typed password with the current account's stored one and leaves the result in acertou
''' for the caller to read after the form closes.
''' </summary>
Public Class frmPasswordAsk

    Public acertou As Boolean
    Public Sub New()
        InitializeComponent()
        Me.lblInformacaoDG.Text = recursos.GetString("frmPasswordAsk.lblInformacaoDG.Text")
        Me.Text = recursos.GetString("frmPasswordAsk.Text")
        Me.btOk.Text = recursos.GetString("btAceitar")
        Me.btCancel.Text = recursos.GetString("btCancelar")
    End Sub

    Private Sub frmPasswordAsk_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        acertou = False
    End Sub

    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click
        ' Only the stored password is trimmed, so spaces typed before or after the password make
        ' the match fail.
        acertou = Me.txtPass.Text.Equals(Trim(gConta.password))
        Me.Close()

    End Sub
End Class
