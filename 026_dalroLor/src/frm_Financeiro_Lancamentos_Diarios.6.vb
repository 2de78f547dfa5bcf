' Keeps the daily current-account entry form working: it copies the loaded entry, checks the
' current account's ledger account against the entry's ledger fields, and wires the form's
' lifecycle and keyboard. Load builds the user and entity lookup services and shows or hides the
' cash fields. Shown then loads permissions into TbPermissoes, reads the filial and financial
' settings into the form's flags, and starts a blank record. Every toolbar button sends its
' configured shortcut key with SendKeys, so clicks and key presses both end in the single KeyDown
' dispatcher. Codigo_Pesquisado is shared state: copying sets it to the new row's key, and Shown
' reads it to decide whether to load a record.
Imports Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports jalneMex
Imports Ninject

Partial Public Class frm_Financeiro_Lancamentos_Diarios
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Duplicates the loaded entry inside the database, not from the screen fields. Several guards
    ''' run first, and any of them can stop the copy. The copy then gets a new key through
    ''' INSERT…SELECT, and that key goes into Codigo_Pesquisado. The cost splits and the accounting
    ''' postings can follow, then the screen reloads.
    ''' </summary>
    Private Sub Copiar_Registro()
        Try

            If Not Verificar_Alterar(lbl_DtCadastro.Text) Then

                Exit Sub

            End If

            ' The conciliation block applies only when Codigo_Usuario is nonzero. With a zero user
            ' code, a conciliated entry can still be copied.
            If Codigo_Usuario <> 0 Then

                If X_Conciliado Then

                    MsgBox("Lançamento já está Conciliado! Impossível Fazer Alterações.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub

                End If

            End If

            ' This check gets ed_DtCadastro, not the lbl_DtCadastro label used above. A False
            ' result ends the copy without a message from this method.
            If Not Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text) Then

                Exit Sub

            End If

            ' Both SQL statements below run CInt on lbl_Cod.Text. This check makes sure a record
            ' code is present before any of them runs.
            If Not IsNumeric(lbl_Cod.Text) Then

                MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Critical, My.Application.Info.Title)

                Exit Sub

            End If

            Dim Resp As Integer

            Resp = MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title)

            If Resp = vbNo Then

                Exit Sub

            End If

            ' The service is built for the original entry's code. The date it returns becomes
            ' DT_LANCAMENTO of the copy, so the copy is not dated like the source row.
            Dim servico As Mivorio.Empresarial.Negocios.Faturamento.LancamentoServico(Of Mivorio.Empresarial.Entities.Financeiro.LancamentoDiario) = New Mivorio.Empresarial.Negocios.Faturamento.LancamentoServico(Of Mivorio.Empresarial.Entities.Financeiro.LancamentoDiario)(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, CInt(lbl_Cod.Text))
            Dim data As Date = servico.RetornarDataEmissaoConformePeriodoContabil()

            ' Setting the status text and then calling DoEvents lets the status bar repaint before
            ' the blocking database calls.
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro."
            Application.DoEvents()

            ' The source row is copied into the same table. CD_LANCAMENTO is left out of the
            ' column list, so the database assigns the new key. Both user columns take
            ' Codigo_Usuario, CD_ORIGEM_DADOS is fixed at 1, and DT_LANCAMENTO is the service date
            ' sent as dd/MM/yyyy text. CAST reads that text under the session's date-format
            ' settings. All other columns, DT_CONTABIL included, keep the source row's values.
            CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS (CD_ENTIDADE, CD_CONTA_ENTRADA, CD_CONTA_SAIDA, CD_EMPRESA, CD_FILIAL, CD_CONTA_CORRENTE, CD_USUARIO,       CD_USUARIOAT,     CD_HISTORICO, DT_LANCAMENTO,                                        DT_CONTABIL, DS_REFERENTE, DS_OBS, NR_DOCUMENTO, NR_CHEQUE, VL_ENTRADA, VL_SAIDA, CD_ORIGEM_DADOS, CD_CONTA_GERENCIAL, DS_ESPECIE, CD_MOEDA, CD_ORDEM_SERVICO, CD_TABELA_CONTABIL, VL_ENTRADA_MOEDA, VL_SAIDA_MOEDA, VL_COTACAO_MOEDA )" & _
                                String.Format("SELECT                                                            CD_ENTIDADE, CD_CONTA_ENTRADA, CD_CONTA_SAIDA, CD_EMPRESA, CD_FILIAL, CD_CONTA_CORRENTE, {0}, {1}, CD_HISTORICO, CAST('{2}' AS DATE), DT_CONTABIL, DS_REFERENTE, DS_OBS, NR_DOCUMENTO, NR_CHEQUE, VL_ENTRADA, VL_SAIDA, 1              , CD_CONTA_GERENCIAL, DS_ESPECIE, CD_MOEDA, CD_ORDEM_SERVICO, CD_TABELA_CONTABIL, VL_ENTRADA_MOEDA, VL_SAIDA_MOEDA, VL_COTACAO_MOEDA FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE (CD_LANCAMENTO = {3})", Codigo_Usuario, Codigo_Usuario, data.ToString("dd/MM/yyyy"), CInt(lbl_Cod.Text)))

            ' This must run straight after the insert, so that the identity fetched belongs to the
            ' new row. The cost copy, the accounting step and Localizar all use this key.
            Codigo_Pesquisado = Busca_Identity("TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS")

            ' The flag comes from the financial settings read in Shown. When it is set, the
            ' split-cost rows of origin 5 that belong to the original entry are read from
            ' SEL_CUSTOS_DESDOBRADOS. They are inserted again pointing at the new CD_LANCAMENTO,
            ' with the current user and GETDATE() as both update and registration dates. Their own
            ' DT_LANCAMENTO is kept from the source rows.
            If xCopiarDesdobroCopiarRegistro Then
                CnBanco.Execute("INSERT INTO dbo.TBL_CUSTOS_DESDOBRADOS ( CD_LANCAMENTO,      CD_ORIGEM, CD_ITEM, DS_NOME_FORMULARIO, CD_USUARIO,       CD_USUARIOAT,     CD_EMPRESA, CD_CENTRO_CUSTO, DT_LANCAMENTO, DT_COMPETENCIA, NR_PERCENTUAL, VL_CUSTO, DT_ATUALIZACAO, DT_CADASTRO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, CD_ITEM_NF, CD_VEICULO, CD_OBRA) " &
                                String.Format("SELECT								 {0}, CD_ORIGEM, CD_ITEM, DS_NOME_FORMULARIO, {1}, {2}, CD_EMPRESA, CD_CENTRO_CUSTO, DT_LANCAMENTO, DT_COMPETENCIA, NR_PERCENTUAL, VL_CUSTO, GETDATE(),      GETDATE(),   DT_PAGAMENTO, CD_CONTA_GERENCIAL, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, DS_OBS, CD_ITEM_NF, CD_VEICULO, CD_OBRA FROM SEL_CUSTOS_DESDOBRADOS WHERE CD_ORIGEM = 5 AND CD_LANCAMENTO = {3}", Codigo_Pesquisado, Codigo_Usuario, Codigo_Usuario, CInt(lbl_Cod.Text)))
            End If

            If X_Contabilizar Then

                ' The origin depends on the exit value shown on screen, which equals the copied
                ' row's VL_SAIDA. For example, a saída above 0 gives PagamentoEmBanco, and a saída
                ' of 0 gives ReceitaEmBanco. IIf returns Object, and the assignment converts it to
                ' the enum.
                Dim x As Contabilizacao.OrigemContabilizacao = IIf(ToDouble(txt_VlSaida.Text, 0) > 0, Contabilizacao.OrigemContabilizacao.PagamentoEmBanco, Contabilizacao.OrigemContabilizacao.ReceitaEmBanco)
                ' The posting is generated for the new entry's key, not the original's.
                Dim y As New Contabilizacao.Contabilizacao(CnBanco, x, ToInteger(Codigo_Pesquisado.ToString, 0))

                y.ProcessarLancamento()

            End If

            MsgBox("Cópia Efetuada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)

            ' Localizar runs after Codigo_Pesquisado already holds the copy's key.
            Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Looks up the ledger account set on the typed current account. It marks the entry or exit
    ''' ledger textbox with an ErrorProvider message when that textbox holds the same account. Only
    ''' the side matching the movement is checked: entry when txt_VlEntrada is above zero, exit
    ''' otherwise. A non-numeric account code skips the whole check.
    ''' </summary>
    Private Sub Verifica_Conta_CTB_Conta_Corrente()

        Dim rs As ADODB.Recordset = Nothing

        Try

            'VERIFICA CONTA CONTABIL DA CONTA CORRENTE 

            If Not IsNumeric(txt_Conta_Corrente.Text) Then

                Exit Sub

            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil da Conta Corrente."
            Application.DoEvents()

            Dim sql As String = ""
            rs = New ADODB.Recordset

            With rs

                .ActiveConnection = CnBanco
                ' The value 3 is ADO's client-side cursor. With it, RecordCount below returns the
                ' real row count instead of -1.
                .CursorLocation = 3

            End With

            ' Formatting with the invariant culture keeps group separators out of the number that
            ' goes into the SQL text.
            sql = "SELECT CD_CONTA_CTB FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE CD_CONTA_CORRENTE = " & CLng(txt_Conta_Corrente.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)

            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rs, sql)

            sql = ""

            ' When no row is found or CD_CONTA_CTB is null, nothing is flagged. The recordset is
            ' still closed.
            If rs.RecordCount > 0 Then

                If Not IsDBNull(rs.Fields("CD_CONTA_CTB").Value) Then

                    If txt_VlEntrada.Text > 0 Then

                        If Trim(txt_Conta_Contabil_Entrada.Text) <> "" AndAlso txt_Conta_Contabil_Entrada.Text = rs.Fields("CD_CONTA_CTB").Value Then

                            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_Entrada, "Conta Contábil de Entrada não pode ser Igual à Conta Contábil Configurada na Conta Corrente!", ErrorIconAlignment.MiddleLeft)

                        End If

                    Else

                        If Trim(txt_Conta_Contabil_Saida.Text) <> "" AndAlso txt_Conta_Contabil_Saida.Text = rs.Fields("CD_CONTA_CTB").Value Then

                            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_Saida, "Conta Contábil de Saída não pode ser Igual à Conta Contábil Configurada na Conta Corrente!", ErrorIconAlignment.MiddleLeft)


                        End If

                    End If

                End If

            End If

            rs.Close()

            rs = Nothing

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' Any failure closes the recordset and marks txt_Conta_Corrente as required, whatever
            ' the actual cause was.
            Fechar_Recordset(rs)

            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente de Saída é Obrigatório.", ErrorIconAlignment.MiddleLeft)

        End Try


    End Sub

    ''' <summary>
    ''' State 1 is ADO's open state. Each recordset is closed only if open, released, and then the
    ''' form is handed to Libera_Form.
    ''' </summary>
    Private Sub frm_Financeiro_Lancamentos_Diarios_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            If TbTransferencias.State = 1 Then

                TbTransferencias.Close()

            End If

            TbTransferencias = Nothing

            If TbPermissoes.State = 1 Then

                TbPermissoes.Close()

            End If

            TbPermissoes = Nothing
            Libera_Form(Me)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Central dispatcher for the form's shortcut keys, and also for every toolbar button through
    ''' SendKeys. Each branch acts only when Shift is not held, and sets Handled to False so the key
    ''' still propagates.
    ''' </summary>
    Private Sub frm_Financeiro_Lancamentos_Diarios_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            If e.KeyCode = Cd_Novo And e.Shift = False Then

                e.Handled = False

                Novo(0)

                If txt_Codigo.Enabled Then

                    txt_Codigo.Focus()

                End If

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then

                e.Handled = False

                Gravar(0)

            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = False Then

                e.Handled = False

                ' A search while editing is allowed only for users with the X_ALTERAR permission
                ' and only while btn_Editar is disabled. The user first gets the chance to save;
                ' answering No discards the pending validation marks.
                If TbPermissoes.Fields.Item("X_ALTERAR").Value = True Then

                    If btn_Editar.Enabled = False Then

                        If Verifica_Localizar(lbl_Cod.Text, "TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS", "CD_LANCAMENTO", 0) Then

                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then

                                Gravar(0)

                            Else

                                frm_Principal.ErrorProvider.Clear()

                            End If

                        End If

                    End If

                End If

                ' If any ErrorProvider mark remains, for example from a save that failed
                ' validation, the search is abandoned. Otherwise frm_Nome records the caller, the
                ' search form opens, and Localizar loads the chosen entry.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then

                    Exit Sub

                End If

                frm_Nome = Name
                Centra_Pesquisa(frm_PesqFinanceiro_Lancamentos_Diarios, "frm_Financeiro_Lancamentos_Diarios", False, False)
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

                ' The code box gets focus before Cancelar runs, not after.
                If txt_Codigo.Enabled Then

                    txt_Codigo.Focus()

                End If

                Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then

                e.Handled = False

                Informacao_Tabelas(Me, "TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS", "SEL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS")


            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then

                e.Handled = False

                Me.Close()

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Financeiro_Lancamentos_Diarios_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try

            Enter_Tab(Me, e)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Each button converts its key code into a SendKeys token in braces. Clicking the button and
    ''' pressing the key then take the same path through KeyDown.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try

            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try

            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Editar) + "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try

            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Excluir) + "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try

            ' frm_Chamou is set to this form's name before the search key is sent.
            frm_Chamou = Name
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Pesquisar) + "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try

            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Imprimir) + "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try

            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Salvar) + "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try

            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Cancelar) + "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try

            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Ajuda) + "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try

            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_InfoTab) + "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try

            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Order matters here. TbPermissoes must be filled before KeyDown reads X_ALTERAR. The flags
    ''' read from the settings must be set before Copiar_Registro uses them. Novo(0) clears the
    ''' screen before a possible Localizar for an entry passed in by another form.
    ''' </summary>
    Private Sub frm_Financeiro_Lancamentos_Diarios_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try

            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()

            Carrega_Configuracoes_Formulario(Me)

            Cria_TxtFoco(Me)

            ' TbTransferencias only gets its connection and the client-side cursor here. It is
            ' closed in FormClosed.
            TbTransferencias.ActiveConnection = CnBanco
            TbTransferencias.CursorLocation = 3

            'PERMISSOES CONTA CORRENTE

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Conta Corrente."
            Application.DoEvents()

            ' A numeric group code means account control is decided per group; otherwise it is
            ' decided per user. Any matching row sets Usa_Controle_Conta_Corrente to 1, and none
            ' sets it to 0.
            If IsNumeric(Cod_Grupo_Usuario) Then

                If Busca_Count("TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE", "CD_GRUPO = " & Cod_Grupo_Usuario) > 0 Then

                    Usa_Controle_Conta_Corrente = 1

                Else

                    Usa_Controle_Conta_Corrente = 0

                End If

            Else

                If Busca_Count("TBL_USUARIOS_ACESSOS_CONTA_CORRENTE", "CD_CODUSUARIO = " & Codigo_Usuario) > 0 Then

                    Usa_Controle_Conta_Corrente = 1

                Else

                    Usa_Controle_Conta_Corrente = 0

                End If

            End If

            'DETALHAR CUSTOS AUTOMATICAMENTE
            Dim Ds_For_Config As New DataSet

            ' Only the first row of the first table is read. When the settings come back empty,
            ' Nr_Regime_Apuracao_Custo keeps whatever value it already had.
            Ds_For_Config = Get_Configuracoes_Filial()

            If Ds_For_Config.Tables.Count > 0 Then

                If Ds_For_Config.Tables(0).Rows.Count > 0 Then

                    Nr_Regime_Apuracao_Custo = Ds_For_Config.Tables(0).Rows(0).Item("NR_REGIME_APURACAO_CUSTOS").ToString

                End If

            End If

            Dim Ds_For_Config_Financeiro As New DataSet

            Ds_For_Config_Financeiro = Get_Configuracoes_Financeiras()

            If Ds_For_Config_Financeiro.Tables.Count > 0 Then

                If Ds_For_Config_Financeiro.Tables(0).Rows.Count > 0 Then

                    ' Both flags are read as text and converted by the assignment. An empty result
                    ' leaves their earlier values in place.
                    X_Detalhar_Custos_Automatico = Ds_For_Config_Financeiro.Tables(0).Rows(0).Item("X_DETALHAR_CUSTOS_LANCAMENTO_DIARIO_AUTOMATICAMENTE").ToString
                    xCopiarDesdobroCopiarRegistro = Ds_For_Config_Financeiro.Tables(0).Rows(0).Item("X_COPIAR_DESDOBRO_COPIAR_REGISTRO").ToString

                End If

            End If

            ' A cost regime of 0 disables btn_Custos. Any other value leaves the button's state as
            ' it was.
            If Nr_Regime_Apuracao_Custo = 0 Then

                btn_Custos.Enabled = False

            End If

            Novo(0)

            ' When the form was opened with frm_Nome set to CHAMOU_CADASTRO and a positive
            ' Codigo_Pesquisado, that entry is loaded right away.
            Select Case frm_Nome

                Case "CHAMOU_CADASTRO"

                    If Codigo_Pesquisado > 0 Then

                        Localizar()

                    End If
            End Select

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Runs before Shown. Each service gets its own Get call for a BancoContexto from the Ninject
    ''' kernel, so whether both share one instance depends on the kernel's binding.
    ''' </summary>
    Private Sub frm_Financeiro_Lancamentos_Diarios_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            _buscarUsuarioServico = New BuscarUsuarioServico(Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto)())
            _buscaEntidadeServico = New BuscaEntidadeServico(Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto)())

            ExibirCampoCaixa()

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' The five cash controls are hidden only when the company and filial configuration uses
    ''' ModoConferenciaCaixa.NaoUtiliza. Any other mode shows all five.
    ''' </summary>
    Private Sub ExibirCampoCaixa()

        Dim configuracao = New Mivorio.Empresarial.Repositorio.Financeiro.FinanceiroRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia).ObterConfiguracao(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)
        Select Case configuracao.ModoConferenciaCaixa
            Case Mivorio.Empresarial.Entities.Financeiro.Enumeradores.ModoConferenciaCaixa.NaoUtiliza
                LabelCaixa.Visible = False
                txtCaixa.Visible = False
                lblCaixa.Visible = False
                btnCaixa.Visible = False
                PanelCaixa.Visible = False
            Case Else
                LabelCaixa.Visible = True
                txtCaixa.Visible = True
                lblCaixa.Visible = True
                btnCaixa.Visible = True
                PanelCaixa.Visible = True
        End Select

    End Sub

    Private Sub txt_Entidade_GotFocus(sender As Object, e As EventArgs) Handles txt_Entidade.GotFocus
        ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
    End Sub

    Private Sub txt_Entidade_LostFocus(sender As Object, e As EventArgs) Handles txt_Entidade.LostFocus
        SemFocus(Me, txt_Entidade, 1)
    End Sub

    Private Sub txt_Entidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Entidade.KeyPress
        ' Every keystroke in txt_Entidade is replaced by what Letras returns for it. That helper
        ' therefore decides which characters reach the box.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub


End Class
