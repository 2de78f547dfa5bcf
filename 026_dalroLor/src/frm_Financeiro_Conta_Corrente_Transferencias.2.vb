' Drives a screen for transfers between current accounts: it reads the user's permission row for
' this form, then enables fields and toolbar buttons by mode, prints, edits, cancels and deletes
' the transfer record. TbPermissoes is shared state: Get_Permissao_User_OLD opens it, and
' Controla_Botoes, Relatorio and Alterar then read its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags,
' so it must be open before they run. Vetor_Dados_Anterior and Vetor_Dados_Atual hold screen
' snapshots; Controla_Botoes resets them for a new record and compares them when the screen
' returns to idle. Deletion checks the accounting period and advance settlements before removing
' dependent rows.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Dominio.Entidades
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Entities.Usuarios

Partial Public Class frm_Financeiro_Conta_Corrente_Transferencias
    Inherits System.Windows.Forms.Form

#Region "Atributos"

    ''' <summary>
    ''' These properties store and return their backing fields with no validation, so Nothing is
    ''' kept as given.
    ''' </summary>
    Public Property CodigoNota As String
        Get
            Return _codigoNota
        End Get
        Set(value As String)
            _codigoNota = value
        End Set
    End Property

    Public Property ContaEntrada As ContaCorrente
        Get
            Return _contaEntrada
        End Get
        Set(value As ContaCorrente)
            _contaEntrada = value
        End Set
    End Property

    Public Property DadosUsuario As Usuario
        Get
            Return _dadosUsuario
        End Get
        Set(value As Usuario)
            _dadosUsuario = value
        End Set
    End Property

#End Region

#Region "Funções"

    ''' <summary>
    ''' Loads the permission row for this form name and the current user into TbPermissoes. If the
    ''' user may neither include, delete nor alter, it marks the window title as read-only.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Dim Ds_Sql_Aux As String = String.Empty

        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' Lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor keeps the recordset usable for the later flag reads in the
                ' other methods.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Ds_Sql_Aux = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND " & _
                         "(CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Ds_Sql_Aux)
            Ds_Sql_Aux = String.Empty

            ' The plain And reads all three fields. If the query returned no row, ADO raises an
            ' error when a field is read at EOF, and that error ends in the Catch below.
            If TbPermissoes("X_INCLUIR").Value = False And _
                TbPermissoes("X_EXCLUIR").Value = False And _
                TbPermissoes("X_ALTERAR").Value = False Then

                Me.Text = Me.Text & " - SOMENTE LEITURA"

            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Button images come from fixed positions in the main form's shared list. If an index is past
    ''' the end of the list, the exception stops the remaining assignments, and those buttons keep
    ''' their old image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images.Item(10)
            btn_Custos.Image = frm_Principal.img_Menus.Images.Item(69)
            btn_Mivorio.Image = frm_Principal.img_Menus.Images.Item(85)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
            btn_Copiar.Image = frm_Principal.img_Menus.Images.Item(31)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
    ''' <summary>
    ''' Comando selects the mode: 1 is a new record, 3 is editing and 4 is idle after load or save.
    ''' Any other value leaves the buttons unchanged. Without any of the three permissions, every
    ''' mode falls into read-only with all editing buttons off.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' The read-only check runs before the mode switch, so a user with no permissions never
            ' reaches the mode branches.
            If TbPermissoes("X_INCLUIR").Value = False And _
                TbPermissoes("X_EXCLUIR").Value = False And _
                TbPermissoes("X_ALTERAR").Value = False Then

                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else
                Select Case Comando
                    Case 1 'Botões para Novo Registro.

                        If TbPermissoes("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        Call Configura_Campos(Me)

                        ' One-element arrays mark "no prior data", so the Length > 1 test in mode
                        ' 4 skips history for a record that has not been loaded yet.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        frm_Principal.st_Status.Text = "Buscando dados da Filial."
                        txt_Filial.Text = Codigo_Filial
                        ' Calls the validating handler directly so the default branch's details
                        ' load as if the user had left the field.
                        Call txt_Filial_Validating(Me, New System.ComponentModel.CancelEventArgs())

                        txt_DtLancamento.Text = Busca_DataHora_Servidor(1)

                        Call Formata_Campos()
                        Call Habilita_Entidade()

                        ' A new record always starts as operation 1, the plain transfer between
                        ' accounts.
                        txt_Operacao.Text = 1
                        lbl_Operacao.Text = "TRANSFERÊNCIA ENTRE CONTAS CORRENTES"

                        frm_Principal.ErrorProvider.Clear()

                    Case 3 'Botões para Alteração de Registro.

                        ' Without X_ALTERAR, mode 3 changes nothing and the buttons stay as they
                        ' were.
                        If TbPermissoes("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            Call Configura_Campos(Me)
                            If TbPermissoes("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    Case 4 'Botões Inicial, 2 e 5.
                        Call Habilita_Campo(2, Me)
                        Call Habilita_Entidade()

                        ' In mode 4, Novo and Editar each follow their own permission flag. For
                        ' example, with X_INCLUIR true and X_ALTERAR false, only Novo is enabled.
                        If TbPermissoes("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False
                        If TbPermissoes("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()

                        ' Captures the current screen values. History is written only when an
                        ' earlier snapshot holds more than one element; then the current snapshot
                        ' becomes the baseline for the next comparison.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                        End If

                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
    ''' <summary>
    ''' An unsaved record is saved first, and printing stops if the save still leaves no numeric
    ''' code. For a saved record being edited (Editar disabled) by a user allowed to alter, it asks
    ''' whether to save before printing.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            ElseIf TbPermissoes("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report filter picks exactly the transfer whose code is on screen.
            Ds_Formula_Relatorio = "{SEL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS.CD_TRANSFERENCIA} = " & lbl_Cod.Text

            Call Centra_Relatorio("rel_Financeiro_Transferencias.lay", "DADOS DA TRANSFERENCIA.", "Relatório de Transferência entre Contas", Nothing, "", 0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
    ''' <summary>
    ''' Editing stops at the first failing guard: Editar disabled, the record's date refused by
    ''' Verificar_Alterar, a closed accounting or fiscal period, a reconciled entry (unless the user
    ''' code is 0), or too many days since registration.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then
                Exit Sub
            ElseIf Verificar_Alterar(lbl_DtCadastro.Text) = False Then
                Exit Sub
            End If

            If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, txt_Filial.Text, txt_DtLancamento.Text) = True Then Exit Sub

            If (Codigo_Usuario <> 0) AndAlso X_Conciliado Then
                MsgBox("Lançamento já está Conciliado! Impossível Fazer Alterações.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            End If

            If Not Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text) Then Exit Sub

            Call Controla_Botoes(3)

            If txt_Codigo.Enabled Then
                txt_Codigo.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

            ' Checks for manual accounting entries with origin 4 and the same code, with 0 as the
            ' default. It only warns; the edit continues.
            If retornarValorConsulta(Of Long)(String.Format("SELECT CD_LANCAMENTO FROM TBL_CONTABIL_LANCAMENTOS_CTB WHERE CD_LANCAMENTO = {0} AND X_CONTABILIZACAO_MANUAL = 1 AND CD_ORIGEM = 4", lbl_Cod.Text), 0, False) > 0 Then
                MsgBox("Existem lançamentos contábeis para o registro atual, atentar as alterações realizadas.", vbExclamation, My.Application.Info.Title)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' A saved record is discarded by reloading it through Localizar. An unsaved one is cleared and
    ''' put back into new-record mode.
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

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, txt_Filial.Text, txt_DtLancamento.Text) = True Then Exit Sub

            ' Operation 3 involves an advance. If later settlements exist for it, deletion is
            ' refused and the settlements are listed.
            If CDbl(txt_Operacao.Text) = 3 Then
                Dim baixas = RetornarBaixasAdiantamento()

                If baixas.Any Then
                    MsgBox(GerarMensagemExclusaoBaixaAdiantamentoErro(baixas), MsgBoxStyle.Information, My.Application.Info.Title)
                    Return
                End If
            End If

            If IsNumeric(lbl_Cod.Text) Then
                If MsgBox("Confirma Exclusão do Lançamento : " & lbl_Cod.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

                ' Rows that reference the transfer are removed before the transfer row itself. The
                ' advance rows are matched on txt_Codigo; the others are matched on lbl_Cod.
                Call Loading_Inicia(False)

                If IsNumeric(txt_Codigo.Text) Then
                    Call Deleta_Dados("TBL_ENTIDADES_ADIANTAMENTOS", "CD_LCTO_TRANSFERENCIA = " & CLng(txt_Codigo.Text))
                End If
                Call Deleta_Dados("TBL_CUSTOS_DESDOBRADOS", "(CD_LANCAMENTO = " & lbl_Cod.Text & ") AND (CD_ORIGEM = 6)")
                Call Deleta_Dados("TBL_ENTIDADES_PAGAMENTOS_ANTECIPADOS", "(CD_LCTO_TRANSFERENCIA = " & lbl_Cod.Text & ")")
                Call Deleta_Dados("TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS", "(CD_TRANSFERENCIA = " & lbl_Cod.Text & ")")

            Else
                ' With no saved code there is nothing to delete, so the user only confirms
                ' dropping the unsaved entry.
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

            End If

            Call Novo(2)

            If txt_Codigo.Enabled Then
                txt_Codigo.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a header line plus one line per settlement. For example, two settlements give three
    ''' lines, each with the settlement's entry code and liquidation date.
    ''' </summary>
    Private Function GerarMensagemExclusaoBaixaAdiantamentoErro(baixas As List(Of EntidadeAdiantamento))
        Dim dsc As New System.Text.StringBuilder()
        dsc.AppendLine("Já existem baixas posteriores ao lançamento de adiantamento, impossível excluir/alterar! Verifique as baixas dos títulos!")
        baixas.ForEach(Sub(d) dsc.AppendLine($"Lançamento de Liquidação: {d.CodigoLancamentoBaixa} - Data: {d.DataLiquidacao}"))
        Return dsc.ToString()
    End Function

    ''' <summary>
    ''' Settlements are looked up by entity, the session company and branch, and the code field.
    ''' txt_Codigo.Text is passed as it stands.
    ''' </summary>
    Private Function RetornarBaixasAdiantamento() As List(Of EntidadeAdiantamento)
        Return New FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia).BuscarBaixasAdiantamento(txt_Entidade.Text, Codigo_Empresa, Codigo_Filial, txt_Codigo.Text)
    End Function

    ''' <summary>
    ''' Two-line prompt offering to open a cash register when none is open.
    ''' </summary>
    Private Function RetornarTextoAberturaCaixa() As String
        Dim aviso As New System.Text.StringBuilder
        aviso.AppendLine("Não foi encontrado um Caixa em Aberto")
        aviso.AppendLine("Deseja realizar a Abertura do Caixa?")
        Return aviso.ToString()
    End Function

    ''' <summary>
    ''' Records a cash opening for the current user, timestamped now and with no closing date. The
    ''' opening value comes from the repository, and the closing value is 0. _financeiroRepositorio
    ''' must be set before this is called.
    ''' </summary>
    Private Sub CadastrarHistoricoCaixa()
        _financeiroRepositorio.CadastrarEntidade(New HistoricoCaixa With
        {
            .CodigoUsuario = Codigo_Usuario,
            .DataAbertura = Now,
            .DataFechamento = Nothing,
            .ValorAbertura = _financeiroRepositorio.ObterValorAberturaCaixa(Codigo_Usuario),
            .ValorFechamento = 0
        })
    End Sub
#End Region

End Class
