Namespace DataGridBrowser
    ''' <summary>
    ''' Read-only grid column: a click on a cell selects it, but no edit box opens in the current cell.
    ''' </summary>
    Public Class DataGridNoActiveCellColumn
        Inherits DataGridTextBoxColumn

        Protected Overloads Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal bounds As Rectangle, ByVal [readOnly] As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean)
            ' The base class would show its TextBox over the cell; keep it hidden instead.
            Me.HideEditBox()
        End Sub
    End Class
End Namespace
