' Declares the form's checkbox, label and menu-item fields as WithEvents, so Handles clauses in
' the partial class can bind their events.
Partial Friend Class frmMovimentos
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Public here still reaches only this assembly, because the enclosing class is Friend.
    ''' </summary>
    Public WithEvents chkDatas As System.Windows.Forms.CheckBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents ContasAbrir As System.Windows.Forms.MenuItem
    Public WithEvents ContasFechar As System.Windows.Forms.MenuItem
    Public WithEvents ContasNova As System.Windows.Forms.MenuItem
    Public WithEvents ContasSair As System.Windows.Forms.MenuItem
    Public WithEvents label1 As System.Windows.Forms.Label

End Class
