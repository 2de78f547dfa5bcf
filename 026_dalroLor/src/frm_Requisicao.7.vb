' Finalizes and cancels a stock requisition and refreshes its totals on the form. Carrega_Totais
' reads the header totals into the edit boxes. Finalizar_Requisicao validates and saves the
' requisition, sets status 2 and recalculates stock for each item inside one transaction, then
' reloads the form and may post accounting and OS items. Cancela_Requisicao accepts only status 2,
' sets status 4, recalculates stock, clears kardex, OS-item and accounting rows in one
' transaction, then reloads. Both rely on Lbl_Cod.Text holding the requisition code and share the
' Origem_Estoque value: 42 for operation index 0, 50 for any other.
Imports ADODB
Imports dalroLor.queryMod
Imports nMivorio.TabOrder.Module_TabOrder
Imports jalneMex
Imports jalneMex.Funcoes_Diversas
Imports jalneMex.ModuloEstoque
Partial Public Class frm_Requisicao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads one header row and shows the net total as VL_TOTAL minus VL_DESCONTO_ITEM. For
    ''' example, 150.00 total and 10.00 discount shows 140.00. If no row exists, reading Fields at
    ''' EOF raises an ADO error, and the Catch block passes it to Trata_Erros.
    ''' </summary>
    Private Sub Carrega_Totais()
        Dim Sql As String

        Try

            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais da Nota Fiscal."
            Application.DoEvents()

            ' State 1 is adStateOpen. Opening an ADO recordset that is already open raises an
            ' error, so the shared recordset is closed before Abrir_RecordSet reuses it.
            If TbRequisicao_Total.State = 1 Then TbRequisicao_Total.Close()

            Sql = "SELECT ISNULL(NR_ITENS, 0) AS NR_ITENS, VL_TOTAL, VL_DESCONTO_ITEM, VL_MATERIAIS, VL_SERVICOS " _
                  & "FROM DBO.TBL_REQUISICAO " _
                  & "WHERE (CD_REQUISICAO = " & LBL_Cod.Text & ")"
            Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbRequisicao_Total, Sql)
            Sql = vbNullString
            With TbRequisicao_Total
                .Requery()

                ed_VlDesconto_Itens.Text = .Fields("VL_DESCONTO_ITEM").Value
                ed_VlProdutos.Text = .Fields("VL_MATERIAIS").Value
                ed_VlServicos.Text = .Fields("VL_SERVICOS").Value
                ed_VlTotal.Text = (.Fields("VL_TOTAL").Value - .Fields("VL_DESCONTO_ITEM").Value)
                ' ISNULL in the query turns a missing item count into 0, so this box never
                ' receives NULL.
                ed_NrItens.Text = .Fields("NR_ITENS").Value
            End With

            ' Runs after all five boxes are filled, so the formatting applies to the new values.
            Call Formata_Campos()

        Catch Err_Renamed As System.Exception
            Call Trata_Erros(Err_Renamed.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Packs the current form values into the argument object for OrdemServicoRequisicaoCaller. The
    ''' operation is passed as the combo index, not its text.
    ''' </summary>
    Private Function CarregarDadosConstrutoresOrdemServicoRequisicaoCaller() _
        As DadosConstrutoresValidarOrdemServicoRequisicao.DadosConstrutoresValidarOrdemServicoRequisicaoCaller
        Return New DadosConstrutoresValidarOrdemServicoRequisicao.DadosConstrutoresValidarOrdemServicoRequisicaoCaller _
        With
            {
                .Lbl_Cod = Lbl_Cod.Text,
                .Txt_Ordem_Servico = txt_Ordem_Servico.Text,
                .Cmb_Operacao = cmb_Operacao.SelectedIndex,
                .NomeFormulario = Me.Name
            }
    End Function

    ''' <summary>
    ''' Order matters: guards run first, then the save, status and permission checks, then one
    ''' transaction for the status and stock. After the commit come the ficha técnica update, the
    ''' reload, accounting and OS items.
    ''' </summary>
    Private Sub Finalizar_Requisicao()
        Dim TbAux As ADODB.Recordset = Nothing
        Dim Sql As String
        Dim Mensagem_Erro As String

        Dim mensagemValidarEstoque As String

        Try

            ' A True result stops finalization before anything is validated or saved.
            If ValidarRequisaoOrigemPraticagem() Then Exit Sub

            ' The validator sees the form values as they are now, before Gravar. A False result
            ' ends the method without a message from this code.
            Dim result = New OrdemServicoRequisicaoCaller(CarregarDadosConstrutoresOrdemServicoRequisicaoCaller())
            If Not result.callValidar.Invoke() Then
                Exit Sub
            End If

            Mensagem_Erro = vbNullString

            'Valida Estoque Saldo Material (Requer Ajustes)
            If X_Valida_Estoque = True AndAlso cmb_Operacao.SelectedIndex = 0 Then

                ' The stock balance check runs only when X_Valida_Estoque is set and operation
                ' index 0 is chosen. An empty or Nothing message lets finalization continue; any
                ' other text is shown and blocks it.
                mensagemValidarEstoque = ValidarEstoqueRequisicao(txt_Codigo.Text)

                If Not String.IsNullOrEmpty(mensagemValidarEstoque) Then
                    MsgBox(mensagemValidarEstoque, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            ' Pending edits are saved before the checks below read Lbl_Cod and ed_Status. If the
            ' save leaves no numeric code, the method ends silently.
            Call Gravar(0)

            If Not IsNumeric(Lbl_Cod.Text) Then Exit Sub

            ' Status 2 is the value this method writes below, so a requisition that is already
            ' finalized is refused.
            If ed_Status.Text = 2 Then
                MsgBox("LANÇAMENTO JÁ ESTA FINALIZADO.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If


            ' The total is formatted to two decimals before the comparison. A total of 0.004
            ' becomes "0.00", which is not above zero, so it is rejected like an empty
            ' requisition.
            If Format(CDbl(ed_VlTotal.Text), "0.00") <= 0 Then
                MsgBox("Não é possível finalizar requisições sem produtos ou serviços!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            'Verificar se o Usuário Pode Finalizar Requisição 

            frm_Principal.st_Status.Text = "Aguarde... Verificando Pemissão de Finalizar Requisição."
            Application.DoEvents()

            ' Reads the current user's X_PERMITIR_FINALIZAR_REQUISICAO flag; a False value stops
            ' here.
            If Not CBool(Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_PERMITIR_FINALIZAR_REQUISICAO", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")) Then
                MsgBox("Usuário sem Permissão de Finalizar Requisição de Estoque!" & vbCrLf _
                       & "Verifique as Configurações do Usuário." & vbCrLf _
                       & "[Menu / Gerenciador Empresa / Cadastro de Usuários].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Only an explicit No cancels; any other answer continues.
            If MsgBox("Confirma Finalizar Lançamento?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Lançamento."
            Application.DoEvents()

            ' The status update and every stock procedure below share this transaction. If it
            ' cannot start, the method stops before any write.
            If Not Transacao_Iniciar(Me) Then
                Exit Sub
            End If

            ' From this point, any exception reaches the Catch block, which calls
            ' Transacao_Cancelar.
            Sql = "UPDATE DBO.TBL_REQUISICAO SET CD_STATUS = 2 WHERE CD_REQUISICAO = " & LBL_Cod.Text
            ConexaoBd.CnBanco.Execute(Sql)

            ' ****** INÍCIO EXECUÇÃO PROCEDURES ******

            ' ATUALIZAR MATERIAIS
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Estoque - Gerando Entrada."
            Application.DoEvents()

            TbAux = New ADODB.Recordset

            With TbAux
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes RecordCount return the real row count. A server
                ' cursor may report -1 instead.
                .CursorLocation = CursorLocationEnum.adUseClient

                ' Returns one row per item, each carrying the header's company, branch and issue
                ' date that the stock procedures need.
                Sql = "SELECT DBO.TBL_REQUISICAO.CD_REQUISICAO, DBO.TBL_REQUISICAO_ITENS.CD_ID, DBO.TBL_REQUISICAO_ITENS.CD_ALMOXARIFADO, DBO.TBL_REQUISICAO_ITENS.CD_LOTE, DBO.TBL_REQUISICAO.DT_EMISSAO, DBO.TBL_REQUISICAO.CD_FILIAL, DBO.TBL_REQUISICAO.CD_EMPRESA, " _
                          & "DBO.TBL_REQUISICAO_ITENS.CD_MATERIAL FROM DBO.TBL_REQUISICAO INNER JOIN " _
                          & "DBO.TBL_REQUISICAO_ITENS ON DBO.TBL_REQUISICAO.CD_REQUISICAO = DBO.TBL_REQUISICAO_ITENS.CD_REQUISICAO " _
                          & "WHERE(DBO.TBL_REQUISICAO.CD_REQUISICAO = " & LBL_Cod.Text & ")"
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbAux, Sql)
                Sql = vbNullString

                If .RecordCount > 0 Then
                    Do While Not .EOF
                        ' The origin code is 42 for operation index 0 and 50 otherwise.
                        ' Cancela_Requisicao derives the same code to find this requisition's
                        ' kardex rows.
                        If cmb_Operacao.SelectedIndex = 0 Then
                            Origem_Estoque = 42
                        Else
                            Origem_Estoque = 50
                        End If

                        ' Arguments in order: company, origin, requisition, item id, issue date as
                        ' a quoted six-digit yyMMdd string, branch, material.
                        ConexaoBd.CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & .Fields("CD_EMPRESA").Value & ", " & Origem_Estoque & "," & .Fields("CD_REQUISICAO").Value _
                             & ", " & .Fields("CD_ID").Value & ", '" & Format(.Fields("DT_EMISSAO").Value, "yyMMdd") _
                             & "', " & .Fields("CD_FILIAL").Value & ", " & .Fields("CD_MATERIAL").Value)

                        ' Lot and warehouse balances are recalculated only when the item has a
                        ' numeric code; NULL or blank values skip the call.
                        If IsNumeric(.Fields("CD_LOTE").Value) Then
                            ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_LOTES " & .Fields("CD_LOTE").Value & ", " & .Fields("CD_MATERIAL").Value)
                        End If

                        If IsNumeric(.Fields("CD_ALMOXARIFADO").Value) Then
                            ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_ALMOXARIFADO " & .Fields("CD_ALMOXARIFADO").Value & ", " & .Fields("CD_MATERIAL").Value)
                        End If

                        .MoveNext()
                    Loop
                End If

                .Close()

            End With

            TbAux = Nothing

            ' Commits the transaction. If the commit fails, the method stops before the ficha
            ' técnica update, the reload, accounting and OS items.
            If Not Transacao_Finalizar(Me) Then
                Exit Sub
            End If

            ' Both the branch flag and the requisition configuration flag must be true before
            ' Atualiza_Ficha_Tecnica runs with origin 6. Each value is read from a one-column
            ' query filtered by company and branch.
            Dim empresa_atualiza_ficha_tecnica_em_entrada As Boolean = retornarValorConsulta(Of Boolean)(
                String.Format("SELECT X_ATUALIZA_FICHA_TECNICA_NFENTRADA FROM TBL_EMPRESAS_FILIAIS " _
                            &
                            "WHERE CD_EMPRESA = {0} AND CD_FILIAL = {1}", Variaveis.Codigo_Empresa, CLng(ed_Filial.Text)), False,
                False)
            Dim parametro_calcula_custo_medio As Boolean = retornarValorConsulta(Of Boolean)(
                String.Format("SELECT X_CALCULAR_CUSTO_MEDIO FROM TBL_CONFIGURACOES_REQUISICAO " _
                            &
                            "WHERE CD_EMPRESA = {0} AND CD_FILIAL = {1}", Variaveis.Codigo_Empresa, CLng(ed_Filial.Text)),
                False, False)

            If (empresa_atualiza_ficha_tecnica_em_entrada) Then
                If (parametro_calcula_custo_medio) Then
                    Atualiza_Ficha_Tecnica(6, LBL_Cod.Text, "", "")
                End If
            End If

            ' Everything from here runs after the commit, outside the transaction, so a failure
            ' here still reaches the Catch block after status 2 is stored.
            Codigo_Pesquisado = Lbl_Cod.Text

            Call Localizar()

            If Me.X_Gerar_Lancamento_Contabil = True Then
                frm_Principal.st_Status.Text = "Aguarde ... Gerando Contabilização."
                Application.DoEvents()
                ' The label text is converted implicitly to the Integer parameter, so it must
                ' still be numeric here.
                GerarContabilizacao(lbl_Cod.Text, Contabilizacao.OrigemContabilizacao.Requisicao)
            End If

            ' VERIFICAR PARAMETRO 
            If Me.X_Gerar_Item_OS = True AndAlso cmb_Operacao.SelectedIndex = 0 Then
                ' OS items are generated only when X_Gerar_Item_OS is set and operation index 0 is
                ' chosen.
                Gerar_Itens_Ordem_Servico()
            End If

        Catch Err_Renamed As System.Exception

            ' The recordset is closed first. The transaction cancel runs in its own Try, so an
            ' error there does not replace the original message given to Trata_Erros.
            Fechar_Recordset(TbAux)
            Try
                Call Transacao_Cancelar(Me)
            Catch
            End Try
            Call Trata_Erros(Err_Renamed.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing unless the global X_Contabilizar is set. Otherwise it builds a Contabilizacao
    ''' on the shared connection for this origin, code and user, and processes it at once.
    ''' </summary>
    Private Sub GerarContabilizacao(ByVal CodigoLancamento As Integer, ByVal Origem As Contabilizacao.OrigemContabilizacao)

        If Variaveis.X_Contabilizar = True Then

            frm_Principal.st_Status.Text = "Gerando Lançamentos Contabeis."
            Application.DoEvents()

            Dim lancamentoContabil As New Contabilizacao.Contabilizacao(ConexaoBd.CnBanco, Origem, CodigoLancamento, False,
                                                                    Codigo_Usuario)
            lancamentoContabil.ProcessarLancamento()

            frm_Principal.st_Status.Text = "Pronto."
        End If

    End Sub

    ''' <summary>
    ''' Undoes a finalization: it accepts only status 2, checks the fiscal period and the cancel
    ''' permission, then sets status 4. It recalculates stock, deletes this requisition's kardex,
    ''' OS-item and accounting rows in one transaction, and reloads the form.
    ''' </summary>
    Private Sub Cancela_Requisicao()
        Dim Sql As String
        Dim TbAux As ADODB.Recordset = Nothing

        Try

            If ValidarRequisaoOrigemPraticagem() Then Exit Sub

            If Not IsNumeric(Lbl_Cod.Text) Then Exit Sub

            If ed_Status.Text <> 2 Then
                MsgBox("O STATUS DO DOCUMENTO NÃO PERMITE O CANCELAMENTO.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Verificar se a data não está num período fiscal já fechado

            If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, ed_Filial.Text, txt_DtEmissao.Text) Then
                ' A True result marks the issue date as inside a closed period, and cancellation
                ' stops.
                Exit Sub
            End If

            'Verificar se o Usuário Pode Finalizar Requisição 

            frm_Principal.st_Status.Text = "Aguarde... Verificando Pemissão de Finalizar Requisição."
            Application.DoEvents()

            ' Cancellation uses its own flag, X_PERMITIR_CANCELAR_REQUISICAO, which is separate
            ' from the finalize permission.
            If Not CBool(Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_PERMITIR_CANCELAR_REQUISICAO", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")) Then
                MsgBox("Usuário sem Permissão de Cancelar Requisição de Estoque!" & vbCrLf _
                       & "Verifique as Configurações do Usuário." & vbCrLf _
                       & "[Menu / Gerenciador Empresa / Cadastro de Usuários].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Only an explicit No cancels; any other answer continues.
            If MsgBox("Confirma Cancelar Lançamento?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Lançamento."
            Application.DoEvents()

            ' If the transaction cannot start, nothing has been changed yet.
            If Not Transacao_Iniciar(Me) Then
                Exit Sub
            End If

            ' Status 4 is the cancelled state. The check above allows only status 2 to reach this
            ' line.
            Sql = "UPDATE DBO.TBL_REQUISICAO SET CD_STATUS = 4 WHERE CD_REQUISICAO = " & LBL_Cod.Text
            ConexaoBd.CnBanco.Execute(Sql)

            ' ****** INÍCIO EXECUÇÃO PROCEDURES ******

            ' ATUALIZAR MATERIAIS
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Estoque - Cancelando Entrada."
            Application.DoEvents()

            TbAux = New ADODB.Recordset

            Sql = vbNullString

            With TbAux
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT DBO.TBL_REQUISICAO.CD_REQUISICAO, DBO.TBL_REQUISICAO_ITENS.CD_ID, DBO.TBL_REQUISICAO_ITENS.CD_ALMOXARIFADO, DBO.TBL_REQUISICAO_ITENS.CD_LOTE, DBO.TBL_REQUISICAO.DT_EMISSAO, DBO.TBL_REQUISICAO.CD_FILIAL, DBO.TBL_REQUISICAO.CD_EMPRESA, " _
                          & "DBO.TBL_REQUISICAO_ITENS.CD_MATERIAL FROM DBO.TBL_REQUISICAO INNER JOIN " _
                          & "DBO.TBL_REQUISICAO_ITENS ON DBO.TBL_REQUISICAO.CD_REQUISICAO = DBO.TBL_REQUISICAO_ITENS.CD_REQUISICAO " _
                          & "WHERE(DBO.TBL_REQUISICAO.CD_REQUISICAO = " & LBL_Cod.Text & ")"
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbAux, Sql)
                Sql = vbNullString

                ' As in Finalizar_Requisicao, the origin code comes from the current operation
                ' combo: 42 for index 0, 50 otherwise.
                If .RecordCount > 0 Then

                    Do While Not .EOF

                        If cmb_Operacao.SelectedIndex = 0 Then
                            Origem_Estoque = 42
                        Else
                            Origem_Estoque = 50
                        End If
                        ConexaoBd.CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & .Fields("CD_EMPRESA").Value & ", " & Origem_Estoque & "," & .Fields("CD_REQUISICAO").Value _
                             & ", " & .Fields("CD_ID").Value & ", '" & Format(.Fields("DT_EMISSAO").Value, "yyMMdd") _
                             & "', " & .Fields("CD_FILIAL").Value & ", " & .Fields("CD_MATERIAL").Value)

                        ' The four kardex deletes filter only by origin and requisition code, not
                        ' by item. The first iteration removes every matching row, and later
                        ' iterations find nothing more to delete.
                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO  " _
                                        & vbTab & vbTab &
                                        "WHERE (CD_ORIGEM = " & Origem_Estoque & ") AND (CD_LANCAMENTO = " &
                                        LBL_Cod.Text & ")")
                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE  " _
                                        & vbTab & vbTab &
                                        "WHERE (CD_ORIGEM = " & Origem_Estoque & ") AND (CD_LANCAMENTO = " &
                                        LBL_Cod.Text & ")")
                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES " _
                                        &
                                        "WHERE (CD_ORIGEM = " & Origem_Estoque & ") AND (CD_LANCAMENTO = " &
                                        LBL_Cod.Text & ")")
                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_ALMOXARIFADO " _
                                        &
                                        "WHERE (CD_ORIGEM = " & Origem_Estoque & ") AND (CD_LANCAMENTO = " &
                                        LBL_Cod.Text & ")")

                        ' Lot and warehouse balances are recalculated after the kardex deletes,
                        ' and only for items with numeric codes.
                        If IsNumeric(.Fields("CD_LOTE").Value) Then
                            ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_LOTES " & .Fields("CD_LOTE").Value & ", " & .Fields("CD_MATERIAL").Value)
                        End If
                        If IsNumeric(.Fields("CD_ALMOXARIFADO").Value) Then
                            ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_ALMOXARIFADO " & .Fields("CD_ALMOXARIFADO").Value & ", " & .Fields("CD_MATERIAL").Value)
                        End If

                        .MoveNext()
                    Loop

                End If

                .Close()

            End With

            TbAux = Nothing


            ' EXCLUIR OS ITENS DA ORDEM VINCULADA 

            frm_Principal.st_Status.Text = "Aguarde... Excluindo Produtos da OS Vinculada."
            Application.DoEvents()

            ' Removes the OS item rows linked to this requisition through CD_REQUISICAO.
            Deleta_RegTabela("TBL_ORDEM_SERVICO_ITENS", "CD_REQUISICAO", Lbl_Cod.Text)

            frm_Principal.st_Status.Text = "Aguarde... Excluindo Lançamento Contábil."
            Application.DoEvents()

            ' Accounting entries are deleted by this code together with origin 51, inside the same
            ' transaction.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_CONTABIL_LANCAMENTOS_CTB WHERE CD_LANCAMENTO = " & Lbl_Cod.Text & " AND CD_ORIGEM = 51")

            ' Commits the transaction. The reload through Codigo_Pesquisado and Localizar runs
            ' only after a successful commit.
            If Not Transacao_Finalizar(Me) Then
                Exit Sub
            End If
            Codigo_Pesquisado = Lbl_Cod.Text
            Call Localizar()

        Catch Err_Renamed As System.Exception
            ' The cleanup matches Finalizar_Requisicao: close the recordset, attempt the cancel in
            ' its own Try, then report the original error.
            Fechar_Recordset(TbAux)
            Try
                Call Transacao_Cancelar(Me)
            Catch
            End Try
            Call Trata_Erros(Err_Renamed.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
