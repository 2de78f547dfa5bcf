' Saves one item of a purchase entry invoice from this form's fields. It validates the inputs, can
' clear the header's freight and related values, then writes the row through the ADO recordset
' TbNFEntradaItens. After that it runs a stored procedure and the tax services to compute the
' item's taxes and the invoice totals, reloads the item, and may open the cost-breakdown or
' serial-number dialogs. Shared state includes TbNFEntradaItens, lbl_ID (non-numeric means a new
' item), the X_Alterou_Base_* flags and controls on frm_NotaFiscal_Entrada. Formata_Valor_Sql
' renders numbers in invariant format for the SQL text.
imports System.Math
Imports System.IO, System.Net, System.Net.Mail, System.Text, System.ComponentModel
Imports WindowsApplication.DevExpress_Utils
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Design.Enumeradores
Imports Mivorio.Empresarial.Entities.Contabilidade
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Negocios
Imports dalroLor.Procedures

Partial Public Class frm_NotaFiscal_Entrada_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the current item and returns quietly when the save button is disabled. Most validation
    ''' failures are marked on controls through Provider_Erro and are then tested together by one
    ''' Verifica_ErrorProvider check, so several fields can be flagged in a single attempt.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try

            If btn_Salvar.Enabled = False Then Exit Sub
            SendKeys.Send("{TAB}") 'Tecla Tab para forçar a Gravação da Celula

            Formata_Campos()

            Dim Zera_Frete As Boolean = False
            ' When Verifica_Frete is true, the user must confirm that the header's freight,
            ' insurance, other and discount values will be cleared. The default button is No, and
            ' answering No aborts before anything is validated or written.
            If Verifica_Frete() Then
                If MsgBox("Os Valores de Frete Conhecimento, Frete NF, Valor de Desconto, Valor de Outras e Seguro serão Apagados devido o Calculo do Rateio?" & vbCr &
                          "Confirma Operação?",
                          vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                Else
                    Zera_Frete = True
                End If
            End If

            '8 - Valida Campos Obrigatórios
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' DoEvents lets the status bar repaint before the validation work starts.
            Application.DoEvents()
            If Not IsNumeric(txt_Produto.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_CME.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza do Estoque é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            ' The allowed-days rule is checked only when the entry date parses. If
            ' Verifica_Dias_Alterar_Dados returns False, the save ends here with no error mark.
            If IsDate(ed_DtEntrada.Text) Then
                If Not Verifica_Dias_Alterar_Dados(Me, ed_DtEntrada.Text) Then Exit Sub
            End If
            ' A unit value or quantity of zero or less only produces a warning, and saving
            ' continues. The text is converted to a number for the comparison, so non-numeric text
            ' raises an exception that the Catch block handles.
            If txt_VlUnitario.Text <= 0 Then
                Call MsgBox("O Valor Unitário Informado é Menor ou Igual à Zero!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If
            If txt_NrQuantidade.Text <= 0 Then
                Call MsgBox("A Quantidade Informada é Menor ou Igual à Zero!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If
            ' The currency unit value is required only when the header has a numeric currency
            ' code. Otherwise the mark is cleared with an empty message, so a mark left from an
            ' earlier attempt does not block this save.
            If IsNumeric(frm_NotaFiscal_Entrada.txt_Moeda.Text) Then 'Valida somente se for operação de importação 
                If txt_VlUnitario_Moeda.Text <= 0 Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario_Moeda, "O Valor Unitário Moeda deve ser Maior que Zero.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario_Moeda, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            ' Lot and warehouse are required only while their controls are enabled and EspecieNFSe
            ' is False.
            If txt_Lote.Enabled = True Then
                If Not EspecieNFSe AndAlso Not IsNumeric(txt_Lote.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Código do Lote é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            If txt_Almoxarifado.Enabled = True Then
                If Not EspecieNFSe AndAlso Not IsNumeric(txt_Almoxarifado.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Código do Almoxarifado é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            If txt_Conta_Contabil.Enabled = True Then
                If Not IsNumeric(txt_Conta_Contabil.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "Código da Conta Contábil é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            If txt_Historico.Enabled = True Then
                If Not IsNumeric(txt_Historico.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Código do Histórico é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' Flags the conversion unit when it equals the product's own CD_UNIDADE in
            ' TBL_MATERIAIS.
            If IsNumeric(txt_Unidade_Conversao.Text) AndAlso IsNumeric(txt_Produto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando Unidade de Conversão."
                Application.DoEvents()
                If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, txt_Unidade_Conversao.Text, "CD_UNIDADE",
                                      "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "") = txt_Unidade_Conversao.Text Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Unidade_Conversao, "Unidade de Conversão não Pode ser Igual ao do Cadastro do Produto.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Duplicate-product check against the grid's CD_MATERIAL column, run before the
            ' error-provider test that decides whether saving continues.
            Verifica_Permite_Item_Duplicado(lbl_ID.Text, txt_Produto, "CD_MATERIAL", dgv_Detalhamento, True)

            ' If any control still carries a mark, the user is told, focus moves to the first
            ' error and nothing is written. Otherwise Formata_Campos runs again to normalise the
            ' fields before they are read.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                '13 - Foca erro no Campo
                Call MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            Else
                Call Formata_Campos()
            End If

            ' Freight is cleared only after validation passed, so a declined or invalid save
            ' leaves the header untouched. The header row is updated directly by CD_ENTRADA, and
            ' the header form's fields are set to match in the "0,00" comma-decimal format.
            If Zera_Frete Then
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA SET AL_ICMS_FRETEAP = 0, VL_FRETEAP = 0, VL_FRETENF = 0, VL_SEGURO = 0, VL_OUTRAS = 0, VL_OUTRAS_DESPESAS = 0, VL_DESCONTO = 0 " &
                           "WHERE CD_ENTRADA = " & ed_Entrada.Text)
                frm_NotaFiscal_Entrada.txt_VlFrete_Conhecimento.Text = "0,00"
                frm_NotaFiscal_Entrada.txt_VlFrete_NF.Text = "0,00"
                frm_NotaFiscal_Entrada.txt_VlOutras.Text = "0,00"
                frm_NotaFiscal_Entrada.txt_VlOutras_Despesas.Text = "0,00"
                frm_NotaFiscal_Entrada.txt_VlSeguro.Text = "0,00"
                frm_NotaFiscal_Entrada.txt_VlDesconto.Text = "0,00"
                frm_NotaFiscal_Entrada.txt_AliquotaICMS_Conhecimento_Frete.Text = "0,00"
            End If

            '14 - Inicia Gravação (Novo Registro)
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Call Loading_Inicia(False)
            Dim Sql_Item As String = ""
            ' State 0 means the recordset is closed. A closed recordset, or an open one while the
            ' item is new, is opened on an empty set (CD_ENTRADA = 0) ready for AddNew, which
            ' drops any previously loaded row. When the recordset is open and lbl_ID is numeric,
            ' the current row is edited in place under a pessimistic lock.
            If TbNFEntradaItens.State = 0 Then
                Sql_Item = "SELECT * FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " &
                           "WHERE (CD_ENTRADA = 0)"
                TbNFEntradaItens.Open(Sql_Item, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                Sql_Item = String.Empty
            ElseIf Not IsNumeric(lbl_ID.Text) Then
                TbNFEntradaItens.Close()
                Sql_Item = "SELECT * FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " &
                           "WHERE (CD_ENTRADA = 0)"
                TbNFEntradaItens.Open(Sql_Item, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                Sql_Item = String.Empty
            End If

            ' For a new item only, AddNew is called, the creating user is stored and the item
            ' number is taken from Busca_MaxItem for the header code. Edited items keep their
            ' CD_USUARIO and CD_ITEM.
            If Not IsNumeric(lbl_ID.Text) Then
                TbNFEntradaItens.AddNew()
                TbNFEntradaItens.Fields("CD_USUARIO").value = Codigo_Usuario
                ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS", "CD_ENTRADA = " & frm_NotaFiscal_Entrada.lbl_Cod.Text)
            End If
            ' The IBS/CBS deferral and regular fields are reset to 0 on every save, for new and
            ' edited items alike, before the tax calculations below run.
            TbNFEntradaItens.Fields("AL_DIFERIMENTO_IBS_MUNICIPAL").Value = 0
            TbNFEntradaItens.Fields("VL_DIFERIMENTO_IBS_MUNICIPAL").Value = 0
            TbNFEntradaItens.Fields("AL_IBS_MUNICIPAL_REGULAR").Value = 0
            TbNFEntradaItens.Fields("VL_IBS_MUNICIPAL_REGULAR").Value = 0

            TbNFEntradaItens.Fields("AL_DIFERIMENTO_IBS_ESTADUAL").Value = 0
            TbNFEntradaItens.Fields("VL_DIFERIMENTO_IBS_ESTADUAL").Value = 0
            TbNFEntradaItens.Fields("AL_IBS_ESTADUAL_REGULAR").Value = 0
            TbNFEntradaItens.Fields("VL_IBS_ESTADUAL_REGULAR").Value = 0

            TbNFEntradaItens.Fields("AL_DIFERIMENTO_CBS").Value = 0
            TbNFEntradaItens.Fields("VL_DIFERIMENTO_CBS").Value = 0
            TbNFEntradaItens.Fields("AL_CBS_REGULAR").Value = 0
            TbNFEntradaItens.Fields("VL_CBS_REGULAR").Value = 0

            ' CD_ENTRADA comes from ed_Entrada here, while the item number and the stored
            ' procedure calls use frm_NotaFiscal_Entrada.lbl_Cod. Both are expected to hold the
            ' same entry.
            TbNFEntradaItens.Fields("CD_ENTRADA").Value = ed_Entrada.Text
            TbNFEntradaItens.Fields("CD_ITEM").Value = ed_Item.Text
            TbNFEntradaItens.Fields("CD_USUARIOAT").Value = Codigo_Usuario
            TbNFEntradaItens.Fields("CD_MATERIAL").Value = txt_Produto.Text
            TbNFEntradaItens.Fields("DS_MATERIAL").Value = lbl_Produto.Text
            TbNFEntradaItens.Fields("CD_CME").Value = txt_CME.Text
            TbNFEntradaItens.Fields("DS_CME").Value = lbl_CME.Text
            ' CDbl parses with the current culture, so under comma-decimal settings "1.234,56"
            ' becomes 1234.56. Empty text raises an exception, which the Catch block handles.
            TbNFEntradaItens.Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade.Text)
            TbNFEntradaItens.Fields("NR_QUANTIDADE_REAL").Value = CDbl(txtQuantidadeReal.Text)
            TbNFEntradaItens.Fields("VL_UNITARIO").Value = CDbl(txt_VlUnitario.Text)
            TbNFEntradaItens.Fields("NR_QUANTIDADE_CONVERTIDA").Value = CDbl(lbl_NrQuantidade_Convertida.Text)
            TbNFEntradaItens.Fields("VL_UNITARIO_CONVERTIDO").Value = CDbl(lbl_VlUnitario_Convertido.Text)
            TbNFEntradaItens.Fields("VL_TOTAL").Value = CDbl(ed_VlTotal.Text)
            TbNFEntradaItens.Fields("VL_UNITARIO_MOEDA").Value = CDbl(txt_VlUnitario_Moeda.Text)
            TbNFEntradaItens.Fields("VL_TOTAL_MOEDA").Value = CDbl(ed_VlTotal_Moeda.Text)
            ' The purchase cost starts out equal to the unit value typed on the form.
            TbNFEntradaItens.Fields("VL_CUSTO_COMPRA").value = CDbl(txt_VlUnitario.Text)
            TbNFEntradaItens.Fields("AL_ICMS").Value = CDbl(txt_AliquotaICMS.Text)
            TbNFEntradaItens.Fields("AL_ICMS_SUBST").Value = CDbl(txt_AliquotaICMS_ST.Text)
            TbNFEntradaItens.Fields("AL_MARGEM_SUBST").Value = CDbl(txt_PrMargem_ST.Text)
            ' These three values come from class-level variables set elsewhere in the form, not
            ' from visible controls.
            TbNFEntradaItens.Fields("AL_MVA_AJUSTAVEL").Value = CDbl(Nr_PrMargem_ST_Ajustavel)
            TbNFEntradaItens.Fields("AL_ICMS_GRADE").Value = CDbl(Al_Icms_Grade)
            TbNFEntradaItens.Fields("AL_ICMS_SUBST_GRADE").Value = CDbl(Al_Icms_st_Grade)
            TbNFEntradaItens.Fields("AL_IPI").Value = CDbl(txt_AliquotaIPI.Text)
            TbNFEntradaItens.Fields("PR_REDUCAO").Value = CDbl(txt_PrReducao.Text)
            TbNFEntradaItens.Fields("PR_REDUCAO_ST").Value = CDbl(txt_PrReducaoST.Text)
            TbNFEntradaItens.Fields("VL_DESCONTO_ITEM").Value = CDbl(txt_VlDesconto.Text)
            TbNFEntradaItens.Fields("PR_DESCONTO").Value = CDbl(txt_PrDesconto.Text)
            TbNFEntradaItens.Fields("VL_FCP_ST").value = CDbl(txt_VlFcpSt.Text)
            TbNFEntradaItens.Fields("VL_BASE_ICMS_SUBST_RETIDO").Value = CDbl(txt_Base_ICMS_Retido.Text)
            TbNFEntradaItens.Fields("PR_ST").Value = CDbl(txt_Pr_ST_Retido.Text)
            TbNFEntradaItens.Fields("VL_ICMS_SUBST_RETIDO").Value = CDbl(txt_Vl_ICMSST_Retido.Text)
            TbNFEntradaItens.Fields("PR_FCP_ST").value = CDbl(txt_PrFcpSt.Text)
            TbNFEntradaItens.Fields("VL_ST_GUIA").value = CDbl(txt_VlST_Pago.Text)
            TbNFEntradaItens.Fields("VL_DESPESAS_ACESSORIAS").value = CDbl(txt_Vl_Despesas_Acessorias.Text)
            TbNFEntradaItens.Fields("VL_OUTROS_CREDITOS").value = CDbl(txt_VlOutros_Creditos.Text)
            TbNFEntradaItens.Fields("PR_FCP").value = CDbl(txtPorcentagemFCP.Text)
            TbNFEntradaItens.Fields("VL_FCP_ICMS").value = CDbl(txtValorFCP.Text)
            TbNFEntradaItens.Fields("VL_ICMS_SUBSTITUTO").value = CDbl(txtICMSSubstituto.Text)
            TbNFEntradaItens.Fields("VL_ICMS_MONO").value = CDbl(txtValorICMSMono.Text)
            TbNFEntradaItens.Fields("BASE_ICMS_UF_DEST").value = CDbl(txt_BaseIcmsUfDest.Text)
            TbNFEntradaItens.Fields("BASE_FCP_UF_DEST").value = CDbl(txt_BaseFcpUfDest.Text)
            TbNFEntradaItens.Fields("VL_FCP_UF_DEST").value = CDbl(txt_VlFcpUfDest.Text)
            TbNFEntradaItens.Fields("VL_ICMS_UF_DEST").value = CDbl(txt_VlIcmsUfDest.Text)
            TbNFEntradaItens.Fields("VL_ICMS_UF_REMET").value = CDbl(textVlIcmsUfRemet.Text)


            ' Optional codes are stored only when numeric. Blank or non-numeric text becomes
            ' DBNull, so the column holds NULL rather than 0.
            If IsNumeric(txt_Conta_Contabil.Text) Then
                TbNFEntradaItens.Fields("CD_CONTA_CONTABIL").Value = txt_Conta_Contabil.Text
            Else
                TbNFEntradaItens.Fields("CD_CONTA_CONTABIL").Value = System.DBNull.Value
            End If
            If IsNumeric(txt_Historico.Text) Then
                TbNFEntradaItens.Fields("CD_HISTORICO").Value = txt_Historico.Text
            Else
                TbNFEntradaItens.Fields("CD_HISTORICO").Value = System.DBNull.Value
            End If
            If IsNumeric(txt_Lote.Text) Then
                TbNFEntradaItens.Fields("CD_LOTE").Value = txt_Lote.Text
            Else
                TbNFEntradaItens.Fields("CD_LOTE").Value = System.DBNull.Value
            End If
            If IsNumeric(txt_Almoxarifado.Text) Then
                TbNFEntradaItens.Fields("CD_ALMOXARIFADO").Value = txt_Almoxarifado.Text
            Else
                TbNFEntradaItens.Fields("CD_ALMOXARIFADO").Value = System.DBNull.Value
            End If
            If IsNumeric(txt_Unidade_Conversao.Text) Then
                TbNFEntradaItens.Fields("CD_UNIDADE_CONVERSAO").Value = txt_Unidade_Conversao.Text
            Else
                TbNFEntradaItens.Fields("CD_UNIDADE_CONVERSAO").Value = System.DBNull.Value
            End If
            If IsNumeric(txt_Ordem_Servico.Text) Then
                TbNFEntradaItens.Fields("CD_ORDEM_SERVICO").Value = txt_Ordem_Servico.Text
            Else
                TbNFEntradaItens.Fields("CD_ORDEM_SERVICO").Value = System.DBNull.Value
            End If
            ' Observations that are blank or only whitespace are stored as NULL.
            If Trim(txt_OBS.Text) <> "" Then
                TbNFEntradaItens.Fields("DS_OBS").Value = txt_OBS.Text
            Else
                TbNFEntradaItens.Fields("DS_OBS").Value = System.DBNull.Value
            End If
            TbNFEntradaItens.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
            TbNFEntradaItens.Fields("AL_PIS").Value = CDbl(Al_PIS)
            TbNFEntradaItens.Fields("AL_COFINS").Value = CDbl(Al_COFINS)

            If IsNumeric(txt_TabelaContabil.text) Then
                TbNFEntradaItens.Fields("CD_TABELA_CONTABIL").value = txt_TabelaContabil.text
            Else
                TbNFEntradaItens.Fields("CD_TABELA_CONTABIL").value = System.DBNull.Value
            End If

            ' The nature used for the IBS/CBS classification is txt_CME, or, when that is blank,
            ' the one found for supplier, branch and product. If no classification is found, the
            ' CST and classification columns keep whatever the row already held.
            If Not String.IsNullOrWhiteSpace(txt_Produto.Text) Then
                Dim Cd_Natureza As String = txt_CME.Text
                If String.IsNullOrWhiteSpace(Cd_Natureza) Then
                    Cd_Natureza = _reformaTributariaServico.BuscarNatureza(ed_Fornecedor.Text, Codigo_Filial, txt_Produto.Text).Value
                End If
                Dim ClassificacaoTributaria As ClassificacaoTributaria = _classificacaoTributariaServico.ObterClassificacaoTributaria(Cd_Natureza)

                If ClassificacaoTributaria IsNot Nothing Then
                    TbNFEntradaItens.Fields("CD_CST_IBS_CBS").value = ClassificacaoTributaria.CodigoCstIbsCbs
                    TbNFEntradaItens.Fields("CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS").value = ClassificacaoTributaria.CodigoClassificacaoTributaria
                End If
            End If

            TbNFEntradaItens.Fields("AL_IBS_MUNICIPAL").Value = CDbl(txtAliquotaIBSMunicipal.Text)
            TbNFEntradaItens.Fields("AL_IBS_ESTADUAL").Value = CDbl(txtAliquotaIBSEstadual.Text)
            TbNFEntradaItens.Fields("AL_CBS").Value = CDbl(txtAliquotaCBS.Text)
            TbNFEntradaItens.Fields("AL_IMPOSTO_SELETIVO").Value = CDbl(txtAliquotaImpostoSeletivo.Text)
            ' The single IBS/CBS base field fills the municipal, state and CBS base columns alike.
            TbNFEntradaItens.Fields("VL_BASE_IBS_MUNICIPAL").Value = CDbl(txtValorBaseIbsCbs.Text)
            TbNFEntradaItens.Fields("VL_BASE_IBS_ESTADUAL").Value = CDbl(txtValorBaseIbsCbs.Text)
            TbNFEntradaItens.Fields("VL_BASE_CBS").Value = CDbl(txtValorBaseIbsCbs.Text)
            TbNFEntradaItens.Fields("VL_BASE_IMPOSTO_SELETIVO").Value = CDbl(txtValorBaseImpostoSeletivo.Text)

            ' Update commits the row before the calculations, because the stored procedures and
            ' services below work on the saved table row.
            TbNFEntradaItens.Update()

            'Calcula Impostos
            Dim Cd_Entrada As String = frm_NotaFiscal_Entrada.lbl_Cod.Text

            frm_Principal.st_Status.Text = "Aguarde... Calculando Impostos."
            Application.DoEvents()
            ' The procedure receives entry, item, stock nature and product as concatenated numeric
            ' text, and Regra_Calculo_Impostos then runs for the same item.
            ConexaoBd.CnBanco.Execute("SP_CALCULA_IMPOSTOS_COMPRAS_NOTA_ENTRADA " & Cd_Entrada & "," & ed_Item.Text & "," & txt_CME.Text & "," & txt_Produto.Text)
            Regra_Calculo_Impostos(Me, ed_Entrada.Text, ed_Item.Text, 0, False)

            ' The entity code of the current branch and company is passed to the IBS/CBS
            ' calculation. The first call always uses False for both base-changed flags.
            Dim Entidades = _entidadeServico.BuscarEntidadeFilial(Codigo_Filial, Codigo_Empresa)
            Dim IdEntidade As Integer = Entidades.Codigo
            _reformaTributariaServico.CalcularImpostos("TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS",
                                                ed_Entrada.Text,
                                                IdEntidade,
                                                txt_Produto.Text,
                                                ed_Item.Text,
                                                txt_CME.Text,
                                                False,
                                                False)

            ' When the user edited the selective tax base, the typed value is written back after
            ' the first calculation and the service runs again with the flags. For example,
            ' "1.234,5" is written as 1234.5. The flag is then reset so the next save does not
            ' repeat this.
            If X_Alterou_Base_Imposto_Seletivo Then
                ConexaoBd.CnBanco.Execute(String.Format("UPDATE TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " &
                     "SET VL_BASE_IMPOSTO_SELETIVO = {0} " &
                     "WHERE (CD_ENTRADA = {1} AND CD_ITEM = {2})", Formata_Valor_Sql(txtValorBaseImpostoSeletivo.Text), CLng(ed_Entrada.Text), CLng(ed_Item.Text)))

                _reformaTributariaServico.CalcularImpostos("TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS",
                                                ed_Entrada.Text,
                                                IdEntidade,
                                                txt_Produto.Text,
                                                ed_Item.Text,
                                                txt_CME.Text,
                                                X_Alterou_Base_IbsCbs,
                                                X_Alterou_Base_Imposto_Seletivo)
                X_Alterou_Base_Imposto_Seletivo = False
            End If

            ' Same write-back for the IBS/CBS base, which also rewrites the selective base. If
            ' both flags were True, the first block calls with (True, True) and clears its flag,
            ' so this call receives (True, False).
            If X_Alterou_Base_IbsCbs = True Then
                ConexaoBd.CnBanco.Execute(String.Format("UPDATE TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " &
                    "SET VL_BASE_IBS_MUNICIPAL = {0}, " &
                    "VL_BASE_IBS_ESTADUAL = {1}, " &
                    "VL_BASE_CBS = {2} " &
                    "WHERE (CD_ENTRADA = {3} AND CD_ITEM = {4})", Formata_Valor_Sql(txtValorBaseIbsCbs.Text),
                                                         Formata_Valor_Sql(txtValorBaseIbsCbs.Text), Formata_Valor_Sql(txtValorBaseIbsCbs.Text), CLng(ed_Entrada.Text), CLng(ed_Item.Text)))
                ConexaoBd.CnBanco.Execute(String.Format("UPDATE TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " &
                    "SET VL_BASE_IMPOSTO_SELETIVO = {0} " &
                    "WHERE (CD_ENTRADA = {1} AND CD_ITEM = {2})", Formata_Valor_Sql(txtValorBaseImpostoSeletivo.Text), CLng(ed_Entrada.Text), CLng(ed_Item.Text)))

                _reformaTributariaServico.CalcularImpostos("TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS",
                                                ed_Entrada.Text,
                                                IdEntidade,
                                                txt_Produto.Text,
                                                ed_Item.Text,
                                                txt_CME.Text,
                                                X_Alterou_Base_IbsCbs,
                                                X_Alterou_Base_Imposto_Seletivo)
                X_Alterou_Base_IbsCbs = False
            End If

            'Calcula Validação e Totais
            frm_Principal.st_Status.Text = "Aguarde... Calculando Totais."
            Application.DoEvents()
            ' Header totals are recalculated only after the item's taxes have been stored.
            ConexaoBd.CnBanco.Execute("SP_TOTAL_COMPRAS_NOTAFISCAL_ENTRADA " & Cd_Entrada)

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            Application.DoEvents()

            ' For a new item, CD_ID is read from the recordset after Update, so lbl_ID becomes
            ' numeric and the next save edits this row. Both branches then reload the item through
            ' Localizar using the item number.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = TbNFEntradaItens.Fields("CD_ID").Value
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            End If

            frm_Principal.st_Status.Text = "Calculando valor de FCP."
            Application.DoEvents()

            Dim camposFCP As New Dictionary(Of String, String)
            camposFCP.Add("CampoPorcentagemFCP", "PR_FCP")
            camposFCP.Add("CampoPorcentagemFCPST", "PR_FCP_ST")
            camposFCP.Add("CampoBaseICMS", "VL_BASE_ICMS")
            camposFCP.Add("CampoBaseICMSST", "VL_BASE_ICMS_SUBST")
            camposFCP.Add("CampoValorFCPIcms", "VL_FCP_ICMS")
            camposFCP.Add("CampoValorFCPIcmsST", "VL_FCP_ST")

            ' Refreshes the item totals shown on the form after the save and reload.
            Carrega_Totais_Itens()

            ' The cost-breakdown dialog opens only when the branch's NR_REGIME_APURACAO_CUSTOS is
            ' non-zero and X_Detalhar_Desdobramento_Custos_Itens_Nota_Compra is set. frm_Chamou
            ' records this form as the caller.
            If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, txt_Unidade_Conversao.Text, "NR_REGIME_APURACAO_CUSTOS",
                                  "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial, "", "") <> 0 Then
                If X_Detalhar_Desdobramento_Custos_Itens_Nota_Compra Then
                    ' When lbl_ID is not numeric, this exit also skips the serial-number check and
                    ' the new-item keystroke below.
                    If Not IsNumeric(lbl_ID.Text) Then Exit Sub
                    frm_Chamou = Me.Name
                    Call Centra_Detalhamento(frm_Custos_Desdobramentos, 0)
                End If
            End If

            ' For products under serial control with no serials recorded, the serial dialog opens.
            ' The loop repeats until the recorded count equals the quantity; for example, quantity
            ' 3 with 2 serials asks again. Declining deletes the item, reloads the grid and resets
            ' the form.
            If ValidarProdutoControleArmamento(txt_Produto.Text) AndAlso RetornarInseriuNumeroSerie(ed_Entrada.text, txt_Produto.text, ed_Item.text).Count = 0 Then
                MsgBox("Produto com controle de número de série. Necessário informá-lo.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                frm_Nome = Me.Name
                Call Centra_Detalhamento(frm_NotaFiscal_Entrada_Itens_Numero_Serie, 1)

                Do While RetornarInseriuNumeroSerie(ed_Entrada.Text, txt_Produto.Text, ed_Item.Text).Count <> CDbl(txt_NrQuantidade.Text)
                    If MsgBox($"Para o produto {txt_Produto.text}, é obrigatório o preenchimento Do número de série. Deseja inseri-lo?",
                              vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Centra_Detalhamento(frm_NotaFiscal_Entrada_Itens_Numero_Serie, 1)
                    Else
                        ExcluirItem(ed_Entrada.Text, ed_Item.Text, txt_Produto.Text)
                        Call Carrega_Grid_Itens()
                        Call Novo(0)
                        Exit Do
                    End If
                Loop
            End If

            'Novo Lançamento 
            If X_Novo_Registro_Item Then
                ' The configured "new" key is sent in braces (SendKeys syntax), so the form starts
                ' the next item right after saving.
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."
            Exit Sub
        Catch ex As Exception
            ' The pending edit is cancelled only while the recordset is open (State 1) and
            ' positioned on a row. Errors raised after Update arrive here with the row already
            ' stored.
            If TbNFEntradaItens.State = 1 AndAlso Not TbNFEntradaItens.BOF AndAlso Not TbNFEntradaItens.EOF Then TbNFEntradaItens.CancelUpdate()
            Trata_Erros(ex.Message & vbCrLf &
                        "Natureza do Evento: " &
                        System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' "R" with the invariant culture gives a dot decimal and no thousands separators, which suits
    ''' SQL text. For example, "1.234,56" under comma-decimal settings becomes 1234.56 and is
    ''' returned as "1234.56".
    ''' </summary>
    Private Function Formata_Valor_Sql(ByVal Valor As String) As String
        Return CDbl(Valor).ToString("R", System.Globalization.CultureInfo.InvariantCulture)
    End Function
End Class
