' Code-behind for a Windows Forms screen that imports financial data. On load it sets tab order,
' menu hints, images and saved settings, then looks up the branch's tax ID and default import
' path. It also resolves the database context, search service and repository, loads branch and
' company settings, and focuses the first empty TextBox. Most toolbar buttons do not act directly:
' they send their configured key with SendKeys, and the form's KeyDown handler turns Search, Exit
' and Table-Info keys into actions. The Import button calls ImportarDadosFinanceiro directly.
Imports Ninject
Imports calviFen.Configuracoes
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Importacao_Financeira
    Inherits System.Windows.Forms.Form

    ' Variaveis

    Private Sub frm_Importacao_Financeira_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim tagEmpresa As String = ""

        ' The manager is bound to this form, and SetTabOrder below rebuilds the tab sequence of
        ' its controls using the across-first scheme.
        Dim tabOrderManager As New TabOrderManager(Me)

        Try
            ' Obtenha o esquema de ordenação atual
            Dim currentSchema As TabOrderManager.TabScheme = TabOrderManager.TabScheme.AcrossFirst ' Obtendo o primeiro esquema (pode ser ajustado conforme necessário)

            ' Configure a ordenação usando o esquema disponível
            tabOrderManager.SetTabOrder(currentSchema)

            ' Carrega Dicas de Menu
            Call Procedures.Dicas_BarraMenu(Me, bar_Menu)

            ' Carrega Imagens
            Carrega_Imagens()

            ' Carrega Configuracoes do Formulario
            Call Procedures.Carrega_Configuracoes_Formulario(Me)

            ' Exibe Status
            frm_Principal.st_Status.Text = "Aguarde... Buscando CNPJ Filial."
            ' Aguarda
            Application.DoEvents()

            ' Builds the filter from the session's company and branch codes and reads NR_CPFCNPJ
            ' from that source into Nr_CNPJ_Filial, which the rest of the form relies on.
            Nr_CNPJ_Filial = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name,
                                                        Me.Name, "NR_CPFCNPJ", "SEL_EMPRESAS_FILIAIS_PESQUISA",
                                                        "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Variaveis.Codigo_Filial, "", "")

            ' Exibe Status
            frm_Principal.st_Status.Text = "Aguarde... Buscando Caminho para Importação Financeira."
            ' Aguarda
            Application.DoEvents()

            ' Campos de Filtros
            If String.IsNullOrEmpty(tagEmpresa) Then
                ' tagEmpresa is set to an empty string above and never changed, so this branch
                ' always runs and the path box starts as the application folder plus a trailing
                ' backslash.
                txt_Caminho_Arquivo.Text = (My.Application.Info.DirectoryPath & "\")
            End If

            ' The empty DataSet created here is replaced at once by the one returned on the next
            ' line.
            Dim ds As New DataSet
            ds = Funcoes.Get_Configuracoes_Padrao_Sistema()

            ' Guards against an empty result: with no table or no row, Ds_Caminho_Arquivo keeps
            ' whatever value it already had instead of throwing.
            If ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                Ds_Caminho_Arquivo = ds.Tables(0).Rows(0).Item("DS_CAMINHO_IMPORTAR_NFE").ToString
            End If

            ' The context comes from the Ninject kernel; the search service is built on that same
            ' context, while the repository uses the shared instance from ObterInstancia.
            _contexto = IoC.Kernel.Get(Of BancoContexto)()
            _buscaFinanceiroServico = New BuscaFinanceiroServico(_contexto)
            _financeiroRepositorio = New FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia)


            ' Carrega Configuracoes Padrao
            Carrega_Configuracoes_Filial()
            ' These run before the empty-TextBox search below, so any field they fill is skipped
            ' when choosing where focus starts.
            Carrega_Configuracoes_Empresa()

            ' Cria Txt Foco
            Procedures.Cria_TxtFoco(Me)

            ' Alinha Header
            Alinha_Header()

            ' Busca todos os TextBox que estão vazios e ordena pelo TabIndex
            txt_Foco_Atual = calviFen.Configuracoes.Configuracao.Obter_Controles(Of TextBox)(Me) _
                        .Where(Function(ctrl) String.IsNullOrEmpty(ctrl.Text)) _
                        .OrderBy(Function(ctrl) ctrl.TabIndex) _
                        .FirstOrDefault()

            ' Set Foco
            txt_Foco_Atual.Focus()

            ' Busca Regime Apuracao Custo
            Dim cdEmpresaRegime As Long = Long.Parse(txt_Empresa.Text.Trim(), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture)
            ' Both boxes must hold plain integer text by now; " 12 " trims and parses to 12, but
            ' empty or non-numeric text throws FormatException, which jumps to the Catch and skips
            ' every later setup step.
            Dim cdFilialRegime As Long = Long.Parse(txt_Filial.Text.Trim(), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture)
            ' The looked-up value is converted with CInt, so the stored regime must be numeric
            ' text.
            Nr_Regime_Apuracao_Custo = CInt(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name,
                                      "", "NR_REGIME_APURACAO_CUSTOS", "TBL_EMPRESAS_FILIAIS", " CD_EMPRESA = " & cdEmpresaRegime.ToString(System.Globalization.CultureInfo.InvariantCulture) &
                                      " AND CD_FILIAL =" & cdFilialRegime.ToString(System.Globalization.CultureInfo.InvariantCulture), "", ""))

            ' exibe / oculta conforme o parametro selecionado.
            Controla_ContaGerencial()

            ' Adiciona os eventos para o DataGridView
            AddHandler dgv_Pesquisa.CellValueChanged, AddressOf dgv_Pesquisa_CellValueChanged
            ' Wired here rather than with Handles, so the grid raises these events only after Load
            ' has reached this point.
            AddHandler dgv_Pesquisa.CurrentCellDirtyStateChanged, AddressOf dgv_Pesquisa_CurrentCellDirtyStateChanged

            ' Starts the selection summary at zero before any row is ticked.
            LimpaInformacoesItensGridSelecionado()

            ' Selects the second entry, so the combo must already hold at least two items or an
            ' exception reaches the Catch.
            cmb_Baixar_Adiantamento_Entidade.SelectedIndex = 1

        Catch ex As Exception
            ' Any failure above stops the remaining setup; the message is tagged with this
            ' method's name and passed to Trata_Erros with the form name.
            Procedures.Trata_Erros(ex.Message & vbCrLf &
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Resets the count and both totals shown for the selected grid rows, using a comma as the
    ''' decimal separator.
    ''' </summary>
    Private Sub LimpaInformacoesItensGridSelecionado()
        lbl_Qtd_TitulosSelecionados.Text = "0"
        lbl_Vl_Saldo_Selecionado.Text = "0,00"
        lbl_Vl_Pagamento_Recebimento_Selecionado.Text = "0,00"
    End Sub

    Private Sub frm_Importacao_Financeira_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Repeats the focus call, because a control that is not yet visible during Load usually
        ' does not keep focus.
        txt_Foco_Atual.Focus()
    End Sub

    Private Sub frm_Importacao_Financeira_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try
            ' Hands the form to Procedures.Libera_Form on close; errors are reported and not
            ' rethrown.
            Procedures.Libera_Form(Me)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf &
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Importacao_Financeira_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try
            ' Keys are compared with configurable codes in Variaveis, and Shift must not be held.
            ' Exit Sub stops the Table-Info key from reaching the later checks.
            If e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Carrega Informação Tabela
                Call Procedures.Informacao_Tabelas(Me, "TMP_IMPORTACAO_FINANCEIRA" & vbCrLf & "TMP_IMPORTACAO_FINANCEIRA_BAIXA", Ds_View)

                Exit Sub
            End If

            ' The Search and Exit checks are separate Ifs, so each key runs only its own action.
            If (e.KeyCode = Variaveis.Cd_Pesquisar And e.Shift = 0) Then
                e.Handled = False
                Pesquisar()
            End If

            If (e.KeyCode = Variaveis.Cd_Sair And e.Shift = 0) Then
                e.Handled = False
                Close()
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf &
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Every character typed on the form goes through Procedures.Enter_Tab, which receives the
    ''' event args.
    ''' </summary>
    Private Sub frm_Importacao_Financeira_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        Try

            ' Carrega Enter Tabulacao
            Call Procedures.Enter_Tab(Me, e)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf &
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub


    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            ' The key name from Busca_Descricao_Tecla is wrapped in braces, the form SendKeys uses
            ' for named keys, so the click arrives as a keystroke.
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) & "}")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf &
                      "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Pesquisar_Importacao_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar_Importacao.Click

        Try

            ' Sends the Search key, which KeyDown above handles by calling Pesquisar.
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Pesquisar) & "}")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf &
                      "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Importar_Click(sender As Object, e As EventArgs) Handles btn_Importar.Click
        ' Unlike the other buttons, this calls the import routine directly, with no SendKeys step
        ' and no Try block here.
        ImportarDadosFinanceiro()
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click

        Try
            ' Sends the Table-Info key, which KeyDown handles by showing table information for the
            ' two import tables.
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf &
                      "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try


    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            ' Sends the Exit key, which KeyDown handles by calling Close, so closing follows the
            ' keyboard path and FormClosed runs.
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf &
                      "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub


End Class
