' Edits the service line items of a note whose header lives on frm_Outras_Notas. Gravar checks the
' fields through the shared ErrorProvider and writes them into the TbNotaEmitidaServicos
' recordset. It then calls Localizar with the item number in Codigo_Pesquisado. Localizar re-reads
' the row from SEL_NOTAS_EMITIDAS_SERVICOS, copies the header from the parent form and refreshes
' totals. A numeric lbl_ID marks an existing row, and most routines branch on it. Relatorio,
' Excluir and Cancelar all go back through Gravar, Localizar or Novo, so they share that recordset
' and Codigo_Pesquisado.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class frm_Outras_Notas_Servicos
    Inherits System.Windows.Forms.Form

#Region "Rotinas Diversas"
    ''' <summary>
    ''' Prints the note. An unsaved item is saved first, and printing stops if the save did not
    ''' produce an ID.
    ''' </summary>
    Private Sub Relatorio()
        Try
            ' Gravar returns nothing, so lbl_ID is checked again. It stays non-numeric when Gravar
            ' exits early, for example when the save button is disabled, validation fails or the
            ' freight prompt is declined.
            If Not IsNumeric(lbl_ID.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            Else
                ' A saved item is offered a save only when the permission field X_ALTERAR is true
                ' and btn_Editar is disabled.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Gravar(0)
                        End If
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The selection formula filters on the note number only, so the report covers every
            ' service item of the note, not just this one.
            ds_Formula_Relatorio = "{SRE_NOTAS_EMITIDAS.CD_NOTA} = " & ed_Nota.Text

            Call Centra_Relatorio("rel_NotaEmitidas.lay", "DADOS DA NOTA FISCAL.", "Relatório de Nota Fiscal", Nothing, "", 0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                                         "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Switches to button mode 3. The parent form's permission check runs first, and nothing
    ''' happens while btn_Editar is disabled.
    ''' </summary>
    Private Sub Alterar()
        Try
            If Not frm_Outras_Notas.IsPermitirAlterar() Then
                Exit Sub
            End If

            If Not btn_Editar.Enabled Then Exit Sub

            Call Controla_Botoes(3)

            If txt_Servico.Enabled Then txt_Servico.Focus()

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' A saved item is re-read through Localizar, which replaces on-screen edits. An unsaved one is
    ''' cleared with Type_Cast, and the buttons go back to mode 1.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the current item, or abandons an unsaved one. Either way, totals are reloaded and
    ''' Novo(2) prepares a fresh entry.
    ''' </summary>
    Private Sub Excluir()
        Try
            If Not btn_Excluir.Enabled Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then
                ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do Serviço de Entrada : " & lbl_Servico.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = [MsgBoxResult].No Then
                    Exit Sub
                Else
                    Call Loading_Inicia(False)
                    ' The row is identified by note number plus item number, so the text in
                    ' ed_Nota and ed_Item must both be numeric for the condition to be valid.
                    Call Deleta_Dados("TBL_NOTAS_EMITIDAS_SERVICOS", "(CD_NOTA = " & ed_Nota.Text & ")" & " AND (CD_ITEM = " & ed_Item.Text & ")")
                    ' Linha_Atual is lowered by one for the removed row before Atualiza_Item runs.
                    Linha_Atual -= 1
                    Call Atualiza_Item()
                End If
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = [MsgBoxResult].No Then
                    Exit Sub
                End If
            End If

            Call Carrega_Totais_Itens()

            Call Novo(2)

            If txt_Servico.Enabled Then txt_Servico.Focus()

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                       "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Validates and saves the current item. It exits without saving when btn_Salvar is disabled,
    ''' when the freight prompt is declined, or when any field is flagged on the ErrorProvider.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            Dim Sql As String

            If Not btn_Salvar.Enabled Then Exit Sub

            ' A Tab keystroke is sent to move focus off the field being edited before the fields
            ' are formatted and read.
            System.Windows.Forms.SendKeys.Send("{TAB}")

            Call Formata_Campos()

            ' A positive other, insurance or freight value on the parent note must be cleared
            ' before saving. Declining the prompt aborts the whole save.
            If Verifica_Frete() = True Then
                If MsgBox("Os Valores de Frete, Valor de Outras e Seguro serão Apagados devido o Calculo do Rateio?" & Chr(13) & "Confirma Operação?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = [MsgBoxResult].No Then
                    Exit Sub
                Else
                    ' This update, the MD5 refresh and the "0,00" shown on the parent form all run
                    ' before the field checks below, so they remain even if the item save is then
                    ' rejected.
                    CnBanco.Execute("UPDATE TBL_NOTAS_EMITIDAS SET VL_FRETE = 0, VL_SEGURO = 0, VL_OUTRAS = 0 WHERE CD_NOTA = " & ed_Nota.Text)
                    GravarMD5(String.Format("CD_NOTA = {0}", ed_Nota.Text), "TBL_NOTAS_EMITIDAS", "")
                    frm_Outras_Notas.txt_VlFrete_NF.Text = "0,00"
                    frm_Outras_Notas.txt_VlOutras.Text = "0,00"
                    frm_Outras_Notas.txt_VlSeguro.Text = "0,00"
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()

            ' Each check only flags its control and none of them exits. The single
            ' Verifica_ErrorProvider test below decides. A non-numeric value or quantity makes
            ' CDbl throw and lands in Catch.
            If Not IsNumeric(txt_Servico.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "Código do Produto é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            If Not IsNumeric(txt_CME.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            If Not IsNumeric(txt_Vendedor.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            If CDbl(txt_VlUnitario.Text) <= 0 Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "O Valor Unitário deve ser Maior que Zero.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            If CDbl(txt_NrQuantidade.Text) <= 0 Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "A Quantidade deve ser Maior que Zero.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            ' The duplicate check receives the current ID and the grid, so a service already
            ' listed can be flagged the same way as the other errors.
            Call Verifica_Permite_Item_Duplicado(lbl_ID.Text, txt_Servico, "CD_SERVICO", dgv_Detalhamento, False)

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            With TbNotaEmitidaServicos
                ' State 0 means closed. The base table is then opened, updatable and
                ' pessimistically locked, with CD_NOTA = 0 so it brings only the column layout for
                ' AddNew. Otherwise the recordset left open by Localizar is edited in place.
                If .State = 0 Then
                    Sql = "SELECT CD_NOTA, CD_ITEM, CD_USUARIO, CD_USUARIOAT, CD_SERVICO, DS_SERVICO, DS_INFO_ADICIONAL_NFE, CD_CME, DS_CME, CD_VENDEDOR, DT_ATUALIZACAO, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_BASE_ISS, VL_TOTAL FROM DBO.TBL_NOTAS_EMITIDAS_SERVICOS WHERE (CD_NOTA = 0)"
                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Sql = String.Empty
                End If

                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ' A new item takes its number from Busca_MaxItem over the parent note's code.
                    ' CD_USUARIO is set only on insert, while CD_USUARIOAT is overwritten on every
                    ' save.
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_NOTAS_EMITIDAS_SERVICOS", "CD_NOTA = " & frm_Outras_Notas.lbl_Cod.Text)
                End If

                .Fields("CD_NOTA").Value = ed_Nota.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_SERVICO").Value = txt_Servico.Text
                .Fields("DS_SERVICO").Value = lbl_Servico.Text
                .Fields("CD_CME").Value = txt_CME.Text
                .Fields("DS_CME").Value = lbl_CME.Text
                .Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
                .Fields("DS_UNIDADE").Value = lbl_Unidade.Text
                .Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade.Text)
                .Fields("VL_UNITARIO").Value = CDbl(txt_VlUnitario.Text)
                .Fields("VL_TOTAL").Value = CDbl(ed_VlTotal.Text)
                ' The ISS base is always stored equal to the line total shown in ed_VlTotal.
                .Fields("VL_BASE_ISS").Value = CDbl(ed_VlTotal.Text)

                ' Blank or whitespace-only observations are stored as NULL, not as an empty
                ' string.
                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_INFO_ADICIONAL_NFE").Value = txt_OBS.Text.Trim()
                Else
                    .Fields("DS_INFO_ADICIONAL_NFE").Value = DBNull.Value
                End If

                ' The update timestamp comes from the server through Busca_DataHora_Servidor(4),
                ' not from the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' After an insert, lbl_ID receives the table identity. Both branches then reload by
            ' item number, and Localizar closes and reopens the shared recordset on the view.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = Busca_Identity("TBL_NOTAS_EMITIDAS_SERVICOS")
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            End If

            Call Carrega_Totais_Itens()

            ' When X_Novo_Registro_Item is set, the key configured for Cd_Novo is sent so a new
            ' item starts straight away.
            If X_Novo_Registro_Item = True Then
                System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            Me.st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' Pending changes are cancelled only when the recordset is open (State 1) and
            ' positioned on a row, so a failed edit is not left buffered on the shared recordset.
            If TbNotaEmitidaServicos.State = 1 AndAlso Not TbNotaEmitidaServicos.BOF AndAlso Not TbNotaEmitidaServicos.EOF Then TbNotaEmitidaServicos.CancelUpdate()
            Call Trata_Erros(Ex.Message & vbNewLine &
               "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the item whose number is in Codigo_Pesquisado for the parent's current note. A value
    ''' of 0 exits before anything is cleared.
    ''' </summary>
    Private Sub Localizar()
        Try
            Dim Sql As String

            If Codigo_Pesquisado = 0 Then Exit Sub

            ' The form is cleared first, so any column skipped by the checks below leaves its
            ' control blank.
            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            With TbNotaEmitidaServicos
                If .State = 1 Then .Close()
                ' The view supplies the logins, descriptions and commission that the base table
                ' lacks. Both keys are concatenated directly into the SQL.
                Sql = "SELECT CD_NOTA, CD_ITEM, CD_ID, CD_USUARIO, DS_LOGIN, CD_USUARIOAT, DS_LOGINAT, CD_SERVICO, DS_SERVICO, DS_INFO_ADICIONAL_NFE, CD_CME, DS_CME, CD_VENDEDOR, DS_VENDEDOR, DS_UNIDADE, DT_CADASTRO, DT_ATUALIZACAO, NR_QUANTIDADE, VL_UNITARIO, VL_BASE_ISS, VL_TOTAL, PR_COMISSAO FROM DBO.SEL_NOTAS_EMITIDAS_SERVICOS WHERE (CD_NOTA = " & frm_Outras_Notas.lbl_Cod.Text & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"
                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' Codigo_Pesquisado is consumed here, so each caller must set it again before
                ' calling Localizar.
                Codigo_Pesquisado = Nothing
                Sql = String.Empty

                ' With no matching row, the form stays cleared and only the buttons and loading
                ' indicator are reset.
                If .RecordCount <= 0 Then
                    Call Controla_Botoes(4)
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                ' Values are copied only when they are numeric, dates or non-NULL, so a NULL
                ' column never reaches a TextBox.
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value
                If IsNumeric(.Fields("CD_SERVICO").Value) Then txt_Servico.Text = .Fields("CD_SERVICO").Value
                If IsNumeric(.Fields("CD_CME").Value) Then txt_CME.Text = .Fields("CD_CME").Value
                If IsNumeric(.Fields("CD_VENDEDOR").Value) Then txt_Vendedor.Text = .Fields("CD_VENDEDOR").Value
                If IsNumeric(.Fields("NR_QUANTIDADE").Value) Then txt_NrQuantidade.Text = .Fields("NR_QUANTIDADE").Value
                If IsNumeric(.Fields("VL_UNITARIO").Value) Then txt_VlUnitario.Text = .Fields("VL_UNITARIO").Value
                If IsNumeric(.Fields("VL_TOTAL").Value) Then ed_VlTotal.Text = .Fields("VL_TOTAL").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                If Not IsDBNull(.Fields("DS_INFO_ADICIONAL_NFE").Value) Then txt_OBS.Text = .Fields("DS_INFO_ADICIONAL_NFE").Value

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                System.Windows.Forms.Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                If Not IsDBNull(.Fields("DS_SERVICO").Value) Then lbl_Servico.Text = .Fields("DS_SERVICO").Value
                If Not IsDBNull(.Fields("DS_CME").Value) Then lbl_CME.Text = .Fields("DS_CME").Value
                If Not IsDBNull(.Fields("DS_VENDEDOR").Value) Then lbl_Vendedor.Text = .Fields("DS_VENDEDOR").Value
                If Not IsDBNull(.Fields("DS_UNIDADE").Value) Then lbl_Unidade.Text = .Fields("DS_UNIDADE").Value
            End With

            ' The header is copied from the parent form after the item, then totals are reloaded,
            ' so both always reflect the parent's current note.
            Call Carrega_Dados_Cabecalho()

            Call Carrega_Totais_Itens()

            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                 "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when any of the parent's other, insurance or freight values is positive, and
    ''' the first positive one decides. For example, other 0,00 and insurance 12,50 returns True at
    ''' the second test. A text that CDbl cannot convert is reported and leaves False.
    ''' </summary>
    Private Function Verifica_Frete() As Boolean
        Try
            Verifica_Frete = False

            If CDbl(frm_Outras_Notas.txt_VlOutras.Text) > 0 Then
                Verifica_Frete = True
            ElseIf CDbl(frm_Outras_Notas.txt_VlSeguro.Text) > 0 Then
                Verifica_Frete = True
            ElseIf CDbl(frm_Outras_Notas.txt_VlFrete_NF.Text) > 0 Then
                Verifica_Frete = True
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                   "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Copies the note header shown on this form directly from frm_Outras_Notas, including
    ''' _statusLancamento and _statusNfe. That form's controls must therefore already hold the
    ''' current note.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            System.Windows.Forms.Application.DoEvents()

            ed_Nota.Text = frm_Outras_Notas.lbl_Cod.Text
            ed_Entidade.Text = frm_Outras_Notas.txt_Entidade.Text
            lbl_Entidade.Text = frm_Outras_Notas.lbl_Entidade.Text
            ed_Documento.Text = frm_Outras_Notas.ed_Documento.Text
            ed_Especie.Text = frm_Outras_Notas.txt_Especie.Text
            ed_DtEmissao.Text = frm_Outras_Notas.txt_DtEmissao.Text
            ed_Usuario.Text = frm_Outras_Notas.lbl_Usuario.Text
            _statusLancamento = frm_Outras_Notas._statusLancamento
            _statusNfe = frm_Outras_Notas._statusNfe

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                       "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
