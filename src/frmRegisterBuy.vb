' Lets the user either activate a serial number they already have or buy one through the licensing
' COM control, then stores a successful serial in the application settings. The constructor fills
' every label and button text from the resources object recursos. The OK button checks the serial
' box and passes control to RegistarManualmente, while the buy button runs its own purchase flow.
' Both flows map the control's negative return codes to resource messages keyed by that code. On
' code 0 each flow saves the serial and closes the form, and any close, including Cancel, ends the
' whole application through the Closing handler.
Imports System.Windows.Forms
Imports ESELLERATECONTROL350Lib
Public Class frmRegisterBuy
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Public flag that the Load handler resets to False each time the form loads.
    ''' </summary>
    Public acertou As Boolean
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        lblInformacao.Text = recursos.GetString("frmRegisterBuy.lblInformacao.Text")
        ' Every caption comes from resources, so adding a language only needs new resource
        ' entries, not code changes.
        lblInformacaoDG.Text = recursos.GetString("frmRegisterBuy.lblInformacaoDG.Text")
        lblMensagem.Text = recursos.GetString("frmRegisterBuy.lblMensagem.Text")
        Me.Text = recursos.GetString("frmRegisterBuy.Text")
        btComprar.Text = recursos.GetObject("frmRegisterBuy.btComprar.Text")
        btOk.Text = recursos.GetString("btAceitar")
        btCancel.Text = recursos.GetString("btCancelar")
    End Sub

    Private Sub frmPasswordAsk_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        acertou = False
    End Sub

    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click
        ' Only a completely empty box is rejected, so text made only of spaces is still sent to
        ' the control.
        If Me.txtNumeroSerie.Text = "" Then
            MsgBox(recursos.GetString("frmRegisterBuy.PedeSerial"), MsgBoxStyle.Critical)
        Else
            ' Disabling OK stops a second activation from starting while this one runs;
            ' RegistarManualmente enables it again when it ends.
            btOk.Enabled = False
            Me.lblMensagem.Text = recursos.GetString("frmRegisterBuy.lblMensagem.TextEspera")
            RegistarManualmente()
        End If

    End Sub

    ''' <summary>
    ''' Creates the control late-bound, asks it to activate the typed serial, and reacts to the
    ''' return code, restoring the button and label however the call ends.
    ''' </summary>
    Private Sub RegistarManualmente()
        Dim eSell As eSeller
        Dim lResult As Long
        Dim iReturnCode As Integer
        Dim szErrMsg As String
        eSell = CreateObject("eSellerateControl.350")
        iReturnCode = eSell.ActivateSerialNumber("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_ID", Me.txtNumeroSerie.Text, 1)
        ' Any code not listed here shows no message and simply falls through to the reset below.
        Select Case iReturnCode
            Case -3
                MsgBox(recursos.GetString("esell-3"), MsgBoxStyle.Exclamation, recursos.GetString("esellErro"))
            Case -2
                MsgBox(recursos.GetString("esell-2"), MsgBoxStyle.Exclamation, recursos.GetString("esellErro"))
            Case -1
                MsgBox(recursos.GetString("esell-1"), MsgBoxStyle.Exclamation, recursos.GetString("esellErro"))
            Case -25000
                ' The message box result replaces iReturnCode, which is not read again afterwards.
                iReturnCode = MsgBox(recursos.GetString("esell-25000"), MsgBoxStyle.Exclamation, recursos.GetString("esellErro"))
            Case -25001
                iReturnCode = MsgBox(recursos.GetString("esell-25001"), MsgBoxStyle.Exclamation, recursos.GetString("esellErro"))
            Case -25002
                iReturnCode = MsgBox(recursos.GetString("esell-25002"), MsgBoxStyle.Exclamation, recursos.GetString("esellErro"))
            Case -25003
                iReturnCode = MsgBox(recursos.GetString("esell-25003"), MsgBoxStyle.Exclamation, recursos.GetString("esellErro"))
            Case -25004
                iReturnCode = MsgBox(recursos.GetString("esell-25004"), MsgBoxStyle.Exclamation, recursos.GetString("esellErro"))
            Case -25005
                iReturnCode = MsgBox(recursos.GetString("esell-25005"), MsgBoxStyle.Exclamation, recursos.GetString("esellErro"))
            Case -25009
                iReturnCode = MsgBox(recursos.GetString("esell-25009"), MsgBoxStyle.Exclamation, recursos.GetString("esellErro"))
            Case 0
                ' The serial is saved exactly as typed, under the same application, section and
                ' key names that the purchase flow uses.
                SaveSetting("SoftBanking", "HKEY_LOCAL_MACHINE\Software\", "SerialNumber", Me.txtNumeroSerie.Text)
                MsgBox(recursos.GetString("frmRegisterBuy.SoftwareRegistado1") & vbCrLf & recursos.GetString("frmRegisterBuy.SoftwareRegistado2"))
                ' Closing runs frmRegisterBuy_Closing, which exits the application.
                Me.Close()
        End Select
        ' Runs after every outcome, putting back the message that was replaced by the waiting
        ' text.
        btOk.Enabled = True
        Me.lblMensagem.Text = recursos.GetString("frmRegisterBuy.lblMensagem.Text")
        eSell = Nothing


    End Sub

    ''' <summary>
    ''' Opens the control's purchase flow and, on success, reads the newly issued serial back from
    ''' the control instead of from the text box.
    ''' </summary>
    Private Sub btComprar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btComprar.Click
        Dim eSell As eSeller
        Dim lResult As Long
        Dim iReturnCode As Integer
        Dim szErrMsg As String
        Dim lCount As Long
        Dim strSerialNumber As String

        eSell = CreateObject("eSellerateControl.350")
        iReturnCode = eSell.Purchase("YOUR_PUBLISHER_ID", "YOUR_SKU_ID", "", "http://www.jalrorex.net/softbanking", "", "", 0, "", "", "", "", "")
        Select Case iReturnCode
            Case -3
                MsgBox(recursos.GetString("esell-3"), MsgBoxStyle.Exclamation, recursos.GetString("esellErro"))
            Case -2
                MsgBox(recursos.GetString("esell-2"), MsgBoxStyle.Exclamation, recursos.GetString("esellErro"))
            Case -1
                MsgBox(recursos.GetString("esell-1"), MsgBoxStyle.Exclamation, recursos.GetString("esellErro"))
            Case -25000
                iReturnCode = MsgBox(recursos.GetString("esell-25000"), MsgBoxStyle.Exclamation, recursos.GetString("esellErro"))
            Case -25001
                iReturnCode = MsgBox(recursos.GetString("esell-25001"), MsgBoxStyle.Exclamation, recursos.GetString("esellErro"))
            Case -25002
                iReturnCode = MsgBox(recursos.GetString("esell-25002"), MsgBoxStyle.Exclamation, recursos.GetString("esellErro"))
            Case -25003
                iReturnCode = MsgBox(recursos.GetString("esell-25003"), MsgBoxStyle.Exclamation, recursos.GetString("esellErro"))
            Case -25004
                iReturnCode = MsgBox(recursos.GetString("esell-25004"), MsgBoxStyle.Exclamation, recursos.GetString("esellErro"))
            Case -25005
                iReturnCode = MsgBox(recursos.GetString("esell-25005"), MsgBoxStyle.Exclamation, recursos.GetString("esellErro"))
            Case -25009
                iReturnCode = MsgBox(recursos.GetString("esell-25009"), MsgBoxStyle.Exclamation, recursos.GetString("esellErro"))
            Case 0
                ' The count itself is used as the index, so with three serials stored the next
                ' call asks for serial 3.
                lCount = eSell.GetSerialNumberCount()
                strSerialNumber = eSell.GetSerialNumber(CInt(lCount))
                ' Same settings location as manual activation, so both flows leave the serial in
                ' one place.
                SaveSetting("SoftBanking", "HKEY_LOCAL_MACHINE\Software\", "SerialNumber", strSerialNumber)
                MsgBox(recursos.GetString("frmRegisterBuy.SoftwareRegistado1") & vbCrLf & recursos.GetString("frmRegisterBuy.SoftwareRegistado2"))
                Me.Close()
        End Select
        eSell = Nothing

    End Sub

    ''' <summary>
    ''' Because this runs on every close, Cancel, success and the window's own close button all end
    ''' the application, not just this form.
    ''' </summary>
    Private Sub frmRegisterBuy_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'se fechar o form da compra
        Application.Exit()
    End Sub

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        Me.Close()
    End Sub
End Class
