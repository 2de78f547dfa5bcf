' Turns the current counter order into a quote. The button handler runs a series of guards: a
' numeric order code, loaded detail rows, a quote-generated status, no pending validation errors,
' no existing quote for the order, and the user's confirmation. Between Transacao_Iniciar and
' Transacao_Finalizar it inserts the quote header from SEL_PEDIDOS, reads the new identity, and
' copies material items and services row by row under that identity. It then sets the order's
' status. Payments are copied only after the transaction is finalized, and then the quote screen
' is opened. Any exception calls Transacao_Cancelar and passes the message to Trata_Erros.
Imports System.Data.SqlClient
Imports ADODB
Imports System.Configuration.ConfigurationManager
Imports System.Reflection.Assembly
Imports MRG.Controls.UI
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Security.Cryptography
Imports System.Drawing.Printing.PrinterSettings

Partial Public Class frm_Pedidos_Balcao
    Inherits System.Windows.Forms.Form

    Private Sub Gera_Orcamento_Dav() Handles btn_Orcamento.Click
        Try

            ' lbl_Cod is later concatenated unquoted into every INSERT, SELECT and UPDATE filter,
            ' so a non-numeric value would produce broken SQL; leaving silently is the only
            ' handling.
            If Not IsNumeric(lbl_Cod.Text) Then
                Exit Sub
            End If

            Dim xCdPedido As Long

            ' The duplicate-quote check below keys on this parsed txt_Codigo value, while the
            ' copies key on lbl_Cod and the payment copy on txt_Codigo.Text, so all of them must
            ' hold the same order code.
            If Not Long.TryParse(Trim(txt_Codigo.Text), xCdPedido) Then
                Exit Sub
            End If

            ' The grid is only checked for having rows; its contents are never read here, because
            ' all copied data comes from the database views.
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            ' Each DoEvents lets the status label repaint before the next blocking database call.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Status de Geração de Orçamento."
            Application.DoEvents()

            ' Finds the status row flagged X_ORCAMENTO = 1; a missing row comes back non-numeric
            ' and triggers creating one.
            Dim xCdStatusOrcamento As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_STATUS_GLOBAL", "X_ORCAMENTO = 1", "", "")

            If Not IsNumeric(xCdStatusOrcamento) Then

                frm_Principal.st_Status.Text = "Aguarde... Gravando Status de Geração de Orçamento."
                Application.DoEvents()

                ' This insert runs before any transaction is opened, so the new status row stays
                ' in the table even if the user later declines or the copy fails.
                CnBanco.Execute("INSERT INTO DBO.TBL_STATUS_GLOBAL(    CD_USUARIO,             CD_USUARIOAT,        DS_STATUS,                       X_ORCAMENTO)" & vbNewLine &
                                "VALUES                           (" & Codigo_Usuario & ", " & Codigo_Usuario & ", 'GERADO/FATURADO PARA ORÇAMENTO', 1)")

                frm_Principal.st_Status.Text = "Aguarde... Buscando Status de Geração de Orçamento Gravado."
                Application.DoEvents()

                ' Re-reads the same lookup so the generated CD_STATUS of the row just inserted is
                ' picked up.
                xCdStatusOrcamento = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_STATUS_GLOBAL", "X_ORCAMENTO = 1", "", "")

            End If

            ' Reached only if the lookup still fails after the insert attempt; nothing has been
            ' written to the quote tables yet.
            If Not IsNumeric(xCdStatusOrcamento) Then
                MsgBox("Status de Geração de Orçamentos não Localizado! Verifique o Cadastro de Status." & vbNewLine &
                       "[Menu / Faturamento / Cadastros / Status]", 48, My.Application.Info.Title)
                Exit Sub
            End If

            ' Validation runs after the status lookup, so a form with errors can still cause the
            ' status row to be created.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", 48, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Configurações de Geração de Orçamento."
            Application.DoEvents()

            ' Starts as "0" so that a missing configuration still yields a numeric value for the
            ' header insert.
            Dim CdStatusSituacao As String = "0"
            Dim ds_Configuracao As New DataSet

            ds_Configuracao = Get_Configuracoes_Orcamentos()

            If ds_Configuracao.Tables.Count > 0 AndAlso ds_Configuracao.Tables(0).Rows.Count > 0 Then
                ' Only the first row of the first table is read. With no tables or rows the value stays
                ' "0", which is numeric, so the header gets 0 rather than NULL. NULL is written
                ' only when the stored value is not numeric.
                CdStatusSituacao = ds_Configuracao.Tables(0).Rows(0).Item("CD_STATUS_SITUACAO").ToString
            End If

            Dim Rst_Consulta As New ADODB.Recordset
            Dim xSql As String

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            With Rst_Consulta
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                xSql = "SELECT CD_ORCAMENTO FROM DBO.TBL_ORCAMENTOS WHERE CD_PEDIDO = " & xCdPedido

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Consulta, xSql)

                xSql = String.Empty

                ' With a client-side cursor ADO fills RecordCount exactly, so any existing
                ' TBL_ORCAMENTOS row for this order blocks a second quote, and its code is shown
                ' to the user.
                If .RecordCount > 0 Then
                    MsgBox("Atenção Orçamento-Dav já gerado com esse pedido!" & vbNewLine &
                           "Código do Lançamento do Orçamento: " & .Fields("CD_ORCAMENTO").Value,
                           MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    .Close()
                    Exit Sub
                Else
                    .Close()
                    Rst_Consulta = Nothing
                End If
            End With

            ' DefaultButton2 makes No the default answer, so pressing Enter cancels the
            ' generation.
            If MsgBox("Confirma Geração para Orçamento-Dav do pedido atual?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' The loading indicator starts before the transaction and is ended only on the success
            ' path further down.
            Loading_Inicia(False)

            If Not Transacao_Iniciar(Me) Then
                Exit Sub
            End If

            Dim xObs As String

            xObs = String.Empty

            ' Example: with the flag on, an OBS of "Entregar cedo" and lbl_Cod "152", the result
            ' is "Entregar cedo - Pedido Nr. 152"; with an empty OBS it is "Pedido Nr. 152". With
            ' the flag off, only the trimmed OBS is used.
            If X_Exportar_Cod_Pedido_OBS_NF Then
                If Trim(txt_OBS.Text) <> "" Then
                    xObs = Trim(txt_OBS.Text) & " - Pedido Nr. " & lbl_Cod.Text
                Else
                    xObs = "Pedido Nr. " & lbl_Cod.Text
                End If
            Else
                xObs = Trim(txt_OBS.Text)
            End If

            Dim Status_Pedido As String

            frm_Principal.st_Status.Text = "Aguarde Cabeçalho Gerando Dav."
            Application.DoEvents()

            ' Copies the header in one INSERT…SELECT from SEL_PEDIDOS, with fixed values for
            ' origin (19), status (1), DS_IMPOSTOS ('Inclusos') and validity ('10 Dias'). The
            ' customer name maps to DS_ENTIDADE_DIGITADA. Single quotes in the observation are
            ' doubled so the literal stays valid, and CD_STATUS_SITUACAO falls back to NULL when
            ' not numeric.
            CnBanco.Execute("INSERT INTO dbo.TBL_ORCAMENTOS(CD_EMPRESA, CD_FILIAL, CD_ORIGEM_DADOS, CD_STATUS, CD_ENTIDADE, CD_FORMA_PAGAMENTO, CD_CARTEIRA, CD_FRETE, CD_TRANSPORTADOR, CD_PRAZO_ENTREGA, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_USUARIO, CD_USUARIOAT, DS_IMPOSTOS, DS_CABECALHO,           DS_OBS,                               DS_VALIDADE, DT_CADASTRO, DT_ATUALIZACAO, DT_EMISSAO, DT_ENTREGA, VL_FRETE, VL_FRETE_FOB, PR_DESCONTO, VL_DESCONTO, VL_OUTRAS, DS_ATENCAO, VL_TOTAL, NR_ITENS, DS_ENTIDADE_DIGITADA, VL_ICMS, VL_IPI, VL_SERVICOS, VL_MATERIAIS, VL_DESCONTO_ITENS, CD_TABELA_PRECO,NR_ITEM_ENDERECO_ENTREGA_NF, CD_PEDIDO,    CD_STATUS_SITUACAO,                                   VL_BASE_CBS, VL_CBS, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_IBS_MUNICIPAL , VL_DIFERIMENTO_IBS_MUNICIPAL, VL_DIFERIMENTO_IBS_ESTADUAL, VL_DIFERIMENTO_CBS) SELECT						    CD_EMPRESA, CD_FILIAL, 19,              1,         CD_CLIENTE,  CD_FORMA_PAGAMENTO, CD_CARTEIRA, CD_FRETE, CD_TRANSPORTADOR, CD_PRAZO_ENTREGA, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_USUARIO, CD_USUARIOAT, 'Inclusos',  DS_CABECALHO_ORCAMENTO,'" & Replace(Trim(xObs), "'", "''") & "',  '10 Dias',   DT_CADASTRO, DT_ATUALIZACAO, DT_EMISSAO, DT_ENTREGA, VL_FRETE, VL_FRETE_FOB, PR_DESCONTO, VL_DESCONTO, VL_OUTRAS, DS_ATENCAO, VL_TOTAL, NR_ITENS, DS_CLIENTE,           VL_ICMS, VL_IPI, VL_SERVICOS, VL_MATERIAIS, VL_DESCONTO_ITENS, CD_TABELA_PRECO,NR_ITEM_ENDERECO_ENTREGA_NF, CD_PEDIDO," & If(IsNumeric(CdStatusSituacao), CdStatusSituacao, "NULL") & ", VL_BASE_CBS, VL_CBS, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_IBS_MUNICIPAL , VL_DIFERIMENTO_IBS_MUNICIPAL, VL_DIFERIMENTO_IBS_ESTADUAL, VL_DIFERIMENTO_CBS FROM dbo.SEL_PEDIDOS WHERE CD_PEDIDO = " & lbl_Cod.Text)

            frm_Principal.st_Status.Text = "Aguarde Gerando Itens."
            Application.DoEvents()

            Dim identity As Long

            ' The identity returned here becomes CD_ORCAMENTO for every item and service row. It
            ' is also used for the MD5 record, the payment copy and the success message, so it
            ' must be read right after the header insert.
            identity = Busca_Identity("DBO.TBL_ORCAMENTOS")

            'CRIPTOGRAFIA MD5
            GravarMD5($"CD_ORCAMENTO = {identity}", "TBL_ORCAMENTOS", "")

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Pesquisa Itens"
            Application.DoEvents()

            Dim Rst_Consulta_Itens As New ADODB.Recordset

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            With Rst_Consulta_Itens
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' The recordset only supplies the CD_ITEM keys. Each pass runs its own
                ' INSERT…SELECT against the same view filtered by order and item, with
                ' CD_ORCAMENTO replaced by the new identity. An order with no items simply inserts
                ' nothing.
                xSql = "SELECT * FROM DBO.SEL_PEDIDOS_ITENS WHERE CD_PEDIDO = " & lbl_Cod.Text

                .Open(xSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                xSql = String.Empty

                While .EOF = False

                    CnBanco.Execute("INSERT INTO dbo.TBL_ORCAMENTOS_ITENS(CD_ORCAMENTO,           CD_ITEM,  CD_MATERIAL, CD_USUARIO, CD_USUARIOAT, DS_MATERIAL, DS_UNIDADE, DT_CADASTRO, DT_ATUALIZACAO, DT_ENTREGA, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, AL_IPI, AL_ICMS, AL_PIS, AL_COFINS, VL_IPI, VL_ICMS, VL_PIS, VL_COFINS, DS_MOTIVO_VL_UNITARIO, CD_ALMOXARIFADO, CD_LOTE, VL_DESCONTO, PR_DESCONTO, DS_OBS, PR_COMISSAO, VL_BASE_ICMS_SUBST, Vl_ICMS_SUBST, Al_ICMS_SUBST, AL_MARGEM_SUBST, VL_FCP_ICMS, AL_FCP, AL_FCP_ST, NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, NR_LARGURA, NR_LARGURA_ITEM, NR_QUANTIDADE_METRAGEM, NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO, CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS, AL_EFETIVA_IBS_MUNICIPAL, AL_DIFERIMENTO_IBS_MUNICIPAL, VL_DIFERIMENTO_IBS_MUNICIPAL, AL_EFETIVA_IBS_ESTADUAL, AL_DIFERIMENTO_IBS_ESTADUAL, VL_DIFERIMENTO_IBS_ESTADUAL, AL_EFETIVA_CBS, AL_DIFERIMENTO_CBS, VL_DIFERIMENTO_CBS, VL_DESCONTO_RATEADO)SELECT							  " & identity & ", CD_ITEM,  CD_MATERIAL, CD_USUARIO, CD_USUARIOAT, DS_MATERIAL, DS_UNIDADE, DT_CADASTRO, DT_ATUALIZACAO, DT_ENTREGA, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, AL_IPI, AL_ICMS, AL_PIS, AL_COFINS, VL_IPI, VL_ICMS, VL_PIS, VL_COFINS, DS_MOTIVO_VL_UNITARIO, CD_ALMOXARIFADO, CD_LOTE, VL_DESCONTO, PR_DESCONTO, DS_OBS, PR_COMISSAO, VL_BASE_ICMS_SUBST, Vl_ICMS_SUBST, Al_ICMS_SUBST, AL_MARGEM_SUBST, VL_FCP_ICMS, AL_FCP, AL_FCP_ST, NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, NR_LARGURA, NR_LARGURA_ITEM, NR_QUANTIDADE_METRAGEM, NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO, CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS, AL_EFETIVA_IBS_MUNICIPAL, AL_DIFERIMENTO_IBS_MUNICIPAL, VL_DIFERIMENTO_IBS_MUNICIPAL, AL_EFETIVA_IBS_ESTADUAL, AL_DIFERIMENTO_IBS_ESTADUAL, VL_DIFERIMENTO_IBS_ESTADUAL, AL_EFETIVA_CBS, AL_DIFERIMENTO_CBS, VL_DIFERIMENTO_CBS, VL_DESCONTO_RATEADO FROM dbo.SEL_PEDIDOS_ITENS WHERE CD_PEDIDO = " & lbl_Cod.Text & " AND CD_ITEM = " & .Fields("CD_ITEM").Value)

                    .MoveNext()

                End While

                .Close()
            End With

            Dim Rst_Consulta_Servicos As New ADODB.Recordset
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            With Rst_Consulta_Servicos
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' Services follow the same key-per-row copy as items. The status text inside the
                ' loop appears only when at least one service row exists.
                xSql = "SELECT * FROM DBO.SEL_PEDIDOS_SERVICOS WHERE CD_PEDIDO = " & lbl_Cod.Text

                .Open(xSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                xSql = String.Empty

                While .EOF = False

                    frm_Principal.st_Status.Text = "Aguarde Gerando Serviços."
                    Application.DoEvents()

                    CnBanco.Execute("INSERT INTO dbo.TBL_ORCAMENTOS_SERVICOS(CD_ORCAMENTO,           CD_ITEM, CD_SERVICO, DS_SERVICO, DS_UNIDADE, CD_USUARIO, CD_USUARIOAT, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_DESCONTO, PR_DESCONTO, AL_ISS, VL_ISS, DT_CADASTRO, DT_ATUALIZACAO, DS_OBS, VL_DESCONTO_RATEADO)SELECT							     " & identity & ", CD_ITEM, CD_SERVICO, DS_SERVICO, DS_UNIDADE, CD_USUARIO, CD_USUARIOAT, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_DESCONTO, PR_DESCONTO, AL_ISS, VL_ISS, DT_CADASTRO, DT_ATUALIZACAO, DS_OBS, VL_DESCONTO_RATEADO FROM dbo.SEL_PEDIDOS_SERVICOS WHERE CD_PEDIDO = " & lbl_Cod.Text & " AND CD_ITEM = " & .Fields("CD_ITEM").Value)

                    .MoveNext()

                End While

                .Close()
            End With

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Pedido"
            Application.DoEvents()

            ''''''''''''''' ATUALIZAR STATUS
            Status_Pedido = xCdStatusOrcamento

            ' The order receives the quote status found or created at the start, inside the same
            ' transaction as the copies.
            CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET CD_STATUS = " & Status_Pedido & " WHERE CD_PEDIDO = " & lbl_Cod.Text)

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ''''''''''''''' FINALIZAR A TRANSAÇÃO
            If Transacao_Finalizar(Me) = False Then
                ' If finalizing fails, the method leaves before payments are copied and before the
                ' quote screen opens.
                Exit Sub
            End If

            ' The payment copier is built on the order code taken from txt_Codigo.Text, read as
            ' receivable payments of LANCAMENTO origin.
            Dim objPagamentoLancamentoServico As New Mivorio.Empresarial.Negocios.Faturamento.PagamentoLancamentoServico(
                Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.LANCAMENTO,
                Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento.Receber,
                txt_Codigo.Text)

            ' Copies those payments to the new quote's identity. This runs after the transaction
            ' is finalized, so a failure here reaches the handler after the quote rows have
            ' already been written.
            objPagamentoLancamentoServico.CopiarPagamentos(
                Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.ORÇAMENTO,
                identity,
                False)

            Loading_Fim(False)

            MsgBox("ORÇAMENTO-DAV GERADO COM SUCESSO, NÚMERO DE LANÇAMENTO: " & identity, MsgBoxStyle.Information, My.Application.Info.Title)

            'Enviar-Identity-Gerado-No-Insert
            Codigo_Pesquisado = identity

            ' Codigo_Pesquisado carries the new identity to the screen opened next. frm_Nome =
            ' "CHAMOU_CADASTRO" marks that the screen was called from another registration form.
            If Codigo_Pesquisado > 0 Then

                'Informar-Que-Chamou-Cadastro
                frm_Nome = "CHAMOU_CADASTRO"

                ' With Visual Basic default form instances, a disposed form is recreated on its
                ' next access, so both quote forms start fresh rather than reusing an instance
                ' already open.
                If frm_Orcamentos.IsDisposed = False Then
                    frm_Orcamentos.Dispose()
                End If

                If frm_Orcamentos_Balcao.IsDisposed = False Then
                    frm_Orcamentos_Balcao.Dispose()
                End If

                ' The MD5 record for TBL_ORCAMENTOS_SERVICOS is written only on this path and
                ' after the transaction, unlike the header's MD5 record, which is written inside
                ' it.
                Get_Tela_Padrao(1)

                'CRIPTOGRAFIA MD5
                GravarMD5($"CD_ORCAMENTO = {identity}", "TBL_ORCAMENTOS_SERVICOS", "")

            End If

            identity = 0

        Catch ex As Exception
            ' Cancelling the transaction sits in its own Try, so an error while cancelling does
            ' not replace the original exception reported below.
            Try
                Transacao_Cancelar(Me)
            Catch

            End Try
            ' The method name is appended so that the error report shows which handler failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
