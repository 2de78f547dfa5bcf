Partial Public Class frm_Orcamentos_Parcelas
    Inherits System.Windows.Forms.Form

    ' The texts and names the keyboard, focus and closing handlers of this screen use. The caller
    ' names are the ones the other pieces compare frm_Chamou_Parcelas with, the table is the one
    ' the installments are written to, and the permission column is the one Get_Permissao_Usuario
    ' loads into TbPermissoes.
    Private Const sc_ As String = vbNewLine & "Erro Ocorrido em: "
    Private Const RET_CARR As String = vbCrLf
    Private Const sc_Ordens_Parcelas As String = "orcamentos_parcelas"
    Private Const sc_Banco As String = "orcamentos_parcelas"
    Private Const sc_Orcamentos As String = "frm_Orcamentos"
    Private Const sc_Orcamentos_Balcao As String = "frm_Orcamentos_Balcao"
    Private Const sc_Orcamentos_Pagamentos As String = "TBL_FINANCEIRO_FORMAS_PAGAMENTO"
    Private Const sc_Vl_Minimo_Parcela As String = "VL_MINIMO_PARCELA"
    Private Const sc_Id As String = "CD_FORMA_PAGAMENTO"
    Private Const sc_Igual As String = " = "
    Private Const sc_Alterar As String = "X_ALTERAR"
    Private Const st_Pronto As String = "Pronto."
    Private Const st_Salvando_Registro As String = "Aguarde... Salvando Registro."
    Private Const sc_Valor_Produtos_Diferente_Valor_Parcelas As String = "O Valor Total das Parcelas é Diferente do Valor Total do Orçamento."
    Private Const sc_Confirma_Salvamento As String = " não salvo." & vbCr & "Salvar Registro?"
    Private Const sc_Confirma_Gravacao As String = "Confirma Gravação do Registro?"
    Private Const msg_grv_registro As String = "Registro não salvo. Salvar Registro?"
    Private Const sc_Formato_Valor As String = "Valor da Parcela."
    Private Const sc_Formato_Data As String = "Data de Vencimento da Parcela (dd/mm/aaaa)."
    Private Const Format_Msg_Erro As String = "DIGITAR A DT. VENCIMENTO"
    Private Const DB_DATE As String = "yyyy-MM-dd"
    Private Const PT_DATE As String = "dd/MM/yyyy"

End Class
