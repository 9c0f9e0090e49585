' Exports the account movements in gConta.DVMovimentos either to an Excel workbook through the Jet
' OLE DB provider or to a delimited text file. The export button opens a save dialog, and the
' filter the user picks selects the format through the combo box filled at Load. Both export
' routines walk the same view in order, writing date, description, credit, debit and balance, and
' update a progress label after each row. Errors are shown in a message box, and the file or
' connection is closed in Finally.
Imports System.Globalization
Imports System.Threading
Imports System.Text
Imports System.IO
Imports System.Data.OleDb

Public Class frmExportar
    Public Sub New()
        InitializeComponent()
        btExportar.Text = recursos.GetString("frmExportar.btExportar.Text")
        lblInfo.Text = recursos.GetString("frmExportar.lblInfo.Text")
        Label1.Text = recursos.GetString("frmExportar.Label1.Text")
        Me.Text = recursos.GetString("frmExportar.Text")
    End Sub

    Private Sub btExportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExportar.Click
        Dim saveFileDialog1 As New SaveFileDialog()

        saveFileDialog1.Filter = recursos.GetString("frmExportar.saveFileDialog1.Filter")
        ' This preselects the first filter entry. After the dialog closes, FilterIndex holds the
        ' user's choice instead.
        saveFileDialog1.FilterIndex = 1
        saveFileDialog1.RestoreDirectory = True

        If saveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If saveFileDialog1.CheckFileExists = False Then
                ' FilterIndex is 1-based and combo indexes are 0-based, so the third filter entry
                ' gives index 2, tab-delimited text. The combo items must stay in the same order
                ' as the filter entries.
                cbTipoFicheiro.SelectedIndex = saveFileDialog1.FilterIndex - 1
                Select Case cbTipoFicheiro.SelectedIndex
                    Case 0
                        Exportar(saveFileDialog1.FileName)
                    Case 1
                        ' This is the culture's list separator, for example a comma in en-US.
                        ' CType keeps its first character.
                        ExportarTexto(saveFileDialog1.FileName, CType(Thread.CurrentThread.CurrentCulture.TextInfo.ListSeparator, Char))
                    Case 2
                        ExportarTexto(saveFileDialog1.FileName, ChrW(9))
                End Select
            End If
        End If


    End Sub
    'Exportar em texto, com separadores
    Private Sub ExportarTexto(ByVal path As String, ByVal delimiter As Char)
        Dim conta As Integer
        Dim sw As StreamWriter
        Dim dr As DataRowView

        Try
            sw = File.CreateText(path)
            ' The header order matches the field order written for each row below.
            sw.WriteLine(recursos.GetString("frmExportar.headers1") + CStr(delimiter) + recursos.GetString("frmExportar.headers5") + CStr(delimiter) + recursos.GetString("frmExportar.headers2") + CStr(delimiter) + recursos.GetString("frmExportar.headers3") + CStr(delimiter) + recursos.GetString("frmExportar.headers4"))
            ' This counts rows from 1 so the label reads "n - total".
            conta = 1
            For Each dr In gConta.DVMovimentos
                ' A description that holds the delimiter, a quote or a line break goes in quotes,
                ' with its quotes doubled, so it stays one field.
                Dim descricao As String = dr("descrição") & ""
                ' For example, He said "hi" becomes "He said ""hi""".
                If descricao.IndexOfAny(New Char() {delimiter, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then descricao = """" & descricao.Replace("""", """""") & """"
                sw.WriteLine(dr("data") & delimiter & descricao & delimiter & dr("credito") & delimiter & dr("debito") & delimiter & dr("saldo"))
                lblExportados.Text = recursos.GetString("frmExportar.lblExportados.Text") + CStr(conta) + " - " + CStr(gConta.DVMovimentos.Count)
                ' Refresh repaints the label now, because the loop keeps the UI thread busy until
                ' the export ends.
                lblExportados.Refresh()
                conta += 1
            Next
        Catch e As Exception
            MsgBox(e.Message, MsgBoxStyle.Exclamation)
        Finally
            ' sw stays Nothing when CreateText throws, so there is nothing to close.
            If Not sw Is Nothing Then
                sw.Close()
            End If
        End Try
    End Sub

    'Exportar em excel
    Private Sub Exportar(ByVal path As String)
        Dim conn As New OleDbConnection
        Dim cmd As New OleDbCommand
        Dim dr As DataRowView
        Dim conta As Integer

        Dim sProvider As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + path + ";Extended Properties=Excel 8.0"
        conn = New OleDbConnection(sProvider)
        Try
            conn.Open()
            cmd.Connection = conn
            ' This creates a sheet named SoftBanking whose columns follow the same order as the
            ' text export. If it fails, the Catch shows the error and no rows are inserted.
            cmd.CommandText = "CREATE TABLE SoftBanking (" + recursos.GetString("frmExportar.headers1") + " date, " + recursos.GetString("frmExportar.headers5") + " char(200)," + recursos.GetString("frmExportar.headers2") + " currency," + recursos.GetString("frmExportar.headers3") + " currency," + recursos.GetString("frmExportar.headers4") + " currency)"
            cmd.ExecuteNonQuery()
            conta = 1
            For Each dr In gConta.DVMovimentos
                ' The OLE DB "?" placeholders are positional, so the AddWithValue calls must
                ' follow the table's column order.
                cmd.CommandText = "INSERT INTO SoftBanking values (?,?,?,?,?)"
                ' Clearing lets each row bind only its own five values. Without it, the parameters
                ' would pile up across rows.
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("?", dr("data"))
                cmd.Parameters.AddWithValue("?", dr("descrição"))
                cmd.Parameters.AddWithValue("?", dr("credito"))
                cmd.Parameters.AddWithValue("?", dr("debito"))
                cmd.Parameters.AddWithValue("?", dr("saldo"))
                cmd.ExecuteNonQuery()
                lblExportados.Text = recursos.GetString("frmExportar.lblExportados.Text") + CStr(conta) + " - " + CStr(gConta.DVMovimentos.Count)
                lblExportados.Refresh()
                conta += 1
            Next
        Catch e As Exception
            MsgBox(e.Message, MsgBoxStyle.Exclamation)
        Finally
            ' This runs even when Open failed.
            conn.Close()
        End Try
    End Sub

    Private Sub frmExportar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The item order must match the save dialog's filter order, since the click handler maps
        ' FilterIndex onto these indexes.
        cbTipoFicheiro.Items.Add("Microsoft Excel")
        cbTipoFicheiro.Items.Add("CSV")
        cbTipoFicheiro.Items.Add("Text")
    End Sub

End Class
