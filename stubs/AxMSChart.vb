' STAND-IN for the MSChart 2.0 ActiveX chart control (AxMSChart20Lib.AxMSChart and
' MSChart20Lib.VtChChartType), a renderer that can't be had here. It keeps what the program sets
' (chart type, rows, columns, their labels and the data) and paints it plainly: one line a row and
' column, with its labels, its value and a bar.
Namespace Global.MSChart20Lib
    Public Enum VtChChartType
        VtChChartType2dBar = 1
        VtChChartType2dPie = 14
    End Enum
End Namespace

Namespace Global.AxMSChart20Lib
    Public Class AxMSChart
        Inherits Global.System.Windows.Forms.Control
        Implements Global.System.ComponentModel.ISupportInitialize

        Public chartType As Global.MSChart20Lib.VtChChartType
        Public DataSource As Object
        Public OcxState As Global.System.Windows.Forms.AxHost.State
        Public Row As Short = 1
        Public Column As Short = 1
        Private mRotulosLinha As New Global.System.Collections.Generic.Dictionary(Of Short, String)
        Private mRotulosColuna As New Global.System.Collections.Generic.Dictionary(Of Short, String)
        Private mDados As New Global.System.Collections.Generic.Dictionary(Of String, Double)
        Private mLinhas, mColunas As Short
        Public ReadOnly DataGrid As New Grelha(Me)

        ''' <summary>The data grid of the chart, addressed by row and column from 1.</summary>
        Public Class Grelha
            Private mGrafico As AxMSChart

            Friend Sub New(ByVal grafico As AxMSChart)
                mGrafico = grafico
            End Sub

            ''' <summary>
            ''' The nulo flag is ignored and the value is always stored, whereas in MSChart a
            ''' nonzero null flag leaves the point empty.
            ''' </summary>
            Public Sub SetData(ByVal linha As Short, ByVal coluna As Short, ByVal valor As Double, ByVal nulo As Short)
                mGrafico.mDados(linha & "," & coluna) = valor
                mGrafico.Invalidate()
            End Sub
        End Class

        Public Property RowCount() As Short
            Get
                Return mLinhas
            End Get
            Set(ByVal value As Short)
                mLinhas = value
                Invalidate()
            End Set
        End Property

        Public Property ColumnCount() As Short
            Get
                Return mColunas
            End Get
            Set(ByVal value As Short)
                mColunas = value
                Invalidate()
            End Set
        End Property

        Public Property RowLabel() As String
            Get
                Return If(mRotulosLinha.ContainsKey(Row), mRotulosLinha(Row), "")
            End Get
            Set(ByVal value As String)
                mRotulosLinha(Row) = value
            End Set
        End Property

        Public Property ColumnLabel() As String
            Get
                Return If(mRotulosColuna.ContainsKey(Column), mRotulosColuna(Column), "")
            End Get
            Set(ByVal value As String)
                mRotulosColuna(Column) = value
            End Set
        End Property

        ''' <summary>The value at the current Row and Column, as text.</summary>
        Public Property Data() As String
            Get
                Return CStr(Valor(Row, Column))
            End Get
            Set(ByVal value As String)
                DataGrid.SetData(Row, Column, CDbl(value), 0)
            End Set
        End Property

        Public Function Valor(ByVal linha As Short, ByVal coluna As Short) As Double
            Dim v As Double
            mDados.TryGetValue(linha & "," & coluna, v)
            Return v
        End Function

        ''' <summary>
        ''' Every chart type is painted as the same list of bars, so chartType, a pie included,
        ''' changes nothing here, unlike MSChart, which draws the chosen type.
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As Global.System.Windows.Forms.PaintEventArgs)
            MyBase.OnPaint(e)
            Dim maximo As Double = 0
            For Each v As Double In mDados.Values
                maximo = Math.Max(maximo, Math.Abs(v))
            Next
            Dim y As Integer = 4
            Dim altura As Integer = Font.Height + 2
            For l As Short = 1 To mLinhas
                For c As Short = 1 To mColunas
                    Dim rotuloLinha As String = If(mRotulosLinha.ContainsKey(l), mRotulosLinha(l), "")
                    Dim rotuloColuna As String = If(mRotulosColuna.ContainsKey(c), mRotulosColuna(c), "")
                    Dim v As Double = Valor(l, c)
                    Dim largura As Integer = If(maximo = 0, 0, CInt(Math.Abs(v) / maximo * (Width / 3)))
                    e.Graphics.FillRectangle(Brushes.SteelBlue, 4, y + 2, largura, altura - 4)
                    e.Graphics.DrawString(Trim(rotuloLinha & " " & rotuloColuna) & ": " & v.ToString("0.##"), Font, Brushes.Black, CSng(8 + Width / 3), CSng(y))
                    y += altura
                Next
            Next
        End Sub

        Public Sub BeginInit() Implements Global.System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements Global.System.ComponentModel.ISupportInitialize.EndInit
            Invalidate()
        End Sub
    End Class
End Namespace
