' Validates the header of an incoming invoice on this form, writes it to
' TBL_COMPRAS_NOTAFISCAL_ENTRADA through an ADODB recordset, and then reloads it. Field checks do
' not stop at the first failure. Each one marks its control on the main form's ErrorProvider, and
' a single check of that provider later decides whether the save goes ahead. Some rules exit at
' once instead: the editing-days limit, a closed accounting period, a missing purchase order and
' an out-of-range purchase order number. After the row is written, the form calls Localizar to
' reload it, applies the tax rules and reloads it again.
#Region "Imports"

Imports ADODB
Imports dalroLor.Functions
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.UI.Compras
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports AutoMapper
Imports Mivorio.Empresarial.Entities.Extensoes
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.BD.Condicoes
Imports Mivorio.Empresarial.BD.Database

#End Region

Partial Public Class frm_NotaFiscal_Entrada
    Inherits Form

#Region "Métodos Privados"

    ''' <summary>
    ''' Comando is not read anywhere in this method.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try

            ' Returns without doing anything while the save button is disabled, so a shortcut or
            ' other caller cannot save in a state where the button would not allow it.
            If Not btn_Salvar.Enabled Then Exit Sub

            ' Queues a TAB keystroke for the active control, then formats the fields so that the
            ' checks below run against the formatted text.
            SendKeys.Send("{TAB}")
            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."

            ' Pesquisa se algum campo obrigatório não está preenchido
            If Not IsNumeric(txt_Fornecedor.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "Código do Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Frete.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Filial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Trim(txt_Documento.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, "Número do Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Trim(txt_Especie.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Especie, "Espécie do Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' Series is required only when the species is neither NFS nor NFSE. For example,
            ' species "NF" with a blank series is flagged, while species "NFSE" with a blank
            ' series passes.
            If Trim(txt_Especie.Text) <> "NFS" And Trim(txt_Especie.Text) <> "NFSE" AndAlso Trim(txt_Serie.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "Série do Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Carteira.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_FrPagto.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_Sintegra.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Sintegra, "Código do Sintegra é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsDate(txt_DtEmissao.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsDate(txt_DtEntrada.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEntrada, "Data de Entrada é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' The editing-days check runs only when the entry date parses. If
            ' Verifica_Dias_Alterar_Dados returns False, the save ends here without reaching the
            ' ErrorProvider summary.
            If IsDate(txt_DtEntrada.Text) Then

                If Not Verifica_Dias_Alterar_Dados(Me, txt_DtEntrada.Text) Then

                    Exit Sub

                End If

            End If

            ' Nr_Metodo_Periodo_Contabil chooses which date decides the accounting period: 0 uses
            ' the emission date and any other value uses the entry date. A True result from
            ' Get_Situacao_Periodo_Contabil_Fiscal aborts the save. The IsNumeric guard keeps CInt
            ' from failing on a blank branch code.
            If Nr_Metodo_Periodo_Contabil = 0 Then

                If IsNumeric(txt_Filial.Text) AndAlso Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, CInt(txt_Filial.Text), txt_DtEmissao.Text) Then

                    Exit Sub

                End If

            Else

                If IsNumeric(txt_Filial.Text) AndAlso Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, CInt(txt_Filial.Text), txt_DtEntrada.Text) Then

                    Exit Sub

                End If

            End If

            ' The discount is compared only when the products total is positive. For example,
            ' products 100 with discount 150 is flagged, but products 0 skips the check. CDbl
            ' throws on non-numeric text, which sends control to the Catch block.
            If CDbl(ed_VlProdutos.Text) > 0 Then

                If CDbl(txt_VlDesconto.Text) > CDbl(ed_VlProdutos.Text) Then

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "Valor do Desconto não pode ser Maior que o Valor Total.", ErrorIconAlignment.MiddleLeft)

                End If

            End If

            ' Clears any earlier access-key error first, so a stale error from a previous attempt
            ' does not block a save whose code no longer requires the key.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NFE, "", ErrorIconAlignment.MiddleLeft)
            Select Case txt_Sintegra.Text

                Case 9, 10, 11 ' Nota de Devolução (Remessas) ou (Retorno Simb. mat. benef. e industrial) 
                    If Not IsNumeric(txt_Fornecedor_Destino.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor_Destino, "Código do Fornecedor de Destino é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Case 55, 57 ' NF-Eletrônica
                    ' Only the length is tested: the key must be exactly 44 characters.
                    If Len(txt_NFE.Text) <> 44 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_NFE, "Número da Chave da NF-e deve conter 44 números.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_NFE, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Case Else
                    ' For every other code, any earlier destination-supplier error is cleared. The
                    ' second Select below may set it again for code 8.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor_Destino, "", ErrorIconAlignment.MiddleLeft)
            End Select

            ' This is a separate Select so that code 57 gets both the access-key check above and
            ' this destination-supplier check. The supplier is required here only when
            ' X_Obrigatorio_Fornecedor_57_8 is set.
            Select Case txt_Sintegra.Text
                Case 57, 8 ' CT-e ou Conhecimento de transporte aereo
                    If X_Obrigatorio_Fornecedor_57_8 And Not IsNumeric(txt_Fornecedor_Destino.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor_Destino, "Código do Fornecedor de Destino é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End Select

            If IsDate(txt_DtEntrada.Text) And IsDate(txt_DtEmissao.Text) Then
                ' Flags an entry date earlier than the emission date. Equal dates pass.
                If CDate(txt_DtEntrada.Text) < CDate(txt_DtEmissao.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEntrada, "Data de Entrada não pode ser Menor que a Data de Emissão.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not X_Permite_NF_Sem_Ordem_Compra Then

                ' When the user may not save without a purchase order, the order is required
                ' unless the species is CTRC or CTE, or a return-invoice code is set. This rule
                ' shows a message box and exits directly instead of going through the
                ' ErrorProvider.
                If Trim(txt_Ordem_Compra.Text) = "" And txt_Especie.Text <> "CTRC" And txt_Especie.Text <> "CTE" And Trim(Cod_Nota_Faturamento_Devolucao) = "" And Trim(Cod_Nota_Emitida_Devolucao) = "" Then

                    MsgBox("Para o Usuário Atual é Obrigatório Informar o Número da Ordem de Compra !", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    Exit Sub

                End If

            End If

            If IsNumeric(Trim(txt_Ordem_Compra.Text)) Then

                ' A numeric order number must lie between 1 and Integer.MaxValue. For example, 0
                ' and 3000000000 each leave an error icon on the field and end the save at once,
                ' with no message box.
                If CDbl(txt_Ordem_Compra.Text) <= 0 Then

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Compra, "Número da ordem de compra deve ser maior que zero", ErrorIconAlignment.MiddleLeft)

                    Exit Sub

                ElseIf CDbl(txt_Ordem_Compra.Text) > 2147483647 Then

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Compra, $"Número da ordem de compra deve ser menor que {Integer.MaxValue}", ErrorIconAlignment.MiddleLeft)

                    Exit Sub

                Else

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Compra, "", ErrorIconAlignment.MiddleLeft)

                End If

            End If

            ' All the accumulated field errors are judged here. If any is set, the user is told
            ' and focus moves to the first flagged control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then

                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub

            End If

            ' For company type 3, an entry that already exists and has items runs
            ' ArmazenagemSiproquim before the header is rewritten.
            If Nr_Tipo_Empresa = 3 AndAlso lbl_Cod.Text <> "" AndAlso _notaCompraRepositorio.QuantidadeItens(lbl_Cod.Text) > 0 Then

                Call ArmazenagemSiproquim()

            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            ' Lets the status bar repaint before the database work starts.
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbNFEntrada

                Dim sSQL As String = ""

                ' Closes a recordset left open by an earlier query so it can be reopened with this
                ' save's query.
                If .State = ObjectStateEnum.adStateOpen Then .Close()

                If IsNumeric(lbl_Cod.Text) Then
                    sSQL = "SELECT * FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA WHERE (CD_ENTRADA = " & lbl_Cod.Text & ")"
                Else
                    ' Without a numeric code, the query asks for CD_ENTRADA 0. When no row has
                    ' that code, the recordset comes back empty and a new row is added below.
                    sSQL = "SELECT * FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA WHERE (CD_ENTRADA = 0)"
                End If

                ' A dynamic cursor with pessimistic locking keeps the row locked while it is being
                ' edited, until Update.
                .Open(sSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                sSQL = String.Empty

                ' The creating user and the data origin are written only when inserting.
                ' CD_USUARIOAT is overwritten on every save.
                If .RecordCount <= 0 Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("CD_ORIGEM_DADOS").Value = 0
                End If
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_FORNECEDOR").Value = txt_Fornecedor.Text
                .Fields("CD_FILIAL").Value = txt_Filial.Text
                .Fields("CD_STATUS").Value = ed_Status.Text
                .Fields("NR_DOCUMENTO").Value = txt_Documento.Text
                .Fields("DS_ESPECIE").Value = txt_Especie.Text
                ' A blank liquidation note is stored as NULL rather than an empty string. The
                ' optional fields below follow the same pattern: blank or non-numeric input
                ' becomes DBNull.
                .Fields("NR_NOTA_LIQUIDACAO").Value = If(String.IsNullOrEmpty(txt_notaLiquidacao.Text.Trim()), DBNull.Value, txt_notaLiquidacao.Text.Trim())
                If Trim(txt_Serie.Text) <> "" Then .Fields("DS_SERIE").Value = txt_Serie.Text Else .Fields("DS_SERIE").Value = DBNull.Value
                .Fields("DS_SUBSERIE").Value = txt_SubSerie.Text
                .Fields("DT_ENTRADA").Value = txt_DtEntrada.Text
                .Fields("DT_EMISSAO").Value = txt_DtEmissao.Text
                .Fields("CD_CARTEIRA").Value = txt_Carteira.Text
                .Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
                If IsNumeric(txt_Moeda.Text) Then .Fields("CD_MOEDA").Value = txt_Moeda.Text Else .Fields("CD_MOEDA").Value = DBNull.Value
                If IsNumeric(txt_Transportador.Text) Then .Fields("CD_TRANSPORTADOR").Value = txt_Transportador.Text Else .Fields("CD_TRANSPORTADOR").Value = DBNull.Value
                If IsNumeric(txt_Ordem_Compra.Text) Then .Fields("CD_ORDEM_COMPRA").Value = txt_Ordem_Compra.Text Else .Fields("CD_ORDEM_COMPRA").Value = DBNull.Value
                If IsNumeric(txt_Lista_Servico.Text) Then .Fields("CD_LISTA_SERVICO").Value = txt_Lista_Servico.Text Else .Fields("CD_LISTA_SERVICO").Value = DBNull.Value
                ' SelectedIndex is stored directly, so it is -1 when no CT-e type is selected.
                .Fields("NR_TIPO_CTE").Value = cmb_Tipo_CTe.SelectedIndex
                If IsNumeric(txt_Fornecedor_Destino.Text) Then .Fields("CD_FORNECEDOR_DESTINO_FRETE").Value = txt_Fornecedor_Destino.Text Else .Fields("CD_FORNECEDOR_DESTINO_FRETE").Value = DBNull.Value
                If Trim(txt_NrOrdemCarregamento.Text) <> "" Then .Fields("NR_ORDEM_CARREGAMENTO").Value = txt_NrOrdemCarregamento.Text Else .Fields("NR_ORDEM_CARREGAMENTO").Value = DBNull.Value
                If IsNumeric(txt_OBSSped.Text) Then .Fields("CD_MENSAGEM").Value = txt_OBSSped.Text Else .Fields("CD_MENSAGEM").Value = DBNull.Value
                If IsNumeric(txt_Portador.Text) Then .Fields("CD_PORTADOR").Value = txt_Portador.Text Else .Fields("CD_PORTADOR").Value = DBNull.Value
                If Trim(txt_Placa.Text) <> "" Then .Fields("NR_PLACA").Value = txt_Placa.Text Else .Fields("NR_PLACA").Value = DBNull.Value
                .Fields("CD_SINTEGRA").Value = txt_Sintegra.Text
                .Fields("CD_FRETE").Value = txt_Frete.Text
                .Fields("NR_CHAVE_NFE").Value = txt_NFE.Text
                .Fields("DS_OBS").Value = txt_OBS.Text
                If IsDate(txt_DtRecebimento.Text) Then .Fields("DT_RECEBIMENTO_NF").Value = txt_DtRecebimento.Text Else .Fields("DT_RECEBIMENTO_NF").Value = DBNull.Value
                ' Freight, insurance, discount, volume and weight values are written only when
                ' X_Alterou_Valores is set. Otherwise the stored values are kept, or the column
                ' defaults apply on a new row.
                If X_Alterou_Valores Then
                    .Fields("VL_FRETEAP").Value = CDbl(txt_VlFrete_Conhecimento.Text)
                    .Fields("AL_ICMS_FRETEAP").Value = CDbl(txt_AliquotaICMS_Conhecimento_Frete.Text)
                    .Fields("VL_FRETENF").Value = CDbl(txt_VlFrete_NF.Text)
                    .Fields("VL_SEGURO").Value = CDbl(txt_VlSeguro.Text)
                    .Fields("VL_OUTRAS").Value = CDbl(txt_VlOutras.Text)
                    .Fields("VL_OUTRAS_DESPESAS").Value = CDbl(txt_VlOutras_Despesas.Text)
                    .Fields("VL_DESCONTO").Value = CDbl(txt_VlDesconto.Text)
                    .Fields("NR_QUANTIDADE").Value = CDbl(txt_QtdeVolumes.Text)
                    .Fields("NR_PESO_LIQUIDO").Value = CDbl(txt_NrPeso_Liquido.Text)
                    .Fields("NR_PESO_BRUTO").Value = CDbl(txt_NrPeso_Bruto.Text)
                End If
                ' The exchange rate is always written. Non-numeric text makes CDbl throw into the
                ' Catch block.
                .Fields("VL_COTACAO").Value = CDbl(txt_VlCotacao.Text)
                ' The update timestamp comes from the server, not the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                If IsNumeric(txtMunicipioOrigem.Text) Then .Fields("CD_CIDADE_ORIGEM").Value = txtMunicipioOrigem.Text Else .Fields("CD_CIDADE_ORIGEM").Value = DBNull.Value
                If IsNumeric(txtMunicipioDestino.Text) Then .Fields("CD_CIDADE_DESTINO").Value = txtMunicipioDestino.Text Else .Fields("CD_CIDADE_DESTINO").Value = DBNull.Value
                If IsNumeric(txt_TabelaContabil.Text) Then .Fields("CD_TABELA_CONTABIL").Value = txt_TabelaContabil.Text Else .Fields("CD_TABELA_CONTABIL").Value = DBNull.Value
                If IsNumeric(txt_Obra.Text) Then .Fields("CD_OBRA").Value = txt_Obra.Text Else .Fields("CD_OBRA").Value = DBNull.Value

                ' Update commits the inserted or edited row.
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If Not IsNumeric(lbl_Cod.Text) Then

                ' For a new entry, CD_ENTRADA is read back from the recordset after Update and
                ' becomes the form's code, so the reload and the tax rules target the saved row.
                lbl_Cod.Text = TbNFEntrada.Fields("CD_ENTRADA").Value
                txt_Codigo.Text = lbl_Cod.Text
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()

            Else

                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()

            End If

            ' Tax rules are applied to the saved entry, and the entry is then reloaded so the form
            ' shows their results.
            Call Verifica_Regra_Impostos(Me, lbl_Cod.Text, 0)

            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()

            ' For company type 3 with a carrier filled in, the carrier is validated against this
            ' entry and its supplier as an incoming note.
            If Nr_Tipo_Empresa = 3 AndAlso txt_Transportador.Text <> "" Then Call ValidarTransportador(lbl_Cod.Text, txt_Fornecedor.Text, Me.Name, Mivorio.Empresarial.Entities.Exportacoes.Siproquin.[Enum].TipoNota.Entrada)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' Cancels pending edits only while the recordset is open and positioned on a record,
            ' so the failed save leaves no half-edited row in the recordset before the error is
            ' reported with the method name.
            If TbNFEntrada.State = ObjectStateEnum.adStateOpen AndAlso Not TbNFEntrada.BOF AndAlso Not TbNFEntrada.EOF Then TbNFEntrada.CancelUpdate()

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

End Class
