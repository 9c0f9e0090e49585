''' <summary>
''' Dialog for changing the password held in gConta. On OK it checks the typed current password,
''' requires matching new and confirmation fields, and asks before accepting a blank one. It then
''' writes the trimmed password to gConta and dataset row 0, saves through frmPrincipal's
''' ContasSalvar button, and closes. The constructor loads every caption from recursos.
''' </summary>
Public Class frmPassword

    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click

        If Not gConta.password.Equals(Trim(txtOldPass.Text)) Then
            MsgBox(recursos.GetString("frmPassword.PassActualErrada"), MsgBoxStyle.Exclamation)
            txtOldPass.Focus()
            txtOldPass.SelectAll()
            Exit Sub
        End If

        ' Compared untrimmed, so "abc " and "abc" are rejected here even though both would be
        ' stored as "abc".
        If Not txtNewPass.Text.Equals(txtNewPassConf.Text) Then
            MsgBox(recursos.GetString("frmPassword.PassConfirmacaoErrada"), MsgBoxStyle.Exclamation)
            txtNewPassConf.Focus()
            txtNewPassConf.SelectAll()
            Exit Sub
        End If

        ' A blank or all-space password turns protection off, so it needs a Yes.
        If Trim(txtNewPass.Text).Equals("") Then
            Dim Resp As MsgBoxResult = MsgBox(recursos.GetString("frmPassword.PassDesactivar"), MsgBoxStyle.YesNo)
            If Resp = MsgBoxResult.No Then Exit Sub
        End If

        'Actualiza variáveis globais
        gConta.password = Trim(txtNewPass.Text)
        gConta.DS.Contas(0).password = gConta.password

        'Salva contas
        frmPrincipal.ContasSalvar.PerformClick()

        MsgBox(recursos.GetString("frmPassword.PassAlterada"), MsgBoxStyle.OKOnly Or MsgBoxStyle.MsgBoxRight)

        Me.Close()

    End Sub
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        lblInformacaoDG.Text = recursos.GetString("frmPassword.lblInformacaoDG.Text")
        Label1.Text = recursos.GetString("frmPassword.Label1.Text")
        Label2.Text = recursos.GetString("frmPassword.Label2.Text")
        Label3.Text = recursos.GetString("frmPassword.Label3.Text")
        Me.Text = recursos.GetString("frmPassword.Text")
        Me.btOk.Text = recursos.GetString("btAceitar")
        Me.btCancel.Text = recursos.GetString("btCancelar")
    End Sub

    Private Sub frmPassword_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' With no password set the field stays empty, so the current-password check compares two
        ' empty strings and passes.
        If gConta.password.Equals("") Then
            txtOldPass.Enabled = False
        End If

    End Sub
End Class
