' This part of the contract maintenance form sets up its two grids, loads branch and configuration
' data when the form opens, and validates the branch, entity and emission-date filter fields. On
' load, the form applies tab order and permissions, aligns both grids, and fills the branch from
' Codigo_Filial. It also reads the unit-value decimal places that Formata_Campos later uses, sizes
' the filter group and hides the hours tab. Each filter box follows the same pattern: focus
' handlers call ComFocus/SemFocus, KeyPress filters characters, KeyDown opens a search form, and
' Validating checks the value, fills a label and sets or clears the error icon. Every caught
' exception goes to Trata_Erros with the failing method's name.
Imports System.Reflection
Imports ADODB
Imports nMivorio.TabOrder

Partial Public Class frm_Contratos_Manutencao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets header and cell alignment for dgvHorasContrato by column name. A name that is not in
    ''' the grid throws, and the Catch then skips every later line, including the
    ''' AutoGenerateColumns setting.
    ''' </summary>
    Private Sub AlinhaHeaderGridHoras()
        Try
            Me.dgvHorasContrato.Columns("xAtualizar").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgvHorasContrato.Columns("cdContrato").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgvHorasContrato.Columns("nrContrato").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgvHorasContrato.Columns("cdEntidade").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgvHorasContrato.Columns("dsEntidade").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgvHorasContrato.Columns("idHorasContrato").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgvHorasContrato.Columns("dsHorasContrato").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgvHorasContrato.Columns("vlHora").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgvHorasContrato.Columns("vlReajustado").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgvHorasContrato.Columns("dtReajuste").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Cell alignment mostly matches the header, except dsEntidade and dsHorasContrato:
            ' their headers are centred but their text cells are left-aligned. The money columns
            ' vlHora and vlReajustado are right-aligned in both.
            Me.dgvHorasContrato.Columns("xAtualizar").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgvHorasContrato.Columns("cdContrato").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgvHorasContrato.Columns("nrContrato").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgvHorasContrato.Columns("cdEntidade").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgvHorasContrato.Columns("dsEntidade").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            Me.dgvHorasContrato.Columns("idHorasContrato").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgvHorasContrato.Columns("dsHorasContrato").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            Me.dgvHorasContrato.Columns("vlHora").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgvHorasContrato.Columns("vlReajustado").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgvHorasContrato.Columns("dtReajuste").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' With AutoGenerateColumns off, binding a data source keeps the designer-defined
            ' columns, so the names used above still exist after a reload.
            Me.dgvHorasContrato.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Aligns only the header cells of dgv_Nota, leaving cell alignment as designed. Values and
    ''' percentages are right-aligned, and descriptions and the contract number are left-aligned.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            Me.dgv_Nota.Columns("CD_CONTRATO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Nota.Columns("NR_CONTRATO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            Me.dgv_Nota.Columns("CD_CLIENTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Nota.Columns("DS_CLIENTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            Me.dgv_Nota.Columns("DS_TIPO_SERVICO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            Me.dgv_Nota.Columns("CD_SERVICO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Nota.Columns("DS_SERVICO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            Me.dgv_Nota.Columns("VL_SERVICO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgv_Nota.Columns("VL_SERVICO_ATUALIZADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgv_Nota.Columns("PR_INDICE_REAJUSTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgv_Nota.Columns("NR_MES_REAJUSTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Nota.Columns("NR_ANO_REAJUSTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Nota.Columns("DT_INICIAL_SERVICO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Nota.Columns("DT_FINAL_SERVICO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Nota.Columns("NR_ANO_REAJUSTE_ATUALIZADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Nota.Columns("DT_ATUALIZACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Keeps dgv_Nota's defined columns when data is bound, so these column names stay
            ' valid.
            Me.dgv_Nota.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites txt_Valor as a formatted number with as many decimals as
    ''' Numero_Casas_Decimais_Vl_Unitario, which Load reads from the branch configuration.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            ' DoEvents lets the status bar repaint before the formatting runs.
            Application.DoEvents()

            ' Non-numeric text, including an empty box, becomes 0, so the CDbl calls below receive
            ' a number.
            If Not IsNumeric(txt_Valor.Text) Then
                Me.txt_Valor.Text = 0
            End If

            ' Format uses the current culture's separators, and every pattern except case 0 groups
            ' thousands. For example, 1234.5 with 3 decimals gives "1,234.500" in en-US or
            ' "1.234,500" in pt-BR, while case 0 gives "1234" with no grouping. Any value outside
            ' 0 to 7 falls back to two decimals.
            Select Case Numero_Casas_Decimais_Vl_Unitario
                Case 0
                    Me.txt_Valor.Text = Format(CDbl(txt_Valor.Text), "#0")
                Case 1
                    Me.txt_Valor.Text = Format(CDbl(txt_Valor.Text), "#,#0.0")
                Case 2
                    Me.txt_Valor.Text = Format(CDbl(txt_Valor.Text), "#,##0.00")
                Case 3
                    Me.txt_Valor.Text = Format(CDbl(txt_Valor.Text), "#,###0.000")
                Case 4
                    Me.txt_Valor.Text = Format(CDbl(txt_Valor.Text), "#,####0.0000")
                Case 5
                    Me.txt_Valor.Text = Format(CDbl(txt_Valor.Text), "#,#####0.00000")
                Case 6
                    Me.txt_Valor.Text = Format(CDbl(txt_Valor.Text), "#,######0.000000")
                Case 7
                    Me.txt_Valor.Text = Format(CDbl(txt_Valor.Text), "#,#######0.0000000")
                Case Else
                    Me.txt_Valor.Text = Format(CDbl(txt_Valor.Text), "#,##0.00")
            End Select

            ' The status returns to "Pronto." only on success; after an exception the waiting
            ' message remains.
            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Form-level shortcuts. e.Shift is compared with 0 (False), so each action runs only when
    ''' Shift is not held. Setting e.Handled to False leaves the key available to other handlers.
    ''' </summary>
    Private Sub frm_Contratos_Manutencao_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                ' Search reloads the main grid with an empty argument first, then the contract
                ' hours.
                Call Carrega_Grid("")
                Call BuscarHorasContrato()
            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
                ' After printing, the handler returns without testing the remaining shortcut keys.
                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Shows information for the two named objects the form works with, the temporary
                ' table and its view.
                Call Informacao_Tabelas(Me, "TMP_CONTRATOS_GESTAO_MANUTENCAO", "SRE_TMP_CONTRATOS_GESTAO_MANUTENCAO")
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Contratos_Manutencao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter_Tab receives every key typed anywhere on the form.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Resizes gb_Filtros by the height of grb_Atualizacao. The flag is set True only when the
    ''' group is visible and the filters grow, so later calls return at once. For example, filters
    ''' 200 high and the update group 60 high become 260 when visible, or 140 when hidden.
    ''' </summary>
    Private Sub Ajusta_Tamanho_Componente()
        Try
            If X_Ajustou_Tamanho_Componente Then
                Exit Sub
            End If

            If Not grb_Atualizacao.Visible Then
                gb_Filtros.Height = gb_Filtros.Size.Height - grb_Atualizacao.Size.Height
                X_Ajustou_Tamanho_Componente = False
            Else
                gb_Filtros.Height = gb_Filtros.Size.Height + grb_Atualizacao.Size.Height
                X_Ajustou_Tamanho_Componente = True
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Contratos_Manutencao_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The tab-order manager is created for this form before the Try block.
        Dim dto As New TabOrderManager(Me)
        Try
            Dim valor As TabOrderManager.TabScheme

            ' Tab order is assigned by TabOrderManager with the AcrossFirst scheme before any
            ' other setup runs.
            valor = TabOrderManager.TabScheme.AcrossFirst

            dto.SetTabOrder(valor)

            ' Permissions from TbPermissoes are applied before the grids and configuration are
            ' loaded.
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, nav_Bar)

            ' Both alignment helpers depend on the designer columns already existing, which is
            ' true at Load.
            Call Alinha_Header()

            Call AlinhaHeaderGridHoras()

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            ' The branch box starts with the session's branch code. Its description is looked up
            ' only when that code is numeric, because it is concatenated straight into the filter
            ' condition.
            txt_Filial.Text = Codigo_Filial
            If IsNumeric(txt_Filial.Text) Then
                lbl_Filial.Text = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
            End If

            Dim x_Rs As New DataSet

            ' The decimal count changes only when the first configuration row has a numeric
            ' NR_CASAS_DECIMAIS_VALOR_UNITARIO. Otherwise the field keeps whatever value it
            ' already had, and Formata_Campos uses two decimals for anything outside 0 to 7.
            x_Rs = Get_Configuracoes_Filial()
            If x_Rs.Tables.Count > 0 Then
                If x_Rs.Tables(0).Rows.Count > 0 Then
                    If IsNumeric(x_Rs.Tables(0).Rows(0).Item("NR_CASAS_DECIMAIS_VALOR_UNITARIO").ToString) Then
                        ' The string is assigned to the field by implicit conversion.
                        Me.Numero_Casas_Decimais_Vl_Unitario = x_Rs.Tables(0).Rows(0).Item("NR_CASAS_DECIMAIS_VALOR_UNITARIO").ToString
                    End If
                End If
            End If

            ' Stores the system-wide X_VALIDAR_CLIENTES_FILIAL setting as a Boolean in
            ' validarFiliaisCarteiraPagamento.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

            ' Called after configuration is loaded; the result depends on whether grb_Atualizacao
            ' is visible at this point.
            Call Ajusta_Tamanho_Componente()

            ' Set again here because AlinhaHeaderGridHoras skips this step if a column lookup
            ' there throws.
            Me.dgvHorasContrato.AutoGenerateColumns = False

            ' The hours tab is taken out of tab_Principal, so it is not shown at start. The page
            ' and its grid remain fields of the form.
            tab_Principal.TabPages.Remove(tabHorasContrato)


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Filial.GotFocus
        ' Shows the hint text for the branch code while the box has focus.
        Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Filial.LostFocus
        Call SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' The typed character is replaced by whatever NumerosP returns for its character code.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' The search key opens the same branch search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Filial_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try
            ' When the text equals txt_DescCampo, validation ends here and leaves the label and
            ' error icon unchanged.
            If txt_Filial.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                ' A client-side cursor makes RecordCount return the real row count; a server-side
                ' forward-only cursor would report -1.
                Dim Rst As ADODB.Recordset = New RecordsetClass
                Dim SQL As String
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' This point is reached only when IsNumeric accepted the text, which is
                    ' concatenated into the query together with the session's company code.
                    SQL = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa

                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL)
                    SQL = String.Empty

                    ' When no branch matches, the error icon is shown and e.Cancel keeps focus in
                    ' the box until a valid code or non-numeric text is entered.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Rst = Nothing
            Else
                ' Non-numeric text, including blank, clears the description and the error without
                ' cancelling, so the box may be left empty.
                lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(sender As System.Object, e As System.EventArgs) Handles btn_Filial.Click
        Try
            ' frm_Nome is set to this form's name before Centra_Pesquisa opens the branch search.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Entidade_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Entidade.GotFocus
        Call ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
    End Sub

    Private Sub txt_Entidade_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Entidade.LostFocus
        Call SemFocus(Me, txt_Entidade, 1)
    End Sub

    Private Sub txt_Entidade_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Entidade_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Entidade_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Entidade_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        Try
            ' Same skip rule as the branch box.
            If txt_Entidade.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Entidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()

                Dim Rst As ADODB.Recordset = New RecordsetClass
                Dim SQL As String
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' Entities are read from SEL_ENTIDADES by code alone, with no company filter.
                    SQL = "SELECT CD_ENTIDADE, DS_ENTIDADE, VL_LIMITE FROM DBO.SEL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Entidade.Text
                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL)
                    SQL = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' An unknown entity code keeps focus in the box and shows the error icon.
                        e.Cancel = True
                    Else
                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                        ' The entity name is followed by the credit-limit text that
                        ' Get_Limite_Credito_Extenso builds for the typed code.
                        lbl_Entidade.Text = lbl_Entidade.Text & Get_Limite_Credito_Extenso(txt_Entidade.Text)

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Rst = Nothing
            Else
                lbl_Entidade.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Entidade_Click(sender As System.Object, e As System.EventArgs) Handles btn_Entidade.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
            ' After the search form returns, the credit-limit text is appended for whatever code
            ' txt_Entidade then holds.
            lbl_Entidade.Text = lbl_Entidade.Text & Get_Limite_Credito_Extenso(txt_Entidade.Text)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' This handler serves the initial-date box and also txtPeriodoAtualizacao and txtDataFixa.
    ''' </summary>
    Private Sub txt_DtEmissao_Inicial_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtEmissao_Inicial.GotFocus, txtPeriodoAtualizacao.GotFocus, txtDataFixa.GotFocus
        Call ComFocus(Me, txt_DtEmissao_Inicial, "Data de Emissão Inicial.", 0)
    End Sub

    Private Sub txt_DtEmissao_Inicial_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtEmissao_Inicial.LostFocus, txtPeriodoAtualizacao.LostFocus, txtDataFixa.LostFocus
        Call SemFocus(Me, txt_DtEmissao_Inicial, 1)
    End Sub

    Private Sub txt_DtEmissao_Inicial_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao_Inicial.KeyPress, txtPeriodoAtualizacao.KeyPress, txtDataFixa.KeyPress
        ' Each of the three boxes filters its own keystroke through Numeros, because the event's
        ' KeyChar is replaced directly.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtEmissao_Inicial_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao_Inicial.Validating
        Try
            If Trim(txt_DtEmissao_Inicial.Text) <> "" Then
                ' A date that Format_Data rejects cancels validation and keeps focus in the box.
                ' An accepted date is copied into the final date, so for example entering 10/05
                ' yields a single-day range of 10/05 to 10/05 until the final date is changed.
                If Not Format_Data(txt_DtEmissao_Inicial, txt_DtEmissao_Inicial.Text) Then
                    e.Cancel = True
                    Exit Sub
                Else
                    txt_DtEmissao_Final.Text = txt_DtEmissao_Inicial.Text
                End If
            Else
                ' Clearing the initial date also clears the final date, removing the whole range.
                txt_DtEmissao_Final.Text = ""
            End If

            ' Both error icons are cleared, because a copied or cleared final date can no longer
            ' be before the initial date.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Inicial, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Final, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtEmissao_Final_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtEmissao_Final.GotFocus
        Call ComFocus(Me, txt_DtEmissao_Final, "Data de Emissão Final.", 0)
    End Sub

    Private Sub txt_DtEmissao_Final_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtEmissao_Final.LostFocus
        Call SemFocus(Me, txt_DtEmissao_Final, 1)
    End Sub

    Private Sub txt_DtEmissao_Final_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao_Final.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtEmissao_Final_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao_Final.Validating
        Try
            If Trim(txt_DtEmissao_Final.Text) <> "" Then
                ' An unparseable final date cancels validation before any comparison runs.
                If Not Format_Data(txt_DtEmissao_Final, txt_DtEmissao_Final.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If

                ' The order check runs only when the initial date is a valid date. A final date
                ' earlier than the initial one (for example 01/05 after 10/05) shows the error
                ' icon but does not set e.Cancel, so focus can still leave the box.
                If IsDate(txt_DtEmissao_Inicial.Text) AndAlso CDate(txt_DtEmissao_Final.Text) < CDate(txt_DtEmissao_Inicial.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Final, "A Data de Emissão Final deve ser Maior que a Data de Emissão Inicial.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Inicial, "", ErrorIconAlignment.MiddleLeft)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Final, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' A blank final date takes the initial date's text, which may itself be blank.
                If Not IsDate(txt_DtEmissao_Final.Text) Then
                    txt_DtEmissao_Final.Text = txt_DtEmissao_Inicial.Text
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
