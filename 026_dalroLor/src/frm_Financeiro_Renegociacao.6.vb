' This part of the renegotiation form covers number formatting, the form's lifecycle, keyboard
' shortcuts, the toolbar buttons and the entity-group and carteira lookup fields. On load it reads
' the company and branch names, the financial configuration, the user's discount limits and the
' conta-corrente access flag into form-level fields. It also clears the user's rows in
' TMP_FINANCEIRO_RENEGOCIACAO and then builds the repository and context objects. The select-all
' and select-none buttons flip X_ATUALIZAR on those temporary rows and redraw the grid with
' Carrega_Grid. Execute checks the boleto fields before calling Atualiza_Tabela_Temporaria.
#Region "Imports"

Imports System.Reflection
Imports ADODB
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Utilitarios

#End Region

Partial Public Class frm_Financeiro_Renegociacao
    Inherits System.Windows.Forms.Form

#Region "Procedimentos"

    ''' <summary>
    ''' Makes every numeric text box hold a number. Any non-numeric text becomes 0, and the value
    ''' boxes are then rewritten with the "Standard" named format. For example, an empty juros box
    ''' becomes 0 and is then shown as a formatted zero.
    ''' </summary>
    Private Sub Formata_Campos()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()
            ' Assigning the integer 0 to Text stores the string "0", so the formatting step below
            ' always receives numeric text.
            If Not IsNumeric(txt_VlInicial.Text) Then
                txt_VlInicial.Text = 0
            End If
            If Not IsNumeric(txt_VlFinal.Text) Then
                txt_VlFinal.Text = 0
            End If
            If Not IsNumeric(txt_PrJuros_Mensal.Text) Then
                txt_PrJuros_Mensal.Text = 0
            End If
            If Not IsNumeric(txt_PrMulta_Mensal.Text) Then
                txt_PrMulta_Mensal.Text = 0
            End If
            ' The tolerance-days box is defaulted to 0 but is not passed to Format below, so it
            ' keeps its plain integer text.
            If Not IsNumeric(txt_NrDias_Tolerancia.Text) Then
                txt_NrDias_Tolerancia.Text = 0
            End If
            If Not IsNumeric(txt_PrDesconto.Text) Then
                txt_PrDesconto.Text = 0
            End If

            If Not IsNumeric(txtAcrescimoParcela.Text) Then
                txtAcrescimoParcela.Text = 0
            End If

            If Not IsNumeric(txtAcrescimoTotal.Text) Then
                txtAcrescimoTotal.Text = 0
            End If

            ' The formatting runs only after all the defaults are applied, so each Format call
            ' receives a value that IsNumeric accepted.
            txtAcrescimoParcela.Text = Format(txtAcrescimoParcela.Text, "Standard")
            txtAcrescimoTotal.Text = Format(txtAcrescimoTotal.Text, "Standard")
            txt_PrJuros_Mensal.Text = Format(txt_PrJuros_Mensal.Text, "Standard")
            txt_PrMulta_Mensal.Text = Format(txt_PrMulta_Mensal.Text, "Standard")
            txt_VlInicial.Text = Format(txt_VlInicial.Text, "Standard")
            txt_VlFinal.Text = Format(txt_VlFinal.Text, "Standard")
            txt_PrDesconto.Text = Format(txt_PrDesconto.Text, "Standard")
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Every handler in this form reports errors the same way: the exception message plus
            ' the current method name goes to Trata_Erros, and the handler does not rethrow.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Eventos"

    Private Sub frm_Financeiro_Renegociacao_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Closing the form, including through btn_Sair, always ends here and passes the form
            ' to Libera_Form.
            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_Renegociacao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try
            ' Only the plain configured keys are handled. With Shift held down, neither action
            ' runs.
            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                ' Handled stays False, so the key is not consumed and keeps propagating after the
                ' action runs.
                e.Handled = False
                Contas_AReceber()
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' Gives Informacao_Tabelas the temporary table this form works on, together with
                ' its second identifier.
                Informacao_Tabelas(Me, "TMP_FINANCEIRO_RENEGOCIACAO", "SRE_TMP_FINANCEIRO_RENEGOCIACAO")
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_Renegociacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try
            ' Every key except Escape is passed to Enter_Tab.
            If e.KeyChar <> Convert.ToChar(Keys.Escape) Then
                Enter_Tab(Me, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Sends the configured key name wrapped in braces through SendKeys rather than calling
            ' the action directly. A key described as F5 becomes "{F5}".
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            Me.Close()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_Renegociacao_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The tab-order manager is built outside the Try, so an error in its constructor is not
        ' caught by the handler below.
        Dim TabOrderMgr As New nMivorio.TabOrder.TabOrderManager(Me)

        Try
            ' Gives the form's controls their tab order using the AcrossFirst scheme.
            Dim scheme = nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst
            TabOrderMgr.SetTabOrder(scheme)

            Get_Permissao_Usuario(TbPermissoes, Me)

            Dicas_BarraMenu(Me, bar_Menu)
            Configura_Combo()
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)
            Alinha_Header()

            txt_Empresa.Text = Codigo_Empresa
            txt_Filial.Text = Codigo_Filial
            ' The codes are joined unquoted into the WHERE text, so each lookup runs only when its
            ' code is numeric. The branch lookup needs both the company code and the branch code.
            If IsNumeric(txt_Empresa.Text) Then
                lbl_Empresa.Text = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "DS_EMPRESA", "TBL_EMPRESAS", "CD_EMPRESA = " & txt_Empresa.Text, "", "")

                If IsNumeric(txt_Filial.Text) Then
                    lbl_Filial.Text = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & txt_Empresa.Text, "", "")
                End If
            End If

            ' The count is checked first, so the Boolean cast runs only when a configuration row
            ' exists for this company and branch. Otherwise the flag is False.
            If Busca_Count("SEL_FINANCEIRO_CONFIGURACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial) > 0 Then
                X_Obriga_Informar_Carteira_Manutencao_Dados = CType(Busca_Campo_Tabela("frm_Financeiro_Renegociacao_Load", Me.Name, "X_OBRIGA_INFORMAR_CARTEIRA_MANUTENCAO_DADOS", "SEL_FINANCEIRO_CONFIGURACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", ""), Boolean)
            Else
                X_Obriga_Informar_Carteira_Manutencao_Dados = False
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()
            ' Removes only this user's temporary rows, so each opening starts with an empty
            ' renegotiation set and other users' rows stay untouched.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_RENEGOCIACAO WHERE CD_USUARIO = " & Codigo_Usuario)

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Conta Corrente."
            Application.DoEvents()
            ' When the user has a numeric group code, access to current accounts is checked per
            ' group. Otherwise it is checked per user. The flag is 1 when at least one access row
            ' exists and 0 when none does.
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

            Dim ds As New DataSet
            ' The default juros and multa come from the first row of the first table. If the
            ' dataset is empty, the fields keep whatever values they already held, and those
            ' values are still copied into the text boxes below.
            ds = Get_Configuracoes_Financeiras()
            If ds.Tables.Count > 0 Then
                If ds.Tables(0).Rows.Count > 0 Then
                    Pr_Juro_Padrao = ds.Tables(0).Rows(0)("PR_JUROS_PADRAO").ToString
                    Pr_Multa_Padrao = ds.Tables(0).Rows(0)("PR_MULTA_PADRAO").ToString
                End If
            End If
            txt_PrJuros_Mensal.Text = Pr_Juro_Padrao
            txt_PrMulta_Mensal.Text = Pr_Multa_Padrao

            ' The user's own value and percentage discount limits are read here. The group limits
            ' are read only when the user row has a group.
            Vl_Desconto_Maximo = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "VL_MAXIMO_DESCONTO_FINANCEIRO", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")
            Pr_Desconto_Maximo = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "PR_MAXIMO_DESCONTO_FINANCEIRO", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")
            Cd_Grupo_Usuario = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_GRUPO", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")
            ' This test uses the CD_GRUPO value just read from TBL_USUARIOS, not the
            ' Cod_Grupo_Usuario used for the conta-corrente check above. A null or non-numeric
            ' group skips the group lookups.
            If Not IsDBNull(Cd_Grupo_Usuario) AndAlso IsNumeric(Cd_Grupo_Usuario) Then
                Vl_Desconto_Maximo_Grupo = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "VL_MAXIMO_DESCONTO_FINANCEIRO", "TBL_USUARIOS_GRUPO", "CD_GRUPO = " & Cd_Grupo_Usuario, "", "")
                Pr_Desconto_Maximo_Grupo = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "PR_MAXIMO_DESCONTO_FINANCEIRO", "TBL_USUARIOS_GRUPO", "CD_GRUPO = " & Cd_Grupo_Usuario, "", "")
            End If

            X_Autoriza_Desconto_Titulo_Vencido = CType(Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "X_AUTORIZA_DESCONTO_TITULO_VENCIDO", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", ""), Boolean)

            ' A user without the overdue-discount authorization cannot type a discount percentage
            ' or edit the VL_DESCONTO grid column. This assumes the column already exists when the
            ' form loads.
            If X_Autoriza_Desconto_Titulo_Vencido = False Then
                txt_PrDesconto.Enabled = False
                dgv_Pesquisa.Columns("VL_DESCONTO").ReadOnly = True
            End If

            ' The boleto emission date defaults to the value from Busca_DataHora_Servidor.
            txtEmissaoBoleto.Text = Busca_DataHora_Servidor(1)

            ' Reads the system-wide X_VALIDAR_CLIENTES_FILIAL setting as a Boolean through the
            ' generic query helper.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

            ' The repository and the context resolved from the Ninject kernel are created after
            ' all the configuration fields are set, just before ObterContaCorrenteFilial runs.
            _repositorioFinanceiro = New FinanceiroRepositorio(repositorioBase)
            _contexto = IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto)()

            ObterContaCorrenteFilial()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Executar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Executar.Click

        ' Any grouping option other than "Não" produces boletos. In that case carteira, forma de
        ' pagamento, emission date and convênio are all required, and one empty field stops the
        ' process before the temporary table is touched. This handler has no Try block.
        If cmbAgrupamentoTitulos.SelectedItem <> "Não" Then
            If txtCarteiraBoleto.Text = "" Or txtFormaPagamentoBoleto.Text = "" Or txtEmissaoBoleto.Text = "" Or txt_Convenio.Text = "" Then
                MsgBox("Informe todos os campos do grupo Geração dos Boletos para gerar o agrupamento de faturas", MsgBoxStyle.Information, "Atenção")
                Exit Sub
            End If
        End If

        Atualiza_Tabela_Temporaria()

    End Sub

    Private Sub btn_Todos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Todos.Click
        Try

            ' An empty grid leaves both the list and the temporary table unchanged.
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            ' The list is cleared before it is rebuilt, so repeated clicks do not add the same
            ' lancamento twice.
            listaLancamentosGrid.Clear()

            ' The loop covers indices 0 through RowCount - 1. A grid of 3 rows passes rows 0, 1
            ' and 2 to adicionarLancamento.
            Dim rowCountAux As Integer = dgv_Pesquisa.RowCount - 1

            For i As Integer = 0 To rowCountAux
                adicionarLancamento(dgv_Pesquisa.Rows(i))
            Next

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            Application.DoEvents()

            ' All of this user's temporary rows are marked for update, whether or not they are
            ' visible in the grid, and Carrega_Grid then redraws from the table.
            CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_RENEGOCIACAO SET X_ATUALIZAR = 1 WHERE CD_USUARIO = " & Codigo_Usuario)

            Carrega_Grid()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Nenhum_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Nenhum.Click
        Try
            ' The list is cleared before the empty-grid exit, so it ends up empty even when no
            ' rows are shown.
            listaLancamentosGrid.Clear()
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            Application.DoEvents()

            CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_RENEGOCIACAO SET X_ATUALIZAR = 0 WHERE CD_USUARIO = " & Codigo_Usuario)

            Carrega_Grid()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Limpar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Limpar.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()
            ' Removes this user's temporary rows, runs Type_Cast on the form, puts back the juros
            ' and multa defaults read at load, and reloads the now-empty grid.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_RENEGOCIACAO WHERE CD_USUARIO = " & Codigo_Usuario)
            Type_Cast(Me)
            txt_PrJuros_Mensal.Text = Pr_Juro_Padrao
            txt_PrMulta_Mensal.Text = Pr_Multa_Padrao
            Carrega_Grid()
            ' Puts the hint captions back on the three renegotiation labels. Each caption explains
            ' when that field should be filled in.
            lblFormaPagamentoRenegociacao.Visible = True
            lblFormaPagamentoRenegociacao.Text = "[Informar Nova Forma de Pagamento - caso queira alterar em relação ao título original]"
            lblCarteiraRenegociacao.Visible = True
            lblCarteiraRenegociacao.Text = "[Informar Nova Carteira - caso queira alterar em relação ao título original]"
            lblContaCorrenteRenegociacao.Visible = True
            lblContaCorrenteRenegociacao.Text = "[Informar conta corrente para baixa do título original - caso opte por alterar Forma de pagamento e Carteira]"


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grupo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grupo.GotFocus
        ' Shows the group-code hint through ComFocus. SemFocus undoes it when focus leaves.
        ComFocus(Me, txt_Grupo, "Código do Grupo de Entidades.", 1)
    End Sub

    Private Sub txt_Grupo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Grupo.KeyDown
        Try
            ' The configured search key works like clicking the group search button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Grupo_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grupo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Grupo.KeyPress
        ' Every typed character goes through Letras with False, and the character it returns
        ' replaces the one typed.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Grupo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grupo.LostFocus
        SemFocus(Me, txt_Grupo, 1)
    End Sub

    Private Sub txt_Grupo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Grupo.Validating
        Dim rdr As ADODB.Recordset
        Dim sql As String

        Try
            ' Text equal to txt_DescCampo is accepted without a lookup.
            If txt_Grupo.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' A numeric code must match a row in TBL_ENTIDADES_GRUPO. When none matches, the error
            ' icon is shown and e.Cancel keeps focus in the field. Non-numeric text, including
            ' empty text, clears the description and the error instead.
            If IsNumeric(txt_Grupo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grupo Entidades."
                Application.DoEvents()

                rdr = New ADODB.Recordset
                With rdr
                    .ActiveConnection = CnBanco
                    ' A client-side cursor is used because ADO reports a real RecordCount only for
                    ' client cursors. A server cursor can return -1 and would skip the not-found
                    ' branch.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    sql = "SELECT CD_GRUPO, DS_GRUPO FROM DBO.TBL_ENTIDADES_GRUPO WHERE CD_GRUPO = " & txt_Grupo.Text
                    Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, rdr, sql)
                    sql = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Grupo.Text = .Fields("DS_GRUPO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is closed on both the found and the not-found paths before the
                    ' reference is dropped.
                    .Close()
                End With
                rdr = Nothing
            Else
                lbl_Grupo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Grupo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Grupo.Click
        Try
            ' frm_Nome is set before the search window opens, and Centra_Pesquisa then receives
            ' the shared frm_PesqPadrao along with the group form's name.
            frm_Nome = Me.Name & "_Grupos"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Entidades_Grupos", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Carteira_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.GotFocus
        ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.LostFocus
        SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' The key's character code is passed through Numeros, and its return value is turned back
        ' into the character that reaches the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            ' The search key in the carteira box opens its search just as the group field does.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Carteira_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
