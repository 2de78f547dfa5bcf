' Handles loading, resetting and filter-field validation for a form that gathers filters and
' boleto options for grouping invoices. Load reads the financial and per-user configuration rows
' into form-level fields such as Pr_Juro_Padrao, X_Bloquear_Nosso_Numero and X_Altera_Opcoes.
' Shown and btn_Limpar_Click later reuse those fields to fill defaults, so Load must run first.
' The Filial, Entidade and Carteira boxes share one pattern: a digit filter, a search key that
' opens a lookup form after setting frm_Nome, and a Validating handler. That handler queries the
' code through an ADODB recordset on ConexaoBd.CnBanco and reports results on
' frm_Principal.ErrorProvider.
#Region "Imports"

Imports ADODB
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports Mivorio.Empresarial.Repositorio
Imports dalroLor.BD

#End Region

Partial Public Class frm_Financeiro_Agrupamento_Fatura
    Inherits Form

#Region "Declaração de Variáveis"

    ''' <summary>
    ''' Runs the shared setup helpers first, then copies configuration into fields. Everything after
    ''' a failing step is skipped, because any exception jumps straight to Trata_Erros.
    ''' </summary>
    Private Sub frm_Financeiro_Agrupamento_Fatura_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            'PADRÔES DO SISTEMA
            Call Type_Cast(Me)
            ' Linha_Atual is set to 999 on every load, before the permission and menu helpers run.
            Linha_Atual = 999
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, nav_Bar)

            'Alinha Header
            Call Alinha_Header()

            'Carrega Imagens
            Call Carrega_Imagens()

            'TAMANHO/POSIÇÃO DO FORMULÁRIO
            Call Carrega_Configuracoes_Formulario(Me)

            'PEGA PARÂMETROS DE CONFIGURAÇÕES PADRÕES PARA ESSE FORMULÁRIO
            cmb_Metodo_Agrupamento.SelectedIndex = 0
            ' The DataSet created here is replaced by the one Get_Configuracoes_Financeiras
            ' returns. Only the first row of the first table is read.
            Dim Tabela As DataSet = New DataSet()
            Tabela = Get_Configuracoes_Financeiras()

            'Tabela de Permissões
            If Tabela.Tables.Count > 0 Then
                ' When the table or row is missing, the configuration fields keep whatever values
                ' they already held.
                If Tabela.Tables(0).Rows.Count > 0 Then
                    X_Bloquear_Nosso_Numero = Tabela.Tables(0).Rows(0).Item("X_BLOQUEAR_NOSSO_NUMERO_IMPRESSAO_BOLETOS").ToString()
                    Pr_Juro_Padrao = Tabela.Tables(0).Rows(0).Item("PR_JUROS_PADRAO").ToString()
                    Pr_Multa_Padrao = Tabela.Tables(0).Rows(0).Item("PR_MULTA_PADRAO").ToString()
                    X_Controlar_Vendedor = Tabela.Tables(0).Rows(0).Item("X_CONTROLAR_VENDEDOR_AGRUPAMENTO_FATURA").ToString()
                    X_Permite_Agrupar_Meses_Diferentes = Tabela.Tables(0).Rows(0).Item("X_PERMITIR_AGRUPAR_TITULOS_MESES_DIFERENTES").ToString()
                    X_Permite_Agrupar_Meses_Emissao_Diferentes = Tabela.Tables(0).Rows(0).Item("X_PERMITIR_AGRUPAR_TITULOS_MESES_EMISSAO_DIFERENTES").ToString()
                    X_Validar_Melhor_Forma_Pagamento = Tabela.Tables(0).Rows(0).Item("X_VALIDAR_MELHOR_DIA_FORMA_PAGAMENTO").ToString()
                    X_Numero_NFSe_Agrupamento_Fatura = Tabela.Tables(0).Rows(0).Item("X_NUMERO_NFSE_AGRUPAMENTO_FATURA").ToString()
                End If
            End If

            'Pega Configuracao do Usuário
            Dim Tabela_ConfiguracaoUsuario As DataSet = New DataSet()
            ' The per-user configuration is read the same way, again from the first row only.
            Tabela_ConfiguracaoUsuario = Get_Configuracoes_Usuario()

            'Tabela de Permissões Usuário
            If Tabela_ConfiguracaoUsuario.Tables.Count > 0 Then
                If Tabela_ConfiguracaoUsuario.Tables(0).Rows.Count > 0 Then
                    ' A null NR_METODO_PADRAO_AGRUPAMENTO_FATURA becomes "" through ToString, and
                    ' CLng("") throws. The remaining lines of Load are then skipped.
                    Nr_Metodo_Agrupamento = CLng(Tabela_ConfiguracaoUsuario.Tables(0).Rows(0).Item("NR_METODO_PADRAO_AGRUPAMENTO_FATURA").ToString())
                    X_Altera_Opcoes = Tabela_ConfiguracaoUsuario.Tables(0).Rows(0).Item("X_PERMITIR_ALTERAR_OPCOES_AGRUPAMENTO_FATURA").ToString()
                    X_Utiliza_FrPagto = Tabela_ConfiguracaoUsuario.Tables(0).Rows(0).Item("X_UTILIZAR_FORMA_PAGAMENTO_TITULO_AGRUPAMENTO_FATURA").ToString()
                    X_Permitir_Agrupar_Fatura_Vencida = Tabela_ConfiguracaoUsuario.Tables(0).Rows(0).Item("X_PERMITIR_AGRUPAR_FATURA_VENCIDA").ToString()
                    X_Permite_Agrupar_Fatura_Ja_Agrupada = Tabela_ConfiguracaoUsuario.Tables(0).Rows(0).Item("X_PERMITE_AGRUPAR_FATURA_AGRUPADA").ToString()
                End If
            End If

            ' These defaults are copied again by btn_Limpar_Click, so both places show the same
            ' starting rates.
            txt_PrJuros_Mensal.Text = Pr_Juro_Padrao
            txt_PrMulta_Mensal.Text = Pr_Multa_Padrao

            ' When the flag is set, the nosso número box is disabled. Shown still writes "0" into
            ' it.
            If X_Bloquear_Nosso_Numero = True Then
                lab_NrNosso_Numero.Enabled = False
                txt_NrNosso_Numero.Enabled = False
            End If

            'Carrega Valor da Rotina para desativar a pesquisa de carteira como ativa
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

            ' The emission date is taken from the server through Busca_DataHora_Servidor rather
            ' than from the local clock.
            txt_DtEmissao.Text = Busca_DataHora_Servidor(1)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' ComFocus receives the hint text shown while this box has focus.
    ''' </summary>
    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus
        Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub
    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus
        Call SemFocus(Me, txt_Filial, 1)
    End Sub
    Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' NumerosP maps each typed character code to the code that is actually inserted. This is
        ' how non-accepted keys are filtered.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' Pressing the configured search key, Cd_Campo_Pesq, behaves exactly like clicking the
            ' lookup button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Filial_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Filial_Validating(sender As Object, e As CancelEventArgs) Handles txt_Filial.Validating
        Try
            'SE NÃO FOI PRECISO PESQUISAR
            If txt_Filial.Text = txt_DescCampo Then
                Exit Sub
            End If

            'SE FOI INFORMADO ALGO
            If IsNumeric(txt_Filial.Text) Then
                ' The status text is set and DoEvents is called so the message repaints before the
                ' query blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                'SE FOI ACHADO
                Dim Rst As New ADODB.Recordset
                Dim Sql As String
                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount return the real row count. A
                    ' server-side forward-only cursor would report -1, and the not-found test
                    ' below would fail.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The lookup is scoped to the current Codigo_Empresa, so a branch code that
                    ' exists only under another company is reported as not found.
                    Sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling the Validating event keeps focus in the box until a valid
                        ' code is entered or the box is cleared.
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst = Nothing
                End With
            Else
                ' Non-numeric text, including an empty box, clears the description and the error
                ' icon without querying. The filter is then left open.
                lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        Try
            ' frm_Nome tells the search form which caller to fill in when a row is chosen.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Entidade_GotFocus(sender As Object, e As EventArgs) Handles txt_Entidade.GotFocus
        Call ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
    End Sub
    Private Sub txt_Entidade_LostFocus(sender As Object, e As EventArgs) Handles txt_Entidade.LostFocus
        Call SemFocus(Me, txt_Entidade, 1)
    End Sub
    Private Sub txt_Entidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Entidade.KeyPress
        ' Uses the same NumerosP filter as the branch box.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Entidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Entidade_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Entidade_Validating(sender As Object, e As CancelEventArgs) Handles txt_Entidade.Validating
        Try
            'SE NÃO FOI PRECISO PESQUISAR
            If txt_Entidade.Text = txt_DescCampo Then
                Exit Sub
            End If

            'SE FOI INFORMADO ALGO
            If IsNumeric(txt_Entidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()

                'SE FOI ACHADO
                Dim Rst As New ADODB.Recordset
                Dim Sql As String
                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Unlike the branch lookup, entities are not filtered by company.
                    Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Entidade.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                        ' The entity's observation message is shown only after a code is confirmed
                        ' to exist.
                        Call ExibirMensagemObservacaoEntidade(txt_Entidade.Text)
                    End If
                    .Close()
                    Rst = Nothing
                End With
            Else
                lbl_Entidade.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Entidade_Click(sender As Object, e As EventArgs) Handles btn_Entidade.Click
        Try
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

            ' SelecionouRegistroPesquisa is read right after Centra_Pesquisa returns. The
            ' observation is shown only when a row was picked, not when the search was closed.
            If SelecionouRegistroPesquisa Then
                Call ExibirMensagemObservacaoEntidade(txt_Entidade.Text)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_VlInicial_GotFocus(sender As Object, e As EventArgs) Handles txt_VlInicial.GotFocus
        Try
            ' This is the only focus call here that passes 0 as the last argument. The Lost
            ' handler passes 1.
            Call ComFocus(Me, txt_VlInicial, "Valor Inicial de Pesquisa.", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_VlInicial_LostFocus(sender As Object, e As EventArgs) Handles txt_VlInicial.LostFocus
        Try
            Call SemFocus(Me, txt_VlInicial, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_VlInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlInicial.KeyPress
        ' NumerosD also receives the active control's current text, so the filter can judge a
        ' character against what is already typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlInicial_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlInicial.Validating
        Try
            ' Leaving the initial value overwrites the final value. For example, entering 150 sets
            ' both ends to 150, turning the range into a single exact value until the final box is
            ' edited.
            txt_VlFinal.Text = txt_VlInicial.Text
            Call Formata_Campos()
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_VlFinal_GotFocus(sender As Object, e As EventArgs) Handles txt_VlFinal.GotFocus
        Try
            Call ComFocus(Me, txt_VlFinal, "Valor Final de Pesquisa.", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_VlFinal_LostFocus(sender As Object, e As EventArgs) Handles txt_VlFinal.LostFocus
        Try
            Call SemFocus(Me, txt_VlFinal, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_VlFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlFinal.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlFinal_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlFinal.Validating
        Try
            Call Formata_Campos()

            ' Compares the values as doubles after formatting. With initial 100 and final 50 the
            ' error is shown; equal values pass. The event is not cancelled, so focus may still
            ' leave the box.
            If CDbl(txt_VlFinal.Text) < CDbl(txt_VlInicial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "Valor Final deve ser Maior que o Valor Inicial.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Runs after Load, so the defaults set here override anything Load left in these boxes.
    ''' </summary>
    Private Sub frm_Financeiro_Agrupamento_Fatura_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            txt_NrCopias.Text = "1"
            txt_NrNosso_Numero.Text = "0"

            Call Formata_Campos()
            Call Carrega_Configuracoes_Financeiras()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Sends the key configured as Cd_Pesquisar, in SendKeys brace syntax, so the button
            ' triggers the same path as the keyboard shortcut.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Limpar_Click(sender As Object, e As EventArgs) Handles btn_Limpar.Click
        Try
            ' Resets the controls through Type_Cast, then reapplies the same defaults Load and
            ' Shown set.
            Call Type_Cast(Me)
            txt_NrCopias.Text = "1"
            txt_NrNosso_Numero.Text = "0"

            txt_DtEmissao.Text = Busca_DataHora_Servidor(1)

            txt_PrJuros_Mensal.Text = Pr_Juro_Padrao
            txt_PrMulta_Mensal.Text = Pr_Multa_Padrao

            If X_Bloquear_Nosso_Numero = True Then
                lab_NrNosso_Numero.Enabled = False
                txt_NrNosso_Numero.Enabled = False
            End If

            ' Configuration is reloaded before the lock checks, because those checks depend on the
            ' codes it fills in.
            Call Carrega_Configuracoes_Financeiras()

            ' When the user may not change options, every boleto field that already holds a
            ' numeric code is disabled so the configured value stays fixed. Empty fields remain
            ' editable.
            If X_Altera_Opcoes = False Then
                If IsNumeric(txt_Carteira_Boleto.Text) Then
                    txt_Carteira_Boleto.Enabled = False
                    lab_Carteira_Boleto.Enabled = False
                    btn_Carteira_Boleto.Enabled = False
                End If
                If IsNumeric(txt_FrPagto_Boleto.Text) Then
                    txt_FrPagto_Boleto.Enabled = False
                    btn_FrPagto_Boleto.Enabled = False
                    lab_FrPagto_Boleto.Enabled = False
                End If
                If IsNumeric(txt_Convenio.Text) Then
                    txt_Convenio.Enabled = False
                    btn_Convenio.Enabled = False
                    lab_Convenio.Enabled = False

                    ' A fixed agreement code also locks the nosso número box, even when
                    ' X_Bloquear_Nosso_Numero is off.
                    txt_NrNosso_Numero.Enabled = False
                    lab_NrNosso_Numero.Enabled = False
                End If
                ' A stored method of 0 leaves the combo editable. A value such as 2 selects index
                ' 2 and locks it, with Fix truncating before the conversion to Integer.
                If Nr_Metodo_Agrupamento > 0 Then
                    cmb_Metodo_Agrupamento.SelectedIndex = CInt(Fix(Nr_Metodo_Agrupamento))
                    cmb_Metodo_Agrupamento.Enabled = False
                    lab_Metodo_Agrupamento.Enabled = False
                End If
                If X_Utiliza_FrPagto = True Then
                    ' This test reads the index possibly just set from Nr_Metodo_Agrupamento. With
                    ' method 4 and X_Utiliza_FrPagto set, payment method and due date are cleared
                    ' and disabled, leaving each title's own payment method in use.
                    If cmb_Metodo_Agrupamento.SelectedIndex = 4 Then
                        txt_FrPagto_Boleto.Enabled = False
                        btn_FrPagto_Boleto.Enabled = False
                        lab_FrPagto_Boleto.Enabled = False
                        txt_FrPagto_Boleto.Text = ""
                        lbl_FrPagto_Boleto.Text = ""
                        txt_DtVencimento.Enabled = False
                        lab_DtVencimento.Enabled = False
                        txt_DtVencimento.Text = ""

                    End If
                End If
            End If

            ' Formatting runs last so the values restored above are displayed consistently.
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Carteira_GotFocus(sender As Object, e As EventArgs) Handles txt_Carteira.GotFocus
        Call ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub
    Private Sub txt_Carteira_LostFocus(sender As Object, e As EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, txt_Carteira, 1)
    End Sub
    Private Sub txt_Carteira_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' Uses Numeros instead of NumerosP, so this box filters keys differently from the branch
        ' and entity boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Carteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Carteira_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Carteira_Validating(sender As Object, e As CancelEventArgs) Handles txt_Carteira.Validating
        Try
            'SE NÃO FOI PRECISO PESQUISAR
            If txt_Carteira.Text = txt_DescCampo Then
                Exit Sub
            End If

            'SE FOI INFORMADO ALGO
            If IsNumeric(txt_Carteira.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()

                'SE FOI ACHADO
                Dim Rst As New ADODB.Recordset
                Rst.ActiveConnection = ConexaoBd.CnBanco
                Rst.CursorLocation = CursorLocationEnum.adUseClient

                Dim Sql As String

                ' The query depends on the system setting loaded in Load. Either query must return
                ' a DS_CARTEIRA column, because it is read below in both cases.
                If validarFiliaisCarteiraPagamento Then
                    ' CInt converts the already numeric text. A value outside the Integer range
                    ' throws, and the error goes to Trata_Erros.
                    Sql = ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False)
                Else
                    ' Without the branch setting, only portfolios with X_ATIVO = 1 count as found.
                    Sql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_ATIVO = 1)"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                Sql = String.Empty

                If Rst.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Carteira.Text = Rst.Fields("DS_CARTEIRA").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst.Close()
                Rst = Nothing
            Else
                lbl_Carteira.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Carteira_Click(sender As Object, e As EventArgs) Handles btn_Carteira.Click
        Try
            ' The "_Carteira" suffix gives the generic search form a caller key different from the
            ' plain form name used by the branch and entity searches.
            frm_Nome = Me.Name & "_Carteira"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region
End Class
