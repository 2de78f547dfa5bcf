' Runs the header and filter fields of a reconciliation form. It formats six value labels, maps
' shortcut keys to search, print, table information and close, and on load decides from
' access-table counts whether account control applies. Company, branch and entity codes are
' checked against their tables, with the description shown in a label and an error icon on the
' field. The Print, Search and Exit buttons replay their shortcut key with SendKeys, so each
' action runs only in the form's KeyDown handler. The shared status bar on frm_Principal is
' updated around slow steps, and the global frm_Nome is set before any search form opens.
Imports System.Reflection

Partial Public Class frm_Financeiro_Conciliacao
    Inherits System.Windows.Forms.Form

#Region "Formata Tela"
    ''' <summary>
    ''' Forces every non-numeric value label to 0 first, so the "Standard" formatting below always
    ''' receives a number. Under en-US settings, a label holding 1234.5 becomes 1,234.50, and an
    ''' empty label becomes 0.00.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            ' DoEvents lets the status bar repaint with the waiting message before the labels are
            ' processed.
            Application.DoEvents()

            If Not IsNumeric(lbl_VlConciliado.Text) = True Then
                ' Assigning the integer 0 to Text stores the string "0", which Format then turns
                ' into the culture's zero with two decimals.
                lbl_VlConciliado.Text = 0
            End If

            If Not IsNumeric(lbl_VlConciliar.Text) = True Then
                lbl_VlConciliar.Text = 0
            End If

            If Not IsNumeric(lbl_VlConciliar_Restante.Text) = True Then
                lbl_VlConciliar_Restante.Text = 0
            End If

            If Not IsNumeric(lbl_VlExtrato.Text) = True Then
                lbl_VlExtrato.Text = 0
            End If

            If Not IsNumeric(lbl_VlPesquisado.Text) = True Then
                lbl_VlPesquisado.Text = 0
            End If

            If Not IsNumeric(lbl_VlSaldo.Text) = True Then
                lbl_VlSaldo.Text = 0
            End If

            lbl_VlConciliado.Text = Format(lbl_VlConciliado.Text, "Standard")
            lbl_VlConciliar.Text = Format(lbl_VlConciliar.Text, "Standard")
            lbl_VlConciliar_Restante.Text = Format(lbl_VlConciliar_Restante.Text, "Standard")
            lbl_VlExtrato.Text = Format(lbl_VlExtrato.Text, "Standard")
            lbl_VlPesquisado.Text = Format(lbl_VlPesquisado.Text, "Standard")
            lbl_VlSaldo.Text = Format(lbl_VlSaldo.Text, "Standard")


            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Each shortcut acts only when Shift is not held. The form sees keys typed into child controls
    ''' only if KeyPreview is enabled. Search and print have no Exit Sub, so if two configured codes
    ''' were equal, every matching branch would run in turn.
    ''' </summary>
    Private Sub frm_Financeiro_Conciliacao_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            'Pesquisa 
            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                ' Handled stays False, so the key is not consumed and still reaches the focused
                ' control after the action.
                e.Handled = False
                Get_Lancamentos()
            End If

            'Imprimir 
            If e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Relatorio()
            End If

            'Informacao de Tabelas
            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' Shows table information for the TMP_FINANCEIRO_CONCILIACAO table, passing an
                ' empty third argument.
                Informacao_Tabelas(Me, "TMP_FINANCEIRO_CONCILIACAO", "")
                Exit Sub
            End If

            'Sair
            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                ' Exit Sub follows Close so that no further checks run against a form that is
                ' closing.
                Me.Close()
                Exit Sub
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Financeiro_Conciliacao_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try

            ' Every key press on the form goes through Enter_Tab together with the event args,
            ' which it may change.
            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_Conciliacao_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try

            ' Permissions, menu hints, header alignment, images and saved form settings load
            ' before the account-control check. Shown loads the settings a second time.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, nav_Bar)
            Call Alinha_Header()
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Conta Corrente."
            Application.DoEvents()
            'validar permissao do usuario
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

            Dim DsConf As New DataSet
            ' The empty DataSet created above is replaced by the one returned.
            DsConf = Get_Configuracoes_Financeiras()
            If DsConf.Tables.Count > 0 Then
                If DsConf.Tables(0).Rows.Count > 0 Then
                    ' The flag's text is compared with True. When it holds true, X_Cheques is
                    ' shown. This code never hides the control, so with no table, no row or a
                    ' false flag it keeps its design-time visibility.
                    If DsConf.Tables(0).Rows(0).Item("X_EXIBIR_CHEQUES_RECEBIDOS_CONCILIACAO").ToString = True Then
                        X_Cheques.Visible = True
                    End If
                End If
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Cód da Empresa"
    Private Sub txt_Empresa_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Empresa.GotFocus
        Call ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)
    End Sub

    Private Sub txt_Empresa_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Empresa.LostFocus
        Call SemFocus(Me, txt_Empresa, 1)
    End Sub

    Private Sub txt_Empresa_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Empresa.KeyPress
        ' Each typed character is replaced by the character whose code NumerosP returns for it.
        ' Returning the original code keeps the key.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Empresa_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Empresa.KeyDown
        Try

            ' The Cd_Campo_Pesq key opens the company search from the keyboard.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Empresa_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Empresa_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating
        Try

            ' Text equal to the shared txt_DescCampo is left unvalidated and keeps the current
            ' label and error state.
            If txt_Empresa.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Only numeric text is looked up. Empty or non-numeric text clears the label and the
            ' error icon and lets focus leave. For example, "15" with no matching row shows the
            ' error, and e.Cancel keeps focus in the field.
            If IsNumeric(txt_Empresa.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                Application.DoEvents()

                Dim Tb_Empresa As New ADODB.Recordset
                Try
                With Tb_Empresa
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                Dim SQL As String
                ' The typed code is inserted into the SQL text as it stands, which is why it is
                ' reached only after the IsNumeric test.
                SQL = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & txt_Empresa.Text

                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Empresa, SQL)
                SQL = ""

                If Tb_Empresa.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' The WHERE clause filters on CD_EMPRESA, so the first row read here belongs
                    ' to the typed code.
                    lbl_Empresa.Text = Tb_Empresa.Fields("DS_EMPRESA").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
                End If

                ' Closed on the found and the not-found paths, and also when an exception is raised.
                Finally
                    Call Fechar_Recordset(Tb_Empresa)
                End Try
                ' The variable is released only after the Finally block has closed the recordset.
                Tb_Empresa = Nothing
            Else
                lbl_Empresa.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' No Handles clause is attached, so in this file it runs only from txt_Empresa_KeyDown, which
    ''' passes its KeyEventArgs as the EventArgs.
    ''' </summary>
    Private Sub btn_Empresa_Click(sender As System.Object, e As System.EventArgs)
        Try


            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Cód da Filial"
    Private Sub txt_Filial_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Filial.GotFocus
        Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Filial.LostFocus
        Call SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try


            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Filial_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the company check, but the result depends on txt_Empresa. For example,
    ''' branch 2 may pass when txt_Empresa is 1 and be rejected when it is 5. Changing the company
    ''' afterwards does not re-check a branch already accepted.
    ''' </summary>
    Private Sub txt_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try

            If txt_Filial.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim Tb_Filial As New ADODB.Recordset
                Try
                With Tb_Filial
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                Dim SQL As String
                ' The branch is looked up under the code typed in txt_Empresa, or the global
                ' Codigo_Empresa when none is typed. A branch is accepted only if it exists for that company.
                SQL = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & IIf(IsNumeric(txt_Empresa.Text), txt_Empresa.Text, Codigo_Empresa)

                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Filial, SQL)
                SQL = ""

                If Tb_Filial.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' Only DS_FILIAL is selected, and it is read from the first row of the matched
                    ' branch.
                    lbl_Filial.Text = Tb_Filial.Fields("DS_FILIAL").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                End If

                Finally
                    Call Fechar_Recordset(Tb_Filial)
                End Try
                ' The recordset is dropped after the Finally block has closed it, on both the
                ' found and the not-found paths.
                Tb_Filial = Nothing
            Else
                lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Called only from txt_Filial_KeyDown, and it opens the branch search with the "frm_Filial"
    ''' argument.
    ''' </summary>
    Private Sub btn_Filial_Click(sender As System.Object, e As System.EventArgs)
        Try


            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Cód da Entidade"
    Private Sub txt_Entidade_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Entidade.GotFocus
        Call ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
    End Sub

    Private Sub txt_Entidade_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Entidade.LostFocus
        Call SemFocus(Me, txt_Entidade, 1)
    End Sub

    Private Sub txt_Entidade_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Entidade_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Entidade_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the company check against TBL_ENTIDADES. An unknown numeric code cancels validation;
    ''' empty or non-numeric text clears the entity label.
    ''' </summary>
    Private Sub txt_Entidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        Try

            If txt_Entidade.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Entidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()

                Dim Tb_Entidade As New ADODB.Recordset
                Try
                With Tb_Entidade
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                Dim SQL As String
                SQL = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Entidade.Text

                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Entidade, SQL)
                SQL = ""

                If Tb_Entidade.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' The WHERE clause filters on CD_ENTIDADE, so the first row is the entity
                    ' typed.
                    lbl_Entidade.Text = Tb_Entidade.Fields("DS_ENTIDADE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                End If

                Finally
                    Call Fechar_Recordset(Tb_Entidade)
                End Try
                Tb_Entidade = Nothing
            Else
                lbl_Entidade.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Entidade_Click(sender As System.Object, e As System.EventArgs)
        Try


            frm_Nome = Me.Name
            ' The entity search is opened with the "frm_Clientes" argument rather than a name
            ' matching the entity field.
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Data Inicial"
    Private Sub txt_DtInicial_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtInicial.GotFocus
        ' Date fields pass 0 to ComFocus, while the company, branch and entity fields pass 1.
        Call ComFocus(Me, txt_DtInicial, "Data Inicial.", 0)
    End Sub

    Private Sub txt_DtInicial_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtInicial.LostFocus
        Call SemFocus(Me, txt_DtInicial, 1)
    End Sub

    Private Sub txt_DtInicial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        ' Dates are filtered by Numeros, while the code fields use NumerosP.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A valid initial date is always copied into the final date, replacing any final date already
    ''' typed. An empty initial date clears the final one. When Format_Data rejects the text,
    ''' validation is cancelled before the error icons are cleared.
    ''' </summary>
    Private Sub txt_DtInicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating
        Try

            If Trim(txt_DtInicial.Text) <> "" Then
                If Not Format_Data(txt_DtInicial, txt_DtInicial.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If

                ' Copying here makes a single-day range the default. The user then edits the final
                ' date, and its own Validating check compares the two.
                txt_DtFinal.Text = txt_DtInicial.Text
            Else
                ' An empty initial date also empties the final date, so a range is never left with
                ' only an end.
                txt_DtFinal.Text = ""
            End If

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Data Final"
    Private Sub txt_DtFinal_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtFinal.GotFocus
        Call ComFocus(Me, txt_DtFinal, "Data Final.", 0)
    End Sub

    Private Sub txt_DtFinal_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtFinal.LostFocus
        Call SemFocus(Me, txt_DtFinal, 1)
    End Sub

    Private Sub txt_DtFinal_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' When the initial date is not a valid date, it is filled from the final date. A final date
    ''' earlier than the initial one only shows an error icon and does not cancel, so focus can
    ''' still leave. For example, initial 10/05 and final 01/05 flag the final field.
    ''' </summary>
    Private Sub txt_DtFinal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal.Validating
        Try

            If Trim(txt_DtFinal.Text) <> "" Then
                If Not Format_Data(txt_DtFinal, txt_DtFinal.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If

                If Not IsDate(txt_DtInicial.Text) Then
                    txt_DtInicial.Text = txt_DtFinal.Text
                End If

                ' CDate parses both fields with the current culture's date order.
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "A Data Final deve ser Maior ou igual que a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' With an empty final date, IsDate fails, so the final date takes whatever the
                ' initial field holds, even an empty string.
                If Not IsDate(txt_DtFinal.Text) Then
                    txt_DtFinal.Text = txt_DtInicial.Text
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Funcoes Botao"
    Private Sub frm_Financeiro_Conciliacao_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try
            ' Settings are applied again once the form is visible, and then the value labels are
            ' formatted.
            Call Carrega_Configuracoes_Formulario(Me)
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conciliar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Conciliar.Click
        ' No Try block wraps these calls. The list is reloaded with Get_Lancamentos only after
        ' Conciliar returns.
        Call Conciliar()
        Call Get_Lancamentos()
    End Sub

    Private Sub btn_Desconciliar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Desconciliar.Click
        ' Undoing a reconciliation also ends by reloading the list with Get_Lancamentos.
        Call Desconciliar()
        Call Get_Lancamentos()
    End Sub

    Private Sub btn_Imprimir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Imprimir.Click
        Try

            ' Busca_Descricao_Tecla turns the configured code into a key name and wraps it in
            ' braces; a name of F5, for example, would give "{F5}". The synthetic key then runs
            ' the action in the form's KeyDown handler, just like the shortcut.
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Pesquisar.Click
        Try

            ' Search runs by replaying the Cd_Pesquisar key, so the KeyDown handler is the only
            ' place that calls Get_Lancamentos for it.
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Try

            ' Exit replays the Cd_Sair key, and KeyDown then closes the form.
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Limpar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Limpar.Click
        Try


            ' Type_Cast runs on the whole form first. Formata_Campos then turns any value label
            ' left non-numeric into a formatted zero.
            Call Type_Cast(Me)
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Cód Conta Corrente"
    Private Sub txt_Conta_Corrente_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Corrente.GotFocus
        ' The current-account field passes 0 to ComFocus, the same as the date fields.
        Call ComFocus(Me, txt_Conta_Corrente, "Código da Conta Corrente.", 0)
    End Sub

    Private Sub txt_Conta_Corrente_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Corrente.LostFocus
        Call SemFocus(Me, txt_Conta_Corrente, 1)
    End Sub

    Private Sub txt_Conta_Corrente_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Corrente.KeyDown
        Try

            ' The search key calls btn_Conta_Corrente_Click directly, in the same way as the other
            ' code fields.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Conta_Corrente_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Corrente_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Corrente.KeyPress
        ' This field is filtered by Letras with True as its second argument, not by the NumerosP
        ' filter used by the company, branch and entity fields.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub
#End Region

End Class
