' Drives a requisition form through its new, edit, save, print and delete actions, all gated by
' the flags in TbPermissoes. Controla_Botoes is the hub: Alterar, Cancelar and the new-record path
' call it with a command number, and it sets field editability, button states and the default
' values. lbl_Cod.Text is shared state: a numeric value means the requisition is already saved,
' and a non-numeric value means it is still unsaved. Vetor_Dados_Anterior and Vetor_Dados_Atual
' hold screen snapshots, so a save can log what changed since the last load or save. Excluir
' removes the child rows, recalculates lot stock, deletes the header and then resets the form
' through Novo.
Imports System.ComponentModel
Imports System.Text

Partial Public Class frm_Requisicao
    Inherits System.Windows.Forms.Form

    ' Habilita_Campo modes: 1 edit, 2 read-only.
    Private Class Enums
        Public Enum ModoHabilita As Byte
            Habilita = 1
            Desabilita = 2
        End Enum
        ' Novo command 2: reset after delete/discard.
        Public Enum TipoNovo As Byte
            Cancela = 2
        End Enum
    End Class

    ''' <summary>
    ''' Handles commands 1 (new), 3 (edit) and 4 (save). Any other value changes no buttons, but the
    ''' carteira, payment and visibility block at the end still runs. When the user has none of the
    ''' three permissions, Comando is ignored and the form is locked.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' Lets the status bar repaint before the slower work below starts.
            Application.DoEvents()

            ' The form is locked only when all three permissions are False; having any one of them
            ' falls through to the Select.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And _
               TbPermissoes.Fields("X_EXCLUIR").Value = False And _
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(Enums.ModoHabilita.Desabilita, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else
                Select Case Comando

                    Case 1 'NOVO...
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(Enums.ModoHabilita.Habilita, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(Enums.ModoHabilita.Desabilita, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        Configura_Campos(Me)
                        ' The middle argument is 0 here, 1 in the edit branch (where a True result
                        ' aborts) and 2 in the save branch.
                        Set_Registro_Bloqueado(True, 0, TbRequisicao, Me)
                        ' One-element arrays mark "no previous snapshot", so the first save of a
                        ' new record skips the change comparison (see the Length > 1 test below).
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' The Integer 0 is converted to the text "0" to clear the totals for a
                        ' blank requisition.
                        ed_VlDesconto_Itens.Text = 0
                        ed_VlProdutos.Text = 0
                        ed_VlTotal.Text = 0
                        ed_NrItens.Text = 0

                        X_Obriga_OT = False
                        X_Obriga_AFI = False

                        'DADOS ESTÃO SENDO PRECARREGADOS PELO PARAMETRO 'ORIGEM_DADOS_FILIAL_PADRAO' DO SISTEMA
                        frm_Principal.st_Status.Text = "Buscando dados da Filial."

                        ed_Filial.Text = Codigo_Filial
                        ' One args object is passed to every Validating handler below, and its
                        ' Cancel value is never read here, so a failed validation does not stop
                        ' the new-record setup.
                        Dim argsValidacao As New CancelEventArgs
                        ' Calls the same handler the control raises when it loses focus, so the
                        ' preset filial code is processed as if the user had typed it.
                        Call ed_Filial_Validating(Me, argsValidacao)

                        frm_Principal.st_Status.Text = "Validando Status."
                        Application.DoEvents()
                        ed_Status.Text = "1" 'ABERTO
                        Call ed_Status_Validating(Me, argsValidacao)

                        ' A non-numeric default, such as an empty one, leaves the carteira field
                        ' blank and skips its validation.
                        If IsNumeric(Cod_Carteira_Padrao) Then
                            txt_Carteira.Text = Cod_Carteira_Padrao
                            Call txt_Carteira_Validating(Me, argsValidacao)
                        End If
                        If IsNumeric(Cod_FrPagto_Padrao) Then
                            txt_FrPagto.Text = Cod_FrPagto_Padrao
                            Call txt_FrPagto_Validating(Me, argsValidacao)
                        End If

                        txt_DtEmissao.Text = Busca_DataHora_Servidor(1)
                        txt_DtEntrega.Text = Busca_DataHora_Servidor(1)

                        Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()

                    Case 3 'EDITAR...
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            ' A True result leaves the Sub at once. That skips the carteira,
                            ' payment and visibility block below, and the status text stays at
                            ' "Aguarde...".
                            If Set_Registro_Bloqueado(True, 1, TbRequisicao, Me) = True Then
                                Exit Sub
                            Else
                                Habilita_Campo(Enums.ModoHabilita.Habilita, Me)
                                btn_Salvar.Enabled = True
                                btn_Editar.Enabled = False

                                Dim argsValidacao As New CancelEventArgs
                                ' Runs the conta contábil validation on the loaded value before
                                ' the user starts editing.
                                Call txt_Conta_Contabil_Validating(Me, argsValidacao)

                                Configura_Campos(Me) 'EDITAR

                                If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                    btn_Excluir.Enabled = True
                                Else
                                    btn_Excluir.Enabled = False
                                End If

                                btn_Cancelar.Enabled = True
                            End If
                        End If

                    ' After a save the form is read-only again. New and Edit follow the
                    ' permissions; Save, Delete and Cancel are disabled.
                    Case 4 'GRAVAR...
                        Habilita_Campo(Enums.ModoHabilita.Desabilita, Me)
                        Set_Registro_Bloqueado(True, 2, TbRequisicao, Me)

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()

                        Formata_Campos()

                        '*******************************************************************************************
                        ' Se for alteração. Compara os valores anteriores com os atuais e grava os valores alterados.
                        '*******************************************************************************************
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        ' A loaded or previously saved record gives a snapshot longer than one
                        ' element. For example, a new record still has the length-1 array from
                        ' command 1, so nothing is compared on its first save; after that save,
                        ' Anterior holds a full snapshot and the next save is compared.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_REQUISICAO", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' Assigns the same array, so the next save compares against what was saved
                        ' now.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual


                End Select
            End If

            ' This runs after every mode, including read-only; the carteira controls are enabled
            ' only when this flag allows it and the form is in edit mode.
            If X_Permitir_Alterar_Carteira_Requisicao = False Then
                txt_Carteira.Enabled = False
                btn_Carteira.Enabled = False
            Else
                ' btn_Salvar.Enabled is True only in edit mode (new with X_INCLUIR, or edit), so
                ' the carteira controls follow that mode when the flag permits.
                txt_Carteira.Enabled = btn_Salvar.Enabled
                btn_Carteira.Enabled = btn_Salvar.Enabled
            End If

            If X_Permitir_Alterar_Forma_Pgto_Requisicao = False Then
                txt_FrPagto.Enabled = False
                btn_FrPagto.Enabled = False
            Else
                txt_FrPagto.Enabled = btn_Salvar.Enabled
                btn_FrPagto.Enabled = btn_Salvar.Enabled
            End If

            ' The False branch hides only the OT and control-number controls and their labels. The
            ' conta contábil controls and Label18 are made visible in the True branch and are
            ' never hidden here.
            If Verifica_Dados_Adicionais_Filial() = False Then
                txt_Ordem_Trabalho.Visible = False
                txt_Nr_Controle.Visible = False
                Label16.Visible = False
                Label17.Visible = False
            Else
                txt_Conta_Contabil.Visible = True
                lbl_Conta_Contabil.Visible = True
                btn_Conta_Contabil.Visible = True
                txt_Ordem_Trabalho.Visible = True
                txt_Nr_Controle.Visible = True
                Label16.Visible = True
                Label17.Visible = True
                Label18.Visible = True
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The reported message carries the running method's name, found through reflection.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' An unsaved record is saved first. If lbl_Cod is still not numeric afterwards, no code was
    ''' produced and nothing is printed. A saved record with edit permission and Edit disabled (that
    ''' is, in edit mode) offers to save before printing.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If (btn_Editar.Enabled = False) Then
                        If MsgBox("Salvar Registro?", CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If

            End If

            Dim strSql As String = BuscarDadosImpressaoReimpressao(Codigo_Usuario)
            ' The result is late-bound. The properties read below exist only through the column
            ' aliases in the query built by BuscarDadosImpressaoReimpressao.
            Dim permissoes As Object = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(strSql.ToString())

            ' Combined effect of the three checks. With print False and reprint True, printing is
            ' refused here. With print True and reprint False, the first print is allowed and
            ' later ones are refused by the next check. With both False, printing is refused by
            ' the second or third check. With both True, printing always proceeds.
            If (Not (permissoes.impressaoRequisicao)) Then
                If (permissoes.reimpressaoRequisicao) Then
                    Dim sb As StringBuilder = New StringBuilder()
                    sb.AppendLine("Usuário sem Permissão para imprimir Relatório.")
                    MsgBox(sb.ToString(), vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            If (Not (permissoes.reimpressaoRequisicao)) Then
                ' Checked only when reprint control is off, so a user allowed to reprint never
                ' reaches this lookup.
                If (RequisicaoFoiImpressa()) Then
                    Dim sb As StringBuilder = New StringBuilder()
                    sb.AppendLine("Usuário sem Permissão para Reimprimir Relatório.")
                    sb.AppendLine(String.Format("A Requisição {0} já foi Impressa.", txt_Codigo.Text))
                    MsgBox(sb.ToString(), vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            If (Not (permissoes.impressaoRequisicao)) Then
                If (Not (permissoes.reimpressaoRequisicao)) Then
                    Dim sb As StringBuilder = New StringBuilder()
                    sb.AppendLine("Usuário sem Permissão para imprimir Relatório.")
                    MsgBox(sb.ToString(), vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report formula selects only the requisition whose code is in lbl_Cod.
            Ds_Formula_Relatorio = "{SEL_REQUISICAO.CD_REQUISICAO} = " & lbl_Cod.Text
            Call Centra_Relatorio("rel_Requisicao.lay", "REQUISIÇÃO", "Relatório das Requisições.", Nothing, "", 0)
            ' The X_REQUISICAO_IMPRESSA = 0 condition means the flag goes from 0 to 1 only once.
            ' It runs as soon as Centra_Relatorio returns.
            Repositorio.ExecutarComando($"UPDATE TBL_REQUISICAO SET X_REQUISICAO_IMPRESSA = 1 WHERE CD_REQUISICAO = {lbl_Cod.Text} AND X_REQUISICAO_IMPRESSA = 0")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the query whose aliases, reimpressaoRequisicao and impressaoRequisicao, become the
    ''' property names read in Relatorio.
    ''' </summary>
    Private Function BuscarDadosImpressaoReimpressao(ByVal codigoUsario As Integer) As String
        Dim sb As StringBuilder = New StringBuilder()

        sb.AppendLine("SELECT X_CONTROLA_REIMPRESSAO_REQUISICAO as reimpressaoRequisicao, X_CONTROLA_IMPRESSAO_REQUISICAO as impressaoRequisicao")
        sb.AppendLine("FROM SEL_USUARIOS_PESQUISA_SIMPLIFICADA ")
        sb.AppendLine(String.Format("WHERE CD_CODUSUARIO = {0}", codigoUsario))
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Runs its guards in order, and each one exits without changing the form. If ed_Status is
    ''' empty or non-numeric, CDbl throws and the error goes to the Catch.
    ''' </summary>
    Private Sub Alterar()
        Try

            If ValidarRequisaoOrigemPraticagem() Then
                Exit Sub
            End If

            ' Status 2 (finalized) blocks editing.
            If CDbl(ed_Status.Text) = 2 Then
                MsgBox("Atenção... Lançamento Nr. " & lbl_Cod.Text & " FINALIZADO." & vbCr & "IMPOSSÍVEL FAZER ALTERAÇÕES.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If
            If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, CInt(ed_Filial.Text), txt_DtEmissao.Text) = True Then
                Exit Sub
            End If
            ' Status 3 (partially finalized) blocks editing unless X_Altera_Requisicao_Parcial
            ' allows it.
            If X_Altera_Requisicao_Parcial = False Then
                If CDbl(ed_Status.Text) = 3 Then
                    MsgBox("LANÇAMENTO PARCIALMENTE FINALIZADO!" & vbCr & "IMPOSSÍVEL FAZER ALTERAÇÕES DE ACORDO COM AS CONFIGURAÇÕES DO USUÁRIO.", vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            ' Edit is enabled only after a save or load with X_ALTERAR, so this also stops a
            ' second edit while one is already in progress.
            If Not btn_Editar.Enabled Then
                Exit Sub
            End If

            If Not Verifica_Dias_Alterar_Dados(Me, lbl_DtCadastro.Text) Then
                Exit Sub
            End If

            Call Controla_Botoes(3)

            If txt_Cliente.Enabled Then
                txt_Cliente.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A saved record is reloaded from the database through Localizar, discarding the edits. An
    ''' unsaved one is cleared by Type_Cast and set up again as a new record.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes a saved requisition. The lot and material pairs are read before the item rows are
    ''' deleted, so the stock procedure can still be called for each lot after those rows are gone.
    ''' Deleting an unsaved record only discards the screen data.
    ''' </summary>
    Private Sub Excluir()
        Dim Rst_Delete As ADODB.Recordset = Nothing
        Try

            Dim cnBanco_Delete As String

            ' Guards against calls made while Delete is disabled, for example in read-only mode.
            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, CInt(ed_Filial.Text), txt_DtEmissao.Text) = True Then
                Exit Sub
            End If

            cnBanco_Delete = ""

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' A non-numeric code means nothing has been saved yet, so the else branch only asks to
            ' discard the data.
            If IsNumeric(lbl_Cod.Text) Then
                ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão da Requisição : " & lbl_Cod.Text & "?", CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, MsgBoxStyle), My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lotes."
                Application.DoEvents()

                Rst_Delete = New ADODB.Recordset
                With Rst_Delete
                    .ActiveConnection = cnBanco
                    ' A client-side cursor keeps the rows locally and fills RecordCount, so the
                    ' loop below still works after the item rows are deleted.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    cnBanco_Delete = "SELECT CD_MATERIAL, CD_LOTE FROM DBO.TBL_REQUISICAO_ITENS WHERE (CD_REQUISICAO = " & lbl_Cod.Text & ")"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Delete, cnBanco_Delete)
                    cnBanco_Delete = String.Empty

                    frm_Principal.st_Status.Text = "Aguarde... Excluindo Produtos da Requisição."
                    Application.DoEvents()

                    Deleta_RegTabela("TBL_REQUISICAO_ITENS", "CD_REQUISICAO", lbl_Cod.Text)

                    frm_Principal.st_Status.Text = "Aguarde... Excluindo Produtos da Requisição."
                    Application.DoEvents()

                    Deleta_RegTabela("TBL_REQUISICAO_SERVICOS", "CD_REQUISICAO", lbl_Cod.Text)

                    Deleta_RegTabela("TBL_REQUISICAO_ITENS_NUMEROS_SERIE", "CD_REQUISICAO", lbl_Cod.Text)
                    ' Uses txt_Codigo, not lbl_Cod. Text that is not a plain integer makes
                    ' Long.Parse throw, and the Catch then handles the error.
                    Dim codigoLancamento As Long = Long.Parse(txt_Codigo.Text, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture)
                    ' Deletes only the cost rows tied to this form's name, so entries with the
                    ' same CD_LANCAMENTO from other forms are kept.
                    Repositorio.ExecutarComando($"DELETE FROM DBO.TBL_CUSTOS_DESDOBRADOS WHERE (CD_LANCAMENTO = {codigoLancamento.ToString(System.Globalization.CultureInfo.InvariantCulture)}) AND (DS_NOME_FORMULARIO = '{Me.Name}')")

                    ' With no item rows, the stock loop is skipped.
                    If .RecordCount > 0 Then
                        While Not .EOF

                            ' Rows without a numeric lot are skipped; only lot-tracked materials
                            ' get their stock recalculated.
                            If IsNumeric(.Fields("CD_LOTE").Value) Then
                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Estoque Lotes."
                                Application.DoEvents()
                                Call cnBanco.Execute("SP_CALCULA_ESTOQUE_LOTES " & .Fields("CD_LOTE").Value & ", " & .Fields("CD_MATERIAL").Value) 'Executa Procedure de Movimentação de Estoque
                            End If

                            .MoveNext()
                        End While

                    End If

                    .Close()
                End With

                Rst_Delete = Nothing

                frm_Principal.st_Status.Text = "Aguarde... Excluindo Requisição."
                Application.DoEvents()

                Loading_Inicia(False)

                'EXCLUI REGISTRO
                Deleta_Dados("TBL_REQUISICAO", "(CD_REQUISICAO = " & lbl_Cod.Text & ")")

            Else

                If MsgBox("Cancelar Cadastro?", CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, MsgBoxStyle), My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

            End If

            ' Resets the form for both a deleted and a discarded record.
            Call Novo(Enums.TipoNovo.Cancela)

            If txt_Cliente.Enabled Then
                txt_Cliente.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Closes the recordset on the error path; on success it is closed inside the With
            ' block.
            Fechar_Recordset(Rst_Delete)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
