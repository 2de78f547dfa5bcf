' Handles a current-account transfer form's record actions: it prepares a new entry with defaults
' taken from the user's cash settings, copies a stored transfer along with its dependent rows, and
' routes keyboard shortcuts and toolbar buttons to the form's commands. Toolbar buttons do not
' call commands directly; each one sends the keystroke configured for its action, and the form's
' KeyDown handler matches that key and runs the command, so a button and its shortcut share one
' path. Copying writes straight to the database through CnBanco in a set order: the transfer row
' first, then the new key read back, then advances, cost splits and accounting for that key, and
' finally Localizar. The TbTransferencias and TbPermissoes recordsets are shared with the rest of
' the class and are closed when the form closes.
Imports dalroLor.Procedures
Imports dalroLor.Funcoes
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Financeiro
Imports Mivorio.Empresarial.Entities.Financeiro

Partial Public Class frm_Financeiro_Conta_Corrente_Transferencias
    Inherits System.Windows.Forms.Form

#Region "PROCEDIMENTOS E FUNÇÕES"

    ''' <summary>
    ''' Clears the form for a new transfer and pre-fills it. Comando 0 is the keyboard path: it does
    ''' nothing while btn_Novo is disabled, and when btn_Editar is disabled it first offers to save
    ''' the current entry through Gravar(0). Comando 2 closes the transfer recordset before the
    ''' reset. Other values skip both checks. Defaults are filled only when _dadosUsuario is set.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                If Not btn_Novo.Enabled Then Exit Sub
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(0)
                End If
            End If
            If Comando = 2 Then
                If TbTransferencias.State = 1 Then TbTransferencias.Close()
            End If
            ' The defaults below are written after the reset, Formata_Campos and
            ' Controla_Botoes(1), so none of these steps clears or reformats them; the balance
            ' label keeps whatever text Busca_Saldo_Conta_Corrente returns.
            Type_Cast(Me)
            Formata_Campos()
            Controla_Botoes(1)

            ' When _contaEntrada is set, it supplies the receiving account code and description
            ' for the new entry.
            If (_contaEntrada IsNot Nothing) Then
                txt_Conta_Corrente_Entrada.Text = _contaEntrada.Codigo
                lbl_Conta_Corrente_Entrada.Text = _contaEntrada.Descricao
            End If

            If _dadosUsuario IsNot Nothing Then
                If _dadosUsuario.ContaSuprimento IsNot Nothing Then
                    ' The user's supply account becomes the outgoing account, and its balance is
                    ' looked up with a filter on both the current user and that account; for
                    ' example, user 7 and account 12 give (CD_USUARIO = 7) And (CD_CONTA_CORRENTE
                    ' = 12).
                    txt_Conta_Corrente_Saida.Text = _dadosUsuario.ContaSuprimento.Value
                    lbl_VlSaldo_Conta_Corrente_Saida.Text = Busca_Saldo_Conta_Corrente("(CD_USUARIO = " & Codigo_Usuario & ") And " &
                                                                                       "(CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Saida.Text & ")",
                                                                                       txt_Conta_Corrente_Saida.Text)
                End If
                ' The description, history code and history text are each copied only when
                ' present, so a partly configured user leaves the remaining fields as the reset
                ' left them.
                If _dadosUsuario.ContaSuprimentoDescricao IsNot Nothing Then
                    lbl_Conta_Corrente_Saida.Text = _dadosUsuario.ContaSuprimentoDescricao
                End If
                If _dadosUsuario.CodigoHistoricoSuprimento IsNot Nothing Then
                    txt_Historico.Text = _dadosUsuario.CodigoHistoricoSuprimento.Value
                End If
                If _dadosUsuario.HistoricoSuprimento IsNot Nothing Then
                    lbl_Historico.Text = _dadosUsuario.HistoricoSuprimento
                End If
                ' CadastrarHistoricoCaixa runs before the open-cash lookup. The reference text is
                ' filled only when ObterCodigoCaixaEmAberto returns a code above zero: 15 gives
                ' "Referente a suprimento do caixa: 15", while 0 or less leaves txt_Referente
                ' unchanged.
                CadastrarHistoricoCaixa()
                Dim codigoCaixaEmAberto = _financeiroRepositorio.ObterCodigoCaixaEmAberto(Codigo_Usuario)
                If codigoCaixaEmAberto > 0 Then
                    txt_Referente.Text = "Referente a suprimento do caixa: " & codigoCaixaEmAberto
                End If

                ' The entity defaults to the entity joined to the current branch (Codigo_Filial)
                ' through TBL_EMPRESAS_FILIAIS; with no result, the entity fields stay unchanged.
                Dim empresa = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia().BuscarPorQuery($"Select TBL_ENTIDADES.CD_ENTIDADE, TBL_ENTIDADES.DS_FANTASIA FROM TBL_ENTIDADES INNER JOIN TBL_EMPRESAS_FILIAIS On TBL_EMPRESAS_FILIAIS.CD_ENTIDADE = TBL_ENTIDADES.CD_ENTIDADE WHERE TBL_EMPRESAS_FILIAIS.CD_FILIAL = {Codigo_Filial}")

                If empresa IsNot Nothing Then
                    txt_Entidade.Text = empresa.CD_ENTIDADE
                    lbl_Entidade.Text = empresa.DS_FANTASIA
                End If

                ' Focus lands on the amount, the main field this method does not pre-fill.
                txt_VlTransferencia.Focus()
            End If

            Application.DoEvents()
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            ' Errors are not rethrown; Trata_Erros receives the message plus the method name from
            ' reflection, and the status bar keeps the waiting text because "Pronto." is only set
            ' on success.
            Trata_Erros(Ex.Message & vbCrLf & "Natureza Do Evento:  " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Normalizes the three money fields. Any non-numeric text becomes 0, then each field is
    ''' rewritten with the Standard named format (thousands separator, two decimals), so empty input
    ''' shows 0.00 and 1234.5 shows 1,234.50 under an English culture.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()
            If Not IsNumeric(txt_VlTransferencia.Text) Then txt_VlTransferencia.Text = 0
            If Not IsNumeric(txtValorMoeda.Text) Then txtValorMoeda.Text = 0
            If Not IsNumeric(lbl_VlSaldo_Conta_Corrente_Saida.Text) Then lbl_VlSaldo_Conta_Corrente_Saida.Text = 0
            txt_VlTransferencia.Text = Format(txt_VlTransferencia.Text, "Standard")
            txtValorMoeda.Text = Format(txtValorMoeda.Text, "Standard")
            lbl_VlSaldo_Conta_Corrente_Saida.Text = Format(lbl_VlSaldo_Conta_Corrente_Saida.Text, "Standard")
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Duplicates the loaded transfer as a new record. It stops before writing anything when
    ''' Verificar_Alterar rejects the registration date, when a user is set and X_Conciliado is
    ''' true, when Verifica_Dias_Alterar_Dados rejects the date, when txt_Codigo is not numeric, or
    ''' when the user answers No.
    ''' </summary>
    Private Sub Copiar_Registro()
        Try
            If Not Verificar_Alterar(lbl_DtCadastro.Text) Then Exit Sub
            ' The reconciled check applies only when Codigo_Usuario is non-zero.
            If Codigo_Usuario <> 0 Then
                If X_Conciliado Then
                    MsgBox("Lançamento já está Conciliado! Impossível Fazer Alterações.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If
            If Not Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text) Then Exit Sub
            ' The numeric check reads txt_Codigo, while the source key used in the SQL below comes
            ' from lbl_Cod.Text.
            If Not IsNumeric(txt_Codigo.Text) Then
                MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If
            If MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            ' The new entry's date is the one returned by
            ' RetornarDataEmissaoConformePeriodoContabil for the source code. It is computed once
            ' and reused for both the transfer row and any advance row.
            Dim dataValida = New LancamentoServico(Of ContaCorrenteTransferencia)(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, lbl_Cod.Text).RetornarDataEmissaoConformePeriodoContabil()
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro."
            Application.DoEvents()
            ' INSERT ... SELECT copies the source row column by column. It replaces both user
            ' columns with Codigo_Usuario, the transfer date with dataValida, the registration and
            ' update dates with GETDATE(), and CD_ORIGEM_DADOS with 1. dataValida is written as
            ' yyyyMMdd (eight digits, year first), which CAST to DATE reads the same under any
            ' server language.
            CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS " &
                                "(CD_EMPRESA, " &
                                 "CD_FILIAL, " &
                                           "CD_CONTA_CORRENTE_SAIDA, " &
                                           "CD_CONTA_CORRENTE_ENTRADA, " &
                                           "CD_HISTORICO, " &
                                           "CD_ENTIDADE, " &
                                           "CD_USUARIO, " &
                                           "CD_USUARIOAT, " &
                                           "CD_OPERACAO, " &
                                           "DT_TRANSFERENCIA, " &
                                           "DT_CADASTRO, " &
                                           "DT_ATUALIZACAO, " &
                                           "DS_REFERENTE, " &
                                           "NR_CHEQUE, " &
                                           "NR_DOCUMENTO, " &
                                           "VL_TRANSFERENCIA, " &
                                           "DS_OBS, " &
                                           "CD_ORIGEM_DADOS, " &
                                "CD_TABELA_CONTABIL)" &
                             $"SELECT " &
                                        "CD_EMPRESA, " &
                                        "CD_FILIAL, " &
                                                "CD_CONTA_CORRENTE_SAIDA, " &
                                                "CD_CONTA_CORRENTE_ENTRADA, " &
                                                "CD_HISTORICO, " &
                                                "CD_ENTIDADE, " &
                                                $"{Codigo_Usuario}, " &
                                                $"{Codigo_Usuario}, " &
                                                "CD_OPERACAO, " &
                                                $"CAST('{dataValida.ToString("yyyyMMdd")}' AS DATE), " &
                                                "GETDATE(), " &
                                                "GETDATE(), " &
                                                "DS_REFERENTE, " &
                                                "NR_CHEQUE, " &
                                                "NR_DOCUMENTO, " &
                                                "VL_TRANSFERENCIA, " &
                                                "DS_OBS, " &
                                                "1, " &
                                 "CD_TABELA_CONTABIL " &
                                 "FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS " &
                                 "WHERE CD_TRANSFERENCIA = " & lbl_Cod.Text)
            ' The new key is read right after the insert and kept in Codigo_Pesquisado. The
            ' advance, cost-split and accounting steps below all link to it, so it must be read
            ' before any of them run.
            Codigo_Pesquisado = Busca_Identity("DBO.TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS")
            ' Operation 2 creates a supplier advance. Any advance already tied to the new key is
            ' deleted, then one row is inserted with the amount in VL_SAIDA and X_ADTO_FORNECEDOR
            ' set to 1. Entity, accounts and amount come from the form's fields rather than from
            ' the copied row. If txt_Operacao is not numeric, CDbl throws after the transfer row
            ' already exists.
            If CDbl(txt_Operacao.Text) = 2 Then
                frm_Principal.st_Status.Text = "Aguarde ... Gerando Adiantamento ao Fornecedor Informado."
                Application.DoEvents()

                ' Single quotes are doubled so the reference text stays a valid SQL string
                ' literal.
                Dim strReferente As String = txt_Referente.Text.Replace("'", "''")
                CnBanco.Execute("DELETE FROM DBO.TBL_ENTIDADES_ADIANTAMENTOS WHERE CD_LCTO_TRANSFERENCIA = " & Codigo_Pesquisado)
                ' The amount is converted to a number and any comma is replaced by a dot so SQL
                ' reads it as a decimal; under a comma-decimal culture, 1.234,56 becomes 1234,56
                ' and then 1234.56. The date goes through CONVERT with style 102.
                CnBanco.Execute("INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS(CD_ENTIDADE, " &
                                                                            "CD_CONTA_CORRENTE_ENTRADA, " &
                                                                            "CD_CONTA_CORRENTE_SAIDA, " &
                                                                            "CD_EMPRESA, " &
                                                                            "CD_FILIAL, " &
                                                                            "VL_SAIDA, " &
                                                                            "DT_LANCAMENTO, " &
                                                                            "CD_LCTO_TRANSFERENCIA, " &
                                                                            "DS_REFERENTE, " &
                                                                            "X_ADTO_FORNECEDOR) " &
                                                    "VALUES (" & CLng(txt_Entidade.Text) & ", " & CLng(txt_Conta_Corrente_Entrada.Text) & ", " &
                                                               CLng(txt_Conta_Corrente_Saida.Text) & ", " & Codigo_Empresa & ", " & Codigo_Filial & ", " &
                                                               Replace(CDbl(txt_VlTransferencia.Text), ",", ".") & ", " &
                                                               "CONVERT(DATETIME, '" & Format(dataValida, "yyyy/MM/dd") & "',102), " &
                                                               Codigo_Pesquisado & ", '" & strReferente & "', 1)")
            End If
            ' Operation 3 mirrors the supplier case for a customer advance, putting the amount in
            ' VL_ENTRADA and setting X_ADTO_CLIENTE; any other operation code creates no advance.
            If CDbl(txt_Operacao.Text) = 3 Then
                frm_Principal.st_Status.Text = "Aguarde ... Gerando Adiantamento ao Cliente Informado."
                Application.DoEvents()

                Dim strReferente As String = txt_Referente.Text.Replace("'", "''")
                CnBanco.Execute("DELETE FROM DBO.TBL_ENTIDADES_ADIANTAMENTOS WHERE CD_LCTO_TRANSFERENCIA = " & Codigo_Pesquisado)
                CnBanco.Execute("INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS(CD_ENTIDADE, " &
                                                                            "CD_CONTA_CORRENTE_ENTRADA, " &
                                                                            "CD_CONTA_CORRENTE_SAIDA, " &
                                                                            "CD_EMPRESA, " &
                                                                            "CD_FILIAL, " &
                                                                            "VL_ENTRADA, " &
                                                                            "DT_LANCAMENTO, " &
                                                                            "CD_LCTO_TRANSFERENCIA, " &
                                                                            "DS_REFERENTE, " &
                                                                            "X_ADTO_CLIENTE) " &
                                                    "VALUES (" & CLng(txt_Entidade.Text) & ", " & CLng(txt_Conta_Corrente_Entrada.Text) & ", " &
                                                               CLng(txt_Conta_Corrente_Saida.Text) & ", " & Codigo_Empresa & ", " & Codigo_Filial & ", " &
                                                               Replace(CDbl(txt_VlTransferencia.Text), ",", ".") & ", " &
                                                               "CONVERT(DATETIME, '" & Format(dataValida, "yyyy/MM/dd") & "',102), " &
                                                               Codigo_Pesquisado & ", '" & strReferente & "', 1)")
            End If
            ' When xCopiarDesdobroCopiarRegistro is set, the source entry's rows in
            ' SEL_CUSTOS_DESDOBRADOS (CD_ORIGEM = 6, CD_LANCAMENTO = source code) are copied to
            ' TBL_CUSTOS_DESDOBRADOS under the new key, with the current user and fresh
            ' timestamps. Their own dates, percentages and amounts are kept unchanged.
            If xCopiarDesdobroCopiarRegistro Then
                CnBanco.Execute("INSERT INTO dbo.TBL_CUSTOS_DESDOBRADOS " &
                                    "( CD_LANCAMENTO, " &
                                     "CD_ORIGEM, " &
                                     "CD_ITEM, " &
                                     "DS_NOME_FORMULARIO, " &
                                     "CD_USUARIO, " &
                                     "CD_USUARIOAT, " &
                                     "CD_EMPRESA, " &
                                     "CD_CENTRO_CUSTO, " &
                                     "DT_LANCAMENTO, " &
                                     "DT_COMPETENCIA, " &
                                     "NR_PERCENTUAL, " &
                                     "VL_CUSTO, " &
                                     "DT_ATUALIZACAO, " &
                                     "DT_CADASTRO, " &
                                     "DT_PAGAMENTO, " &
                                     "CD_CONTA_GERENCIAL, " &
                                     "DT_EMISSAO, " &
                                     "DT_VENCIMENTO, " &
                                     "CD_CONTA_CORRENTE, " &
                                     "NR_PARCELAS, " &
                                     "NR_PARCELA, " &
                                     "CD_ITEM_PARCELA, " &
                                     "DS_OBS, " &
                                     "CD_ITEM_NF, " &
                                     "CD_VEICULO, " &
                                     "CD_OBRA) " &
                                 $"SELECT								 " &
                                            $"{Codigo_Pesquisado}, " &
                                            "CD_ORIGEM, " &
                                            "CD_ITEM, " &
                                            "DS_NOME_FORMULARIO, " &
                                            $"{Codigo_Usuario}, " &
                                            $"{Codigo_Usuario}, " &
                                            "CD_EMPRESA, " &
                                            "CD_CENTRO_CUSTO, " &
                                            "DT_LANCAMENTO, " &
                                            "DT_COMPETENCIA, " &
                                            "NR_PERCENTUAL, " &
                                            "VL_CUSTO, " &
                                            "GETDATE(), " &
                                            "GETDATE(), " &
                                            "DT_PAGAMENTO, " &
                                            "CD_CONTA_GERENCIAL, " &
                                            "DT_EMISSAO, " &
                                            "DT_VENCIMENTO, " &
                                            "CD_CONTA_CORRENTE, " &
                                            "NR_PARCELAS, " &
                                            "NR_PARCELA, " &
                                            "CD_ITEM_PARCELA, " &
                                            "DS_OBS, " &
                                            "CD_ITEM_NF, " &
                                            "CD_VEICULO, " &
                                            "CD_OBRA " &
                                "FROM SEL_CUSTOS_DESDOBRADOS " &
                                "WHERE CD_ORIGEM = 6 " &
                                $"AND CD_LANCAMENTO = {lbl_Cod.Text}")
            End If

            ' Accounting runs only after every row for the new key has been written, and it takes
            ' the key from Variaveis.Codigo_Pesquisado through Funcoes.ToInteger.
            If Variaveis.X_Contabilizar Then
                'Contabilização
                Dim contabilizacao = New jalneMex.Contabilizacao.Contabilizacao(ConexaoBd.CnBanco, jalneMex.Contabilizacao.OrigemContabilizacao.ContasCorrenteTransferencia, Funcoes.ToInteger(Variaveis.Codigo_Pesquisado.ToString(), 0))
                contabilizacao.ProcessarLancamento()
            End If
            ' Each statement runs on its own through CnBanco.Execute, so rows written before a
            ' failing step stay in the database; the catch only reports the error, and the success
            ' message and Localizar are reached only when no step threw.
            MsgBox("Cópia Efetuada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
            Localizar()
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' On close, each shared recordset is closed if its State is 1 and set to Nothing, and only
    ''' then is Libera_Form(Me) called.
    ''' </summary>
    Private Sub frm_Financeiro_Conta_Corrente_Transferencias_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbTransferencias.State = 1 Then TbTransferencias.Close()
            TbTransferencias = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Libera_Form(Me)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher for the form's commands. Each branch fires only when the key equals its
    ''' configured code and Shift is not held (e.Shift = 0 compares the Boolean with False), and
    ''' each branch exits after its command, so one key press runs at most one action.
    ''' </summary>
    Private Sub frm_Financeiro_Conta_Corrente_Transferencias_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' New uses Comando 0, so the btn_Novo check and the save prompt apply; afterwards,
            ' focus goes to txt_Codigo if that control is enabled.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                If txt_Codigo.Enabled Then txt_Codigo.Focus()
                Exit Sub
            End If
            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
                Exit Sub
            End If
            ' Search: with X_ALTERAR permission, btn_Editar disabled and Verifica_Localizar
            ' accepting lbl_Cod.Text against the transfers table, the user may save first (No is
            ' the default button) or decline, which clears the shared ErrorProvider.
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                ' Reads X_ALTERAR from the shared permissions recordset, which must be open on a
                ' row at this point.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS", "CD_TRANSFERENCIA", 0) Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' Any error still flagged on the form stops the search; otherwise frm_Nome is set
                ' to this form's name, the search form is shown through Centra_Pesquisa, and
                ' Localizar runs.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub
                frm_Nome = Name
                Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente_Transferencias, "frm_Financeiro_Conta_Corrente_Transferencias", False, False)
                Call Localizar()
                Exit Sub
            End If
            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            End If
            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If
            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            End If
            ' Focus moves to txt_Codigo before Cancelar runs.
            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_Codigo.Enabled Then txt_Codigo.Focus()
                Call Cancelar()
                Exit Sub
            End If
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Passes both the table name and the SEL_ view name to Informacao_Tabelas.
                Informacao_Tabelas(Me, "TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS", "SEL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS")
                Exit Sub
            End If
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                ' Closing raises FormClosed, whose handler above closes and releases the shared
                ' recordsets.
                Me.Close()
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_Conta_Corrente_Transferencias_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press goes to Enter_Tab together with the form and the event arguments.
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' Each toolbar button sends its configured key, wrapped in SendKeys brace syntax, so
            ' the action runs through KeyDown exactly as the shortcut does.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set to this form's name before the key is sent; no other button here
            ' touches it.
            frm_Chamou = Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            ' Cd_Ajuda matches none of the branches in KeyDown above.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
