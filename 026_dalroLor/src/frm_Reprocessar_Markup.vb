Imports System.Reflection

''' <summary>
''' Review of the new sale prices a markup calculation gives for a product. The opener hands the
''' calculation as one ";" line (current sale price; markup price; minimum price; last purchase
''' price; profit %; fixed expenses %; cost; ICMS %; PIS/COFINS %; document; entity; product;
''' unit; rule...), in Markup or else in txt_DescCampo. Confirming leaves the line with the markup
''' and minimum prices as reviewed in txt_DescCampo (and, for frm_NotaFiscal_Entrada, as its
''' ListaMarkup); giving up leaves txt_DescCampo and that list empty.
''' </summary>
Public Class frm_Reprocessar_Markup
    Inherits System.Windows.Forms.Form

    ''' <summary>The calculation line of the product (frm_NotaFiscal_Entrada sets it; others use txt_DescCampo).</summary>
    Public Markup As String = ""

    Friend WithEvents lbl_Produto As New Label With {.Name = "lbl_Produto", .AutoSize = True}
    Friend WithEvents lbl_Venda_Atual As New Label With {.Name = "lbl_Venda_Atual", .AutoSize = True}
    Friend WithEvents lbl_Custo As New Label With {.Name = "lbl_Custo", .AutoSize = True}
    Friend WithEvents lbl_Percentuais As New Label With {.Name = "lbl_Percentuais", .AutoSize = True}
    Friend WithEvents txt_Vl_Markup As New TextBox With {.Name = "txt_Vl_Markup", .Width = 120}
    Friend WithEvents txt_Vl_Minimo As New TextBox With {.Name = "txt_Vl_Minimo", .Width = 120}
    Friend WithEvents btn_Confirmar As New Button With {.Name = "btn_Confirmar", .Text = "Confirmar", .AutoSize = True}
    Friend WithEvents btn_Cancelar As New Button With {.Name = "btn_Cancelar", .Text = "Cancelar", .AutoSize = True}

    Private Campos() As String = {}

    Public Sub New()
        Me.Name = "frm_Reprocessar_Markup"
        Me.Text = "Reprocessar Markup"
        Me.ClientSize = New Size(620, 260)
        Me.AcceptButton = btn_Confirmar
        Me.CancelButton = btn_Cancelar
        Dim Painel = Painel_Campos(Me)
        Linha_Tela(Painel, "Produto", lbl_Produto)
        Linha_Tela(Painel, "Valor de Venda Atual", lbl_Venda_Atual)
        Linha_Tela(Painel, "Custo / Última Compra", lbl_Custo)
        Linha_Tela(Painel, "% Lucro / Desp. / ICMS / PIS-COFINS", lbl_Percentuais)
        Linha_Tela(Painel, "Novo Valor de Venda", txt_Vl_Markup)
        Linha_Tela(Painel, "Novo Valor Mínimo", txt_Vl_Minimo)
        Linha_Tela(Painel, "", btn_Confirmar, btn_Cancelar)
    End Sub

    Private Function Campo(ByVal Indice As Integer) As String
        Return If(Indice < Campos.Length, Campos(Indice), "")
    End Function

    Private Sub frm_Reprocessar_Markup_Load(sender As Object, e As EventArgs) Handles Me.Load
        Campos = If(Markup <> "", Markup, If(txt_DescCampo, "")).Split(";"c)
        lbl_Produto.Text = Campo(11)
        lbl_Venda_Atual.Text = Campo(0)
        lbl_Custo.Text = Campo(6) & " / " & Campo(3)
        lbl_Percentuais.Text = Campo(4) & " / " & Campo(5) & " / " & Campo(7) & " / " & Campo(8)
        txt_Vl_Markup.Text = Campo(1)
        txt_Vl_Minimo.Text = Campo(2)
        txt_DescCampo = ""
    End Sub

    Private Sub btn_Confirmar_Click(sender As Object, e As EventArgs) Handles btn_Confirmar.Click
        Try
            If Campos.Length < 3 OrElse Not IsNumeric(txt_Vl_Markup.Text) OrElse Not IsNumeric(txt_Vl_Minimo.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vl_Markup, "Valores Inválidos.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            Provider_Erro(frm_Principal.ErrorProvider, txt_Vl_Markup, "", ErrorIconAlignment.MiddleLeft)
            Campos(1) = CStr(CDbl(txt_Vl_Markup.Text))
            Campos(2) = CStr(CDbl(txt_Vl_Minimo.Text))
            txt_DescCampo = String.Join(";", Campos)
            If frm_Nome = "frm_NotaFiscal_Entrada" Then frm_NotaFiscal_Entrada.ListaMarkup = New List(Of String) From {txt_DescCampo}
            Markup = ""
            Me.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        txt_DescCampo = ""
        If frm_Nome = "frm_NotaFiscal_Entrada" Then frm_NotaFiscal_Entrada.ListaMarkup = New List(Of String)
        Markup = ""
        Me.Close()
    End Sub

End Class
