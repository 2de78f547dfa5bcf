' Turns a saved service order into an orçamento-DAV inside one database transaction. It first
' validates the form fields and the customer's block, and refuses if a quote already points at
' this order or the order's status is grouped. It then copies the order header into TBL_ORCAMENTOS
' and copies product lines and/or service lines, chosen by the export mode of the attendance type.
' Product lines take nature and tax rates from the tax grid for the customer's state, and service
' lines take ISS rates; a grouped mode builds service rows one at a time with cost data. After
' volume and stock calculation it commits, copies payments, applies tax rules and reform totals to
' the new quote, then reloads this order and opens the quote screen.
Imports Microsoft.VisualBasic.CompilerServices
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.OrdemServico
Imports Mivorio.Empresarial.IntegracaoDeskManager
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Faturamento

Partial Public Class frm_Ordem_Servico
    Inherits System.Windows.Forms.Form


#Region "-- Rotina do Botão de Gerar DAV --"

    ''' <summary>
    ''' Early exits before Transacao_Iniciar write nothing. From that call until
    ''' Transacao_Finalizar, every insert and update runs inside one transaction. That transaction
    ''' is cancelled when stock calculation fails or when an exception reaches the Catch. The
    ''' payment copy, tax rules, reform totals and screen switch run after the commit, outside it.
    ''' </summary>
    Private Sub Gera_Orcamento_Dav()
        Try
            ' Export mode read from the attendance type. It stays 0 when no numeric attendance
            ' type is set, and 0 copies both products and services without extra prompts.
            Dim Ind_Tipo_Orcamento As Long = 0

            ' A numeric code label means a saved order is loaded. Without one there is nothing to
            ' copy, so the routine returns silently.
            If Not (IsNumeric(lbl_Cod.Text)) Then Exit Sub

            ' The situation blocks generation only when a numeric situation code is set and
            ' sitPermiteGerarOrcamento is False; an empty situation field passes.
            If Microsoft.VisualBasic.IsNumeric(txt_Status_Situacao.Text) AndAlso sitPermiteGerarOrcamento = False Then
                MsgBox("Situação Atual do Orçamento não Permite Gerar Orçamentol!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' The vendor and customer checks do not exit on their own. Each only marks its field
            ' through Provider_Erro, and the single error-provider check below decides, so several
            ' missing fields are reported together.
            If Microsoft.VisualBasic.IsNumeric(txt_Vendedor.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Para Gerar Orçamento o Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If IsNumeric(txt_Cliente.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Para Gerar Orçamento o Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The block check runs only when both customer and payment form are numeric. A False
            ' result from Get_Cliente_Bloqueado marks the customer field; otherwise the field's
            ' message is set to empty. The non-numeric mark above is never cleared here, because
            ' this branch needs a numeric customer.
            If IsNumeric(txt_Cliente.Text) And IsNumeric(txt_FrPagto.Text) Then
                If Get_Cliente_Bloqueado(Me, txt_FrPagto.Text, txt_Cliente.Text) = False Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Ordem de Serviço Bloqueado para esse Cliente nas Vendas a Prazo.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Any error still shown on the form stops the routine here, and Seta_Foco_Erro moves
            ' focus to a marked control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' A client-side cursor makes RecordCount an exact count, which the duplicate check
            ' below relies on.
            Dim ADODB_Orc As New ADODB.Recordset
            Dim SQL As String = ""

            ' DoEvents after each status text lets the label repaint during the long run of
            ' queries. It also lets other queued window messages be processed partway through the
            ' routine.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            System.Windows.Forms.Application.DoEvents()


            With ADODB_Orc
                .ActiveConnection = CnBanco

                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

            End With

            ' A quote is tied to its order through CD_ORDEM_SERVICO. Any matching row means this
            ' order was already converted, so the existing quote number is shown and nothing new
            ' is created.
            SQL = "SELECT CD_ORCAMENTO FROM DBO.TBL_ORCAMENTOS WHERE CD_ORDEM_SERVICO = " & CLng(txt_Codigo.Text)
            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, ADODB_Orc, SQL)
            SQL = String.Empty

            If ADODB_Orc.RecordCount > 0 Then
                MsgBox("Atenção Orçamento-Dav já gerado com esse pedido!" & vbNewLine & "Código do Lançamento do Orçamento: " & ADODB_Orc.Fields("CD_ORCAMENTO").Value, vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ADODB_Orc.Close()
            ADODB_Orc = Nothing

            frm_Principal.st_Status.Text = "Aguarde... Buscando Status de Agrupamento."
            System.Windows.Forms.Application.DoEvents()


            Dim X_Agrupamento As String = String.Empty

            ' X_AGRUPAMENTO of the order's status is read as text. Empty means no flag. Otherwise
            ' CBool converts it, so "True" or a nonzero number such as "1" marks the order as
            ' grouped into another document, and conversion stops.
            If Microsoft.VisualBasic.IsNumeric(ed_Status.Text) = True Then
                X_Agrupamento = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "X_AGRUPAMENTO", "TBL_STATUS", "CD_STATUS = " & CLng(ed_Status.Text))
            End If

            If Trim(X_Agrupamento) <> "" Then
                If CBool(X_Agrupamento) = True Then
                    MsgBox("Ordem de Serviço Agrupada em outro Lançamento. Impossível Gerar Orçamento/DAV!", vbExclamation, My.Application.Info.Title)
                    Call Loading_Fim()
                    Exit Sub
                End If
            End If

            ' The question defaults to No (DefaultButton2), so pressing Enter cancels the
            ' generation.
            If MsgBox("Confirma Geração para Orçamento-Dav do pedido atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            Call Loading_Inicia()

            ' The transaction opens only after the user confirms; if it cannot be opened, nothing
            ' has been written yet.
            If Transacao_Iniciar(Me) = False Then Exit Sub

            Dim Cd_Status_Padrao As String = ""
            Dim ds_Dataset As New DataSet

            ' The initial quote status comes from the quote settings. When there is no settings
            ' row or the value is not numeric, "1" is used; for example, a blank CD_STATUS_PADRAO
            ' puts 1 into the header INSERT.
            ds_Dataset = Get_Configuracoes_Orcamentos()

            If ds_Dataset.Tables.Count > 0 Then
                If ds_Dataset.Tables(0).Rows.Count > 0 Then
                    Cd_Status_Padrao = ds_Dataset.Tables(0).Rows(0).Item("CD_STATUS_PADRAO").ToString
                End If
            End If

            If Microsoft.VisualBasic.IsNumeric(Cd_Status_Padrao) = False Then
                Cd_Status_Padrao = "1"
            End If

            ' NR_FORMA_EXPORTACAO_ORCAMENTO picks which lines are copied: 0 copies products and
            ' services; 1 products only; 2 services only; 3 both, asking before products; 4 both,
            ' asking before services; 5 only builds grouped service rows. Any other value copies
            ' just the header.
            If Microsoft.VisualBasic.IsNumeric(txt_Tipo_Atendimento.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando Tipo Exportação Orçamento."
                System.Windows.Forms.Application.DoEvents()

                Ind_Tipo_Orcamento = CLng(Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "NR_FORMA_EXPORTACAO_ORCAMENTO", "TBL_TIPO_ATENDIMENTO", "CD_TIPO_ATENDIMENTO = " & txt_Tipo_Atendimento.Text))
            End If

            Dim Cd_OrcamentoGerado As Long

            frm_Principal.st_Status.Text = "Aguarde Cabeçalho Gerando Dav."
            System.Windows.Forms.Application.DoEvents()

            ' Copies the header with INSERT ... SELECT from SEL_ORDEM_SERVICO, pairing values with
            ' the column list by position. A column added to one list must go to the same place in
            ' the other. Freight is fixed to 1, the taxes text to 'Inclusos' and validity to '10
            ' Dias'. The internal note becomes DS_CABECALHO and DS_CLIENTE becomes
            ' DS_ENTIDADE_DIGITADA. Emission and delivery both get the login server date as
            ' yyMMdd, and CD_ORDEM goes to CD_ORDEM_SERVICO, which the duplicate check reads.
            CnBanco.Execute("INSERT INTO dbo.TBL_ORCAMENTOS(CD_EMPRESA, CD_FILIAL, " & _
                            "    CD_STATUS, " & _
                            "             CD_ENTIDADE, CD_FORMA_PAGAMENTO, CD_CARTEIRA, CD_FRETE, CD_STATUS_SITUACAO, CD_VENDEDOR, CD_USUARIO, CD_USUARIOAT, DS_IMPOSTOS, DS_CABECALHO,   DS_OBS,  DS_VALIDADE, DT_CADASTRO, DT_ATUALIZACAO,      DT_EMISSAO,                                           DT_ENTREGA,                                      VL_DESCONTO, VL_TOTAL, NR_ITENS, DS_ENTIDADE_DIGITADA, CD_ORDEM_SERVICO, CD_TABELA_PRECO, CD_MOEDA, VL_COTACAO) " & _
                            "SELECT" & _
                            "						    CD_EMPRESA, CD_FILIAL, " & _
                             Cd_Status_Padrao & ", " & _
                            " CD_CLIENTE,  CD_FORMA_PAGAMENTO, CD_CARTEIRA, 1,        CD_STATUS_SITUACAO, CD_VENDEDOR, CD_USUARIO, CD_USUARIOAT, 'Inclusos',  DS_OBS_INTERNA, DS_OBS, '10 Dias',    GETDATE(),   GETDATE(),      '" & Format(CDate(Dt_Servidor_Login), "yyMMdd") & "', '" & Format(CDate(Dt_Servidor_Login), "yyMMdd") & "', VL_DESCONTO, VL_TOTAL, NR_ITENS, DS_CLIENTE,           CD_ORDEM,         CD_TABELA_PRECO, CD_MOEDA, VL_COTACAO " & _
                            "FROM dbo.SEL_ORDEM_SERVICO " & _
                            "WHERE CD_ORDEM = " & lbl_Cod.Text)

            frm_Principal.st_Status.Text = "Aguarde... Gerando Código Orçamento"
            System.Windows.Forms.Application.DoEvents()

            ' Busca_Identity is called right after the header insert, before any other insert, to
            ' get the new quote number. Every line, service and later step keys on that number.
            Cd_OrcamentoGerado = CLng(Busca_Identity("DBO.TBL_ORCAMENTOS"))
            Call GravarMD5(String.Format("CD_ORCAMENTO = {0}", Cd_OrcamentoGerado), "TBL_ORCAMENTOS")

            ' Hold the nature and tax rates of the current product line. The rates start as the
            ' text "0" and are reset for each line.
            Dim Cd_Natureza As String = String.Empty
            Dim Ds_Natureza As String = String.Empty
            Dim X_Reducao_Calculo_Dav As String = "0"
            Dim X_Aliquota_ICMS As String = "0"

            Dim X_Aliquota_Margem_ST As String = "0"
            Dim X_Reducao_ICMS_ST As String = "0"

            Dim Dataset_Grade As DataSet
            ' The customer's state is read once and reused for every product's tax-grid lookup.
            Dim Cd_UF As String = CStr(Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "DS_UF", "DBO.SEL_CLIENTES", "CD_ENTIDADE = " & txt_Cliente.Text))

            ' First pass, products, for modes 0, 1, 3 and 4.
            Select Case Ind_Tipo_Orcamento
                Case 0, 1, 3, 4

                    Dim Salva_Dav As Boolean = True

                    ' Only mode 3 asks here. Answering No skips products, but the services pass
                    ' below still runs for mode 3 without asking.
                    If Ind_Tipo_Orcamento = 3 Then

                        If MsgBox("Confirma Geração dos Produtos?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                            Salva_Dav = False
                        End If
                    End If

                    If Salva_Dav = True Then
                        frm_Principal.st_Status.Text = "Aguarde... Iniciando Pesquisa Itens"
                        System.Windows.Forms.Application.DoEvents()

                        Dim adodbConsulta As New ADODB.Recordset

                        With adodbConsulta
                            .ActiveConnection = CnBanco

                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        End With

                        SQL = "SELECT * FROM DBO.SEL_ORDEM_SERVICO_ITENS WHERE CD_ORDEM = " & lbl_Cod.Text
                        ' A read-only recordset drives the loop. Each line is written by an INSERT
                        ' ... SELECT from the same view, filtered by order and item, so columns
                        ' not computed here are copied straight from the order line.
                        adodbConsulta.Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                        SQL = String.Empty

                        ' Each iteration handles one order line: reset rates, resolve nature and
                        ' taxes, insert, then move on.
                        Do While adodbConsulta.EOF = False
                            X_Reducao_Calculo_Dav = "0"
                            X_Aliquota_ICMS = "0"

                            X_Aliquota_Margem_ST = "0"
                            X_Reducao_ICMS_ST = "0"
                            ' Al_PIS and Al_COFINS are shared variables, not locals. Resetting
                            ' them per line keeps one product's rates from leaking into the next.
                            Al_PIS = "0"
                            Al_COFINS = "0"

                            ' Busca_Natureza gives the material's default nature. The tax grid
                            ' replaces it only when it supplies a numeric CD_CME_SAIDA.
                            Call Busca_Natureza(adodbConsulta.Fields("CD_MATERIAL").Value, Cd_Natureza, Ds_Natureza)

                            ' With a grid row, reduction comes from the grid when above 0, else
                            ' from Validar_Reducao. ICMS, ST margin and ST rate are copied from
                            ' the grid as they are. PIS and COFINS are taken only when above 0,
                            ' otherwise the reset "0" stays. For example, AL_PIS 1.65 with
                            ' AL_COFINS 0 gives PIS 1.65 and COFINS 0.
                            Dataset_Grade = Get_Grade_Tributaria(Me, "", txt_Cliente.Text, adodbConsulta.Fields("CD_MATERIAL").Value, Cd_UF, False, 0, 0)

                            If Dataset_Grade.Tables.Count > 0 Then
                                If Dataset_Grade.Tables(0).Rows.Count > 0 Then

                                    If IsNumeric(Dataset_Grade.Tables(0).Rows(0).Item("CD_CME_SAIDA").ToString) = True Then
                                        Cd_Natureza = Dataset_Grade.Tables(0).Rows(0).Item("CD_CME_SAIDA").ToString
                                        Ds_Natureza = Dataset_Grade.Tables(0).Rows(0).Item("DS_CME_SAIDA").ToString
                                    End If

                                    If CDbl(Dataset_Grade.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMS").ToString) > 0 Then
                                        X_Reducao_Calculo_Dav = Dataset_Grade.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMS").ToString
                                    Else
                                        X_Reducao_Calculo_Dav = Validar_Reducao(Me, CStr(adodbConsulta.Fields("CD_MATERIAL").Value), X_Reducao_Calculo_Dav)
                                    End If
                                    X_Aliquota_Margem_ST = Dataset_Grade.Tables(0).Rows(0).Item("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString
                                    X_Aliquota_ICMS = Dataset_Grade.Tables(0).Rows(0).Item("AL_ICMS").ToString
                                    X_Reducao_ICMS_ST = Dataset_Grade.Tables(0).Rows(0).Item("AL_ICMS_SUBST").ToString

                                    If CDbl(Dataset_Grade.Tables(0).Rows(0).Item("AL_PIS").ToString) > 0 Then
                                        Al_PIS = Dataset_Grade.Tables(0).Rows(0).Item("AL_PIS").ToString
                                    End If

                                    If CDbl(Dataset_Grade.Tables(0).Rows(0).Item("AL_COFINS").ToString) > 0 Then
                                        Al_COFINS = Dataset_Grade.Tables(0).Rows(0).Item("AL_COFINS").ToString
                                    End If

                                Else
                                    ' With no grid row, or no grid table at all, ICMS comes from
                                    ' Get_Aliquota_ICMS and reduction from Validar_Reducao. ST
                                    ' margin, ST rate, PIS and COFINS stay 0; the Else below does
                                    ' the same.
                                    X_Aliquota_ICMS = Get_Aliquota_ICMS(adodbConsulta.Fields("CD_MATERIAL").Value, X_Aliquota_ICMS)
                                    X_Reducao_Calculo_Dav = Validar_Reducao(Me, CStr(adodbConsulta.Fields("CD_MATERIAL").Value), X_Reducao_Calculo_Dav)
                                End If
                            Else
                                X_Aliquota_ICMS = Get_Aliquota_ICMS(adodbConsulta.Fields("CD_MATERIAL").Value, X_Aliquota_ICMS)
                                X_Reducao_Calculo_Dav = Validar_Reducao(Me, CStr(adodbConsulta.Fields("CD_MATERIAL").Value), X_Reducao_Calculo_Dav)
                            End If

                            frm_Principal.st_Status.Text = "Aguarde... Gravando Produtos."
                            System.Windows.Forms.Application.DoEvents()

                            ' The IPI rate is read per material from SEL_MATERIAIS, separately
                            ' from the tax grid.
                            Dim AL_IPI = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "AL_IPI", "SEL_MATERIAIS", $"CD_MATERIAL = {adodbConsulta.Fields("CD_MATERIAL").Value}")

                            ' The IBS/CBS classification is looked up from the final nature code,
                            ' so it must follow the grid step that may replace Cd_Natureza. When
                            ' it is Nothing, the null-conditional passes Nothing to FormatarTexto
                            ' for both columns.
                            Dim classificacaoTributaria = ObterClassificacaoTributaria(Cd_Natureza)

                            ' Rates are spliced in as literals. CDbl followed by string
                            ' concatenation formats by the current culture, and Replace turns a
                            ' decimal comma into the dot SQL needs, so 12.5 written as "12,5"
                            ' becomes 12.5. Single quotes in the nature description are doubled.
                            ' With X_Tecnico_Vendedor set, the line's technician value is placed
                            ' in ISNULL with the form's vendor as fallback; otherwise the form's
                            ' vendor is used.
                            CnBanco.Execute("INSERT INTO dbo.TBL_ORCAMENTOS_ITENS(CD_ORCAMENTO,               CD_ITEM,  CD_MATERIAL, CD_VENDEDOR,                                                                                                                                   CD_CME,          DS_CME,           CD_USUARIO, CD_USUARIOAT, DS_MATERIAL, DS_UNIDADE, DT_CADASTRO, DT_ATUALIZACAO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_DESCONTO, PR_DESCONTO, AL_ICMS,                                        AL_PIS,                                   AL_COFINS,                                   AL_ICMS_SUBST,                                     AL_MARGEM_SUBST,                                     PR_REDUCAO,                                        DS_OBS, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, CD_LOTE, CD_ALMOXARIFADO, NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, NR_LARGURA, NR_LARGURA_ITEM, NR_QUANTIDADE_METRAGEM, NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE, AL_IPI,                                 CD_CST_IBS_CBS,                                            CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS)" &
                                            "SELECT" &
                                            "							      " & Cd_OrcamentoGerado & ", CD_ITEM,  CD_MATERIAL, " & IIf(X_Tecnico_Vendedor, $"ISNULL({adodbConsulta.Fields("CD_TECNICO").Value}, {CLng(txt_Vendedor.Text)})", CLng(txt_Vendedor.Text)) & ", " & Cd_Natureza & ", '" & Replace(Ds_Natureza, "'", "''") & "', CD_USUARIO, CD_USUARIOAT, DS_MATERIAL, DS_UNIDADE, DT_CADASTRO, DT_ATUALIZACAO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_DESCONTO, PR_DESCONTO, " & Replace(CDbl(X_Aliquota_ICMS), ",", ".") & ", " & Replace(CDbl(Al_PIS), ",", ".") & " , " & Replace(CDbl(Al_COFINS), ",", ".") & " , " & Replace(CDbl(X_Reducao_ICMS_ST), ",", ".") & ", " & Replace(CDbl(X_Aliquota_Margem_ST), ",", ".") & ", " & Replace(CDbl(X_Reducao_Calculo_Dav), ",", ".") & ", DS_OBS, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, CD_LOTE, CD_ALMOXARIFADO, NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, NR_LARGURA, NR_LARGURA_ITEM, NR_QUANTIDADE_METRAGEM, NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE, " & Replace(CDbl(AL_IPI), ",", ".") & ", " & FormatarTexto(classificacaoTributaria?.CodigoCstIbsCbs) & ", " & FormatarTexto(classificacaoTributaria?.CodigoClassificacaoTributaria) & " " &
                                            "FROM dbo.SEL_ORDEM_SERVICO_ITENS " &
                                            "WHERE CD_ORDEM = " & lbl_Cod.Text &
                                            " AND CD_ITEM = " & adodbConsulta.Fields("CD_ITEM").Value)

                            ' Atualiza_Registro_D4 is called for every inserted line, with the new
                            ' quote number and that line's item number.
                            Call Atualiza_Registro_D4(Cd_OrcamentoGerado, adodbConsulta.Fields("CD_ITEM").Value, "ORCAMENTO_ITEM")

                            adodbConsulta.MoveNext()
                        Loop

                        Dim bl_PlacaKmObsOrcamento As String = String.Empty

                        ' This runs only inside the products branch, so the
                        ' BuscarPlacaKmOrdemServico text reaches the quote note only when products
                        ' were generated.
                        If utilizaPlacaKmObsOS = True Then
                            bl_PlacaKmObsOrcamento = Replace(BuscarPlacaKmOrdemServico(lbl_Cod.Text), "'", "''")

                            ' An empty or null note becomes the text. A note equal to ' - Ordem de
                            ' Serviço Nr. ' has that phrase removed and the text appended; LIKE
                            ' without wildcards matches only that exact text. Any other note gets
                            ' CHAR(13)+CHAR(10) and the text appended. The same quote-escaped
                            ' value fills all three placeholders.
                            CnBanco.Execute(String.Format("UPDATE TBL_ORCAMENTOS SET DS_OBS = IIF(DS_OBS IS NULL OR DS_OBS = '', '{0}', IIF((DS_OBS LIKE ' - Ordem de Serviço Nr. '), REPLACE(DS_OBS, ' - Ordem de Serviço Nr. ', '') +'{1}', DS_OBS + CHAR(13)+CHAR(10) + '{2}') ) WHERE CD_ORCAMENTO = {3}", bl_PlacaKmObsOrcamento, bl_PlacaKmObsOrcamento, bl_PlacaKmObsOrcamento, Cd_OrcamentoGerado))

                            ' The header changed after the first GravarMD5, so it is called again
                            ' for the quote row.
                            Call GravarMD5(String.Format("CD_ORCAMENTO = {0}", Cd_OrcamentoGerado), "TBL_ORCAMENTOS")
                        End If

                        adodbConsulta.Close()
                        adodbConsulta = Nothing
                    End If
            End Select

            ' Second pass, services. Modes 0, 2, 3 and 4 copy the order's services; mode 5 builds
            ' grouped service rows.
            Select Case Ind_Tipo_Orcamento
                Case 0, 2, 3, 4
                    Dim Salva_Dav_Servico As Boolean = True

                    ' Only mode 4 asks here. Answering No leaves the quote with just the header
                    ' and any products copied above.
                    If Ind_Tipo_Orcamento = 4 Then
                        If MsgBox("Confirma Geração dos Serviços?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                            Salva_Dav_Servico = False
                        End If
                    End If

                    If Salva_Dav_Servico = True Then
                        frm_Principal.st_Status.Text = "Aguarde... Iniciando Pesquisa Serviços."
                        System.Windows.Forms.Application.DoEvents()

                        Dim ADODB_OS_Servico_Pesq As New ADODB.Recordset

                        With ADODB_OS_Servico_Pesq
                            .ActiveConnection = CnBanco

                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        End With

                        SQL = "SELECT * FROM DBO.SEL_ORDEM_SERVICO_SERVICOS WHERE CD_ORDEM = " & lbl_Cod.Text
                        ADODB_OS_Servico_Pesq.Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                        SQL = String.Empty

                        ' With no services the loop is skipped, but the recordset is still closed
                        ' below.
                        If ADODB_OS_Servico_Pesq.RecordCount > 0 Then
                            ' A TextBox on no form serves as the holder Get_Aliquota_ISS writes
                            ' into. It is created once, reused for every service, and not cleared
                            ' between them.
                            Dim Txt_Aliquota_Iss As New TextBox

                            Do While ADODB_OS_Servico_Pesq.EOF = False

                                ' ISS precedence: a branch rate from ObterAliquotaIssFilial above
                                ' 0 wins; otherwise Get_Aliquota_ISS fills the holder from the
                                ' service and the customer.
                                Dim valorAliquotaISSFilial = ObterAliquotaIssFilial(ADODB_OS_Servico_Pesq.Fields("CD_SERVICO").Value)
                                If valorAliquotaISSFilial > 0 Then
                                    Txt_Aliquota_Iss.Text = CStr(valorAliquotaISSFilial)
                                Else
                                    Call Get_Aliquota_ISS(Txt_Aliquota_Iss, ADODB_OS_Servico_Pesq.Fields("CD_SERVICO").Value, txt_Cliente.Text)
                                End If

                                Call Busca_Natureza(ADODB_OS_Servico_Pesq.Fields("CD_SERVICO").Value, Cd_Natureza, Ds_Natureza)

                                frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
                                System.Windows.Forms.Application.DoEvents()

                                ' Same INSERT ... SELECT pattern as products. The unit is fixed to
                                ' 'UN', empty ISS text becomes 0 and the decimal comma becomes a
                                ' dot. Here ISNULL wraps the view's CD_TECNICO column, so a null
                                ' technician falls back to the form's vendor inside SQL.
                                CnBanco.Execute("INSERT INTO dbo.TBL_ORCAMENTOS_SERVICOS(CD_ORCAMENTO,            CD_ITEM,      CD_CME,          DS_CME,          CD_VENDEDOR,                                                                                                  CD_SERVICO, CD_USUARIO, CD_USUARIOAT, DS_SERVICO,  DS_UNIDADE, DT_CADASTRO, DT_ATUALIZACAO,     AL_ISS,                                NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_OBS, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, VL_DESCONTO, PR_DESCONTO)" &
                                "SELECT" &
                                "							     " & Cd_OrcamentoGerado & ",  CD_ITEM,  " & Cd_Natureza & ",'" & Replace(Ds_Natureza, "'", "''") & "', " & IIf(X_Tecnico_Vendedor, "ISNULL(CD_TECNICO, " & CLng(txt_Vendedor.Text) & ")", CLng(txt_Vendedor.Text)) & ", CD_SERVICO, CD_USUARIO, CD_USUARIOAT, DS_SERVICO, 'UN',        DT_CADASTRO, DT_ATUALIZACAO, " & Replace(CDbl(If(Txt_Aliquota_Iss.Text = "", 0, Txt_Aliquota_Iss.Text)), ",", ".") & ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_OBS, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, VL_DESCONTO, PR_DESCONTO " &
                                "FROM dbo.SEL_ORDEM_SERVICO_SERVICOS " &
                                "WHERE CD_ORDEM = " & lbl_Cod.Text &
                                " AND CD_ITEM = " & ADODB_OS_Servico_Pesq.Fields("CD_ITEM").Value)

                                Call Atualiza_Registro_D4(Cd_OrcamentoGerado, ADODB_OS_Servico_Pesq.Fields("CD_ITEM").Value, "ORCAMENTO_SERVICO")

                                ADODB_OS_Servico_Pesq.MoveNext()
                            Loop
                        End If

                        ADODB_OS_Servico_Pesq.Close()
                        ADODB_OS_Servico_Pesq = Nothing
                    End If

                ' Mode 5 reads services from the grouped view and writes them one at a time
                ' through an updatable recordset. Items are numbered 1, 2, 3... in read order
                ' instead of reusing the order's item numbers.
                Case 5
                    Dim Cd_ItemServico As Long = 1
                    Dim Vl_Custo_Servico As String = 0

                    frm_Principal.st_Status.Text = "Aguarde... Iniciando Pesquisa Serviços."
                    System.Windows.Forms.Application.DoEvents()

                    Dim ADODB_Orcamento_Servico As New ADODB.Recordset
                    Dim ADODB_OS_Servico As New ADODB.Recordset

                    With ADODB_Orcamento_Servico
                        .ActiveConnection = CnBanco

                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    End With

                    With ADODB_OS_Servico
                        .ActiveConnection = CnBanco

                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    End With

                    ' X_ATUALIZA_CUSTO_MATERIA_PRIMA of the attendance type decides whether the
                    ' order items' raw-material costs are recalculated first. This must come
                    ' before the service loop, because the per-service cost below sums those
                    ' refreshed values.
                    Dim X_Atualiza_Custo As Boolean = CBool(Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "X_ATUALIZA_CUSTO_MATERIA_PRIMA", "TBL_TIPO_ATENDIMENTO", "CD_TIPO_ATENDIMENTO = " & txt_Tipo_Atendimento.Text))

                    With ADODB_OS_Servico
                        SQL = "SELECT * FROM DBO.SEL_ORDEM_SERVICO_ITENS_SERVICO_AGRUPADA WHERE CD_ORDEM = " & lbl_Cod.Text
                        .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                        SQL = String.Empty

                        If .RecordCount > 0 Then
                            If X_Atualiza_Custo = True Then
                                Dim ADODB_Custo_Item As New ADODB.Recordset

                                With ADODB_Custo_Item
                                    .ActiveConnection = CnBanco

                                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                                    SQL = "SELECT CD_ORDEM, CD_ITEM, CD_MATERIAL FROM DBO.TBL_ORDEM_SERVICO_ITENS WHERE CD_ORDEM = " & lbl_Cod.Text
                                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, ADODB_Custo_Item, SQL)
                                    SQL = String.Empty

                                    If .RecordCount > 0 Then
                                        Do While .EOF = False
                                            ' Each item's cost is the sum of unit price times
                                            ' converted quantity over raw materials linked through
                                            ' CD_ITEM_VINCULADO. For example, 2 × 5.00 plus 1 ×
                                            ' 3.00 gives 13.00, written back with a dot decimal.
                                            Vl_Custo_Servico = Sum_Campo_Tabela("(VL_UNITARIO * NR_QUANTIDADE_CONVERTIDA)", "TBL_ORDEM_SERVICO_MATERIA_PRIMA", "CD_ORDEM = " & lbl_Cod.Text & " AND CD_ITEM_VINCULADO = " & .Fields("CD_ITEM").Value)

                                            CnBanco.Execute("UPDATE TBL_ORDEM_SERVICO_ITENS SET VL_CUSTO_MATERIA_PRIMA = " & Replace(Vl_Custo_Servico, ",", ".") & " WHERE CD_ORDEM = " & lbl_Cod.Text & " AND CD_ITEM = " & .Fields("CD_ITEM").Value)

                                            ' Atualiza_Registro_D4 is called for each order item
                                            ' whose cost was rewritten.
                                            Call Atualiza_Registro_D4(lbl_Cod.Text, .Fields("CD_ITEM").Value, "ORDEM_SERVICO_ITEM", True, 1)

                                            .MoveNext()
                                        Loop
                                    End If

                                    .Close()
                                    ADODB_Custo_Item = Nothing
                                End With
                            End If

                            Dim Txt_Aliquota_Iss As New TextBox

                            ' One new quote service row per grouped service row.
                            Do While .EOF = False

                                ' Unlike the plain services pass, mode 5 takes the ISS rate only
                                ' from Get_Aliquota_ISS and never checks a branch rate.
                                Call Get_Aliquota_ISS(Txt_Aliquota_Iss, ADODB_OS_Servico.Fields("CD_SERVICO").Value, txt_Cliente.Text)

                                Call Busca_Natureza(ADODB_OS_Servico.Fields("CD_SERVICO").Value, Cd_Natureza, Ds_Natureza)

                                ' Cost is reset per service, so a service without linked items
                                ' gets 0 instead of the previous service's cost.
                                Vl_Custo_Servico = 0

                                frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
                                System.Windows.Forms.Application.DoEvents()

                                With ADODB_Orcamento_Servico
                                    ' For each service, the target recordset is closed if open and
                                    ' reopened through Abrir_RecordSet with 1 instead of 0. Its
                                    ' query filters on CD_ORCAMENTO = 0, and AddNew appends one
                                    ' new row to it.
                                    If .State = 1 Then .Close()

                                    SQL = "SELECT * FROM DBO.TBL_ORCAMENTOS_SERVICOS WHERE CD_ORCAMENTO = 0 "
                                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 1, ADODB_Orcamento_Servico, SQL)
                                    SQL = String.Empty

                                    ' .State is used as a Boolean, so any nonzero state allows
                                    ' AddNew.
                                    If .State Then
                                        .AddNew()
                                    End If

                                    ' CD_ITEM is the running counter. The unit is fixed to 'SV',
                                    ' both dates come from Busca_DataHora_Servidor(1), and both
                                    ' users are Codigo_Usuario rather than the order's users.
                                    .Fields("CD_ORCAMENTO").Value = Cd_OrcamentoGerado
                                    .Fields("CD_ITEM").Value = Cd_ItemServico
                                    .Fields("CD_CME").Value = Cd_Natureza
                                    .Fields("DS_CME").Value = Ds_Natureza
                                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                                    .Fields("CD_SERVICO").Value = ADODB_OS_Servico.Fields("CD_SERVICO").Value
                                    .Fields("DS_SERVICO").Value = ADODB_OS_Servico.Fields("DS_SERVICO").Value
                                    .Fields("DS_UNIDADE").Value = "SV"
                                    .Fields("DT_CADASTRO").Value = Busca_DataHora_Servidor(1)
                                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(1)
                                    ' CDbl of an empty ISS text raises, which sends control to the
                                    ' Catch and cancels the transaction.
                                    .Fields("AL_ISS").Value = CDbl(Txt_Aliquota_Iss.Text)
                                    .Fields("NR_QUANTIDADE").Value = ADODB_OS_Servico.Fields("NR_QUANTIDADE").Value
                                    .Fields("VL_UNITARIO").Value = ADODB_OS_Servico.Fields("VL_UNITARIO").Value
                                    ' VL_TOTAL is recomputed as quantity times unit price, for
                                    ' example 3 × 25.00 = 75.00, rather than read from the view.
                                    .Fields("VL_TOTAL").Value = ADODB_OS_Servico.Fields("NR_QUANTIDADE").Value * ADODB_OS_Servico.Fields("VL_UNITARIO").Value
                                    .Fields("VL_DESCONTO").Value = ADODB_OS_Servico.Fields("VL_DESCONTO").Value

                                    ' The technician becomes the vendor only when it is numeric
                                    ' and X_Tecnico_Vendedor is set; in every other case the
                                    ' form's vendor text is stored.
                                    If Microsoft.VisualBasic.IsNumeric(ADODB_OS_Servico.Fields("CD_TECNICO").Value) = True Then
                                        If X_Tecnico_Vendedor = True Then
                                            .Fields("CD_VENDEDOR").Value = ADODB_OS_Servico.Fields("CD_TECNICO").Value
                                        Else
                                            .Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
                                        End If
                                    Else
                                        .Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
                                    End If

                                    frm_Principal.st_Status.Text = "Aguarde... Verificando se Serviço Atualiza Custo"
                                    System.Windows.Forms.Application.DoEvents()

                                    ' Verifica Se Serviço Atualiza Custo
                                    If CBool(Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "X_ATUALIZA_CUSTO_MATERIA_PRIMA_OS", "TBL_MATERIAIS", "CD_MATERIAL = " & ADODB_OS_Servico.Fields("CD_SERVICO").Value)) = True Then
                                        ' A service's cost comes from order items linked to it.
                                        ' Rows of TBL_ORDEM_SERVICO_ITENS_SERVICO with the same
                                        ' service and unit price give material/item pairs, and
                                        ' their refreshed VL_CUSTO_MATERIA_PRIMA is summed.
                                        Dim ADODB_Temporario As New ADODB.Recordset

                                        With ADODB_Temporario
                                            .ActiveConnection = CnBanco

                                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                                            If .State = 1 Then
                                                .Close()
                                            End If

                                            SQL = "SELECT CD_MATERIAL, CD_ITEM_VINCULADO FROM DBO.TBL_ORDEM_SERVICO_ITENS_SERVICO WHERE CD_ORDEM = " & lbl_Cod.Text & " AND CD_SERVICO = " & ADODB_OS_Servico.Fields("CD_SERVICO").Value & " AND VL_UNITARIO = " & Replace(CDbl(ADODB_OS_Servico.Fields("VL_UNITARIO").Value), ",", ".") & " GROUP BY CD_MATERIAL, CD_ITEM_VINCULADO"
                                            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 1, ADODB_Temporario, SQL)
                                            SQL = String.Empty

                                            If .RecordCount > 0 Then
                                                Dim cd_filtro_ir As String = ""

                                                ' The pairs are joined into one parenthesised OR
                                                ' chain. Because AND binds tighter than OR in SQL,
                                                ' each pair stays together: two pairs give
                                                ' "(CD_MATERIAL = 10 AND CD_ITEM = 1 OR CD_MATERIAL
                                                ' = 12 AND CD_ITEM = 3)".
                                                Do While .EOF = False

                                                    If Trim(cd_filtro_ir) = "" Then
                                                        cd_filtro_ir = "(CD_MATERIAL = " & .Fields("CD_MATERIAL").Value & " AND CD_ITEM = " & .Fields("CD_ITEM_VINCULADO").Value & ""
                                                    Else
                                                        cd_filtro_ir = cd_filtro_ir & " OR CD_MATERIAL = " & .Fields("CD_MATERIAL").Value & " AND CD_ITEM = " & .Fields("CD_ITEM_VINCULADO").Value & ""
                                                    End If

                                                    .MoveNext()
                                                Loop

                                                cd_filtro_ir = cd_filtro_ir & ")"

                                                frm_Principal.st_Status.Text = "Aguarde... Buscando Custo Serviço."
                                                System.Windows.Forms.Application.DoEvents()

                                                ' If no linked rows are found, this sum is skipped
                                                ' and the cost stays at the 0 set above.
                                                Vl_Custo_Servico = Sum_Campo_Tabela("VL_CUSTO_MATERIA_PRIMA", "TBL_ORDEM_SERVICO_ITENS", "CD_ORDEM = " & lbl_Cod.Text & " AND " & cd_filtro_ir)
                                            End If

                                            .Close()
                                            ADODB_Temporario = Nothing
                                        End With

                                        ' VL_CUSTO_OS is set only for services whose
                                        ' X_ATUALIZA_CUSTO_MATERIA_PRIMA_OS flag is true.
                                        .Fields("VL_CUSTO_OS").Value = CDbl(Vl_Custo_Servico)
                                    End If

                                    ' The row is written before the counter advances; the counter
                                    ' increases right after MoveNext on the grouped list.
                                    .Update()

                                    Call Atualiza_Registro_D4(Cd_OrcamentoGerado, Cd_ItemServico, "ORDEM_SERVICO_ITEM")
                                End With

                                .MoveNext()
                                Cd_ItemServico = Cd_ItemServico + 1
                            Loop
                        End If

                        ADODB_Orcamento_Servico = Nothing

                        .Close()
                        ADODB_OS_Servico = Nothing
                    End With
            End Select

            ' Volumes are computed by the stored procedure only after all lines exist, still
            ' inside the transaction.
            CnBanco.Execute("SP_CALCULA_VOLUMES_ORCAMENTOS " & Cd_OrcamentoGerado)

            ' When X_Finalizar_OS_Gerar_Orcamento is set, the order gets status 2 and GravarMD5 is
            ' called for its row.
            If X_Finalizar_OS_Gerar_Orcamento = True Then
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Ordem de Serviço"
                System.Windows.Forms.Application.DoEvents()

                CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET CD_STATUS = 2 WHERE CD_ORDEM = " & lbl_Cod.Text)
                Call GravarMD5(String.Format("CD_ORDEM = {0}", lbl_Cod.Text), "TBL_ORDEM_SERVICO")
            End If

            ' Stock calculation is the last check inside the transaction. A False result cancels
            ' the transaction opened above and ends the loading indicator before leaving.
            If Calcula_Estoque_OS(lbl_Cod.Text, Me, False, X_Valida_Estoque_Materia_Prima) = False Then
                Transacao_Cancelar(Me)
                Call Loading_Fim()

                Exit Sub
            End If

            '---------------------------------------------
            ' inicio verifica data de entrega e atualiza
            '---------------------------------------------
            Dim configuracaoOS As Mivorio.Empresarial.Entities.Faturamento.OrdemServico.ConfiguracaoOrdemServico = _contexto.BuscarTodosRegistros(Of ConfiguracaoOrdemServico)(Function(x) x.CodigoEmpresa = Codigo_Empresa AndAlso x.CodigoFilial = Codigo_Filial).FirstOrDefault

            ' Settings are matched on the current company and branch. Without settings, or with
            ' CalcularEstoqueDataEntrega off, the delivery date is untouched. Otherwise the server
            ' date is shown as dd/MM/yyyy and stored as yyyyMMdd, a form SQL Server reads the same
            ' under any language setting. A null Dt_Servidor only clears the field on screen.
            If configuracaoOS IsNot Nothing AndAlso configuracaoOS.CalcularEstoqueDataEntrega Then
                If Dt_Servidor IsNot Nothing Then
                    txt_DtEntrega.Text = CDate(Dt_Servidor).ToString("dd/MM/yyyy")

                    Dim vValorEmFormatoAAAAMMDD = CDate(Dt_Servidor).ToString("yyyyMMdd")
                    CnBanco.Execute($"UPDATE DBO.TBL_ORDEM_SERVICO SET DT_ENTREGA = '{vValorEmFormatoAAAAMMDD}' WHERE CD_ORDEM = {lbl_Cod.Text}")
                Else
                    txt_DtEntrega.Text = String.Empty
                End If
            End If
            '-------------------------------------------
            ' fim Verifica Data de Entrega e Atualiza
            '-------------------------------------------

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Commit point; everything after this line runs outside the transaction.
            If Transacao_Finalizar(Me) = False Then Exit Sub

            Call Loading_Fim()

            ' Receivable payments of the service order are copied to the new quote. This happens
            ' after the commit, so a failure here reaches the Catch with the quote already saved.
            Call New PagamentoLancamentoServico(CType(OrigemPagamento.OrdemServico, OrigemPagamento), CType(Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento.Receber, Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento), CInt(txt_Codigo.Text)).
                 CopiarPagamentos(CType(OrigemPagamento.Orcamentos, OrigemPagamento), CInt(Cd_OrcamentoGerado), False)

            ' Tax rules are applied to the new quote with the fixed argument 5, and the reform
            ' totals of TBL_ORCAMENTOS are then recalculated for the customer; both act on lines
            ' already committed.
            Call Verifica_Regra_Impostos(Me, Cd_OrcamentoGerado, CLng(5))

            '-----------------
            'Início - Reforma Tributaria, Atualizando o Cabeçalho da Nota com os valores da reforma tributária do Serviço
            _reformaTributariaServico.CalcularTotaisCabecalho("TBL_ORCAMENTOS", Cd_OrcamentoGerado, Me.txt_Cliente.Text)
            'Fim - Reforma Tributaria, Atualizando o Cabeçalho da Nota com os valores da reforma tributária do Serviço
            '------------------------

            MsgBox("ORÇAMENTO-DAV GERADO COM SUCESSO, NÚMERO DE LANÇAMENTO: " & CStr(Cd_OrcamentoGerado), vbInformation, My.Application.Info.Title)

            ' Localizar reloads this order through Codigo_Pesquisado. The same shared variable is
            ' then set to the new quote number before the quote screen is opened.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Call Localizar()
            Codigo_Pesquisado = Cd_OrcamentoGerado

            If Codigo_Pesquisado > 0 Then

                ' Redefine a tela antes de chamar

                frm_Nome = "CHAMOU_CADASTRO"

                ' Open quote forms are disposed so that Get_Tela_Padrao(1) does not reuse an
                ' existing instance.
                If Not frm_Orcamentos.IsDisposed Then
                    Call frm_Orcamentos.Dispose()
                End If

                If Not frm_Orcamentos_Balcao.IsDisposed Then
                    Call frm_Orcamentos_Balcao.Dispose()
                End If

                Call Get_Tela_Padrao(1)
                ' After all post-commit steps, GravarMD5 is called again for the quote header,
                ' items and services and for the three order tables.
                Call GravarMD5(String.Format("CD_ORCAMENTO = {0}", Cd_OrcamentoGerado), "TBL_ORCAMENTOS")
                Call GravarMD5(String.Format("CD_ORCAMENTO = {0}", Cd_OrcamentoGerado), "TBL_ORCAMENTOS_ITENS")
                Call GravarMD5(String.Format("CD_ORCAMENTO = {0}", Cd_OrcamentoGerado), "TBL_ORCAMENTOS_SERVICOS")
                Call GravarMD5(String.Format("CD_ORDEM = {0}", lbl_Cod.Text), "TBL_ORDEM_SERVICO")
                Call GravarMD5(String.Format("CD_ORDEM = {0}", lbl_Cod.Text), "TBL_ORDEM_SERVICO_ITENS")
                Call GravarMD5(String.Format("CD_ORDEM = {0}", lbl_Cod.Text), "TBL_ORDEM_SERVICO_SERVICOS")
            End If

            Cd_OrcamentoGerado = 0

        Catch Excecao As Exception
            ' Cancelling has its own Try, so a failure there, for example after the commit, does
            ' not hide the original error passed to Trata_Erros.
            Try
                Call Transacao_Cancelar(Me)
            Catch
            End Try

            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region


End Class
