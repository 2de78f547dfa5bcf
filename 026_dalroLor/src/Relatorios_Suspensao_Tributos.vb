Imports System.Reflection

''' <summary>
''' Report screen of a period: the first and last day go to the report's Dt_Inicial and Dt_Final
''' formula fields (frm_Principal.Dt_Inicial_Relatorios / Dt_Final_Relatorios, which
''' Centra_Relatorio hands over for this screen's name) and the layout is printed.
''' </summary>
Public MustInherit Class Relatorio_Periodo
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Executar As New ToolStripButton With {.Name = "btn_Executar", .Text = "Executar"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents txt_DtInicial As New DateTimePicker With {.Name = "txt_DtInicial", .Format = DateTimePickerFormat.Short, .Width = 110}
    Friend WithEvents txt_DtFinal As New DateTimePicker With {.Name = "txt_DtFinal", .Format = DateTimePickerFormat.Short, .Width = 110}
    Protected ReadOnly pnl_Filtros As TableLayoutPanel
    Private ReadOnly Layout_Relatorio As String

    Protected Sub New(ByVal Titulo As String, ByVal Layout_Relatorio As String)
        Me.Layout_Relatorio = Layout_Relatorio
        Me.Name = Me.GetType().Name
        Me.Text = Titulo
        Me.ClientSize = New Size(640, 240)
        Me.KeyPreview = True
        pnl_Filtros = Painel_Campos(Me)
        Linha_Tela(pnl_Filtros, "Período", txt_DtInicial, txt_DtFinal)
        Barra_Botoes(Me, btn_Executar, New ToolStripSeparator, btn_Sair)
        txt_DtInicial.Value = New Date(Date.Today.Year, Date.Today.Month, 1)
        txt_DtFinal.Value = Date.Today
    End Sub

    ''' <summary>The report's record selection for the screen's filters ("" for none).</summary>
    Protected Overridable Function Formula() As String
        Return ""
    End Function

    Private Sub btn_Executar_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click
        Try
            frm_Principal.Dt_Inicial_Relatorios = Format(txt_DtInicial.Value, "dd/MM/yyyy")
            frm_Principal.Dt_Final_Relatorios = Format(txt_DtFinal.Value, "dd/MM/yyyy")
            frm_Chamou_Relatorio = Me.Name
            frm_Chamou = Me.Name
            Ds_Formula_Relatorio = Formula()
            Centra_Relatorio(Layout_Relatorio, UCase(Me.Text), Me.Text, Nothing, "", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class

''' <summary>Stock of the lots whose taxes are suspended, by brand (the brand search writes txtMarca).</summary>
Public Class frmRelatorioEstoqueLotesSuspensaoTributos
    Inherits Relatorio_Periodo

    Friend WithEvents txtMarca As New TextBox With {.Name = "txtMarca", .Width = 200}
    Friend WithEvents btnMarca As New Button With {.Name = "btnMarca", .Text = "...", .Width = 30}
    Friend WithEvents lblMarca As New Label With {.Name = "lblMarca", .AutoSize = True}

    Public Sub New()
        MyBase.New("Relatório de Estoque de Lotes com Suspensão de Tributos", "rel_Estoque_Lotes_Suspensao_Tributos.lay")
        Linha_Tela(pnl_Filtros, "Marca", txtMarca, btnMarca, lblMarca)
    End Sub

    Protected Overrides Function Formula() As String
        Dim Marcas = Codigos_Lista(txtMarca.Text)
        Return If(Marcas.Count = 0, "", "{SEL_MATERIAIS_ESTOQUE_LOTES.CD_MARCA} in [" & String.Join(", ", Marcas) & "]")
    End Function

    Private Sub btnMarca_Click(sender As Object, e As EventArgs) Handles btnMarca.Click
        frm_Nome = Me.Name & "_Marca"
        Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Marca", False, False)
    End Sub
End Class

''' <summary>Fiscal report of the lots by the date their tax suspension ends.</summary>
Public Class frmRelatorioFiscalLotesSuspensaoTributos
    Inherits Relatorio_Periodo
    Public Sub New()
        MyBase.New("Relatório Fiscal - Data Suspensão Tributos", "rel_Fiscal_Lotes_Suspensao_Tributos.lay")
    End Sub
End Class

''' <summary>Invoice items with suspended taxes in the period.</summary>
Public Class frmRelatorioTributosSuspensos
    Inherits Relatorio_Periodo
    Public Sub New()
        MyBase.New("Relatório de Tributos Suspensos", "rel_Tributos_Suspensos.lay")
    End Sub
End Class
