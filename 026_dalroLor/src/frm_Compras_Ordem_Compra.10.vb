' Sets up the purchase order form and checks its header lookups: supplier, carrier, portfolio
' (Carteira) and payment method. The Load handler creates the services, reads purchase, user and
' branch settings into form fields, applies permissions and layout, and then calls Novo(0). Each
' lookup field works the same way: ComFocus/SemFocus on focus changes, a KeyPress filter, a search
' form opened by a key or a button, and a Validating handler that queries an ADODB recordset on
' ConexaoBd.CnBanco and fills a description label or sets an error icon. Flags read in Load, such
' as X_Nome_Padrao_Transportador and validarFiliaisCarteiraPagamento, decide how the later
' validations behave, so Load must run first.
Imports nMivorio.TabOrder
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Compras
Imports Mivorio.Empresarial.Negocios.Empresas.AdequacaoRamoAtividade
Imports Mivorio.Empresarial.Negocios.Faturamento.Cadastros
Imports Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa

Partial Public Class frm_Compras_Ordem_Compra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Order matters here: the services need _contextoIoc, AdequarTelaConformeRamoAtividade reuses
    ''' that context, and Novo(0) runs only after every setting is loaded. Any exception goes to
    ''' Trata_Erros with the method name, and the remaining steps, including Novo(0), are skipped.
    ''' </summary>
    Private Sub frm_Compras_Ordem_Compra_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim TbOrdern As New TabOrderManager(Me)

        Try
            ' All four services share this one BancoContexto together with the current user,
            ' branch and company codes.
            _contextoIoc = IoC.Kernel.Get(Of BancoContexto)()
            _contextoRepositorio = RepositorioBaseEmpresarial.ObterInstancia
            _departamentoServico = New DepartamentoServico(_contextoIoc, Codigo_Usuario, Codigo_Filial, Codigo_Empresa)
            _ordemCompraServico = New OrdemCompraServico(_contextoIoc, Codigo_Usuario, Codigo_Filial, Codigo_Empresa)
            _buscarUsuarioServico = New BuscarUsuarioServico(_contextoIoc)
            _compraConfiguracaoServico = New CompraConfiguracaoServico(_contextoIoc, Codigo_Usuario, Codigo_Filial, Codigo_Empresa)

            ' AcrossFirst builds the tab sequence row by row across the form before moving down.
            Dim xOrdem As TabOrderManager.TabScheme = TabOrderManager.TabScheme.AcrossFirst
            TbOrdern.SetTabOrder(xOrdem)

            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            ' CursorLocation 3 is ADO's client-side cursor, which lets RecordCount report the real
            ' row count that the later checks test against zero.
            TbOrdemCompra.ActiveConnection = ConexaoBd.CnBanco
            TbOrdemCompra.CursorLocation = 3
            TbOrdemCompra_Total.ActiveConnection = ConexaoBd.CnBanco
            TbOrdemCompra_Total.CursorLocation = 3

            ' Each settings block reads only row 0 of table 0. If the dataset has no table or no
            ' row, the form fields keep whatever values they already had.
            Dim Rst_Espelho As New DataSet
            Rst_Espelho = Get_Configuracoes_Compras()
            If Rst_Espelho.Tables.Count > 0 Then
                If Rst_Espelho.Tables(0).Rows.Count > 0 Then
                    ' These columns are stored as strings through ToString. Later code, such as
                    ' the carrier check against False, relies on VB converting strings like "True"
                    ' or "False".
                    X_Permite_Alterar_OC_Autorizada = Rst_Espelho.Tables(0).Rows(0).Item("X_ALTERA_ORDEM_COMPRA_AUTORIZADA").ToString()
                    X_Nome_Padrao_Transportador = Rst_Espelho.Tables(0).Rows(0).Item("X_NOME_PADRAO_TRANSPORTADOR").ToString()
                    X_Detalhar_Abrir_Custos_Automaticamente_Ordem_Compra = Rst_Espelho.Tables(0).Rows(0).Item("X_DETALHAR_CUSTOS_AUTOMATICAMENTE_ORDEM_COMPRA").ToString()
                    X_Calcular_Parcelas_De_Acordo_Com_Dt_Entrega = Rst_Espelho.Tables(0).Rows(0).Item("X_CALCULAR_PARCELAS_DE_ACORDO_COM_DT_ENTREGA").ToString()
                    ' X_Obriga_Conta_Contabil is taken from the settings only when
                    ' Verifica_Dados_Adicionais_Filial returns True; otherwise it is left
                    ' untouched.
                    If Verifica_Dados_Adicionais_Filial() = True Then
                        X_Obriga_Conta_Contabil = Rst_Espelho.Tables(0).Rows(0).Item("X_OBRIGA_CONTA_CONTABIL").ToString()
                    End If
                    xCopiarDesdobramento = Rst_Espelho.Tables(0).Rows(0).Item("X_COPIAR_DESDOBRAMENTO_CUSTO_ORDEM_COMPRA").ToString()
                End If
            End If

            ' Gives the user's default department code and description, which stay in form fields
            ' for later use.
            Dim rstDadosUsuario As New DataSet
            rstDadosUsuario = Get_Configuracoes_Usuario()

            If rstDadosUsuario.Tables.Count > 0 Then
                If rstDadosUsuario.Tables(0).Rows.Count > 0 Then
                    codigoDepartamentoUsuario = rstDadosUsuario.Tables(0).Rows(0).Item("CD_DEPARTAMENTO").ToString
                    descricaoDepartamentoUsuario = rstDadosUsuario.Tables(0).Rows(0).Item("DS_DEPARTAMENTO").ToString
                End If
            End If

            ' Copies the branch's SKC connection columns (database, user, port, server and the
            ' DS_SENHA_SKC column) into form fields.
            Dim Rst_Espelho2 As New DataSet
            Rst_Espelho2 = Get_Configuracoes_Filial_Dados_Adicionais()
            If Rst_Espelho2.Tables.Count > 0 Then
                If Rst_Espelho2.Tables(0).Rows.Count > 0 Then
                    Ds_Banco_Dados_SKC = Rst_Espelho2.Tables(0).Rows(0).Item("DS_BANCO_DADOS_SKC").ToString()
                    Ds_Senha_SKC = Rst_Espelho2.Tables(0).Rows(0).Item("DS_SENHA_SKC").ToString()
                    Ds_Usuario_SKC = Rst_Espelho2.Tables(0).Rows(0).Item("DS_USUARIO_SKC").ToString()
                    Nr_Porta_SKC = Rst_Espelho2.Tables(0).Rows(0).Item("NR_PORTA_SKC").ToString()
                    Ds_Endereco_Servidor_SKC = Rst_Espelho2.Tables(0).Rows(0).Item("DS_ENDERECO_SERVIDOR_SKC").ToString()
                End If
            End If

            ' Uses AndAlso, so Rows is read only when a table exists.
            Dim resSetFilial As DataSet = Get_Configuracoes_Filial()

            If resSetFilial.Tables.Count > 0 AndAlso resSetFilial.Tables(0).Rows.Count > 0 Then
                Nr_Regime_Apuracao_Custo = resSetFilial.Tables(0).Rows(0).Item("NR_REGIME_APURACAO_CUSTOS").ToString()
            End If

            ' With regime 0 or 2 the costs button is disabled. Nothing here enables it again for
            ' other values, so it keeps its designer state in those cases.
            If Nr_Regime_Apuracao_Custo = 0 Or Nr_Regime_Apuracao_Custo = 2 Then
                btn_Custos.Enabled = False
            End If

            ' This flag decides whether the portfolio and payment method lookups build their query
            ' through ValidarFiliaisCarteira/ValidarFiliaisFormaPagamento or through the fixed
            ' query against the plain tables.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

            Call Carrega_Configuracoes_Usuario()
            AdequarTelaConformeRamoAtividade(Codigo_Empresa)

            ' Cleared before Novo(0) so that the loading steps do not count as a user change.
            X_Alterou_Valores = False

            Call Novo(0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The company's line-of-business adaptation drives both the label and the text box, so they
    ''' always show or hide together.
    ''' </summary>
    Private Sub AdequarTelaConformeRamoAtividade(codigoEmpresa As Integer)
        Dim adequacaoRamoAtividadeServico As New AdequacaoRamoAtividadeServico(_contextoIoc, codigoEmpresa)

        LabelNotaEmpenho.Visible = adequacaoRamoAtividadeServico.ExisteAdequacao
        txt_NotaEmpenho.Visible = adequacaoRamoAtividadeServico.ExisteAdequacao

        ' Gives the order code field the initial focus.
        txt_Codigo.Select()
    End Sub

    Private Sub txt_Fornecedor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Fornecedor.GotFocus
        Call ComFocus(Me, txt_Fornecedor, "Código do Fornecedor.", 1)
    End Sub

    Private Sub txt_Fornecedor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Fornecedor.LostFocus
        Call SemFocus(Me, txt_Fornecedor, 1)
    End Sub

    ''' <summary>
    ''' Each typed character is replaced by whatever Letras returns for it; the True argument is
    ''' passed to Letras unchanged.
    ''' </summary>
    Private Sub txt_Fornecedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Fornecedor.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    ''' <summary>
    ''' Pressing the Cd_Campo_Pesq key does the same as clicking the search button.
    ''' </summary>
    Private Sub txt_Fornecedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Fornecedor.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Fornecedor_Click(sender, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A numeric entry is looked up directly. A non-numeric, non-empty entry opens the entity
    ''' search form, and an empty entry is reported as required. Only the "not found" case sets
    ''' e.Cancel; the other error cases still let focus leave.
    ''' </summary>
    Private Sub txt_Fornecedor_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Fornecedor.Validating
        Try
            ' Text equal to txt_DescCampo skips validation completely.
            If txt_Fornecedor.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Fornecedor.Text) Then
                ' DoEvents lets the status text paint before the blocking query runs.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Fornecedor."
                Application.DoEvents()
                Dim Fornecedor = New ADODB.Recordset
                Dim F = Fornecedor
                F.ActiveConnection = ConexaoBd.CnBanco
                F.CursorLocation = 3
                Dim C As String = "SELECT CD_ENTIDADE, DS_ENTIDADE, DS_CIDADE, DS_UF, " &
                    "ISNULL(NR_IE,'') AS NR_IE, NR_CPFCNPJ, DS_OBS " &
                "FROM DBO.SEL_ENTIDADES " &
                     "WHERE (CD_ENTIDADE = " & txt_Fornecedor.Text & " " &
                            "OR NR_CPFCNPJ_SEM_FORMATO = '" & txt_Fornecedor.Text & "') AND X_FORNECEDOR = 1 AND X_ATIVO = 1" & Get_Filtro_Entidade_Filial(Me)

                ' Each lookup here passes the method name and form name, so Abrir_RecordSet can
                ' report where a query came from.
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Fornecedor, C)
                C = String.Empty
                ' A client-side cursor makes RecordCount exact, so 0 means no matching active
                ' supplier.
                If F.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "Nenhum Fornecedor com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' The label shows name, CNPJ, state registration (NR_IE is turned into an
                    ' empty string when null in the query), then city/UF.
                    txt_Fornecedor.Text = F.Fields("CD_ENTIDADE").Value
                    lbl_Fornecedor.Text = F.Fields("DS_ENTIDADE").Value _
                                                & "  CNPJ: " & F.Fields("NR_CPFCNPJ").Value _
                                                & "  INSC. ESTADUAL: " & F.Fields("NR_IE").Value _
                                                & "  -  " & F.Fields("DS_CIDADE").Value & "/" & F.Fields("DS_UF").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "", ErrorIconAlignment.MiddleLeft)

                    ' Default supplier data is loaded first, then the quotation check runs for the
                    ' supplier now in the box.
                    Call Get_Dados_Padrao_Fornecedor()

                    Call ValidarFornecedorCotacao()
                End If
                ' This close happens only on the normal path, because this handler has no Finally
                ' block. If an exception is raised, the recordset is left to the outer Catch.
                F.Close()
                Fornecedor = Nothing
                F = Nothing
            Else
                If txt_Fornecedor.Text <> "" Then
                    frm_Nome = Me.Name & "_Fornecedor"
                    ' The supplier and carrier lookups share frm_PesqEntidades. frm_Nome, set just
                    ' above to the form name plus a field suffix, is what tells the two apart.
                    Call Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor", False, False)
                    ' Checks the text after the search form returns. If it is still not numeric,
                    ' the field and label are cleared. If it is numeric, only
                    ' Get_Dados_Padrao_Fornecedor runs on this path, not ValidarFornecedorCotacao.
                    If Not IsNumeric(txt_Fornecedor.Text) Then
                        txt_Fornecedor.Text = ""
                        lbl_Fornecedor.Text = ""
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "Código do Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Call Get_Dados_Padrao_Fornecedor()
                    End If
                Else
                    lbl_Fornecedor.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "Código do Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the entity search and, if the box then holds a numeric code, loads supplier defaults
    ''' and runs the quotation check, in the same order as a direct numeric entry.
    ''' </summary>
    Private Sub btn_Fornecedor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Fornecedor.Click
        Try
            frm_Nome = Me.Name & "_Fornecedor"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor", False, False)
            If IsNumeric(txt_Fornecedor.Text) Then
                Call Get_Dados_Padrao_Fornecedor()
                Call ValidarFornecedorCotacao()
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Transportador_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Transportador.GotFocus
        Call ComFocus(Me, txt_Transportador, "Código do Transportador.", 1)
    End Sub

    Private Sub txt_Transportador_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Transportador.LostFocus
        Call SemFocus(Me, txt_Transportador, 1)
    End Sub

    ''' <summary>
    ''' Numeros receives the character code and returns a code that is turned back into a character,
    ''' which filters what can be typed.
    ''' </summary>
    Private Sub txt_Transportador_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Transportador.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' On a missing or inactive carrier, this handler moves focus back to the box instead of
    ''' setting e.Cancel. Non-numeric text, including empty text, just clears the name and the
    ''' error, so the carrier is optional here.
    ''' </summary>
    Private Sub txt_Transportador_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Transportador.Validating
        Try
            ' Same txt_DescCampo short-circuit as the supplier field.
            If txt_Transportador.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Transportador.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Transportador."
                Application.DoEvents()
                Dim Transportador = New ADODB.Recordset
                Transportador.ActiveConnection = ConexaoBd.CnBanco
                Transportador.CursorLocation = 3
                Dim C As String = "SELECT CD_ENTIDADE, DS_ENTIDADE, DS_FANTASIA, X_ATIVO " &
                                  "FROM DBO.TBL_ENTIDADES " &
                                "WHERE CD_ENTIDADE = " & txt_Transportador.Text & " AND X_TRANSPORTADOR = 1 " & Get_Filtro_Entidade_Filial(Me)
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Transportador, C)
                C = String.Empty
                ' Finally closes the recordset on every path, including the Exit Sub when nothing
                ' is found and any error while reading fields.
                Try
                If Transportador.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "Nenhum Transportador com este Código", ErrorIconAlignment.MiddleLeft)
                    txt_Transportador.Focus()
                    Exit Sub
                Else
                    If Transportador.Fields("X_ATIVO").Value = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "Transportador não está ativo", ErrorIconAlignment.MiddleLeft)
                        txt_Transportador.Focus()
                    Else
                        ' X_Nome_Padrao_Transportador comes from the purchase settings as a
                        ' string. When it compares False, the legal name DS_ENTIDADE is shown;
                        ' otherwise the trade name DS_FANTASIA is shown.
                        If X_Nome_Padrao_Transportador = False Then
                            txt_Transportador_Digitado.Text = Transportador.Fields("DS_ENTIDADE").Value
                        Else
                            txt_Transportador_Digitado.Text = Transportador.Fields("DS_FANTASIA").Value
                        End If
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
                Finally
                Fechar_Recordset(Transportador)
                End Try
                Transportador = Nothing
            Else
                txt_Transportador_Digitado.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Carrier search uses the same entity search form with the "_Transportador" suffix. Nothing
    ''' further is validated here after the form closes.
    ''' </summary>
    Private Sub btn_Transportador_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Transportador.Click
        Try
            frm_Nome = Me.Name & "_Transportador"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Transportador", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Carteira_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.GotFocus
        Call ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Carteira_Click(sender, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Empty text is flagged as required but not cancelled, so focus may leave the field.
    ''' Non-numeric text gets the same message. Only a numeric code that is not found sets e.Cancel
    ''' and keeps focus.
    ''' </summary>
    Private Sub txt_Carteira_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Try
            ' This empty check runs before the txt_DescCampo comparison.
            If txt_Carteira.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Carteira.Text = ""
                Exit Sub
            End If
            If txt_Carteira.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Carteira.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()
                Dim Carteira = New ADODB.Recordset
                Carteira.ActiveConnection = ConexaoBd.CnBanco
                Carteira.CursorLocation = 3
                Dim C As String

                ' When the flag is on, the query text comes from ValidarFiliaisCarteira for the
                ' converted code. Otherwise only active portfolios with X_SOMENTE_COMPRA = 1 are
                ' accepted.
                If validarFiliaisCarteiraPagamento Then
                    C = ValidarFiliaisCarteira(CInt(txt_Carteira.Text), True, False)
                Else
                    C = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_SOMENTE_COMPRA = 1) AND (X_ATIVO = 1)"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Carteira, C)
                C = String.Empty

                ' Fechar_Recordset runs even if reading DS_CARTEIRA throws. The outer Catch then
                ' reports the error.
                Try
                If Carteira.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Carteira.Text = Carteira.Fields("DS_CARTEIRA").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                End If
                Finally
                Fechar_Recordset(Carteira)
                End Try
                Carteira = Nothing
            Else
                lbl_Carteira.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Portfolio search uses frm_PesqPadrao, not the entity search, tagged with the "_Carteira"
    ''' suffix.
    ''' </summary>
    Private Sub btn_Carteira_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Carteira.Click
        Try
            frm_Nome = Me.Name & "_Carteira"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.GotFocus
        Call ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.LostFocus
        Call SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Follows the same rules as the portfolio field: empty or non-numeric input is flagged but not
    ''' cancelled, and an unknown numeric code sets e.Cancel.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            If txt_FrPagto.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_FrPagto.Text = ""
                Exit Sub
            End If
            If txt_FrPagto.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_FrPagto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()
                Dim FrPagto = New ADODB.Recordset
                FrPagto.ActiveConnection = ConexaoBd.CnBanco
                FrPagto.CursorLocation = 3

                Dim C As String
                ' With the flag on, the query comes from ValidarFiliaisFormaPagamento (whose flag
                ' arguments are the reverse of the portfolio call). Otherwise only active methods
                ' with X_SOMENTE_COMPRA = 1 are accepted. Either query must return
                ' DS_FORMA_PAGAMENTO.
                If validarFiliaisCarteiraPagamento Then
                    C = ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, True)
                Else
                    C = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND (X_SOMENTE_COMPRA = 1) AND (X_ATIVO = 1)"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, FrPagto, C)
                C = String.Empty
                ' The recordset is closed in Finally whether the code is found, missing, or a
                ' field read fails.
                Try
                If FrPagto.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Forma de Pagamento com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_FrPagto.Text = FrPagto.Fields("DS_FORMA_PAGAMENTO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                End If
                Finally
                Fechar_Recordset(FrPagto)
                End Try
                FrPagto = Nothing
            Else
                lbl_FrPagto.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
