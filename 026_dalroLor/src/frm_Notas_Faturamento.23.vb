' Handles the link labels beside this form's lookup fields, each opening the matching registration
' form as an MDI child of frm_Principal. Every handler follows the same order. It marks the shared
' frm_Nome value as "CHAMOU_CADASTRO" and copies the field's code into the shared
' Codigo_Pesquisado when the text is numeric. Only then does it call CentraMDIFilho, so both
' values are set before the other form is shown.
Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    Private Sub lkb_Filial_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Filial.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"

        ' If the text is empty or not numeric, Codigo_Pesquisado is not assigned and keeps
        ' whatever value it held before; CLng rounds fractions to the nearest even number, so
        ' "12.5" gives 12 and "13.5" gives 14.
        If IsNumeric(ed_Filial.Text) Then Codigo_Pesquisado = CLng(ed_Filial.Text)

        Call CentraMDIFilho(frm_Principal, frm_Filial, 0)
    End Sub
    Private Sub lkb_Carteira_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Carteira.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_Carteira.Text) Then Codigo_Pesquisado = CLng(txt_Carteira.Text)

        Call CentraMDIFilho(frm_Principal, frm_Carteira, 0)
    End Sub
    Private Sub lkb_Forma_Pagamento_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Forma_Pagamento.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_FrPagto.Text) Then Codigo_Pesquisado = CLng(txt_FrPagto.Text)

        Call CentraMDIFilho(frm_Principal, frm_Forma_Pagamento, 0)
    End Sub
    Private Sub lkb_Veiculo_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Veiculo.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_Veiculo.Text) Then Codigo_Pesquisado = CLng(txt_Veiculo.Text)

        Call CentraMDIFilho(frm_Principal, frm_Transportador_Veiculos, 0)
    End Sub
    Private Sub lkb_Transportador_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Transportador.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_Transportador.Text) Then Codigo_Pesquisado = CLng(txt_Transportador.Text)

        Call CentraMDIFilho(frm_Principal, frm_Transportador, 0)
    End Sub
    Private Sub lkb_Moeda_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Moeda.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_Moeda.Text) Then Codigo_Pesquisado = CLng(txt_Moeda.Text)

        Call CentraMDIFilho(frm_Principal, frm_Financeiro_Moedas, 0)
    End Sub
    Private Sub lkb_Indicador_Venda_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Indicador_Venda.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"

        ' The sale indicator link opens the vendor form, so the code passed along is taken from
        ' txt_Vendedor_Indicador_Venda.
        If IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then Codigo_Pesquisado = CLng(txt_Vendedor_Indicador_Venda.Text)

        Call CentraMDIFilho(frm_Principal, frm_Vendedor, 0)
    End Sub
    Private Sub lkb_Tabela_Preco_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Tabela_Preco.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"
        ' Only this handler also records the form's own Name in frm_Chamou, beside frm_Nome,
        ' before the price table form is opened.
        frm_Chamou = Me.Name

        If IsNumeric(txt_Tabela_Preco.Text) Then Codigo_Pesquisado = CLng(txt_Tabela_Preco.Text)

        Call CentraMDIFilho(frm_Principal, frm_Tabela_Precos, 0)
    End Sub

End Class
