' Creates a stock-transfer request from the open counter quote and moves the quote to its next
' status. Gerar_Solicitacao_Transferencia checks the quote's status and that no request is linked
' to it yet. It then finds the source branch, first through Buscar_Filial_Origem_Transferência and
' then through company and CNPJ lookups. It writes one header row to TBL_COMPRAS_SOLICITACAO and
' item rows built from the quote's materials grouped together. The button handlers choose the mode
' flags that decide which items go in and with what quantity. btn_Atualiza_Status_Click saves and
' reloads the quote, runs a chain of checks, and passes the status change to
' Procedures.AtualizarSituacaoOrcamento. All of this shares the form's controls (lbl_Cod,
' txt_Status_Situacao) and the session values Codigo_Empresa, Codigo_Filial and Codigo_Usuario.
Partial Public Class frm_Orcamentos_Balcao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' With (False, x), every grouped material is written at its full quoted quantity. With (True,
    ''' False), only materials whose quoted total exceeds the branch stock are written, at full
    ''' quantity. With (True, True), the same filter applies but only the shortfall is requested.
    ''' The flags also pick the suffix added to DS_OBS.
    ''' </summary>
    Private Sub Gerar_Solicitacao_Transferencia(ByVal X_Sem_Estoque As Boolean, ByVal X_Diferenca_Estoque As Boolean)
        Try

            ' An empty item grid stops the method before any database read or write.
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            ' The status permission check runs only when the status field holds a number; a blank
            ' status skips the check and the method goes on.
            If IsNumeric(txt_Status_Situacao.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Validação Situação Permite Gerar Solicitação TRF."
                Application.DoEvents()

                ' The X_PERMITE_SOLICITACAO_TRANSFERENCIA flag of the current status decides this;
                ' if the returned text cannot be converted, CBool raises and the Catch block
                ' reports it.
                If Not CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_PERMITE_SOLICITACAO_TRANSFERENCIA", "TBL_STATUS_ORDEM_SERVICO", "CD_STATUS = " & txt_Status_Situacao.Text, "", "")) Then
                    MsgBox("Situação do Lançamento não Permite Gerar Solicitação de Transferência!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Solicitação para o Orçamento Atual."
            Application.DoEvents()
            ' A quote can have only one request: any numeric CD_SOLICITACAO already stored against
            ' this CD_ORCAMENTO ends the method.
            Dim Nr_Sol As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_SOLICITACAO", "TBL_COMPRAS_SOLICITACAO", "CD_ORCAMENTO = " & lbl_Cod.Text, "", "")
            If IsNumeric(Nr_Sol) Then
                MsgBox("Orçamento já Vinculado a Solicitação de Transferência Nr: " & Nr_Sol, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Gerar Solicitação de Transferência?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            Dim Rst As New ADODB.Recordset
            Dim Tabela As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Buscando Data Atual do Servidor."
            Application.DoEvents()
            ' The server time is read once and written on the header and on every item, so all
            ' rows of one request share the same DT_ATUALIZACAO.
            Dim Dt_Atualizacao As String = Busca_DataHora_Servidor(4)

            Dim X_FilialOrigem As String = String.Empty

            ' The source branch is found in this order: the origin configured for the quote's
            ' company and branch, then the filial whose CPF/CNPJ matches the company's CNPJ, then
            ' the company's filials ordered by code. If every lookup fails, X_FilialOrigem keeps
            ' the non-numeric text returned by the last one.
            Dim Filial_Origem_Transferência As String = Buscar_Filial_Origem_Transferência()
            If IsNumeric(Filial_Origem_Transferência) = True Then
                X_FilialOrigem = Filial_Origem_Transferência
            Else
                Dim xCrypt As New Cryptografia

                frm_Principal.st_Status.Text = "Aguarde... Buscando CNPJ Empresa."
                Application.DoEvents()
                Dim X_CNPJ As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CNPJCPF", "TBL_EMPRESAS", "CD_EMPRESA = " & Codigo_Empresa, "", "")
                ' The stored company CNPJ goes through clsCrypto with False before it is compared
                ' with NR_CPFCNPJ in the SEL_EMPRESAS_FILIAIS lookup.
                X_CNPJ = xCrypt.clsCrypto(X_CNPJ, False)

                frm_Principal.st_Status.Text = "Aguarde... Buscando Código Matriz."
                Application.DoEvents()
                X_FilialOrigem = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FILIAL", "SEL_EMPRESAS_FILIAIS", "NR_CPFCNPJ = '" & X_CNPJ & "'", "", "")
                If Not IsNumeric(X_FilialOrigem) Then
                    ' The ORDER BY is passed inside the condition argument, so it is appended to
                    ' the filter on the company's filials.
                    X_FilialOrigem = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_EMPRESA = " & Codigo_Empresa & " ORDER BY CD_FILIAL", "", "")
                End If
            End If


            Dim X_Cod_Solicitacao As Long = 0

            frm_Principal.st_Status.Text = "Aguarde... Gerando Nova Solicitação."
            Application.DoEvents()

            With Rst
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' The filter on CD_SOLICITACAO = 0 opens an updatable recordset (mode 1) that
                ' serves as the template for AddNew; read-only queries in this file use mode 0.
                Tabela = "SELECT * FROM DBO.TBL_COMPRAS_SOLICITACAO WHERE (CD_SOLICITACAO = 0)"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 1, Rst, Tabela)
                Tabela = String.Empty
                If .RecordCount <= 0 Then

                    frm_Principal.st_Status.Text = "Aguarde... Gravando Nova Solicitação."
                    Application.DoEvents()

                    .AddNew()

                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                    .Fields("CD_EMPRESA").Value = Codigo_Empresa

                    ' The logged-in branch is both the requesting filial and the destination;
                    ' goods flow from X_FilialOrigem to it.
                    .Fields("CD_FILIAL").Value = Codigo_Filial

                    .Fields("CD_FILIAL_ORIGEM").Value = X_FilialOrigem
                    .Fields("CD_FILIAL_DESTINO").Value = Codigo_Filial
                    .Fields("CD_STATUS").Value = 1
                    .Fields("CD_ORIGEM_DADOS").Value = 18
                    .Fields("DS_SOLICITANTE").Value = frm_Principal.st_Usuario.Text
                    ' Storing CD_ORCAMENTO here is what the duplicate check above finds on a later
                    ' attempt.
                    .Fields("CD_ORCAMENTO").Value = lbl_Cod.Text

                    If X_Sem_Estoque = True Then
                        If X_Diferenca_Estoque = False Then
                            .Fields("DS_OBS").Value = "Solicitação Referente Orçamento Nr.: " & lbl_Cod.Text & " - (Produtos Sem Estoque)"
                        Else
                            .Fields("DS_OBS").Value = "Solicitação Referente Orçamento Nr.: " & lbl_Cod.Text & " - (Diferença de Estoque)"
                        End If

                    Else
                        .Fields("DS_OBS").Value = "Solicitação Referente Orçamento Nr.: " & lbl_Cod.Text
                    End If

                    .Fields("DT_ATUALIZACAO").Value = Dt_Atualizacao

                    .Update()
                    ' The CD_SOLICITACAO read back after Update becomes the foreign key for every
                    ' item row written below.
                    X_Cod_Solicitacao = Rst.Fields("CD_SOLICITACAO").Value
                    Rst.Close()
                    Rst = Nothing
                End If
            End With

            Dim ts As New DataSet

            Dim xNr As Long

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens do Orçamento."
            Application.DoEvents()

            Dim RsContrato As New ADODB.Recordset
            With RsContrato
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Lines are grouped by material, description and unit, with quantities summed. For
                ' example, two lines of the same material with 3 and 5 units become one item of 8.
                Tabela = "SELECT CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, SUM(NR_QUANTIDADE) AS NR_QUANTIDADE FROM DBO.TBL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = " & lbl_Cod.Text & " GROUP BY CD_MATERIAL, DS_MATERIAL, DS_UNIDADE"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsContrato, Tabela)
                Tabela = String.Empty
                If .RecordCount > 0 Then

                    Dim Saldo As String = ""

                    Dim Rst_SolicitacaoItens As New ADODB.Recordset
                    Rst_SolicitacaoItens.ActiveConnection = ConexaoBd.CnBanco
                    Rst_SolicitacaoItens.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' xNr numbers the items from 1 and goes up only after an insert, so once the
                    ' loop ends, xNr minus 1 is the number of items written.
                    xNr = 1
                    While .EOF = False
                        If X_Sem_Estoque = True Then
                            'Verificar Estoque Filial
                            ts.Clear()
                            ' The stock of the current material at the logged-in branch is read,
                            ' and only the first row's NR_ESTOQUE is used. If no table or row
                            ' comes back, the material is skipped in the stock modes.
                            ts = Get_Estoque_Produto(.Fields("CD_MATERIAL").Value, Codigo_Filial, "")
                            If (ts.Tables.Count > 0) Then
                                If (ts.Tables(0).Rows.Count > 0) Then
                                    Saldo = CStr(CDbl(.Fields("NR_QUANTIDADE").Value))
                                    ' Example: 10 quoted against 4 in stock passes the test and
                                    ' writes 10, or 6 in difference mode. With 4 quoted and 4 in
                                    ' stock, nothing is written for that material.
                                    If CDbl(Saldo) > CDbl(ts.Tables(0).Rows(0)("NR_ESTOQUE").ToString) Then

                                        frm_Principal.st_Status.Text = "Aguarde... Gravando Item Solicitação."
                                        Application.DoEvents()

                                        With Rst_SolicitacaoItens
                                            ' The item recordset is closed (State 1 means open)
                                            ' and reopened for each insert, so every AddNew starts
                                            ' from a fresh empty template.
                                            If .State = 1 Then .Close()

                                            Tabela = "SELECT * FROM DBO.TBL_COMPRAS_SOLICITACAO_ITENS WHERE (CD_SOLICITACAO = 0)"
                                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 1, Rst_SolicitacaoItens, Tabela)
                                            Tabela = String.Empty

                                            .AddNew()
                                            .Fields("CD_USUARIO").Value = Codigo_Usuario
                                            .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                                            .Fields("CD_SOLICITACAO").Value = X_Cod_Solicitacao
                                            .Fields("CD_ITEM").Value = xNr
                                            .Fields("CD_MATERIAL").Value = RsContrato.Fields("CD_MATERIAL").Value
                                            .Fields("DS_MATERIAL").Value = RsContrato.Fields("DS_MATERIAL").Value
                                            .Fields("DS_UNIDADE").Value = RsContrato.Fields("DS_UNIDADE").Value

                                            If X_Diferenca_Estoque = False Then
                                                .Fields("NR_QUANTIDADE").Value = CDbl(Saldo)
                                            Else
                                                .Fields("NR_QUANTIDADE").Value = CDbl(Saldo) - CDbl(ts.Tables(0).Rows(0)("NR_ESTOQUE").ToString)
                                            End If

                                            .Fields("DT_ATUALIZACAO").Value = Dt_Atualizacao
                                            .Update()
                                            xNr += 1
                                        End With
                                    End If
                                End If
                            End If
                        Else
                            ' With no stock filter, each grouped material is written with its full
                            ' summed quantity.
                            Saldo = CStr(CDbl(.Fields("NR_QUANTIDADE").Value))

                            frm_Principal.st_Status.Text = "Aguarde... Gravando Item Solicitação."
                            Application.DoEvents()

                            With Rst_SolicitacaoItens
                                If .State = 1 Then .Close()

                                Tabela = "SELECT * FROM DBO.TBL_COMPRAS_SOLICITACAO_ITENS WHERE (CD_SOLICITACAO = 0)"
                                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 1, Rst_SolicitacaoItens, Tabela)
                                Tabela = String.Empty

                                .AddNew()
                                .Fields("CD_USUARIO").Value = Codigo_Usuario
                                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                                .Fields("CD_SOLICITACAO").Value = X_Cod_Solicitacao
                                .Fields("CD_ITEM").Value = xNr
                                .Fields("CD_MATERIAL").Value = RsContrato.Fields("CD_MATERIAL").Value
                                .Fields("DS_MATERIAL").Value = RsContrato.Fields("DS_MATERIAL").Value
                                .Fields("DS_UNIDADE").Value = RsContrato.Fields("DS_UNIDADE").Value
                                .Fields("NR_QUANTIDADE").Value = CDbl(Saldo)
                                .Fields("DT_ATUALIZACAO").Value = Dt_Atualizacao
                                .Update()
                                xNr += 1
                            End With
                        End If

                        .MoveNext()
                    End While
                    ' The item recordset is closed once after the loop; the header recordset was
                    ' released right after its insert.
                    If Rst_SolicitacaoItens.State = 1 Then Rst_SolicitacaoItens.Close()
                End If
                .Close()
                RsContrato = Nothing
            End With

            ' If no item was written, xNr is still 1. The header is then deleted by its code
            ' through a parameterized statement, so no empty request remains and a later attempt
            ' is not blocked by the duplicate check.
            If xNr <= 1 Then
                Executar_Consulta("DELETE FROM DBO.TBL_COMPRAS_SOLICITACAO WHERE CD_SOLICITACAO = ?", X_Cod_Solicitacao)
                MsgBox("Nenhum Item Necessita de Transferência. Solicitação não Gerada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' The log entry is written only after items were created, keyed by the quote code.
            Call Gravar_Log_Manual(CLng(lbl_Cod.Text), "TBL_ORCAMENTOS", "", "GEROU SOLICITACAO TRANSFERENCIA - FUNCAO: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Me)

            MsgBox("SOLICITAÇÃO DE TRANSFERÊNCIA GERADA COM SUCESSO!" & vbNewLine & "Código da Solicitação: " & CStr(X_Cod_Solicitacao), MsgBoxStyle.Information, My.Application.Info.Title)

        Catch ex As Exception
            ' Any exception is passed to Trata_Erros with the method name; rows inserted before
            ' the failure are not removed here.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the CD_FILIAL_ORIGEM_TRANSFERENCIA set up for the quote's company and branch. It
    ''' returns an empty string when the quote is not found or an error occurs, and the caller
    ''' treats any non-numeric result as not configured.
    ''' </summary>
    Private Function Buscar_Filial_Origem_Transferência() As String
        Dim Filial_Origem_Transferência As String = String.Empty
        Try
            Dim Rst As New ADODB.Recordset
            Dim SQL As String = String.Empty

            With Rst
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                If .State = 1 Then .Close()

                ' The company and branch come from the stored quote rather than the session
                ' values, so the configuration used is the one for the quote's own branch.
                SQL = "SELECT CD_EMPRESA, CD_FILIAL FROM dbo.TBL_ORCAMENTOS WHERE CD_ORCAMENTO = " & lbl_Cod.Text
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL)
                SQL = String.Empty
                If .RecordCount > 0 Then
                    Filial_Origem_Transferência = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FILIAL_ORIGEM_TRANSFERENCIA", "TBL_CONFIGURACOES_ORCAMENTOS", "CD_EMPRESA = " & Rst.Fields("CD_EMPRESA").Value & " AND CD_FILIAL = " & Rst.Fields("CD_FILIAL").Value, "", "")
                End If
                If .State = 1 Then .Close()
            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

        Return Filial_Origem_Transferência
    End Function
    ''' <summary>
    ''' Calls the generator with (False, False): every grouped material at full quantity, with no
    ''' stock filter.
    ''' </summary>
    Private Sub btn_Solicitacao_Transferencia_Produtos_Sem_Estoque_Click(sender As Object, e As EventArgs) Handles btn_Solicitacao_Transferencia_Produtos_Sem_Estoque.Click
        Gerar_Solicitacao_Transferencia(False, False)
    End Sub

    Private Sub btn_Solicitacao_Transferencia_Produtos_Sem_Estoque_Click_1(sender As Object, e As EventArgs)
        Gerar_Solicitacao_Transferencia(True, False)
    End Sub

    ''' <summary>
    ''' Calls the generator with (True, True): only materials short in branch stock, requesting the
    ''' shortfall.
    ''' </summary>
    Private Sub btn_Solicitacao_Transferencia_Produtos_Diferenca_Estoque_Click(sender As Object, e As EventArgs) Handles btn_Solicitacao_Transferencia_Produtos_Diferenca_Estoque.Click
        Gerar_Solicitacao_Transferencia(True, True)
    End Sub

    ''' <summary>
    ''' The order is: offer to save pending edits, reload the quote, run the checks, save again,
    ''' call the status procedure, and reload on success.
    ''' </summary>
    Private Sub btn_Atualiza_Status_Click(sender As Object, e As EventArgs) Handles btn_Atualiza_Status.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' Salvar enabled while Editar is disabled marks the form as being in edit mode, so the
            ' user is offered a save before the reload.
            If btn_Salvar.Enabled = True AndAlso btn_Editar.Enabled = False Then
                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Call Gravar(0)
                End If
            End If

            ' Codigo_Pesquisado is set to the current code before Localizar, which reloads the
            ' quote.
            Variaveis.Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Call Localizar()

            If Not IsNumeric(txt_Status_Situacao.Text) Then Exit Sub
            If Not IsNumeric(txt_Cliente.Text) Then Exit Sub

            ' Status 2 is reported as finalized and status 4 as cancelled, and both stop the
            ' update; a non-numeric ed_Status makes CDbl raise into the Catch block.
            If CDbl(ed_Status.Text) = 2 Then
                MsgBox("ORÇAMENTO ATUAL ESTÁ FINALIZADO!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            ElseIf CDbl(ed_Status.Text) = 4 Then
                MsgBox("ORÇAMENTO ATUAL ESTÁ CANCELADO!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Situação de Finalização."
            Application.DoEvents()

            Dim X_Situacao_Concluidas As String
            ' The single CD_STATUS flagged X_FINALIZACAO = 1 is compared as text with the current
            ' status.
            X_Situacao_Concluidas = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_STATUS_ORDEM_SERVICO", "X_FINALIZACAO = 1", "", "")

            If txt_Status_Situacao.Text = X_Situacao_Concluidas Then
                MsgBox("Orçamento já Finalizado! Impossível Atualizar Situação.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' A user code of 0 skips the check. Any other user needs a row in
            ' TBL_USUARIOS_STATUS_SITUACOES for the current status, and an empty result means no
            ' permission.
            If Codigo_Usuario <> 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando Permissão de Situação do Usuário."
                Application.DoEvents()
                If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_USUARIOS_STATUS_SITUACOES", "CD_CODUSUARIO = " & Codigo_Usuario & " AND CD_STATUS = " & txt_Status_Situacao.Text, "", "") = "" Then
                    MsgBox("Usuário sem Permissão para Atualizar o Situação Atual!.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            ' A merged quote cannot have its status changed.
            If IsLancamentoMesclado() Then
                MsgBox("Orçamento Mesclado. Impossível Atualizar Situação.", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            End If

            If IsNumeric(txt_Cliente.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando se Exige Ordem de Compra."
                Application.DoEvents()
                ' When the client requires a purchase order, an empty order number sets an error
                ' on the field; otherwise the error is cleared. Verifica_ErrorProvider then sees
                ' this together with any error set elsewhere on the form.
                If CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_EXIGE_ORDEM_COMPRA", "TBL_ENTIDADES", "CD_ENTIDADE = " & txt_Cliente.Text, "", "")) Then
                    If Trim(txt_NrOrdemCompra.Text) = "" Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdemCompra, "Numero de Ordem de Compra do Cliente deve ser informado conforme configuração do cadastro.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdemCompra, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdemCompra, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The quote is saved again so the procedure works on stored data; it is reloaded only
            ' when the procedure returns True.
            Call Gravar(0)
            If Procedures.AtualizarSituacaoOrcamento(Me.Name, CLng(lbl_Cod.Text), CLng(txt_Status_Situacao.Text), txtNomeClienteTemp.Text) Then
                Variaveis.Codigo_Pesquisado = CLng(lbl_Cod.Text)
                Call Localizar()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
