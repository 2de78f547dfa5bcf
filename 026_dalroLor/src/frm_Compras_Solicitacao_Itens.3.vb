' Maintains one item of a purchase request, backed by the shared ADODB recordset
' TbSolicitacaoItens over the TBL_COMPRAS_SOLICITACAO_ITENS table. Header values such as the
' request code, status, requester and date are read directly from the parent form
' frm_Compras_Solicitacao. A numeric lbl_ID marks an item that already exists, and a non-numeric
' one marks an insert; Gravar, Cancelar and Excluir all branch on this. After a save or a cancel,
' the item number is placed in Codigo_Pesquisado and Localizar reloads that row from the
' SEL_COMPRAS_SOLICITACAO_ITENS view. Button states set through Controla_Botoes (modes 1, 3 and 4)
' are checked by the methods to decide whether they may run.
Imports nMivorio.TabOrder.TabEnter
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Negocios.Materiais

Partial Public Class frm_Compras_Solicitacao_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Puts the loaded item into edit mode. It stops early if the parent request has status 2, if
    ''' the edit button is disabled, or if Verifica_Dias_Alterar_Dados rejects the item's
    ''' registration date.
    ''' </summary>
    Private Sub Alterar()
        Try
            ' CDbl throws on a blank or non-numeric status, and the Catch then reports the error
            ' through Trata_Erros, so an unset parent status blocks editing.
            If CDbl(frm_Compras_Solicitacao.ed_Status.Text) = 2 Then
                MsgBox("Atenção... Lançamento Nr. " & frm_Compras_Solicitacao.lbl_Cod.Text & " FINALIZADA OU FATURADA." & ControlChars.Cr & "IMPOSSÍVEL FAZER ALTERAÇÕES.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' The enabled state of the edit button acts as the guard, so this method does nothing
            ' unless the form is in a mode where editing is offered.
            If btn_Editar.Enabled = False Then Exit Sub

            If Not Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text) Then
                Exit Sub
            End If

            ' Mode 3 is the button layout used while an item is being edited.
            Controla_Botoes(3)

            If txt_Produto.Enabled = True Then txt_Produto.Focus()

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Discards unsaved edits. An existing item is reloaded from the database, and an unsaved item
    ''' has its fields cleared as the form returns to mode 1.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) Then
                ' LOCALIZA PARA CORRIGIR
                Codigo_Pesquisado = ed_Item.Text
                ' Localizar consumes Codigo_Pesquisado and resets it to 0, so the value must be
                ' set immediately before each call.
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the loaded item, or abandons the item being entered if it has no ID. In both cases
    ''' it then refreshes the totals and resets the form through Novo(2).
    ''' </summary>
    Private Sub Excluir()
        Try
            If Not btn_Excluir.Enabled Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            ' DoEvents lets the status label repaint before the confirmation dialog and the
            ' blocking database work.
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then
                ' DefaultButton2 makes No the default answer, so pressing Enter does not confirm
                ' the deletion.
                If MsgBox("Confirma Exclusão do Item : " & lbl_Produto.Text & "?",
                          MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2,
                          My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                ' EXCLUI DO BANCO
                Loading_Inicia(False)
                ' The row is identified by the pair of request code and item number.
                ' Convert.ToInt64 throws on non-numeric text before the filter is built, so only
                ' integers are placed into the condition.
                Deleta_Dados("TBL_COMPRAS_SOLICITACAO_ITENS", "(CD_SOLICITACAO = " & Convert.ToInt64(ed_Solicitacao.Text) & ")" & " AND " &
                                                                    "(CD_ITEM = " & Convert.ToInt64(ed_Item.Text) & ")")

                ' The shared Linha_Atual counter is reduced by one for the removed row before
                ' Atualiza_Item runs.
                Linha_Atual = Linha_Atual - 1

                ' ATUALIZA O ITEM
                Atualiza_Item()

            Else
                ' An unsaved item has nothing in the database, so confirming only discards what
                ' was typed.
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            Carrega_Totais_Itens()

            ' Comando 2 skips the save prompt in Novo and closes the recordset, so the next Gravar
            ' reopens it for an insert.
            Call Novo(2)

            If txt_Produto.Enabled = True Then txt_Produto.Focus()

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Queues a Tab keystroke to move focus off the current field before the values are
            ' formatted and read.
            SendKeys.Send("{TAB}")

            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Each failed check attaches an error to its control, and the check below counts them
            ' all at once.
            If Not IsNumeric(txt_Produto.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' CDbl throws if the quantity is blank, which sends control to the Catch instead of
            ' the error-provider path.
            If CDbl(txt_NrQuantidade.Text) <= 0 Then Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "A Quantidade deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)

            ' Aborts before any database work while any control still carries an error, and moves
            ' focus to the first such control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            Else
                Formata_Campos()
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            ' INICIAR O LOADING
            Loading_Inicia(False)

            Dim Cmd As String = ""

            ' BUSCAR MATERIAL SELECIONADO
            Dim material As Mivorio.Empresarial.Entities.Materiais.Material = materialRepositorio.BuscarMaterial(Convert.ToInt64(txt_Produto.Text))

            With TbSolicitacaoItens
                If .State = ADODB.ObjectStateEnum.adStateClosed Then ' SE NÃO ESTIVER ABERTO
                    Cmd = "SELECT * FROM DBO.TBL_COMPRAS_SOLICITACAO_ITENS WHERE (CD_SOLICITACAO = 0)"
                    ' The filter CD_SOLICITACAO = 0 opens an updatable recordset to receive
                    ' AddNew. The arguments 2, 2 are the ADO cursor and lock types adOpenDynamic
                    ' and adLockPessimistic.
                    .Open(Cmd, , 2, 2)
                    Cmd = String.Empty
                Else
                    ' On an edit, the recordset already opened by Localizar stays positioned on
                    ' the loaded row, so Update changes that row. On an insert, it is reopened on
                    ' the filter used for new rows.
                    If Not IsNumeric(lbl_ID.Text) Then ' SE FOR INCLUSÃO
                        ' REAVALIA OS DADOS PARA FAZER INCLUSÃO
                        .Close()

                        Cmd = "SELECT * FROM DBO.TBL_COMPRAS_SOLICITACAO_ITENS WHERE (CD_SOLICITACAO = 0)"
                        .Open(Cmd, , 2, 2)
                        Cmd = String.Empty
                    End If
                End If

                If Not IsNumeric(lbl_ID.Text) Then ' SE FOR INCLUSÃO
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ' The new item number comes from Busca_MaxItem, scoped to the parent request
                    ' code, so numbering is counted per request.
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_COMPRAS_SOLICITACAO_ITENS", "CD_SOLICITACAO = " & Convert.ToInt64(frm_Compras_Solicitacao.lbl_Cod.Text))
                End If

                ' The fields from here down are written for both inserts and edits.
                .Fields("CD_SOLICITACAO").Value = ed_Solicitacao.Text
                .Fields("CD_ITEM").Value = ed_Item.Text

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("CD_MATERIAL").Value = txt_Produto.Text
                .Fields("DS_MATERIAL").Value = lbl_Produto.Text
                .Fields("DS_UNIDADE").Value = lbl_Unidade.Text

                .Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade.Text)
                .Fields("NR_QUANTIDADE_VENDIDA").Value = CDbl(txt_NrQuantidade_Vendida.Text)
                .Fields("NR_QUANTIDADE_ENVIADA").Value = CDbl(txt_NrQuantidade_Enviada.Text)

                ' aliquotaIcms is a form-level value that is stored as set. PIS and COFINS fall
                ' back to 0 when their values are not numeric.
                .Fields("AL_ICMS").Value = aliquotaIcms

                .Fields("AL_IPI").Value = material.AliquotaIpi
                .Fields("PR_PIS").Value = If(IsNumeric(percentualPis), CDec(percentualPis), 0)
                .Fields("PR_COFINS").Value = If(IsNumeric(percentualCofins), CDec(percentualCofins), 0)

                ' The unit price comes from the material record, not from the form. The total is
                ' that price times the quantity; for example, 12.50 × 4 gives 50.
                .Fields("VL_UNITARIO").Value = material.ValorVenda
                .Fields("VL_TOTAL").Value = CDbl(material.ValorVenda) * CDbl(txt_NrQuantidade.Text)

                ' When the order field is empty, CD_ORDEM_SERVICO is left untouched instead of
                ' being set to DBNull, unlike the optional fields below.
                If Not String.IsNullOrEmpty(txt_Ordem_Servico.Text) Then
                    .Fields("CD_ORDEM_SERVICO").Value = ToInteger(txt_Ordem_Servico.Text, 0)
                End If

                ' Non-numeric or empty codes are stored as DBNull, not as text.
                If IsNumeric(txt_Centro_Custo.Text) Then
                    .Fields("CD_CENTRO_CUSTO").Value = txt_Centro_Custo.Text
                Else
                    .Fields("CD_CENTRO_CUSTO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Conta_Gerencial.Text) Then
                    .Fields("CD_CONTA_GERENCIAL").Value = txt_Conta_Gerencial.Text
                Else
                    .Fields("CD_CONTA_GERENCIAL").Value = DBNull.Value
                End If

                If IsDate(txt_DtEnvio.Text) Then
                    .Fields("DT_ENVIO").Value = txt_DtEnvio.Text
                Else
                    .Fields("DT_ENVIO").Value = DBNull.Value
                End If

                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_OBS").Value = txt_OBS.Text
                Else
                    .Fields("DS_OBS").Value = DBNull.Value
                End If

                ' The update time is taken from the database server, not the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' After Update, CD_ID is read back from the new row to mark the form as holding a
            ' saved item.
            If Not IsNumeric(lbl_ID.Text) Then
                ' PEGA O ID ATRIBUIDO PELO SISTEMA
                lbl_ID.Text = TbSolicitacaoItens.Fields("CD_ID").Value
                ' FAZ A BUSCA DOS DADOS NO BANCO
                Codigo_Pesquisado = ed_Item.Text
                ' Both branches reload through Localizar, so the screen shows the view's joined
                ' descriptions and the server's timestamps.
                Call Localizar()
            Else
                ' LOCALIZA PARA CORRIGIR
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            End If

            Carrega_Totais_Itens()

            ' When the continuous-entry setting is on, the configured New key is sent so the next
            ' item starts immediately.
            If X_Novo_Registro_Item Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' State 1 is adStateOpen. The pending edit is cancelled only when the recordset is
            ' open and positioned on a record.
            If TbSolicitacaoItens.State = 1 AndAlso Not TbSolicitacaoItens.BOF AndAlso Not TbSolicitacaoItens.EOF Then TbSolicitacaoItens.CancelUpdate()
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the item whose number is in Codigo_Pesquisado under the parent request, and fills the
    ''' fields, the lookup labels, the header and the totals.
    ''' </summary>
    Private Sub Localizar()
        Dim Cmd As String

        Try
            ' 0 means there is nothing to look up. This is also the value the method leaves behind
            ' after every search.
            If Codigo_Pesquisado = 0 Then Exit Sub

            ' The form is cleared first, so fields that are null in the result stay empty rather
            ' than keeping old values.
            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            ' INICIAR O LOADING
            Loading_Inicia(False)

            ' TRAZENDO OS REGISTROS DO BANCO
            With TbSolicitacaoItens
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                Cmd = "SELECT * FROM DBO.SEL_COMPRAS_SOLICITACAO_ITENS WHERE (CD_SOLICITACAO = " & Convert.ToInt64(frm_Compras_Solicitacao.lbl_Cod.Text) & ")" & " AND " &
                                                                             "(CD_ITEM = " & Convert.ToInt64(Codigo_Pesquisado) & ")"

                .Open(Cmd, , 2, 2)

                ' Resetting the value here prevents a repeated call from reloading the same item
                ' unless the caller sets it again.
                Codigo_Pesquisado = 0

                Cmd = String.Empty

                ' When no row matches, the form stays cleared and is switched to mode 4.
                If .RecordCount <= 0 Then
                    Loading_Fim(False)
                    Controla_Botoes(4)
                    Exit Sub
                End If

                ' CARREGANDO OS DADOS
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
                ' Each value is copied only when it is numeric, a date or non-null, which keeps
                ' DBNull from being assigned to the text controls.
                If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value
                If IsNumeric(.Fields("CD_MATERIAL").Value) Then txt_Produto.Text = .Fields("CD_MATERIAL").Value
                If IsNumeric(.Fields("NR_QUANTIDADE").Value) Then txt_NrQuantidade.Text = .Fields("NR_QUANTIDADE").Value
                If IsNumeric(.Fields("NR_QUANTIDADE_VENDIDA").Value) Then txt_NrQuantidade_Vendida.Text = .Fields("NR_QUANTIDADE_VENDIDA").Value
                If IsNumeric(.Fields("NR_QUANTIDADE_ENVIADA").Value) Then txt_NrQuantidade_Enviada.Text = .Fields("NR_QUANTIDADE_ENVIADA").Value
                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value
                If IsDate(.Fields("DT_ENVIO").Value) Then txt_DtEnvio.Text = .Fields("DT_ENVIO").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                If IsNumeric(.Fields("CD_CENTRO_CUSTO").Value) Then txt_Centro_Custo.Text = .Fields("CD_CENTRO_CUSTO").Value
                If IsNumeric(.Fields("CD_CONTA_GERENCIAL").Value) Then txt_Conta_Gerencial.Text = .Fields("CD_CONTA_GERENCIAL").Value
                ' The description labels are filled only when the matching code is numeric, so
                ' they stay paired with their codes.
                If IsNumeric(.Fields("CD_CENTRO_CUSTO").Value) Then lbl_Centro_Custo.Text = .Fields("DS_CENTRO_CUSTO").Value
                If IsNumeric(.Fields("CD_CONTA_GERENCIAL").Value) Then lbl_Conta_Gerencial.Text = .Fields("DS_CONTA_GERENCIAL").Value
                If IsNumeric(.Fields("CD_ORDEM_SERVICO").Value) Then txt_Ordem_Servico.Text = .Fields("CD_ORDEM_SERVICO").Value
                If Not IsDBNull(.Fields("DS_CLIENTE").Value) Then lbl_Ordem_Servico.Text = .Fields("DS_CLIENTE").Value

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_MATERIAL").Value) Then lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                If Not IsDBNull(.Fields("DS_UNIDADE").Value) Then lbl_Unidade.Text = .Fields("DS_UNIDADE").Value

            End With

            ' The header is copied after the row, so ed_Solicitacao always reflects the parent
            ' form.
            Carrega_Dados_Cabecalho()

            Carrega_Totais_Itens()

            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the form for a new item. When called with Comando 0 (a user request), it requires the
    ''' New button and offers to save first if an edit is in progress. Comando 2 also closes the
    ''' recordset.
    ''' </summary>
    Private Sub Novo(Optional ByVal Comando As Byte = 0)
        Try
            ' Adding items to a request with status 2 is refused without any message.
            If CDbl(frm_Compras_Solicitacao.ed_Status.Text) = 2 Then Exit Sub

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If Not btn_Novo.Enabled Then Exit Sub

                ' A disabled edit button means the form is already editing, so unsaved input may
                ' exist and the user is asked whether to save it.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                If TbSolicitacaoItens.State = ADODB.ObjectStateEnum.adStateOpen Then TbSolicitacaoItens.Close()
            End If

            Type_Cast(Me)
            Formata_Campos()

            Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the parent request's code, requester and user into this form. The emission date is
    ''' formatted as dd/MM/yyyy, or taken from the server date when the parent date is not valid.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Solicitacao.Text = frm_Compras_Solicitacao.lbl_Cod.Text

            lbl_Solicitante.Text = frm_Compras_Solicitacao.txt_Requisitante.Text

            If IsDate(frm_Compras_Solicitacao.lbl_DtCadastro.Text) Then
                ed_DtEmissao.Text = Format(CDate(frm_Compras_Solicitacao.lbl_DtCadastro.Text), "dd/MM/yyyy")
            Else
                ed_DtEmissao.Text = Busca_DataHora_Servidor(1)
            End If

            ed_Usuario.Text = frm_Compras_Solicitacao.lbl_Usuario.Text

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
