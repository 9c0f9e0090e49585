' STAND-IN for the eSellerate control (ESELLERATECONTROL350Lib.eSeller, created by
' CreateObject("eSellerateControl.350")), a licence server and billing service that can't be had
' here. As a licence server it refuses every serial number; as a billing service it answers every
' purchase unpaid. Only a test's own call may set Pago, to see the paid path.
Namespace Global.ESELLERATECONTROL350Lib
    <Global.System.Runtime.InteropServices.ProgId("eSellerateControl.350")> _
    Public Class eSeller
        ''' <summary>Set by tests only: Purchase then answers paid and hands out a serial number.</summary>
        Friend Shared Pago As Boolean
        Private Shared ReadOnly series As New Global.System.Collections.Generic.List(Of String)

        ''' <summary>0 means the serial number is not valid; every serial number is refused.</summary>
        Public Function ValidateSerialNumber(ByVal serial As String, ByVal nome As String, ByVal extra As String, ByVal publicador As String) As Integer
            Return 0
        End Function

        ''' <summary>0 means activated; every serial number is refused with -25003 (unknown product).</summary>
        Public Function ActivateSerialNumber(ByVal publicador As String, ByVal activacao As String, ByVal serial As String, ByVal opcao As Integer) As Integer
            Return -25003
        End Function

        ''' <summary>0 means paid; unless a test set Pago, the payment could not be processed (-25005).</summary>
        Public Function Purchase(ByVal publicador As String, ByVal produto As String, ByVal a As String, ByVal url As String, ByVal b As String, ByVal c As String, ByVal d As Integer, ByVal e As String, ByVal f As String, ByVal g As String, ByVal h As String, ByVal i As String) As Integer
            If Not Pago Then Return -25005
            series.Add(Global.System.Guid.NewGuid().ToString().ToUpper().Substring(0, 19))
            Return 0
        End Function

        Public Function GetSerialNumberCount() As Integer
            Return series.Count
        End Function

        ''' <summary>The serial numbers handed out so far, counted from 1.</summary>
        Public Function GetSerialNumber(ByVal indice As Integer) As String
            Return series(indice - 1)
        End Function
    End Class
End Namespace
