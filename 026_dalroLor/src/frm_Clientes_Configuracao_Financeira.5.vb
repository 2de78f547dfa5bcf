' Drives the window for a client's financial settings, where a user picks a vendor, payment
' method, wallet and price table by code. It is worked by keyboard: each toolbar button sends its
' mapped shortcut key, so the form's KeyDown handler runs every save, search, edit, delete, cancel
' and exit. Shared state lives in Variaveis: frm_Nome tells the search windows and the Shown
' handler which flow they serve, while frm_Chamou and Codigo_Pesquisado carry a caller and a
' preselected code. Load must set up permissions and the TbClientes connection before Novo(0)
' runs. Each lookup field has focus hints, a search key, a keystroke filter and, for most, a
' Validating query that fills its description label.
Partial Public Class frm_Clientes_Configuracao_Financeira
    Inherits System.Windows.Forms.Form

#Region "Declarações"

#End Region

#Region "Teclas de Atalho"

    ''' <summary>
    ''' Each branch compares the pressed key with a configurable code in Variaveis and ignores it
    ''' while Shift is held. Setting e.Handled to False leaves the key unhandled after the action
    ''' runs.
    ''' </summary>
    Private Sub frm_Clientes_Configuracao_Financeira_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            'Teclas de Atalho Padrões 
            '-----------------------------------------------------------------------------------------
            If e.KeyCode = Variaveis.Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Gravar(0)
            ElseIf e.KeyCode = Variaveis.Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                ' Before a new search replaces the record, the user is offered a save. This
                ' happens only with alter permission, when lbl_Cod points to an existing entity
                ' and while the Edit button is disabled.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Verifica_Localizar(lbl_Cod.Text, "TBL_ENTIDADES", "CD_ENTIDADE", 0) Then
                        If btn_Editar.Enabled = False Then
                            ' 292 is vbYesNo (4) + vbQuestion (32) + vbDefaultButton2 (256), so
                            ' "No" is the default answer.
                            If MsgBox("Salvar Registro?", 292, My.Application.Info.Title) = vbYes Then
                                Gravar(0)
                            Else
                                ' Declining the save clears the shared error icons, so the check
                                ' below does not block the search over errors from the abandoned
                                ' edit.
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' The search is abandoned when Verifica_ErrorProvider reports True for the shared
                ' provider, such as when flagged fields remain after the save attempt above.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                    Exit Sub
                End If
                ' Setting frm_Nome to this form's name selects the client search flow. The lookup
                ' buttons instead append a suffix such as "_Vendedor", and Shown reacts to
                ' "CHAMOU_CADASTRO", so this value decides what a search window feeds back.
                Variaveis.frm_Nome = Me.Name
                frm_PesqEntidades.Text = "Pesquisa " & "Clientes"
                Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes_Configuracao_Financeira", False, False)
                ' Localizar runs after Centra_Pesquisa returns, so it loads whatever the search
                ' left selected.
                Localizar()
            ElseIf e.KeyCode = Variaveis.Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Relatorio()
            ElseIf e.KeyCode = Variaveis.Cd_Editar And e.Shift = False Then
                e.Handled = False
                Alterar()
            ElseIf e.KeyCode = Variaveis.Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Excluir()
            ElseIf e.KeyCode = Variaveis.Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Focus goes to the code box before Cancelar runs, but only when that box is
                ' enabled.
                If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                Cancelar()
            ElseIf e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' The table information shown is for TBL_ENTIDADES, with SEL_CLIENTES as the
                ' second argument.
                Informacao_Tabelas(Me, "TBL_ENTIDADES", "SEL_CLIENTES")
            ElseIf e.KeyCode = Variaveis.Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            ' Every handler reports errors in this shape: the exception text, a new line, then the
            ' current method's name read by reflection, all passed to Trata_Erros with the form
            ' name.
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "KeyPress"

    Private Sub frm_Clientes_Configuracao_Financeira_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Each key press on the form, whatever control has focus, is passed to Enter_Tab with
            ' this form.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Carregamento Inicial"

    Private Sub frm_Clientes_Configuracao_Financeira_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try
            ' Permissions are read first, because KeyDown later reads X_ALTERAR from TbPermissoes.
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)
            TbClientes.ActiveConnection = ConexaoBd.CnBanco
            ' A client-side cursor makes ADO's RecordCount report the real row count instead of
            ' -1. The lookup validations below rely on that too when they test RecordCount = 0.
            TbClientes.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            Carrega_Configuracoes_Empresa()
            ' Novo(0) runs last, once the connection, images and form and company settings are in
            ' place.
            Novo(0)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Botões BarraMenu"

    Private Sub btn_Novo_Click(sender As Object, e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' The button does not call the action directly. It sends the key mapped to Cd_Novo,
            ' wrapped in braces as SendKeys expects (a key described as F2 becomes "{F2}"), so
            ' buttons and shortcuts share one path.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set only here, just before the search key is sent. Shown copies it
            ' into frm_Detalhamento when the form was opened from a register.
            Variaveis.frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Mostrado"

    ''' <summary>
    ''' Runs after Load has already called Novo(0). When the opener set frm_Nome to
    ''' "CHAMOU_CADASTRO", the caller is remembered. If Codigo_Pesquisado is above zero, that record
    ''' is loaded straight away; zero or less leaves the blank form.
    ''' </summary>
    Private Sub frm_Clientes_Configuracao_Financeira_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try
            Select Case Variaveis.frm_Nome
                Case "CHAMOU_CADASTRO"
                    frm_Detalhamento = Variaveis.frm_Chamou
                    If Variaveis.Codigo_Pesquisado > 0 Then
                        Localizar()
                    End If
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Vendedores"

    Private Sub txt_Vendedor_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Vendedor.GotFocus
        ' The hint text and flag 1 go to ComFocus; the matching SemFocus call on LostFocus uses
        ' the same flag.
        ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 1)
    End Sub

    Private Sub txt_Vendedor_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Vendedor.LostFocus
        SemFocus(Me, txt_Vendedor, 1)
    End Sub

    Private Sub txt_Vendedor_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor.KeyDown
        Try
            ' The field's search key opens the same vendor search as the button beside it.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Vendedor_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendedor_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for it, so
        ' the field accepts only what that filter lets through.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendedor_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor.Validating
        Try
            ' Validation is skipped when the text equals the shared Variaveis.txt_DescCampo value,
            ' leaving the label and error icon as they are.
            If txt_Vendedor.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            ' IsNumeric also accepts signs, separators and padding, so "-3" or "1.5" get past it.
            ' The Like test on the trimmed text then rejects any non-digit: "-3" is flagged and
            ' keeps focus, while "12" goes on to the query.
            If IsNumeric(txt_Vendedor.Text) = True Then
                If Trim(txt_Vendedor.Text) Like "*[!0-9]*" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Vendedor com este Código.", ErrorIconAlignment.MiddleLeft) : e.Cancel = True : Exit Sub
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                ' DoEvents lets the status text paint before the query blocks the UI thread.
                Application.DoEvents()
                Dim NomeVendedor As New ADODB.Recordset
                Dim Vendedor_SQL As String
                With NomeVendedor
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' A match needs the code, the vendor flag and branch access. Access holds when
                    ' the list is null, equals the branch, or holds it at the start, middle or end
                    ' of a semicolon list. With branch 2, "1;2;5" matches '%;2;%' and "2;7"
                    ' matches '2;%'. Get_Filtro_Entidade_Filial appends a further filter.
                    Vendedor_SQL = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & Me.txt_Vendedor.Text & " AND X_VENDEDOR = 1 AND (DS_FILIAIS_ACESSO IS NULL OR DS_FILIAIS_ACESSO = '" & Variaveis.Codigo_Filial & "' OR DS_FILIAIS_ACESSO LIKE '%;" & Variaveis.Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '" & Variaveis.Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '%;" & Variaveis.Codigo_Filial & "')" & Get_Filtro_Entidade_Filial(Me)
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, NomeVendedor, Vendedor_SQL)
                    Vendedor_SQL = String.Empty
                    ' When no row matches, the error icon is shown and e.Cancel keeps focus in the
                    ' field. On a match, the label gets the vendor name and the icon is cleared by
                    ' an empty message.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Vendedor com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is closed and released on both branches of the row check.
                    .Close()
                    NomeVendedor = Nothing
                End With
            Else
                ' Non-numeric text, including an empty field, is accepted: the label and the error
                ' are cleared, so a vendor can be left unset.
                lbl_Vendedor.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Vendedor_Click(sender As System.Object, e As System.EventArgs) Handles btn_Vendedor.Click
        Try
            ' The "_Vendedor" suffix tells the entity search that its result belongs to this
            ' field. Vendors use frm_PesqEntidades, while payment methods and wallets use
            ' frm_PesqPadrao.
            Variaveis.frm_Nome = Me.Name & "_Vendedor"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Formas de Pagamento"

    Private Sub txt_Forma_Pagamento_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Forma_Pagamento.GotFocus
        ' Focus hint for the payment method code, undone by SemFocus on LostFocus.
        ComFocus(Me, txt_Forma_Pagamento, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_Forma_Pagamento_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Forma_Pagamento.LostFocus
        SemFocus(Me, txt_Forma_Pagamento, 1)
    End Sub

    Private Sub txt_Forma_Pagamento_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Forma_Pagamento.KeyDown
        Try
            ' The search key in this field opens the same payment method search as its button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Forma_Pagamento_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Forma_Pagamento_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Forma_Pagamento.KeyPress
        ' Keystrokes go through the same Numeros filter as the vendor field.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Forma_Pagamento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Forma_Pagamento.Validating
        Try
            ' The same placeholder check as the vendor field: text equal to txt_DescCampo skips
            ' the lookup.
            If txt_Forma_Pagamento.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Forma_Pagamento.Text) = True Then
                ' This uses the same sign and decimal rejection as the vendor field, but with the
                ' generic "Nenhum Registro" message.
                If Trim(txt_Forma_Pagamento.Text) Like "*[!0-9]*" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Forma_Pagamento, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft) : e.Cancel = True : Exit Sub
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                ' DoEvents lets the waiting status paint before the query runs.
                Application.DoEvents()
                Dim NomeFormaPagamento As New ADODB.Recordset
                Dim FormaPagamento_SQL As String
                With NomeFormaPagamento
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Unlike the vendor lookup, this matches on the code alone, with no branch or
                    ' flag filter.
                    FormaPagamento_SQL = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & Me.txt_Forma_Pagamento.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, NomeFormaPagamento, FormaPagamento_SQL)
                    FormaPagamento_SQL = String.Empty
                    ' No row means the error icon is shown and focus stays in the field; a row
                    ' fills the label and clears the icon.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Forma_Pagamento, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Forma_Pagamento.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Forma_Pagamento, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    NomeFormaPagamento = Nothing
                End With
            Else
                ' A blank or non-numeric entry clears the description and any error, leaving the
                ' payment method unset.
                lbl_Forma_Pagamento.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Forma_Pagamento, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub btn_Forma_Pagamento_Click(sender As System.Object, e As System.EventArgs) Handles btn_Forma_Pagamento.Click
        Try
            ' The "_FrPagto" suffix routes the generic search result back into the payment method
            ' field.
            Variaveis.frm_Nome = Me.Name & "_FrPagto"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Carteira"

    Private Sub txt_Carteira_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Carteira.GotFocus
        ' Focus hint for the wallet code, undone by SemFocus on LostFocus.
        ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Carteira.LostFocus
        SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            ' The search key in this field opens the same wallet search as its button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Carteira_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Carteira_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' The same Numeros keystroke filter as the other code fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Try
            ' Text equal to txt_DescCampo skips the wallet lookup entirely.
            If txt_Carteira.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Carteira.Text) = True Then
                ' A trimmed value with any non-digit is flagged and keeps focus before the
                ' database is queried.
                If Trim(txt_Carteira.Text) Like "*[!0-9]*" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft) : e.Cancel = True : Exit Sub
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()
                Dim NomeCarteira As New ADODB.Recordset
                Dim Carteira_SQL As String
                With NomeCarteira
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' The wallet is matched on its code alone in TBL_FINANCEIRO_CARTEIRA.
                    Carteira_SQL = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & Me.txt_Carteira.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, NomeCarteira, Carteira_SQL)
                    Carteira_SQL = String.Empty
                    ' A missing wallet cancels validation and keeps focus; a found one fills
                    ' lbl_Carteira and clears the icon.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The wallet recordset is closed and released whether or not a row was found.
                    .Close()
                    NomeCarteira = Nothing
                End With
            Else
                ' A blank or non-numeric entry clears the wallet description and error, so the
                ' field may stay empty.
                lbl_Carteira.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Carteira_Click(sender As System.Object, e As System.EventArgs) Handles btn_Carteira.Click
        Try
            ' The "_Carteira" suffix lets the shared generic search know its result belongs to the
            ' wallet field.
            Variaveis.frm_Nome = Me.Name & "_Carteira"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Tabela de Preços"

    Private Sub txt_Tabela_Preco_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Tabela_Preco.GotFocus
        ' Focus hint for the price table code, undone by SemFocus on LostFocus.
        ComFocus(Me, txt_Tabela_Preco, "Código da Tabela de Preços.", 1)
    End Sub

    Private Sub txt_Tabela_Preco_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Tabela_Preco.LostFocus
        SemFocus(Me, txt_Tabela_Preco, 1)
    End Sub

    Private Sub txt_Tabela_Preco_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Tabela_Preco.KeyDown
        Try
            ' The search key in this field goes through btn_Tabela_Preco_Click, the same as the
            ' other lookup fields.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Tabela_Preco_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tabela_Preco_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tabela_Preco.KeyPress
        ' The price table code uses the same Numeros keystroke filter as the other lookup fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub


#End Region

End Class
