' Cancels or finalizes the quote loaded in this form by setting CD_STATUS in TBL_ORCAMENTOS to 4
' or 2, after permission, confirmation and business checks. Cancel branches on the header's
' X_GERAR_NF_TRANSFERENCIA_AUTOMATICA flag. Quotes with rows in the cancellation-link view are
' handed to an automatic-cancellation form. All other quotes ask for a reason, may cancel the
' linked sales invoice, and append the reason to DS_OBS. VerificarVinculoOrcamentoNF detects a
' linked invoice, and verificaBaixasCancelamento finds settled receivables that block cancelling
' it. Both buttons write the status with CnBanco.Execute, call GravarMD5 for the same row, and
' then pass the code to Localizar through Codigo_Pesquisado.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Security.Cryptography
Imports ADODB
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio.Impl

Partial Public Class frm_Orcamentos_Balcao
    Inherits System.Windows.Forms.Form

#Region "Botões de Atalho ao menu"

    ''' <summary>
    ''' Cancels the loaded quote. Status 4 is the value every cancel path here writes, so a quote
    ''' already at 4 is refused. Any exception, including CDbl on a non-numeric ed_Status, goes to
    ''' Trata_Erros.
    ''' </summary>
    Private Sub btn_CancelaNF_Click(sender As Object, e As EventArgs) Handles btn_CancelaNF.Click
        Try

            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            If CDbl(ed_Status.Text) = 4 Then
                MsgBox("O STATUS DO LANÇAMENTO NÃO PERMITE O CANCELAMENTO.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If


            ' DoEvents lets the status bar text repaint before the blocking database lookup that
            ' follows.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissão de Cancelar Orçamento."
            System.Windows.Forms.Application.DoEvents()

            ' The current user's X_PERMITIR_CANCELAR_ORCAMENTO flag is looked up by Codigo_Usuario
            ' and converted with CBool. A false value stops the cancel before the user is asked to
            ' confirm.
            If Not CBool(Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "X_PERMITIR_CANCELAR_ORCAMENTO", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")) Then
                MsgBox("Usuário sem Permissão de Cancelar Orçamentos!" & vbCrLf & "Verifique as Configurações do Usuário." & vbCrLf & "[Menu / Gerenciador Empresa / Cadastro de Usuários].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            Dim Motivo_Cancela_NF As String


            If MsgBox("Confirma Cancelar Orçamento Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            Motivo_Cancela_NF = ""

            Dim Data_Hora_Servidor_string As String
            Dim Data_Hora_Servidor As DateTime

            ' A null X_GERAR_NF_TRANSFERENCIA_AUTOMATICA skips both inner branches and takes the
            ' outer Else, which runs the same steps as the False case.
            If Not IsDBNull(TbCabecalho.Fields("X_GERAR_NF_TRANSFERENCIA_AUTOMATICA").Value) Then

                If TbCabecalho.Fields("X_GERAR_NF_TRANSFERENCIA_AUTOMATICA").Value = True Then

                    ' When the cancellation-link view has rows for this quote, nothing is written
                    ' here and the quote may go to the automatic-cancellation form instead. With
                    ' no rows, the Else below cancels directly with a typed reason.
                    If Busca_Count("dbo.SEL_ORCAMENTO_VINCULO_CANCELAMENTO", "CD_ORCAMENTO  = " & lbl_Cod.Text) > 0 Then

                        Dim Minutos_Para_Vencimento_String As String = ""
                        Dim Minutos_Para_Vencimento As Double


                        '--------------------------------------------------------------------------------------------------------------------------
                        'Obtem horário atual do servidor
                        '--------------------------------------------------------------------------------------------------------------------------

                        Data_Hora_Servidor_string = Busca_DataHora_Servidor(4)

                        Minutos_Para_Vencimento_String = String.Empty

                        ' DateDiff with "s" returns seconds, not minutes, between the time in
                        ' lbl_DtAtualizacao and the server time. The String result is compared
                        ' with 86400 by implicit numeric conversion, and 86400 seconds is 24
                        ' hours. For example, a quote updated 25 hours ago gives 90000 and is
                        ' blocked when an invoice is linked.
                        Minutos_Para_Vencimento_String = DateAndTime.DateDiff("s", CDate(lbl_DtAtualizacao.Text), CDate(Data_Hora_Servidor_string))



                        ' The 24-hour limit applies only when the quote has a linked sales
                        ' invoice. Without one, a quote of any age passes.
                        If VerificarVinculoOrcamentoNF(lbl_Cod.Text) Then
                            If Minutos_Para_Vencimento_String > 86400 Then
                                MsgBox("ATENÇÃO! " & vbCrLf & vbCrLf & _
                                        "CANCELAMENTO NÃO PODE SER FEITO PELO PROCESSO AUTOMÁTICO DEVIDO DATA DO ORÇAMENTO SER SUPERIOR AO PRAZO DE CANCELAMENTO DA NF-E ", MsgBoxStyle.Information, My.Application.Info.Title)

                                Exit Sub
                            End If
                        End If


                        ' The automatic-cancellation form opens only if the situation code is
                        ' numeric and its TBL_STATUS_ORDEM_SERVICO row allows transfer requests.
                        ' If either test fails, nothing is cancelled on this path and control
                        ' falls through to the reload at the end.
                        If IsNumeric(txt_Status_Situacao.Text) Then

                            frm_Principal.st_Status.Text = "Aguarde... Validação Situação Permite Gerar Solicitação TRF."
                            System.Windows.Forms.Application.DoEvents()
                            If Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "X_PERMITE_SOLICITACAO_TRANSFERENCIA", "TBL_STATUS_ORDEM_SERVICO", "CD_STATUS = " & txt_Status_Situacao.Text, "", "") Then

                                frm_Nome = Me.Name

                                Centra_Pesquisa_Sem_Maximizar(frm_Orcamentos_Cancelar_Dados_Automaticos)

                            End If
                        End If

                    Else


                        ' A blank or whitespace-only reason aborts before anything is written.
                        Motivo_Cancela_NF = InputBox("Digite o Motivo do Cancelamento: ", "Motivo", "")
                        If Trim(Motivo_Cancela_NF) = "" Then

                            MsgBox("O Motivo deve ser Informado! Operação não Realizada.", MsgBoxStyle.Critical, My.Application.Info.Title)
                            Exit Sub
                        End If
                        Dim OBS As String


                        ' The reason is appended to the current DS_OBS. For example, "Cliente VIP"
                        ' becomes "Cliente VIP Motivo Cancelamento: Falta estoque". An empty
                        ' observation yields " Motivo Cancelamento: Falta estoque" with a leading
                        ' space, because Trim removes the space added just before.
                        OBS = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_OBS", "TBL_ORCAMENTOS", "CD_ORCAMENTO = " & lbl_Cod.Text, "", "")
                        If Trim(OBS) <> "" Then OBS += " "
                        OBS = Trim(OBS) & " Motivo Cancelamento: " & Motivo_Cancela_NF
                        frm_Principal.st_Status.Text = "Aguarde... Cancelando Orçamento."
                        System.Windows.Forms.Application.DoEvents()
                        ' Single quotes in the observation are doubled so the text stays inside
                        ' the SQL string literal. The quote code is concatenated unquoted and
                        ' depends on the IsNumeric check at entry.
                        CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 4, DS_OBS = '" & Replace(OBS, "'", "''") & "' " & _
                                "WHERE CD_ORCAMENTO = " & lbl_Cod.Text)
                        ' GravarMD5 is called with the same CD_ORCAMENTO filter right after the
                        ' UPDATE, here and on every other path that writes the quote.
                        GravarMD5(String.Format("CD_ORCAMENTO = {0}", lbl_Cod.Text), "TBL_ORCAMENTOS", "")
                    End If
                Else

                    ' Flag set to False. The 24-hour check runs only when
                    ' X_Cancelar_Nota_Fiscal_Vinculada is set. After it, the reason prompt and the
                    ' direct cancel always follow.
                    If X_Cancelar_Nota_Fiscal_Vinculada Then

                        Dim Minutos_Para_Vencimento_String As String = ""
                        Dim Minutos_Para_Vencimento As Double


                        '--------------------------------------------------------------------------------------------------------------------------
                        'Obtem horário atual do servidor
                        '--------------------------------------------------------------------------------------------------------------------------

                        Data_Hora_Servidor_string = Busca_DataHora_Servidor(4)

                        Minutos_Para_Vencimento_String = String.Empty

                        Minutos_Para_Vencimento_String = DateAndTime.DateDiff("s", CDate(lbl_DtAtualizacao.Text), CDate(Data_Hora_Servidor_string))


                        If VerificarVinculoOrcamentoNF(lbl_Cod.Text) Then
                            If Minutos_Para_Vencimento_String > 86400 Then
                                MsgBox("ATENÇÃO! " & vbCrLf & vbCrLf & _
                                       "CANCELAMENTO NÃO PODE SER FEITO DEVIDO DATA DO ORÇAMENTO SER SUPERIOR AO PRAZO DE CANCELAMENTO DA NF-E ", MsgBoxStyle.Information, My.Application.Info.Title)
                                Exit Sub
                            End If
                        End If

                    End If

                    ' The reason is asked for before the linked invoice is cancelled, so the same
                    ' text reaches Documento_Cancela_Nota_Faturamento and the quote's DS_OBS.
                    Motivo_Cancela_NF = InputBox("Digite o Motivo do Cancelamento: ", "Motivo", "")
                    If Trim(Motivo_Cancela_NF) = "" Then
                        MsgBox("O Motivo deve ser Informado! Operação não Realizada.", MsgBoxStyle.Critical, My.Application.Info.Title)
                        Exit Sub
                    End If

                    If X_Cancelar_Nota_Fiscal_Vinculada Then
                        Dim CD_LANCAMENTO_NF As String
                        ' The linked invoice's CD_LANCAMENTO is read from the linked-invoice view.
                        ' A non-numeric result means no invoice was found, and the quote is
                        ' cancelled without any invoice call.
                        CD_LANCAMENTO_NF = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_LANCAMENTO", "SEL_ORCAMENTOS_NOTA_FISCAL_VENDA_VINCULADA", "CD_ORCAMENTO = " & lbl_Cod.Text, "", "")
                        If IsNumeric(CD_LANCAMENTO_NF) Then

                            ' An empty string from verificaBaixasCancelamento means no settled or
                            ' grouped receivables, so the invoice is cancelled. A list of codes,
                            ' or "ERRO", stops the whole cancel and leaves the quote status
                            ' unchanged.
                            Select Case verificaBaixasCancelamento(CD_LANCAMENTO_NF)
                                Case ""
                                    Documento_Cancela_Nota_Faturamento(CD_LANCAMENTO_NF, Motivo_Cancela_NF)
                                Case Else
                                    Exit Sub
                            End Select
                        End If
                    End If

                    Dim OBS2 As String


                    ' The observation is read again from the table rather than from the form, so
                    ' the appended reason builds on the stored DS_OBS.
                    OBS2 = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_OBS", "TBL_ORCAMENTOS", "CD_ORCAMENTO = " & lbl_Cod.Text, "", "")
                    If Trim(OBS2) <> "" Then OBS2 += " "
                    OBS2 = Trim(OBS2) & " Motivo Cancelamento: " & Motivo_Cancela_NF

                    frm_Principal.st_Status.Text = "Aguarde... Cancelando Orçamento."
                    System.Windows.Forms.Application.DoEvents()

                    CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 4, DS_OBS = '" & Replace(OBS2, "'", "''") & "' " & _
                                    "WHERE CD_ORCAMENTO = " & lbl_Cod.Text)
                    GravarMD5(String.Format("CD_ORCAMENTO = {0}", lbl_Cod.Text), "TBL_ORCAMENTOS", "")
                End If


            Else

                ' Null flag. This runs the same sequence as the False branch: the optional 24-hour
                ' check, the reason prompt, the optional invoice cancel, and then status 4 with
                ' the reason appended.
                If X_Cancelar_Nota_Fiscal_Vinculada Then

                    Dim Minutos_Para_Vencimento_String As String = ""
                    Dim Minutos_Para_Vencimento As Double

                    '--------------------------------------------------------------------------------------------------------------------------
                    'Obtem horário atual do servidor
                    '--------------------------------------------------------------------------------------------------------------------------

                    Data_Hora_Servidor_string = Busca_DataHora_Servidor(4)

                    Minutos_Para_Vencimento_String = String.Empty

                    Minutos_Para_Vencimento_String = DateAndTime.DateDiff("s", CDate(lbl_DtAtualizacao.Text), CDate(Data_Hora_Servidor_string))


                    If VerificarVinculoOrcamentoNF(lbl_Cod.Text) Then
                        If Minutos_Para_Vencimento_String > 86400 Then
                            MsgBox("ATENÇÃO! " & vbCrLf & vbCrLf & _
                                    "CANCELAMENTO NÃO PODE SER FEITO DEVIDO DATA DO ORÇAMENTO SER SUPERIOR AO PRAZO DE CANCELAMENTO DA NF-E ", MsgBoxStyle.Information, My.Application.Info.Title)
                            Exit Sub
                        End If

                    End If


                End If

                Motivo_Cancela_NF = InputBox("Digite o Motivo do Cancelamento: ", "Motivo", "")
                If Trim(Motivo_Cancela_NF) = "" Then
                    MsgBox("O Motivo deve ser Informado! Operação não Realizada.", MsgBoxStyle.Critical, My.Application.Info.Title)
                    Exit Sub
                End If

                If X_Cancelar_Nota_Fiscal_Vinculada Then
                    Dim CD_LANCAMENTO_NF As String
                    CD_LANCAMENTO_NF = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_LANCAMENTO", "SEL_ORCAMENTOS_NOTA_FISCAL_VENDA_VINCULADA", "CD_ORCAMENTO = " & lbl_Cod.Text, "", "")
                    If IsNumeric(CD_LANCAMENTO_NF) Then

                        ' Same gate as in the False branch: only an empty result lets the invoice
                        ' and the quote be cancelled.
                        Select Case verificaBaixasCancelamento(CD_LANCAMENTO_NF)
                            Case ""
                                Documento_Cancela_Nota_Faturamento(CD_LANCAMENTO_NF, Motivo_Cancela_NF)
                            Case Else
                                Exit Sub
                        End Select
                    End If
                End If

                Dim OBS3 As String

                OBS3 = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_OBS", "TBL_ORCAMENTOS", "CD_ORCAMENTO = " & lbl_Cod.Text, "", "")
                If Trim(OBS3) <> "" Then OBS3 += " "
                OBS3 = Trim(OBS3) & " Motivo Cancelamento: " & Motivo_Cancela_NF

                frm_Principal.st_Status.Text = "Aguarde... Cancelando Orçamento."
                System.Windows.Forms.Application.DoEvents()
                CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 4, DS_OBS = '" & Replace(OBS3, "'", "''") & "' " & _
                                "WHERE CD_ORCAMENTO = " & lbl_Cod.Text)
                GravarMD5(String.Format("CD_ORCAMENTO = {0}", lbl_Cod.Text), "TBL_ORCAMENTOS", "")
            End If
            ' Every path that is not aborted reaches this point, including the
            ' automatic-cancellation route. The current code is stored in Codigo_Pesquisado before
            ' Localizar is called.
            Codigo_Pesquisado = lbl_Cod.Text
            Localizar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the linked-sales-invoice view has at least one row for the quote. No
    ''' return type is declared, so the Boolean comes back as Object. The client-side cursor makes
    ''' ADO report a real RecordCount instead of -1.
    ''' </summary>
    Private Function VerificarVinculoOrcamentoNF(codOrcamento As String)
        Dim TbVerificacao As New Recordset
        Dim SQL As String = ""
        Dim GeraTRF As Boolean = False
        With TbVerificacao
            .ActiveConnection = CnBanco
            .CursorLocation = CursorLocationEnum.adUseClient
        End With

        SQL = "SELECT CD_LANCAMENTO FROM DBO.SEL_ORCAMENTOS_NOTA_FISCAL_VENDA_VINCULADA WHERE CD_ORCAMENTO = " & codOrcamento

        Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbVerificacao, SQL)
        SQL = String.Empty

        If TbVerificacao.RecordCount > 0 Then
            GeraTRF = True
        End If

        ' The recordset is closed only if Abrir_RecordSet left it open.
        If TbVerificacao.State = ObjectStateEnum.adStateOpen Then TbVerificacao.Close()

        Return GeraTRF
    End Function

    ''' <summary>
    ''' Finds the invoice's receivable titles and received cheques that block cancelling it: those
    ''' with zero balance or belonging to a grouped boleto. If any exist, the user is warned and
    ''' their codes are returned joined with trailing commas, such as "15,22,". An empty string
    ''' means nothing blocks, and "ERRO" is returned after Trata_Erros when anything fails.
    ''' </summary>
    Private Function verificaBaixasCancelamento(cod_LancamentoNF As String) As String

        Try
            Dim TbVerificacao As New Recordset
            Dim SQL As String = ""
            Dim cancela_orcamento As String = ""
            With TbVerificacao
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' UNION merges both sources and drops duplicate codes. The invoice code is
            ' concatenated unquoted, so callers pass it only after an IsNumeric test.
            SQL = "SELECT CD_LANCAMENTO FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA WHERE (CD_NOTA_FATURAMENTO = " & cod_LancamentoNF & " and (VL_SALDO = 0 or X_BOLETO_AGRUPADO = 1)) " & _
                  "UNION " & _
                  "SELECT CD_LANCAMENTO FROM DBO.SEL_FINANCEIRO_CHEQUES_RECEBIDOS_PESQUISA WHERE (CD_NOTA_FATURAMENTO = " & cod_LancamentoNF & " and (VL_SALDO = 0 or X_BOLETO_AGRUPADO = 1))"

            Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbVerificacao, SQL)
            SQL = String.Empty

            ' Each blocking code is appended with a comma and the whole list is shown in one
            ' message, so the caller only needs to test whether the result is empty.
            If TbVerificacao.RecordCount > 0 Then
                Do While TbVerificacao.EOF = False
                    cancela_orcamento = cancela_orcamento & TbVerificacao.Fields("CD_LANCAMENTO").Value.ToString() & ","
                    TbVerificacao.MoveNext()
                Loop
                MsgBox("ATENÇÃO! " & vbCrLf & vbCrLf & _
                 "CANCELAMENTO NÃO PODE SER PROSSEGUIR É NECESSÁRIO INFORMAR O SETOR FINANCEIRO QUE OS LANÇAMENTOS " & cancela_orcamento & " POSSUEM BAIXAS E QUE SEJA FEITA A EXCLUSÃO DA(S) BAIXA(S) OU DESAGRUPAMENTO DA(S) PARCELAS, APÓS ESSE PROCESSO VOLTAR E EXECUTAR A ROTINA DE CANCELAMENTO NOVAMENTE", MsgBoxStyle.Information, My.Application.Info.Title)
            End If

            If TbVerificacao.State = ObjectStateEnum.adStateOpen Then TbVerificacao.Close()
            TbVerificacao = Nothing
            Return cancela_orcamento

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Return "ERRO"
        End Try
    End Function

    ''' <summary>
    ''' Finalizes the loaded quote by writing status 2. The checks run in this order: entity NF
    ''' block, already finalized, merged quote, user permission, confirmation, then the carteira
    ''' minimum. Any exception, such as CDbl on a non-numeric field, goes to Trata_Erros.
    ''' </summary>
    Private Sub btn_Finalizar_Click(sender As Object, e As EventArgs) Handles btn_Finalizar.Click
        Try

            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            Dim booGerarNFTransferenciaAutomatica As Boolean = False

            ' A null flag is treated as False, so neither the entity block nor the transfer step
            ' applies.
            If Not IsDBNull(TbCabecalho.Fields("X_GERAR_NF_TRANSFERENCIA_AUTOMATICA").Value) Then
                booGerarNFTransferenciaAutomatica = TbCabecalho.Fields("X_GERAR_NF_TRANSFERENCIA_AUTOMATICA").Value
            Else
                booGerarNFTransferenciaAutomatica = False
            End If

            Dim xbolbloquearnfpessoajuridica As Boolean = False
            Dim codigoCliente As Long
            ' If the client code does not parse as a Long, X_BLOQUEAR_NF_VENDA is never read and
            ' stays False. The entity block only stops finalizing when automatic transfer invoices
            ' are enabled for this quote.
            If Long.TryParse(Trim(txt_Cliente.Text), codigoCliente) Then
                xbolbloquearnfpessoajuridica = retornarValorConsulta(Of Boolean)($"SELECT X_BLOQUEAR_NF_VENDA FROM TBL_ENTIDADES WHERE CD_ENTIDADE = {codigoCliente.ToString(Globalization.CultureInfo.InvariantCulture)}", False, False)
            End If

            If xbolbloquearnfpessoajuridica Then
                If booGerarNFTransferenciaAutomatica Then
                    MsgBox("Não permitida geração de Nota Fiscal para a entidade selecionada! Verifique a configuração ou altere a entidade.", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
            End If

            If CDbl(ed_Status.Text) = 2 Then
                MsgBox("ORÇAMENTO ATUAL JÁ ENCONTRA-SE FINALIZADO!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If


            If IsLancamentoMesclado() Then

                MsgBox("Orçamento Mesclado. Impossível Finalizar.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissão de Finalizar Orçamento."
            System.Windows.Forms.Application.DoEvents()

            ' Same permission pattern as in the cancel handler, reading
            ' X_PERMITIR_FINALIZAR_ORCAMENTO for Codigo_Usuario.
            If Not CBool(Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "X_PERMITIR_FINALIZAR_ORCAMENTO", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")) Then
                MsgBox("Usuário sem Permissão de Finalizar Orçamentos!" & vbCrLf & "Verifique as Configurações do Usuário." & vbCrLf & "[Menu / Gerenciador Empresa / Cadastro de Usuários].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If


            If MsgBox("Confirma Finalizar Orçamento Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' This check is skipped when autorizaValorInferiorMinimoCarteira is set, and a minimum
            ' of zero also disables it. For example, with a minimum of 500 and products of 450,
            ' the user may ask for a release through frm_Autoriza_Credito. X_Autorizou_Credito is
            ' read right after that call returns, and only True lets finalizing continue.
            ' Long.Parse throws on a blank carteira, and the exception lands in Trata_Erros.
            If Not autorizaValorInferiorMinimoCarteira Then
                Dim VL_Minimo_Carteira As String
                VL_Minimo_Carteira = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "VL_MINIMO_ORCAMENTOS", "TBL_FINANCEIRO_CARTEIRA", "CD_CARTEIRA = " & Long.Parse(Trim(txt_Carteira.Text)).ToString(Globalization.CultureInfo.InvariantCulture), "", "")
                If CDbl(VL_Minimo_Carteira) > 0 Then
                    If CDbl(ed_VlProdutos.Text) < CDbl(VL_Minimo_Carteira) Then
                        If MsgBox("Valor Total do Orçamento é Inferior ao Mínimo Configurado para a Carteira Atual." & vbCrLf & "Verifique o Total do Orçamento!" & vbCrLf & "Deseja Efetuar Liberação?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                            frm_Chamou = Me.Name & "_Minimo_Carteira"
                            Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                            If X_Autorizou_Credito Then

                            Else
                                Exit Sub
                            End If
                        Else
                            Exit Sub
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Finalizando Orçamento."
            System.Windows.Forms.Application.DoEvents()

            ' The status is saved and the quote reloaded before the transfer step. A situation
            ' that forbids the transfer request therefore leaves the quote finalized and only
            ' shows a warning.
            CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 2 " & _
                            "WHERE CD_ORCAMENTO = " & lbl_Cod.Text)
            GravarMD5(String.Format("CD_ORCAMENTO = {0}", lbl_Cod.Text), "TBL_ORCAMENTOS", "")

            Codigo_Pesquisado = lbl_Cod.Text
            Localizar()

            If booGerarNFTransferenciaAutomatica Then
                ' A non-numeric situation code skips the transfer step without any message.
                If IsNumeric(txt_Status_Situacao.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Validação Situação Permite Gerar Solicitação TRF."
                    System.Windows.Forms.Application.DoEvents()
                    If Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "X_PERMITE_SOLICITACAO_TRANSFERENCIA", "TBL_STATUS_ORDEM_SERVICO", "CD_STATUS = " & txt_Status_Situacao.Text, "", "") Then
                        frm_Nome = Me.Name
                        Centra_Pesquisa_Sem_Maximizar(frm_Orcamentos_Gerar_Dados_Automaticos)
                    Else
                        MsgBox("Situação do Lançamento não Permite Gerar Solicitação de Transferência!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    End If
                End If
            End If


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region


End Class
