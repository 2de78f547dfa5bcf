' Lets the user narrow a list of service orders by branch, entity, wallet ("carteira") and a value
' range, and mark the orders that will be grouped together. Each lookup field is checked against
' its database table when it loses focus. The list lives in TMP_ORDEM_SERVICO_AGRUPAMENTO and
' every query is scoped to Codigo_Usuario, so each user marks only their own rows. The search and
' exit buttons send the configured key through SendKeys, so they run the same code as the keyboard
' shortcuts in the form's KeyDown handler. Load reads the setting that the wallet check relies on,
' so it must run before that check.
Imports dalroLor.Funcoes
Imports dalroLor.Configurações
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Enumeradores
Imports calviFen.DeclaracaoImportacao.Modelos.Servicos

Partial Public Class frm_Ordem_Servico_Agrupamento
    Inherits System.Windows.Forms.Form

#Region "Métodos Privados"
    ''' <summary>
    ''' Returns one label built by SQL Server from a single order row in the form "OS:&lt;code&gt;
    ''' PLACA:&lt;plate&gt; KM:&lt;km&gt;". The mileage is converted to INTEGER before VARCHAR, so
    ''' any fractional part is dropped. For example, order 15 with mileage 1200.7 gives
    ''' "...KM:1200". Under SQL Server's default null concatenation, a NULL plate or mileage makes
    ''' the whole label NULL.
    ''' </summary>
    Private Function BuscarPlacaKmOrdem(ByVal cdOrdem As Integer) As String
        Return Funcoes.retornarValorConsulta(Of String)(String.Format("SELECT 'OS:' + CONVERT(VARCHAR,CD_ORDEM) + ' PLACA:' + CONVERT(VARCHAR, NR_PLACA) + ' KM:' + CONVERT(VARCHAR, CONVERT(INTEGER,NR_QUILOMETRAGEM)) FROM TBL_ORDEM_SERVICO where CD_ORDEM = {0}", cdOrdem), Nothing, False)
    End Function

    ''' <summary>
    ''' Checks whether every marked order shares one referring-seller code. The ByRef argument is
    ''' both the input and the output: if it is blank, the first row fills it in, and on a mismatch
    ''' it is cleared and False is returned. Only the argument is trimmed, not the field value. For
    ''' example, rows "7","7" with a blank argument give True with "7". Rows "7","" give False and a
    ''' blank argument. Rows "","","7" give True with "7", because a blank argument is filled in
    ''' again from each row. With no rows the result is False and the argument is unchanged.
    ''' </summary>
    Private Function Verifica_Mesmo_Vendedor_Indicador(ByRef Cd_Vendedor_Indicador As String) As Boolean
        Try
            Dim Rst_Agrupador As New ADODB.Recordset
            ' Uses the same conditions as the grid filter in btn_Todos_Click, so it checks exactly
            ' the rows the user sees marked.
            Dim Sql_Agrupador As String = "SELECT * FROM DBO.TMP_ORDEM_SERVICO_AGRUPAMENTO " & _
                                          "WHERE (CD_ORDEM > 0) AND " & _
                                          "(VL_TOTAL > 0) AND " & _
                                          "(X_AGRUPAR = 1) AND " & _
                                          "(CD_USUARIO = " & Codigo_Usuario & ") " & _
                                          "ORDER BY CD_CLIENTE"
            Dim Igual As Boolean = False
            Dim Vendedor_Indicador As String = String.Empty
            With Rst_Agrupador
                .ActiveConnection = CnBanco
                ' A client-side cursor makes ADO report a real RecordCount, which the check below
                ' depends on.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst_Agrupador, Sql_Agrupador)

            If Rst_Agrupador.RecordCount > 0 Then
                Do While Rst_Agrupador.EOF = False
                    ' A NULL code counts as "", so orders without a referring seller take part in
                    ' the comparison as blanks.
                    If IsDBNull(Rst_Agrupador.Fields("CD_VENDEDOR_INDICADOR").Value) Then
                        Vendedor_Indicador = ""
                    Else
                        Vendedor_Indicador = Rst_Agrupador.Fields("CD_VENDEDOR_INDICADOR").Value
                    End If
                    If Trim(Cd_Vendedor_Indicador) = "" Then
                        Cd_Vendedor_Indicador = Vendedor_Indicador
                        Igual = True
                    Else
                        ' On the first different code, the loop stops at once. Clearing the
                        ' argument tells the caller there is no single common seller.
                        If Trim(Cd_Vendedor_Indicador) <> Vendedor_Indicador Then
                            Cd_Vendedor_Indicador = String.Empty
                            Igual = False
                            Exit Do
                        Else
                            Igual = True
                        End If
                    End If
                    Rst_Agrupador.MoveNext()
                Loop
            End If
            Rst_Agrupador.Close()
            Rst_Agrupador = Nothing
            Return Igual
        Catch Excecao As Exception
            ' After an error the function ends without reaching Return, so Visual Basic gives the
            ' Boolean default, False.
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally

        End Try
    End Function

#End Region

#Region "Eventos Do Formulário"

    ''' <summary>
    ''' Dispatches the configured function keys. Each one acts only when Shift is not held, and the
    ''' buttons reach this handler through SendKeys.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Agrupamento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                ' Reloads the grid with True and an empty filter. btn_Todos_Click instead passes
                ' False and an explicit filter.
                Carrega_Grid(True, "")
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "", "")
                ' Leaves at once, so no later key check runs after the table-information call.
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally

        End Try

    End Sub
    Private Sub frm_Ordem_Servico_Agrupamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try

            ' Every key press on the form goes through Enter_Tab.
            Call Enter_Tab(Me, e)

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Sets up the form in order: control state, permissions, menu tips, header, images and saved
    ''' settings, and only then the business services and the initial status.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Agrupamento_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            Call Type_Cast(Me)
            ' Sets Linha_Atual, a value shared with the rest of the class, before any grid work
            ' happens.
            Linha_Atual = 999

            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, nav_Bar)
            Call Alinha_Header()
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            ' Starts the grouping method on its first entry, so the combo is never left without a
            ' selection.
            cmb_Metodo_Agrupamento.SelectedIndex = 0
            ' Read once per load. txt_Carteira_Validating checks this flag to choose which wallet
            ' query to run.
            validarFiliaisCarteiraPagamento = Funcoes.retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

            ' Both services are created once per form instance. The second one is bound to the
            ' user, branch and company in Variaveis at load time.
            _faturamentoAgrupado = New Mivorio.Empresarial.Negocios.Faturamento.FaturamentoAgrupadoServico(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
            _ordemServicosServico = New Mivorio.Empresarial.Negocios.Faturamento.OrdemServicosServico(Variaveis.Codigo_Usuario, Variaveis.Codigo_Filial, Variaveis.Codigo_Empresa)

            txt_Status.Text = CStr(1)
            ' Calls the validating handler directly after setting the status to 1, so its lookup
            ' runs at startup. The fresh CancelEventArgs is thrown away, so a Cancel set there has
            ' no effect.
            txt_Status_Validating(sender, New System.ComponentModel.CancelEventArgs)
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally

        End Try
    End Sub
    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub
    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        Call SemFocus(Me, txt_Filial, 1)
    End Sub
    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' Each typed character is replaced by the code NumerosP returns for it.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown

        Try
            ' The configured lookup key opens the same branch search as the button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then Call btn_Filial_Click(sender, e)
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' An empty or non-numeric entry clears the label and the error and is accepted. A numeric code
    ''' must exist for the current company, or Cancel keeps the focus here.
    ''' </summary>
    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating

        Try
            ' When the field still shows the shared placeholder text, no check is made.
            If txt_Filial.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                ' Gives the status bar a chance to repaint before the query blocks the interface.
                Application.DoEvents()
                Dim Rst_Filial As New ADODB.Recordset
                Dim Sql_Filial As String
                With Rst_Filial
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With
                Sql_Filial = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst_Filial, Sql_Filial)
                Sql_Filial = String.Empty
                If Rst_Filial.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' The branch description appears in the label only when a matching row exists.
                    lbl_Filial.Text = Rst_Filial.Fields("DS_FILIAL").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
                Rst_Filial.Close()
                Rst_Filial = Nothing
            Else
                lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally

        End Try
    End Sub
    Private Sub btn_Filial_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Filial.Click

        Try
            Variaveis.frm_Nome = Me.Name
            ' Stores this form's name in the shared Variaveis.frm_Nome before Centra_Pesquisa
            ' opens the branch search.
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally

        End Try
    End Sub
    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
        Call ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
    End Sub
    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
        Call SemFocus(Me, txt_Entidade, 1)
    End Sub
    Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown

        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then Call btn_Entidade_Click(sender, e)
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Works the same way as the branch check, but the entity code is not limited to the current
    ''' company. Only DS_ENTIDADE from the result is used.
    ''' </summary>
    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating

        Try
            If txt_Entidade.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Entidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()
                Dim Rst_Filial As New ADODB.Recordset
                Dim Sql_Filial As String
                With Rst_Filial
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With
                Sql_Filial = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Entidade.Text
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst_Filial, Sql_Filial)
                Sql_Filial = String.Empty
                If Rst_Filial.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    ' Setting Cancel keeps the focus in the entity field until a valid code or a
                    ' non-numeric value is entered.
                    e.Cancel = True
                Else
                    lbl_Entidade.Text = Rst_Filial.Fields("DS_ENTIDADE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
                Rst_Filial.Close()
                Rst_Filial = Nothing
            Else
                lbl_Entidade.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally

        End Try
    End Sub
    Private Sub btn_Entidade_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click

        Try
            Variaveis.frm_Nome = Me.Name
            ' Uses the plain form name, the same as the branch search. Only the wallet search adds
            ' a suffix.
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally

        End Try
    End Sub
    Private Sub txt_VlInicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlInicial.GotFocus

        Try
            ' The value fields pass 0 as the last ComFocus argument, while the code fields pass 1.
            Call ComFocus(Me, txt_VlInicial, "Valor Inicial de Pesquisa.", 0)
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally

        End Try
    End Sub
    Private Sub txt_VlInicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlInicial.LostFocus

        Try
            Call SemFocus(Me, txt_VlInicial, 1)
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally

        End Try
    End Sub
    Private Sub txt_VlInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlInicial.KeyPress
        ' NumerosD also receives the text already in the active control, so the result for a key
        ' can depend on what has been typed so far.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlInicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlInicial.Validating

        Try
            ' Each change to the initial value overwrites the final value. For example, typing 100
            ' makes the range 100 to 100, and the user must then edit the final value to widen it.
            txt_VlFinal.Text = txt_VlInicial.Text
            Call Formata_Campos()
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally

        End Try
    End Sub
    Private Sub txt_VlFinal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlFinal.GotFocus

        Try
            Call ComFocus(Me, txt_VlFinal, "Valor Final de Pesquisa.", 0)
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally

        End Try
    End Sub
    Private Sub txt_VlFinal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlFinal.LostFocus

        Try
            Call SemFocus(Me, txt_VlFinal, 1)
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally

        End Try
    End Sub
    Private Sub txt_VlFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlFinal.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlFinal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlFinal.Validating

        Try
            Call Formata_Campos()
            ' Formata_Campos runs first, and the comparison then reads both fields through CDbl. A
            ' final value below the initial one (50 against 100) only shows an error, because
            ' Cancel is not set. Equal values pass.
            If CDbl(txt_VlFinal.Text) < CDbl(txt_VlInicial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "Valor Final deve ser Maior que o Valor Inicial.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                ' On a valid range, the errors on both fields are cleared, since either field may
                ' have been flagged before.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally

        End Try
    End Sub
    Private Sub frm_Ordem_Servico_Agrupamento_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Try
            ' Formats the fields once the form is visible, after the status lookup started by
            ' Load.
            Call Formata_Campos()
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally

        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click

        Try
            ' Sends the configured search key wrapped in braces, so the search runs in the form's
            ' KeyDown handler.
            Call SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Pesquisar) & "}")
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally

        End Try
    End Sub
    Private Sub btn_Limpar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Limpar.Click
        Try
            ' Runs the same first step as Load and then formats the fields again. The grid is not
            ' reloaded.
            Call Type_Cast(Me)
            Call Formata_Campos()
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally

        End Try
    End Sub
    Private Sub txt_Carteira_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.GotFocus
        Call ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub
    Private Sub txt_Carteira_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, txt_Carteira, 1)
    End Sub
    Private Sub txt_Carteira_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' The wallet field filters keys with Numeros, while the branch and entity fields use
        ' NumerosP.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Carteira_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown

        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then Call btn_Carteira_Click(sender, e)
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Accepts a blank or non-numeric entry in the same way as the other code fields. A numeric
    ''' code is looked up, and Cancel is set when it is not found.
    ''' </summary>
    Private Sub txt_Carteira_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating

        Try
            If txt_Carteira.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Carteira.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()
                Dim Rst_Carteira As New ADODB.Recordset
                Dim Sql_Carteira As String
                With Rst_Carteira
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' With branch validation turned on, the query text comes from
                ' ValidarFiliaisCarteira. Otherwise only active wallets match. Either query must
                ' return DS_CARTEIRA, because the label below reads that column.
                If validarFiliaisCarteiraPagamento Then
                    Sql_Carteira = ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False)
                Else
                    Sql_Carteira = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_ATIVO = 1)"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst_Carteira, Sql_Carteira)
                Sql_Carteira = String.Empty
                If Rst_Carteira.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Carteira.Text = Rst_Carteira.Fields("DS_CARTEIRA").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
                Rst_Carteira.Close()
                Rst_Carteira = Nothing
            Else
                lbl_Carteira.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally

        End Try
    End Sub
    Private Sub btn_Carteira_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Carteira.Click

        Try
            ' The "_Carteira" suffix sets this search apart from the branch and entity searches,
            ' which store the plain form name.
            Variaveis.frm_Nome = Me.Name & "_Carteira"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally

        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click

        Try
            ' Sends the configured exit key, so closing goes through the same KeyDown handling as
            ' the keyboard.
            Call SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Marks every temporary row of the current user, then reloads the grid showing only marked
    ''' rows with a positive order code and total. Rows with a zero total are marked too but stay
    ''' hidden.
    ''' </summary>
    Private Sub btn_Todos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Todos.Click

        Try
            frm_Principal.st_Status.Text = "Aguarde... Marcando Todos os Pedidos."
            Application.DoEvents()
            Application.DoEvents()
            Call CnBanco.Execute("UPDATE DBO.TMP_ORDEM_SERVICO_AGRUPAMENTO SET X_AGRUPAR = 1 WHERE CD_USUARIO = " & Codigo_Usuario)
            Call Carrega_Grid(False, "(CD_ORDEM > 0) AND (VL_TOTAL > 0) AND (CD_USUARIO = " & Codigo_Usuario & ") AND (X_AGRUPAR = 1)")
            ' Reached only when the update and the reload succeed. After an error the status bar
            ' still shows the waiting message.
            frm_Principal.st_Status.Text = "Pronto."
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally

        End Try
    End Sub

#End Region

End Class
