' Event handlers that open other forms from this one. The Carteira button calls Centra_Pesquisa,
' while each link label assigns the shared fields frm_Nome and Codigo_Pesquisado before calling
' CentraMDIFilho with frm_Principal and the matching form.
Partial Public Class frm_Ordem_Servico_Configuracoes
    Inherits System.Windows.Forms.Form

    Private Sub btn_Carteira_Click(sender As System.Object, e As System.EventArgs) Handles btn_Carteira.Click
        Try
            ' If Name is frm_Ordem_Servico_Configuracoes, the value becomes
            ' frm_Ordem_Servico_Configuracoes_Carteira.
            frm_Nome = Me.Name & "_Carteira"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch ex As Exception
            ' The current method's name is appended after a line break so the handler that failed
            ' can be identified.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub lkb_Filial_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Filial.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        ' Codigo_Pesquisado changes only for numeric text, so "15" gives 15 while empty or
        ' non-numeric text leaves its previous value.
        If IsNumeric(txt_Filial.Text) Then Codigo_Pesquisado = CLng(txt_Filial.Text)
        CentraMDIFilho(frm_Principal, frm_Filial, 0L)
    End Sub
    ''' <summary>
    ''' Empresa, Carteira and Forma_Pagamento follow the same steps in the same order as Filial.
    ''' </summary>
    Private Sub lkb_Empresa_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Empresa.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Empresa.Text) Then Codigo_Pesquisado = CLng(txt_Empresa.Text)
        CentraMDIFilho(frm_Principal, frm_Empresa, 0L)
    End Sub
    Private Sub lkb_Carteira_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Carteira.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Carteira.Text) Then Codigo_Pesquisado = CLng(txt_Carteira.Text)
        CentraMDIFilho(frm_Principal, frm_Carteira, 0L)
    End Sub
    Private Sub lkb_Forma_Pagamento_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Forma_Pagamento.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Forma_Pagamento.Text) Then Codigo_Pesquisado = CLng(txt_Forma_Pagamento.Text)
        CentraMDIFilho(frm_Principal, frm_Forma_Pagamento, 0L)
    End Sub
End Class
