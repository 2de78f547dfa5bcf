' Drives a Windows Forms screen that edits the billing-note configuration row for the current
' company and branch, held in the ADODB recordset TbConfiguracaoFaturamento over the shared
' connection CnBanco. Load builds the search service, sets the tab order, loads user permissions
' and sets up the recordset, then calls Novo(0). Shown then finds the row for the current company
' and branch, inserting a default one if none exists, and calls Localizar with its key in
' Codigo_Pesquisado. Each toolbar button sends its configured shortcut key through SendKeys, so
' the form's KeyDown handler is the one dispatcher for save, edit, delete, print, cancel, table
' info and exit. Field handlers show hints on focus, filter keystrokes in code fields and check
' company and branch codes against their tables, reporting problems through
' frm_Principal.ErrorProvider, which FormClosing checks before the form may close.
Imports System.ComponentModel
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Partial Public Class frm_Notas_Faturamento_Configuracoes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets the form for a new record. Comando 0 is the interactive path: it may offer to save
    ''' pending edits first. Comando 2 closes the configuration recordset first. Any other value
    ''' skips both branches and only resets the controls and buttons.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            ' DoEvents lets the status bar repaint before the slower work below runs on the UI
            ' thread.
            Application.DoEvents()

            If Comando = 0 Then

                ' Leaving here, or through the Exit Sub after the save check, skips the "Pronto."
                ' line, so the status bar keeps the "Aguarde..." text.
                If btn_Novo.Enabled = False Then Exit Sub

                ' A disabled edit button is taken as meaning a record is being edited and is not
                ' yet saved. AndAlso makes sure the question is asked only in that state.
                If Not btn_Editar.Enabled AndAlso MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                    Gravar(0)
                    ' If saving left any error marks on the form, the reset is abandoned so the
                    ' user can correct the fields instead of losing them.
                    If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub

                End If

            End If

            If Comando = 2 Then

                ' With ADODB, a State of 1 means the recordset is open. Calling Close on a closed
                ' recordset raises an error, hence the check.
                If TbConfiguracaoFaturamento.State = 1 Then

                    TbConfiguracaoFaturamento.Close()

                End If

            End If

            Type_Cast(Me)
            Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."

        Catch erro As Exception

            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Releases both recordsets owned by the form once it has closed. Each is closed only if open
    ''' and then dropped, before Libera_Form is given the form.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Configuracoes_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            If TbConfiguracaoFaturamento.State = 1 Then TbConfiguracaoFaturamento.Close()
            TbConfiguracaoFaturamento = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch erro As Exception

            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Only users whose permission row allows changes (X_Alterar) are asked about unsaved edits or
    ''' held back by validation errors. Other users can always close the form.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Configuracoes_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then

                If Not btn_Editar.Enabled Then

                    Select Case MsgBox(Me.Text + " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)

                        Case MsgBoxResult.Cancel

                            ' Setting Cancel keeps the form open with the edit intact. Exit Sub
                            ' skips the error-mark check below.
                            e.Cancel = True
                            Exit Sub

                        Case MsgBoxResult.Yes

                            Gravar(0)

                        Case MsgBoxResult.No

                            ' Clearing the shared ErrorProvider removes marks left by the
                            ' discarded edit, so the check at the end does not block the close
                            ' over them.
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then

                                Me.Dispose()

                            End If

                    End Select

                End If

                ' Runs after every answer except Cancel. After Yes it keeps the form open when the
                ' save left error marks, for example a missing branch code.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch erro As Exception

            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Central command dispatcher: toolbar buttons send these same keys, so a click and a shortcut
    ''' take the same path. Each command fires only when Shift is not held. For KeyDown on the form
    ''' to see keys typed into its controls, the form's KeyPreview must be on.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Configuracoes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then ' SALVAR

                ' Handled stays False, so the key still reaches the focused control after the
                ' command runs.
                e.Handled = False
                Gravar(0)

            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then 'IMPRIMIR

                e.Handled = False
                Relatorio()

            ElseIf (e.KeyCode = Cd_Editar And e.Shift = 0) Then 'ALTERAR

                e.Handled = False
                Alterar()

            ElseIf (e.KeyCode = Cd_Excluir And e.Shift = 0) Then 'EXCLUIR

                e.Handled = False
                Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then 'CANCELAR

                e.Handled = False
                ' Focus moves to the first editable field before Cancelar runs, so focus does not
                ' rest on a control that cancelling may disable.
                If txt_Especie.Enabled Then txt_Especie.Focus()
                Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then 'INFO_TABELAS

                e.Handled = False
                ' Passes the table name and the view name of this screen to the shared
                ' table-information display.
                Informacao_Tabelas(Me, "TBL_NOTAS_FATURAMENTO_CONFIGURACOES", "SEL_NOTAS_FATURAMENTO_CONFIGURACOES")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then 'SAIR

                e.Handled = False
                Me.Close()

            End If

        Catch erro As Exception

            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Notas_Faturamento_Configuracoes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try

            ' Enter_Tab receives every key pressed on the form.
            Enter_Tab(Me, e)

        Catch erro As Exception

            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Notas_Faturamento_Configuracoes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            ' The repository context comes from the Ninject kernel. The service is created before
            ' anything else in Load, so later calls can use _faturamentoServicoBusca.
            _faturamentoServicoBusca = New FaturamentoServicoBusca(IoC.Kernel.Get(Of BancoContexto))

            Dim TabOrder = New nMivorio.TabOrder.TabOrderManager(Me)

            ' AcrossFirst orders tabbing along each row of controls before moving down to the next
            ' row.
            TabOrder.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            ' Permissions must be loaded into TbPermissoes here, because FormClosing reads its
            ' X_Alterar field and FormClosed closes it.
            Get_Permissao_Usuario(TbPermissoes, Me)

            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)

            Cria_TxtFoco(Me)

            ' The connection and a client-side cursor are set before any call opens the recordset.
            ' A client cursor lets RecordCount return the real row count.
            TbConfiguracaoFaturamento.ActiveConnection = CnBanco
            TbConfiguracaoFaturamento.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ' Runs last, after the recordset is set up, so the form starts in its new-record state
            ' before Shown loads the configuration.
            Novo(0)

        Catch erro As Exception

            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click

    End Sub

    ''' <summary>
    ''' This button and the other toolbar buttons below do not act directly. Each one sends its
    ''' shortcut key wrapped in braces, so a key described as F5 becomes "{F5}", and KeyDown then
    ''' carries out the command.
    ''' </summary>
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch erro As Exception

            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch erro As Exception

            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click

    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch erro As Exception

            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch erro As Exception

            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch erro As Exception

            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch erro As Exception

            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch erro As Exception

            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch erro As Exception

            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Makes sure a configuration row exists for the current company and branch, then loads it.
    ''' When another screen opened this form (frm_Nome is "CHAMOU_CADASTRO") with a key already in
    ''' Codigo_Pesquisado, that record is loaded at once and the lookup is skipped.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Configuracoes_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try

            Dim Comando As String

            Select Case frm_Nome

                Case "CHAMOU_CADASTRO"

                    If Codigo_Pesquisado > 0 Then

                        Localizar()
                        Exit Sub

                    End If

            End Select

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Configuração."
            Application.DoEvents()

            ' For company 1 and branch 2 the filter reads "CD_EMPRESA = 1 AND CD_FILIAL = 2". Any
            ' count above zero means a row exists and only its key is fetched.
            If Busca_Count("TBL_NOTAS_FATURAMENTO_CONFIGURACOES", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Variaveis.Codigo_Filial) > 0 Then

                frm_Principal.st_Status.Text = "Aguarde... Buscando Código de Configuração."
                Application.DoEvents()

                ' Codigo_Pesquisado is the key that Localizar loads. It has to be set before each
                ' Localizar call in this handler.
                Codigo_Pesquisado = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CONFIGURACAO", "TBL_NOTAS_FATURAMENTO_CONFIGURACOES", "CD_CONFIGURACAO > 0 AND CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Variaveis.Codigo_Filial, "", "")

                Localizar()

            Else

                frm_Principal.st_Status.Text = "Aguarde... Gravando Configuração Padrão."
                Application.DoEvents()

                ' Inserts a default row with the placeholder texts 'MARCA' and 'ESPECIE', the
                ' logged-in user as both creator and last updater, and both dates set by the
                ' server's GETDATE(). Its key comes from Busca_MaxItem on CD_CONFIGURACAO. The
                ' padding spaces inside the string do not change the SQL.
                Comando = "INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_CONFIGURACOES(" &
                    "    CD_CONFIGURACAO, " &
                    "                                                                     CD_EMPRESA, " &
                    "            CD_FILIAL, " &
                    "         DS_MARCA, " &
                    "DS_ESPECIE, " &
                    "   CD_USUARIO, " &
                    "           CD_USUARIOAT, " &
                    "      DT_CADASTRO, " &
                    "DT_ATUALIZACAO)" &
                    "VALUES                                             (" & Busca_MaxItem("CD_CONFIGURACAO", "TBL_NOTAS_FATURAMENTO_CONFIGURACOES", "") & ", " &
                    Codigo_Empresa & ", " &
                Codigo_Filial & ", " &
                "'MARCA', " &
                " 'ESPECIE', " &
                Codigo_Usuario & "," &
                Codigo_Usuario & ", GETDATE(),   GETDATE())"

                ' The insert runs straight on the shared connection. The new key is then read back
                ' by company and branch, not taken from the insert.
                CnBanco.Execute(Comando)

                frm_Principal.st_Status.Text = "Aguarde... Buscando Código de Configuração."
                Application.DoEvents()

                Codigo_Pesquisado = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CONFIGURACAO", "TBL_NOTAS_FATURAMENTO_CONFIGURACOES", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Variaveis.Codigo_Filial, "", "")

                Localizar()

            End If

        Catch erro As Exception

            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Change history is offered only when lbl_Cod holds a number, that is, when a saved record is
    ''' shown. frm_Nome records this form as the caller of the search form.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click


        If IsNumeric(lbl_Cod.Text) Then

            frm_Nome = Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)

        End If

    End Sub

    Private Sub txt_Especie_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Especie.GotFocus

        ' Especie and Marca pass 0 as the last argument to ComFocus, while the code fields below
        ' pass 1.
        ComFocus(Me, txt_Especie, "Espécie do Documento.", 0)

    End Sub

    Private Sub txt_Especie_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Especie.LostFocus

        SemFocus(Me, txt_Especie, 1)

    End Sub

    Private Sub txt_Marca_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Marca.GotFocus

        ComFocus(Me, txt_Marca, "Informe a Marca.", 0)

    End Sub

    Private Sub txt_Marca_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Marca.LostFocus

        SemFocus(Me, txt_Marca, 1)

    End Sub

    Private Sub txt_Empresa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.GotFocus

        ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)

    End Sub

    Private Sub txt_Empresa_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.LostFocus

        SemFocus(Me, txt_Empresa, 1)

    End Sub

    Private Sub txt_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Empresa.KeyPress

        ' Each keystroke goes through Numeros as a character code, for example '7' as 55, and is
        ' replaced by the character whose code Numeros returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Empresa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Empresa.KeyDown

        Try

            ' The configured search key opens the company search, just as clicking the button
            ' beside the field does.
            If e.KeyCode = Cd_Campo_Pesq Then

                btn_Empresa_Click(sender, e)

            End If

        Catch erro As Exception

            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Checks the typed company code against TBL_EMPRESAS and shows its name in lbl_Empresa.
    ''' </summary>
    Private Sub txt_Empresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating

        Try

            ' When the text equals txt_DescCampo, no lookup or error marking takes place.
            If txt_Empresa.Text = txt_DescCampo Then Exit Sub

            Dim codigoEmpresa As Long
            ' TryParse turns down empty or non-numeric text, which goes to the Else branch. The
            ' code is put into the query only after it has parsed as a Long.
            If Long.TryParse(txt_Empresa.Text, codigoEmpresa) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                Application.DoEvents()

                Dim TbRecordset As New ADODB.Recordset
                Dim Comando As String

                With TbRecordset

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' For the text "12" the query ends with "WHERE CD_EMPRESA = 12".
                    Comando = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & codigoEmpresa

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbRecordset, Comando)

                    Comando = String.Empty

                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        ' Cancelling the Validating event keeps focus in the field until a code
                        ' that exists is entered.
                        e.Cancel = True

                    Else

                        lbl_Empresa.Text = .Fields("DS_EMPRESA").Value

                        ' An empty message removes any earlier error mark from this field.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                    TbRecordset = Nothing

                End With

            Else

                ' An empty or non-numeric code clears the name and marks the field, but does not
                ' cancel validation, so focus can still leave. The mark is caught later by
                ' Verifica_ErrorProvider.
                lbl_Empresa.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

        Catch erro As Exception

            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Empresa_Click(sender As Object, e As EventArgs) Handles btn_Empresa.Click

        Try

            frm_Nome = Name
            Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)

        Catch erro As Exception

            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus

        ComFocus(Me, txt_Filial, "Código da Filial.", 1)

    End Sub

    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus

        SemFocus(Me, txt_Filial, 1)

    End Sub

    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then

                btn_Filial_Click(sender, e)

            End If

        Catch erro As Exception

            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Checks the branch code against TBL_EMPRESAS_FILIAIS for the company typed on the form. Empty
    ''' text is marked as required before the txt_DescCampo check and the parse.
    ''' </summary>
    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating

        Try

            If txt_Filial.Text = "" Then

                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                lbl_Filial.Text = ""
                Exit Sub

            ElseIf txt_Filial.Text = txt_DescCampo Then

                Exit Sub

            End If

            Dim codigoFilial As Long
            If Long.TryParse(txt_Filial.Text, codigoFilial) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim TbRecordset As New ADODB.Recordset
                Dim Comando As String

                With TbRecordset

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The branch is looked up under the company code typed in txt_Empresa.
                    Comando = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & codigoFilial & " AND CD_EMPRESA = " & Val(txt_Empresa.Text)

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbRecordset, Comando)

                    Comando = String.Empty

                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        ' As with the company code, a branch that is not found keeps focus in the
                        ' field.
                        e.Cancel = True

                    Else

                        lbl_Filial.Text = .Fields("DS_FILIAL").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                    TbRecordset = Nothing

                End With

            Else

                ' Reached only for text that is not empty and does not parse, such as letters. The
                ' field is marked but focus may still leave.
                lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

        Catch erro As Exception

            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click

        Try

            frm_Nome = Name
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        Catch erro As Exception

            Trata_Erros(erro.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Serie_Padrao_NF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Serie_Padrao_NF.GotFocus

        ComFocus(Me, txt_Serie_Padrao_NF, "Código Série Padrão NF.", 1)

    End Sub

    Private Sub txt_Serie_Padrao_NF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Serie_Padrao_NF.LostFocus

        SemFocus(Me, txt_Serie_Padrao_NF, 1)

    End Sub

    Private Sub txt_Serie_Padrao_NF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Serie_Padrao_NF.KeyPress

        ' The series code field uses the same keystroke filter as the company and branch fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

End Class
