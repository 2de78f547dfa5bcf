' Edits the order-configuration record for the current company and branch through a
' keyboard-driven toolbar. Each toolbar button's click sends the shortcut key for its action with
' SendKeys, and the form's KeyDown handler maps those key codes to Novo, Gravar, Localizar,
' Relatorio, Alterar, Excluir, Cancelar and Close, so mouse and keyboard follow one path. Load
' builds the order service, reads the user's permissions into TbPermissoes and binds
' TbConfiguracao_Pedidos to CnBanco. Shown then loads the existing configuration for
' Codigo_Empresa and Codigo_Filial, or pre-fills company and branch for a new one. Throughout, a
' disabled btn_Editar is treated as a record with pending changes, and the save prompts only
' appear in that state.
Imports ADODB
Imports Ninject
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios.Faturamento

Partial Public Class frm_Pedidos_Configuracoes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Comando 0 is the user-initiated path: it returns silently when btn_Novo is disabled and
    ''' offers to save when btn_Editar is disabled. Comando 2 instead closes the open configuration
    ''' recordset before resetting. Any other value skips both checks and goes straight to the reset
    ''' steps.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            ' DoEvents lets the status bar repaint with the waiting message before the reset work
            ' runs.
            Application.DoEvents()
            If Comando = 0 Then
                If Not btn_Novo.Enabled Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                ' ADO State 1 means the recordset is open; calling Close on a closed recordset
                ' raises an ADO error, hence the check.
                If TbConfiguracao_Pedidos.State = 1 Then
                    TbConfiguracao_Pedidos.Close()
                End If
            End If
            Type_Cast(Me)

            Controla_Botoes(1)

            ' Only the exact value 1 enables the four warehouse controls; any other value disables
            ' all of them.
            If X_Controle_por_Almoxarifado = 1 Then
                txt_Almoxarifado.Enabled = True
                lbl_Almoxarifado.Enabled = True
                btn_Almoxarifado.Enabled = True
                lkb_Almoxarifado.Enabled = True
            Else
                txt_Almoxarifado.Enabled = False
                lbl_Almoxarifado.Enabled = False
                btn_Almoxarifado.Enabled = False
                lkb_Almoxarifado.Enabled = False
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Errors are reported with the message and the running method's name and are not
            ' rethrown, so the caller carries on after a failure here.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Both recordsets are closed only if open, then the references are dropped and the form is
    ''' handed to Libera_Form.
    ''' </summary>
    Private Sub frm_Pedidos_Configuracoes_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbConfiguracao_Pedidos.State = 1 Then TbConfiguracao_Pedidos.Close()
            TbConfiguracao_Pedidos = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    Private Sub frm_Pedidos_Configuracoes_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The save prompt and the ErrorProvider check run only for users with X_Alterar
            ' permission; without it the form closes with no prompt.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' DefaultButton3 makes Cancel the default answer, so pressing Enter keeps the
                    ' form open rather than saving or discarding.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' On No, the form is disposed here only when the close comes from the
                            ' MDI parent closing.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Dispose()
                            End If
                    End Select
                End If
                ' After Yes or No the close is still cancelled if Verifica_ErrorProvider reports
                ' errors on this form, for example fields left flagged after Gravar. Cancel never
                ' reaches this line because it exits first.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    Private Sub frm_Pedidos_Configuracoes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Every shortcut branch requires e.Shift = 0, so the same key with Shift held does
            ' nothing here. The keys are the configurable Cd_* codes, and each branch exits after
            ' handling so only one action runs per key.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Novo(0)
                If txt_Empresa.Enabled = True Then
                    txt_Empresa.Focus()
                End If
                Exit Sub
            End If
            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
                Exit Sub
            End If
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        ' On search while editing, the save prompt appears only when
                        ' Verifica_Localizar returns True for lbl_Cod.Text against
                        ' CD_CONFIGURACAO. DefaultButton2 makes No the default, and No clears the
                        ' error icons.
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_CONFIGURACOES_PEDIDOS", "CD_CONFIGURACAO", 0) = True Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' If any field is still flagged, the search is abandoned, so an invalid record
                ' can't be swapped out.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                    Exit Sub
                End If
                ' frm_Nome tells the search form which form called it; Localizar runs after
                ' Centra_Pesquisa returns to load the chosen code.
                frm_Nome = Me.Name
                Centra_Pesquisa(frm_PesqPedidos_Configuracoes, "frm_Pedidos_Configuracoes", False, False)
                Call Localizar()
                Exit Sub
            End If
            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio()
                Exit Sub
            End If
            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()
                Exit Sub
            End If
            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()
                Exit Sub
            End If
            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_Empresa.Enabled = True Then
                    txt_Empresa.Focus()
                End If
                Cancelar()
                Exit Sub
            End If
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Shows table information for the configuration table and its select object.
                Informacao_Tabelas(Me, "TBL_CONFIGURACOES_PEDIDOS", "SEL_CONFIGURACOES_PEDIDOS")
                Exit Sub
            End If
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                ' Close triggers FormClosing, so the save prompt and error check above still
                ' apply.
                Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    Private Sub frm_Pedidos_Configuracoes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press reaching the form is passed to Enter_Tab.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    Private Sub frm_Pedidos_Configuracoes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The order service is built from the repository singleton and a BancoContexto
            ' resolved from the Ninject kernel, before any permission or data access.
            _pedidoServico =
                    New PedidoServico(RepositorioBaseEmpresarial.ObterInstancia,
                                          IoC.Kernel.Get(Of BD.BancoContexto)())

            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()

            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)
            TbConfiguracao_Pedidos.ActiveConnection = CnBanco
            ' CursorLocation 3 is ADO's client-side cursor, which gives an accurate RecordCount
            ' for the recordset.
            TbConfiguracao_Pedidos.CursorLocation = 3

            ' The X_VALIDAR_CLIENTES_FILIAL flag from the system default configuration is read
            ' once at load into validarFiliaisCarteiraPagamento.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

            ' Novo(0) puts the form in new-record state before ValidarCamposTipoIntegracao adjusts
            ' the integration fields; Shown may then replace this with a stored record.
            Novo(0)
            ValidarCamposTipoIntegracao()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' SelectedIndex 0 is the off state: the interval text is cleared and disabled, the routines
    ''' panel is hidden and all eight routine boxes are unchecked. Any other index enables and
    ''' checks all eight, overwriting earlier choices; moving from index 2 to 1 rechecks boxes the
    ''' user had unchecked.
    ''' </summary>
    Private Sub ValidarMenuIntegracaoAutomatizadaMobile()
        Dim habilita = True
        If Me.cmbIntegracaoAutomatizada.SelectedIndex = 0 Then
            Me.cmbIntegracaoAutomatizadaTempo.Text = String.Empty
            habilita = False
        End If
        Me.cmbIntegracaoAutomatizadaTempo.Enabled = habilita
        Me.pnlRotinasIntegracaoAutomatizadaMercos.Visible = habilita
        Me.cbIntegrarProdutosMercos.Checked = habilita
        Me.cbIntegrarPromocoesMercos.Checked = habilita
        Me.cbImportarClientesMercos.Checked = habilita
        Me.cbExportarClientesMercos.Checked = habilita
        Me.cbIntegrarFinanceiroMercos.Checked = habilita
        Me.cbIntegrarEstoqueMercos.Checked = habilita
        Me.cbIntegrarPedidosMercos.Checked = habilita
        Me.cbIntegrarNotasFiscaisMercos.Checked = habilita
    End Sub


    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            ' Busca_Descricao_Tecla gives the key name for Cd_Novo, wrapped in braces as SendKeys
            ' expects, so the KeyDown handler performs the action.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set only on this button path; pressing the search key directly leaves
            ' it unchanged.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub

    Private Sub frm_Pedidos_Configuracoes_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' When opened with frm_Nome "CHAMOU_CADASTRO" and a positive Codigo_Pesquisado, that
            ' record is loaded directly and the company/branch lookup is skipped.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If
            End Select
            frm_Principal.st_Status.Text = "Aguarde... Verificando se já Existe Configuração."
            Application.DoEvents()

            ' With company 1 and branch 3, one or more rows makes Codigo_Pesquisado the
            ' CD_CONFIGURACAO found and loads it; zero rows fills the fields with 1 and 3 and
            ' looks up their descriptions.
            If Busca_Count("TBL_CONFIGURACOES_PEDIDOS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial) > 0 Then
                Codigo_Pesquisado = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CONFIGURACAO", "TBL_CONFIGURACOES_PEDIDOS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
                Call Localizar()
            Else
                txt_Empresa.Text = Codigo_Empresa
                txt_Filial.Text = Codigo_Filial

                ' IsNumeric guards keep non-numeric text out of the WHERE clauses built for the
                ' description lookups.
                If IsNumeric(txt_Empresa.Text) Then
                    lbl_Empresa.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_EMPRESA", "TBL_EMPRESAS", "CD_EMPRESA = " & txt_Empresa.Text, "", "")
                End If
                If IsNumeric(txt_Filial.Text) Then
                    lbl_Filial.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & txt_Filial.Text, "", "")
                End If

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub

    Private Sub txt_Empresa_GotFocus(sender As Object, e As EventArgs) Handles txt_Empresa.GotFocus
        ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)
    End Sub
    Private Sub txt_Empresa_LostFocus(sender As Object, e As EventArgs) Handles txt_Empresa.LostFocus
        SemFocus(Me, txt_Empresa, 1)
    End Sub
    Private Sub txt_Empresa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Empresa.KeyPress
        ' Each typed character is passed through Numeros by its code and replaced by the code
        ' returned.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Empresa_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Empresa.KeyDown
        Try
            ' The search key Cd_Campo_Pesq opens the company lookup as if its button were clicked.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Empresa_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    Private Sub txt_Empresa_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating
        Try
            Dim Mens As String
            ' Text equal to txt_DescCampo skips validation entirely.
            If txt_Empresa.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Empresa.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."

                Application.DoEvents()
                Dim TbEmpresa As New Recordset
                ' Tb and TbEmpresa refer to the same recordset object; both references are cleared
                ' at the end.
                Dim Tb As Recordset = TbEmpresa
                Tb.ActiveConnection = CnBanco
                Tb.CursorLocation = 3
                Mens = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & txt_Empresa.Text
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbEmpresa, Mens)
                Mens = ""
                ' No matching company flags the field and sets e.Cancel, keeping focus in the box;
                ' a match fills the label and clears the icon by passing an empty message.
                If Tb.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Empresa.Text = Tb.Fields("DS_EMPRESA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
                Tb.Close()
                TbEmpresa = Nothing
                Tb = Nothing

            Else
                ' Empty or non-numeric text clears the label and flags the field, but e.Cancel
                ' stays False, so focus may still move on.
                lbl_Empresa.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    Private Sub btn_Empresa_Click(sender As Object, e As EventArgs) Handles btn_Empresa.Click
        Try
            ' frm_Nome is set so the company search form knows which form to return its choice to.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub

    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus
        Try
            Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus
        Try
            Call SemFocus(Me, txt_Filial, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' Same digit filter as the company box: each character is replaced by the code Numeros
        ' returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' The search key opens the branch lookup through btn_Filial_Click, mirroring the
            ' company field.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Filial_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub


End Class
