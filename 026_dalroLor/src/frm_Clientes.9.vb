' Runs part of the client registration form's lifecycle and some of its helpers. Load reads the
' user's permissions into TbPermissoes, gives TbClientes its connection, reads the system, user,
' financial and company settings, builds the repositories, starts a new record and marks the
' required fields. FormClosing and the search shortcut in KeyDown both read TbPermissoes, and
' FormClosed later closes TbClientes and TbPermissoes. The error icons on
' frm_Principal.ErrorProvider act as shared validation state: the postal-code lookup sets and
' clears them, and any icon left on this form blocks closing and searching. Formata_Campos turns
' the numeric text boxes into formatted numbers.
Imports System.Data.SqlClient
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums.Cadastros
Imports Mivorio.Empresarial.Bibliotecas
Imports System.Net
Imports Ninject

Partial Public Class frm_Clientes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the work address from a postal-code web service, then looks up the city code in
    ''' TBL_ENDERECO_CIDADES. The URL is built from CEP_Trabalho with dashes removed, but the
    ''' reformatting is done on txt_CEP_Trabalho. Any exception, including a malformed URI thrown by
    ''' ConexaoInternet, goes to Trata_Erros with the method name.
    ''' </summary>
    Public Sub CEP_Tabalho_WebService()
        Try
            Dim ds As New System.Data.DataSet

            ' The probe and the ReadXml call hit the same URL, so a successful lookup makes two
            ' requests. When the probe fails, the user has already been shown a message, and only
            ' the CEP mask and its error icon are reset.
            If Not ConexaoInternet("http://cep.republicavirtual.com.br/web_cep.php?cep=" & CEP_Trabalho.Replace("-", "").Trim & "&formato=xml") Then
                txt_CEP_Trabalho.Text = Replace(txt_CEP_Trabalho.Text, "-", "")
                ' Removing any dash first makes the mask repeatable: "12345678" and "12345-678"
                ' both become "12345-678". Mid(…, 6, 8) takes whatever follows the fifth digit, up
                ' to eight characters.
                txt_CEP_Trabalho.Text = Mid(txt_CEP_Trabalho.Text, 1, 5) & "-" & Mid(txt_CEP_Trabalho.Text, 6, 8)
                Provider_Erro(frm_Principal.ErrorProvider, txt_CEP_Trabalho, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' ReadXml loads the service's XML reply straight into the DataSet, and only the first
            ' table and its first row are used. If the reply has no rows, nothing on the form
            ' changes.
            ds.ReadXml("http://cep.republicavirtual.com.br/web_cep.php?cep=" & CEP_Trabalho.Replace("-", "").Trim & "&formato=xml")

            If ds.Tables(0).Rows.Count > 0 Then
                ' Accents are removed and the text is put in upper case so that the label and the
                ' later database comparison use the same spelling as TBL_ENDERECO_CIDADES. For
                ' example, "São Paulo" with UF "sp" shows as "SAO PAULO/SP".
                lbl_Cidade_Trabalho.Text = TirarAcento(ds.Tables(0).Rows(0).Item("CIDADE").ToString.Trim.ToUpper) & "/" & ds.Tables(0).Rows(0).Item("UF").ToString.Trim.ToUpper
                ' Ds_UF_Trabalho is stored on the form because the city query below filters by it.
                Ds_UF_Trabalho = ds.Tables(0).Rows(0).Item("UF").ToString.Trim.ToUpper
                txt_Bairro_Trabalho.Text = TirarAcento(ds.Tables(0).Rows(0).Item("BAIRRO").ToString.Trim.ToUpper)
                ' The street is the street type joined to the street name with a space, so an
                ' empty type leaves a leading space.
                txt_Endereco_Trabalho.Text = TirarAcento(ds.Tables(0).Rows(0).Item("TIPO_LOGRADOURO").ToString.Trim.ToUpper) & " " & TirarAcento(ds.Tables(0).Rows(0).Item("LOGRADOURO").ToString.Trim.ToUpper)
                txt_CEP_Trabalho.Text = Replace(txt_CEP_Trabalho.Text, "-", "")
                txt_CEP_Trabalho.Text = Mid(txt_CEP_Trabalho.Text, 1, 5) & "-" & Mid(txt_CEP_Trabalho.Text, 6, 8)

                Dim Tb As New ADODB.Recordset
                ' Tb and RecordSet point to the same ADO object, so setting the connection on
                ' RecordSet configures the recordset that Abrir_RecordSet fills through Tb.
                Dim RecordSet As ADODB.Recordset = Tb
                RecordSet.ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor is set here, and RecordCount below depends on it to report
                ' the real number of matching rows.
                RecordSet.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' Single quotes in the city name and UF are doubled so the literals stay well
                ' formed inside the concatenated SQL.
                Dim Sql As String = "SELECT CD_CIDADE, DS_CIDADE FROM DBO.TBL_ENDERECO_CIDADES WHERE DS_CIDADE = '" & TirarAcento(ds.Tables(0).Rows(0)("CIDADE").ToString.Trim.ToUpper).Replace("'", "''") & "' AND DS_UF = '" & Ds_UF_Trabalho.Replace("'", "''") & "'"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb, Sql)
                Sql = String.Empty
                ' A missing city row is flagged on the city field and leaves txt_Cidade_Trabalho
                ' unchanged. When there is a match, the first matching CD_CIDADE is used.
                If RecordSet.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Trabalho, "Nenhum Registro Localizado no Banco de Dados com o CEP Informado.", ErrorIconAlignment.MiddleLeft)
                Else
                    txt_Cidade_Trabalho.Text = RecordSet("CD_CIDADE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Trabalho, "", ErrorIconAlignment.MiddleLeft)
                End If
                ' The recordset is closed and both references are released before the city check,
                ' so the check below reads only the XML DataSet.
                RecordSet.Close()
                Tb = Nothing
                RecordSet = Nothing

                ' An empty CIDADE in the reply means the service did not know the postal code, and
                ' the error goes on the CEP field with the formatted number.
                If ds.Tables(0).Rows(0).Item("CIDADE").ToString.Trim.ToUpper = "" Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_CEP_Trabalho, "CEP Nr. " & txt_CEP_Trabalho.Text & " não Localizado.", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_CEP_Trabalho, "", ErrorIconAlignment.MiddleLeft)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Trabalho, "", ErrorIconAlignment.MiddleLeft)
                End If

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Tests whether the URL answers by requesting it and closing the response at once. Any failure
    ''' shows a message box and returns False instead of throwing, but WebRequest.Create and the Uri
    ''' constructor run outside the Try, so a malformed URL still throws to the caller.
    ''' </summary>
    Public Function ConexaoInternet(ByVal url As String) As Boolean
        Dim Req As System.Net.WebRequest
        Req = WebRequest.Create(New Uri(url))
        Try
            Req.GetResponse.Close()
            Req = Nothing
            Return True
        Catch
            MsgBox("Não  Foi Possivel Acessar a Internet. Informe Manualmente os Dados do Endereço.", MsgBoxStyle.Critical, My.Application.Info.Title)
            Req = Nothing
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Normalizes the numeric fields before they are used. Every non-numeric entry is replaced with
    ''' 0 first, so the Format and CDbl calls that follow always receive a number.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            ' DoEvents lets the status bar repaint the waiting message before the formatting work
            ' starts.
            Windows.Forms.Application.DoEvents()

            ' Commas and dots are removed from the house number, so "1.234" becomes "1234".
            txt_Numero.Text = Replace(txt_Numero.Text, ",", "")
            txt_Numero.Text = Replace(txt_Numero.Text, ".", "")

            If Not IsNumeric(txt_PrJuros.Text) Then
                txt_PrJuros.Text = 0
            End If
            If Not IsNumeric(txt_PrMulta.Text) Then
                txt_PrMulta.Text = 0
            End If
            If Not IsNumeric(txt_VlRenda_Familiar.Text) Then
                txt_VlRenda_Familiar.Text = 0
            End If
            If Not IsNumeric(txt_VlSalario.Text) Then
                txt_VlSalario.Text = 0
            End If
            If Not IsNumeric(txt_VlSalario_Conjuge.Text) Then
                txt_VlSalario_Conjuge.Text = 0
            End If
            If Not IsNumeric(txt_PrDesconto_Financeiro.Text) Then
                txt_PrDesconto_Financeiro.Text = 0
            End If
            If Not IsNumeric(txt_VlAluguel.Text) Then
                txt_VlAluguel.Text = 0
            End If
            If Not IsNumeric(txt_VlFinanciamento.Text) Then
                txt_VlFinanciamento.Text = 0
            End If
            If Not IsNumeric(txt_VlOutras_Rendas.Text) Then
                txt_VlOutras_Rendas.Text = 0
            End If
            If Not IsNumeric(txt_PrDesconto_Boleto.Text) Then
                txt_PrDesconto_Boleto.Text = 0
            End If
            If Not IsNumeric(txt_PrCota_Capital_Funrural.Text) Then
                txt_PrCota_Capital_Funrural.Text = 0
            End If
            If Not IsNumeric(txt_VlLimite_Credito.Text) Then
                txt_VlLimite_Credito.Text = 0
            End If
            If Not IsNumeric(txt_PrComissaoVendedor.Text) Then
                txt_PrComissaoVendedor.Text = 0
            End If
            If Not IsNumeric(txt_PrFunrural.Text) Then
                txt_PrFunrural.Text = 0
            End If
            If Not IsNumeric(txtAliquotaSenar.Text) Then
                txtAliquotaSenar.Text = 0
            End If
            If Not IsNumeric(txtPercentualRatFunrural.Text) Then
                txtPercentualRatFunrural.Text = 0
            End If
            If Not IsNumeric(txtAliquotaGovernamental.Text) Then
                txtAliquotaGovernamental.Text = 0
            End If

            ' The named format "Standard" gives digit grouping and two decimals according to the
            ' current culture. For example, 1234.5 becomes "1,234.50" in an en-US culture.
            txt_PrJuros.Text = Format(txt_PrJuros.Text, "Standard")
            txt_PrMulta.Text = Format(txt_PrMulta.Text, "Standard")
            txt_VlRenda_Familiar.Text = Format(txt_VlRenda_Familiar.Text, "Standard")
            txt_VlSalario.Text = Format(txt_VlSalario.Text, "Standard")
            txt_VlSalario_Conjuge.Text = Format(txt_VlSalario_Conjuge.Text, "Standard")
            txt_PrDesconto_Financeiro.Text = Format(txt_PrDesconto_Financeiro.Text, "Standard")
            txt_VlAluguel.Text = Format(txt_VlAluguel.Text, "Standard")
            txt_VlFinanciamento.Text = Format(txt_VlFinanciamento.Text, "Standard")
            txt_VlOutras_Rendas.Text = Format(txt_VlOutras_Rendas.Text, "Standard")
            txt_PrDesconto_Boleto.Text = Format(txt_PrDesconto_Boleto.Text, "Standard")
            ' The quota percentage is the one field kept at five decimals: CDbl converts the text
            ' and the pattern groups the digits, so 1.5 becomes "1.50000".
            txt_PrCota_Capital_Funrural.Text = Format(CDbl(txt_PrCota_Capital_Funrural.Text), "#,#####0.00000")
            txt_VlLimite_Credito.Text = Format(txt_VlLimite_Credito.Text, "Standard")
            txt_PrComissaoVendedor.Text = Format(txt_PrComissaoVendedor.Text, "Standard")
            txt_PrFunrural.Text = Format(txt_PrFunrural.Text, "Standard")
            txtPercentualRatFunrural.Text = Format(txtPercentualRatFunrural.Text, "Standard")
            txtAliquotaSenar.Text = Format(txtAliquotaSenar.Text, "Standard")
            txtAliquotaGovernamental.Text = Format(txtAliquotaGovernamental.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#Region " _ FrmClosed "
    ''' <summary>
    ''' Releases the ADO recordsets when the form closes. State 1 is ADO's open state, and only an
    ''' open recordset is closed before its reference is dropped.
    ''' </summary>
    Private Sub frm_Clientes_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbClientes.State = 1 Then
                TbClientes.Close()
            End If
            TbClientes = Nothing
            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing

            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region " _ FrmClosing "
    Private Sub frm_Clientes_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The save prompt and the error check are reached only when the user is allowed to
            ' change records. The code treats a disabled edit button as a record being edited and
            ' not yet saved.
            If TbPermissoes.Fields.Item("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' Cancel is the default button, so pressing Enter keeps the form open.
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.No
                            ' No discards the pending changes: clearing the error icons stops them
                            ' from blocking the close. The form is disposed explicitly only when
                            ' the MDI parent is closing.
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                        Case MsgBoxResult.Yes
                            ' Yes saves without cancelling the close, and the error check below
                            ' then decides whether the form actually closes.
                            Gravar(False)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) 'Não fecha o formuário se algum controle estiver com erro.
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region " _ FrmKeyDown "
    ''' <summary>
    ''' Maps the form-wide shortcut keys (the Cd_ codes) to the record actions. Every branch ignores
    ''' the key while Shift is held and leaves e.Handled False.
    ''' </summary>
    Private Sub frm_Clientes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Novo(False)
                If txt_Codigo.Enabled Then txt_Codigo.Focus()

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Gravar(False)

            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                ' Before opening the search, a record that is being edited and passes
                ' Verifica_Localizar (checked against CD_ENTIDADE in TBL_ENTIDADES) can be saved.
                ' Declining the save clears the error icons so that they do not block the search.
                If TbPermissoes.Fields.Item("X_ALTERAR").Value = True AndAlso Verifica_Localizar(lbl_Cod.Text, "TBL_ENTIDADES", "CD_ENTIDADE", 0) Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Gravar(False)
                        Else
                            frm_Principal.ErrorProvider.Clear()
                        End If
                    End If
                End If
                ' Any error icon still on the form stops the search, for example a save that
                ' failed validation.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                    Exit Sub
                End If
                ' frm_Nome and the title identify this form to the shared entity search, which is
                ' centred before Localizar runs.
                frm_Nome = Me.Name
                frm_PesqEntidades.Text = "Pesquisa Clientes"
                Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
                Localizar()

                Verifica_Vendedor_Externo()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Relatorio()

            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Alterar()

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' The focus moves to the code field before Cancelar runs.
                ' Verifica_Vendedor_Externo is then called again, as it is after a search.
                If txt_Codigo.Enabled Then txt_Codigo.Focus()
                Cancelar()

                Verifica_Vendedor_Externo()


            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_ENTIDADES", "SEL_CLIENTES")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region " _ FrmKeyPress "
    ''' <summary>
    ''' Passes every key press on the form to Enter_Tab.
    ''' </summary>
    Private Sub frm_Clientes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region " _ FrmLoad "
    Private Sub frm_Clientes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'inicializar o controle
        Dim tabOrder As New nMivorio.TabOrder.TabOrderManager(Me)
        ' The tab order is set before any other setup.
        Try
            '------------------------------------------------------------------------------------------------------------------------------
            'Se o TabScheme.Manual estiver selecionado, cada controle terá uma propriedade TabOrder2 editável. 
            'É necessário definir os valores para estas propriedade.  A ordem de tabulação no tempo de execução 
            'Ordem será com base na propriedade TabOrder2.
            '------------------------------------------------------------------------------------------------------------------------------
            'TabScheme.Auto - Define a ordem por Localização do Controle no Formulário.
            'TabScheme.Layout - Define a ordem por Ordem de Criação do Objeto/Controle.
            'TabScheme.Manual - A ordem das Guias é especificada pelo usuário.
            '------------------------------------------------------------------------------------------------------------------------------
            Dim Esquema_Tab As TabOrderManager.TabScheme
            Esquema_Tab = nMivorio.TabOrder.TabOrderManager.TabScheme.None 'Define a ordem de Criação do Objeto/Controle.
            tabOrder.SetTabOrder(Esquema_Tab)
            Lista_Gerenciar_Entidades(Me)
            ' Permissions are loaded into TbPermissoes here, before any record exists. FormClosing
            ' and the search shortcut read X_Alterar from it.
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)
            ' TbClientes only gets its connection and a client-side cursor here. It stays open
            ' until FormClosed closes it.
            TbClientes.ActiveConnection = ConexaoBd.CnBanco
            TbClientes.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            '-------------------------------------
            Carrega_Configuracoes_Empresa()
            '-------------------------------------
            'Configurações Padrões do Sistema
            '-------------------------------------
            Dim Rs_Cfg_Padrao As New System.Data.DataSet
            ' Each settings DataSet is read from its first row only, and only when a table and a
            ' row exist. Otherwise the related form field keeps its previous value.
            Rs_Cfg_Padrao = Get_Configuracoes_Padrao_Sistema()

            If Rs_Cfg_Padrao.Tables.Count > 0 Then
                If Rs_Cfg_Padrao.Tables(0).Rows.Count > 0 Then
                    If Not Rs_Cfg_Padrao.Tables(0).Rows(0).Item("X_CLASSIFICACAO_CLIENTE_OBRIGATORIO").ToString() Is Nothing Then
                        X_Classificacao_Obrigatorio = Rs_Cfg_Padrao.Tables(0).Rows(0).Item("X_CLASSIFICACAO_CLIENTE_OBRIGATORIO").ToString()
                    End If
                    If Not Rs_Cfg_Padrao.Tables(0).Rows(0).Item("X_GRUPO_CLIENTE_OBRIGATORIO").ToString() Is Nothing Then
                        X_Grupo_Obrigatorio = Rs_Cfg_Padrao.Tables(0).Rows(0).Item("X_GRUPO_CLIENTE_OBRIGATORIO").ToString()
                    End If
                    If Not Rs_Cfg_Padrao.Tables(0).Rows(0).Item("X_GRAVAR_CODIGO_VENDEDOR_EXTERNO_CADASTRO_NOVO_CLIENTE").ToString() Is Nothing Then
                        X_Gravar_Cod_Vendedor_Externo_Novo_Cliente = Rs_Cfg_Padrao.Tables(0).Rows(0).Item("X_GRAVAR_CODIGO_VENDEDOR_EXTERNO_CADASTRO_NOVO_CLIENTE").ToString()
                    End If
                    If Not Rs_Cfg_Padrao.Tables(0).Rows(0).Item("X_EMAIL_CLIENTE_OBRIGATORIO").ToString() Is Nothing Then
                        X_Obrigatorio_Informar_Email_Cadastro_Cliente = Rs_Cfg_Padrao.Tables(0).Rows(0).Item("X_EMAIL_CLIENTE_OBRIGATORIO").ToString()
                    End If
                    If Not Rs_Cfg_Padrao.Tables(0).Rows(0).Item("X_DDD_TELEFONE_CLIENTE_OBRIGATORIO").ToString() Is Nothing Then
                        X_Obrigatorio_Informar_DDD_Telefone_Cadastro_Cliente = Rs_Cfg_Padrao.Tables(0).Rows(0).Item("X_DDD_TELEFONE_CLIENTE_OBRIGATORIO").ToString()
                    End If
                End If
            End If
            '-------------------------------------
            'Configurações Usuários
            '-------------------------------------
            Dim Rs_Cfg_Usuarios As New System.Data.DataSet
            Rs_Cfg_Usuarios = Get_Configuracoes_Usuario()

            If Rs_Cfg_Usuarios.Tables.Count > 0 Then
                If Rs_Cfg_Usuarios.Tables(0).Rows.Count > 0 Then
                    X_Permite_Venda_APrazo = Rs_Cfg_Usuarios.Tables(0).Rows(0).Item("X_PERMITE_LIBERAR_VENDA_APRAZO").ToString()
                End If
            End If
            '-------------------------------------
            'Configurações Financeiro
            '-------------------------------------
            Dim Rs_Cfg_Financeiro As New System.Data.DataSet
            Rs_Cfg_Financeiro = Get_Configuracoes_Financeiras()

            If Rs_Cfg_Financeiro.Tables.Count > 0 Then
                If Rs_Cfg_Financeiro.Tables(0).Rows.Count > 0 Then
                    Ds_Grupo_Formas_Pagamento_Financeiro = Rs_Cfg_Financeiro.Tables(0).Rows(0).Item("DS_GRUPO_FORMA_PAGAMENTO").ToString()
                End If
            End If
            '---------------------------       
            If Codigo_Usuario = 0 Then
                btn_Gerar_Contas_Clientes.Enabled = True
                btn_Mascara_IE.Enabled = True
            Else
                btn_Gerar_Contas_Clientes.Enabled = False
                btn_Mascara_IE.Enabled = False
            End If
            Dim Rs_Cfg_Empresas As New System.Data.DataSet
            Rs_Cfg_Empresas = Get_Configuracoes_Empresa()
            If Rs_Cfg_Empresas.Tables.Count > 0 Then
                If Rs_Cfg_Empresas.Tables(0).Rows.Count > 0 Then
                    'Se o tipo da empresa for Cooperativra 9 = Cooperativa, 10 = Cooperativa Central 11 = Integralização de Cotas
                    If Rs_Cfg_Empresas.Tables(0).Rows(0).Item("NR_TIPO_EMPRESA").ToString <> 11 Then
                        btn_Cota_Capital_Integralizacao.Visible = False
                    Else
                        btn_Cota_Capital_Integralizacao.Visible = True
                        ToolStripSeparator8.Visible = False
                    End If
                End If
            End If

            ' The repositories and services are built from the shared repository instance, with
            ' the database context taken from the IoC kernel. The NFS-e configuration is looked up
            ' for the current company and branch.
            _entidadeRepositorio = New EntidadeRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            _configuracaoNfse = New NfseRepositorio(RepositorioBaseEmpresarial.ObterInstancia).BuscarConfiguracao(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)
            _buscaEntidadeServico = New Mivorio.Empresarial.Negocios.Cadastros.BuscaEntidadeServico(Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of BancoContexto)())
            _visualizacaoWebServico = New VisualizacaoWebServico

            ' The NFS-e street-type and neighbourhood panels are shown and enabled only when
            ' UtilizaApi equals 3. With no NFS-e configuration, they keep their designer settings.
            If _configuracaoNfse IsNot Nothing Then
                pnlTipoBairro.Enabled = _configuracaoNfse.UtilizaApi = 3
                pnlTipoBairro.Visible = _configuracaoNfse.UtilizaApi = 3
                pnlTipoLogradouroNfse.Visible = _configuracaoNfse.UtilizaApi = 3
                pnlTipoLogradouroNfse.Enabled = _configuracaoNfse.UtilizaApi = 3
            End If


            UtilitarioComboBox.PopularComboBoxComEnum(Of ETipoEnteGovernamental)(cmbTipoEnteGovernamental, False)
            cmbTipoEnteGovernamental.Enabled = False

            'Para Agilizar cadastra um novo cliente
            Novo(True)
            AjustaControleEmTela()
            btnBuscarCep.Enabled = False
            ' This must run after the settings above, because it reads the email and phone flags
            ' loaded from the system defaults.
            DefinirCamposObrigatoriosParametrizados()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Applies AjustaGroupBox to each of the nine numbered group boxes, in the order of their
    ''' prefixes.
    ''' </summary>
    Private Sub AjustaControleEmTela()
        AjustaGroupBox(grp0InfoNotaFiscal)
        AjustaGroupBox(grp1InfoLivroAgrotoxico)
        AjustaGroupBox(grp2InfoViajante)
        AjustaGroupBox(grp3InfoOpcionaisConsentimento)
        AjustaGroupBox(grb4EnderecoEntrega)
        AjustaGroupBox(grb5PessoaFisica)
        AjustaGroupBox(grb6Conjuge)
        AjustaGroupBox(grp7ConfiguracoesPadrao)
        AjustaGroupBox(grb8Retencoes)
    End Sub

    Private Sub DefinirCamposObrigatoriosParametrizados()

        ' A new dictionary is created on every call, so running this again does not try to add the
        ' same control twice.
        _camposObrigatoriosParametrizadosDicionario = New Dictionary(Of Control, String)
        ' DDD and phone share one flag, so both become required together.
        DefinirCampoNegrito(lb_DDD, txt_DDD, X_Obrigatorio_Informar_DDD_Telefone_Cadastro_Cliente, "DDD do Telefone é Obrigatório.")
        DefinirCampoNegrito(lb_Telefone, txt_Telefone, X_Obrigatorio_Informar_DDD_Telefone_Cadastro_Cliente, "Número de Telefone é Obrigatório.")
        DefinirCampoNegrito(lb_Email, txt_Email, X_Obrigatorio_Informar_Email_Cadastro_Cliente, "Endereço de Email é Obrigatório.")

    End Sub

    ''' <summary>
    ''' When the flag is set, makes the label bold with the same font family and size, and records
    ''' the text box with the message to show when it is left empty. Adding the same text box twice
    ''' in one pass would throw, because Dictionary keys must be unique.
    ''' </summary>
    Private Sub DefinirCampoNegrito(label As Label, campo As TextBox, isDefinirNegrito As Boolean, mensagemProvider As String)

        If isDefinirNegrito Then
            label.Font = New Font(label.Font.FontFamily, label.Font.Size, FontStyle.Bold)
            _camposObrigatoriosParametrizadosDicionario.Add(campo, mensagemProvider)
        End If
    End Sub

#End Region
End Class
