' Drives the form that edits the payroll-import configuration for one company and branch. Function
' keys pressed on the form are dispatched in KeyDown to the shared record actions: new, save,
' search, print, edit, delete, cancel, table info and exit. The toolbar buttons only send those
' same keys through SendKeys, so both paths meet in one dispatcher. Load reads the user's
' permissions into TbPermissoes, prepares the form, reads a system-wide flag and starts a blank
' record; Shown then loads a record passed in through Codigo_Pesquisado, loads the configuration
' that already exists for the session's Codigo_Empresa and Codigo_Filial, or prefills those two
' codes. The company, branch, wallet and payment-method fields share one pattern: focus hints, a
' keystroke filter, a lookup key and a Validating handler that reports problems through
' frm_Principal.ErrorProvider, whose errors Verifica_ErrorProvider checks before a search may run.
Imports ADODB
Imports System.ComponentModel

Partial Public Class frm_Filial_Configuracoes_Importar_Folha_Pagamento
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Every branch requires e.Shift = 0, so the same key pressed with Shift matches no branch and
    ''' does nothing here. The Variaveis codes are tested in order and at most one branch runs per
    ''' key. Each branch leaves e.Handled False, so the key still goes on to the focused control
    ''' after the action.
    ''' </summary>
    Private Sub frm_Configuracoes_Importar_Folha_Pagamento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                ' Novo(0) resets the form to a new record; focus is moved to ed_Empresa only if
                ' that field is still enabled after Novo.
                Novo(0)
                If ed_Empresa.Enabled = True Then
                    ed_Empresa.Focus()
                End If
            ElseIf e.KeyCode = Variaveis.Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                ' Gravar(0) is the same call the search branch uses when the user agrees to save
                ' pending changes.
                Gravar(0)
            ElseIf e.KeyCode = Variaveis.Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                'Verifica se tem permissão de alterar
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    'Verifica se está sendo adicionado ou alterado algum registro
                    If btn_Editar.Enabled = False Then
                        ' The save prompt appears only when the user holds X_ALTERAR, an add or
                        ' edit is in progress (btn_Editar disabled) and Verifica_Localizar returns
                        ' True for the code in lbl_Cod. Pending changes can then be saved before
                        ' the search replaces them. Answering No clears every error icon, so the
                        ' Verifica_ErrorProvider check below cannot block the search on leftover
                        ' field errors.
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_CONFIGURACOES_IMPORTAR_FOLHA_PAGAMENTO", "CD_CONFIGURACAO", 0) = True Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                'Se tiver erro para de executar a rotina
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                ' Reached only when no error icon remains, for example after the No answer cleared
                ' them. frm_Nome gets the bare form name before the shared search form opens, and
                ' Localizar is called right after Centra_Pesquisa.
                frm_Nome = MyBase.Name
                Centra_Pesquisa(frm_PesqPadrao, "frm_Configuracoes_Importar_Folha_Pagamento", False, False)
                Localizar()
            ElseIf e.KeyCode = Variaveis.Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                ' Print, edit and delete each hand off to a single routine with no extra checks in
                ' this dispatcher.
                Relatorio()
            ElseIf e.KeyCode = Variaveis.Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()
            ElseIf e.KeyCode = Variaveis.Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()
            ElseIf e.KeyCode = Variaveis.Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If ed_Empresa.Enabled = True Then
                    ed_Empresa.Focus()
                End If
                ' Here focus moves to ed_Empresa before Cancelar runs, while in the Novo branch
                ' focus is set after the call.
                Cancelar()
            ElseIf e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_CONFIGURACOES_IMPORTAR_FOLHA_PAGAMENTO", "SEL_CONFIGURACOES_IMPORTAR_FOLHA_PAGAMENTO")
            ElseIf e.KeyCode = Variaveis.Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            ' Every handler with a Try in this file reports failures the same way. The exception
            ' message, the running method's name (found by reflection) and the form name go to
            ' Trata_Erros, so the exception does not escape the event.
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub frm_Configuracoes_Importar_Folha_Pagamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every character that reaches the form's KeyPress is passed to Enter_Tab together
            ' with the form.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Configuracoes_Importar_Folha_Pagamento_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Permissions are loaded before anything else because the search branch of KeyDown
            ' reads X_ALTERAR from TbPermissoes.
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, Me.bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)

            Cria_TxtFoco(Me)
            ' This recordset gets a client-side cursor, like every lookup in this file. With ADO a
            ' client cursor gives a real RecordCount, which the Validating handlers depend on when
            ' they test RecordCount = 0.
            TbConfiguracao_Pedidos.ActiveConnection = CnBanco
            TbConfiguracao_Pedidos.CursorLocation = CursorLocationEnum.adUseClient

            ' The system-wide X_VALIDAR_CLIENTES_FILIAL flag is read once here into
            ' validarFiliaisCarteiraPagamento; no handler in this file reads it again.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

            ' Load ends with a blank record; Shown, which fires after Load, may then replace it
            ' with an existing configuration.
            Novo(0)

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' Each toolbar button only sends the key that Busca_Descricao_Tecla names for its
            ' action, wrapped in braces as SendKeys expects for named keys. The work is then done
            ' by the KeyDown dispatch, so a button and its shortcut run the same code.
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set only on this button path, before the key is sent; pressing the
            ' search key directly does not set it.
            frm_Chamou = MyBase.Name
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Configuracoes_Importar_Folha_Pagamento_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' A caller that set frm_Nome to CHAMOU_CADASTRO with a positive Codigo_Pesquisado gets
            ' that record loaded directly. A zero or negative code falls through to the per-branch
            ' check below.
            If frm_Nome = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then
                Localizar()
            Else
                frm_Principal.st_Status.Text = "Aguarde... Verificando se já Existe Configuração."
                ' DoEvents lets the status bar repaint before the database calls below hold the UI
                ' thread.
                System.Windows.Forms.Application.DoEvents()

                ' The filter is built from the session codes; with Codigo_Empresa 1 and
                ' Codigo_Filial 2 it reads CD_EMPRESA = 1 AND CD_FILIAL = 2. When the count is
                ' above zero, Busca_Campo_Tabela reads a CD_CONFIGURACAO with the same filter into
                ' Codigo_Pesquisado for Localizar.
                If Busca_Count("TBL_CONFIGURACOES_IMPORTAR_FOLHA_PAGAMENTO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial) > 0 Then
                    Codigo_Pesquisado = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CONFIGURACAO", "TBL_CONFIGURACOES_IMPORTAR_FOLHA_PAGAMENTO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
                    Localizar()
                Else
                    ' With no configuration yet, the blank record from Novo stays, and only the
                    ' session's company and branch codes and their names are filled in.
                    ed_Empresa.Text = Codigo_Empresa
                    ed_Filial.Text = Codigo_Filial
                    ' Each description lookup runs only when the code is numeric, since the code
                    ' is concatenated into the filter. The branch lookup also filters on
                    ' Codigo_Empresa.
                    If IsNumeric(ed_Empresa.Text) Then
                        lbl_Empresa.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_EMPRESA", "TBL_EMPRESAS", "CD_EMPRESA = " & ed_Empresa.Text, "", "")
                    End If

                    If IsNumeric(ed_Filial.Text) Then
                        lbl_Filial.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & ed_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
                    End If
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    '=====================     Botão Empresa     ======================================================
    Private Sub txt_Empresa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Empresa.GotFocus
        ' ComFocus receives the hint text for this field and is paired with SemFocus on LostFocus;
        ' both get the same trailing 1.
        ComFocus(Me, ed_Empresa, "Código da Empresa.", 1)
    End Sub

    Private Sub txt_Empresa_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Empresa.LostFocus
        SemFocus(Me, ed_Empresa, 1)
    End Sub

    Private Sub txt_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Empresa.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for it, so
        ' Numeros alone decides what this field accepts. The branch, wallet and payment-method
        ' fields use the same filter.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Empresa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ed_Empresa.KeyDown
        Try
            ' The Cd_Campo_Pesq key opens the same company lookup as btn_Empresa, passing the
            ' KeyEventArgs on as the click's EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Empresa_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Empresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_Empresa.Validating
        Try
            Dim Tb As Recordset
            Dim Sql As String

            ' When the text equals txt_DescCampo, validation stops at once and the label and error
            ' icon stay as they were.
            If ed_Empresa.Text = txt_DescCampo Then
                Exit Sub
            End If
            ' Empty or non-numeric text never reaches the database; it fails IsNumeric and takes
            ' the Else branch.
            If IsNumeric(ed_Empresa.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                System.Windows.Forms.Application.DoEvents()

                Tb = New Recordset
                With Tb
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Sql = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & ed_Empresa.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb, Sql)
                    Sql = String.Empty
                    ' When no company matches, the error icon is set and validation is cancelled,
                    ' so focus stays in the field. A match shows DS_EMPRESA and clears the icon by
                    ' passing an empty message.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "Nenhuma Empresa com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is closed on both outcomes before the reference is dropped.
                    .Close()
                    Tb = Nothing
                End With
            Else
                ' Unlike a failed lookup, a missing or non-numeric code sets the error without
                ' e.Cancel, so focus may leave. The icon stays, and Verifica_ErrorProvider stops a
                ' later search until it is cleared.
                lbl_Empresa.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Empresa_Click(sender As Object, e As EventArgs) Handles btn_Empresa.Click
        Try
            ' frm_Nome is set to this form's name before frm_PesqEmpresa opens, as the branch
            ' lookup does too.
            frm_Nome = MyBase.Name
            Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    '=====================     Botão Filial     ======================================================
    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Filial.GotFocus
        ComFocus(Me, ed_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Filial.LostFocus
        SemFocus(Me, ed_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Filial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ed_Filial.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Filial_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_Filial.Validating
        Try
            Dim Tb As Recordset
            Dim Sql As String
            ' An empty branch code is flagged before anything else, and validation ends without
            ' cancelling, leaving lbl_Filial as it was.
            If ed_Filial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            If ed_Filial.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(ed_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                System.Windows.Forms.Application.DoEvents()

                Tb = New Recordset
                With Tb
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' The branch must belong to the session's Codigo_Empresa, not to the code
                    ' typed in ed_Empresa. With Codigo_Empresa 1 and branch 3 typed, the query
                    ' filters CD_FILIAL = 3 AND CD_EMPRESA = 1.
                    Sql = "SELECT DS_FILIAL " &
                                "FROM DBO.TBL_EMPRESAS_FILIAIS " &
                                "WHERE CD_FILIAL = " & ed_Filial.Text &
                                  " AND CD_EMPRESA = " & Codigo_Empresa
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb, Sql)
                    Sql = String.Empty
                    ' The outcomes follow the company check: no row cancels validation with an
                    ' error, and a match shows DS_FILIAL and clears the icon.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Tb = Nothing
                End With
            Else
                ' A non-numeric branch code clears the shown name and sets the required-field
                ' error without cancelling validation.
                lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        Try
            frm_Nome = MyBase.Name
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    '=====================     Botão Carteira     ======================================================

    Private Sub txt_Carteira_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.GotFocus
        ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.LostFocus
        SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Carteira_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Carteira_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Try
            ' An empty wallet code sets the required-field error and also clears the shown name,
            ' unlike the empty-branch case, and does not cancel validation.
            If txt_Carteira.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Carteira.Text = ""
                Exit Sub
            End If
            If txt_Carteira.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Carteira.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                System.Windows.Forms.Application.DoEvents()
                Dim Tb As New Recordset
                With Tb
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' The wallet is looked up by its code alone, with no company or branch filter.
                    Dim Sql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb, Sql)
                    Sql = String.Empty
                    ' When no wallet matches, validation is cancelled so focus stays; a match
                    ' fills lbl_Carteira and clears the icon.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Tb = Nothing
                End With
            Else
                lbl_Carteira.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Carteira_Click(sender As Object, e As EventArgs) Handles btn_Carteira.Click
        ' The _Carteira suffix makes frm_Nome different from the bare form name set for the record
        ' search, although both searches open frm_PesqPadrao.
        frm_Nome = MyBase.Name & "_Carteira"
        Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
    End Sub


    '=====================     Botão frPagto     ======================================================
    Private Sub txt_FrPagto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.GotFocus
        ' The payment-method field uses the same ComFocus and SemFocus pairing as the other code
        ' fields.
        ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.LostFocus
        SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        ' Keystrokes pass through the same Numeros filter as the company, branch and wallet
        ' fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub


End Class
