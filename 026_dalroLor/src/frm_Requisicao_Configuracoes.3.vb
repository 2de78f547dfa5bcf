' Handles saving, editing, cancelling, deleting and printing one requisition configuration record
' per company and branch. Whether lbl_Cod holds a number decides each action: a number means a
' stored record, anything else an unsaved one. Gravar validates the fields, rejects a second
' configuration for the same company and branch, writes through the TbConfiguracao_Pedidos ADODB
' recordset and then reloads via Localizar. Relatorio saves through Gravar before printing. Status
' messages go to frm_Principal's status bar, with DoEvents so they appear before slow work starts.
Imports ADODB
Imports System.Reflection
Partial Public Class frm_Requisicao_Configuracoes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prints the current configuration, saving first if needed so the report filter has a stored
    ''' code.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                ' If lbl_Cod is still not numeric, Gravar stopped early (failed validation or a
                ' duplicate branch), so there is nothing to print.
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If Not btn_Editar.Enabled = True Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' Limits the report to the shown record; for code 7 the formula becomes
            ' "{SEL_CONFIGURACOES_REQUISICAO.CD_CONFIGURACAO} = 7".
            ds_Formula_Relatorio = "{SEL_CONFIGURACOES_REQUISICAO.CD_CONFIGURACAO} = " & lbl_Cod.Text
            Call Centra_Relatorio("rel_Configuracoes_Compra.lay", "RELAÇÃO DA CONFIGURAÇÃO DE COMPRA.", "Relatório de Configurações de Compra", Nothing, "", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alterar()
        Try
            ' Does nothing while btn_Editar is disabled; otherwise Controla_Botoes(3) switches the
            ' buttons.
            If btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)
            If txt_Empresa.Enabled Then txt_Empresa.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A stored record is reloaded from the database, which discards unsaved edits; an unsaved one
    ''' is handled by Type_Cast and Controla_Botoes(1).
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
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            ' A stored record is deleted after a confirmation that defaults to No; an unsaved
            ' entry only asks whether to abandon it. Both paths end in Novo(2).
            If IsNumeric(lbl_Cod.Text) Then
                If MsgBox("Confirma Exclusão da Configuração : " & lbl_Cod.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                Else
                    Call Loading_Inicia(False)
                    Call Deleta_Dados("TBL_CONFIGURACOES_REQUISICAO", "(CD_CONFIGURACAO = " & lbl_Cod.Text & ")")
                End If
            ElseIf MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If
            Call Novo(2)
            If txt_Empresa.Enabled Then txt_Empresa.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando is not read here; callers pass 0.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub
            ' Moves focus off the current control so the value being typed is committed before the
            ' checks read the text boxes.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            If Not IsNumeric(txt_Empresa.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsNumeric(txt_Filial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            ' Company and branch are required numbers; any error still set on the shared
            ' ErrorProvider aborts the save and focuses the field with the error.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                Call MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            Else
                ' The duplicate check runs only for new records; a non-empty CD_FILIAL for the
                ' same company and branch means a configuration already exists.
                If Not IsNumeric(lbl_Cod.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Verificando se já Existe Configuração para a Filial."
                    Application.DoEvents()
                    If Not Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FILIAL", "TBL_CONFIGURACOES_REQUISICAO", "CD_EMPRESA = " & txt_Empresa.Text & " AND CD_FILIAL = " & txt_Filial.Text, "", "") = "" Then
                        Call MsgBox("Já Existe uma Configuração de Pedidos para a Filial Atual.", vbCritical + vbOKOnly, My.Application.Info.Title)
                        Exit Sub
                    End If
                End If
                frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
                Application.DoEvents()
                Call Loading_Inicia(False)
                With TbConfiguracao_Pedidos
                    Dim ds_SQL As String = ""
                    ' State 0 means the recordset is closed, so an empty result (code 0) is opened
                    ' with a pessimistic lock just to get the columns for AddNew. If it is already
                    ' open, the fields below overwrite its current row, so it must hold the record
                    ' in lbl_Cod.
                    If .State = 0 Then
                        ds_SQL = "SELECT * FROM DBO.TBL_CONFIGURACOES_REQUISICAO WHERE (CD_CONFIGURACAO = 0)"
                        .Open(ds_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        ds_SQL = String.Empty
                    End If
                    ' Only a new row records the creating user; every save records the updating
                    ' user.
                    If Not IsNumeric(lbl_Cod.Text) Then
                        .AddNew()
                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                    End If
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                    .Fields("CD_EMPRESA").Value = txt_Empresa.Text
                    .Fields("CD_FILIAL").Value = txt_Filial.Text
                    ' Each combo stores its SelectedIndex as the value, so the first item saves 0
                    ' and the second 1, and no selection saves -1. Item order in each combo must
                    ' match the meaning of the stored numbers.
                    .Fields("X_VALIDA_ESTOQUE").Value = cmb_Validar_Estoque.SelectedIndex
                    .Fields("X_GERAR_ITEM_ORDEM_SERVICO_VINCULADA").Value = cmb_Vinuclar_Item_OS.SelectedIndex
                    .Fields("X_EMITIR_SOM_ALERTA_REQUISICAO_PENDENTE").Value = cmb_Alerta_Sonoro.SelectedIndex
                    .Fields("X_GRAVAR_ITENS_PESQUISA").Value = cmb_Grava_Itens_Pesquisa.SelectedIndex
                    .Fields("X_HABILITAR_DESCONTO_JANELA_GRAVAR_ITENS").Value = cmb_Habilitar_PrDesconto_Janela_Gravar_Item.SelectedIndex
                    .Fields("X_EXIBIR_CONSULTA_ESTOQUE_LOTES").Value = cmb_Exibir_Consulta_Estoque_Lote.SelectedIndex
                    .Fields("NR_GERAR_PRODUTOS_FICHA_TECNICA").Value = cmb_Gerar_Produto_Ficha_Tecnica.SelectedIndex
                    .Fields("X_METODO_CUSTO_OPERACOES_SAIDA").Value = cmb_Metodo_Custo_Operacoes_Saida.SelectedIndex
                    .Fields("NR_CONFIGURACAO_VALOR_UNITARIO").Value = cmb_Configuracao_Valor_Unitario.SelectedIndex
                    .Fields("X_GERAR_LANCAMENTO_CONTABIL").Value = cmb_Gerar_Lancamento_Contabil.SelectedIndex
                    .Fields("X_CALCULAR_CUSTO_MEDIO").Value = cmb_Calcular_Custo_Medio.SelectedIndex
                    .Fields("X_OBRIGA_CONTA_CONTABIL").Value = cmb_Obriga_Conta_Contabil.SelectedIndex
                    .Fields("X_ABRIR_CUSTO_AUTOMATICAMENTE").Value = cmbDetAbrirCustoAutomaticamente.SelectedIndex
                    .Fields("X_OBRIGA_TABELA_CONTABIL").Value = cmbObrigarTabelaContabil.SelectedIndex
                    ' Optional codes store NULL when the box is empty or not numeric, instead of
                    ' failing the update.
                    If IsNumeric(txt_Carteira.Text) Then .Fields("CD_CARTEIRA").Value = txt_Carteira.Text _
                    Else .Fields("CD_CARTEIRA").Value = DBNull.Value
                    If IsNumeric(txt_FrPagto.Text) Then .Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text _
                    Else .Fields("CD_FORMA_PAGAMENTO").Value = DBNull.Value
                    If IsNumeric(txt_Frete.Text) Then .Fields("CD_FRETE").Value = txt_Frete.Text _
                    Else .Fields("CD_FRETE").Value = DBNull.Value
                    If IsNumeric(txt_PrEntrega.Text) Then .Fields("CD_PRAZO_ENTREGA").Value = txt_PrEntrega.Text _
                    Else .Fields("CD_PRAZO_ENTREGA").Value = DBNull.Value
                    If IsNumeric(txt_Vendedor_Padrao.Text) Then .Fields("CD_VENDEDOR_PADRAO").Value = txt_Vendedor_Padrao.Text _
                    Else .Fields("CD_VENDEDOR_PADRAO").Value = DBNull.Value
                    If IsNumeric(txt_Cliente_Padrao.Text) Then .Fields("CD_CLIENTE_PADRAO").Value = txt_Cliente_Padrao.Text _
                    Else .Fields("CD_CLIENTE_PADRAO").Value = DBNull.Value
                    ' The update timestamp comes from the server, not the local clock.
                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                    .Update()
                End With
                frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
                ' A new record's code is taken from the table's identity after the insert, so
                ' later saves update it instead of inserting again.
                If Not IsNumeric(lbl_Cod.Text) Then
                    lbl_Cod.Text = Busca_Identity("TBL_CONFIGURACOES_REQUISICAO")
                End If
                ' Reloading through Localizar shows the stored values and switches the form to the
                ' saved-record state.
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch ex As Exception
            ' On failure, a pending edit is cancelled only if the recordset is open (State 1) and
            ' on a row, so a half-filled row is not left for the next save.
            If TbConfiguracao_Pedidos.State = 1 AndAlso Not TbConfiguracao_Pedidos.BOF AndAlso Not TbConfiguracao_Pedidos.EOF Then TbConfiguracao_Pedidos.CancelUpdate()
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
