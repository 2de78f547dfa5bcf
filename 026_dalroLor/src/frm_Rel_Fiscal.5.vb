' Handles the fiscal report form's events: loading defaults, checking the lookup fields and
' starting the report from the keyboard or the Execute button. Load fills the period, company and
' branch from shared state and reads the branch-validation flag that the wallet and payment checks
' use later. Each code field uses the same pattern: focus hints, a key filter, a search key that
' opens the search form, and a Validating handler that queries ADO and fills the label beside it.
' Printing always goes through the form's KeyDown handler, which picks the report routine from
' cmb_Relatorio.Text.
Imports ADODB

Partial Public Class frm_Rel_Fiscal
    Inherits System.Windows.Forms.Form

#Region "FORMAS DE PAGAMENTO"
#End Region

#Region "CARTEIRA"
#End Region

#Region "ENTIDADES"
#End Region

#Region "CODIGO_FILIAL"
#End Region

#Region "CODIGO_EMPRESA"
#End Region

    ''' <summary>
    ''' Form-level shortcut handler. The exit key closes the form, and the print key runs the report
    ''' chosen in cmb_Relatorio. Both checks need e.Shift to be False, because False compares equal
    ''' to 0. The two sides of each test are joined with And, which does not short-circuit, so both
    ''' are always evaluated.
    ''' </summary>
    Private Sub frm_Rel_Fiscal_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try

            ' Checked before the print key so that closing wins, and Exit Sub keeps Me.Close from
            ' being followed by any more work on the form.
            If e.KeyCode = Variaveis.Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If

            If e.KeyCode = Variaveis.Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False

                ' The inner Try reports report failures on their own. The outer Try still catches
                ' errors from the key tests themselves.
                Try
                    ' DoEvents lets the wait cursor paint before the report call blocks the UI
                    ' thread.
                    Cursor.Current = Cursors.WaitCursor : Application.DoEvents()

                    ' All three report types share Saidas_Entradas, so the routine must read
                    ' cmb_Relatorio itself to tell them apart. Any other text, including an empty
                    ' selection, does nothing.
                    Select Case Me.cmb_Relatorio.Text
                        Case "Saidas" : Saidas_Entradas()
                        Case "Entradas" : Saidas_Entradas()
                        Case "Entradas e Saidas" : Saidas_Entradas()
                    End Select

                    Cursor.Current = Cursors.Default : Application.DoEvents()
                Catch ex As Exception
                    Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
                End Try
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Passes each key press to Enter_Tab with the form, so Enter handling follows the form-wide
    ''' rule instead of each control's own.
    ''' </summary>
    Private Sub frm_Rel_Fiscal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the form in a fixed order. First come tab order and permissions, then images, menu
    ''' tips and saved settings, then the field defaults, and last the flag and repositories the
    ''' other handlers depend on.
    ''' </summary>
    Private Sub frm_Rel_Fiscal_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim StyleTabOrder As nMivorio.TabOrder.TabOrderManager.TabScheme
        Dim MyTabOrderManager As nMivorio.TabOrder.TabOrderManager = New nMivorio.TabOrder.TabOrderManager(Me)

        Try
            ' Scheme value 1 is assigned straight to the TabScheme variable and passed to
            ' SetTabOrder.
            StyleTabOrder = 1

            MyTabOrderManager.SetTabOrder(StyleTabOrder)
            Get_Permissao_Usuario(TbPermissoes, Me)

            Carrega_Imagens()
            Dicas_BarraMenu(Me, Me.bar_Menu)
            Carrega_Configuracoes_Formulario(Me)

            'VERIFIKA SE O RELATORIO HA RELATORIO PERSONALIZADO
            Ds_Nome_Relatorio = Get_Relatorio_Personalizado_Geral(Me)

            ' The main form's period text holds the start date in its first 10 characters. The end
            ' date starts at character 14, so characters 11 to 13 are skipped as the separator,
            ' and Mid returns at most 24 characters from there.
            Me.txt_DtInicial.Text = Mid(frm_Principal.st_Periodo.Text, 1, 10)
            Me.txt_DtFinal.Text = Mid(frm_Principal.st_Periodo.Text, 14, 24)

            ' The company and branch codes come from the session's global values, so the report
            ' opens scoped to the connected company and branch.
            Me.ed_Empresa.Text = Codigo_Empresa
            Me.ed_Filial.Text = Codigo_Filial

            'BUSCA NOME DA EMPRERSA E FILIAL CONECTADO
            If IsNumeric(Me.ed_Empresa.Text) Then
                ' The company name is looked up only when the code is numeric, because the code is
                ' placed straight into the SQL condition.
                Me.lbl_Empresa.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_EMPRESA", "TBL_EMPRESAS", "CD_EMPRESA = " & Me.ed_Empresa.Text, "", "")
                ' The branch lookup sits inside the company check because its condition also needs
                ' CD_EMPRESA. A numeric branch with a non-numeric company leaves lbl_Filial
                ' unchanged.
                If IsNumeric(Me.ed_Filial.Text) Then
                    Me.lbl_Filial.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Me.ed_Filial.Text & " AND CD_EMPRESA = " & Me.ed_Empresa.Text, "", "")
                End If
            End If

            ' Both combos start disabled. Until other code in the class enables them, the KeyDown
            ' print dispatch sees whatever text cmb_Relatorio already has.
            Me.cmb_Layout.Enabled = False
            Me.cmb_Relatorio.Enabled = False

            ' Reads the system-wide switch that decides whether the wallet and payment-method
            ' checks use the branch-aware query builders. The first False argument is the value
            ' used when nothing is returned.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)
            ' The repositories are created once at load, so any code in the class that uses them
            ' must run after Load.
            _entidadeRepositorio = New Mivorio.Empresarial.Repositorio.Cadastros.EntidadeRepositorio
            _faturamentoRepositorio = New Mivorio.Empresarial.Repositorio.Faturamentos.FaturamentoRepositorio
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "EVENTOS DO CODIGO EMPRESA"

    Private Sub ed_Empresa_GotFocus(sender As Object, e As EventArgs) Handles ed_Empresa.GotFocus
        ComFocus(Me, Me.ed_Empresa, "Código da Empresa.", 1)
    End Sub

    Private Sub ed_Empresa_LostFocus(sender As Object, e As EventArgs) Handles ed_Empresa.LostFocus
        SemFocus(Me, Me.ed_Empresa, 1)
    End Sub

    ''' <summary>
    ''' Replaces the typed character with the code that Numeros returns for it, so every key in this
    ''' field is filtered through that routine before the TextBox sees it.
    ''' </summary>
    Private Sub ed_Empresa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Empresa.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The search key opens the same search form as the button, which is reached by calling its
    ''' Click handler directly.
    ''' </summary>
    Private Sub ed_Empresa_KeyDown(sender As Object, e As KeyEventArgs) Handles ed_Empresa.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Empresa_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks a typed company code against TBL_EMPRESAS. An unknown numeric code shows an error and
    ''' sets e.Cancel, which keeps focus in the field. A non-numeric or empty value clears the label
    ''' and the error and is accepted.
    ''' </summary>
    Private Sub ed_Empresa_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ed_Empresa.Validating
        Try
            ' Text equal to txt_DescCampo skips validation entirely, leaving the label and error
            ' icon as they were.
            If Me.ed_Empresa.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(Me.ed_Empresa.Text) Then

                ' The status text is set and DoEvents is called so the message shows before the
                ' query blocks.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                Application.DoEvents()

                Dim Tabela As Recordset
                Tabela = New Recordset
                Dim sSQL As String
                With Tabela
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor gives an accurate RecordCount after the open, and the
                    ' zero-row test below depends on that.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    sSQL = "SELECT CD_EMPRESA, " & _
                                 "DS_EMPRESA " & _
                            "FROM DBO.TBL_EMPRESAS " & _
                            "WHERE CD_EMPRESA = " & Me.ed_Empresa.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tabela, sSQL)
                    sSQL = String.Empty

                    'VERIFICA SE O CODIGO JA EXISTE
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, Me.ed_Empresa, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Only the first returned row's DS_EMPRESA is read, and the matching call
                        ' below clears any earlier error icon.
                        Me.lbl_Empresa.Text = Tabela("DS_EMPRESA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, Me.ed_Empresa, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The recordset is closed and released on both branches. An exception thrown
                    ' before this point skips the Close and goes straight to Trata_Erros.
                    .Close()
                End With
                Tabela = Nothing
            Else
                Me.lbl_Empresa.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, Me.ed_Empresa, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Empresa_Click(sender As Object, e As EventArgs) Handles btn_Empresa.Click
        Try
            ' frm_Nome is set before the search opens, so it holds this form's identifier while
            ' the search form runs. Mid keeps the first 14 characters of Name, which is the full
            ' length of "frm_Rel_Fiscal".
            frm_Nome = Mid(Me.Name, 1, 14)
            Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "EVENTO CODIGO DA FILIAL"

    ''' <summary>
    ''' Opens the branch search in the same way as the company button, with the same unsuffixed
    ''' frm_Nome. This region has no Validating handler for the branch code.
    ''' </summary>
    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        Try
            frm_Nome = Mid(Me.Name, 1, 14)
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "EVENTOS DO CODIGO DA ENTIDADE"

    Private Sub txt_Entidade_GotFocus(sender As Object, e As EventArgs) Handles txt_Entidade.GotFocus
        ComFocus(Me, Me.txt_Entidade, "Código da Entidade.", 1)
    End Sub

    Private Sub txt_Entidade_LostFocus(sender As Object, e As EventArgs) Handles txt_Entidade.LostFocus
        SemFocus(Me, Me.txt_Entidade, 1)
    End Sub

    Private Sub txt_Entidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Entidade.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Entidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Entidade_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the company check, against TBL_ENTIDADES, with two extra rules.
    ''' Get_Filtro_Entidade_Filial(Me) adds its condition in every case, and the Entradas report
    ''' accepts only entities with X_FORNECEDOR = 1.
    ''' </summary>
    Private Sub txt_Entidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        Try
            If Me.txt_Entidade.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(Me.txt_Entidade.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()

                Dim Tabela As Recordset
                Tabela = New Recordset
                Dim sSQL As String
                With Tabela
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The choice depends on cmb_Relatorio at the moment of validation. If the
                    ' report is switched to Entradas afterwards, an entity that was already
                    ' accepted is not checked again.
                    Select Case cmb_Relatorio.Text
                        Case "Entradas" : sSQL = "SELECT CD_ENTIDADE, " &
                                        "DS_ENTIDADE " &
                                        "FROM DBO.TBL_ENTIDADES " &
                                        "WHERE CD_ENTIDADE = " & Me.txt_Entidade.Text & " AND X_FORNECEDOR = 1" & Get_Filtro_Entidade_Filial(Me)
                        Case Else : sSQL = "SELECT CD_ENTIDADE, " &
                                        "DS_ENTIDADE " &
                                        "FROM DBO.TBL_ENTIDADES " &
                                        "WHERE CD_ENTIDADE = " & Me.txt_Entidade.Text & Get_Filtro_Entidade_Filial(Me)
                    End Select


                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tabela, sSQL)
                    sSQL = String.Empty

                    'VERIFICA SE O CODIGO JA EXISTE
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Entidade, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        Me.lbl_Entidade.Text = Tabela("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With
                Tabela = Nothing
            Else
                Me.lbl_Entidade.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Entidade_Click(sender As Object, e As EventArgs) Handles btn_Entidade.Click
        Try
            ' The "_Entidade" suffix makes frm_Nome differ from the plain value used by the
            ' company and branch searches.
            frm_Nome = Mid(Me.Name, 1, 14) & "_Entidade"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "EVENTOS DO BOTAO EXECUTAR"

    ''' <summary>
    ''' Sends the print shortcut as a keystroke so the report starts through frm_Rel_Fiscal_KeyDown.
    ''' That keeps a single print path, but it depends on that handler receiving the key.
    ''' </summary>
    Private Sub btn_Executar_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click
        Try
            ' Busca_Descricao_Tecla turns the key code into the name SendKeys expects inside
            ' braces. If the name is not recognised, SendKeys throws, and the Catch reports it.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "EVENTOS DO COMBOBOX RELATORIOS"

    ''' <summary>
    ''' The layout list is rebuilt before the filters, so Configura_Filtros sees the new layout. A
    ''' layout change alone runs only the filter step.
    ''' </summary>
    Private Sub cmb_Relatorio_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Relatorio.SelectedIndexChanged

        Configura_Layout_Combo_Relatorios()

        Configura_Filtros()

    End Sub

    Private Sub cmb_Layout_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Layout.SelectedIndexChanged

        Configura_Filtros()

    End Sub

#End Region

#Region "EVENTOS DA DATA INICIAL"

    ''' <summary>
    ''' Dates pass 0 as ComFocus's last argument, while the code fields pass 1. The focus-lost calls
    ''' pass 1 for both.
    ''' </summary>
    Private Sub txt_DtInicial_GotFocus(sender As Object, e As EventArgs) Handles txt_DtInicial.GotFocus
        ComFocus(Me, Me.txt_DtInicial, "Data Inicial.", 0)
    End Sub

    Private Sub txt_DtInicial_LostFocus(sender As Object, e As EventArgs) Handles txt_DtInicial.LostFocus
        SemFocus(Me, Me.txt_DtInicial, 1)
    End Sub

    Private Sub txt_DtInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An empty date shows the required-field error but does not set e.Cancel, so focus can still
    ''' leave. Only text that Format_Data rejects blocks leaving the field.
    ''' </summary>
    Private Sub txt_DtInicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating
        Try
            If Me.txt_DtInicial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtInicial, "A Data Inicial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' Text made only of spaces gets past the empty check, but Trim turns it into "". Three
            ' spaces, for example, get neither the required message nor a format check.
            If Trim(Me.txt_DtInicial.Text) <> "" Then
                ' Format_Data receives the TextBox as well as its text, so it can change the
                ' field's contents as it checks them.
                If Format_Data(Me.txt_DtInicial, Me.txt_DtInicial.Text) = False Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "DATA FINAL"

    Private Sub txt_DtFinal_GotFocus(sender As Object, e As EventArgs) Handles txt_DtFinal.GotFocus
        ComFocus(Me, Me.txt_DtFinal, "Data Final.", 0)
    End Sub

    Private Sub txt_DtFinal_LostFocus(sender As Object, e As EventArgs) Handles txt_DtFinal.LostFocus
        SemFocus(Me, Me.txt_DtFinal, 1)
    End Sub

    Private Sub txt_DtFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same rules as the start date. The two dates are validated separately, and nothing here
    ''' compares the end date with the start date.
    ''' </summary>
    Private Sub txt_DtFinal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal.Validating
        Try
            If Me.txt_DtFinal.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtFinal, "A Data Final é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If Trim(Me.txt_DtFinal.Text) <> "" Then
                If Format_Data(Me.txt_DtFinal, Me.txt_DtFinal.Text) = False Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "EVENTOS DO COGIDO DA CARTEIRA"

    Private Sub txt_Carteira_GotFocus(sender As Object, e As EventArgs) Handles txt_Carteira.GotFocus
        ComFocus(Me, Me.txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(sender As Object, e As EventArgs) Handles txt_Carteira.LostFocus
        SemFocus(Me, Me.txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Carteira.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Carteira_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the wallet code. The shared flag read at load time decides which query is used. With
    ''' the flag off, only active wallets with X_ATIVO = 1 match. With it on, the SQL comes from
    ''' ValidarFiliaisCarteira.
    ''' </summary>
    Private Sub txt_Carteira_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Try
            If Me.txt_Carteira.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(Me.txt_Carteira.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()

                Dim Tabela As Recordset
                Tabela = New Recordset
                Dim sSQL As String
                With Tabela
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    If validarFiliaisCarteiraPagamento Then
                        ' CInt is applied to text that IsNumeric has already accepted. A number
                        ' outside the Integer range still makes CInt throw, and the Catch reports
                        ' that.
                        sSQL = ValidarFiliaisCarteira(CInt(Me.txt_Carteira.Text), False, False)
                    Else
                        sSQL = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & Me.txt_Carteira.Text & " AND (X_ATIVO = 1)"
                    End If

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tabela, sSQL)
                    sSQL = String.Empty

                    'VERIFICA SE O CODIGO JA EXISTE
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Carteira, "Nenhuma Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Both queries must return a DS_CARTEIRA column, because the label reads
                        ' it by that name.
                        Me.lbl_Carteira.Text = Tabela("DS_CARTEIRA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With
                Tabela = Nothing
            Else
                ' A non-numeric value clears only the label. Unlike the company and entity checks,
                ' this does not reset the error icon.
                Me.lbl_Carteira.Text = ""
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Carteira_Click(sender As Object, e As EventArgs) Handles btn_Carteira.Click
        Try
            ' The "_Carteira" suffix identifies this caller in frm_Nome. The generic search form
            ' gets "frm_Carteira" so that it searches wallets.
            frm_Nome = Mid(Me.Name, 1, 14) & "_Carteira"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "EVENTOS DO COGIDO DA FORMA DE PAGAMENTO"

    Private Sub txt_FrPagto_GotFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.GotFocus
        ComFocus(Me, Me.txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.LostFocus
        SemFocus(Me, Me.txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_FrPagto_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the payment method in the same way as the wallet. With the flag on,
    ''' ValidarFiliaisFormaPagamento builds the SQL. With it off, only active methods in
    ''' TBL_FINANCEIRO_FORMAS_PAGAMENTO match, and the label is filled from DS_FORMA_PAGAMENTO.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            If Me.txt_FrPagto.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(Me.txt_FrPagto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()

                Dim Tabela As Recordset = New Recordset
                Dim sSQL As String

                With Tabela
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    If validarFiliaisCarteiraPagamento Then
                        sSQL = ValidarFiliaisFormaPagamento(CInt(Me.txt_FrPagto.Text), False, False)
                    Else
                        sSQL = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & Me.txt_FrPagto.Text & " AND X_ATIVO = 1"
                    End If

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tabela, sSQL)
                    sSQL = String.Empty

                    ' With zero rows, e.Cancel keeps focus here until the code is corrected,
                    ' cleared to a non-numeric value, or made equal to txt_DescCampo.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, Me.txt_FrPagto, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        Me.lbl_FrPagto.Text = Tabela("DS_FORMA_PAGAMENTO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, Me.txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Tabela = Nothing
            Else
                ' As with the wallet, non-numeric input clears the label and leaves any earlier
                ' error icon in place.
                Me.lbl_FrPagto.Text = ""
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
