' Loads one stored item of an incoming invoice into this form, found by the entry code shown on
' frm_NotaFiscal_Entrada and the item code held in Codigo_Pesquisado. The row comes from the
' SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS view through the form-level ADODB recordset
' TbNFEntradaItens. Its columns are copied into text boxes, labels and a few form variables
' (Nr_Fator_Conversao, Nr_PrMargem_ST_Ajustavel, Al_Icms_Grade, Al_Icms_st_Grade,
' X_Unidade_Inteira). After that, header data, item totals, button state and accounting
' descriptions are refreshed. Codigo_Pesquisado must be set before the call and is consumed by it,
' and the recordset stays open afterwards.
Imports System.Math
Imports ADODB
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos
Imports Mivorio.SuporteOnline
Imports Mivorio.Empresarial.Utilitarios
Imports dalroLor.Util
Imports dalroLor.Cliente


Partial Public Class frm_NotaFiscal_Entrada_Itens
    Inherits System.Windows.Forms.Form

#Region " Metodos "

    ''' <summary>
    ''' Does nothing unless a search code is pending. Any failure, including a non-numeric entry
    ''' code on the parent form, goes to Trata_Erros instead of propagating.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            Type_Cast(Me)

            ' DoEvents lets the main status bar repaint before the blocking query runs.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim sql As String = ""
            ' A state of 1 is adStateOpen. An ADODB Recordset must be closed before Open can be
            ' called on it again, so the previously loaded item is released first.
            If TbNFEntradaItens.State = 1 Then
                TbNFEntradaItens.Close()
            End If
            ' CLng fails on a blank or non-numeric label, and the Catch block handles that.
            ' Example: lbl_Cod "1520" and Codigo_Pesquisado 3 give "... WHERE (CD_ENTRADA = 1520)
            ' AND (CD_ITEM = 3)".
            sql = "SELECT * FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE (CD_ENTRADA = " & CLng(frm_NotaFiscal_Entrada.lbl_Cod.Text) & ")"
            sql = sql & " AND (CD_ITEM = " & Codigo_Pesquisado & ")"
            ' Opened with a dynamic cursor and pessimistic locking. The recordset is stored in the
            ' form field and is not closed by this method.
            TbNFEntradaItens.Open(sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
            ' The search code is consumed before any field is read, so it is already zero on both
            ' the not-found path and the error path.
            Codigo_Pesquisado = 0
            sql = String.Empty

            ' The whole-unit value for the material is looked up before the not-found check. It
            ' only changes when a row exists and CD_MATERIAL is numeric; otherwise
            ' X_Unidade_Inteira keeps its earlier value.
            If TbNFEntradaItens.RecordCount > 0 AndAlso IsNumeric(TbNFEntradaItens.Fields("CD_MATERIAL").Value) Then
                X_Unidade_Inteira = Get_Unidade_Inteira(CStr(TbNFEntradaItens.Fields("CD_MATERIAL").Value))
            End If

            ' Using <= 0 sends both zero and the -1 that ADO reports for an unknown count to the
            ' not-found path. That path leaves every control as it was.
            If TbNFEntradaItens.RecordCount <= 0 Then
                ' Called with the same argument as on the success path at the end of the method.
                Controla_Botoes(4)
                Loading_Fim(False)
                Exit Sub
            End If

            ' Each numeric column is copied only when IsNumeric accepts it. A NULL or non-numeric
            ' value leaves the control's current text untouched, so it may still show the
            ' previously loaded item.
            If IsNumeric(TbNFEntradaItens.Fields("CD_ID").Value) Then
                lbl_ID.Text = TbNFEntradaItens.Fields("CD_ID").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("CD_ITEM").Value) Then
                ed_Item.Text = TbNFEntradaItens.Fields("CD_ITEM").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("CD_MATERIAL").Value) Then
                txt_Produto.Text = TbNFEntradaItens.Fields("CD_MATERIAL").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("CD_CME").Value) Then
                txt_CME.Text = TbNFEntradaItens.Fields("CD_CME").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("NR_QUANTIDADE").Value) Then
                txt_NrQuantidade.Text = TbNFEntradaItens.Fields("NR_QUANTIDADE").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("NR_QUANTIDADE_REAL").Value) Then
                txtQuantidadeReal.Text = TbNFEntradaItens.Fields("NR_QUANTIDADE_REAL").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("VL_UNITARIO").Value) Then
                txt_VlUnitario.Text = TbNFEntradaItens.Fields("VL_UNITARIO").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("NR_QUANTIDADE_CONVERTIDA").Value) Then
                lbl_NrQuantidade_Convertida.Text = TbNFEntradaItens.Fields("NR_QUANTIDADE_CONVERTIDA").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("VL_UNITARIO_CONVERTIDO").Value) Then
                lbl_VlUnitario_Convertido.Text = TbNFEntradaItens.Fields("VL_UNITARIO_CONVERTIDO").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("VL_TOTAL").Value) Then
                ed_VlTotal.Text = TbNFEntradaItens.Fields("VL_TOTAL").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("VL_UNITARIO_MOEDA").Value) Then
                txt_VlUnitario_Moeda.Text = TbNFEntradaItens.Fields("VL_UNITARIO_MOEDA").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("VL_TOTAL_MOEDA").Value) Then
                ed_VlTotal_Moeda.Text = TbNFEntradaItens.Fields("VL_TOTAL_MOEDA").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("AL_ICMS").Value) Then
                txt_AliquotaICMS.Text = TbNFEntradaItens.Fields("AL_ICMS").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("AL_ICMS_SUBST").Value) Then
                txt_AliquotaICMS_ST.Text = TbNFEntradaItens.Fields("AL_ICMS_SUBST").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("AL_MARGEM_SUBST").Value) Then
                txt_PrMargem_ST.Text = TbNFEntradaItens.Fields("AL_MARGEM_SUBST").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("AL_MVA_AJUSTAVEL").Value) Then
                ' These values go into form variables instead of controls. They are not visible on
                ' screen and keep their old value when the column is NULL.
                Nr_PrMargem_ST_Ajustavel = TbNFEntradaItens.Fields("AL_MVA_AJUSTAVEL").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("AL_ICMS_GRADE").Value) Then
                Al_Icms_Grade = TbNFEntradaItens.Fields("AL_ICMS_GRADE").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("AL_ICMS_SUBST_GRADE").Value) Then
                Al_Icms_st_Grade = TbNFEntradaItens.Fields("AL_ICMS_SUBST_GRADE").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("AL_IPI").Value) Then
                txt_AliquotaIPI.Text = TbNFEntradaItens.Fields("AL_IPI").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("PR_REDUCAO").Value) Then
                txt_PrReducao.Text = TbNFEntradaItens.Fields("PR_REDUCAO").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("PR_REDUCAO_ST").Value) Then
                txt_PrReducaoST.Text = TbNFEntradaItens.Fields("PR_REDUCAO_ST").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("VL_DESCONTO_ITEM").Value) Then
                txt_VlDesconto.Text = TbNFEntradaItens.Fields("VL_DESCONTO_ITEM").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("PR_DESCONTO").Value) Then
                txt_PrDesconto.Text = TbNFEntradaItens.Fields("PR_DESCONTO").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("VL_DESPESAS_ACESSORIAS").Value) Then
                txt_Vl_Despesas_Acessorias.Text = TbNFEntradaItens.Fields("VL_DESPESAS_ACESSORIAS").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("VL_OUTROS_CREDITOS").Value) Then
                txt_VlOutros_Creditos.Text = TbNFEntradaItens.Fields("VL_OUTROS_CREDITOS").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("VL_ST_GUIA").Value) Then
                txt_VlST_Pago.Text = TbNFEntradaItens.Fields("VL_ST_GUIA").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("VL_FCP_ST").Value) Then
                txt_VlFcpSt.Text = TbNFEntradaItens.Fields("VL_FCP_ST").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("VL_BASE_ICMS_SUBST_RETIDO").Value) Then
                txt_Base_ICMS_Retido.Text = TbNFEntradaItens.Fields("VL_BASE_ICMS_SUBST_RETIDO").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("PR_ST").Value) Then
                txt_Pr_ST_Retido.Text = TbNFEntradaItens.Fields("PR_ST").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("VL_ICMS_SUBST_RETIDO").Value) Then
                txt_Vl_ICMSST_Retido.Text = TbNFEntradaItens.Fields("VL_ICMS_SUBST_RETIDO").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("PR_FCP_ST").Value) Then
                txt_PrFcpSt.Text = TbNFEntradaItens.Fields("PR_FCP_ST").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("CD_ORDEM_SERVICO").Value) Then
                txt_Ordem_Servico.Text = TbNFEntradaItens.Fields("CD_ORDEM_SERVICO").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("PR_FCP").Value) Then
                txtPorcentagemFCP.Text = TbNFEntradaItens.Fields("PR_FCP").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("VL_FCP_ICMS").Value) Then
                txtValorFCP.Text = TbNFEntradaItens.Fields("VL_FCP_ICMS").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("CD_CONTA_CONTABIL").Value) Then
                txt_Conta_Contabil.Text = TbNFEntradaItens.Fields("CD_CONTA_CONTABIL").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("CD_HISTORICO").Value) Then
                txt_Historico.Text = TbNFEntradaItens.Fields("CD_HISTORICO").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("CD_LOTE").Value) Then
                txt_Lote.Text = TbNFEntradaItens.Fields("CD_LOTE").Value
            End If

            ' Unlike the other numeric fields, the warehouse code is blanked when missing, so no
            ' stale warehouse carries over from an earlier item.
            If IsNumeric(TbNFEntradaItens.Fields("CD_ALMOXARIFADO").Value) Then
                txt_Almoxarifado.Text = TbNFEntradaItens.Fields("CD_ALMOXARIFADO").Value
            Else
                txt_Almoxarifado.Text = ""
            End If

            If IsNumeric(TbNFEntradaItens.Fields("CD_UNIDADE_CONVERSAO").Value) Then
                txt_Unidade_Conversao.Text = TbNFEntradaItens.Fields("CD_UNIDADE_CONVERSAO").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("NR_FATOR_CONVERSAO").Value) Then
                Nr_Fator_Conversao = TbNFEntradaItens.Fields("NR_FATOR_CONVERSAO").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("VL_ICMS_SUBSTITUTO").Value) Then
                txtICMSSubstituto.Text = TbNFEntradaItens.Fields("VL_ICMS_SUBSTITUTO").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("VL_ICMS_MONO").Value) Then
                txtValorICMSMono.Text = TbNFEntradaItens.Fields("VL_ICMS_MONO").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("BASE_ICMS_UF_DEST").Value) Then
                txt_BaseIcmsUfDest.Text = TbNFEntradaItens.Fields("BASE_ICMS_UF_DEST").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("BASE_FCP_UF_DEST").Value) Then
                txt_BaseFcpUfDest.Text = TbNFEntradaItens.Fields("BASE_FCP_UF_DEST").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("VL_FCP_UF_DEST").Value) Then
                txt_VlFcpUfDest.Text = TbNFEntradaItens.Fields("VL_FCP_UF_DEST").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("VL_ICMS_UF_DEST").Value) Then
                txt_VlIcmsUfDest.Text = TbNFEntradaItens.Fields("VL_ICMS_UF_DEST").Value
            End If

            If IsNumeric(TbNFEntradaItens.Fields("VL_ICMS_UF_REMET").Value) Then
                textVlIcmsUfRemet.Text = TbNFEntradaItens.Fields("VL_ICMS_UF_REMET").Value
            End If

            ' Date columns are checked with IsDate, and the label receives the value in its
            ' default string form.
            If IsDate(TbNFEntradaItens.Fields("DT_CADASTRO").Value) Then
                lbl_DtCadastro.Text = TbNFEntradaItens.Fields("DT_CADASTRO").Value
            End If

            If IsDate(TbNFEntradaItens.Fields("DT_ATUALIZACAO").Value) Then
                lbl_DtAtualizacao.Text = TbNFEntradaItens.Fields("DT_ATUALIZACAO").Value
            End If

            ' Text columns use IsDBNull only, so an empty string is still copied and overwrites
            ' the control.
            If Not IsDBNull(TbNFEntradaItens.Fields("CD_TABELA_CONTABIL").Value) Then
                txt_TabelaContabil.Text = TbNFEntradaItens.Fields("CD_TABELA_CONTABIL").Value
            End If

            If Not IsDBNull(TbNFEntradaItens.Fields("DS_TABELA_CONTABIL").Value) Then
                lbl_TabelaContabil.Text = TbNFEntradaItens.Fields("DS_TABELA_CONTABIL").Value
            End If

            If Not IsDBNull(TbNFEntradaItens.Fields("DS_OBS").Value) Then
                txt_OBS.Text = TbNFEntradaItens.Fields("DS_OBS").Value
            End If

            ' The same unit text feeds both the quantity label and the real-quantity label.
            If Not IsDBNull(TbNFEntradaItens.Fields("DS_UNIDADE").Value) Then
                lbl_Unidade.Text = TbNFEntradaItens.Fields("DS_UNIDADE").Value
                lbl_UnidadeQuantidadeReal.Text = TbNFEntradaItens.Fields("DS_UNIDADE").Value
            End If

            ' A missing tax situation code shows as "CST: ---" instead of keeping the earlier
            ' text.
            If Not IsDBNull(TbNFEntradaItens.Fields("CD_SITTRIBUTARIA").Value) Then
                lbl_CST.Text = "CST: " & TbNFEntradaItens.Fields("CD_SITTRIBUTARIA").Value
            Else
                lbl_CST.Text = "CST: ---"
            End If

            st_Status.Text = "Aguarde... Atualizando Relacionamentos."
            Application.DoEvents()

            If Not IsDBNull(TbNFEntradaItens.Fields("DS_LOGIN").Value) Then
                lbl_Usuario.Text = TbNFEntradaItens.Fields("DS_LOGIN").Value
            End If

            If Not IsDBNull(TbNFEntradaItens.Fields("DS_LOGINAT").Value) Then
                lbl_UsuarioAt.Text = TbNFEntradaItens.Fields("DS_LOGINAT").Value
            End If

            If Not IsDBNull(TbNFEntradaItens.Fields("DS_MATERIAL").Value) Then
                lbl_Produto.Text = TbNFEntradaItens.Fields("DS_MATERIAL").Value
            End If

            If Not IsDBNull(TbNFEntradaItens.Fields("DS_CME").Value) Then
                lbl_CME.Text = TbNFEntradaItens.Fields("DS_CME").Value
            End If

            If Not IsDBNull(TbNFEntradaItens.Fields("DS_LOTE").Value) Then
                lbl_Lote.Text = TbNFEntradaItens.Fields("DS_LOTE").Value
            End If

            If Not IsDBNull(TbNFEntradaItens.Fields("DS_ALMOXARIFADO").Value) Then
                lbl_Almoxarifado.Text = TbNFEntradaItens.Fields("DS_ALMOXARIFADO").Value
            End If

            If IsDate(TbNFEntradaItens.Fields("DT_EMISSAO_ORDEM_SERVICO").Value) Then
                lbl_Ordem_Servico.Text = TbNFEntradaItens.Fields("DT_EMISSAO_ORDEM_SERVICO").Value
            End If

            ' NCM is cleared when missing, so an item without NCM never shows another item's code.
            If Not IsDBNull(TbNFEntradaItens.Fields("CD_NCM").Value) Then
                lbl_NCM.Text = "NCM Produto: " & TbNFEntradaItens.Fields("CD_NCM").Value
            Else
                lbl_NCM.Text = ""
            End If

            ' Example: DS_UNIDADE_CONVERSAO "CX" with factor 12 gives "CX  (Fator de Conversão:
            ' 12)", with two spaces before the parenthesis.
            If Not IsDBNull(TbNFEntradaItens.Fields("DS_UNIDADE_CONVERSAO").Value) Then
                lbl_Unidade_Conversao.Text = TbNFEntradaItens.Fields("DS_UNIDADE_CONVERSAO").Value
                lbl_Unidade_Conversao.Text = lbl_Unidade_Conversao.Text & "  (Fator de Conversão: " & Nr_Fator_Conversao & ")"
            End If

            ' Preenche os dados da CBS e IBS.
            If IsNumeric(TbNFEntradaItens.Fields("VL_BASE_CBS").Value) Then
                ' The CBS base column fills the shared IBS/CBS base box, and no separate IBS base
                ' column is read.
                txtValorBaseIbsCbs.Text = TbNFEntradaItens.Fields("VL_BASE_CBS").Value
            End If
            If IsNumeric(TbNFEntradaItens.Fields("AL_IBS_MUNICIPAL").Value) Then
                txtAliquotaIBSMunicipal.Text = TbNFEntradaItens.Fields("AL_IBS_MUNICIPAL").Value
            End If
            If IsNumeric(TbNFEntradaItens.Fields("AL_IBS_ESTADUAL").Value) Then
                txtAliquotaIBSEstadual.Text = TbNFEntradaItens.Fields("AL_IBS_ESTADUAL").Value
            End If
            If IsNumeric(TbNFEntradaItens.Fields("AL_CBS").Value) Then
                txtAliquotaCBS.Text = TbNFEntradaItens.Fields("AL_CBS").Value
            End If
            If IsNumeric(TbNFEntradaItens.Fields("VL_BASE_IMPOSTO_SELETIVO").Value) Then
                txtValorBaseImpostoSeletivo.Text = TbNFEntradaItens.Fields("VL_BASE_IMPOSTO_SELETIVO").Value
            End If
            If IsNumeric(TbNFEntradaItens.Fields("AL_IMPOSTO_SELETIVO").Value) Then
                txtAliquotaImpostoSeletivo.Text = TbNFEntradaItens.Fields("AL_IMPOSTO_SELETIVO").Value
            End If

            ' Captures the active control's text after all fields are filled, so it reflects the
            ' loaded value and not what was shown before.
            If Me.ActiveControl IsNot Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            ' Header data and item totals are reloaded only after the item fields are set, then
            ' the buttons are set for the loaded state.
            Carrega_Dados_Cabecalho()

            Carrega_Totais_Itens()

            Controla_Botoes(4)

            ' Account and history descriptions are looked up after txt_Conta_Contabil and
            ' txt_Historico hold the loaded codes.
            Busca_Descricao_Conta_Ctb()
            Busca_Descricao_Historico_Ctb()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The reported text combines the exception message with the current method name,
            ' obtained at run time through reflection, which here is "Localizar".
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                        Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
