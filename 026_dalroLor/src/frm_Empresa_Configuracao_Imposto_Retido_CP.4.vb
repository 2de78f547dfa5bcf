' Drives an editing screen that configures, per client, how withheld taxes generate payables, with
' client, wallet and payment-method entry fields and a detail grid. Every toolbar button only
' sends its shortcut keystroke, so clicks and keys share one dispatch path in the form's KeyDown
' handler, which calls Novo, Gravar, Alterar, Excluir, Cancelar, Relatorio or the table-info
' viewer. Load sets permissions and resources and then starts a new record. Shown either jumps
' straight to a record requested by a caller or loads the header and grid. Field Validating
' handlers look codes up through ADO recordsets and report problems through the main form's
' ErrorProvider, which FormClosing checks before letting the window close.
Partial Public Class frm_Empresa_Configuracao_Imposto_Retido_CP
    Inherits System.Windows.Forms.Form

#Region " Declaração de Objetos "

#End Region

#Region " Declaração de Eventos do Formulário "

    ''' <summary>
    ''' Each branch requires Shift to be up (e.Shift is False, compared here as 0), so Shift plus
    ''' the same key falls through untouched. e.Handled stays False so the key still reaches the
    ''' focused control after the action runs.
    ''' </summary>
    Private Sub frm_Empresa_Configuracao_Imposto_Retido_CP_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            If (e.KeyCode = Cd_Novo) And (e.Shift = 0) Then

                e.Handled = False

                ' Focus moves to the client field before Novo and Cancelar run, but only when it
                ' is enabled, because Focus on a disabled control does nothing useful.
                If txt_Cliente.Enabled Then txt_Cliente.Focus()

                Call Novo(0)

            ElseIf (e.KeyCode = Cd_Salvar) And (e.Shift = 0) Then

                e.Handled = False

                Call Gravar(0)

            ElseIf (e.KeyCode = Cd_Imprimir) And (e.Shift = 0) Then

                e.Handled = False

                Call Relatorio()

            ElseIf (e.KeyCode = Cd_Editar) And (e.Shift = 0) Then

                e.Handled = False

                Call Alterar()

            ElseIf (e.KeyCode = Cd_Excluir) And (e.Shift = 0) Then

                e.Handled = False

                Call Excluir()

            ElseIf (e.KeyCode = Cd_Cancelar) And (e.Shift = 0) Then

                e.Handled = False

                If txt_Cliente.Enabled Then txt_Cliente.Focus()

                Call Cancelar()

            ElseIf (e.KeyCode = Cd_InfoTab) And (e.Shift = 0) Then

                e.Handled = False

                ' The table and view names passed here are fixed, so the info window always
                ' describes this configuration table.
                Call Informacao_Tabelas(Me, "TBL_EMPRESAS_CONFIGURACAO_IMPOSTOS_RETIDOS_GERAR_CP", "SEL_EMPRESAS_CONFIGURACAO_IMPOSTOS_RETIDOS_GERAR_CP")

            ElseIf (e.KeyCode = Cd_Sair) And (e.Shift = 0) Then

                e.Handled = False

                ' Closing from the keyboard still goes through FormClosing, so the unsaved-record
                ' prompt and the ErrorProvider check still apply.
                Me.Close()

            End If

        Catch ex As Exception
            ' The message passed on gets the handler's own name from reflection, so one catch
            ' pattern, repeated in every handler, reports where the error arose.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Enter_Tab receives every key press at form level and so sees Enter in any field. That is in
    ''' addition to each field's own KeyPress filter.
    ''' </summary>
    Private Sub frm_Empresa_Configuracao_Imposto_Retido_CP_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try

            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub frm_Empresa_Configuracao_Imposto_Retido_CP_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown

        Try

            ' frm_Nome is shared state set by whoever opened this form. When a register screen
            ' opened it with a positive Codigo_Pesquisado, that record is located and the header
            ' and grid loading below is skipped. Any other caller, or a code of 0 or less, falls
            ' through to the normal load.
            Select Case frm_Nome

                Case "CHAMOU_CADASTRO"

                    If (Codigo_Pesquisado > 0) Then

                        Call Localizar()

                        Exit Sub

                    End If

            End Select

            Call Alinha_Header()

            Call Carrega_Dados_Cabecalho()

            Call Carrega_Grid_Itens()

            ' Maximizing happens only on the normal path, so a form opened to show one specific
            ' record keeps its designed size.
            Me.WindowState = FormWindowState.Maximized

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Empresa_Configuracao_Imposto_Retido_CP_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Try

            ' Permissions load first because FormClosing later reads TbPermissoes("X_Alterar"). If
            ' this call fails, the catch below skips every later setup step, including Novo.
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            ' TbFluxograma gets its connection and a client-side cursor here, before Novo runs, so
            ' anything opened on it later shares the main connection.
            With TbFluxograma

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

            End With

            ' The system-wide flag is read once per form load, so changes to the configuration
            ' table take effect only when the form is reopened.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

            Call Novo(0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub frm_Empresa_Configuracao_Imposto_Retido_CP_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            ' The save prompt and error check run only for users allowed to alter records. Others
            ' can always close without either.
            If (TbPermissoes.Fields.Item("X_Alterar").Value = True) Then
                ' btn_Editar is disabled while a record is being entered or edited, so that state
                ' is what counts as unsaved here.
                If btn_Editar.Enabled = False Then

                    ' MsgBoxStyle.OkCancel (1) Or AbortRetryIgnore (2) gives 3, the YesNoCancel
                    ' value, which is why the cases test Yes, No and Cancel. DefaultButton3 makes
                    ' Cancel the default, so pressing Enter keeps the form open.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", _
                                       MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or _
                                       MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton3, _
                                       My.Application.Info.Title)

                        Case MsgBoxResult.Cancel

                            e.Cancel = True
                            Exit Sub

                        Case MsgBoxResult.Yes

                            Call Gravar(0)

                        Case MsgBoxResult.No

                            ' Discarding clears every icon on the shared ErrorProvider, so the
                            ' check at the end does not block closing over fields the user chose
                            ' to abandon.
                            frm_Principal.ErrorProvider.Clear()

                            ' Dispose is called only when the MDI parent is closing; in every
                            ' other case the normal close path handles disposal.
                            If (e.CloseReason = CloseReason.MdiFormClosing) Then

                                Me.Dispose()

                            End If

                    End Select

                End If

                ' This runs after Yes and No, and also when nothing was being edited, and it
                ' overwrites e.Cancel. So if Gravar leaves validation errors showing, the form
                ' stays open despite the Yes answer.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region " Botões de Manipulação do Cabeçalho "

    Private Sub btn_Novo_Click(sender As Object, e As System.EventArgs) Handles btn_Novo.Click

        Try

            ' The button sends the key named by Busca_Descricao_Tecla in braces, so that the
            ' KeyDown handler above runs the action. That makes each button behave the same as its
            ' shortcut.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As System.EventArgs) Handles btn_Editar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As System.EventArgs) Handles btn_Excluir.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As System.EventArgs) Handles btn_Imprimir.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region " Botões de Manipulação do Rodapé "

    Private Sub btn_Salvar_Click(sender As Object, e As System.EventArgs) Handles btn_Salvar.Click

        Try

            ' Saving by button takes the same route as the save key, so Gravar(0) is reached from
            ' one place only.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As System.EventArgs) Handles btn_Cancelar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As System.EventArgs) Handles btn_Ajuda.Click

        Try

            ' Help is sent as a key even though the KeyDown handler shown here has no branch for
            ' Cd_Ajuda.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As System.EventArgs) Handles btn_Informacao.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As System.EventArgs) Handles btn_Sair.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region " Declaração de Eventos do DataGridView "

    ''' <summary>
    ''' Double-clicking a grid row loads that record into the header through Localizar, keyed by the
    ''' row's CD_ID cell.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick

        Try

            ' Without rows, CurrentRow is Nothing and reading its cells would throw, so the
            ' handler returns first.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells.Item("CD_ID").Value
            ' The row index is stored in shared state alongside the code, so later code can return
            ' to the same grid row.
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Call Localizar()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region " Declaração dos Botões de Navegação dos Registros "

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As System.EventArgs) Handles btn_Historico_Alteracoes.Click

        ' The change-history search opens only when lbl_ID holds a number, that is, when a saved
        ' record is on screen. This handler has no Try, so errors from Centra_Pesquisa are not
        ' routed to Trata_Erros.
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If

    End Sub

#End Region

#Region " Controles de Entrada de Dados "

#Region " CLIENTE "

    Private Sub txt_Cliente_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Cliente.GotFocus

        Call ComFocus(Me, txt_Cliente, "Código do Cliente.", 1)

    End Sub
    Private Sub txt_Cliente_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Cliente.LostFocus

        Call SemFocus(Me, txt_Cliente, 1)

    End Sub
    Private Sub txt_Cliente_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cliente.KeyPress

        ' Letras filters each typed character. The True argument is passed on as given.
        e.KeyChar = Letras(e.KeyChar, True)

    End Sub
    Private Sub txt_Cliente_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Cliente.KeyDown

        Try

            ' The lookup key in the client field acts like clicking the search button next to it.
            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_Cliente_Click(sender, e)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Cliente_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Cliente.Validating

        Try

            ' An empty field gets an error icon but e.Cancel stays False, so focus may leave. The
            ' icon is then what blocks closing through Verifica_ErrorProvider.
            If (txt_Cliente.Text = "") Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                lbl_Cliente.Text = ""

            ElseIf (txt_Cliente.Text = txt_DescCampo) Then

            ElseIf IsNumeric(txt_Cliente.Text) Then

                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cliente."
                Application.DoEvents()

                ' The typed value matches either the entity code or the cleaned CPF/CNPJ, and only
                ' active entities count. For example, typing 123 builds "(X_ATIVO = 1) AND
                ' (CD_ENTIDADE = 123 OR DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = '123')".
                Dim condicao As String = "(X_ATIVO = 1) AND (CD_ENTIDADE = " & txt_Cliente.Text & " OR DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = '" & txt_Cliente.Text & "')"

                If Codigo_Usuario_Vendedor > 0 Then
                    ' The text from Verifica_Vendedores_Entidade is appended right after the
                    ' closing parenthesis, so it must start with its own SQL connector. It applies
                    ' only when the logged-in user is linked to a salesperson.
                    condicao = condicao & Verifica_Vendedores_Entidade()
                End If

                Dim Tb_Fornecedor As New ADODB.Recordset
                Dim Sql As String
                With Tb_Fornecedor
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount an exact count, which the zero test
                    ' below relies on. Server-side forward-only cursors can report -1.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES" & _
                          " WHERE " & condicao

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Tb_Fornecedor, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling validation keeps focus in the field until a code that exists
                        ' is entered or the field is cleared.
                        e.Cancel = True
                    Else
                        ' The field is rewritten with CD_ENTIDADE, so a document number typed in
                        ' becomes the entity code. If several rows match, the first one returned
                        ' is used.
                        txt_Cliente.Text = .Fields.Item("CD_ENTIDADE").Value
                        lbl_Cliente.Text = .Fields.Item("DS_ENTIDADE").Value
                        ' Passing an empty message clears any earlier error icon on this field.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' Closing the recordset and dropping the reference after each lookup keeps one
                    ' recordset per validation, with nothing held across events.
                    .Close()
                End With
                Tb_Fornecedor = Nothing

            ElseIf txt_Cliente.Text <> "" Then

                ' Non-numeric text opens the entity search. Unlike the button handler, this path
                ' sets frm_Nome only, not frm_Chamou.
                frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor", False, False)

                ' The search is expected to write a code back into txt_Cliente. If the text is
                ' still not numeric afterwards, both field and label are cleared and flagged.
                If Not IsNumeric(txt_Cliente.Text) Then

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    txt_Cliente.Text = ""
                    lbl_Cliente.Text = ""

                End If

            Else

                lbl_Cliente.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Cliente_Click(sender As Object, e As System.EventArgs) Handles btn_Cliente.Click

        Try

            frm_Nome = Me.Name
            frm_Chamou = Me.Name

            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region " Carteira "

    Private Sub txt_Carteira_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Carteira.GotFocus

        Call ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)

    End Sub
    Private Sub txt_Carteira_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Carteira.LostFocus

        Call SemFocus(Me, txt_Carteira, 1)

    End Sub
    Private Sub txt_Carteira_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress

        ' The character is turned into its code for Numeros, and the result is turned back into a
        ' character. So Numeros decides what ends up in the field.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_Carteira_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_Carteira_Click(sender, e)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Carteira_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating

        Try

            ' The Carteira checks mirror the client ones: empty and unknown codes raise the same
            ' kind of error, and only an unknown code cancels validation.
            If (txt_Carteira.Text = "") Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                lbl_Carteira.Text = ""

            ElseIf (txt_Carteira.Text = txt_DescCampo) Then

            ElseIf IsNumeric(txt_Carteira.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()

                Dim Tb_FrPagto As New ADODB.Recordset
                Dim Sql As String
                With Tb_FrPagto
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Unlike the client lookup, only the wallet code is matched, and only active
                    ' wallets count. The description is read but the typed code is kept.
                    Sql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_ATIVO = 1)"

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Tb_FrPagto, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else

                        lbl_Carteira.Text = .Fields.Item("DS_CARTEIRA").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)

                    End If
                    .Close()
                End With
                Tb_FrPagto = Nothing

            Else

                ' Non-numeric wallet text does not open a search, unlike the client field. It only
                ' clears the label and flags the field.
                lbl_Carteira.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Carteira_Click(sender As Object, e As System.EventArgs) Handles btn_Carteira.Click

        Try

            ' The "_Carteira" suffix sets this lookup apart from the client lookup, which sets
            ' frm_Nome to the plain form name. The shared search form can use it to tell which
            ' field to fill.
            frm_Nome = Me.Name & "_Carteira"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region " FORMA DE PAGAMENTO "

    Private Sub txt_FrPagto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_FrPagto.GotFocus

        Call ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)

    End Sub
    Private Sub txt_FrPagto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_FrPagto.LostFocus

        Call SemFocus(Me, txt_FrPagto, 1)

    End Sub
    Private Sub txt_FrPagto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress

        ' The payment-method field uses the same Numeros filter as the wallet field.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_FrPagto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown

        Try

            ' Pressing the lookup key here hands over to btn_FrPagto_Click, passing the key event
            ' as its EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_FrPagto_Click(sender, e)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#End Region

End Class
