' Runs a simplified customer entry form. On load it sets tab order, permissions and toolbar hints,
' binds the shared ADO recordset TbClientes to the global connection, reads system and financial
' settings into form-level flags, and starts a blank record with Novo(0). Toolbar buttons do not
' act directly: each sends the keystroke mapped to its action code, so the work runs in whatever
' handler answers that key. Field handlers share one pattern: GotFocus shows a hint through
' ComFocus, LostFocus calls SemFocus, KeyPress filters characters, and Validating sets or clears a
' message on frm_Principal.ErrorProvider. The city code must be validated before the state
' registration (IE), because IE validation reads the state from the city label that city
' validation fills.
Imports ADODB
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Clientes_Simplificado
    Inherits System.Windows.Forms.Form

#Region "Declarações"

#End Region

#Region "Procedimentos"
    ''' <summary>
    ''' Prepares the form in a fixed order: tab order and permissions first, then images and
    ''' settings, then the recordset and configuration flags, and the blank record last, so Novo(0)
    ''' sees the flags already loaded.
    ''' </summary>
    Private Sub frm_Clientes_Simplificado_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim tabScheme As nMivorio.TabOrder.TabOrderManager.TabScheme
        Dim tabOrder = New nMivorio.TabOrder.TabOrderManager(Me)

        Try

            ' AcrossFirst is passed to the tab order manager built for this form, so tabbing
            ' follows that scheme and not the designer's TabIndex values.
            tabScheme = nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst
            tabOrder.SetTabOrder(tabScheme)

            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)
            ' TbClientes uses the shared connection with a client-side cursor; with ADO a client
            ' cursor lets RecordCount report the real row count.
            TbClientes.ActiveConnection = ConexaoBd.CnBanco
            TbClientes.CursorLocation = CursorLocationEnum.adUseClient
            Carrega_Configuracoes_Empresa()

            Dim ds_config_padrao As New DataSet
            ds_config_padrao = Funcoes.Get_Configuracoes_Padrao_Sistema()
            ' Each flag is read only when the settings query returns at least one table with a
            ' row; otherwise the flags keep their earlier values. ToString turns a DBNull column
            ' into an empty string rather than raising an error.
            If ds_config_padrao.Tables.Count > 0 Then
                If ds_config_padrao.Tables(0).Rows.Count > 0 Then
                    X_Classificacao_Obrigatorio = ds_config_padrao.Tables(0).Rows(0)("X_CLASSIFICACAO_CLIENTE_OBRIGATORIO").ToString
                    X_Grupo_Obrigatorio = ds_config_padrao.Tables(0).Rows(0)("X_GRUPO_CLIENTE_OBRIGATORIO").ToString
                    X_Obrigatorio_Informar_Email_Cadastro_Cliente = ds_config_padrao.Tables(0).Rows(0)("X_EMAIL_CLIENTE_OBRIGATORIO").ToString
                    X_Cliente_Simplificado_Bloquear_Vendas_Prazo = ds_config_padrao.Tables(0).Rows(0)("X_CLIENTE_SIMPLIFICADO_BLOQUEAR_VENDAS_A_PRAZO").ToString
                End If
            End If

            ' The financial settings follow the same guard: only the first row's payment-method
            ' group is copied into Ds_Grupo_Formas_Pagamento_Financeiro.
            Dim ds_config_financ As New DataSet
            ds_config_financ = Funcoes.Get_Configuracoes_Financeiras()
            If ds_config_financ.Tables.Count > 0 Then
                If ds_config_financ.Tables(0).Rows.Count > 0 Then
                    Ds_Grupo_Formas_Pagamento_Financeiro = ds_config_financ.Tables(0).Rows(0)("DS_GRUPO_FORMA_PAGAMENTO").ToString
                End If
            End If

            Novo(0)

            ' CEP search starts disabled. ValidarBotaoBuscarCep re-evaluates it after each city
            ' validation.
            btnBuscarCep.Enabled = False

            ' Extra form configuration applies only when the caller recorded in the global
            ' frm_Chamou is the NFS-e import form.
            If frm_Chamou = "frm_Importar_NFSe" Then
                CarregarConfiguracoesFormulario()
            End If

        Catch ex As Exception
            ' Each handler in this form reports failures the same way: the message plus the
            ' current method's name, passed to Trata_Erros with the form name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_IE_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_IE.GotFocus
        ComFocus(Me, txt_IE, "Inscrição Estadual.", 0)
    End Sub
    Private Sub txt_IE_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_IE.KeyPress
        ' The typed character is replaced by whatever Letras returns for it. The False flag
        ' differs from the city field, which passes True.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_IE_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_IE.LostFocus
        SemFocus(Me, txt_IE, 1)
    End Sub
    ''' <summary>
    ''' Needs lbl_Cidade in the form "CITY/UF", as written by txt_Cidade_Validating, because the
    ''' state after the slash picks the IE rules. With no city, it leaves the error and exits
    ''' without setting e.Cancel, so focus can still move on.
    ''' </summary>
    Private Sub txt_IE_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_IE.Validating
        Try
            Dim Vt_Cidade() As String
            If lbl_Cidade.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_IE, "Cidade não informada impossível válidar Inscrição Estadual.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                ' "CIDADE/UF" splits into ("CIDADE", "UF"), and index 1 gives the state. A label
                ' with no slash makes index 1 throw, which the Catch reports.
                Vt_Cidade = Split(lbl_Cidade.Text, "/")
                If Trim(txt_IE.Text) = "" Then
                    ' A blank IE is stored as "ISENTO" before checking, so the check always
                    ' receives a value.
                    txt_IE.Text = "ISENTO"
                End If
                ' CheckIE returns an error text, or an empty string when the IE suits the state.
                ' The provider is set first so GetError can test the result.
                Provider_Erro(frm_Principal.ErrorProvider, txt_IE, CheckIE(txt_IE.Text, Trim(Vt_Cidade(1))), ErrorIconAlignment.MiddleLeft)
                If frm_Principal.ErrorProvider.GetError(txt_IE) <> "" Then
                    ' On failure the message is set again with the typed value appended, so the
                    ' user sees which number was rejected.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_IE, CheckIE(txt_IE.Text, Trim(Vt_Cidade(1))) + " - " + txt_IE.Text, ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_IE, "", ErrorIconAlignment.MiddleLeft)
                    ' Only a valid IE is rewritten with the state's mask.
                    txt_IE.Text = Mascara_IE(Trim(Vt_Cidade(1)), txt_IE.Text)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' The braces form SendKeys' named-key syntax, so Busca_Descricao_Tecla must return a
            ' key name that SendKeys recognises. The other toolbar buttons follow the same pattern
            ' with their own action codes.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Records this form as the caller before the search key is sent, so the search can
            ' tell where it was opened from.
            frm_Chamou = Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Regiao_TextChanged(sender As System.Object, e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' Runs after Load. When a customer form opened this one with "CHAMOU_CADASTRO", the caller's
    ''' name is kept in frm_Detalhamento, and a positive Codigo_Pesquisado is loaded through
    ''' Localizar. Any other caller value does nothing here.
    ''' </summary>
    Private Sub frm_Clientes_Simplificado_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try

            Select Case frm_Chamou

                Case "CHAMOU_CADASTRO"
                    frm_Detalhamento = frm_Nome
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                    End If

            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrCNPJ_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCNPJ.GotFocus
        ComFocus(Me, txt_NrCNPJ, "Número do CNPJ/CPF.", 0)
    End Sub
    Private Sub txt_NrCNPJ_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCNPJ.LostFocus
        SemFocus(Me, txt_NrCNPJ, 1)
    End Sub
    ''' <summary>
    ''' Accepts only 11 digits (CPF) or 14 digits (CNPJ) once punctuation is stripped. Errors are
    ''' shown through the provider but e.Cancel is never set, so focus is not held.
    ''' </summary>
    Private Sub txt_NrCNPJ_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrCNPJ.Validating
        Try
            If Trim(txt_NrCNPJ.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "Número do CNPJ / CPF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                ' Text equal to txt_DescCampo is left untouched and raises no error.
                If txt_NrCNPJ.Text <> txt_DescCampo Then
                    ' Stripping "." "/" "-" lets masked and unmasked input be measured alike; for
                    ' example "123.456.789-09" becomes 11 digits and is treated as a CPF.
                    txt_NrCNPJ.Text = Replace(txt_NrCNPJ.Text, ".", "")
                    txt_NrCNPJ.Text = Replace(txt_NrCNPJ.Text, "/", "")
                    txt_NrCNPJ.Text = Replace(txt_NrCNPJ.Text, "-", "")

                    If Len(txt_NrCNPJ.Text) <> 14 And Len(txt_NrCNPJ.Text) <> 11 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "Informe um CNPJ ou CPF Válido..", ErrorIconAlignment.MiddleLeft)
                    Else
                        If Len(txt_NrCNPJ.Text) = 11 Then
                            If CPF_Valido(txt_NrCNPJ.Text) Then
                                ' Rebuilds the CPF mask as 3.3.3-2 digits. Mid positions 1, 4, 7
                                ' and 10 cover the 11 digits exactly.
                                txt_NrCNPJ.Text = Mid(txt_NrCNPJ.Text, 1, 3) & "." & Mid(txt_NrCNPJ.Text, 4, 3) & "." & Mid(txt_NrCNPJ.Text, 7, 3) & "-" & Mid(txt_NrCNPJ.Text, 10, 2)
                                ' The duplicate check runs after masking, so it sees the formatted
                                ' number.
                                Verifica_CNPJ_CPF_Duplicado()
                                Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "", ErrorIconAlignment.MiddleLeft)
                            Else
                                Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "O Número " & txt_NrCNPJ.Text & " é um CPF Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
                            End If
                        ElseIf Len(txt_NrCNPJ.Text) = 14 Then
                            If UtilitarioTexto.CnpjValido(txt_NrCNPJ.Text) Then
                                ' Rebuilds the CNPJ mask as 2.3.3/4-2 digits from positions 1, 3,
                                ' 6, 9 and 13 of the 14 digits.
                                txt_NrCNPJ.Text = Mid(txt_NrCNPJ.Text, 1, 2) & "." & Mid(txt_NrCNPJ.Text, 3, 3) & "." & _
                                Mid(txt_NrCNPJ.Text, 6, 3) & "/" & Mid(txt_NrCNPJ.Text, 9, 4) & "-" & Mid(txt_NrCNPJ.Text, 13, 2)
                                Verifica_CNPJ_CPF_Duplicado()
                                Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "", ErrorIconAlignment.MiddleLeft)
                            Else
                                Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "O Número " & txt_NrCNPJ.Text & " é um CNPJ Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
        Try

            Call ComFocus(Me, txt_Entidade, "Razão Social do Cliente.", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
        Try

            Call SemFocus(Me, txt_Entidade, 1)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        Try

            ' A blank name only sets the error; it does not cancel validation.
            If Trim(txt_Entidade.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nome do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                ' The trade name defaults to the legal name only when it is still empty, so a
                ' trade name already typed is kept.
                If txt_Fantasia.Text = "" Then
                    txt_Fantasia.Text = txt_Entidade.Text
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Fantasia_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Fantasia.GotFocus
        ComFocus(Me, txt_Fantasia, "Nome Fantasia do Cliente.", 0)
    End Sub
    Private Sub txt_Fantasia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Fantasia.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Fantasia_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Fantasia.LostFocus
        SemFocus(Me, txt_Fantasia, 1)
    End Sub

    Private Sub txt_CEP_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CEP.GotFocus
        ComFocus(Me, txt_CEP, "Número do CEP.", 1)
    End Sub
    Private Sub txt_CEP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CEP.KeyPress
        ' Numeros receives the character code and returns a code, which is turned back into the
        ' character the box receives.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_CEP_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CEP.LostFocus
        SemFocus(Me, txt_CEP, 1)
    End Sub
    ''' <summary>
    ''' Hyphens are removed before testing, so "12345-678" and "12345678" both count as 8 digits and
    ''' trigger the lookup.
    ''' </summary>
    Private Sub txt_CEP_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CEP.Validating
        Try
            If Trim(Replace(txt_CEP.Text, "-", "")) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "Número do CEP é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                ' Text equal to txt_DescCampo skips the lookup and the length check.
                If txt_CEP.Text <> txt_DescCampo Then
                    If Len(Replace(txt_CEP.Text, "-", "")) = 8 Then
                        ' The masked CEP is copied to the shared CEP variable before Get_CEP runs.
                        ' Get_CEP then fills city code, city label, district, address and Ds_UF
                        ' from it.
                        CEP = txt_CEP.Text
                        Get_CEP(txt_CEP, txt_Cidade, lbl_Cidade, txt_Bairro, txt_Endereco, Ds_UF, False, True)
                    Else
                        If Trim(txt_CEP.Text) = "" Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "Número do CEP é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                        Else
                            ' Any length other than 8 after removing hyphens is reported as
                            ' invalid.
                            Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "Número do CEP Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cidade.GotFocus
        ComFocus(Me, txt_Cidade, "Código da Cidade do Cliente.", 1)
    End Sub
    ''' <summary>
    ''' The search key configured in Cd_Campo_Pesq opens the city search exactly as the button does.
    ''' </summary>
    Private Sub txt_Cidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Cidade.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Cidade_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Cidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cidade.KeyPress
        ' Passes True where the other text fields pass False, so Letras treats the city field
        ' differently.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub
    Private Sub txt_Cidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cidade.LostFocus
        SemFocus(Me, txt_Cidade, 1)
    End Sub
    ''' <summary>
    ''' A numeric entry is looked up as a city code. Any other non-empty entry is used as a search
    ''' term for the city search form. On success it fills lbl_Cidade, which IE validation later
    ''' splits to get the state.
    ''' </summary>
    Private Sub txt_Cidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Cidade.Validating

        Try

            If txt_Cidade.Text = txt_DescCampo Then
                Exit Sub
            Else
                If IsNumeric(txt_Cidade.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cidade."
                    ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                    Application.DoEvents()

                    ' A client-side cursor is set before opening, so RecordCount below holds the
                    ' real number of rows.
                    Dim TbCidade As Recordset = New Recordset
                    Dim Ds_Sql As String

                    With TbCidade
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With
                    Ds_Sql = "SELECT CD_CIDADE, DS_CIDADE, DS_UF, X_ESTRANGEIRA FROM DBO.SEL_ENDERECO_CIDADES WHERE CD_CIDADE = " & txt_Cidade.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbCidade, Ds_Sql)
                    Ds_Sql = String.Empty
                    ' An unknown code sets e.Cancel, which keeps focus in the field until a valid
                    ' code is entered.
                    If TbCidade.RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Nenhuma Cidade com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Stored as "DS_CIDADE/DS_UF"; txt_IE_Validating depends on this
                        ' slash-separated format.
                        lbl_Cidade.Text = TbCidade.Fields("DS_CIDADE").Value & "/" & TbCidade.Fields("DS_UF").Value
                        ' X_ESTRANGEIRA is copied into a form-level variable, so other code can
                        ' read it.
                        X_ESTRANGEIRA = TbCidade.Fields("X_ESTRANGEIRA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "", ErrorIconAlignment.MiddleLeft)
                        ' A valid city also clears any CEP error, since the CEP-related message no
                        ' longer applies.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is closed and released on both the found and not-found paths
                    ' before the button state is refreshed.
                    TbCidade.Close()
                    TbCidade = Nothing

                    ValidarBotaoBuscarCep()
                    Exit Sub
                Else
                    If txt_Cidade.Text <> "" Then
                        ' Sets frm_Nome before opening the search, so the search can identify this
                        ' form as its caller. The typed text is passed as the initial search
                        ' value.
                        frm_Nome = Me.Name
                        frm_PesqCidade.valorPesquisar = txt_Cidade.Text
                        Centra_Pesquisa(frm_PesqCidade, "frm_Clientes_Simplificado", False, False)
                    End If
                    ' If the field still does not hold a numeric code after the search, both the
                    ' field and the city label are cleared. That leaves IE validation with no city
                    ' until one is chosen.
                    If Not IsNumeric(txt_Cidade.Text) Then
                        txt_Cidade.Text = ""
                        lbl_Cidade.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Código do Cidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If
            ' Reached only on the non-numeric path; the numeric path refreshes the button and
            ' exits, and the txt_DescCampo case exits without refreshing it.
            ValidarBotaoBuscarCep()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

#End Region

End Class
