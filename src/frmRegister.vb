''' <summary>
''' Activates the program by sending a typed serial number to the eSellerate COM control. On success
''' it stores the serial and hides the main form's buy and register entries. The OK handler checks
''' the input, disables the button and shows a waiting message before RegistarManualmente runs. That
''' method reports each known failure code and then restores the button and message. The activation
''' body is compiled only when the UNICODE symbol is undefined; otherwise the button stays disabled
''' after OK.
''' </summary>
Public Class frmRegister

    Public acertou As Boolean
    Public Sub New()
        InitializeComponent()
        Me.lblInformacaoDG.Text = recursos.GetString("frmRegister.lblInformacaoDG.Text")
        Me.lblMensagem.Text = recursos.GetString("frmRegister.lblMensagem.Text")
        Me.Text = recursos.GetString("frmRegister.Text")
        Me.btOk.Text = recursos.GetString("btAceitar")
        Me.btCancel.Text = recursos.GetString("btCancelar")
    End Sub

    Private Sub frmPasswordAsk_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        acertou = False
    End Sub

    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click
        ' Only an empty field is rejected, so input made only of spaces still goes on to
        ' activation.
        If Me.txtNumeroSerie.Text = "" Then
            MsgBox(recursos.GetString("frmRegister.PedeSerial"), MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' Disabling OK blocks a second activation request while the control's call is running.
        Me.btOk.Enabled = False
        Me.lblMensagem.Text = recursos.GetString("frmRegister.lblMensagem.TextEspera")
        RegistarManualmente()


    End Sub

    Private Sub RegistarManualmente()
#If Not UNICODE Then
        Dim esell As ESELLERATECONTROL350Lib.eSeller = CType(CreateObject("eSellerateControl.350", ""), ESELLERATECONTROL350Lib.eSeller)
        ' A return of 0 means the serial was activated; each negative code below has its own
        ' resource message keyed by that code.
        Dim retVal As Integer = esell.ActivateSerialNumber("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_ID", Me.txtNumeroSerie.Text, 1)
        Select Case retVal
            Case -3
                MsgBox(recursos.GetString("esell-3"), MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, recursos.GetString("esellErro"))
            Case -2
                MsgBox(recursos.GetString("esell-2"), MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, recursos.GetString("esellErro"))
            Case -1
                MsgBox(recursos.GetString("esell-1"), MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, recursos.GetString("esellErro"))
            Case -25000
                retVal = MsgBox(recursos.GetString("esell-25000"), MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, recursos.GetString("esellErro"))
            Case -25001
                retVal = MsgBox(recursos.GetString("esell-25001"), MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, recursos.GetString("esellErro"))
            Case -25002
                retVal = MsgBox(recursos.GetString("esell-25002"), MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, recursos.GetString("esellErro"))
            Case -25003
                retVal = MsgBox(recursos.GetString("esell-25003"), MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, recursos.GetString("esellErro"))
            Case -25004
                retVal = MsgBox(recursos.GetString("esell-25004"), MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, recursos.GetString("esellErro"))
            Case -25005
                retVal = MsgBox(recursos.GetString("esell-25005"), MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, recursos.GetString("esellErro"))
            Case -25009
                retVal = MsgBox(recursos.GetString("esell-25009"), MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, recursos.GetString("esellErro"))
            Case 0
                ' SaveSetting writes under the current user's VB settings key and treats the
                ' second argument only as a section name; numeroSerie keeps the serial for this
                ' session.
                SaveSetting("SoftBanking", "HKEY_LOCAL_MACHINE\Software\", "SerialNumber", Me.txtNumeroSerie.Text)
                numeroSerie = Me.txtNumeroSerie.Text
                frmPrincipal.AjudaComprar.Visible = False
                frmPrincipal.ajudaRegistar.Visible = False
                frmPrincipal.ajudaSep.Visible = False
                MsgBox(recursos.GetString("frmRegister.SoftwareRegistado1") & vbCrLf & recursos.GetString("frmRegister.SoftwareRegistado2"))
                Me.Close()
        End Select
        ' This runs for every return value, including codes not listed above, which show no
        ' message, so the user can try again.
        Me.btOk.Enabled = True
        Me.lblMensagem.Text = recursos.GetString("frmRegister.lblMensagem.Text")
        esell = Nothing
#End If

    End Sub

End Class
