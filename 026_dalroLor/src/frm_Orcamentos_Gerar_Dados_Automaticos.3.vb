' Creates a transfer request from the current budget (lbl_Cod) and then drives the chain of fiscal
' notes that follows it. Gerar_Solicitacao checks for an existing request and finds the origin
' branch, first through Buscar_Filial_Origem_Transferência and otherwise through the company's
' CNPJ. It then writes the request header and its items inside one transaction. After a stock
' check it marks the request as status 2 and calls the note-generation routines. Rows 0 to 3 of
' dgv_Pesquisa are the state these steps share: row 0 holds the request, row 1 the transfer note,
' row 2 the purchase entry and row 3 the billing note.
Imports System.Threading
Imports ADODB
Imports MRG.Controls.UI
Imports System.Reflection
Imports System.Data.SqlClient

Partial Public Class frm_Orcamentos_Gerar_Dados_Automaticos
    Inherits System.Windows.Forms.Form

#Region "Declarações"

#End Region

#Region "Rotinas"

    ''' <summary>
    ''' Runs the whole flow from confirmation to note transmission, and shows progress in
    ''' frm_Principal.st_Status, with DoEvents so the label repaints. Any exception tries to cancel
    ''' the transaction and is reported through Trata_Erros.
    ''' </summary>
    Private Sub Gerar_Solicitacao()

        Try

            ' Answering No exits before any database access.
            If MsgBox("Confirma Gerar Dados Automáticos?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            dgv_Pesquisa.Rows(0).Selected = True

            '>>> VALIDAÇÕES DE INÍCIO <<<

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Solicitação para o Orçamento Atual."
            Application.DoEvents()

            'Verifica se o pedido já possui Solicitação gerada
            Dim sCodigoSolicitacao As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_SOLICITACAO", "TBL_COMPRAS_SOLICITACAO", "CD_ORCAMENTO = " & lbl_Cod.Text, "", "")

            ' A numeric result means some request already references this budget, so nothing is
            ' created. A non-numeric result, such as no match, lets the flow continue.
            If IsNumeric(sCodigoSolicitacao) = True Then
                MsgBox("Orçamento já Vinculado a Solicitação de Transferência Nr: " & sCodigoSolicitacao, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            '>>> FIM VALIDAÇÕES <<<

            Dim sSql As String = ""
            Dim rsSolicitacao As New ADODB.Recordset

            frm_Principal.st_Status.Text = "Aguarde... Buscando Data Atual do Servidor."
            Application.DoEvents()

            ' The server time is read once and written to DT_ATUALIZACAO on the header and on
            ' every item, so all of them carry the same timestamp.
            Dim sDataHoraServidor As String = Funcoes.Busca_DataHora_Servidor(4)

            Dim sCodigoFilialOrigem As String = String.Empty
            Dim sRetornoTransferenciaType As String = Buscar_Filial_Origem_Transferência()

            ' A numeric branch set in the budget configuration takes precedence. Otherwise the
            ' branch is found by matching the company's CNPJ.
            If IsNumeric(sRetornoTransferenciaType) = True Then

                sCodigoFilialOrigem = sRetornoTransferenciaType

            Else

                Dim Cripto As New Cryptografia

                Dim sCNPJEmpresaOrigem As String = ""

                frm_Principal.st_Status.Text = "Aguarde... Buscando CNPJ Empresa."
                Application.DoEvents()

                sCNPJEmpresaOrigem = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CNPJCPF", "TBL_EMPRESAS", "CD_EMPRESA = " & Codigo_Empresa, "", "")
                ' The stored NR_CNPJCPF goes through clsCrypto before it is compared with
                ' NR_CPFCNPJ in SEL_EMPRESAS_FILIAIS.
                sCNPJEmpresaOrigem = Cripto.clsCrypto(sCNPJEmpresaOrigem, False)

                frm_Principal.st_Status.Text = "Aguarde... Buscando Código Matriz."
                Application.DoEvents()

                sCodigoFilialOrigem = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FILIAL", "SEL_EMPRESAS_FILIAIS", "NR_CPFCNPJ = '" & sCNPJEmpresaOrigem & "'", "", "")

                If IsNumeric(sCodigoFilialOrigem) = False Then

                    ' When no branch matches the CNPJ, a branch of the company is taken from
                    ' TBL_EMPRESAS_FILIAIS, with the filter ordered by CD_FILIAL.
                    sCodigoFilialOrigem = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_EMPRESA = " & Codigo_Empresa & " ORDER BY CD_FILIAL", "", "")

                End If

            End If

            Dim lCodigoSolicitacao As Long = 0

            ' The transaction begins only here, so the lookups above run outside it. If it fails
            ' to start, nothing is written.
            If Procedures.Transacao_Iniciar(Me) = False Then
                Exit Sub
            End If

            Procedures.Loading_Inicia(False)

            '>>> CRIA NOVO REGISTRO DE SOLICITAÇÃO DE TRANSFERENCIA <<<

            frm_Principal.st_Status.Text = "Aguarde... Gerando Nova Solicitação."
            Application.DoEvents()

            With rsSolicitacao

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClientBatch

                ' No request has code 0, so this query yields an empty recordset with the table's
                ' columns. It serves as the target for AddNew.
                sSql = "SELECT * FROM DBO.TBL_COMPRAS_SOLICITACAO WHERE (CD_SOLICITACAO = 0)"
                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 1, rsSolicitacao, sSql)

                sSql = String.Empty

                ' The header is inserted only when that query returns no rows. Otherwise
                ' lCodigoSolicitacao stays 0.
                If .RecordCount <= 0 Then

                    frm_Principal.st_Status.Text = "Aguarde... Gravando Nova Solicitação."
                    Application.DoEvents()

                    .AddNew()

                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                    .Fields("CD_EMPRESA").Value = Codigo_Empresa
                    .Fields("CD_FILIAL").Value = Codigo_Filial

                    .Fields("CD_FILIAL_ORIGEM").Value = sCodigoFilialOrigem
                    .Fields("CD_FILIAL_DESTINO").Value = Codigo_Filial

                    ' Status 1 is open. It changes to 2 further down, but only after the stock
                    ' check passes.
                    .Fields("CD_STATUS").Value = 1                          'Aberto
                    .Fields("CD_ORIGEM_DADOS").Value = 46

                    .Fields("DS_SOLICITANTE").Value = frm_Principal.st_Usuario.Text

                    .Fields("CD_ORCAMENTO").Value = lbl_Cod.Text
                    .Fields("DS_OBS").Value = "Solicitação Referente Orçamento Nr.: " & lbl_Cod.Text
                    .Fields("DT_ATUALIZACAO").Value = sDataHoraServidor

                    .Update()

                    ' The new request code is read back from the record after Update, then used as
                    ' the foreign key on every item.
                    lCodigoSolicitacao = rsSolicitacao.Fields("CD_SOLICITACAO").Value
                    rsSolicitacao.Close()
                    rsSolicitacao = Nothing

                End If

            End With

            '>>> GRAVA DADOS DA SOLICITAÇÃO <<<
            Dim rsOrcamentosItens As New ADODB.Recordset

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens do Orçamento."
            Application.DoEvents()

            With rsOrcamentosItens

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClientBatch

                ' Grouping merges repeated materials into one item with the summed quantity. For
                ' example, two lines of the same material, unit and description with quantities 3
                ' and 2 become a single item of 5.
                sSql = "SELECT CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, SUM(NR_QUANTIDADE) AS NR_QUANTIDADE " &
                       "FROM DBO.TBL_ORCAMENTOS_ITENS " &
                       "WHERE CD_ORCAMENTO = " & lbl_Cod.Text &
                       " GROUP BY CD_MATERIAL, DS_MATERIAL, DS_UNIDADE"

                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsOrcamentosItens, sSql)

                sSql = String.Empty

                If .RecordCount > 0 Then

                    Dim sQuantidadeDevolucao As String = ""
                    Dim rsBusca_MGA As New ADODB.Recordset

                    rsBusca_MGA.ActiveConnection = ConexaoBd.CnBanco
                    rsBusca_MGA.CursorLocation = CursorLocationEnum.adUseClientBatch

                    ' Item numbers start at 1 and follow the order of the grouped recordset.
                    Dim lItem As Long = 1

                    Do Until .EOF

                        'Carrega Dados Iniciais
                        sQuantidadeDevolucao = CStr(CDbl(.Fields("NR_QUANTIDADE").Value))

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Item Solicitação."
                        Application.DoEvents()

                        With rsBusca_MGA

                            ' The items template is closed and reopened on each pass, so each
                            ' AddNew starts from a fresh empty recordset.
                            If .State = 1 Then .Close()

                            sSql = "SELECT * FROM DBO.TBL_COMPRAS_SOLICITACAO_ITENS WHERE (CD_SOLICITACAO = 0)"
                            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 1, rsBusca_MGA, sSql)

                            sSql = String.Empty

                            .AddNew()

                            .Fields("CD_USUARIO").Value = Codigo_Usuario
                            .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                            .Fields("CD_SOLICITACAO").Value = lCodigoSolicitacao
                            .Fields("CD_ITEM").Value = lItem
                            .Fields("CD_MATERIAL").Value = rsOrcamentosItens.Fields("CD_MATERIAL").Value
                            .Fields("DS_MATERIAL").Value = rsOrcamentosItens.Fields("DS_MATERIAL").Value
                            .Fields("DS_UNIDADE").Value = rsOrcamentosItens.Fields("DS_UNIDADE").Value
                            .Fields("NR_QUANTIDADE").Value = CDbl(sQuantidadeDevolucao)
                            .Fields("DT_ATUALIZACAO").Value = sDataHoraServidor

                            .Update()

                        End With

                        lItem += 1
                        .MoveNext()

                    Loop

                    If rsBusca_MGA.State = 1 Then rsBusca_MGA.Close()
                    rsBusca_MGA = Nothing

                End If

                'Fecha Recordset
                .Close()
                rsOrcamentosItens = Nothing

            End With

            ' The commit happens before the stock check. The request and its items therefore stay
            ' saved even when the check fails, which the message below tells the user.
            Procedures.Transacao_Finalizar(Me)

            'Verifica Estoque
            If Validar_Estoque_Solicitacao(lCodigoSolicitacao) = False Then

                MsgBox("ATENÇÃO!" & vbCrLf & vbCrLf &
                       "O PROCESSO NÃO PODE CONTINUAR DEVIDO À RESTRIÇÕES NO ESTOQUE!" & vbCrLf & vbCrLf &
                       "Uma Solicitação de Transferência foi gerada para Processo MANUAL:" & vbCrLf & vbCrLf &
                       "LANÇAMENTO: " & lCodigoSolicitacao,
                       MsgBoxStyle.Information, My.Application.Info.Title)

                Procedures.Loading_Fim(False)
                MyBase.Dispose()
                Exit Sub

            End If

            ' Status 2 is set outside the transaction, and only when the stock check has passed.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_SOLICITACAO SET CD_STATUS = 2 WHERE CD_SOLICITACAO =  " & lCodigoSolicitacao)

            ' The new code goes into row 0 so that Get_Dados_NF_Solicitacao reloads that row from
            ' it.
            dgv_Pesquisa.Rows(0).Cells("CD_LANCAMENTO").Value = lCodigoSolicitacao

            Get_Dados_NF_Solicitacao(dgv_Pesquisa.Rows(0).Cells("CD_LANCAMENTO").Value)

            X_Gerar_Solicitacao = True

            Gera_Nota_Outras(lCodigoSolicitacao, sCodigoFilialOrigem)

            ' Sleeps Nr_Segundos_Servidor_Aplicacao seconds; for example, 5 gives 5000 ms. It then
            ' rereads the rows through Verifica_Origem. The wait blocks the UI thread.
            Thread.Sleep(Nr_Segundos_Servidor_Aplicacao * 1000) 'Milliseconds

            Procedures.Loading_Fim(False)

            Verifica_Origem("")

            ' The transfer note in row 1 is transmitted only when its status is not PENDENTE.
            ' Otherwise the flow ends without touching rows 2 and 3.
            If dgv_Pesquisa.Rows(1).Cells("DS_STATUS").Value <> "PENDENTE" Then

                Gera_NFe(dgv_Pesquisa.Rows(1).Cells("NR_DOCUMENTO").Value, dgv_Pesquisa.Rows(1).Cells("CD_LANCAMENTO").Value, 1, False)

                Get_Dados_NF_Outras(dgv_Pesquisa.Rows(1).Cells("CD_LANCAMENTO").Value)

                ' NF-e status 100 is treated as success. The entry receives the note key, the rows
                ' are checked again with "NFV", and the billing note in row 3 is transmitted with
                ' type 3.
                If dgv_Pesquisa.Rows(1).Cells("CD_STATUS_NFE").Value = 100 Then

                    Atualiza_ChaveNFe_Entrada(dgv_Pesquisa.Rows(1).Cells("CD_LANCAMENTO").Value)

                    Verifica_Origem("NFV")

                    Gera_NFe(dgv_Pesquisa.Rows(3).Cells("NR_DOCUMENTO").Value, dgv_Pesquisa.Rows(3).Cells("CD_LANCAMENTO").Value, 3, False)

                    Get_Dados_NF_Faturamento(dgv_Pesquisa.Rows(3).Cells("CD_LANCAMENTO").Value)

                Else

                    ' When transmission does not reach status 100, the purchase is cancelled and
                    ' its entry goes back to status 1. The billing note is cancelled too, and the
                    ' user is asked to finish by hand.
                    Cancela_Compra(dgv_Pesquisa.Rows(2).Cells("CD_LANCAMENTO").Value)

                    ConexaoBd.CnBanco.Execute(" UPDATE dbo.TBL_COMPRAS_NOTAFISCAL_ENTRADA SET CD_STATUS = 1 WHERE CD_ENTRADA = " & dgv_Pesquisa.Rows(2).Cells("CD_LANCAMENTO").Value)

                    Get_Dados_NF_Compra(dgv_Pesquisa.Rows(2).Cells("CD_LANCAMENTO").Value)

                    Cancela_Faturamento(dgv_Pesquisa.Rows(3).Cells("CD_LANCAMENTO").Value)

                    Get_Dados_NF_Faturamento(dgv_Pesquisa.Rows(3).Cells("CD_LANCAMENTO").Value)

                    MsgBox("ATENÇÃO!" & vbCrLf & vbCrLf &
                           "Ocorreram PROBLEMAS ao TRANSMITIR o Lançamento da NOTA DE TRANSFERÊNCIA." & vbCrLf &
                           "Por favor, EXECUTE o processo de FORMA MANUAL." & vbCrLf & vbCrLf &
                           "LANÇAMENTO TRANSFERÊNCIA: " & dgv_Pesquisa.Rows(1).Cells("CD_LANCAMENTO").Value & vbCrLf & vbCrLf & vbCrLf &
                           "A NOTA DE ENTRADA/COMPRA (LANÇAMENTO: " & dgv_Pesquisa.Rows(2).Cells("CD_LANCAMENTO").Value & ") teve seu STATUS modificado para PENDENTE e deve ser finalizado após a Transmissão da NOTA DE TRANSFERÊNCIA MANUAL.",
                           MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    Procedures.Loading_Fim(False)
                    Exit Sub

                End If

            End If

            Procedures.Loading_Fim(False)

        Catch ex As Exception
            ' The rollback is wrapped in its own Try, so a failure there does not replace the
            ' original error that Trata_Erros reports.
            Try
                Procedures.Transacao_Cancelar(Me)
            Catch
            End Try
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the budget's company and branch, then looks up CD_FILIAL_ORIGEM_TRANSFERENCIA in
    ''' TBL_CONFIGURACOES_ORCAMENTOS for that pair. It returns an empty string when the budget is
    ''' not found or an error is reported, and the caller then falls back to the CNPJ lookup.
    ''' </summary>
    Private Function Buscar_Filial_Origem_Transferência() As String

        Dim sFilialOrigem As String = String.Empty

        Try

            Dim rs As New ADODB.Recordset
            Dim sSql As String = String.Empty

            With rs
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClientBatch

                If .State = 1 Then .Close()

                sSql = "SELECT CD_EMPRESA, CD_FILIAL FROM dbo.TBL_ORCAMENTOS WHERE CD_ORCAMENTO = " & lbl_Cod.Text
                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, sSql)

                sSql = String.Empty

                If .RecordCount > 0 Then
                    ' The company and branch come from the budget row itself, not from
                    ' Codigo_Empresa or Codigo_Filial, so the configuration that applies is the
                    ' one of the branch that owns the budget.
                    sFilialOrigem = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FILIAL_ORIGEM_TRANSFERENCIA", "TBL_CONFIGURACOES_ORCAMENTOS", "CD_EMPRESA = " & rs.Fields("CD_EMPRESA").Value & " AND CD_FILIAL = " & rs.Fields("CD_FILIAL").Value, "", "")
                End If

                If .State = 1 Then .Close()

            End With

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

        Return sFilialOrigem

    End Function

#End Region

End Class
