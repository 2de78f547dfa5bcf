' Backs the remittance screen for bank payment slips, where the user picks company, branch,
' entity, date range and value range before building the slip list. Form-level keys drive the main
' flow: the search key calls Gerar_Parcelas_Remessa only while the "Relação de Títulos" tab is
' selected, another key shows table information, and another closes the form. Load prepares tab
' order, permissions, repositories, the database context and the bank combo. Company, branch and
' entity codes are checked against their tables when each box is validated, and the branch lookup
' depends on the shared Codigo_Empresa. Validating each initial date or value copies it into the
' matching final box.
Imports System.Reflection
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports nMivorio.TabOrder

Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

#Region "KeyDown"
    ''' <summary>
    ''' Keys are checked only when Shift is not held, and e.Handled stays False, so each key still
    ''' reaches the rest of the form.
    ''' </summary>
    Private Sub frm_Financeiro_Boletos_Arquivo_Remessa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                ' The action depends on the selected tab's caption text, so renaming that tab page
                ' turns the search key into a no-op.
                Select Case Me.tab_Titulos.SelectedTab.Text
                    Case "Relação de Títulos"
                        ' Building the slip list runs only from this key on this tab; no other
                        ' path to it appears in this class.
                        Gerar_Parcelas_Remessa()
                End Select
            End If
            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' Table information is shown for TMP_FINANCEIRO_BOLETOS_REMESSA, the table this
                ' screen works with.
                Informacao_Tabelas(Me, "TMP_FINANCEIRO_BOLETOS_REMESSA", "")
                ' Returning here means no later shortcut check runs for the same key press.
                Exit Sub
            End If
            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Close()
            End If
        Catch ex As Exception
            ' Every handler reports failures this way: the exception text, a line break, the
            ' running method's name from reflection, and the form name are passed to Trata_Erros
            ' instead of letting the error escape the event.
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "KeyPress"
    Private Sub frm_Financeiro_Boletos_Arquivo_Remessa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press that reaches the form is handed to Enter_Tab together with the form.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Load"
    Private Sub frm_Financeiro_Boletos_Arquivo_Remessa_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The tab order manager is created before the Try, so a failure in its constructor is not
        ' caught by the handler below.
        Dim myTabOrder As New TabOrderManager(Me)

        Try
            ' AcrossFirst tells the manager how to order the controls on the form.
            myTabOrder.SetTabOrder(TabOrderManager.TabScheme.AcrossFirst)
            frm_Rel_Financeiro_Contas_Receber_Cliente = New frm_Rel_Financeiro
            Linha_Atual = 999
            ' User permissions from TbPermissoes are applied to this form before the rest of the
            ' setup.
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, nav_Bar)
            Alinha_Header()
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            ' Both repositories are built on the same shared instance returned by
            ' RepositorioBaseEmpresarial.ObterInstancia.
            _repositorioFinanceiro = New FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            _entidadeRepositorio = New EntidadeRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            ' The database context is resolved from the Ninject kernel rather than created here.
            _contexto = IoC.Kernel.Get(Of BancoContexto)()

            ' Bank names are appended in list order, so as long as the combo starts empty, an
            ' item's index equals that bank's position in ListaDeBancos.
            For Each banco As Banco In lstBancos.ListaDeBancos
                cmb_Bancos.Items.Add(banco.NomeBanco)
            Next
            ' Reads one configuration flag as a Boolean and keeps it in
            ' validarFiliaisCarteiraPagamento for later use by the form.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try
    End Sub
#End Region

    Private Sub txt_Empresa_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Empresa.GotFocus
        Try
            ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Empresa_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Empresa.LostFocus
        Try
            SemFocus(Me, txt_Empresa, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Empresa.KeyPress
        ' The typed character is replaced by the code NumerosP returns for it, so that filter
        ' decides what reaches the box.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Empresa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Empresa.KeyDown
        Try
            ' Pressing Cd_Campo_Pesq in the box opens the company lookup, the only route to
            ' btn_Empresa_Click in this class, since that method has no Handles clause.
            If e.KeyCode = Cd_Campo_Pesq Then
                Me.btn_Empresa_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Empresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating
        Try
            ' When the box holds the same text as txt_DescCampo, validation ends without a query
            ' and leaves the label and error marker unchanged.
            If txt_Empresa.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Non-numeric input, including an empty box, is accepted: the label and error are
            ' cleared and focus may leave. For example, "" clears lbl_Empresa.
            If IsNumeric(txt_Empresa.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                ' DoEvents lets the status text paint before the query blocks the UI thread.
                Application.DoEvents()
                Dim Tb_Descricao As New ADODB.Recordset
                Dim Sql As String
                With Tb_Descricao
                    .ActiveConnection = CnBanco
                    ' A client-side cursor is used so that RecordCount holds the real row count
                    ' checked below.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' The code is placed straight into the WHERE clause; only the IsNumeric check
                    ' above controls what gets there.
                    Sql = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & txt_Empresa.Text
                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, _
                                    Me.Name, _
                                    0L, _
                                    Tb_Descricao, Sql)
                    Sql = String.Empty
                    ' No matching row sets the error marker and cancels validation, which keeps
                    ' focus in the box until a valid code or non-numeric text is entered.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' On a match the description is shown and the error marker is cleared by
                        ' passing an empty message.
                        lbl_Empresa.Text = CType(.Fields("DS_EMPRESA").Value, String)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is closed and released on both branches before the handler
                    ' ends.
                    .Close()
                    Tb_Descricao = Nothing
                End With
            Else
                lbl_Empresa.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Empresa_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' frm_Nome is set to this form's name before the lookup is opened, so keep it ahead of
            ' the Centra_Pesquisa call.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        Try
            ComFocus(Me, txt_Filial, "Código da Filial.", 1)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        Try
            SemFocus(Me, txt_Filial, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Me.btn_Filial_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the company check, but the lookup is restricted to the company held in
    ''' Codigo_Empresa.
    ''' </summary>
    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try
            If txt_Filial.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Filial.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()
                Dim Tb_Descricao As New ADODB.Recordset
                Dim Sql As String
                With Tb_Descricao
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' With Codigo_Empresa 3 and branch 7 the filter becomes CD_FILIAL = 7 AND
                    ' CD_EMPRESA = 3, so a branch number that exists only under another company is
                    ' rejected.
                    Sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & CStr(Codigo_Empresa)
                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, _
                                    Me.Name, _
                                    0L, _
                                    Tb_Descricao, Sql)
                    Sql = String.Empty
                    ' A missing branch cancels validation and keeps focus here, just as the
                    ' company check does.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = CType(.Fields("DS_FILIAL").Value, String)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Tb_Descricao = Nothing
                End With
            Else
                lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Entidade_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
        Try
            ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Entidade_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
        Try
            SemFocus(Me, txt_Entidade, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Me.btn_Entidade_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same check as for company, run against TBL_ENTIDADES.
    ''' </summary>
    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        Try
            If txt_Entidade.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Entidade.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()
                Dim Tb_Descricao As New ADODB.Recordset
                Dim Sql As String
                With Tb_Descricao
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' The entity code is placed in the query only after the IsNumeric check.
                    Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Entidade.Text
                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, _
                                    Me.Name, _
                                    0L, _
                                    Tb_Descricao, Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Entidade.Text = CType(.Fields("DS_ENTIDADE").Value, String)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Tb_Descricao = Nothing
                End With
            Else
                lbl_Entidade.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Entidade_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            frm_Nome = Me.Name
            ' The entity lookup is opened with the "frm_Clientes" key, not an entity-specific one.
            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtInicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.GotFocus
        ' Date boxes pass 0 as the last ComFocus argument, while the code boxes pass 1.
        ComFocus(Me, txt_DtInicial, "Data Inicial.", 0)
    End Sub

    Private Sub txt_DtInicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.LostFocus
        SemFocus(Me, txt_DtInicial, 1)
    End Sub

    Private Sub txt_DtInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        ' Dates are filtered through Numeros, a different filter from the NumerosP used for the
        ' code boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtInicial_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating
        Try
            ' A non-blank start date must pass Format_Data; on failure validation is cancelled and
            ' the error markers are left as they are.
            If Trim(txt_DtInicial.Text) <> "" Then
                If Not Format_Data(txt_DtInicial, txt_DtInicial.Text) Then
                    e.Cancel = True
                    Exit Sub
                Else
                    ' A valid start date is copied into the end date, so entering 05/03 alone
                    ' gives a single-day range 05/03 to 05/03.
                    txt_DtFinal.Text = txt_DtInicial.Text
                End If
            Else
                ' Clearing the start date also clears the end date, leaving both ends of the range
                ' empty together.
                txt_DtFinal.Text = ""
            End If
            ' Both error markers are cleared only after a blank or valid start date.
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtFinal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.GotFocus
        ComFocus(Me, txt_DtFinal, "Data Final.", 0)
    End Sub

    Private Sub txt_DtFinal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.LostFocus
        SemFocus(Me, txt_DtFinal, 1)
    End Sub

    Private Sub txt_DtFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtFinal_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal.Validating
        Try
            If Trim(txt_DtFinal.Text) <> "" Then
                If Not Format_Data(txt_DtFinal, txt_DtFinal.Text) Then
                    e.Cancel = True
                    Exit Sub
                Else
                    ' The two boxes are compared as Date values; an end before the start only
                    ' shows the error and does not cancel, so focus can still move on.
                    If CType(txt_DtFinal.Text, Date) < CType(txt_DtInicial.Text, Date) Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "A Data Final deve ser Maior que a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            ElseIf Not IsDate(txt_DtFinal.Text) Then
                ' This branch runs only for a blank end date, since any non-blank text took the
                ' branch above, and it copies in the start date: a blank end with start 10/01
                ' becomes 10/01.
                txt_DtFinal.Text = txt_DtInicial.Text
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlInicial_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlInicial.GotFocus
        Try
            ComFocus(Me, txt_VlInicial, "Valor Inicial de Pesquisa.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlInicial_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlInicial.LostFocus
        Try
            SemFocus(Me, txt_VlInicial, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlInicial.KeyPress
        ' NumerosD gets both the key code and the focused box's current text, so whether a key is
        ' allowed can depend on what is already typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlInicial_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlInicial.Validating
        Try
            ' Each validation of the start value overwrites the end value before Formata_Campos
            ' runs, so a different end value has to be typed after the start is left.
            txt_VlFinal.Text = txt_VlInicial.Text
            Formata_Campos()
            ' Error markers on both value boxes are cleared each time, with no check that the end
            ' is not below the start.
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlFinal_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlFinal.GotFocus
        Try
            ComFocus(Me, txt_VlFinal, "Valor Final de Pesquisa.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlFinal_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlFinal.LostFocus
        Try
            SemFocus(Me, txt_VlFinal, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + _
                        MethodBase.GetCurrentMethod().Name, _
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlFinal.KeyPress
        ' The end value uses the same NumerosD filter, fed with the text of whichever control is
        ' active.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

End Class
