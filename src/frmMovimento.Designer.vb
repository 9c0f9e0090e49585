Partial Class frmMovimento
    Inherits System.Windows.Forms.Form
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDespesa As System.Windows.Forms.TextBox
    Friend WithEvents cbUtilizador As System.Windows.Forms.ComboBox
    Friend WithEvents txtReceita As System.Windows.Forms.TextBox
    Friend WithEvents cbCategorias As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtConta As System.Windows.Forms.TextBox
    Friend WithEvents txtDescricao As System.Windows.Forms.TextBox
    Friend WithEvents txtDtInicio As System.Windows.Forms.DateTimePicker
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents lblDescricao As System.Windows.Forms.Label
    Friend WithEvents lblReceita As System.Windows.Forms.Label
    Friend WithEvents btOk As System.Windows.Forms.Button

    Private components As System.ComponentModel.IContainer

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtDescricao = New System.Windows.Forms.TextBox
        Me.lblDescricao = New System.Windows.Forms.Label
        Me.txtDtInicio = New System.Windows.Forms.DateTimePicker
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblReceita = New System.Windows.Forms.Label
        Me.txtReceita = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtDespesa = New System.Windows.Forms.TextBox
        Me.cbUtilizador = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cbCategorias = New System.Windows.Forms.ComboBox
        Me.btOk = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.btCancel = New System.Windows.Forms.Button
        Me.txtConta = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'txtDescricao
        '
        Me.txtDescricao.BackColor = System.Drawing.Color.LightSteelBlue
        Me.txtDescricao.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDescricao.Location = New System.Drawing.Point(13, 117)
        Me.txtDescricao.Multiline = True
        Me.txtDescricao.Name = "txtDescricao"
        Me.txtDescricao.Size = New System.Drawing.Size(208, 48)
        Me.txtDescricao.TabIndex = 3
        Me.txtDescricao.Text = ""
        '
        'lblDescricao
        '
        Me.lblDescricao.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblDescricao.Location = New System.Drawing.Point(13, 93)
        Me.lblDescricao.Name = "lblDescricao"
        Me.lblDescricao.Size = New System.Drawing.Size(208, 16)
        Me.lblDescricao.TabIndex = 6
        Me.lblDescricao.Text = "Description"
        Me.lblDescricao.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDtInicio
        '
        Me.txtDtInicio.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtDtInicio.Location = New System.Drawing.Point(13, 53)
        Me.txtDtInicio.Name = "txtDtInicio"
        Me.txtDtInicio.Size = New System.Drawing.Size(81, 20)
        Me.txtDtInicio.TabIndex = 0
        Me.txtDtInicio.Value = New Date(2003, 4, 28, 0, 0, 0, 0)
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(13, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Date"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblReceita
        '
        Me.lblReceita.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblReceita.Location = New System.Drawing.Point(245, 85)
        Me.lblReceita.Name = "lblReceita"
        Me.lblReceita.Size = New System.Drawing.Size(96, 16)
        Me.lblReceita.TabIndex = 8
        Me.lblReceita.Text = "Credit"
        Me.lblReceita.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtReceita
        '
        Me.txtReceita.BackColor = System.Drawing.Color.LightSteelBlue
        Me.txtReceita.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtReceita.Location = New System.Drawing.Point(245, 109)
        Me.txtReceita.Name = "txtReceita"
        Me.txtReceita.Size = New System.Drawing.Size(96, 20)
        Me.txtReceita.TabIndex = 4
        Me.txtReceita.Text = ""
        Me.txtReceita.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(357, 85)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 16)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Debit"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDespesa
        '
        Me.txtDespesa.BackColor = System.Drawing.Color.LightSteelBlue
        Me.txtDespesa.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDespesa.Location = New System.Drawing.Point(357, 109)
        Me.txtDespesa.Name = "txtDespesa"
        Me.txtDespesa.Size = New System.Drawing.Size(96, 20)
        Me.txtDespesa.TabIndex = 5
        Me.txtDespesa.Text = ""
        Me.txtDespesa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cbUtilizador
        '
        Me.cbUtilizador.BackColor = System.Drawing.Color.LightSteelBlue
        Me.cbUtilizador.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbUtilizador.Location = New System.Drawing.Point(101, 53)
        Me.cbUtilizador.Name = "cbUtilizador"
        Me.cbUtilizador.Size = New System.Drawing.Size(121, 21)
        Me.cbUtilizador.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(101, 29)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "User"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbCategorias
        '
        Me.cbCategorias.BackColor = System.Drawing.Color.LightSteelBlue
        Me.cbCategorias.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCategorias.Location = New System.Drawing.Point(245, 53)
        Me.cbCategorias.Name = "cbCategorias"
        Me.cbCategorias.Size = New System.Drawing.Size(208, 21)
        Me.cbCategorias.TabIndex = 2
        '
        'btOk
        '
        Me.btOk.BackColor = System.Drawing.SystemColors.Control
        Me.btOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btOk.Location = New System.Drawing.Point(245, 141)
        Me.btOk.Name = "btOk"
        Me.btOk.Size = New System.Drawing.Size(96, 24)
        Me.btOk.TabIndex = 6
        Me.btOk.Text = "OK"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.Location = New System.Drawing.Point(245, 29)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(208, 16)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Category"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btCancel
        '
        Me.btCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btCancel.Location = New System.Drawing.Point(357, 141)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(96, 24)
        Me.btCancel.TabIndex = 7
        Me.btCancel.Text = "Cancel"
        '
        'txtConta
        '
        Me.txtConta.Location = New System.Drawing.Point(376, 0)
        Me.txtConta.Name = "txtConta"
        Me.txtConta.Size = New System.Drawing.Size(80, 20)
        Me.txtConta.TabIndex = 14
        Me.txtConta.TabStop = False
        Me.txtConta.Text = ""
        Me.txtConta.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtConta.Visible = False
        '
        'frmMovimento
        '
        Me.AcceptButton = Me.btOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(466, 194)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtConta, Me.btCancel, Me.Label4, Me.btOk, Me.cbCategorias, Me.Label3, Me.cbUtilizador, Me.Label2, Me.txtDespesa, Me.lblReceita, Me.txtReceita, Me.Label1, Me.txtDtInicio, Me.lblDescricao, Me.txtDescricao})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmMovimento"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
