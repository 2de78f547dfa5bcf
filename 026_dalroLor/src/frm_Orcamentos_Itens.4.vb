' Validates the budget item typed into this form, writes one row of TBL_ORCAMENTOS_ITENS through
' the ADO recordset TbOrcamentoItens, then runs the tax, FCP, margin, payment and checksum
' routines and reloads the item totals and grid. Most field checks only flag controls on the main
' form's ErrorProvider, and one check of all the flags decides whether to go on; other checks exit
' at once. The method reads and writes the header form frm_Orcamentos and shared module flags. The
' row is updated and closed before the follow-up routines run, because they work from the order
' and item codes.
Imports System.IO.File
Imports System.Linq
Imports System.Reflection
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports ADODB
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.VisualBasic.CompilerServices
Imports Newtonsoft.Json.Linq
Imports Mivorio.Empresarial.Design.ViewModels.Orcamento
Imports Mivorio.Empresarial.Entities._Produto.EtiquetaSinc
Imports Mivorio.Empresarial.Entities.Contabilidade
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.Entities.Orcamento
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Mivorio.Empresarial.Negocios.Fcp.[Enum]
Imports Mivorio.Empresarial.Negocios.Imposto
Imports Mivorio.Empresarial.Negocios.Produto
Imports Mivorio.Empresarial.Negocios.ReformaTributaria
Imports Mivorio.Empresarial.Negocios.Seguranca
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Interfaces
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Orcamentos_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' gravacaoAutomaticaLote marks a batch save. It skips the duplicate-product and Save-button
    ''' checks, clears lbl_ID so a new row is always added, and suppresses the new-item keystroke
    ''' after saving. It is also passed on to ValidarEstoque.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte, Optional ByVal gravacaoAutomaticaLote As Boolean = False)
        Try
            ' A True result from the permission and status check stops the save.
            If ValidarGravacaoPermissaoSituacao("GRAVAR") Then Exit Sub

            If IsProdutoIgual() Then
                ' A product already in the grid may be saved again only when duplicates are
                ' allowed by configuration or during a batch save.
                If Not PermitirDuplicarProduto And Not gravacaoAutomaticaLote Then
                    MsgBox("Este produto já está cadastrado na grid, a configuração para permitir itens duplicados está desativada.", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
            End If

            If gravacaoAutomaticaLote = False Then
                ' Manual saves obey the Save button's enabled state. Batch saves ignore it.
                If btn_Salvar.Enabled = False Then
                    Exit Sub
                End If
            End If

            ' Queues a Tab keystroke so focus leaves the current field. SendKeys only queues the
            ' key, so it is handled when messages are pumped, for example at the DoEvents below.
            SendKeys.Send("{TAB}")
            Formata_Campos()
            ' Fields are formatted and the metrage total is recalculated before the checks below
            ' read ed_VlTotal.
            CalculaValorTotalItemValorMetragem()

            If ZerarValores(True) = False Then
                Exit Sub
            End If

            If Get_Lancamento_Vencido(frm_Orcamentos.txt_DtVencimento.Text, Me, True, False) Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' These checks only set error flags and do not exit. All flags are examined together
            ' at Verifica_ErrorProvider. A non-numeric text makes CDbl throw, and the outer Catch
            ' reports it through Trata_Erros.
            If IsNumeric(txt_Produto.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If CDbl(txt_VlUnitario.Text) <= 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "O Valor Unitário deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If
            If CDbl(txt_NrQuantidade.Text) <= 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "A Quantidade deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Compares the discount amount with the item total. For example, a discount of 120 on
            ' a total of 100 is flagged.
            If CDbl(txt_VlDesconto.Text) > CDbl(ed_VlTotal.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "Valor do Desconto não pode ser Maior que o Valor Total.", ErrorIconAlignment.MiddleLeft)
            End If

            If CDbl(txt_PrDesconto.Text) > 100 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto não pode ser Maior que 100%.", ErrorIconAlignment.MiddleLeft)
            End If

            If CDbl(ed_VlTotal.Text) <= 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, ed_VlTotal, "O valor total do item deve ser maior que zero.", ErrorIconAlignment.MiddleLeft)
            Else
                ' A positive total gets an empty message, which resets any flag left from an
                ' earlier attempt.
                Provider_Erro(frm_Principal.ErrorProvider, ed_VlTotal, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' Only a valid emission date is checked against the allowed days for changes, and a
            ' False result exits at once.
            If Not IsDate(ed_DtEmissao.Text) Then
            Else
                If Verifica_Dias_Alterar_Dados(Me, ed_DtEmissao.Text) = False Then Exit Sub
            End If

            ' The currency unit value flag is cleared first. It is required to be above zero only
            ' when the header holds a numeric currency code.
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario_Moeda, "", ErrorIconAlignment.MiddleLeft)

            If IsNumeric(frm_Orcamentos.txt_Moeda.Text) Then
                If CDbl(txt_VlUnitario_Moeda.Text) <= 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario_Moeda, "O Valor Unitário Moeda deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Discount limits are skipped while the budget window is locked. The payment-form
            ' discount check also needs X_Verifica_Configuracao to be False.
            If Not X_Bloquear_Janela_Orcamento Then
                Validar_Desconto_Maximo_Saidas_Usuario()

                If Not X_Verifica_Configuracao Then
                    Get_Verifica_Percentual_Desconto_FrPagto(0, True)
                End If
            End If

            ' A reason is mandatory only while the below-minimum reason box is visible.
            If txt_Motivo_VlUnitario.Visible Then
                If Trim(txt_Motivo_VlUnitario.Text) = "" Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "Motivo do Valor Unitário Abaixo do Valor Mínimo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Lot and warehouse codes are required only when their fields are enabled.
            If txt_Lote.Enabled Then
                If IsNumeric(txt_Lote.Text) = False Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Código do Lote é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            If txt_Almoxarifado.Enabled Then
                If IsNumeric(txt_Almoxarifado.Text) = False Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Código do Almoxarifado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' This is the single gate for every flag set above. Focus moves to a flagged field and
            ' nothing is written.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Stock is checked only after the fields are valid. An EstoqueExcessao raised here is
            ' shown as a plain warning by the first Catch.
            If Not ValidarEstoque(gravacaoAutomaticaLote) Then Exit Sub

            ' With discount release control off, Validar_Desconto_Vendedor must pass, except in
            ' one case. That case is a new item with the special-condition flag on, a positive
            ' special discount and a percentage within it. For example, with a special discount of
            ' 10, a percentage of 8 is accepted and 12 is validated. Edited items are always
            ' validated.
            If Not controlarLiberacaoDesconto Then

                If X_Editou = False Then

                    If X_Permitir_Desconto_Condicao_Especial_Superior_Usuario Then
                        If Trim(lbl_Desconto_especial.Text) <> "" Then
                            If Not ((CDbl(lbl_Desconto_especial.Text) > 0) And (CDbl(txt_PrDesconto.Text) <= CDbl(lbl_Desconto_especial.Text))) Then
                                Dim validarDescontoCondicaoEspecialSuperiorUsuario As Boolean = Me.Validar_Desconto_Vendedor()

                                If Not validarDescontoCondicaoEspecialSuperiorUsuario Then Exit Sub
                            End If
                        Else
                            Dim validarDescontoCondicaoEspecialSuperiorUsuario As Boolean = Me.Validar_Desconto_Vendedor()

                            If Not validarDescontoCondicaoEspecialSuperiorUsuario Then Exit Sub
                        End If
                    Else
                        Dim validarDescontoCondicaoEspecialSuperiorUsuario As Boolean = Me.Validar_Desconto_Vendedor()

                        If Not validarDescontoCondicaoEspecialSuperiorUsuario Then Exit Sub
                    End If

                Else

                    Dim validarDescontoCondicaoEspecialSuperiorUsuario As Boolean = Me.Validar_Desconto_Vendedor()

                    If Not validarDescontoCondicaoEspecialSuperiorUsuario Then Exit Sub

                End If

            End If

            ' Fields are formatted again after the discount checks, before the minimum price and
            ' brand checks read them.
            Formata_Campos()

            If X_Permitir_Venda_Abaixo_Minimo_Condicoes_Especiais Then Get_Condicao_Especial(1)

            ' The minimum sale price check is skipped for promotion items and when a below-minimum
            ' reason is being given.
            If X_Produto_Promocao = False And txt_Motivo_VlUnitario.Visible = False Then
                If Get_Valor_Minimo_Venda(1) = False Then Exit Sub
            End If

            ' A failed brand discount check returns focus to the percentage field when it can take
            ' focus.
            If Get_Desconto_Marca(Me, txt_PrDesconto.Text, frm_Orcamentos.txt_FrPagto.Text, txt_Produto.Text) = False Then
                If txt_PrDesconto.Enabled = True Then
                    txt_PrDesconto.Focus()
                End If
                Exit Sub
            End If

            ' The form name is recorded before the technical sheet routine, which receives this
            ' form. A True result from that routine stops the save.
            Variaveis.frm_Chamou = Me.Name

            If Gerar_Produtos_Ficha_Tecnica_Orcamento(Me) Then Exit Sub

            ValidaAlteraçãoClassificacaoCabecalho(frm_Orcamentos.txt_Cliente.Text, frm_Orcamentos.txtUltimaClassificacao.Text)

            ' Runs before the row is filled, which then reads module values such as
            ' Aliquota_ICMS_ST, Pr_Reducao_ICMS, Al_PIS and Al_COFINS.
            Get_Impostos()

            '*** Início do Bloco Ado ***

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            ' The loading indicator starts only once all validation has passed.
            Loading_Inicia()

            'GRAVAÇÃO TBL_ORCAMENTOS_ITENS

            Dim SQL As String = ""

            ' The CME code must be numeric because it is written to CD_CME. The message points the
            ' user to the product's nature setting.
            If Not IsNumeric(Cod_CME) Then
                MsgBox("A Natureza de Estoque do Produto não está Configurada!" & vbNewLine & "Verifique o Cadastro de Produtos [Natureza Dentro UF].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Loading_Fim()
                Exit Sub
            End If

            ' State 0 is ADO's closed state. The recordset is reopened on rows with order code 0,
            ' a dynamic cursor with pessimistic locking (2, 2), only to serve as a target for
            ' AddNew.
            If TbOrcamentoItens.State = 0 Then
                SQL = "SELECT * FROM DBO.TBL_ORCAMENTOS_ITENS WHERE (CD_ORCAMENTO = 0)"
                TbOrcamentoItens.Open(SQL, , 2, 2)
                SQL = String.Empty
            ElseIf IsNumeric(lbl_ID.Text) = False Then
                ' For a new item, any pending edit on the open recordset is cancelled and the
                ' recordset is reopened. The previous position is then not overwritten.
                TbOrcamentoItens.CancelUpdate()
                TbOrcamentoItens.Close()

                SQL = "SELECT * FROM DBO.TBL_ORCAMENTOS_ITENS WHERE (CD_ORCAMENTO = 0)"
                TbOrcamentoItens.Open(SQL, , 2, 2)
                SQL = String.Empty
            End If

            ' Clearing the id forces AddNew, so each batch save adds a separate row.
            If gravacaoAutomaticaLote Then lbl_ID.Text = ""

            If Not IsNumeric(lbl_ID.Text) Then
                ' A new row stores the creating user and takes the next item number within the
                ' header's order code.
                TbOrcamentoItens.AddNew()
                TbOrcamentoItens.Fields("CD_USUARIO").Value = Codigo_Usuario
                ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_ORCAMENTOS_ITENS", "CD_ORCAMENTO = " & frm_Orcamentos.lbl_Cod.Text)
            End If

            ' Discount fields are refreshed before their values are copied into the row.
            AtualizarCamposDescontos()
            TbOrcamentoItens.Fields("CD_ORCAMENTO").Value = ed_Orcamento.Text
            TbOrcamentoItens.Fields("CD_ITEM").Value = ed_Item.Text
            TbOrcamentoItens.Fields("CD_USUARIOAT").Value = Codigo_Usuario
            TbOrcamentoItens.Fields("CD_MATERIAL").Value = txt_Produto.Text
            TbOrcamentoItens.Fields("DS_MATERIAL").Value = lbl_Produto.Text
            TbOrcamentoItens.Fields("DS_UNIDADE").Value = lbl_Unidade.Text
            TbOrcamentoItens.Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade.Text)
            TbOrcamentoItens.Fields("VL_UNITARIO_ST").Value = CDbl(txt_ValorUnitarioSt.Text)
            TbOrcamentoItens.Fields("VL_UNITARIO").Value = CDbl(txt_VlUnitario.Text)
            TbOrcamentoItens.Fields("VL_TOTAL").Value = CDbl(ed_VlTotal.Text)
            TbOrcamentoItens.Fields("VL_DESCONTO").Value = CDbl(txt_VlDesconto.Text)
            TbOrcamentoItens.Fields("PR_DESCONTO").Value = CDbl(txt_PrDesconto.Text)
            TbOrcamentoItens.Fields("PR_COMISSAO").Value = CDbl(Pr_Comissao_Item)
            TbOrcamentoItens.Fields("CD_CME").Value = Cod_CME
            TbOrcamentoItens.Fields("DS_CME").Value = Ds_CME
            TbOrcamentoItens.Fields("AL_ICMS").Value = CDbl(txt_AliquotaICMS.Text)
            TbOrcamentoItens.Fields("AL_ICMS_SUBST").Value = CDbl(Aliquota_ICMS_ST)
            TbOrcamentoItens.Fields("AL_MARGEM_SUBST").Value = CDbl(Aliquota_Margem_ST)
            TbOrcamentoItens.Fields("PR_REDUCAO").Value = CDbl(Pr_Reducao_ICMS)
            TbOrcamentoItens.Fields("AL_IPI").Value = CDbl(txt_AliquotaIPI.Text)
            TbOrcamentoItens.Fields("NR_ALTURA_ITEM").Value = CDbl(lbl_NrAltura.Text)
            TbOrcamentoItens.Fields("NR_LARGURA_ITEM").Value = CDbl(lbl_NrLargura.Text)
            TbOrcamentoItens.Fields("VL_M2").Value = CDbl(lbl_NrMetro_Quadrado.Text)
            TbOrcamentoItens.Fields("VL_M2_CALCULADO").Value = CDbl(lbl_NrMetro_Quadrado_Calculado.Text)
            ' The update timestamp comes from the server, not the local clock.
            TbOrcamentoItens.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
            TbOrcamentoItens.Fields("VL_CUSTO_DIGITADO").Value = CDbl(txt_VlCusto.Text)
            TbOrcamentoItens.Fields("VL_UNITARIO_MOEDA").Value = CDbl(txt_VlUnitario_Moeda.Text)
            TbOrcamentoItens.Fields("VL_TOTAL_MOEDA").Value = CDbl(ed_VlTotal_Moeda.Text)
            TbOrcamentoItens.Fields("AL_PIS").Value = CDbl(Al_PIS)
            TbOrcamentoItens.Fields("AL_COFINS").Value = CDbl(Al_COFINS)
            TbOrcamentoItens.Fields("PR_REDUCAO_ST").Value = prReducaoIcmsSt

            ' Optional codes are stored as NULL whenever their text is not numeric.
            If IsNumeric(txt_Lote.Text) Then
                TbOrcamentoItens.Fields("CD_LOTE").Value = txt_Lote.Text
            Else
                TbOrcamentoItens.Fields("CD_LOTE").Value = DBNull.Value
            End If

            If IsNumeric(txt_Almoxarifado.Text) Then
                TbOrcamentoItens.Fields("CD_ALMOXARIFADO").Value = txt_Almoxarifado.Text
            Else
                TbOrcamentoItens.Fields("CD_ALMOXARIFADO").Value = DBNull.Value
            End If

            If IsNumeric(lbl_Tabela_Preco.Text) Then
                TbOrcamentoItens.Fields("CD_TABELA_PRECO").Value = lbl_Tabela_Preco.Text
            Else
                TbOrcamentoItens.Fields("CD_TABELA_PRECO").Value = DBNull.Value
            End If

            If IsNumeric(txt_Departamento.Text) Then
                TbOrcamentoItens.Fields("CD_DEPARTAMENTO").Value = txt_Departamento.Text
            Else
                TbOrcamentoItens.Fields("CD_DEPARTAMENTO").Value = DBNull.Value
            End If

            If IsNumeric(txt_SubDepartamento.Text) Then
                TbOrcamentoItens.Fields("CD_SUBDEPARTAMENTO").Value = txt_SubDepartamento.Text
            Else
                TbOrcamentoItens.Fields("CD_SUBDEPARTAMENTO").Value = DBNull.Value
            End If

            ' Under discount release control the authoriser is cleared. Otherwise it is written
            ' only when numeric, and the column keeps its current value when it is not.
            If controlarLiberacaoDesconto Then

                TbOrcamentoItens.Fields("CD_USUARIO_AUTORIZOU_DESCONTO").Value = DBNull.Value

            Else

                If IsNumeric(Variaveis.Cod_Usuario_Autorizou_Desconto) Then
                    TbOrcamentoItens.Fields("CD_USUARIO_AUTORIZOU_DESCONTO").Value = Variaveis.Cod_Usuario_Autorizou_Desconto
                End If

            End If

            ' CD_NOME_PROMOCAO is NULL both without a promotion and with a non-numeric promotion
            ' code.
            If Promocao Is Nothing Then
                TbOrcamentoItens.Fields("CD_NOME_PROMOCAO").Value = DBNull.Value

            ElseIf IsNumeric(Promocao.CodigoPromocao) Then
                TbOrcamentoItens.Fields("CD_NOME_PROMOCAO").Value = Promocao.CodigoPromocao

            Else
                TbOrcamentoItens.Fields("CD_NOME_PROMOCAO").Value = DBNull.Value

            End If

            If IsNumeric(Cod_Vendedor_Indicador) Then
                TbOrcamentoItens.Fields("CD_VENDEDOR_INDICADOR").Value = Cod_Vendedor_Indicador
            Else
                TbOrcamentoItens.Fields("CD_VENDEDOR_INDICADOR").Value = DBNull.Value
            End If

            If X_Produto_Promocao = False Then
                TbOrcamentoItens.Fields("X_PROMOCAO").Value = 0
            Else
                TbOrcamentoItens.Fields("X_PROMOCAO").Value = 1
            End If

            ' An empty Promocao is created so the date reads below do not touch Nothing. The
            ' instance stays in the field after the save.
            If Promocao Is Nothing Then
                Promocao = New Promocao
            End If

            If IsDate(txt_DtEntrega.Text) Then
                TbOrcamentoItens.Fields("DT_ENTREGA").Value = txt_DtEntrega.Text
            Else
                TbOrcamentoItens.Fields("DT_ENTREGA").Value = DBNull.Value
            End If

            If IsDate(Me.Promocao.DataInicio) Then
                TbOrcamentoItens.Fields("DT_INICIO_PROMOCAO").Value = Me.Promocao.DataInicio
            Else
                TbOrcamentoItens.Fields("DT_INICIO_PROMOCAO").Value = DBNull.Value
            End If

            If IsDate(Me.Promocao.DataFim) Then
                TbOrcamentoItens.Fields("DT_FIM_PROMOCAO").Value = Me.Promocao.DataFim
            Else
                TbOrcamentoItens.Fields("DT_FIM_PROMOCAO").Value = DBNull.Value
            End If

            If Trim(txt_OBS.Text) <> "" Then
                TbOrcamentoItens.Fields("DS_OBS").Value = txt_OBS.Text
            Else
                TbOrcamentoItens.Fields("DS_OBS").Value = DBNull.Value
            End If

            If Trim(txt_Motivo_VlUnitario.Text) <> "" Then
                TbOrcamentoItens.Fields("DS_MOTIVO_VL_UNITARIO").Value = txt_Motivo_VlUnitario.Text
            Else
                TbOrcamentoItens.Fields("DS_MOTIVO_VL_UNITARIO").Value = DBNull.Value
            End If

            If Trim(lbl_PrDesconto_Cascata.Text) <> "" Then
                TbOrcamentoItens.Fields("DS_DESCONTO_CASCATA").Value = lbl_PrDesconto_Cascata.Text
            Else
                TbOrcamentoItens.Fields("DS_DESCONTO_CASCATA").Value = DBNull.Value
            End If

            If IsNumeric(txt_obra.Text) Then
                TbOrcamentoItens.Fields("CD_OBRA").Value = CInt(txt_obra.Text)
            Else
                TbOrcamentoItens.Fields("CD_OBRA").Value = DBNull.Value
            End If

            TbOrcamentoItens.Fields("DS_CME").Value = Ds_CME

            ' Metrage columns are written only when Atualizar is set. Non-numeric parts leave
            ' their columns unchanged. Clear runs afterwards so later saves do not rewrite them.
            If Metragem.Atualizar Then
                If IsNumeric(Metragem.Quantidade) Then TbOrcamentoItens.Fields("NR_QUANTIDADE_METRAGEM").Value = Metragem.Quantidade
                If IsNumeric(Metragem.Comprimento) Then TbOrcamentoItens.Fields("NR_COMPRIMENTO").Value = Metragem.Comprimento
                If IsNumeric(Metragem.Largura) Then TbOrcamentoItens.Fields("NR_LARGURA").Value = Metragem.Largura
                If IsNumeric(Metragem.Espessura) Then TbOrcamentoItens.Fields("NR_ESPESSURA").Value = Metragem.Espessura
                If IsNumeric(Metragem.Altura) Then TbOrcamentoItens.Fields("NR_ALTURA").Value = Metragem.Altura
                If IsNumeric(Metragem.IndicePeso) Then TbOrcamentoItens.Fields("NR_INDICE_PESO").Value = Metragem.IndicePeso
                If IsNumeric(Metragem.Corte) Then TbOrcamentoItens.Fields("NR_CORTE").Value = Metragem.Corte
                If IsNumeric(Metragem.Densidade) Then TbOrcamentoItens.Fields("NR_DENSIDADE").Value = Metragem.Densidade
                Metragem.Clear()
            End If

            TbOrcamentoItens.Fields("AL_IMPOSTO_SELETIVO").Value = PercentualImpostoSeletivo

            ' IBS/CBS codes are written only when a nature is found for client, branch and product
            ' and it has a classification. Otherwise the columns are untouched.
            Dim naturezaOperacaoId As Integer? = _reformaTributariaServico.BuscarNatureza(ed_Cliente.Text, Variaveis.Codigo_Filial, txt_Produto.Text)
            If naturezaOperacaoId.HasValue Then
                Dim classificaoTributaria As ClassificacaoTributaria = _classificacaoTributariaServico.ObterClassificacaoTributaria(naturezaOperacaoId.Value)
                If classificaoTributaria IsNot Nothing Then
                    TbOrcamentoItens.Fields("CD_CST_IBS_CBS").Value = classificaoTributaria.CodigoCstIbsCbs
                    TbOrcamentoItens.Fields("CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS").Value = classificaoTributaria.CodigoClassificacaoTributaria
                End If
            End If

            ' Update commits the row and Close resets the recordset, so the next call takes the
            ' State 0 branch. Regra_Calculo_Impostos then works on the saved row by order and
            ' item.
            TbOrcamentoItens.Update()
            TbOrcamentoItens.Close()

            '### Rotina de Cálculo de Impostos Regra Tributária ###
            Call Regra_Calculo_Impostos(Me, ed_Orcamento.Text, ed_Item.Text, 5)
            '### Rotina de Cálculo de Impostos Regra Tributária ###

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            CarregarConfiguracaoObservacao()
            AtualizarObservacoes()

            ' The margin is updated only when the order code is numeric.
            If IsNumeric(ed_Orcamento.Text) Then
                _orcamentoRepositorio.AtualizarMargemLucro(ed_Item.Text, txt_Produto.Text, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, ed_Orcamento.Text)
            End If

            If X_Gravar_Produto_Lote = False Then
                ' After a manual save, a new item gets its id through Busca_Identity and is marked
                ' as not altered. An existing item is marked as altered. Localizar then reloads
                ' the item by number. X_Alteracao_Item feeds Atualiza_Registro_D4 below.
                If Not IsNumeric(lbl_ID.Text) Then
                    X_Alteracao_Item = False
                    lbl_ID.Text = Busca_Identity("TBL_ORCAMENTOS_ITENS")
                    Codigo_Pesquisado = ed_Item.Text
                    Localizar()
                Else
                    X_Alteracao_Item = True
                    Codigo_Pesquisado = ed_Item.Text
                    Localizar()
                End If
            End If

            ' Applies a payment-form percentage to the products total. For example, 1234,5 at 2
            ' gives 24,69. Commas become dots, so the SQL receives 24.69. Header fields and the
            ' totals recordset are refreshed to match.
            If X_Usa_Desconto_Valor Then
                Dim PrDescontoValor As String = Get_Desconto_Valor_Forma_Pagamento(Me, frm_Orcamentos.txt_FrPagto.Text, ed_TotalVl_Produtos.Text)
                Dim VlDesconto As String = "0"
                If CDbl(PrDescontoValor) > 0 Then
                    VlDesconto = CStr(CDbl(ed_TotalVl_Produtos.Text) * CDbl(CDbl(PrDescontoValor) / 100))
                    CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS " & _
                                    "Set VL_DESCONTO = " & Strings.Replace(VlDesconto, ",", ".") & ", " & _
                                    " PR_DESCONTO = " & Strings.Replace(PrDescontoValor, ",", ".") & " " & _
                                    " WHERE CD_ORCAMENTO = " & CLng(ed_Orcamento.Text))
                    frm_Orcamentos.txt_VlDesconto.Text = VlDesconto
                    frm_Orcamentos.txt_PrDesconto.Text = PrDescontoValor
                    TbOrcamento_Total.Requery()
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Calculando FCP."
            Application.DoEvents()

            ' FCP and FCP-ST are calculated for the saved item using its CME code as an integer.
            _fcpServico.CalcularImpostosFcpFcpSt(ed_Orcamento.Text, ed_Item.Text, txt_Produto.Text, Funcoes.ToInteger(Cod_CME), ed_Cliente.Text, OrigemLancamento.Orcamento)

            ' Totals and grid are reloaded after all row and header updates.
            Carrega_Totais_Itens()
            Carrega_Grid_Itens()

            If X_Gravar_Produto_Lote = False And gravacaoAutomaticaLote = False Then
                ' The new-item key is sent only on manual saves with X_Novo_Registro_Item set.
                If X_Novo_Registro_Item Then SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            ' A searched item code clears the id, so the next save adds a new row.
            If Codigo_Item_Pesquisado <> 0 Then
                lbl_ID.Text = ""
            End If

            ' Payments are recalculated from the new totals before automatic payment generation.
            RecalcularPagamentos()
            GerarPagamentoAutomaticamente()

            'controla liberacao descontos
            If controlarLiberacaoDesconto Then
                CnBanco.Execute($"UPDATE TBL_ORCAMENTOS SET CD_USUARIO_AUTORIZOU_DESCONTO = NULL WHERE CD_ORCAMENTO =  {CLng(ed_Orcamento.Text)} ")
            End If

            ' Checksums for header and items are written after every change to both tables above.
            GravarMD5($"CD_ORCAMENTO = {ed_Orcamento.Text}", "TBL_ORCAMENTOS", "")
            GravarMD5($"CD_ORCAMENTO = {ed_Orcamento.Text}", "TBL_ORCAMENTOS_ITENS", "")

            ' X_Alteracao_Item is passed as both flag and 1/0. During product-batch saves it keeps
            ' whatever value it already had.
            Atualiza_Registro_D4(ed_Orcamento.Text, ed_Item.Text, "ORCAMENTO_ITEM", CBool(X_Alteracao_Item), If(CBool(X_Alteracao_Item), 1, 0))

            Me._orcamentoServico.ValidarDescontoQuantidadeSubGrupo(ed_Orcamento.Text, txt_Produto.Text)

            ' IBS/CBS taxes are calculated for the saved item after the subgroup quantity discount
            ' check, and IRRF is calculated for all items of the order.
            Me._reformaTributariaServico.CalcularImpostos("TBL_ORCAMENTOS_ITENS", ed_Orcamento.Text, ed_Cliente.Text, txt_Produto.Text,
                                                          ed_Item.Text, Cod_CME, Nothing, Nothing)

            _orcamentoServico.CalcularIrrfItens(ed_Orcamento.Text)

            st_Status.Text = "Pronto."

        Catch ex As EstoqueExcessao
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

End Class
