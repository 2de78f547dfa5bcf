' Turns the purchase request shown on this form into a purchase quotation, and handles the form's
' keyboard shortcuts, toolbar buttons and closing. Gerar_Cotacao stages the request's items in
' TMP_IMPORTAR_LANCAMENTOS, keyed by the current user. Between Transacao_Iniciar and
' Transacao_Finalizar it builds the quotation header and items from that staging. It then runs the
' tax and total stored procedures and opens the quotation form. The toolbar buttons do no work
' themselves: each sends its configured key through SendKeys, so every action goes through the
' KeyDown dispatcher.
Imports ADODB
Partial Public Class frm_Compras_Solicitacao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Creates one quotation from the request whose code is in lbl_Cod, and refuses if a quotation
    ''' already references it. The request is stamped as finished and its items are staged before
    ''' Transacao_Iniciar. The header and items are written before Transacao_Finalizar, and taxes
    ''' and totals are computed only after it returns True.
    ''' </summary>
    Private Sub Gerar_Cotacao()
        Try
            ' CodigoCotacao first holds any existing quotation for the request, and later the code
            ' of the newly created one.
            Dim CodigoCotacao As String = ""
            Dim CondicaoPagamento As String = ""
            Dim FormaPagamento As String = ""
            Dim Entidade_Compra As String = ""
            Dim SQL As String = ""

            ' A record without a numeric code cannot be used. This check is what lets lbl_Cod.Text
            ' be concatenated directly into every statement below.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' Pending field validation errors stop generation, and Seta_Foco_Erro moves focus to a
            ' flagged control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe NF Emitida para o Orçamento Atual."
            Application.DoEvents()

            ' Only a numeric CD_COTACAO found for this request blocks generation; any other result
            ' lets it continue.
            CodigoCotacao = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_COTACAO", "TBL_COMPRAS_COTACAO", "CD_SOLICITACAO = " & lbl_Cod.Text, "", "")

            If IsNumeric(CodigoCotacao) Then
                MsgBox("Solicitação ja Gerada para a Cotação Nr: " & CodigoCotacao, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Gerar Cotação de Compra?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            ' CONVERT style 112 writes the current date as eight digits in yyyymmdd order, with no
            ' time part. This update runs before Transacao_Iniciar is called.
            CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_SOLICITACAO SET DT_FINALIZACAO = CONVERT(CHAR(8),GETDATE(), 112) WHERE CD_SOLICITACAO = " & lbl_Cod.Text)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Carteira."
            Application.DoEvents()

            ' Both this lookup and the next pass an empty filter, so each takes whatever
            ' Busca_Campo_Tabela returns for the unfiltered table. Note that CondicaoPagamento
            ' holds a CD_CARTEIRA and is written to the CD_CARTEIRA column below.
            CondicaoPagamento = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_CARTEIRA", "TBL_FINANCEIRO_CARTEIRA", "", "", "")

            frm_Principal.st_Status.Text = "Aguarde... Buscando Forma de Pagamento."
            Application.DoEvents()

            FormaPagamento = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_FORMA_PAGAMENTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "", "", "")

            frm_Principal.st_Status.Text = "Aguarde... Buscando Forma de Pagamento."
            Application.DoEvents()

            ' The value later written as CD_FORNECEDOR is the entity linked to the current branch
            ' Codigo_Filial, not a value chosen on the form.
            Entidade_Compra = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_ENTIDADE", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial, "", "")

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()
            ' Staging rows are per user, so only this user's rows are cleared. This must run
            ' before the INSERT, so that rows left from an earlier run are not copied into this
            ' quotation.
            CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)

            frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
            Application.DoEvents()
            ' Copies every item of the request into staging. CD_LANCAMENTO receives the request
            ' code and CD_IMPORTACAO the item's CD_SOLICITACAO, which the item loop later uses to
            ' mark the request. PR_REDUCAO, the _MOEDA values, VL_CUSTO and
            ' NR_MARGEM_SITUACAO_TRIBUTARIA are not set here but are read back from staging later.
            CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " &
                            "(CD_LANCAMENTO,       CD_ITEM, CD_MATERIAL,     CD_USUARIO,         DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, DS_OBS, CD_IMPORTACAO,  CD_CENTRO_CUSTO , " &
                             "CD_CONTA_GERENCIAL, CD_ORDEM_SERVICO, AL_IPI, PR_PIS, PR_COFINS, AL_ICMS, VL_UNITARIO, VL_TOTAL)" &
                              "SELECT                                " & lbl_Cod.Text & ", CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, DS_OBS, " &
                                                                         "CD_SOLICITACAO, CD_CENTRO_CUSTO , CD_CONTA_GERENCIAL, CD_ORDEM_SERVICO, AL_IPI, PR_PIS, PR_COFINS, AL_ICMS, " &
                                                                         "VL_UNITARIO, VL_TOTAL " &
                                                              "FROM DBO.TBL_COMPRAS_SOLICITACAO_ITENS " &
                                                              "WHERE CD_SOLICITACAO = " & lbl_Cod.Text)

            ' If the transaction cannot be started, the method simply returns with no message of
            ' its own.
            If Not Transacao_Iniciar(Me) Then Exit Sub

            ' A company and branch setting that decides whether the request's DS_OBS text is
            ' carried into the quotation's DS_OBS.
            Dim GerarObservacoesAutomaticasSolicitacaoCompra = _notaCompraRepositorio.ObterConfiguracoesCompras(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial).GerarObsercacoesAutomaticasSolicitacaCompra

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Ordem de Compra."
            Application.DoEvents()
            Dim Selecao As String = "Importacao Solicitacao "
            Selecao = Selecao & Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_OBS", "TBL_COMPRAS_SOLICITACAO", "CD_SOLICITACAO = " & lbl_Cod.Text, "", "")
            ' Example: the 23-character prefix plus a 190-character DS_OBS gives 213 characters.
            ' That is cut to the first 200 and then trimmed, so the result is never longer than
            ' 200.
            If Selecao.Length > 200 Then Selecao = Selecao.Substring(0, 200).Trim
            ' The header is selected from the request row, so CD_FILIAL and CD_EMPRESA come from
            ' the request. {0} is the branch entity, {1} FormaPagamento, {2} CondicaoPagamento,
            ' {3} and {4} the user, {5} and {8} the request code, and {6} the status-bar user name
            ' with quotes doubled. {7} is either the quoted Selecao or an empty string literal,
            ' depending on the setting. CD_PRAZO_ENTREGA is NULL and the other codes are fixed
            ' numbers.
            CnBanco.Execute("INSERT INTO DBO.TBL_COMPRAS_COTACAO " &
                            "(CD_FILIAL, CD_EMPRESA,  CD_FORNECEDOR, CD_PRAZO_ENTREGA, CD_ORIGEM_DADOS, CD_STATUS,     CD_FORMA_PAGAMENTO,    CD_CARTEIRA, CD_FRETE,          " &
                             "CD_USUARIO,     CD_USUARIOAT, CD_SOLICITACAO,                      DS_COMPRADOR, DT_CADASTRO, DT_ATUALIZACAO, DT_EMISSAO,  DS_OBS)" &
                             String.Format("SELECT                               CD_FILIAL, CD_EMPRESA, {0},             NULL,              21,         1,  {1}, {2},        1, " &
                                           "   {3}, {4}, {5}, '{6}',   GETDATE(),      GETDATE(),  GETDATE(),  {7} " &
                                           "FROM DBO.TBL_COMPRAS_SOLICITACAO WHERE CD_SOLICITACAO = {8}",
                                           Entidade_Compra, FormaPagamento, CondicaoPagamento, Codigo_Usuario, Codigo_Usuario,
                                           lbl_Cod.Text, frm_Principal.st_Usuario.Text.Replace("'", "''"), IIf(GerarObservacoesAutomaticasSolicitacaoCompra, "'" & Selecao.Replace("'", "''") & "'", "''"), lbl_Cod.Text))
            SQL = ""
            ' CodigoCotacao is replaced by what Busca_Identity returns for the table. The item
            ' copy, status updates and tax calculation all depend on this value being numeric.
            CodigoCotacao = Busca_Identity("TBL_COMPRAS_COTACAO")
            ' Remembers the last request code whose status was updated, so each distinct
            ' CD_IMPORTACAO triggers the two UPDATEs only once.
            Dim Codido_Solicitacao_Anterior As String = ""
            If IsNumeric(CodigoCotacao) Then
                Dim RsItens As Recordset = New Recordset
                With RsItens
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' Reads back only this user's staging rows. The query has no ORDER BY, so item
                    ' numbering follows the order the recordset returns.
                    SQL = "SELECT CD_LANCAMENTO, CD_ITEM, DS_OBS, CD_IMPORTACAO FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")"
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RsItens, SQL)
                    SQL = String.Empty
                    If .RecordCount > 0 Then
                        ' Quotation items are renumbered from 1 in recordset order rather than
                        ' keeping the request's CD_ITEM. For example, staging rows read as items
                        ' 2, 5 and 9 become quotation items 1, 2 and 3.
                        Dim Item As Integer = 1
                        .MoveFirst()
                        Do While Not .EOF
                            frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                            Application.DoEvents()
                            ' Selects from staging by user and the current CD_ITEM, so the item
                            ' columns come from staging, while CD_COTACAO, the new item number and
                            ' both user columns are spliced in.
                            CnBanco.Execute("INSERT INTO DBO.TBL_COMPRAS_COTACAO_ITENS " &
                                            "(CD_COTACAO,          CD_ITEM,     CD_MATERIAL,     CD_USUARIO,             CD_USUARIOAT,       AL_ICMS, AL_IPI, PR_REDUCAO, " &
                                             "NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, PR_PIS, PR_COFINS, " &
                                             "NR_MARGEM_SITUACAO_TRIBUTARIA, VL_CUSTO, DS_OBS, DS_MATERIAL, DS_UNIDADE, CD_CENTRO_CUSTO , CD_CONTA_GERENCIAL, CD_ORDEM_SERVICO)" &
                                              "SELECT                                 " & CodigoCotacao & ", " & Item & ", CD_MATERIAL, " & Codigo_Usuario & ", " &
                                              Codigo_Usuario & ", AL_ICMS, AL_IPI, PR_REDUCAO, NR_QUANTIDADE, VL_UNITARIO, " &
                                              "VL_TOTAL, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, PR_PIS, PR_COFINS, NR_MARGEM_SITUACAO_TRIBUTARIA, VL_CUSTO, DS_OBS, " &
                                              "DS_MATERIAL, DS_UNIDADE, CD_CENTRO_CUSTO , CD_CONTA_GERENCIAL, CD_ORDEM_SERVICO " &
                                              "FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ITEM = " & .Fields("CD_ITEM").Value & "")
                            frm_Principal.st_Status.Text = "Aguarde... Calculando Totais."
                            Application.DoEvents()
                            ' Totals are recalculated after every inserted item, and again at the
                            ' end once taxes are computed.
                            CnBanco.Execute("SP_TOTAL_COMPRAS_COTACAO " & CodigoCotacao)
                            ' Rows with a non-numeric CD_IMPORTACAO leave the request untouched.
                            ' Codido_Solicitacao_Anterior starts empty, so the first numeric value
                            ' always differs from it. Every row staged above carries this
                            ' request's code, so the UPDATEs run on the first row.
                            If IsNumeric(.Fields("CD_IMPORTACAO").Value) Then
                                If Codido_Solicitacao_Anterior <> .Fields("CD_IMPORTACAO").Value.ToString Then
                                    Codido_Solicitacao_Anterior = .Fields("CD_IMPORTACAO").Value
                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Status da Cotação."
                                    Application.DoEvents()
                                    ' Sets the request's status to 2 and flags all of its items
                                    ' with X_GEROU_COTACAO = 1 in one statement.
                                    CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_SOLICITACAO SET CD_STATUS = 2 WHERE CD_SOLICITACAO = " & Codido_Solicitacao_Anterior)
                                    CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_SOLICITACAO_ITENS SET X_GEROU_COTACAO = 1 WHERE CD_SOLICITACAO = " & Codido_Solicitacao_Anterior)
                                End If
                            End If
                            Item += 1
                            Application.DoEvents()
                            .MoveNext()
                        Loop
                    End If
                    .Close()
                End With
                RsItens = Nothing
            End If

            ' A False return ends the method before the tax calculation and the success message.
            If Not Transacao_Finalizar(Me) Then Exit Sub

            Dim Rs_Dados As Recordset = New Recordset
            If IsNumeric(CodigoCotacao) Then
                frm_Principal.st_Status.Text = "Aguarde... Buscando Itens para Calculo de Impostos."
                Application.DoEvents()
                With Rs_Dados
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' Re-reads the items just written, so taxes are computed for what the
                    ' quotation holds rather than for the staging rows.
                    SQL = "SELECT CD_COTACAO, CD_MATERIAL, CD_ITEM FROM DBO.TBL_COMPRAS_COTACAO_ITENS WHERE (CD_COTACAO= " & CodigoCotacao & ")"
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rs_Dados, SQL)
                    SQL = String.Empty
                    If (.RecordCount > 0) Then
                        Do While Not .EOF
                            frm_Principal.st_Status.Text = "Aguarde... Calculando Impostos."
                            Application.DoEvents()
                            ' Each item goes to two procedures, the ordem-compra one first and the
                            ' cotacao one second, each given the quotation code, item number and
                            ' material code.
                            CnBanco.Execute("SP_CALCULA_IMPOSTOS_COMPRAS_ORDEM_COMPRA " & CodigoCotacao & "," & .Fields("CD_ITEM").Value & "," & .Fields("CD_MATERIAL").Value)
                            CnBanco.Execute("SP_CALCULA_IMPOSTOS_COMPRAS_COTACAO " & CodigoCotacao & "," & .Fields("CD_ITEM").Value & "," & .Fields("CD_MATERIAL").Value)
                            .MoveNext()
                        Loop
                    End If
                    .Close()
                End With
                Rs_Dados = Nothing
            End If

            frm_Principal.st_Status.Text = "Aguarde... Calculando Totais."
            Application.DoEvents()

            ' Runs once more after the tax procedures, so the header totals include the computed
            ' taxes.
            CnBanco.Execute("SP_TOTAL_COMPRAS_COTACAO " & CodigoCotacao)

            MsgBox("COTAÇÃO GERADA COM SUCESSO!", vbInformation, My.Application.Info.Title)

            'Exibe o Registro gravado
            Codigo_Pesquisado = lbl_Cod.Text
            ' Localizar is called while Codigo_Pesquisado holds the request code.
            ' Codigo_Pesquisado is then switched to the new quotation code for the quotation form
            ' opened next.
            Localizar()
            Codigo_Pesquisado = CodigoCotacao
            CodigoCotacao = String.Empty
            Codido_Solicitacao_Anterior = String.Empty
            ' Only a positive quotation code opens the quotation form. frm_Nome is set and any
            ' existing frm_Compras_Cotacao is disposed before CentraMDIFilho shows it.
            If Codigo_Pesquisado > 0 Then
                frm_Nome = "CHAMOU_CADASTRO"
                If Not frm_Compras_Cotacao.IsDisposed Then frm_Compras_Cotacao.Dispose()
                CentraMDIFilho(frm_Principal, frm_Compras_Cotacao, 0)
            End If

        Catch ex As Exception
            ' The nested Try discards any failure while cancelling, so the original exception is
            ' the one reported through Trata_Erros.
            Try
                Transacao_Cancelar(Me)
            Catch exCancelar As Exception
            End Try
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Set_Registro_Bloqueado receives TbSolicitacao, so it is called before that recordset is
    ''' closed. Each recordset is closed only if it is open, then released, and Libera_Form runs
    ''' last.
    ''' </summary>
    Private Sub frm_Compras_Solicitacao_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Set_Registro_Bloqueado(True, 0, TbSolicitacao, Me)
            If TbSolicitacao.State = ConnectionState.Open Then TbSolicitacao.Close()
            TbSolicitacao = Nothing
            If TbSolicitacao_Total.State = ConnectionState.Open Then TbSolicitacao_Total.Close()
            TbSolicitacao_Total = Nothing
            If TbPermissoes.State = ConnectionState.Open Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every action is chosen by comparing the key with configurable codes such as Cd_Novo and
    ''' Cd_Salvar, and only when Shift is not held. The toolbar buttons also reach this handler
    ''' through SendKeys.
    ''' </summary>
    Private Sub frm_Compras_Solicitacao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Novo(0)
                If txt_Codigo.Enabled Then txt_Codigo.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                ' Before searching, a save is offered to a user with X_ALTERAR permission, while
                ' btn_Editar is disabled and the current code exists in TBL_COMPRAS_SOLICITACAO.
                ' Declining clears the error markers instead.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_COMPRAS_SOLICITACAO", "CD_SOLICITACAO", 0) Then
                            If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' If validation errors remain, for example after a save that did not pass, the
                ' search form is not opened.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                    Exit Sub
                End If
                ' frm_Nome is set to this form's name before Centra_Pesquisa is called, and
                ' Localizar runs after that call.
                frm_Nome = Me.Name
                Centra_Pesquisa(frm_PesqCompras_Solicitacao, "frm_Compras_Solicitacao", False, False)
                Localizar()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Focus goes to txt_Codigo, when it is enabled, before Cancelar runs.
                If txt_Codigo.Enabled Then txt_Codigo.Focus()
                Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_COMPRAS_SOLICITACAO", "SEL_COMPRAS_SOLICITACAO")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Compras_Solicitacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' Sends the key name that Busca_Descricao_Tecla gives for Cd_Novo, wrapped in braces,
            ' so the click is handled by the KeyDown handler like a keystroke. Each button below
            ' follows the same pattern.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Unlike the other buttons, this one sets frm_Chamou to this form's name before
            ' sending the search key.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
