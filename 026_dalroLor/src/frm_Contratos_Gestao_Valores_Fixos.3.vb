' Manages the fixed values of one contract: it sets fields and buttons from the user's permission
' record and the edit mode, loads the grid of fixed values for the contract in txt_Contrato,
' copies header data from the contract management form, builds report selection formulas, and
' handles edit, cancel and delete. Controla_Botoes is the hub, with mode 1 preparing a new entry,
' mode 3 opening the current record for editing and mode 4 returning to browse mode.
' Vetor_Dados_Anterior and Vetor_Dados_Atual are shared snapshots of the screen; mode 1 resets
' both and mode 4 compares and writes them. Excluir removes dependent discount rows before the
' main row, reloads the grid, recalculates the contract header total and resets the screen with
' Novo(2).
Imports ADODB
Imports Mivorio.Empresarial.Negocios.Faturamento.Contratos


Partial Public Class frm_Contratos_Gestao_Valores_Fixos
    Inherits System.Windows.Forms.Form

    '--------------------------------------------------------------------------------------------
    ' DEFINIÇÃO DE VARIÁVEIS.
    '--------------------------------------------------------------------------------------------
    '
    '

    Private Sub Controla_Botoes(ByVal Comando As Byte)

        ' Sets field and button state by mode (1 new record, 3 edit, 4 browse); any other value
        ' only updates the status text. When the permission record denies insert, delete and alter
        ' together, fields are locked and Novo, Salvar, Editar and Excluir are disabled whatever
        ' mode is passed, while Cancelar is left as it was.
        Try

            '--------------------------------------------------------------------------------------------------------------------------------
            ' CONFIGURA OS BOTÕES COMO CASO O USUÁRIO NÃO TENHA PERMISSÃO PARA EXCLUIR OU ALTERARREGISTROS.
            '--------------------------------------------------------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' Lets the status bar repaint before the permission checks and field changes run.
            Application.DoEvents()
            ' TbPermissoes must already be positioned on the current user's row; And evaluates all
            ' three fields, so each must be readable.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                Me.btn_Novo.Enabled = False
                Me.btn_Salvar.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case Is = 1             ' Direito a Gravar somente.
                        ' Excluir is enabled together with Salvar in new-record mode because
                        ' Excluir on an unsaved record acts as "cancel the entry" instead of
                        ' deleting.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            Me.btn_Salvar.Enabled = False
                            Me.btn_Excluir.Enabled = False
                        End If
                        '
                        ReDim Vetor_Dados_Atual(0)
                        ' Both snapshots shrink to one element, so Length is 1 and the next mode-4
                        ' call skips the field-by-field audit write for a record that had no
                        ' earlier state.
                        ReDim Vetor_Dados_Anterior(0)
                        '
                        Me.btn_Novo.Enabled = False
                        Me.btn_Editar.Enabled = False
                        Me.btn_Cancelar.Enabled = True
                        '
                        Call Formata_Campos()
                        ' Header data is copied only when the form was opened by another screen;
                        ' Carrega_Dados_Cabecalho also returns early when the search button is
                        ' visible.
                        If Trim(frm_Chamou_Local) <> "" Then
                            Call Carrega_Dados_Cabecalho()
                        End If
                        ' A hidden search button means the form works on a fixed contract, so the
                        ' contract field and its lookup stay locked.
                        If Me.btn_Pesquisar.Visible = False Then
                            Me.txt_Contrato.Enabled = False
                            Me.btn_Contrato.Enabled = False
                        End If
                        ' The launch date comes from Busca_DataHora_Servidor(1) instead of the
                        ' local clock.
                        Me.txt_DtLancamento.Text = Busca_DataHora_Servidor(1)
                        '
                        frm_Principal.ErrorProvider.Clear()

                    ' Without alter permission nothing changes in mode 3, so the buttons keep
                    ' whatever state they had before.
                    Case Is = 3             ' Sistema em Alteração.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                Me.btn_Excluir.Enabled = True
                            Else
                                Me.btn_Excluir.Enabled = False
                            End If
                            Me.btn_Cancelar.Enabled = True
                            If Me.btn_Pesquisar.Visible = False Then
                                Me.txt_Contrato.Enabled = False
                                Me.btn_Contrato.Enabled = False
                            End If
                        End If

                    ' Browse mode: fields locked, Novo and Editar follow the insert and alter
                    ' permissions, and the save, delete and cancel actions are off.
                    Case Is = 4             ' Botões para Situações de não Edição
                        '
                        Call Habilita_Campo(2, Me)
                        '
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Me.btn_Novo.Enabled = True
                        Else
                            Me.btn_Novo.Enabled = False
                        End If
                        '
                        Me.btn_Salvar.Enabled = False
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Me.btn_Editar.Enabled = True
                        Else
                            Me.btn_Editar.Enabled = False
                        End If
                        Me.btn_Excluir.Enabled = False
                        Me.btn_Cancelar.Enabled = False
                        '
                        frm_Principal.ErrorProvider.Clear()
                        '
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        '
                        ' SE OS CAMPO TIVERAM SEUS CONTEÚDOS ALTERADOS, TRANSFERE ESTES CONTEÚDOS PARA O VETOR E GRAVA NA TABELA.
                        '
                        If Vetor_Dados_Anterior.Length > 1 Then
                            ' The audit write runs only when the previous snapshot was filled by
                            ' an earlier mode-4 call (more than one element); it receives the
                            ' record key from lbl_Cod and both snapshots. Afterwards the current
                            ' snapshot becomes the baseline for the next comparison.
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_CONTRATOS_GESTAO_VALORES_FIXOS", Me.lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        '
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                        '
                End Select
            End If
            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As Exception
            ' Every method here reports errors the same way, with the exception message plus the
            ' method name and the form name.
            Call Trata_Erros(EX.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Centers the headers of the code and date columns and right-aligns quantity and value.
    ''' Turning off AutoGenerateColumns keeps later bindings in Carrega_Grid_Valores_Fixos from
    ''' adding a column for every field of the view. A column name that does not exist sends control
    ''' to the error handler and skips the lines after it.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            Me.dgv_Detalhamento.Columns("CD_SERVICO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Detalhamento.Columns("DT_FIM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Detalhamento.Columns("DT_INICIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Detalhamento.Columns("DT_REAJUSTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Detalhamento.Columns("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgv_Detalhamento.Columns("VL_VALOR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgv_Detalhamento.AutoGenerateColumns = False

        Catch EX As Exception
            Call Trata_Erros(EX.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Loads every fixed value of the contract typed in txt_Contrato, newest adjustment date first;
    ''' a non-numeric contract leaves the grid untouched.
    ''' </summary>
    Private Sub Carrega_Grid_Valores_Fixos()

        Try

            If IsNumeric(Me.txt_Contrato.Text) = False Then

            Else
                Dim Ds_Dados As DataSet = New DataSet
                Dim Bd_Dados As BindingSource = New BindingSource
                Dim Ds_Tabela As String = ""
                Dim Ds_Grid As String = ""
                '
                Ds_Tabela = "(CD_CONTRATO = " + Me.txt_Contrato.Text + ")"
                '
                Ds_Grid = "SELECT * FROM DBO.SEL_CONTRATOS_GESTAO_VALORES_FIXOS WHERE " + Ds_Tabela + " ORDER BY DT_REAJUSTE DESC"
                '
                Me.st_Status.Text = "Aguarde... Pesquisando Parcelas."
                Application.DoEvents()
                Call Loading_Inicia(False)
                ' Set_Data_Pesquisa fills Ds_Dados under the table name
                ' SEL_CONTRATOS_GESTAO_VALORES_FIXOS, which is the name DataMember uses below.
                Call Set_Data_Pesquisa(Ds_Grid, Ds_Dados, "SEL_CONTRATOS_GESTAO_VALORES_FIXOS", 0)
                '
                Bd_Dados.DataSource = Ds_Dados
                Bd_Dados.DataMember = Ds_Dados.Tables("SEL_CONTRATOS_GESTAO_VALORES_FIXOS").TableName
                ' The navigation bar and the grid share one BindingSource, so moving through
                ' records on the bar moves the grid's current row as well.
                Me.Nav_Bar.BindingSource = Bd_Dados
                Me.dgv_Detalhamento.DataSource = Bd_Dados
                '
                If Me.dgv_Detalhamento.RowCount = 0 Then
                    Me.st_Status.Text = "Nenhum Registro Localizado."
                Else
                    ' Re-selects the remembered row; row 0 is deselected first because binding
                    ' selects it. After Excluir steps Linha_Atual from 3 to 2, the row that
                    ' preceded the deleted one is selected.
                    If Linha_Atual > 0 Then
                        Me.dgv_Detalhamento.Rows(0).Selected = False
                        Me.dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                    End If
                    Me.dgv_Detalhamento.Focus()
                End If
                '
                Call Loading_Fim(False)
                '
                Me.st_Status.Text = "Pronto."
                '
            End If


        Catch EX As Exception
            Call Trata_Erros(EX.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Copies the contract code, entity name and contract period from frm_Contratos_Gestao, and
    ''' only when the search button is hidden, meaning the form is bound to one contract.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()

        Try

            If Me.btn_Pesquisar.Visible = True Then
                Exit Sub
            End If
            '
            '------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            ' CARREGA "CONTRATO", "ENTIDADE" E PERÍODO DA TELA DE CONTRATOS.
            '------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            Me.st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()
            ' Values are read from the default instance of frm_Contratos_Gestao; its entity label
            ' fills lbl_Contrato here.
            Me.txt_Contrato.Text = frm_Contratos_Gestao.lbl_Cod.Text
            Me.lbl_Contrato.Text = frm_Contratos_Gestao.lbl_Entidade.Text
            '
            Me.txt_DtInicial.Text = frm_Contratos_Gestao.txt_DtInicial.Text
            Me.txt_DtFinal.Text = frm_Contratos_Gestao.txt_DtFinal.Text
            '
            Me.st_Status.Text = "Pronto."

        Catch EX As Exception
            Call Trata_Erros(EX.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Prints the current record (0), every grid row (1) or the selected rows (2). A new record is
    ''' saved first without asking, and printing stops if it still has no numeric code; a record
    ''' under edit (Editar disabled) with alter permission asks before saving.
    ''' </summary>
    Private Sub Relatorio(ByVal Comando As Long)

        Try

            If IsNumeric(Me.lbl_Cod.Text) = False Then
                Call Gravar(False)
                If IsNumeric(Me.lbl_Cod.Text) = False Then
                    Exit Sub
                End If

            Else
                If Me.TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Me.btn_Editar.Enabled = False Then
                        ' 4 + 32 shows Yes/No buttons with a question icon; 6 is the Yes answer.
                        If MsgBox("Salvar Registro?", 4 + 32, My.Application.Info.Title) = 6 Then
                            Call Gravar(False)
                        End If
                    End If
                End If
            End If
            '
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            ' The shared formula is cleared so a selection from an earlier report cannot carry
            ' over.
            Ds_Formula_Relatorio = ""
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            '
            Select Case Comando
                Case Is = 0 ' Imprime o Registro Atual
                    '
                    ' CONSTRÓI A CONDIÇÃO PARA SELEÇÃO UTILIZANDO O CÓDIGO DO CAMPO CHAVE EXISTE NA LINHA DE ATIVIDADES DO GRID,
                    ' OU SEJA, O REGISTRO CORRENTE.
                    '
                    Ds_Formula_Relatorio = "{SEL_CONTRATOS_GESTAO_VALORES_FIXOS.CD_VALOR_FIXO} = " + Me.lbl_Cod.Text
                Case Is = 1 ' Imprime todos os Registros do GRID.
                    '
                    ' CONSTRÓI A CONDIÇÃO PARA SELEÇÃO ATRAVÉS DO DO CÓDIGO DO CAMPO CHAVE EXISTE NA LINHA DE ATIVIDADES DO GRID.
                    '
                    For I As Long = 0 To Me.dgv_Detalhamento.RowCount - 1 Step 1
                        ' Each row adds an equality joined by OR. Rows with codes 5 and 9 give
                        ' "{...} = 5 OR {...} = 9 OR ", and the four trailing characters " OR "
                        ' are cut below.
                        Ds_Formula_Relatorio = Ds_Formula_Relatorio + "{SEL_CONTRATOS_GESTAO_VALORES_FIXOS.CD_VALOR_FIXO} = " & _
                                                Me.dgv_Detalhamento.Rows(I).Cells("CD_VALOR_FIXO").Value & " OR "
                    Next
                    ' An empty grid leaves the formula empty, so the cut is skipped instead of
                    ' running Mid with a negative length.
                    If Trim(Ds_Formula_Relatorio) <> "" Then
                        Ds_Formula_Relatorio = Mid(Ds_Formula_Relatorio, 1, Len(Ds_Formula_Relatorio) - 4)
                    End If
                ' Only highlighted rows are added; with none selected the formula stays empty.
                Case Is = 2 ' Imprime os registros selecionados.
                    '
                    ' CONSTRÓI A CONDIÇÃO PARA SELEÇÃO ATRAVÉS DO CÓDIGO DE EMPRESA COM LINHAS SELECIONADAS NO GRID.
                    '
                    For I As Long = 0 To Me.dgv_Detalhamento.RowCount - 1 Step 1
                        If Me.dgv_Detalhamento.Rows(I).Selected = True Then
                            Ds_Formula_Relatorio = Ds_Formula_Relatorio + "{SEL_CONTRATOS_GESTAO_VALORES_FIXOS.CD_VALOR_FIXO} = " & _
                                                    Me.dgv_Detalhamento.Rows(I).Cells("CD_VALOR_FIXO").Value & " OR "
                        End If
                    Next
                    '
                    If Trim(Ds_Formula_Relatorio) <> "" Then
                        Ds_Formula_Relatorio = Mid(Ds_Formula_Relatorio, 1, Len(Ds_Formula_Relatorio) - 4)
                    End If
                    '
            End Select
            '
            Call Centra_Relatorio("rel_Contrato_Valores_Fixos.lay", "RELAÇÃO DE VALORES FIXOS.", "Relatório de Valores Fixos", Nothing, "", 0)
            '
        Catch EX As Exception
            Call Trata_Erros(EX.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Proceeds only when Editar is enabled, which mode 4 sets only with alter permission.
    ''' ControlarUsoCampoValorConvertido runs after mode 3 has enabled the fields, so the field
    ''' state it sets is not overwritten by Habilita_Campo.
    ''' </summary>
    Private Sub Alterar()

        Try
            '
            If Me.btn_Editar.Enabled = False Then
                Exit Sub
            End If
            '
            Call Controla_Botoes(3)
            '
            If Me.txt_Contrato.Enabled = True Then
                Me.txt_Contrato.Focus()
            End If
            '
            Call ControlarUsoCampoValorConvertido()
            '
            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As Exception
            Call Trata_Erros(EX.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' A saved record is reloaded through Localizar using Codigo_Pesquisado, discarding screen
    ''' edits; an unsaved one is reset by Type_Cast and reopened as a new entry with mode 1.
    ''' </summary>
    Private Sub Cancelar()

        Try
            '
            ' INICIALMENTE RECARREGA O REGISTRO CORRENTE DO BANCO DE DADOS, PARA DESFAZER POSSÍVEIS ESTRAGOS NO LAYOUT.
            '
            If IsNumeric(Me.lbl_Cod.Text) Then
                Codigo_Pesquisado = CLng(Me.lbl_Cod.Text)
                Call Localizar()
            Else
                '------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                ' EXIBE AS DEFINIÇÕES DA TELA COMO CASO FOSSE UM SISTEMA EM UTILIZAÇÃO (LIVRE PARA CONSULTAS),POIS NENHUM REGISTRO FOI LOCALIZADO.
                '------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch EX As Exception
            Call Trata_Erros(EX.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub Excluir()

        Try

            ' The enabled state of Excluir set by Controla_Botoes acts as the permission check.
            If Me.btn_Excluir.Enabled = False Then
                Exit Sub
            End If
            '
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(Me.lbl_Cod.Text) Then
                ' 32 + 4 + 256 shows a Yes/No question with No as the default button; 7 is the No
                ' answer.
                If MsgBox("Confirma Exclusão do Serviço Fixo: " + txt_Servico.Text + " - " + lbl_Servico.Text + "?", 32 + 4 + 256, My.Application.Info.Title) = 7 Then
                    Exit Sub
                End If
                '
                Call Loading_Inicia(False)

                ' Child rows in the discount and bonus table are removed first, matched on the
                ' same CD_VALOR_FIXO, before the fixed value row itself.
                Call Deleta_RegTabela("TBL_CONTRATOS_GESTAO_DESCONTO_BONIFICACAO_SERVICOS_FIXOS", "CD_VALOR_FIXO", Me.lbl_Cod.Text)

                Call Deleta_Dados("TBL_CONTRATOS_GESTAO_VALORES_FIXOS", "(CD_VALOR_FIXO = " + Me.lbl_Cod.Text + ")")

                ' Steps the remembered grid row back so the reload selects the row above the
                ' deleted one.
                Me.Linha_Atual = Me.Linha_Atual - 1

            Else
                ' For an unsaved record nothing is deleted; confirming only discards the entry
                ' before the grid reload and reset below.
                If MsgBox("Cancelar Cadastro?", 32 + 4 + 256, My.Application.Info.Title) = 7 Then
                    Exit Sub
                End If
            End If
            '
            Call Carrega_Grid_Valores_Fixos()
            '
            Dim nrPadraoVlTotalContratos As String = Busca_Campo_Tabela("", "", "NR_PADRAO_VL_TOTAL_CONTRATOS", "TBL_NOTAS_FATURAMENTO_CONFIGURACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")

            ' The contract header total is recalculated only after the delete and the grid reload.
            ' It reads the contract code from txt_Contrato on this screen and is skipped when that
            ' field does not hold a number.
            If IsNumeric(Me.txt_Contrato.Text) Then
                ' The recalculation option comes from the billing configuration row of the current
                ' company and branch and is passed as text; discarding an unsaved entry also
                ' triggers the recalculation.
                Me._contratosServico.RecalcularValorContratoCabecalho(System.Convert.ToInt64(Me.txt_Contrato.Text), nrPadraoVlTotalContratos)
            End If

            ' Novo(2) resets the screen after either a deletion or a discarded entry.
            Call Novo(2)

            ' When the form is bound to one contract the field stays disabled, so focus is not
            ' moved there.
            If Me.txt_Contrato.Enabled = True Then
                Me.txt_Contrato.Focus()
            End If
            '
            frm_Principal.st_Status.Text = "Pronto."
            '
        Catch EX As Exception
            Call Trata_Erros(EX.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
