' Sets up a filter form for searching "outras notas" and handles the filter fields for filial,
' entidade, emission-date range, value range and carteira. On Load it builds the search services
' from an IoC-resolved BancoContexto and applies permissions and layout. It then copies flags from
' several configuration DataSets into form fields that other code reads later. Most filter boxes
' follow one pattern: focus events call Procedures.ComFocus/SemFocus, KeyPress filters keys
' through a Funcoes helper, and the search key opens a lookup form. Validating handlers query the
' database or copy the initial value into the final box, then set or clear the shared
' ErrorProvider on frm_Principal. Each handler sends exceptions to Procedures.Trata_Erros along
' with the failing method's name.
Imports System.ComponentModel
Imports Ninject
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Servico
Imports Mivorio.Empresarial.Repositorio.FilialRepositorio
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Partial Public Class frm_Outras_Notas_Dinamico
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs in a fixed order: services first, then permissions and UI helpers, then configuration
    ''' reads. One Try covers the whole method, so an exception at any step skips every later step,
    ''' and the remaining configuration fields keep whatever values they held before.
    ''' </summary>
    Private Sub frm_Outras_Notas_Dinamico_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try

            ' The outras-notas search service is built on this context instance. _nfseRepositorio
            ' and _filialRepositorio are built from the _repositorio field instead, so they need
            ' that field set before Load runs.
            _contexto = IoC.Kernel.Get(Of BancoContexto)()
            _buscaOutrasNotasServico = New Repositorio.Faturamentos.OutrasNotas.BuscarOutrasNotasServico(_contexto)
            _nfseRepositorio = New Repositorio.Faturamentos.NfseRepositorio(_repositorio)
            _filialRepositorio = New FilialRepositorio(_repositorio)

            ' Permissions are applied before any configuration is read, so the steps below run on
            ' a form whose controls have already been adjusted for the user.
            Procedures.Get_Permissao_Usuario(TbPermissoes, Me)
            Call Procedures.Dicas_BarraMenu(Me, nav_Bar)
            Alinha_Header()
            Carrega_Imagens()
            Call Procedures.Carrega_Configuracoes_Formulario(Me)
            ' -------------------------------------------------
            ' Ver se Usa Controle de Entrega
            ' -------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Verificando se usa Controle de Entrega."
            ' DoEvents lets the status-bar text repaint before the database lookup blocks the UI
            ' thread.
            Application.DoEvents()
            ' The filter text is built by concatenation; for example, filial 3 and empresa 1 give
            ' "CD_FILIAL = 3 AND CD_EMPRESA = 1". The value of column X_USA_CONTROLE_ENTREGA is
            ' stored in X_Gera_Creditos.
            X_Gera_Creditos = Funcoes.Busca_Campo_Tabela(CType(System.Reflection.MethodBase.GetCurrentMethod().Name, String), Me.Name, "X_USA_CONTROLE_ENTREGA", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Variaveis.Codigo_Filial & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa, "", "")
            Dim Sql_Criar_Tabelas As New DataSet
            ' The empty DataSet created above is replaced by the one returned here. Every
            ' configuration block in Load reads only row 0 of table 0. If there is no table or no
            ' row, the fields are left untouched rather than cleared.
            Sql_Criar_Tabelas = Get_Configuracoes_NFE()
            If Sql_Criar_Tabelas.Tables.Count > 0 Then
                If Sql_Criar_Tabelas.Tables(0).Rows.Count > 0 Then
                    ' ToString turns a DBNull column into an empty string, so a null flag arrives
                    ' as "" rather than throwing.
                    _recepcaoNfeEventos = Sql_Criar_Tabelas.Tables(0).Rows(0).Item("X_RECEPCAO_NFE_EVENTOS").ToString
                End If
            End If
            Dim Sql_Criar_Tabelas1 As New DataSet
            Sql_Criar_Tabelas1 = Get_Configuracoes_Faturamento()
            If Sql_Criar_Tabelas1.Tables.Count > 0 Then
                If Sql_Criar_Tabelas1.Tables(0).Rows.Count > 0 Then
                    ' The default series is placed in the box before the manual validation below,
                    ' so that validation sees the configured value.
                    txt_SerieNF.Text = Sql_Criar_Tabelas1.Tables(0).Rows(0).Item("CD_SERIE_PADRAO_NF").ToString
                    _ajustarDataHoraSaida = Sql_Criar_Tabelas1.Tables(0).Rows(0).Item("X_AJUSTAR_DATA_HORA_SAIDA_AUTOMATICAMENTE").ToString
                    X_Validar_Melhor_Forma_Pagamento = Sql_Criar_Tabelas1.Tables(0).Rows(0).Item("X_VALIDAR_MELHOR_DIA_FORMA_PAGAMENTO_OUTRAS_NF").ToString
                End If
            End If

            ' Setting Text in code does not raise Validating, so the handler is called directly. A
            ' fresh CancelEventArgs is passed and its Cancel result is not checked afterwards. A
            ' non-numeric or empty series, such as when the configuration has no row, skips the
            ' call entirely.
            If IsNumeric(txt_SerieNF.Text) Then
                Dim _Cancel As New CancelEventArgs
                Call txt_SerieNF_Validating(Me, _Cancel)
            End If

            Dim Sql_Criar_Tabelas2 As New DataSet
            Sql_Criar_Tabelas2 = Get_Configuracoes_Pedidos()
            If Sql_Criar_Tabelas2.Tables.Count > 0 Then
                If Sql_Criar_Tabelas2.Tables(0).Rows.Count > 0 Then
                    ' The five pedido flags are read together from the same row 0 as strings; none
                    ' of them is interpreted here.
                    X_Usa_Restricao = Sql_Criar_Tabelas2.Tables(0).Rows(0).Item("X_USA_RESTRICAO").ToString
                    X_OBS_Carteira_NF = Sql_Criar_Tabelas2.Tables(0).Rows(0).Item("X_OBS_CARTEIRA_NF").ToString
                    X_OBS_FrPagto_NF = Sql_Criar_Tabelas2.Tables(0).Rows(0).Item("X_OBS_FORMA_PAGAMENTO_NF").ToString
                    X_OBS_Vendedor_NF = Sql_Criar_Tabelas2.Tables(0).Rows(0).Item("X_OBS_VENDEDOR_NF").ToString
                    X_Agrupar = Sql_Criar_Tabelas2.Tables(0).Rows(0).Item("X_AGRUPAR_PRODUTOS_IMPORTACAO").ToString
                End If
            End If

            Dim sqlConfiguracoesFinanceiras As New DataSet
            sqlConfiguracoesFinanceiras = Get_Configuracoes_Financeiras()
            If sqlConfiguracoesFinanceiras.Tables.Count > 0 Then
                If sqlConfiguracoesFinanceiras.Tables(0).Rows.Count > 0 Then
                    ' The financial configuration supplies only the
                    ' automatic-transfer-on-devolução flag, stored as a string.
                    _transferenciaFinanceiraDevolucao = sqlConfiguracoesFinanceiras.Tables(0).Rows(0).Item("X_TRANSFERENCIA_FINANCEIRA_AUTOMATICA_DEVOLUCAO_NF").ToString
                End If
            End If

            Dim sqlConfiguracoesUsuario As New DataSet
            sqlConfiguracoesUsuario = Get_Configuracoes_Usuario()
            If sqlConfiguracoesUsuario.Tables.Count > 0 Then
                If sqlConfiguracoesUsuario.Tables(0).Rows.Count > 0 Then
                    ' The per-user configuration supplies only the devolução financial write-off
                    ' flag.
                    _baixarFinanceiraDevolucao = sqlConfiguracoesUsuario.Tables(0).Rows(0).Item("X_BAIXAR_FINANCEIRO_DEVOLUCAO").ToString
                End If
            End If

            ' Reads the single system-wide X_VALIDAR_CLIENTES_FILIAL column converted to Boolean,
            ' passing False for both extra arguments.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

            ' The filial box defaults to the session's filial. Its description is looked up only
            ' when the code is numeric, the same rule btn_Limpar_Click uses when restoring it.
            txt_Filial.Text = Variaveis.Codigo_Filial
            If IsNumeric(txt_Filial.Text) Then
                lbl_Filial.Text = Funcoes.Busca_Campo_Tabela(CType(System.Reflection.MethodBase.GetCurrentMethod().Name, String), Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa, "", "")
            End If

            ' The e-doc button starts hidden. Company settings and e-doc integration data are
            ' loaded last and kept in fields for later use.
            btnEnviarEDoc.Visible = False
            configuracoesEmpresa = ObterConfiguracoesEmpresa()

            Dim integracao = New Servico.IntegracaoEDoc()
            ' CInt throws if Codigo_Filial or Codigo_Usuario is not numeric, which sends control
            ' to the Catch below.
            dadosIntegracao = integracao.BuscarDadosIntegracao(CInt(Variaveis.Codigo_Filial), CInt(Variaveis.Codigo_Usuario))

        Catch ex As Exception
            ' The error text joins the exception message with the name of the method that failed,
            ' the same format every handler here uses.
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#Region "Filiais"
    Private Sub txt_Filial_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Filial.GotFocus
        ' The focus helpers are shared by every filter box. The last argument is 1 for the code
        ' boxes and 0 on GotFocus for the date and value boxes, and is passed through unchanged.
        Call Procedures.ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Filial.LostFocus
        Call Procedures.SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' The key is converted to its character code and passed through NumerosP, and the returned
        ' code replaces the typed character. This lets the helper swap or suppress keys before
        ' they reach the box.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' Only the configured search key, Variaveis.Cd_Campo_Pesq, opens the lookup; any other
            ' key returns at once.
            If Not e.KeyCode = Variaveis.Cd_Campo_Pesq Then Exit Sub
            Call btn_Filial_Click(sender, e)
        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try
            ' Text equal to Variaveis.txt_DescCampo is left unvalidated, so focus can leave the
            ' box without a database query.
            If txt_Filial.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' A numeric code is looked up. Anything else, including an empty box, clears the label
            ' and the error icon and is accepted without cancelling.
            If IsNumeric(txt_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()
                Dim Tb1 As New ADODB.Recordset
                With Tb1
                    Dim Tabela_Pesquisar As String
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor is needed for RecordCount to report the real row count;
                    ' server-side ADO cursors can return -1.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' The typed code and the session company code are concatenated straight into
                    ' the SQL text.
                    Tabela_Pesquisar = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS " & _
                                       "WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa
                    Call Procedures.Abrir_RecordSet(CType(System.Reflection.MethodBase.GetCurrentMethod().Name, String), Me.Name, 0, Tb1, Tabela_Pesquisar)
                    Tabela_Pesquisar = String.Empty
                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling Validating keeps focus in the filial box until a code that
                        ' exists is entered or the box is emptied.
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is closed before the reference is dropped, releasing the open
                    ' cursor on ConexaoBd.CnBanco.
                    .Close()
                End With
                Tb1 = Nothing
            Else
                lbl_Filial.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(sender As System.Object, e As System.EventArgs) Handles btn_Filial.Click
        Try
            ' frm_Nome is set to this form's name before the lookup opens, so it must be assigned
            ' before Centra_Pesquisa is called.
            frm_Nome = Me.Name
            Procedures.Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Clientes e Fornecedores"
    Private Sub txt_Entidade_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Entidade.GotFocus
        Call Procedures.ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
    End Sub

    Private Sub txt_Entidade_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Entidade.LostFocus
        Call Procedures.SemFocus(Me, txt_Entidade, 1)
    End Sub

    Private Sub txt_Entidade_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Entidade_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            If Not e.KeyCode = Variaveis.Cd_Campo_Pesq Then Exit Sub
            Call btn_Entidade_Click(sender, e)
        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Entidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        Try
            ' Same guard as the filial box: the txt_DescCampo value skips validation entirely.
            If txt_Entidade.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Entidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()
                Dim Tb1 As New ADODB.Recordset
                With Tb1
                    Dim Tabela_Pesquisar As String
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Unlike the filial query, this lookup filters only by entity code, with no
                    ' company condition.
                    Tabela_Pesquisar = "SELECT CD_ENTIDADE, DS_ENTIDADE, " & _
                                       "VL_LIMITE " & _
                                       "FROM DBO.SEL_ENTIDADES " & _
                                       "WHERE CD_ENTIDADE = " & txt_Entidade.Text
                    Call Procedures.Abrir_RecordSet(CType(System.Reflection.MethodBase.GetCurrentMethod().Name, String), Me.Name, 0, Tb1, Tabela_Pesquisar)
                    Tabela_Pesquisar = String.Empty
                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' A missing entity cancels validation and keeps focus in the box, as with
                        ' the filial check.
                        e.Cancel = True
                    Else
                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                        ' The credit-limit text from Get_Limite_Credito_Extenso is appended after
                        ' the description, so the label shows both in one string.
                        lbl_Entidade.Text = lbl_Entidade.Text & Get_Limite_Credito_Extenso(txt_Entidade.Text)
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Tb1 = Nothing
            Else
                lbl_Entidade.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Entidade_Click(sender As System.Object, e As System.EventArgs) Handles btn_Entidade.Click
        Try
            frm_Nome = Me.Name
            Procedures.Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
            ' After the lookup returns, the credit-limit text is appended to whatever text
            ' lbl_Entidade holds at that point, not to a freshly set description.
            lbl_Entidade.Text &= Get_Limite_Credito_Extenso(txt_Entidade.Text)
        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Datas"
    Private Sub txt_DtEmissao_Inicial_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtEmissao_Inicial.GotFocus
        Call Procedures.ComFocus(Me, txt_DtEmissao_Inicial, "Data de Emissão Inicial.", 0)
    End Sub

    Private Sub txt_DtEmissao_Inicial_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtEmissao_Inicial.LostFocus
        Call Procedures.SemFocus(Me, txt_DtEmissao_Inicial, 1)
    End Sub

    Private Sub txt_DtEmissao_Inicial_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao_Inicial.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtEmissao_Inicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao_Inicial.Validating
        Try
            ' A blank initial date is accepted and also empties the final date, so clearing one
            ' end of the range clears both.
            If Not Trim(txt_DtEmissao_Inicial.Text) = String.Empty Then
                If Not Funcoes.Format_Data(txt_DtEmissao_Inicial, txt_DtEmissao_Inicial.Text) Then
                    e.Cancel = True
                    ' On a bad date, the method exits before the error icons are cleared, so an
                    ' existing icon stays visible while focus is held.
                    Exit Sub
                Else
                    ' A valid initial date overwrites any final date already typed, making a
                    ' single-day range by default until the final box is edited.
                    txt_DtEmissao_Final.Text = txt_DtEmissao_Inicial.Text
                End If
            Else
                txt_DtEmissao_Final.Text = ""
            End If
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Inicial, "", ErrorIconAlignment.MiddleLeft)
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Final, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtEmissao_Final_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtEmissao_Final.GotFocus
        ' Same focus helpers as the initial date, with 0 passed on GotFocus.
        Call Procedures.ComFocus(Me, txt_DtEmissao_Final, "Data de Emissão Final.", 0)
    End Sub

    Private Sub txt_DtEmissao_Final_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtEmissao_Final.LostFocus
        Call Procedures.SemFocus(Me, txt_DtEmissao_Final, 1)
    End Sub

    Private Sub txt_DtEmissao_Final_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao_Final.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtEmissao_Final_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao_Final.Validating
        Try
            If Not Trim(txt_DtEmissao_Final.Text) = String.Empty Then
                If Not Funcoes.Format_Data(txt_DtEmissao_Final, txt_DtEmissao_Final.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
                ' A blank or non-date initial date skips the range comparison, so only a readable
                ' initial date is compared with the final date.
                If IsDate(txt_DtEmissao_Inicial.Text) AndAlso CDate(txt_DtEmissao_Final.Text) < CDate(txt_DtEmissao_Inicial.Text) Then
                    ' The error icon is set without setting e.Cancel, so the user can still leave
                    ' the box with the range reversed.
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Final, "A Data de Emissão Final deve ser Maior que a Data de Emissão Inicial.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Inicial, "", ErrorIconAlignment.MiddleLeft)
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Final, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' An empty final date is refilled from the initial date. If the initial date is
                ' blank too, the final stays blank.
                If Not IsDate(txt_DtEmissao_Final.Text) Then
                    txt_DtEmissao_Final.Text = txt_DtEmissao_Inicial.Text
                End If
            End If
        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Valor da Parcela"
    Private Sub txt_VlInicial_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_VlInicial.GotFocus
        Call Procedures.ComFocus(Me, txt_VlInicial, "Valor Inicial de Pesquisa.", 0)
    End Sub

    Private Sub txt_VlInicial_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_VlInicial.LostFocus
        Call Procedures.SemFocus(Me, txt_VlInicial, 1)
    End Sub

    ''' <summary>
    ''' One handler serves four boxes. NumerosD is given ActiveControl.Text, the text of the focused
    ''' box, so the decimal rule sees the current contents of whichever box is receiving the key.
    ''' txt_VlFinal also has its own KeyPress handler below, so both handlers run for that box.
    ''' </summary>
    Private Sub txt_VlInicial_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlInicial.KeyPress, txt_VlFinal.KeyPress, txt_NrInicial.KeyPress, txt_NrFinal.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlInicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlInicial.Validating
        Try
            ' Copying first makes a single-value range and overwrites any final value before
            ' Formata_Campos reformats both boxes.
            txt_VlFinal.Text = txt_VlInicial.Text
            Call Formata_Campos()
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlFinal_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_VlFinal.GotFocus
        Call Procedures.ComFocus(Me, txt_VlFinal, "Valor Final de Pesquisa.", 0)
    End Sub

    Private Sub txt_VlFinal_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_VlFinal.LostFocus
        Call Procedures.SemFocus(Me, txt_VlFinal, 1)
    End Sub

    Private Sub txt_VlFinal_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlFinal.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlFinal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlFinal.Validating
        Try
            Call Formata_Campos()
            ' Both boxes are passed through Formata_Campos before CDbl. If either text still
            ' cannot be converted, the exception goes to the Catch. For example, an initial value
            ' of 100 and a final value of 50 show the error icon, but focus is not held.
            If CDbl(txt_VlFinal.Text) < CDbl(txt_VlInicial.Text) Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "Valor Final deve ser Maior que o Valor Inicial.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
    Private Sub frm_Outras_Notas_Dinamico_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        Try
            ' Formatting and Habilita_Campo(1, Me) run on Shown, after the form is visible, rather
            ' than on Load.
            Call Formata_Campos()
            Call Procedures.Habilita_Campo(1, Me)
        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' Exit is done by sending the configured exit key as a keystroke, so closing goes
            ' through the form's own handling of that key. The key name is wrapped in braces to
            ' follow SendKeys syntax.
            System.Windows.Forms.SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Limpar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Limpar.Click
        Try
            ' Type_Cast runs first and Formata_Campos second. Only after both is the default
            ' filial restored, using the same lookup Load uses, before the form is re-enabled.
            Call Procedures.Type_Cast(Me)
            Call Formata_Campos()
            txt_Filial.Text = Variaveis.Codigo_Filial
            If IsNumeric(txt_Filial.Text) Then
                lbl_Filial.Text = Funcoes.Busca_Campo_Tabela(CType(System.Reflection.MethodBase.GetCurrentMethod().Name, String), Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa, "", "")
            End If
            Call Procedures.Habilita_Campo(1, Me)
        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#Region "Carteiras"

    Private Sub txt_Carteira_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Carteira.GotFocus
        ' Same focus handling as the filial and entidade codes, with 1 passed on GotFocus.
        Call Procedures.ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Carteira.LostFocus
        Call Procedures.SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' Carteira codes use the Numeros filter, like the date boxes, rather than the NumerosP
        ' filter used by the filial and entidade codes.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            ' As with filial and entidade, only the search key opens the carteira lookup.
            If Not e.KeyCode = Variaveis.Cd_Campo_Pesq Then Exit Sub
            Call btn_Carteira_Click(sender, e)
        Catch ex As System.Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
