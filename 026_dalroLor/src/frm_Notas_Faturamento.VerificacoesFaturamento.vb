' Pre-invoicing checks and the invoicing step for the invoice entry form. Functions whose name
' states a problem return True when that problem is found, usually after telling the user.
' X_Produto_Tem_Estoque, X_Tem_Limite_Credito, Autorizar_Credito_Venda,
' X_Confirmar_Faturar_Lancamento and Faturar_Lancamento return True when invoicing may go on. The
' checks read the entry from form fields (lbl_Cod, ed_vlTotalNf, txt_Cliente, txt_FrPagto) and
' from TbNotaFaturamento, so lbl_Cod must hold a numeric code before any check that runs CLng on
' it. X_Produto_Tem_Estoque also writes shared state: it sets the sale-to-order, export and
' credit-movement flags that Finalizar_Por_Passar_Limite_Credito reads later, and it stamps each
' material's last sale date.
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    Private Sub Erro_Faturar_Nota()
        MsgBox("ERRO AO FATURAR NOTA FISCAL.",
                vbOKOnly + vbInformation, My.Application.Info.Title)
    End Sub

    ''' <summary>
    ''' True when lbl_Cod is not numeric; the checks that run CLng(lbl_Cod.Text) would throw on that
    ''' text, so this test has to come first.
    ''' </summary>
    Private Function X_Lancamento_Incompleto() As Boolean
        Return IIf(Not IsNumeric(lbl_Cod.Text), True, False)
    End Function

    ''' <summary>
    ''' Reads the form field _statusLancamento as it stands. X_Nota_Faturada and Faturar_Lancamento
    ''' query the status fresh instead.
    ''' </summary>
    Private Function X_Documento_Importado() As Boolean
        'Função que valida se o documento foi importado
        If _statusLancamento = Utilitarios.Enums.Faturamento.EStatusLancamento.Importado Then
            MsgBox("ATENÇÃO! DOCUMENTO IMPORTADO - IMPOSSÍVEL CONTINUAR.",
                   vbExclamation + vbOKOnly, My.Application.Info.Title)
            Return True

        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' An entry whose queried status is Faturado, with neither electronic flag set, stops invoicing
    ''' and opens Relatorio(0). With an NF-e or NFS-e flag it passes here and is left to
    ''' X_Nota_Eletronica_Faturada. Because And does not short-circuit, the status is queried even
    ''' when a flag is set.
    ''' </summary>
    Private Function X_Nota_Faturada(ByRef X_NFe As Boolean, ByRef X_NFSe As Boolean) As Boolean
        'Função que Valida se Documento já Esta Faturado e Habilita Botões de Impressão
        If ConsultarStatusLancamentoDocumento() = Utilitarios.Enums.Faturamento.EStatusLancamento.Faturado And Not X_NFe And Not X_NFSe Then
            MsgBox("Atenção!. O Documento Atual já se Encontra Faturado.",
                    vbInformation + vbOKOnly, My.Application.Info.Title)
            Relatorio(0)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' True for an invoiced entry only when X_NFe is set, which is the case X_Nota_Faturada lets
    ''' through. It shows no message.
    ''' </summary>
    Private Function X_Nota_Eletronica_Faturada(ByRef X_NFe As Boolean) As Boolean
        'Função que Valida se Nota Eletrônica está Faturada Habilita Botões de Impressão
        Return ConsultarStatusLancamentoDocumento() = Utilitarios.Enums.Faturamento.EStatusLancamento.Faturado And X_NFe
    End Function

    ''' <summary>
    ''' A zero or negative total stops invoicing. CDbl throws on empty or non-numeric text, and this
    ''' function does not catch it.
    ''' </summary>
    Private Function X_Documento_Sem_Valor() As Boolean
        'Função que valida se o documento nao possui valores
        If CDbl(ed_vlTotalNf.Text) <= 0 Then
            MsgBox("Documento sem Valor para Faturamento.",
                    vbExclamation + vbOKOnly, My.Application.Info.Title)
            Return True

        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Passes the fixed document type "NFV" with the entry, company and branch codes, and returns
    ''' the answer unchanged.
    ''' </summary>
    Private Function X_Documento_Faturado_Sefaz() As Boolean
        'Função que valida se o documento é autorizado porém não foi processado pela SEFAZ
        Return IsDocumentoFaturadoSefaz("NFV", lbl_Cod.Text, Codigo_Empresa, ed_Filial.Text)
    End Function

    ''' <summary>
    ''' Checked only when both the client and the payment method are numeric. A False from
    ''' Get_Cliente_Bloqueado marks the client as blocked: the error icon goes on txt_Cliente and
    ''' True is returned. Every other path clears that icon, so an earlier block message disappears
    ''' once the data changes.
    ''' </summary>
    Private Function X_Faturamento_Bloqueado_Para_Cliente() As Boolean
        'Função que valida se o documento não está bloqueado para faturamento.
        If IsNumeric(txt_Cliente.Text) And IsNumeric(txt_FrPagto.Text) Then
            If Not Get_Cliente_Bloqueado(Me, txt_FrPagto.Text, txt_Cliente.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Faturamento Bloqueado para esse Cliente nas Vendas a Prazo.")
                Return True
            End If
        End If
        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente)
        Return False
    End Function

    ''' <summary>
    ''' True while any control still carries an ErrorProvider message; Seta_Foco_Erro then moves
    ''' focus so the user can fix it.
    ''' </summary>
    Private Function X_Campos_Nao_Validados() As Boolean
        'Função que valida campos não validados pelo usuário
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return True

        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' True when Busca_CFOP_Lancamento reports False for the entry's item rows, which the caller
    ''' treats as a missing CFOP.
    ''' </summary>
    Private Function X_Material_Sem_CFOP() As Boolean
        'Função que valida se todos os itens do pedido possuem CFOP cadastradas
        Atualizar_Menu_Status("Aguarde... Verificando CFOP's.")
        Return Not Busca_CFOP_Lancamento("TBL_NOTAS_FATURAMENTO_ITENS", "CD_LANCAMENTO = " & CLng(lbl_Cod.Text))
    End Function

    ''' <summary>
    ''' Quantities are summed per material, lot, warehouse and flag combination. For example, item
    ''' lines of 3 and 2 units of one material in the same lot and warehouse are checked as a single
    ''' request for 5. A null lot or warehouse is read as 0.
    ''' </summary>
    Private Function X_Produto_Tem_Estoque() As Boolean
        'Função que verifica se todos os itens tem o estoque disponível para faturar
        Dim TbMaterial_Item As ADODB.Recordset
        Dim Sql As String

        Atualizar_Menu_Status("Aguarde... Verificando Estoque.")

        TbMaterial_Item = New ADODB.Recordset
        With TbMaterial_Item
            .ActiveConnection = CnBanco
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Sql = "SELECT SUM(NR_QUANTIDADE) AS NR_QUANTIDADE, CD_CME, CD_MATERIAL, ISNULL(CD_LOTE, 0) AS CD_LOTE, ISNULL(CD_ALMOXARIFADO, 0) AS CD_ALMOXARIFADO, X_VENDA_ORDEM, X_EXPORTACAO, X_MOVIMENTA_LIMITE_CREDITO FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = " & CLng(lbl_Cod.Text) & " GROUP BY CD_CME, CD_MATERIAL, CD_LOTE, CD_ALMOXARIFADO, X_VENDA_ORDEM, X_EXPORTACAO, X_MOVIMENTA_LIMITE_CREDITO"

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ,
                            TbMaterial_Item,
                            Sql)
            Sql = String.Empty
            ' An entry with no item rows returns True without any stock check.
            If .RecordCount > 0 Then

                Do Until .EOF
                    ' Stock is checked against the branch in ed_Filial. The first group that
                    ' Verifica_Estoque_Material refuses closes the recordset and returns False,
                    ' while the groups before it already have their last sale date and MD5
                    ' written.
                    If Not Verifica_Estoque_Material(CLng(.Fields("CD_CME").Value), CLng(.Fields("CD_MATERIAL").Value), CLng(ed_Filial.Text), .Fields("NR_QUANTIDADE").Value,
                                                      .Fields("CD_LOTE").Value, .Fields("CD_ALMOXARIFADO").Value, True) Then
                        .Close()
                        TbMaterial_Item = Nothing
                        Return False
                    End If

                    ' These flags are only ever raised here (the credit-movement flag only
                    ' lowered) and never reset, so one item with the setting decides it for the
                    ' whole document. Their starting values are set outside this function.
                    If .Fields("X_VENDA_ORDEM").Value = True Then X_Venda_Ordem_Documento_Fatura = True
                    If .Fields("X_MOVIMENTA_LIMITE_CREDITO").Value = False Then X_Movimenta_Limite_Credito_Documento_Fatura = False
                    If .Fields("X_EXPORTACAO").Value = True Then X_Exportacao_Documento_Fatura = True

                    Atualizar_Menu_Status("Aguarde... Atualizando Data Última Venda.")
                    ' The emission date goes into the SQL as six-digit yyMMdd text; CDate throws
                    ' if txt_DtEmissao does not hold a date.
                    CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS SET DT_ULTIMA_VENDA = '" & Format(CDate(txt_DtEmissao.Text), "yyMMdd") & "' WHERE CD_MATERIAL = " & .Fields("CD_MATERIAL").Value)

                    'Grava MD5
                    GravarMD5(String.Format("CD_MATERIAL = {0}", TbMaterial_Item.Fields("CD_MATERIAL").Value), "TBL_MATERIAIS")

                    .MoveNext()
                Loop
            End If
        End With
        TbMaterial_Item.Close()
        TbMaterial_Item = Nothing
        Return True
    End Function

    ''' <summary>
    ''' True only when the entry has no export rows and the user answers No. No is the default
    ''' button, so pressing Enter stops invoicing.
    ''' </summary>
    Private Function X_Falta_Dados_Exportacao_Alerta() As Boolean
        'Função que verifica se falta dados na parte de exportacao para serem preenchidos
        Atualizar_Menu_Status("Aguarde... Verificando Dados de Exportação.")
        If Busca_Count("TBL_NOTAS_FATURAMENTO_EXPORTACAO", "CD_LANCAMENTO = " & CLng(lbl_Cod.Text)) <= 0 Then
            If MsgBox("Atenção!!!" & " Os Dados Sobre a Exportação" &
                      " não Foram Informados!." & vbNewLine & vbNewLine &
                      "Confirma Continuar Emissão da Nota?", vbDefaultButton2 + vbExclamation + vbYesNo,
                      My.Application.Info.Title) = vbNo Then
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Informational only: tells which documents the wallet in txt_Carteira requires. The
    ''' boleto-plus-duplicata case is tested first, so when both flags are set one combined message
    ''' appears. Nothing is shown when X_Faturar_Automaticamente is set or when the wallet is not
    ''' found.
    ''' </summary>
    Private Sub Verificar_Impressao_Boleto_Duplicata()
        Dim Tb As ADODB.Recordset
        Dim Sql As String

        Atualizar_Menu_Status("Aguarde... Verificando se Carteira Imprime Duplicata/Boleto.")

        Tb = New ADODB.Recordset
        With Tb
            .ActiveConnection = CnBanco
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            Sql = "SELECT X_IMPRIME_BOLETO, X_DUPLICATA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & CLng(Me.txt_Carteira.Text)
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ,
                            Tb, Sql)
            Sql = String.Empty
            If .RecordCount > 0 Then
                If Not X_Faturar_Automaticamente Then
                    If .Fields("X_IMPRIME_BOLETO").Value = True And .Fields("X_DUPLICATA").Value = True Then
                        MsgBox("Atenção! Para a Carteira Atual deve ser Gerado Boleto e Duplicata!", vbInformation + vbOKOnly, My.Application.Info.Title)
                    ElseIf .Fields("X_IMPRIME_BOLETO").Value = True Then
                        MsgBox("Atenção! Para a Carteira Atual deve ser Gerado Boleto!", vbInformation + vbOKOnly, My.Application.Info.Title)
                    ElseIf .Fields("X_DUPLICATA").Value = True Then
                        MsgBox("Atenção! Para a Carteira Atual deve ser Gerado Duplicata!", vbInformation + vbOKOnly, My.Application.Info.Title)
                    End If
                End If
            End If
        End With
        Tb.Close()
        Tb = Nothing
    End Sub

    ''' <summary>
    ''' Runs only when there is no authorized electronic note. The order setting and then the quote
    ''' setting overwrite X_Exibir_Pendecia_Financeira, so an entry with both codes follows the
    ''' quote setting; with neither code, the field keeps its earlier value. Returns True (stop)
    ''' only when the client has pending titles and credit is not authorized.
    ''' </summary>
    Private Function Finalizar_Por_Pendencia_Financeira(ByRef X_NFe As Boolean, ByRef X_NFSe As Boolean) As Boolean
        Atualizar_Menu_Status("Aguarde... Verificando pendências financeiras.")
        'Se nao tiver nota fiscal eletronica autorizada, prossegue com a validacao normal
        If Not X_NFe And Not X_NFSe Then
            If IsNumeric(TbNotaFaturamento.Fields("CD_PEDIDO").Value) Then X_Exibir_Pendecia_Financeira = X_Validar_Pendencia_Financeira_Pedido_Importado
            If IsNumeric(TbNotaFaturamento.Fields("CD_ORCAMENTO").Value) Then X_Exibir_Pendecia_Financeira = X_Validar_Pendencia_Financeira_Orcamento_Importado

            If X_Exibir_Pendecia_Financeira Then
                If X_Cliente_Tem_Pendencia_Financeira() Then
                    Return IIf(Not Autorizar_Credito_Venda(), True, False)
                End If
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' The lowering for a document that moves no credit limit comes first. Each numeric origin code
    ''' then overwrites X_Validar_Limite_Credito with its own setting, with the service order last,
    ''' so the service order decides when several codes are present. Returns True (stop) when the
    ''' limit is exceeded and the sale is not authorized.
    ''' </summary>
    Private Function Finalizar_Por_Passar_Limite_Credito(ByRef X_NFe As Boolean, ByRef X_NFSe As Boolean) As Boolean
        Atualizar_Menu_Status("Aguarde... Verificando limite de crédito.")
        'Se nao tiver nota fiscal eletronica autorizada, prossegue com a validacao normal
        If Not X_NFe And Not X_NFSe Then
            'Se o documento faturado nao movimenta limite de credito, nao valida o limite de credito
            If Not X_Movimenta_Limite_Credito_Documento_Fatura Then X_Validar_Limite_Credito = False

            If IsNumeric(TbNotaFaturamento.Fields("CD_PEDIDO").Value) Then X_Validar_Limite_Credito = X_Validar_Credito_Pedido_Importado
            If IsNumeric(TbNotaFaturamento.Fields("CD_ORCAMENTO").Value) Then X_Validar_Limite_Credito = X_Validar_Credito_Orcamento_Importado
            If IsNumeric(TbNotaFaturamento.Fields("CD_ORDEM_SERVICO").Value) Then X_Validar_Limite_Credito = X_Validar_Credito_Ordem_Servico_Importado

            If X_Validar_Limite_Credito Then
                If Not X_Tem_Limite_Credito() Then
                    Return IIf(Not Autorizar_Credito_Venda(), True, False)
                End If
            End If
        End If

        Return False
    End Function

    Private Function X_Cliente_Tem_Pendencia_Financeira() As Boolean
        ' Looks for the client's receivables with a balance above zero, ordered by due date, under
        ' the current payment method.
        If Get_Pendencias_Cliente(txt_FrPagto.Text, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", txt_Cliente.Text, "CD_CLIENTE = " & CLng(txt_Cliente.Text) & " AND VL_SALDO > 0", True, True) Then
            Return True
        End If
        Return False
    End Function

    Private Function X_Tem_Limite_Credito() As Boolean
        ' Passes the entry total, payment method, client and entry code with the faturamento
        ' origin. A True result means the limit allows the sale.
        Return Verifica_Limite_Credito(True, txt_FrPagto.Text, txt_Cliente.Text, ed_vlTotalNf.Text, "TBL_NOTAS_FATURAMENTO", Entities.Faturamento.OrigemPagamento.Faturamento, lbl_Cod.Text)
    End Function

    Private Function Autorizar_Credito_Venda() As Boolean
        ' A No answer returns False at once. On Yes, frm_Chamou names this form for the
        ' authorization dialog, and the result is whatever X_Autorizou_Credito holds when
        ' Centra_Pesquisa_Sem_Maximizar returns.
        If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then

            frm_Chamou = Me.Name

            Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

            Return X_Autorizou_Credito
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' True when the series in txt_SerieNF is active. An inactive series gets the error icon and a
    ''' message, and False is returned.
    ''' </summary>
    Private Function X_Confirmar_Faturar_Lancamento(ByRef X_Reprocessar_Faturamento As Boolean)
        'Verifica se a Serie esta Inativa
        If Not Valida_Serie_Inativa(txt_SerieNF.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Série Inativa, selecione outra.")

            MsgBox("Não é Possível Faturar pois a série selecionada esta inativa!", vbOKOnly + vbExclamation, My.Application.Info.Title)

            Return False
        End If
        Return True
    End Function

    Private Function Numero_Parcelas_Geradas() As Integer
        ' Counts the installment rows stored for the entry.
        Return CInt(Busca_Count("TBL_NOTAS_FATURAMENTO_PARCELAS", "CD_LANCAMENTO = " & CLng(lbl_Cod.Text)))
    End Function

    ''' <summary>
    ''' The local _statusLancamento hides the form field of the same name, so this method works from
    ''' a fresh status query. Pending and cancelled entries first get their invoice document from
    ''' Obter_Documento_NotaFiscal; a failure there returns False before any status change. Then the
    ''' pending or cancelled path updates the status. Any other status returns True with nothing
    ''' done.
    ''' </summary>
    Private Function Faturar_Lancamento(ByRef X_Reprocessar_Faturamento As Boolean, ByRef X_NotaFiscal As Boolean, ByRef X_NFe As Boolean) As Boolean
        Atualizar_Menu_Status("Aguarde... Faturando Documento.")

        Dim _statusLancamento = ConsultarStatusLancamentoDocumento()

        If _statusLancamento = Utilitarios.Enums.Faturamento.EStatusLancamento.Pendente Or _statusLancamento = Utilitarios.Enums.Faturamento.EStatusLancamento.Cancelado Then

            '## Faturando documento
            If Not Obter_Documento_NotaFiscal(X_NotaFiscal, X_Reprocessar_Faturamento, X_NFe) Then
                Return False
            End If
        End If

        If _statusLancamento = Utilitarios.Enums.Faturamento.EStatusLancamento.Pendente Then
            '## Atualizando o status do documento para Faturado
            Faturar_Lancamento_Pendente(X_Reprocessar_Faturamento)
        End If

        If _statusLancamento = Utilitarios.Enums.Faturamento.EStatusLancamento.Cancelado Then
            '## Atualizando o status do documento para Faturado
            Faturar_Lancamento_Cancelado()
        End If

        '## Documento faturado com sucesso
        Return True
    End Function
End Class
