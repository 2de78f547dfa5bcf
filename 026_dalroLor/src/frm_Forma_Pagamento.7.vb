' Manages the payment-method form: it prepares the form for a new record, cleans up number fields,
' copies a saved payment method with its day intervals, and handles closing, shortcut keys and the
' name box. The buttons never call the procedures directly. They send their shortcut key, and
' KeyDown turns every key into Novo, Gravar, Localizar, Alterar, Excluir, Cancelar or the close
' path. All steps share the CnBanco connection, the TbFrPagto and TbPermissoes record sets, the
' Ds_Intervalos/Bs_Intervalos grid binding, and the status bar and ErrorProvider of frm_Principal.
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.FileIO
Imports Mivorio.Empresarial.Negocios.FormasPagamento
Imports Mivorio.Empresarial.Entities
Imports System.Data.SqlClient

Partial Public Class frm_Forma_Pagamento
    Inherits Form

#Region "PROCEDIMENTOS"

#Region "Novo"

    ''' <summary>
    ''' Comando 0 is the user path: it runs the Novo-button guard and the save prompt. Comando 2
    ''' closes TbFrPagto when its State is 1. Any other value skips both and only resets the
    ''' controls and the grid.
    ''' </summary>
    Private Sub Novo(Comando As Byte)

        Try
            ' DoEvents right after each status text lets the status bar repaint before the slower
            ' work below blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then

                ' Se botao Novo estiver desabilitado, sair fora
                If Not btn_Novo.Enabled Then Exit Sub

                ' Se botao editar estiver habilitado, perguntar se deseja salvar as modificacoes da tela atual antes de preparar para novo registro
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                        ' Saving happens before any control is reset, so the edited values are
                        ' still on screen for Gravar. Answering No throws the pending edits away.
                        Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                ' Only this path closes TbFrPagto here. With Comando 0 the record set is left in
                ' the state it was in.
                If TbFrPagto.State = 1 Then TbFrPagto.Close()
            End If

#Region "Montagem Componentes"

            Type_Cast(Me)

            ' esta rotina controla os botões
            Controla_Botoes(1)

            If txt_FrPagto.Enabled Then txt_FrPagto.Focus()

#End Region

            ' DataAdapter.Fill adds rows to an existing table instead of replacing them. Without
            ' this Clear, intervals of the payment method shown before would stay in the grid of
            ' the new record.
            Call Ds_Intervalos.Clear()

            ' The filter on code 0 loads the column layout of the interval table, so the grid is
            ' bound to the real schema. Rows appear only if intervals are stored under code 0.
            Dim Sql As String = "SELECT TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS.*" &
                                " FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS" &
                                " WHERE (CD_FORMA_PAGAMENTO = 0)"

            frm_Principal.st_Status.Text = "Aguarde... Descarregando Intervalos."
            Application.DoEvents()

            Call Loading_Inicia(False)

            ' Preenche o dataDataver.
            Dt_Adapter = New OleDbDataAdapter(Sql, CnBanco.ConnectionString)
            Dt_Adapter.Fill(Ds_Intervalos, "TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS")
            ' The chain is dataset to binding source (DataMember picks the table) to grid. Grid
            ' edits therefore reach the DataTable through Bs_Intervalos, and code reading
            ' Ds_Intervalos sees the same rows.
            Bs_Intervalos.DataSource = Ds_Intervalos
            Bs_Intervalos.DataMember = Ds_Intervalos.Tables("TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS").TableName
            dgv_Intervalos.DataSource = Bs_Intervalos

            ' For a new record the count is normally 0, but the message set here is replaced by
            ' "Pronto." a few lines later once loading finishes.
            If dgv_Intervalos.RowCount = 0 Then
                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."
            Else
                dgv_Intervalos.Focus()
            End If


#Region "Monta Grid Parcelas"

            '------------------------- Monta Grid Parcelas -------------------------------------

            AtivarCampoQrCode()

#End Region


            Call Loading_Fim(False)

            Sql = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The report is the exception text plus the name of the running method, found through
            ' reflection, and the form name. The same pattern in every handler tells apart which
            ' procedure failed.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Alinha_Header"

    ''' <summary>
    ''' Assumes the grid already has at least three columns; with fewer, the index throws and the
    ''' error goes to Trata_Erros. Turning AutoGenerateColumns off after the columns exist keeps
    ''' them, but a later rebinding will not add columns from the data source.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            '-------------------------------- Alinha Datagrid -------------------------------------
            dgv_Intervalos.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Intervalos.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Intervalos.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Intervalos.AutoGenerateColumns = False
            '-------------------------------- Alinha Datagrid -------------------------------------


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Formata_Campos"

    ''' <summary>
    ''' Runs in two passes. First every box whose text is not numeric is reset to 0, then the money
    ''' and percent boxes are rewritten with the Standard named format: thousands separator and two
    ''' decimals in the current culture.
    ''' </summary>
    Private Sub Formata_Campos()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' Verifica se os Valores são Numericos
            If Not IsNumeric(txt_NrDias.Text) Then txt_NrDias.Text = 0
            If Not IsNumeric(txt_NrDias_Limite.Text) Then txt_NrDias_Limite.Text = 0
            If Not IsNumeric(txt_PrMaximoDesconto.Text) Then txt_PrMaximoDesconto.Text = 0
            If Not IsNumeric(txt_VlMaximoDesconto.Text) Then txt_VlMaximoDesconto.Text = 0
            If Not IsNumeric(txt_PrMaximoDesconto_Produto_Promocao.Text) Then txt_PrMaximoDesconto_Produto_Promocao.Text = 0
            If Not IsNumeric(txt_VlAdicional.Text) Then txt_VlAdicional.Text = 0
            If Not IsNumeric(txt_PrAdicional.Text) Then txt_PrAdicional.Text = 0
            If Not IsNumeric(txt_PrAdministradora_TEF.Text) Then txt_PrAdministradora_TEF.Text = 0

            If Not IsNumeric(txt_PrMarkup_Tabela_Preco.Text) Then txt_PrMarkup_Tabela_Preco.Text = 0
            If Not IsNumeric(txt_PrComissao.Text) Then txt_PrComissao.Text = 0

            If Not IsNumeric(txt_VlMinimo_Venda_Descontos.Text) Then txt_VlMinimo_Venda_Descontos.Text = 0
            If Not IsNumeric(txt_PrDesconto_Sugerido.Text) Then txt_PrDesconto_Sugerido.Text = 0
            If Not IsNumeric(txt_VlMinimo_Parcela.Text) Then txt_VlMinimo_Parcela.Text = 0
            If Not IsNumeric(txt_PrIndice_Venda.Text) Then txt_PrIndice_Venda.Text = 0
            If Not IsNumeric(txt_PrJuro_Composto.Text) Then txt_PrJuro_Composto.Text = 0


            ' Format only runs after all the IsNumeric checks above, so it always receives a
            ' number. For example, under a culture with "." as the decimal mark, 1234.5 becomes
            ' 1,234.50, and a box that held "abc" ends as 0.00. txt_NrDias and txt_NrDias_Limite
            ' get only the 0 default and keep their text unformatted.
            txt_PrMaximoDesconto_Produto_Promocao.Text = Format(txt_PrMaximoDesconto_Produto_Promocao.Text, "Standard")

            txt_PrMaximoDesconto.Text = Format(txt_PrMaximoDesconto.Text, "Standard")
            txt_VlMaximoDesconto.Text = Format(txt_VlMaximoDesconto.Text, "Standard")


            txt_VlAdicional.Text = Format(txt_VlAdicional.Text, "Standard")
            txt_PrAdicional.Text = Format(txt_PrAdicional.Text, "Standard")
            txt_PrAdministradora_TEF.Text = Format(txt_PrAdministradora_TEF.Text, "Standard")


            txt_PrMarkup_Tabela_Preco.Text = Format(txt_PrMarkup_Tabela_Preco.Text, "Standard")
            txt_PrComissao.Text = Format(txt_PrComissao.Text, "Standard")


            txt_VlMinimo_Venda_Descontos.Text = Format(txt_VlMinimo_Venda_Descontos.Text, "Standard")
            txt_PrDesconto_Sugerido.Text = Format(txt_PrDesconto_Sugerido.Text, "Standard")
            txt_VlMinimo_Parcela.Text = Format(txt_VlMinimo_Parcela.Text, "Standard")
            txt_PrIndice_Venda.Text = Format(txt_PrIndice_Venda.Text, "Standard")
            txt_PrJuro_Composto.Text = Format(txt_PrJuro_Composto.Text, "Standard")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Copiar Registro"

    ''' <summary>
    ''' Copies the loaded payment method in one transaction. First an INSERT…SELECT copies the
    ''' header row, then its interval rows are copied under the new code. After commit the copy is
    ''' loaded through Localizar via Codigo_Pesquisado.
    ''' </summary>
    Private Sub Copiar_Registro()

        ' Marks whether BeginTrans has run and the transaction is still open. The catch block
        ' rolls back only in that window, so a failure before BeginTrans or after CommitTrans does
        ' not roll back.
        Dim Em_Transacao As Boolean = False

        Try

            'Verificar se existe um registro carregado, caso contrário, será exibida uma mensagem de erro.
            If Not IsNumeric(lbl_Cod.Text) Then
                ' Besides stopping the copy when nothing is loaded, this check means both WHERE
                ' clauses below receive a numeric code taken from lbl_Cod.
                MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If

            'Perguntar ao usuário se deseja copiar o registro atual.
            If MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then Exit Sub

            Dim Cd_FrPagto As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro."
            Application.DoEvents()

            'Adicionar o registro
            CnBanco.BeginTrans()
            ' Set right after BeginTrans returns, so an exception inside BeginTrans itself does
            ' not lead to a rollback.
            Em_Transacao = True
            ' The column list and the SELECT list must keep the same count and order: adding a
            ' column to the copy means adding it in both places at the same spot. The key column
            ' is not listed, so the database assigns the new code. Both user columns get
            ' Codigo_Usuario, both dates get GETDATE(), and the description gets a suffix, so
            ' "Cartão" becomes "Cartão COPIA". Every other value is taken from the source row.
            CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO (" &
                            "CD_USUARIO,             " &
                            "CD_USUARIOAT,       " &
                            "DS_FORMA_PAGAMENTO,            " &
                            "DS_ABREVIACAO, " &
                            "DT_CADASTRO, " &
                            "DT_ATUALIZACAO, " &
                            "X_VERIFICA_CREDITO, " &
                            "CD_TIPO_PAGAMENTO, " &
                            "X_PDV, " &
                            "X_PDV_CONSULTA_CHEQUE, " &
                            "X_CAIXA_DIARIO, " &
                            "X_CONTAS_ARECEBER, " &
                            "X_VERIFICA_PARCELAS, " &
                            "X_TEF, " &
                            "VL_MAXIMO_DESCONTO, " &
                            "PR_MAXIMO_DESCONTO, " &
                            "X_CARNE, " &
                            "DS_FORMA_PAGAMENTO_ECF, " &
                            "VL_ADICIONAL_PARCELAS, " &
                            "X_CHEQUE, " &
                            "CD_CARTEIRA_PDV, " &
                            "X_ENTRADA_PERCENTUAL, " &
                            "X_COPIA_CUPOM, " &
                            "CD_TABELA_CONTABIL, " &
                            "X_ABRE_GAVETA_PDV, " &
                            "X_SOMENTE_VENDA, " &
                            "X_SOMENTE_COMPRA, " &
                            "X_DESCONTA_RETENCOES_PRIMEIRA_PARCELA, " &
                            "X_GERAR_CR_ENTIDADE_TEF_NOTA_VENDA, " &
                            "CD_ENTIDADE_TEF, " &
                            "PR_ADMINISTRADORA_TEF, " &
                            "NR_DIA_PADRAO_VENCIMENTO, " &
                            "X_TEF_POS, " &
                            "PR_MAXIMO_DESCONTO_PRODUTO_PROMOCAO, " &
                            "X_IPI_PRIMEIRA_PARCELA, " &
                            "X_DESCONTA_RETENCAO_PARCELAS, " &
                            "X_ICMSST_PRIMEIRA_PARCELA, " &
                            "X_INTEGRACAO_PEDIDO_WEB, " &
                            "PR_ADICIONAL_PARCELAS, " &
                            "CD_MOEDA, " &
                            "CD_STATUS_SITUACAO_FLUXOGRAMA_ORCAMENTOS, " &
                            "PR_TABELA_PRECO_MARKUP, " &
                            "X_GERAL_CONDICAO_ESPECIAL, " &
                            "X_DESCONTA_RETENCAO_PIS_COFINS_PARCELAS, " &
                            "X_FRETE_PRIMEIRA_PARCELA, " &
                            "X_ENTRADA_VALOR, " &
                            "PR_COMISSAO, " &
                            "NR_PADRAO_GERAR_FINANCEIRO_TEF, " &
                            "VL_MINIMO_VENDA_PERMITIR_DESCONTO, " &
                            "PR_DESCONTO_SUGERIDO, " &
                            "VL_MINIMO_PARCELA, " &
                            "NR_FORMA_PAGAMENTO_NFE, " &
                            "PR_INDICE_VENDA, " &
                            "NR_METODO_INDICE_VENDA, " &
                            "NR_DIA_PADRAO_DA_VIRADA, " &
                            "X_OBRIGATORIO_SENHA_SUPERVISOR_FECHAMENTO_VENDA, " &
                            "NR_METODO_TITULOS_VENCIDO_FIM_SEMANA, " &
                            "X_ABRIR_DETALHAMENTO_PARCELAS_FECHAMENTO_VENDA_PDV, " &
                            "X_CALCULAR_ADICIONAL_PRIMEIRA_PARCELA, " &
                            "X_ATIVO, " &
                            "X_DETALHAR_PARCELAS_XML_NFE, " &
                            "X_VINCULAR_PAGAMENTO" &
                            ")" &
                            "SELECT                                       " & Codigo_Usuario & ", " &
                                Codigo_Usuario & ", " &
                                "DS_FORMA_PAGAMENTO + ' COPIA', " &
                                "DS_ABREVIACAO, " &
                                "GETDATE(),   " &
                                "GETDATE(),      " &
                                "X_VERIFICA_CREDITO, " &
                                "CD_TIPO_PAGAMENTO, " &
                                "X_PDV, " &
                                "X_PDV_CONSULTA_CHEQUE, " &
                                "X_CAIXA_DIARIO, " &
                                "X_CONTAS_ARECEBER, " &
                                "X_VERIFICA_PARCELAS, " &
                                "X_TEF, " &
                                "VL_MAXIMO_DESCONTO, " &
                                "PR_MAXIMO_DESCONTO, " &
                                "X_CARNE, " &
                                "DS_FORMA_PAGAMENTO_ECF, " &
                                "VL_ADICIONAL_PARCELAS, " &
                                "X_CHEQUE, " &
                                "CD_CARTEIRA_PDV, " &
                                "X_ENTRADA_PERCENTUAL, " &
                                "X_COPIA_CUPOM, " &
                                "CD_TABELA_CONTABIL, " &
                                "X_ABRE_GAVETA_PDV, " &
                                "X_SOMENTE_VENDA, " &
                                "X_SOMENTE_COMPRA, " &
                                "X_DESCONTA_RETENCOES_PRIMEIRA_PARCELA, " &
                                "X_GERAR_CR_ENTIDADE_TEF_NOTA_VENDA, " &
                                "CD_ENTIDADE_TEF, " &
                                "PR_ADMINISTRADORA_TEF, " &
                                "NR_DIA_PADRAO_VENCIMENTO, " &
                                "X_TEF_POS, " &
                                "PR_MAXIMO_DESCONTO_PRODUTO_PROMOCAO, " &
                                "X_IPI_PRIMEIRA_PARCELA, " &
                                "X_DESCONTA_RETENCAO_PARCELAS, " &
                                "X_ICMSST_PRIMEIRA_PARCELA, " &
                                "X_INTEGRACAO_PEDIDO_WEB, " &
                                "PR_ADICIONAL_PARCELAS, " &
                                "CD_MOEDA, " &
                                "CD_STATUS_SITUACAO_FLUXOGRAMA_ORCAMENTOS, " &
                                "PR_TABELA_PRECO_MARKUP, " &
                                "X_GERAL_CONDICAO_ESPECIAL, " &
                                "X_DESCONTA_RETENCAO_PIS_COFINS_PARCELAS, " &
                                "X_FRETE_PRIMEIRA_PARCELA, " &
                                "X_ENTRADA_VALOR, " &
                                "PR_COMISSAO, " &
                                "NR_PADRAO_GERAR_FINANCEIRO_TEF, " &
                                "VL_MINIMO_VENDA_PERMITIR_DESCONTO, " &
                                "PR_DESCONTO_SUGERIDO, " &
                                "VL_MINIMO_PARCELA, " &
                                "NR_FORMA_PAGAMENTO_NFE, " &
                                "PR_INDICE_VENDA, " &
                                "NR_METODO_INDICE_VENDA, " &
                                "NR_DIA_PADRAO_DA_VIRADA, " &
                                "X_OBRIGATORIO_SENHA_SUPERVISOR_FECHAMENTO_VENDA, " &
                                "NR_METODO_TITULOS_VENCIDO_FIM_SEMANA, " &
                                "X_ABRIR_DETALHAMENTO_PARCELAS_FECHAMENTO_VENDA_PDV, " &
                                "X_CALCULAR_ADICIONAL_PRIMEIRA_PARCELA, " &
                                "X_ATIVO, " &
                                "X_DETALHAR_PARCELAS_XML_NFE, " &
                                "X_VINCULAR_PAGAMENTO" &
                            " FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO" &
                            " WHERE (CD_FORMA_PAGAMENTO = " & lbl_Cod.Text & ")")

            ' Read after the header insert and before the interval insert, on the same connection
            ' and transaction, because every copied interval row is stamped with this value.
            Cd_FrPagto = Busca_Identity("TBL_FINANCEIRO_FORMAS_PAGAMENTO")


            ' The interval insert copies CD_ITEM, NR_DIAS and NR_DIAS_LIMITE of every row of the
            ' source code under the new code. The source rows are only read. If this insert
            ' throws, the header row from the first insert is rolled back, the error goes to
            ' Trata_Erros and the copy is not loaded.
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro."
            Application.DoEvents()

            'Adicionar os dias dos intervalos
            CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS (" &
                            "CD_FORMA_PAGAMENTO,      " &
                            "CD_ITEM, " &
                            "NR_DIAS, " &
                            "NR_DIAS_LIMITE" &
                            ")" &
                            "SELECT                                            " & Cd_FrPagto & ", " &
                            "CD_ITEM, " &
                            "NR_DIAS, " &
                            "NR_DIAS_LIMITE" &
                            " FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS" &
                            " WHERE (CD_FORMA_PAGAMENTO = " & lbl_Cod.Text & ")")

            ' Commit comes only after both inserts succeed. Clearing the flag right away means an
            ' error in the message box or in Localizar afterwards does not try to roll back a
            ' transaction that is already committed.
            CnBanco.CommitTrans()
            Em_Transacao = False

            'Preparar a pesquisa para carregar o novo registro inserido.
            Codigo_Pesquisado = Cd_FrPagto

            'Exibir a mensagem de confirmação.
            MsgBox("Cópia Efetuada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)

            'Carregar o novo registro inserido.
            Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Undoes the header insert and any copied intervals when either insert failed.
            If Em_Transacao Then CnBanco.RollbackTrans()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#End Region

#Region "EVENTOS"

#Region "FORMCLOSED - Ao Fechar o Formulário"

    ''' <summary>
    ''' FormClosing, which reads TbPermissoes, has already run by the time FormClosed fires, so both
    ''' record sets can be closed and released here. They are closed only when State is 1, and then
    ''' dropped before Libera_Form receives the form.
    ''' </summary>
    Private Sub frm_Forma_Pagamento_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try

            If TbFrPagto.State = 1 Then TbFrPagto.Close()
            TbFrPagto = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "FORMCLOSING"

    ''' <summary>
    ''' Only users whose permission row has X_Alterar true get the save prompt and the ErrorProvider
    ''' check. Other users close without either. A disabled btn_Editar means the form is in editing.
    ''' </summary>
    Private Sub frm_Forma_Pagamento_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then

                ' verifica se o botão editar está ativo. Se não estiver, é porque está em edição, então perguntamos se deseja salvar o registro
                If Not btn_Editar.Enabled Then
                    ' Cancel is the default button (DefaultButton3), so pressing Enter keeps the
                    ' form open. No clears the error icons and disposes the form only when the
                    ' close comes from the MDI parent closing.
                    Select Case MsgBox(Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If

                ' Runs after Yes or No. If Verifica_ErrorProvider reports a pending error, for
                ' example one left by the Gravar call above, the close is cancelled. The Cancel
                ' branch exits before this line, so its e.Cancel = True stays.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "KEYDOWN"

    ''' <summary>
    ''' Each shortcut code is matched only with Shift up, since e.Shift is a Boolean compared with
    ''' 0, so Shift plus the same key does nothing here. Each branch exits right after its action,
    ''' so one key press triggers at most one action.
    ''' </summary>
    Private Sub frm_Forma_Pagamento_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try

            If CInt(e.KeyCode) = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                ' Uses the user path of Novo (Comando 0), with the enabled check and the save
                ' prompt.
                Novo(0)
                If txt_FrPagto.Enabled Then txt_FrPagto.Focus()
                Exit Sub
            ElseIf CInt(e.KeyCode) = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
                Exit Sub
            ElseIf CInt(e.KeyCode) = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False

                ' Before opening the search, an unsaved edit gets a save prompt whose default
                ' answer is No (vbDefaultButton2). The prompt only appears when Verifica_Localizar
                ' accepts the current code in lbl_Cod. Answering No clears the error icons so they
                ' do not block the search.
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso
                        Not btn_Editar.Enabled Then
                    If Verifica_Localizar(lbl_Cod.Text, "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO", 0) Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                            Gravar(0)
                        Else
                            frm_Principal.ErrorProvider.Clear()
                        End If
                    End If
                End If
                ' A still-showing error stops the search here, so the edited record is neither
                ' replaced by Localizar nor left unsaved without notice.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub

                ' frm_Nome is assigned before Centra_Pesquisa runs, and Localizar runs after the
                ' search window, so it loads the record chosen there.
                frm_Nome = Me.Name & "_FrPagto"

                Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
                Localizar()
                Exit Sub
            ElseIf CInt(e.KeyCode) = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio()
                Exit Sub
            ElseIf CInt(e.KeyCode) = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()
                Exit Sub
            ElseIf CInt(e.KeyCode) = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()
                Exit Sub
            ElseIf CInt(e.KeyCode) = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' The name box takes focus before Cancelar runs, not after.
                If txt_FrPagto.Enabled Then txt_FrPagto.Focus()
                Cancelar()
                Exit Sub
            ElseIf CInt(e.KeyCode) = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Passes the table name and the SEL_ name to Informacao_Tabelas, so both must
                ' follow the table if it is renamed.
                Informacao_Tabelas(Me, "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "SEL_FINANCEIRO_FORMAS_PAGAMENTO")
                Exit Sub
            ElseIf CInt(e.KeyCode) = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                ' Close goes through FormClosing, so the shortcut gets the same save prompt and
                ' error check as the window's close box.
                Me.Close()
                Exit Sub
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "KEYPRESS"

    Private Sub frm_Forma_Pagamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        Try

            ' Keys typed in the interval grid skip Enter_Tab, so Enter keeps its normal behaviour
            ' inside the grid instead of moving to the next field.
            If Me.ActiveControl.Name = dgv_Intervalos.Name Then Exit Sub

            ' Preenchimento Automatico dos Campos Via ENTER.
            Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "FRPAGTO"

#Region "GOTFOCUS"

    ''' <summary>
    ''' Focus enter and leave are handed to the shared ComFocus and SemFocus helpers. ComFocus also
    ''' receives the description text of the field.
    ''' </summary>
    Private Sub txt_FrPagto_GotFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.GotFocus
        Call ComFocus(Me, txt_FrPagto, "Nome da Forma de Pagamento.", 0)
    End Sub

#End Region

#Region "KEYPRESS"

    Private Sub txt_FrPagto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        ' Each typed character is replaced by what Letras returns, so the box only holds what that
        ' filter lets through.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

#End Region

#Region "LOSTFOCUS"

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.LostFocus
        Call SemFocus(Me, txt_FrPagto, 1)
    End Sub

#End Region

#Region "VALIDATING"

    Private Sub txt_FrPagto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating

        Try

            ' When the box still holds the same text as txt_DescCampo, validation is skipped and
            ' any error icon already on the box stays as it is.
            If txt_FrPagto.Text = txt_DescCampo Then Exit Sub

            ' A blank or spaces-only name sets the error. Any other text passes an empty message,
            ' which clears it. This ErrorProvider is the one FormClosing and the search shortcut
            ' pass to Verifica_ErrorProvider, so a missing name blocks both.
            If Trim$(txt_FrPagto.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "O Nome da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#End Region

#Region "BTN_NOVO"

    ''' <summary>
    ''' The button does not call Novo. It sends its shortcut key as a SendKeys string, for instance
    ''' "{F2}" if Busca_Descricao_Tecla returned F2. The key then arrives at KeyDown and runs
    ''' Novo(0) with the same guards as the keyboard.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "BTN_EDITAR"

    ''' <summary>
    ''' Routed the same way as the Novo button: the sent key reaches the Cd_Editar branch of
    ''' KeyDown, which calls Alterar.
    ''' </summary>
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#End Region

End Class
