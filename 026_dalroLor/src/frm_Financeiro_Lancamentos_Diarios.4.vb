' Saves a daily current-account entry from this form into the daily-entries table and then starts
' its follow-up processing. Gravar checks the screen fields and marks problems on the main form's
' ErrorProvider. It stops on a blocked date, on a True result from the fiscal-period check, or on
' invalid amounts. Otherwise it writes the row through the shared TbTransferencias ADO recordset:
' it inserts when lbl_Cod holds no number and updates the current row when it does. It then reads
' back the key, may set the cash register through AtualizarCodigoHistoricoCaixa, and reloads with
' Localizar. Automatic accounting, the web-service export and cost detailing can follow.
Imports System.ComponentModel
Imports jalneMex.Contabilizacao
Imports Mivorio.Empresarial.Repositorio.Usuarios
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Repositorio.Financeiro
Partial Public Class frm_Financeiro_Lancamentos_Diarios
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The order of steps matters: field checks, then date and period gates, then the ErrorProvider
    ''' scan, then amount rules, and only then the recordset write.
    ''' </summary>
    Private Sub Gravar(Comando As Byte)

        Try
            'VERIFICA SE O COMANDO ESTA HABILITADO PARA PODER EXECUTAR...
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            Formata_Campos()
            ' Sends a Tab keystroke to move focus off the active control before the checks read
            ' the text boxes.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' Lets the status text repaint before the checks run.
            Application.DoEvents()

            'VERIFICA SE OS CAMPOS CHAVES DA TELA ESTAO CORRETAMENTE PREENCHIDOS ANTES DE GRAVAR..
            If Not IsNumeric(txt_Entidade.Text) Then
                ' These required-field checks only mark controls and do not exit; all marks are
                ' acted on together by Verifica_ErrorProvider further down.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Código do Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Filial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Conta_Corrente.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente de Entrada é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Historico.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Código do Histórico é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtLancamento.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "A Data de Transferência é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtContabil.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtContabil, "A Data Contábil é Obrigatória.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Documento.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, "O Número do Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If IsDate(txt_DtLancamento.Text) Then
                ' The day-limit check only runs when the date parses; a False result aborts the
                ' save with no message here.
                If Not Verifica_Dias_Alterar_Dados(Me, txt_DtLancamento.Text) Then Exit Sub
            End If

            'VERIFICA SE EXISTE ALGUM PERÍODO CONTÁBIL FISCAL ABERTO PARA INFORMAÇÃO DA FILIAL E DATA DO LANÇAMENTO...
            If IsNumeric(txt_Filial.Text) AndAlso Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, CInt(txt_Filial.Text), txt_DtLancamento.Text) = True Then Exit Sub

            ' Runs after the field checks and before the ErrorProvider scan, so anything it flags
            ' on the provider is included in that scan.
            Verifica_Conta_CTB_Conta_Corrente()

            'VERIFICA SE EXISTEM CAMPOS NÃO VALIDADOS ANTES DE SALVAR...
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                ' A single message covers every flagged field, and Seta_Foco_Erro moves focus to a
                ' flagged control.
                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Exactly one side must carry a value. Entrada 150 with Saida 0 passes; 0 and 0 stops
            ' here, and 150 and 40 stops at the next check. CDbl throws on non-numeric text, which
            ' sends control to the Catch.
            If CDbl(txt_VlEntrada.Text) = 0 And CDbl(txt_VlSaida.Text) = 0 Then
                MsgBox("Informe o Valor de Entrada ou Saída do Lançamento.", MsgBoxStyle.Critical, My.Application.Info.Title)
                txt_VlEntrada.Focus()
                Exit Sub
            End If

            If CDbl(txt_VlEntrada.Text) > 0 And CDbl(txt_VlSaida.Text) > 0 Then
                MsgBox("Informe somente um Valor de Entrada ou um Valor de Saída.", MsgBoxStyle.Critical, My.Application.Info.Title)
                txt_VlEntrada.Focus()
                Exit Sub
            End If

            ' The accounting account is required only for the side that has a value, so Entrada
            ' 150 needs txt_Conta_Contabil_Entrada to be numeric.
            If CDbl(txt_VlEntrada.Text) > 0 And
               Not IsNumeric(txt_Conta_Contabil_Entrada.Text) Then
                MsgBox("Informe o Código da Conta Contábil de Entrada.", MsgBoxStyle.Critical, My.Application.Info.Title)
                txt_Conta_Contabil_Entrada.Focus()
                Exit Sub
            End If

            If CDbl(txt_VlSaida.Text) > 0 And
               Not IsNumeric(txt_Conta_Contabil_Saida.Text) Then
                MsgBox("Informe o Código da Conta Contábil de Saída.", MsgBoxStyle.Critical, My.Application.Info.Title)
                txt_Conta_Contabil_Saida.Focus()
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia(False)

            With TbTransferencias
                'PREPARA PARA GRAVAR NOVOS CAMPOS..
                Dim cSql As String = ""
                ' State 0 is a closed recordset. It is opened on the code-0 filter with a dynamic,
                ' pessimistically locked cursor so a new row can be appended.
                If .State = 0 Then
                    cSql = "SELECT *  FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE (CD_LANCAMENTO = 0)"
                    .Open(cSql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic, -1)
                    cSql = ""
                ElseIf Not IsNumeric(lbl_Cod.Text) Then
                    .Close()
                    cSql = "SELECT *  FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE (CD_LANCAMENTO = 0)"
                    .Open(cSql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic, -1)
                    cSql = ""
                End If

                ' Only inserts set the creating user and origin 0; CD_USUARIOAT is written on both
                ' inserts and updates.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("CD_ORIGEM_DADOS").Value = 0
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_ENTIDADE").Value = txt_Entidade.Text
                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_FILIAL").Value = txt_Filial.Text
                ' Optional codes are stored only when numeric and as DBNull otherwise, so a blank
                ' or mistyped box clears the column.
                If IsNumeric(txt_Conta_Contabil_Entrada.Text) Then
                    .Fields("CD_CONTA_ENTRADA").Value = txt_Conta_Contabil_Entrada.Text
                Else
                    .Fields("CD_CONTA_ENTRADA").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_Conta_Contabil_Saida.Text) Then
                    .Fields("CD_CONTA_SAIDA").Value = txt_Conta_Contabil_Saida.Text
                Else
                    .Fields("CD_CONTA_SAIDA").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_Conta_Gerencial.Text) Then
                    .Fields("CD_CONTA_GERENCIAL").Value = txt_Conta_Gerencial.Text
                Else
                    .Fields("CD_CONTA_GERENCIAL").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_Moeda.Text) Then
                    .Fields("CD_MOEDA").Value = txt_Moeda.Text
                Else
                    .Fields("CD_MOEDA").Value = System.DBNull.Value
                End If

                .Fields("CD_CONTA_CORRENTE").Value = txt_Conta_Corrente.Text
                .Fields("CD_HISTORICO").Value = txt_Historico.Text
                .Fields("DT_LANCAMENTO").Value = txt_DtLancamento.Text
                .Fields("DT_CONTABIL").Value = txt_DtContabil.Text
                .Fields("DS_REFERENTE").Value = txt_Referente.Text
                .Fields("NR_DOCUMENTO").Value = txt_Documento.Text

                If IsNumeric(txt_Ordem_Servico.Text) Then
                    .Fields("CD_ORDEM_SERVICO").Value = txt_Ordem_Servico.Text
                Else
                    .Fields("CD_ORDEM_SERVICO").Value = System.DBNull.Value
                End If

                If IsNumeric(txt_NrCheque.Text) Then
                    .Fields("NR_CHEQUE").Value = txt_NrCheque.Text
                Else
                    .Fields("NR_CHEQUE").Value = System.DBNull.Value
                End If

                ' The species text is nulled when it is blank or spaces only.
                If Trim(txt_Especie.Text) <> "" Then
                    .Fields("DS_ESPECIE").Value = txt_Especie.Text
                Else
                    .Fields("DS_ESPECIE").Value = System.DBNull.Value
                End If

                .Fields("DS_OBS").Value = txt_OBS.Text
                .Fields("VL_ENTRADA").Value = CDbl(txt_VlEntrada.Text)
                .Fields("VL_SAIDA").Value = CDbl(txt_VlSaida.Text)

                If IsNumeric(txtCaixa.Text) Then
                    .Fields("CD_CAIXA").Value = CDbl(txtCaixa.Text)
                Else
                    .Fields("CD_CAIXA").Value = System.DBNull.Value
                End If

                ' The update timestamp comes from the server date helper, not from the local
                ' clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                If IsNumeric(txt_TabelaContabil.Text) Then
                    .Fields("CD_TABELA_CONTABIL").Value = txt_TabelaContabil.Text
                Else
                    .Fields("CD_TABELA_CONTABIL").Value = System.DBNull.Value
                End If

                'GRAVAÇÃO DE CAMPOS NÃO DE TELA...
                If IsNumeric(txt_VlCotacao.Text) Then
                    TbTransferencias.Fields("VL_COTACAO_MOEDA").Value = CDbl(txt_VlCotacao.Text)
                Else
                    TbTransferencias.Fields("VL_COTACAO_MOEDA").Value = 0.0
                End If

                If IsNumeric(txtVlTituloMoedaEntrada.Text) Then
                    TbTransferencias.Fields("VL_ENTRADA_MOEDA").Value = CDbl(txtVlTituloMoedaEntrada.Text)
                Else
                    TbTransferencias.Fields("VL_ENTRADA_MOEDA").Value = 0.0
                End If

                If IsNumeric(txtVlTituloMoedaSaida.Text) Then
                    TbTransferencias.Fields("VL_SAIDA_MOEDA").Value = CDbl(txtVlTituloMoedaSaida.Text)
                Else
                    TbTransferencias.Fields("VL_SAIDA_MOEDA").Value = 0.0
                End If

                ' Update commits the pending insert or edit; until then the field assignments
                ' exist only in the recordset.
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If Not IsNumeric(lbl_Cod.Text) Then
                ' On an insert, the new key is read back from the recordset after Update and shown
                ' in both code boxes.
                lbl_Cod.Text = TbTransferencias.Fields("CD_LANCAMENTO").Value
                txt_Codigo.Text = lbl_Cod.Text
            End If

            If txtCaixa.Text = "" Then
                ' Runs only when no cash register was typed; the text code is converted implicitly
                ' to the Integer parameter.
                AtualizarCodigoHistoricoCaixa(lbl_Cod.Text)
            End If


            'APÓS OPERAÇÃO DE GRAVAR OU EDITAR...
            Codigo_Pesquisado = lbl_Cod.Text

            ' Localizar reloads the record using Codigo_Pesquisado, so the screen shows what was
            ' stored.
            Call Localizar()

            Dim X_Codigo_Conta_CTB_Movimento = retornarValorConsulta(Of String)($"SELECT CD_CONTA_CTB FROM TBL_FINANCEIRO_CONTA_CORRENTE WHERE CD_CONTA_CORRENTE = {txt_Conta_Corrente.Text}", Nothing, False)

            ' Looks for a manual accounting entry with origin 2 or 3 for this code and returns 0
            ' when none exists. Automatic accounting runs only in that case, so a manual entry is
            ' not reprocessed.
            Dim CD_LANCAMENTO_CONTABIL = retornarValorConsulta(Of Long)($"SELECT CD_LANCAMENTO FROM TBL_CONTABIL_LANCAMENTOS_CTB WHERE CD_LANCAMENTO = {lbl_Cod.Text} AND X_CONTABILIZACAO_MANUAL = 1 AND (CD_ORIGEM = 2 OR CD_ORIGEM = 3)", 0L, False)

            If CD_LANCAMENTO_CONTABIL <= 0 Then
                efetuarContabilizacao()
            End If

            If X_WebService = True Then
                ' Leaving here also skips the final status text and the cost step below.
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

                Dim xExecuta As New Mivorio_Tributario

                Dim X_Conectar_WS As New jalneMex.Conexao
                X_Conectar_WS.CnBanco_Principal = CnBanco
                X_Conectar_WS.CnBanco_Log_Principal = CnBanco_Log
                X_Conectar_WS.X_Database_Log_Principal = X_Database_Log
                Call Get_Exportacao_Arquivos("frm_Integracao_WS_Mivorio_Tributario", False)

                ' Sends the saved entry, by its code, to the tax web-service integration.
                Call xExecuta.LctoCtb_Lancamentos_Diarios(lbl_Cod.Text, True, True)

            End If

            frm_Principal.st_Status.Text = "Pronto."

            'CASO TENHA ITENS PARA CALCULAR OS CUSTOS AUTOMATICAMENTE ACIONA O PROCESSAMENTO...
            Dim e As New System.ComponentModel.CancelEventArgs
            ' Cost detailing starts automatically only when the costs button is enabled and the
            ' automatic flag is set.
            If btn_Custos.Enabled = True Then
                If X_Detalhar_Custos_Automatico = True Then
                    btn_Custos_Click(Me, e)
                End If
            End If
        Catch ex As Exception
            ' Cancels pending edits only when the recordset is open and positioned on a record, so
            ' the shared recordset is not left mid-edit for the next save.
            If TbTransferencias.State = 1 AndAlso Not TbTransferencias.BOF AndAlso Not TbTransferencias.EOF Then TbTransferencias.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the current user, that user's cash history and the saved entry. It sets the entry's
    ''' cash code only when the entry's current account matches the user's own account. If the user
    ''' has no cash history, the null-conditional access stores Nothing.
    ''' </summary>
    Private Sub AtualizarCodigoHistoricoCaixa(codigoLancamento As Integer)
        Dim usuario = _repositorioUsuario.ObterUsuario(Integer.Parse(Codigo_Usuario))

        Dim historicoCaixa = _repositorioFinanceiro.ObterHistoricoCaixa(usuario)

        Dim contaCorrenteLancamento = _repositorioFinanceiro.ObterContaCorrenteLancamentoDiario(codigoLancamento)
        If contaCorrenteLancamento IsNot Nothing Then
            If contaCorrenteLancamento.CodigoContaCorrente = usuario.CodigoContaCorrente Then
                contaCorrenteLancamento.CodigoCaixa = historicoCaixa?.Codigo
                _repositorioFinanceiro.AtualizarEntidade(contaCorrenteLancamento)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Errors are handled here, so an accounting failure shows its own error but never reaches
    ''' Gravar's Catch and cannot cancel a row that was already saved.
    ''' </summary>
    Private Sub efetuarContabilizacao()
        Try
            If X_Contabilizar Then
                ' The origin follows the exit amount: Saida 200 gives ContaCorrenteSaida, and
                ' Saida 0 or a non-numeric value gives ContaCorrenteEntrada.
                Dim origem As OrigemContabilizacao = IIf(ToDouble(txt_VlSaida.Text, 0) > 0, OrigemContabilizacao.ContaCorrenteSaida, OrigemContabilizacao.ContaCorrenteEntrada)
                ' A non-numeric code is passed as 0.
                Dim contabilizar As New Contabilizacao(CnBanco, origem, ToInteger(lbl_Cod.Text, 0))
                contabilizar.ProcessarLancamento()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
