' Handles a counter quote document's item price refresh, form closing, keyboard shortcuts and
' toolbar buttons. Each button sends its configured shortcut key with SendKeys, so every action
' runs through the KeyDown handler. Before saving, editing, deleting or cancelling, that handler
' blocks the action when a fiscal coupon is linked to the document or, under the PDV and PAF-ECF
' profile flags, when it has already been printed. The price refresh rewrites each item's unit and
' total price in TBL_ORCAMENTOS_ITENS, logs the change and reloads the grid and totals. The
' current document code lives in lbl_Cod.Text, and X_F7_Pressionado stops the cancel branch from
' running twice at once.
Imports ADODB

Partial Public Class frm_Orcamentos_Balcao
    Inherits System.Windows.Forms.Form

#Region "Funções"

#Region "Funções Diversas"


    ''' <summary>
    ''' When X_Validar is True, the checks below run in order, and the first one that fails exits
    ''' without touching the database. When X_Atualizar_Vencido is True, the document is not
    ''' reloaded with Localizar at the end; instead its due date is moved to the server login date.
    ''' </summary>
    Private Function Atualizar_Valor_Unitario_Com_Base_Valor_Unitario_Venda_Cad_Produto(Optional ByVal X_Validar As Boolean = True, Optional ByVal X_Atualizar_Vencido As Boolean = False) As Boolean
        Try
            Atualizar_Valor_Unitario_Com_Base_Valor_Unitario_Venda_Cad_Produto = False 'Defino para Falso até validar a rotina

            If X_Validar Then
                'Verificações Antes de Atualizar

                frm_Principal.st_Status.Text = "Aguarde... Verificando dados do documento atual."
                ' DoEvents lets the status bar repaint before the checks and database calls block
                ' the UI thread.
                Application.DoEvents()

                ' The code is later concatenated into SQL filters, so a non-numeric value means
                ' there is no saved document to update.
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Function
                End If

                If dgv_Detalhamento.RowCount <= 0 Then
                    Exit Function
                End If

                ' The status text is implicitly converted for the comparison; the value 2 is the
                ' one the message treats as already invoiced.
                If ed_Status.Text = 2 Then
                    MsgBox("Atenção!. O Documento Atual já se Encontra Faturado.", MsgBoxStyle.Information + vbOKOnly, My.Application.Info.Title)
                    Exit Function
                End If

                If IsLancamentoMesclado() Then
                    MsgBox("Orçamento Mesclado. Impossível Alterar.", MsgBoxStyle.Information + vbOKOnly, My.Application.Info.Title)
                    Exit Function
                End If

                ' A total of zero or less stops the update; the text is implicitly converted to a
                ' number here.
                If ed_VlTotalNF.Text <= 0 Then
                    MsgBox("Documento sem Valor.", MsgBoxStyle.Exclamation + vbOKOnly, My.Application.Info.Title)
                    Exit Function
                End If

                ' DefaultButton2 makes No the default, so pressing Enter declines the update.
                If MsgBox("Confirma Atualizar Valor Unitário?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Function
                End If

                ' Pending screen edits are saved first so the items table matches the screen
                ' before prices are overwritten; if the save leaves errors in the ErrorProvider,
                ' focus moves to the error and the update is abandoned.
                Gravar(0)

                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                    Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                    Exit Function
                End If

            End If
            'Fim das Verificações para Atualizar Valor Unitário de Acordo com Valor Unitário Atual

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Itens da Nota Atual."
            Application.DoEvents()

            ' A client-side cursor is used so RecordCount returns the real row count and the rows
            ' can be walked after the updates run.
            Dim RsOrc As New ADODB.Recordset
            Dim Sql As String = ""
            Dim ValorUnitario As String

            With RsOrc
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT CD_ID, CD_ORCAMENTO, CD_ITEM, CD_MATERIAL, VL_UNITARIO FROM DBO.TBL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = " & lbl_Cod.Text
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString, Me.Name, 0, RsOrc, Sql)

                Sql = String.Empty

                ' An empty quote skips all updates and the header log entry, but the reload and
                ' refresh steps below still run.
                If .RecordCount > 0 Then
                    ValorUnitario = ""

                    While .EOF = False

                        ' The new unit price comes from the product registry, looked up by the
                        ' item's material code.
                        ValorUnitario = Busca_Valor_Venda_Cad_Produto(.Fields("CD_MATERIAL").Value)

                        'DBO.TBL_ORCAMENTOS_ITENS
                        CnBanco.Execute("UPDATE TBL_ORCAMENTOS_ITENS SET VL_UNITARIO = " & Replace(ValorUnitario, ",", ".") & " WHERE CD_ORCAMENTO = " & .Fields("CD_ORCAMENTO").Value & " AND CD_ITEM =" & .Fields("CD_ITEM").Value & " AND CD_MATERIAL = " & .Fields("CD_MATERIAL").Value)
                        ' The previous UPDATE replaced the decimal comma with a point so SQL reads
                        ' the price as a number, e.g. "12,50" becomes 12.50. This one must run
                        ' after it because it recomputes the total from the stored unit price,
                        ' e.g. 12.50 × 3 = 37.50. Both updates filter on document, item and
                        ' material.
                        CnBanco.Execute("UPDATE TBL_ORCAMENTOS_ITENS SET VL_TOTAL = VL_UNITARIO * NR_QUANTIDADE WHERE CD_ORCAMENTO = " & .Fields("CD_ORCAMENTO").Value & " AND CD_ITEM =" & .Fields("CD_ITEM").Value & " AND CD_MATERIAL = " & .Fields("CD_MATERIAL").Value)

                        Atualiza_Registro_D4(lbl_Cod.Text, RsOrc.Fields("CD_ITEM").Value, "ORCAMENTO_ITEM", True, 1) 'Gravar o Campo CD_D4 para controle CIAP

                        ' VL_UNITARIO in the recordset still holds the value read before the
                        ' UPDATE, so the log gets both the new registry price and the previous
                        ' price.
                        Call Gravar_Log_Manual(.Fields("CD_ID").Value, "TBL_ORCAMENTOS_ITENS", "txt_VlUnitario", ValorUnitario, .Fields("VL_UNITARIO").Value, Me)

                        .MoveNext()

                    End While

                    ' A single header-level log entry records that the whole document was
                    ' repriced, after the per-item entries.
                    Call Gravar_Log_Manual(lbl_Cod.Text, "TBL_ORCAMENTOS", "txt_VlUnitario", "ATUALIZOU VALOR UNITARIO DE ACORDO COM VALOR DO CADASTRO DO PRODUTO - FUNCAO: " & System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString, "", Me)

                End If

                ' The recordset is closed only after the loop, so its rows stay readable while the
                ' UPDATEs run.
                .Close()
                RsOrc = Nothing
            End With

            ' ''RECARREGANDO O ARQUIVO        
            If X_Atualizar_Vencido = False Then 'Efetuando Atualização Manual do Valor

                ' Manual path: Localizar reloads the document by the code placed in
                ' Codigo_Pesquisado, discarding stale screen values.
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()

            Else 'Efetuando Atualização no Processo de Localização de Documento Vencido

                ' The due date changes only when the server login date parses as a date; otherwise
                ' the prices stay updated but no date change or message happens.
                If IsDate(Dt_Servidor_Login) Then

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Data Vencimento Orçamento Atual."
                    Application.DoEvents()

                    ' The date is written as a yyyyMMdd string so SQL Server reads it the same way
                    ' whatever the regional settings.
                    CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET DT_VENCIMENTO = '" & Format(CDate(Dt_Servidor_Login), "yyyyMMdd") & "' WHERE CD_ORCAMENTO = " & lbl_Cod.Text)
                    ' GravarMD5 is called for the header row right after it changes, using the
                    ' same CD_ORCAMENTO filter.
                    GravarMD5(String.Format("CD_ORCAMENTO = {0}", lbl_Cod.Text), "TBL_ORCAMENTOS", "")

                    txt_DtVencimento.Text = Dt_Servidor_Login
                    MsgBox("DADOS DOS PRODUTOS ATUALIZADOS DE ACORDO COM VALORES ATUAIS DE " & "VENDA!", MsgBoxStyle.Information + vbOKOnly, My.Application.Info.Title)

                End If

            End If

            ' Both paths finish by calling GravarMD5 for the document's item rows, which were
            ' changed in the loop.
            Call GravarMD5(String.Format("CD_ORCAMENTO = {0}", txt_Codigo.Text), "TBL_ORCAMENTOS_ITENS", "")

            ' Grid and totals are reloaded from the database so the screen shows the recomputed
            ' unit and total prices.
            Carrega_Grid_Itens()
            Carrega_Totais_NF()

        Catch ex As Exception
            ' Any exception is routed to Trata_Erros with the method name, and the remaining steps
            ' are skipped.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString, Me.Name, Nothing)
        End Try
    End Function

#End Region

#End Region

#Region "Dtz. Block de Programação"

#Region "Form"

    ''' <summary>
    ''' Closing saves the grid column layout unless it was already saved, releases the record lock,
    ''' closes the form's recordsets and hands the form to Libera_Form.
    ''' </summary>
    Private Sub frm_Orcamentos_Balcao_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Dim manager = New nMivorio.TabOrder.TabOrderManager(Me)
        Try

            If Not SalvouConfiguracaoColunasGrid Then
                Call SalvarConfiguracaoColunasGrid(Me.Name, dgv_Detalhamento, False)
            End If

            ' The lock is released while TbCabecalho is still available, because the header
            ' recordset is passed in.
            Set_Registro_Bloqueado(True, 0, TbCabecalho, Me)

            ' State 1 is the ADO open state; Close is only called on open recordsets, and each
            ' reference is cleared afterwards.
            If TbCabecalho.State = 1 Then TbCabecalho.Close()
            TbCabecalho = Nothing

            If TbItens.State = 1 Then TbItens.Close()
            TbItens = Nothing

            If TbTotais.State = 1 Then TbTotais.Close()
            TbTotais = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString, Me.Name, Nothing)
        End Try
    End Sub

#Region "Teclas de Atalho"

    ''' <summary>
    ''' Dispatches the configured shortcut codes to the form's actions. Every branch requires Shift
    ''' to be up, so shifted combinations fall through unhandled.
    ''' </summary>
    Private Sub frm_Orcamentos_Balcao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Try
            Dim Ret As String = ""

            If e.KeyCode = Cd_Novo And e.Shift = False Then
                ' Handled is assigned 0, which converts to False, so the key is not marked as
                ' consumed.
                e.Handled = 0
                Novo(0)
                If txt_Cliente.Enabled Then txt_Cliente.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = 0

                If IsNumeric(lbl_Cod.Text) Then
                    ' A numeric NR_CUPOM_FISCAL in TBL_PDV for this CD_DAV means a coupon is
                    ' linked. The save is then refused and the document is reloaded, dropping
                    ' unsaved screen edits.
                    Ret = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString, Me.Name, "NR_CUPOM_FISCAL", "TBL_PDV", "CD_DAV = " & lbl_Cod.Text, "", "")
                    If IsNumeric(Ret) Then
                        MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbNewLine & "Cupom Fiscal Nr.: " & Ret, MsgBoxStyle.Exclamation + vbOKOnly, My.Application.Info.Title)
                        If IsNumeric(lbl_Cod.Text) Then Codigo_Pesquisado = lbl_Cod.Text : Localizar()
                        Exit Sub
                    End If

                    ' The print checks run only when both flags are True; a True result from
                    ' either check aborts the action.
                    If X_PDV = True And X_Atende_Perfil_Requisitos_PAFECF_Por_Estado Then
                        frm_Principal.st_Status.Text = "AGUARDE... VERIFICANDO SE JÁ IMPRIMIU - DAV."
                        Application.DoEvents()

                        If Verifica_Documento_ImpressoECF_NaoFiscal(Me.Name, lbl_Cod.Text, True) Then Exit Sub ' Não Fiscal. DAV.
                        If Verifica_Documento_ImpressoECF_Fiscal(Me.Name, lbl_Cod.Text, True) Then Exit Sub ' Fiscal NFC-e / Cupom Fiscal.
                    End If

                End If

                ' Reached for new documents with no numeric code, or once every check above
                ' passes.
                Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = 0

                ' Users with X_ALTERAR permission are asked whether to save a located document
                ' while btn_Editar is disabled; answering No clears the ErrorProvider so old
                ' errors don't block the search.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_ORCAMENTOS", "CD_ORCAMENTO", 0) Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' Errors left by the optional save stop the search.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub
                frm_Nome = Me.Name
                Centra_Pesquisa(frm_PesqOrcamentos, "frm_Orcamentos_Balcao", False, False)
                ' The row and scroll positions are reset before Localizar loads the document
                ' chosen in the search form.
                Linha_Atual = 0
                iTopRow = 0
                Localizar()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = 0

                ' Report number 5 prints the DAV report after the same print checks; any other
                ' value goes to the generic report.
                Select Case Nr_Relatorio_Padrao

                    Case 5
                        If X_PDV = True And X_Atende_Perfil_Requisitos_PAFECF_Por_Estado Then
                            If Verifica_Documento_ImpressoECF_NaoFiscal(Me.Name, lbl_Cod.Text, True) Then Exit Sub ' Não Fiscal. DAV.
                            If Verifica_Documento_ImpressoECF_Fiscal(Me.Name, lbl_Cod.Text, True) Then Exit Sub ' Fiscal NFC-e / Cupom Fiscal.
                        End If
                        Relatorio_DAV()
                    Case Else
                        Call Relatorio(0)
                End Select

            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = 0

                ' Same coupon and print guards as saving, applied before switching the document to
                ' edit mode.
                If IsNumeric(lbl_Cod.Text) Then
                    Ret = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString, Me.Name, "NR_CUPOM_FISCAL", "TBL_PDV", "CD_DAV = " & lbl_Cod.Text, "", "")
                    If IsNumeric(Ret) Then
                        MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbNewLine & "Cupom Fiscal Nr.: " & Ret, MsgBoxStyle.Exclamation + vbOKOnly, My.Application.Info.Title)
                        If IsNumeric(lbl_Cod.Text) Then Codigo_Pesquisado = lbl_Cod.Text : Localizar()
                        Exit Sub
                    End If

                    If X_PDV = True And X_Atende_Perfil_Requisitos_PAFECF_Por_Estado Then
                        frm_Principal.st_Status.Text = "AGUARDE... VERIFICANDO SE JÁ IMPRIMIU - DAV."
                        Application.DoEvents()

                        If Verifica_Documento_ImpressoECF_NaoFiscal(Me.Name, lbl_Cod.Text, True) Then Exit Sub ' Não Fiscal. DAV.
                        If Verifica_Documento_ImpressoECF_Fiscal(Me.Name, lbl_Cod.Text, True) Then Exit Sub ' Fiscal NFC-e / Cupom Fiscal.
                    End If

                End If

                Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = 0

                ' Deletion is blocked by the same guards; the coupon message reuses the wording of
                ' the other branches.
                If IsNumeric(lbl_Cod.Text) Then
                    Ret = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString, "", "NR_CUPOM_FISCAL", "TBL_PDV", "CD_DAV = " & lbl_Cod.Text, "", "")
                    If IsNumeric(Ret) Then
                        MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbNewLine & "Cupom Fiscal Nr.: " & Ret, MsgBoxStyle.Exclamation + vbOKOnly, My.Application.Info.Title)
                        If IsNumeric(lbl_Cod.Text) Then Codigo_Pesquisado = lbl_Cod.Text : Localizar()
                        Exit Sub
                    End If

                    If X_PDV = True And X_Atende_Perfil_Requisitos_PAFECF_Por_Estado Then
                        frm_Principal.st_Status.Text = "AGUARDE... VERIFICANDO SE JÁ IMPRIMIU - DAV."
                        Application.DoEvents()

                        If Verifica_Documento_ImpressoECF_NaoFiscal(Me.Name, lbl_Cod.Text, True) Then Exit Sub ' Não Fiscal. DAV.
                        If Verifica_Documento_ImpressoECF_Fiscal(Me.Name, lbl_Cod.Text, True) Then Exit Sub ' Fiscal NFC-e / Cupom Fiscal.
                    End If

                End If

                Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False And X_F7_Pressionado = False Then
                ' The flag is set first, so key events pumped by DoEvents or dialogs while
                ' cancelling fail the branch condition and are ignored.
                X_F7_Pressionado = True

                Try
                e.Handled = 0

                If IsNumeric(lbl_Cod.Text) Then
                    Ret = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString, "", "NR_CUPOM_FISCAL", "TBL_PDV", "CD_DAV = " & lbl_Cod.Text, "", "")
                    If IsNumeric(Ret) Then
                        MsgBox("Existe Cupom Fiscal Vinculado ao Orçamento Atual! Impossível Alterar." & vbNewLine & "Cupom Fiscal Nr.: " & Ret, MsgBoxStyle.Exclamation + vbOKOnly, My.Application.Info.Title)
                        If IsNumeric(lbl_Cod.Text) Then Codigo_Pesquisado = lbl_Cod.Text : Localizar()
                        X_F7_Pressionado = False
                        Exit Sub
                    End If

                    If X_PDV = True And X_Atende_Perfil_Requisitos_PAFECF_Por_Estado Then
                        frm_Principal.st_Status.Text = "AGUARDE... VERIFICANDO SE JÁ IMPRIMIU - DAV."
                        Application.DoEvents()

                        If Verifica_Documento_ImpressoECF_NaoFiscal(Me.Name, lbl_Cod.Text, True) Then
                            X_F7_Pressionado = False
                            Exit Sub ' Não Fiscal. DAV.
                        End If

                        If Verifica_Documento_ImpressoECF_Fiscal(Me.Name, lbl_Cod.Text, True) Then
                            X_F7_Pressionado = False
                            Exit Sub ' Fiscal NFC-e / Cupom Fiscal.
                        End If

                    End If
                End If

                If txt_Cliente.Enabled Then txt_Cliente.Focus()

                ' The loading indicator starts before Cancelar, and the inner Finally ends it even
                ' if Cancelar throws.
                Call Loading_Inicia(False)

                Try
                    Cancelar()
                Finally
                    Call Loading_Fim(False)
                End Try

                Finally
                    ' This Finally resets the flag on every exit, including the early Exit Sub
                    ' paths and exceptions.
                    X_F7_Pressionado = False
                End Try

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = 0
                ' Shows table information for TBL_ORCAMENTOS and SEL_ORCAMENTOS.
                Call Informacao_Tabelas(Me, "TBL_ORCAMENTOS", "SEL_ORCAMENTOS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = 0
                ' Closing the form raises FormClosed, which performs the lock release and
                ' recordset cleanup.
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Orcamentos_Balcao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Try
            ' Every key press reaching the form goes to Enter_Tab with the form and event
            ' arguments.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#End Region

#Region "Botões"
    ''' <summary>
    ''' The button sends its shortcut instead of acting directly, so the KeyDown guards apply to
    ''' clicks too; a description like F2 is sent as "{F2}".
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set to this form's name before the search shortcut is sent.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#End Region

End Class
