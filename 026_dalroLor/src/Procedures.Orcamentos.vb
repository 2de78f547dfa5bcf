' Moves a quotation's situation along the company's status flowchart in
' TBL_EMPRESAS_FLUXOGRAMA_SITUACOES, whose CD_ITEM values the code treats as running in order from
' 1. Advancing checks the user's value ceiling and the client's credit, and may ask for credit
' authorization through frm_Autoriza_Credito; going back always resets to flowchart item 1. Both
' paths write the new status to TBL_ORCAMENTOS, refresh the row's MD5 through GravarMD5, add an
' audit row to the log database when X_Database_Log is set, and show the resulting status
' description. Totals, payment and client values come from whichever open form the caller names.
Imports System.Text
Imports ADODB
Imports Mivorio.Empresarial.Entities

Partial Public Module Procedures

    ''' <summary>
    ''' Returns True only once the UPDATE has run. It returns False without any message when the
    ''' company has one or no flowchart items, and False when the user declines the confirmation or
    ''' hits the value ceiling. NomeFormulario must be one of the two handled forms for the total
    ''' and credit checks to read anything.
    ''' </summary>
    Public Function AtualizarSituacaoOrcamento(ByVal NomeFormulario As String, ByVal CodigoOrcamento As Long, ByVal CodigoStatus As Long, ByVal NomeCliente As String) As Boolean
        AtualizarSituacaoOrcamento = False
        ' The item count doubles as the number of the last item, because the code assumes items
        ' are numbered 1..N.
        Dim NR_QTD_STATUS As Long = Funcoes.retornarValorConsulta(Of Long)($"SELECT COUNT(CD_ITEM) FROM TBL_EMPRESAS_FLUXOGRAMA_SITUACOES WHERE CD_EMPRESA = {Codigo_Empresa}", 0, False)
        If NR_QTD_STATUS > 1 Then
            ' An unknown status yields the default 0, which never equals count minus 1 here. Such
            ' a quotation is therefore allowed to advance.
            Dim CD_ITEM_STATUS_ATUAL As Long = Funcoes.retornarValorConsulta(Of Long)($"SELECT CD_ITEM FROM TBL_EMPRESAS_FLUXOGRAMA_SITUACOES WHERE CD_EMPRESA = {Codigo_Empresa} AND CD_STATUS = {CodigoStatus}", 0, False)
            ' Item N-1 is the "ready for billing" step. For example, with 5 items, item 4 is the
            ' target, and a quotation already on item 4 is blocked.
            Dim NR_QTD_STATUS_ULTIMO As Long = NR_QTD_STATUS - 1
            If CD_ITEM_STATUS_ATUAL = NR_QTD_STATUS_ULTIMO Then
                MsgBox($"O Orçamento atual está Pronto para Faturamento.{vbCrLf}Não é Possível Alterar a Situação.{vbCrLf}Clique no Botão Faturar para Continuar o Processo.", vbExclamation, My.Application.Info.Title)
            Else
                If MsgBox($"Confirma Atualizar Status do Orçamento Nr.: {CodigoOrcamento}?{vbCrLf}{vbCrLf}CLIENTE: {NomeCliente}", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                    ' This is the status of item N-1, the ready-for-billing status. In limit mode
                    ' it becomes the target directly; otherwise it is handed to
                    ' BuscarProximoStatusFluxograma as an upper bound or reference.
                    Dim CD_STATUS_PROXIMO As Long = Funcoes.retornarValorConsulta(Of Long)($"SELECT CD_STATUS FROM TBL_EMPRESAS_FLUXOGRAMA_SITUACOES WHERE CD_EMPRESA = {Codigo_Empresa} AND CD_ITEM = {NR_QTD_STATUS_ULTIMO}", 0, False)
                    Try
                        Dim VL_CD_STATUS_PROXIMO As Long
                        Dim TP_AUTORIZACAO_CREDITO As Long
                        Dim NR_LIMITE_SITUACAO_VALOR_TOTAL As Decimal

                        ' In limit mode, the quotation jumps straight to ready-for-billing and is
                        ' marked with authorization type 1. The total is then taken from the
                        ' caller's form so the user ceiling can be checked.
                        If Variaveis.X_Status_Situacao_Faturamento_Limite_Orcamento Then
                            VL_CD_STATUS_PROXIMO = CD_STATUS_PROXIMO
                            TP_AUTORIZACAO_CREDITO = 1
                            ' For any other form name, the total stays 0, so the ceiling check
                            ' below never blocks.
                            Select Case NomeFormulario
                                Case "frm_Busca_Orcamentos_Pendentes"
                                    NR_LIMITE_SITUACAO_VALOR_TOTAL = ToDecimal(frm_Busca_Orcamentos_Pendentes.dgv_Pesquisa.CurrentRow.Cells("VL_TOTAL_PEDIDO").Value.ToString, 0)
                                Case "frm_Orcamentos_Balcao"
                                    NR_LIMITE_SITUACAO_VALOR_TOTAL = ToDecimal(frm_Orcamentos_Balcao.ed_VlTotalNF.Text, 0)
                            End Select
                        Else
                            ' Outside limit mode, the total stays 0. The user ceiling therefore
                            ' only applies when jumping straight to billing.
                            VL_CD_STATUS_PROXIMO = BuscarProximoStatusFluxograma(CodigoOrcamento, CD_ITEM_STATUS_ATUAL, CD_STATUS_PROXIMO)
                            TP_AUTORIZACAO_CREDITO = 0
                            NR_LIMITE_SITUACAO_VALOR_TOTAL = 0
                        End If

                        ' A ceiling of 0 or less disables this check. For example, with a ceiling
                        ' of 1000 and a total of 1500, the change is refused and nothing is
                        ' written.
                        If ToDecimal(Variaveis.Vl_Maximo_Avancar_Situacao_Orcamentos, 0) > 0 AndAlso NR_LIMITE_SITUACAO_VALOR_TOTAL > ToDecimal(Variaveis.Vl_Maximo_Avancar_Situacao_Orcamentos, 0) Then
                            MsgBox($"VALOR TOTAL DO ORÇAMENTO SUPERIOR AO MÁXIMO PERMITIDO PARA O USUÁRIO AVANÇAR SITUAÇÃO/ETAPA DO ORÇAMENTO ATUAL!{vbCrLf}VERIFIQUE AS CONFIGURAÇÕES DO USUÁRIO.", vbExclamation, My.Application.Info.Title)
                        Else
                            ' A positive result means the path from the current item to the target
                            ' passes a status that requires a credit check. Zero skips the credit
                            ' check entirely.
                            Dim CD_STATUS_PENDENTE_FATURAMENTO As Long = BuscarCodigoPrimeiroStatusValidaCredito(CD_ITEM_STATUS_ATUAL, VL_CD_STATUS_PROXIMO)
                            Dim PodeSerFaturado As Boolean = True

                            If CD_STATUS_PENDENTE_FATURAMENTO > 0 Then
                                ' Credit values are read from the grid's current row or the
                                ' counter form's fields. An unrecognised form name leaves
                                ' PodeSerFaturado True.
                                Select Case NomeFormulario
                                    Case "frm_Busca_Orcamentos_Pendentes"
                                        PodeSerFaturado = Verifica_Limite_Credito(True, CStr(frm_Busca_Orcamentos_Pendentes.dgv_Pesquisa.CurrentRow.Cells("CD_FORMA_PAGAMENTO").Value), CStr(frm_Busca_Orcamentos_Pendentes.dgv_Pesquisa.CurrentRow.Cells("CD_ENTIDADE").Value), CStr(frm_Busca_Orcamentos_Pendentes.dgv_Pesquisa.CurrentRow.Cells("VL_TOTAL_PEDIDO").Value), "TBL_ORCAMENTOS", Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Orcamento, CStr(CodigoOrcamento), "")
                                    Case "frm_Orcamentos_Balcao"
                                        PodeSerFaturado = Verifica_Limite_Credito(True, frm_Orcamentos_Balcao.txt_FrPagto.Text, frm_Orcamentos_Balcao.txt_Cliente.Text, frm_Orcamentos_Balcao.ed_VlTotalNF.Text, "TBL_ORCAMENTOS", Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Orcamento, CStr(CodigoOrcamento), "")
                                End Select
                            End If

                            If PodeSerFaturado = True Then
                                ' The approval notice is shown only in limit mode; in the normal
                                ' step mode, approved credit passes silently.
                                If TP_AUTORIZACAO_CREDITO = 1 Then
                                    MsgBox($"CLIENTE POSSUI LIMITE DE CRÉDITO DISPONÍVEL!{vbCrLf}ORÇAMENTO SERÁ LIBERADO PARA FATURAMENTO.", vbInformation, My.Application.Info.Title)
                                End If
                            Else
                                Dim AutorizouCredito As Boolean = False
                                If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                                    ' frm_Chamou tells the authorization form who opened it. The
                                    ' form's result comes back through X_Autorizou_Credito once it
                                    ' closes.
                                    Variaveis.frm_Chamou = NomeFormulario
                                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                                    AutorizouCredito = Variaveis.X_Autorizou_Credito
                                End If

                                If AutorizouCredito = False Then
                                    ' On refused credit, the quotation stops at the
                                    ' credit-validating status, whose flowchart item
                                    ' BuscarCodigoPrimeiroStatusValidaCredito already takes after
                                    ' the current flowchart item.
                                    VL_CD_STATUS_PROXIMO = CD_STATUS_PENDENTE_FATURAMENTO
                                End If
                            End If

                            ' A target of 0, for example when BuscarProximoStatusFluxograma found
                            ' no next status, ends the method with no write and a False result.
                            If VL_CD_STATUS_PROXIMO > 0 Then
                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Orçamento."
                                Application.DoEvents()

                                ' NR_TIPO_AUTORIZACAO_CREDITO is always overwritten: 1 in limit
                                ' mode, 0 otherwise.
                                ConexaoBd.CnBanco.Execute($"UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS_SITUACAO = {VL_CD_STATUS_PROXIMO}, NR_TIPO_AUTORIZACAO_CREDITO = {TP_AUTORIZACAO_CREDITO} WHERE CD_ORCAMENTO = {CodigoOrcamento}")

                                ' The MD5 must be recomputed after the UPDATE so the stored hash
                                ' matches the changed row.
                                GravarMD5($"CD_ORCAMENTO = {CodigoOrcamento}", "TBL_ORCAMENTOS", "")

                                ' The result is set before logging. A log failure is caught on its
                                ' own below, so it cannot turn a completed update into False.
                                AtualizarSituacaoOrcamento = True

                                frm_Principal.st_Status.Text = "Aguarde... Gravando Log de Alterações."

                                Application.DoEvents()

                                If Variaveis.X_Database_Log Then
                                    ' The log is always attributed to frm_Orcamentos, whichever
                                    ' form started the change. If that form is not registered, the
                                    ' log row is skipped silently.
                                    Dim CD_FORMULARIO_LOG As Long = Funcoes.retornarValorConsulta(Of Long)("SELECT CD_FORMULARIO FROM TBL_FORMULARIOS WHERE DS_NOMEFORM = 'frm_Orcamentos'", 0, False)

                                    If CD_FORMULARIO_LOG > 0 Then
                                        Dim Qry_Log As New StringBuilder

                                        Qry_Log.Append("INSERT INTO dbo.TBL_LOG ( ")
                                        Qry_Log.Append("           CD_USUARIO, CD_CHAVE_TABELA, CD_FORMULARIO, DS_FORMULARIO, DS_NOMEFORM, DT_LOG, DS_CAMPO, ")
                                        Qry_Log.Append("           DS_DATABASE_LOG, DS_DADOS_ATUAIS, DS_DADOS_ANTERIORES, DS_TABELA, DS_LOGIN ")
                                        Qry_Log.Append("       ) ")
                                        Qry_Log.Append("VALUES ( ")
                                        Qry_Log.Append($"          {Codigo_Usuario}, {CodigoOrcamento}, {CD_FORMULARIO_LOG}, 'frm_Orcamentos', 'Emissão de Orçamentos', GETDATE(), 'txt_Status', ")
                                        ' The current value logged is the new status, and the
                                        ' previous value is the status the caller passed in. The
                                        ' user login is quote-escaped before being embedded.
                                        Qry_Log.Append($"          '{ConexaoBd.CnBanco.DefaultDatabase}', '{VL_CD_STATUS_PROXIMO}', '{CodigoStatus}', 'TBL_ORCAMENTOS', '{Replace(frm_Principal.st_Usuario.Text, "'", "''")}' ")
                                        Qry_Log.Append("       ) ")
                                        Try
                                            ConexaoBd.CnBanco_Log.Execute(Qry_Log.ToString)
                                        Catch ex As Exception
                                            Trata_Erros($"{ex.Message}{vbCrLf}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", "", Nothing)
                                        End Try
                                    End If
                                Else
                                    MsgBox($"Banco de Dados de Log não Localizado!{vbCrLf}[Contate o Administrador do Sistema].", vbExclamation, My.Application.Info.Title)
                                End If

                                Dim Ds_Status_Situacao As String

                                frm_Principal.st_Status.Text = "Aguarde... Buscando Situação do Orçamento."

                                Application.DoEvents()

                                ' The description is read back from the database rather than
                                ' computed. A status with no description shows as empty text.
                                Ds_Status_Situacao = Funcoes.retornarValorConsulta(Of String)($"SELECT ISNULL(STATUS_ORDEM_SERVICO.DS_STATUS, '') FROM dbo.TBL_ORCAMENTOS ORCAMENTOS LEFT JOIN dbo.TBL_STATUS_ORDEM_SERVICO STATUS_ORDEM_SERVICO ON STATUS_ORDEM_SERVICO.CD_STATUS = ORCAMENTOS.CD_STATUS_SITUACAO WHERE ORCAMENTOS.CD_ORCAMENTO = {CodigoOrcamento}", "", False)

                                MsgBox($"Situação do Orçamento Atualizada com Sucesso.{vbCrLf}Situação Atual: {Ds_Status_Situacao}", vbInformation, My.Application.Info.Title)
                            End If
                        End If


                    Catch ex As Exception
                        Trata_Erros($"{ex.Message}{vbCrLf}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", "", Nothing)
                    End Try

                End If

            End If

        End If
    End Function

    ''' <summary>
    ''' Despite going "back", this always resets to the status of flowchart item 1, not to the
    ''' previous item. It returns True after the update, and False when there is no flowchart, the
    ''' current item is 1 or less, the user declines, or an error occurs.
    ''' </summary>
    Public Function Voltar_Situacao_Orcamento(Cod_Orcamento As Long, Cod_Status As Long, Ds_Cliente As String, Ds_Form As String) As Boolean
        Try
            frm_Principal.st_Status.Text = "Aguarde... Buscando Fluxograma de Situações."

            Application.DoEvents()

            ' Without any flowchart rows for the company, the method returns False with no
            ' message.
            If Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa) > 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Buscando Item de Situações de Orçamento."

                Application.DoEvents()
                Dim CD_ITEM_STATUS_ATUAL As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, "", "CD_ITEM", "TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_STATUS  = " & Cod_Status, "", "")
                ' A status missing from the flowchart counts as item 0. That falls into the
                ' "cannot go back" message below.
                If IsNumeric(CD_ITEM_STATUS_ATUAL) = False Then
                    CD_ITEM_STATUS_ATUAL = 0
                End If
                ' The comparison converts the string to a number. Only quotations past item 1 can
                ' be reset.
                If CD_ITEM_STATUS_ATUAL > 1 Then
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Item Finalização Fluxograma do Orçamento."

                    Application.DoEvents()
                    ' If item 1 does not exist, the empty result is replaced by 1. Item 1's status
                    ' is then still looked up below.
                    Dim CD_ITEM_STATUS_PRIMEIRO As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, "", "CD_ITEM", "TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_ITEM  = 1", "", "")
                    If IsNumeric(CD_ITEM_STATUS_PRIMEIRO) = False Then
                        CD_ITEM_STATUS_PRIMEIRO = 1
                    End If
                    ' This always holds after the fallback above; the closing message after the
                    ' block is reached only if it somehow does not.
                    If CD_ITEM_STATUS_PRIMEIRO > 0 Then
                        If MsgBox("Confirma Voltar a Situação do Orçamento Nr.: " & Cod_Orcamento & "?" & vbCrLf & vbCrLf & "CLIENTE: " & Ds_Cliente, vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then
                            Return False
                        End If
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Situação do Orçamento."

                        Application.DoEvents()
                        ' The status of item 1 becomes the new situation. If item 1 is missing,
                        ' this is empty and the UPDATE is built with no value.
                        Dim CD_STATUS_ANTERIOR As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, "", "CD_STATUS", "TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_ITEM  = " & CDbl(CD_ITEM_STATUS_PRIMEIRO), "", "")
                        CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS_SITUACAO = " & CD_STATUS_ANTERIOR & " WHERE CD_ORCAMENTO = " & Cod_Orcamento)

                        ' The hash is refreshed right after the status change, as in
                        ' AtualizarSituacaoOrcamento.
                        GravarMD5($"CD_ORCAMENTO = {Cod_Orcamento}", "TBL_ORCAMENTOS", "")

                        If X_Database_Log = False Then
                            MsgBox("Banco de Dados de Log não Localizado!" & vbCrLf & "[Contate o Administrador do Sistema].", vbExclamation, My.Application.Info.Title)
                        Else
                            frm_Principal.st_Status.Text = "Aguarde... Gravando Log de Alterações."

                            Application.DoEvents()
                            Dim CD_Formulario As String = ""
                            frm_Principal.st_Status.Text = "Aguarde... Buscando Código do Formulário."

                            Application.DoEvents()
                            CD_Formulario = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, "", "CD_FORMULARIO", "TBL_FORMULARIOS", "DS_NOMEFORM = 'frm_Orcamentos'", "", "")
                            If IsNumeric(CD_Formulario) Then
                                frm_Principal.st_Status.Text = "Aguarde... Gravando Log de Alterações."

                                Application.DoEvents()
                                ' Unlike AtualizarSituacaoOrcamento, this insert has no inner
                                ' handler. A failure here lands in the outer Catch and returns
                                ' False after the status has already been written.
                                CnBanco_Log.Execute("INSERT INTO DBO.TBL_LOG " & _
                                                    "(    CD_USUARIO,             CD_CHAVE_TABELA,       CD_FORMULARIO,       DS_FORMULARIO,    DS_NOMEFORM,            DT_LOG,         DS_DATABASE_LOG,               DS_CAMPO,         DS_DADOS_ATUAIS,               DS_DADOS_ANTERIORES,  DS_TABELA,            DS_LOGIN)" & _
                                                    "VALUES                  (" & Codigo_Usuario & ", " & Cod_Orcamento & ", " & CD_Formulario & ", 'frm_Orcamentos', 'Emissão de Orçamentos', GETDATE(), '" & CnBanco.DefaultDatabase & "', 'txt_Status', '" & CD_STATUS_ANTERIOR & "', '" & Cod_Status & "',     'TBL_ORCAMENTOS', '" & Replace(frm_Principal.st_Usuario.Text, "'", "''") & "')")
                            End If
                        End If

                        Dim Ds_Status_Situacao As String
                        frm_Principal.st_Status.Text = "Aguarde... Buscando Status do Orçamento."

                        Application.DoEvents()
                        ' The description comes from the SEL_ORCAMENTOS view's DS_STATUS_SITUACAO
                        ' column rather than a join on the status table.
                        Ds_Status_Situacao = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, "", "DS_STATUS_SITUACAO", "SEL_ORCAMENTOS", "CD_ORCAMENTO = " & Cod_Orcamento, "", "")
                        MsgBox("Status do Orçamento Atualizado com Sucesso." & vbCrLf & "Status Atual: " & Ds_Status_Situacao, vbInformation, My.Application.Info.Title)

                        Return True
                    End If
                Else
                    MsgBox("Não é Possível Voltar o Status do Orçamento Atual!", vbExclamation, My.Application.Info.Title)

                    Return False
                End If
            Else
                Return False
            End If

            MsgBox("NÃO FOI POSSÍVEL ATUALIZARA A SITUAÇÃO DO ORÇAMENTO!", vbExclamation, My.Application.Info.Title)

            Return False
        Catch ex As Exception
            ' After an error, no Return runs, so the function yields False, its default value.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Function

End Module
