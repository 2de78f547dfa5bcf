' Filters keystrokes in the warehouse box and opens related registry forms from link labels,
' passing them the code typed in the matching box. Each link handler sets the shared frm_Nome and
' Codigo_Pesquisado first and then calls CentraMDIFilho with frm_Principal and the target form, so
' these values are in place before that form opens.
Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

#Region "Eventos Edit Codigo 1"

    Private Sub txt_Almoxarifado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Almoxarifado.KeyPress
        ' The typed character is replaced by the character whose code Funcoes.Numeros returns for
        ' the original character's code.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

#End Region

#Region "Link Clicks"

    Private Sub lkb_Filial_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Filial.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        ' When the text is not numeric, Codigo_Pesquisado keeps its earlier value, so the opened
        ' form receives that code.
        If IsNumeric(ed_Filial.Text) Then Codigo_Pesquisado = CLng(ed_Filial.Text)
        CentraMDIFilho(My.Forms.frm_Principal, My.Forms.frm_Filial, 0L)
    End Sub

    Private Sub lkb_Carteira_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Carteira.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Carteira.Text) Then Codigo_Pesquisado = CLng(txt_Carteira.Text)
        CentraMDIFilho(My.Forms.frm_Principal, My.Forms.frm_Carteira, 0L)
    End Sub

    Private Sub lkb_Forma_Pagamento_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Forma_Pagamento.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_FrPagto.Text) Then Codigo_Pesquisado = CLng(txt_FrPagto.Text)
        CentraMDIFilho(My.Forms.frm_Principal, My.Forms.frm_Forma_Pagamento, 0L)
    End Sub

    Private Sub lkb_Moeda_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Moeda.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Moeda.Text) Then Codigo_Pesquisado = CLng(txt_Moeda.Text)
        CentraMDIFilho(My.Forms.frm_Principal, My.Forms.frm_Financeiro_Moedas, 0L)
    End Sub

    Private Sub lkb_Tabela_Preco_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Tabela_Preco.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        ' Only this link also records this form's Name in frm_Chamou.
        frm_Chamou = Name
        If IsNumeric(txt_Tabela_Preco.Text) Then Codigo_Pesquisado = CLng(txt_Tabela_Preco.Text)
        CentraMDIFilho(My.Forms.frm_Principal, My.Forms.frm_Tabela_Precos, 0L)
    End Sub

#End Region

End Class
