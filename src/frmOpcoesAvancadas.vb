''' <summary>
''' Dialog with one checkbox tied to a per-user registry value named Maximize. On load it reads that
''' value through AbreChave and sets the checkbox from it. OK writes "1" or "0" under the same key
''' and value name through GravaChave, calls AplicaOpcoes, then closes. Cancel closes without
''' writing anything.
''' </summary>
Public Class frmOpcoesAvancadas

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Me.tpGeral.Text = recursos.GetString("frmOpcoesAvancadas.tpGeral.Text")
        Me.chkMaximizada.Text = recursos.GetString("frmOpcoesAvancadas.chkMaximizada.Text")
        Me.Text = recursos.GetString("frmOpcoesAvancadas.Text")
        Me.btOk.Text = recursos.GetString("btAceitar")
        Me.btCancel.Text = recursos.GetString("btCancelar")
    End Sub

    Private Sub frmOpcoesAvancadas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strMaximizada As String
        strMaximizada = AbreChave(Microsoft.Win32.RegistryHive.CurrentUser, "Software\JalroRex\SoftBanking\Preferences", "Maximize")
        Try
            ' Val reads the leading number of the stored text, so "1" or "1.0" checks the box,
            ' while any other or non-numeric text reads as something other than 1 and leaves it
            ' unchecked.
            If Val(strMaximizada) = 1 Then
                chkMaximizada.Checked = True
            Else
                chkMaximizada.Checked = False
            End If
        Catch
        End Try
    End Sub

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        Me.Close()
    End Sub

    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click
        If chkMaximizada.Checked = True Then
            GravaChave(Microsoft.Win32.RegistryHive.CurrentUser, "Software\JalroRex\SoftBanking\Preferences", "Maximize", "1")
        Else
            GravaChave(Microsoft.Win32.RegistryHive.CurrentUser, "Software\JalroRex\SoftBanking\Preferences", "Maximize", "0")
        End If
        AplicaOpcoes()
        Me.Close()
    End Sub

End Class
