' Maintains supplier records on a Windows form backed by ADODB recordsets, with every action
' driven through one keyboard handler. Toolbar buttons send the function key mapped to their
' action, and frm_Fornecedor_KeyDown turns that key into calls to Novo, Gravar, Localizar,
' Alterar, Excluir, Cancelar and the rest. Load must run first: it loads TbPermissoes, wires
' TbClientes to CnBanco and reads company settings, which the closing and search paths depend on.
' A postal-code lookup fills the address fields from a web service and then finds the city code in
' TBL_ENDERECO_CIDADES. Validation problems are kept on frm_Principal.ErrorProvider, and open
' errors there can block searching or closing.
Imports ADODB
Imports System.Net
Imports System.IO
Imports System.Xml
Imports System.Web
Imports System.Net.Http
Imports Newtonsoft.Json
Imports MRG.Controls
Imports nMivorio.Feed
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_Fornecedor
    Inherits Form

    ''' <summary>
    ''' Resets the form for a new record. Comando 0 is the interactive path: it does nothing while
    ''' btn_Novo is disabled, and it offers to save when btn_Editar is disabled, which marks a
    ''' record being edited. Comando 2 closes TbClientes if it is open. Any other value skips both
    ''' checks and goes straight to Type_Cast and Controla_Botoes(1).
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If Not btn_Novo.Enabled Then
                    Exit Sub
                End If
                If Not btn_Editar.Enabled Then
                    ' A No answer discards the edit without saving, and the reset below still
                    ' runs.
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                If TbClientes.State = ADODB.ObjectStateEnum.adStateOpen Then
                    TbClientes.Close()
                End If
            End If

            Call Type_Cast(Me)
            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the address fields for the CEP value from a web postal-code service that returns XML.
    ''' The service is contacted twice, once through ConexaoInternet to test that it can be reached
    ''' and again to read the data. A city found by the service must also exist in
    ''' TBL_ENDERECO_CIDADES under the same name and UF, or txt_Cidade gets an error.
    ''' </summary>
    Public Sub CEP_WebService()
        Try
            Dim Ds_CEP As New DataSet
            If Not ConexaoInternet("http://cep.republicavirtual.com.br/web_cep.php?cep=" & CEP.Replace("-", "").Trim & "&formato=xml") Then
                ' Even when offline, txt_CEP is reformatted as five digits, a dash and the rest.
                ' For example "88015600" becomes "88015-600", and an already dashed value comes
                ' out unchanged because the dash is removed first.
                txt_CEP.Text = Replace(txt_CEP.Text, "-", "")
                txt_CEP.Text = Mid(txt_CEP.Text, 1, 5) & "-" & Mid(txt_CEP.Text, 6, 8)
                ' Clears any earlier error on txt_CEP so the user can type the address by hand
                ' without a stale lookup error.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                Dim Config_Xml As New XmlReaderSettings
                ' Any DTD in the response is ignored rather than processed, so the reader does not
                ' fail on it.
                Config_Xml.DtdProcessing = DtdProcessing.Ignore
                Using Leitor_Xml As XmlReader = XmlReader.Create("http://cep.republicavirtual.com.br/web_cep.php?cep=" & CEP.Replace("-", "").Trim & "&formato=xml", Config_Xml)
                    ' ReadXml builds the tables from the XML, and the code then reads only the
                    ' first row of the first table.
                    Ds_CEP.ReadXml(Leitor_Xml)
                End Using
                If Ds_CEP.Tables(0).Rows.Count > 0 Then
                    lbl_Cidade.Text = Ds_CEP.Tables(0).Rows(0).Item("CIDADE").ToString.Trim.ToUpper & "/" & Ds_CEP.Tables(0).Rows(0).Item("UF").ToString.Trim.ToUpper
                    ' Ds_UF is kept outside this method, and the city query below also uses it as
                    ' its UF filter.
                    Ds_UF = Ds_CEP.Tables(0).Rows(0).Item("UF").ToString.Trim.ToUpper
                    txt_Bairro.Text = Ds_CEP.Tables(0).Rows(0).Item("BAIRRO").ToString.Trim.ToUpper
                    txt_Endereco.Text = Ds_CEP.Tables(0).Rows(0).Item("TIPO_LOGRADOURO").ToString.Trim.ToUpper & " " & Ds_CEP.Tables(0).Rows(0).Item("LOGRADOURO").ToString.Trim.ToUpper
                    txt_CEP.Text = Replace(txt_CEP.Text, "-", "")
                    txt_CEP.Text = Mid(txt_CEP.Text, 1, 5) & "-" & Mid(txt_CEP.Text, 6, 8)
                    'Tratamento para Localizar o Código da Cidade no Banco de Dados.
                    Dim rst_Cidades As New Recordset
                    With rst_Cidades
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With
                    Dim SQL As String
                    ' The city name goes through TirarAcento before matching, and single quotes in
                    ' both values are doubled so they stay inside the SQL string literals.
                    SQL = "SELECT CD_CIDADE, DS_CIDADE, X_ESTRANGEIRA FROM DBO.TBL_ENDERECO_CIDADES WHERE DS_CIDADE = '" & Replace(TirarAcento(Ds_CEP.Tables(0).Rows(0).Item("CIDADE").ToString.Trim.ToUpper), "'", "''") & "' AND DS_UF = '" & Replace(Ds_UF, "'", "''") & "'"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rst_Cidades, SQL)
                    SQL = String.Empty
                    If rst_Cidades.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Nenhuma Cidade Localizado no Banco de Dados com o CEP Informado.", ErrorIconAlignment.MiddleLeft)
                    Else
                        ' Only the first matching city row is used. X_ESTRANGEIRA is copied along
                        ' with the city code.
                        txt_Cidade.Text = rst_Cidades.Fields("CD_CIDADE").Value
                        X_ESTRANGEIRA = rst_Cidades.Fields("X_ESTRANGEIRA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    rst_Cidades.Close()
                    rst_Cidades = Nothing
                    ' An empty CIDADE from the service means the postal code was not found.
                    ' This check runs after the database lookup and leaves the txt_Cidade
                    ' error set above as it is.
                    If Ds_CEP.Tables(0).Rows(0).Item("CIDADE").ToString.Trim.ToUpper = "" Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "CEP Nr. " & txt_CEP.Text & " não Localizado.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when a full response was received from the URL. Any exception, including
    ''' DNS, timeout or HTTP error status, shows the manual-entry message and returns False, so the
    ''' caller does not need its own handler.
    ''' </summary>
    Public Function ConexaoInternet(ByVal url As String) As Boolean
        Dim request As System.Net.WebRequest = System.Net.WebRequest.Create(New Uri(url))
        Try
            request.GetResponse().Close()
            request = Nothing
            Return True
        Catch
            MsgBox("Não  Foi Possivel Acessar a Internet. Informe Manualmente os Dados do Endereço.", vbCritical, My.Application.Info.Title)
            request = Nothing
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the current company's advance-account settings into form-level variables,
    ''' X_Gera_Conta_Adto and Cod_Conta_CTB_Adto_Fornecedor.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Empresa."
            Application.DoEvents()

            Dim rst_Config As New Recordset
            With rst_Config
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Dim SQL As String
            SQL = "SELECT X_GERAR_CONTA_ADIANTAMENTO_FORNECEDOR_AUTOMATICO, " & _
                         "CD_CONTA_CTB_ADIANTAMENTO_FORNECEDOR_AUTOMATICO, " & _
                         "CD_CONTA_CTB_ADIANTAMENTO_CLIENTE_AUTOMATICO " & _
                  "FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & Codigo_Empresa
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rst_Config, SQL)
            SQL = String.Empty
            ' The flag is reset to False before it is checked, so a null column leaves the
            ' automatic option off instead of keeping a value from an earlier load.
            X_Gera_Conta_Adto = False
            If IsNumeric(rst_Config.Fields("X_GERAR_CONTA_ADIANTAMENTO_FORNECEDOR_AUTOMATICO").Value) AndAlso rst_Config.Fields("X_GERAR_CONTA_ADIANTAMENTO_FORNECEDOR_AUTOMATICO").Value = True Then
                X_Gera_Conta_Adto = True
            End If
            ' A non-numeric or null account code is stored as an empty string.
            If IsNumeric(rst_Config.Fields("CD_CONTA_CTB_ADIANTAMENTO_FORNECEDOR_AUTOMATICO").Value) Then
                Cod_Conta_CTB_Adto_Fornecedor = rst_Config.Fields("CD_CONTA_CTB_ADIANTAMENTO_FORNECEDOR_AUTOMATICO").Value
            Else
                Cod_Conta_CTB_Adto_Fornecedor = ""
            End If

            rst_Config.Close()
            rst_Config = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after closing is no longer cancelable. It closes each recordset only if it is still
    ''' open, because calling Close on a closed ADODB recordset raises an error, and then releases
    ''' both before Libera_Form.
    ''' </summary>
    Private Sub frm_Fornecedor_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbClientes.State = ADODB.ObjectStateEnum.adStateOpen Then
                TbClientes.Close()
            End If
            TbClientes = Nothing

            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Closing checks for unsaved data only for users with X_Alterar permission. Users without it
    ''' close with no prompt and no ErrorProvider check.
    ''' </summary>
    Private Sub frm_Fornecedor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Not btn_Editar.Enabled Then
                    ' vbDefaultButton3 makes Cancel the default, so pressing Enter keeps the form
                    ' open.
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                            ' A save that failed leaves Salvar enabled, and the form stays open.
                            If btn_Salvar.Enabled Then
                                e.Cancel = True
                                Exit Sub
                            End If
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                ' When the parent MDI form is closing, the form is disposed at
                                ' once after the user discards the edit.
                                Me.Dispose()
                            End If
                    End Select
                End If

                ' This runs after the prompt and also when no edit is pending. Any error still
                ' shown on ErrorProvider keeps the form open, and its result replaces any earlier
                ' value of e.Cancel.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each action key stored in the Cd_ variables is handled only without Shift, since CInt of a
    ''' Boolean is 0 for False and -1 for True. Every branch exits after its action, so one key
    ''' press triggers at most one action.
    ''' </summary>
    Private Sub frm_Fornecedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And CInt(e.Shift) = 0 Then
                e.Handled = False
                Call Novo(0)
                ' Focus moves to txt_Codigo only when it is enabled after Novo, because Focus on a
                ' disabled control does nothing.
                If txt_Codigo.Enabled = True Then
                    txt_Codigo.Focus()
                End If
                Exit Sub
            End If

            If e.KeyCode = Cd_Salvar And CInt(e.Shift) = 0 Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            End If

            If e.KeyCode = Cd_Pesquisar And CInt(e.Shift) = 0 Then
                e.Handled = False
                ' Before a search replaces the current record, a user who can edit is offered the
                ' save. Here the default is No (vbDefaultButton2), and answering No clears the
                ' pending errors.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Verifica_Localizar(lbl_Cod.Text, "TBL_ENTIDADES", "CD_ENTIDADE", 0) Then
                        If Not btn_Editar.Enabled Then
                            If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' Errors left after that prompt, for example from a failed save, cancel the
                ' search.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                    Exit Sub
                End If

                ' frm_Nome and the caption are set before Centra_Pesquisa so that the search form
                ' knows which form opened it.
                frm_Nome = Me.Name
                frm_PesqEntidades.Text = "Pesquisa Fornecedores"
                Call Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor", False, False)
                Call Localizar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Imprimir And CInt(e.Shift) = 0 Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            End If

            If e.KeyCode = Cd_Editar And CInt(e.Shift) = 0 Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Excluir And CInt(e.Shift) = 0 Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            End If

            If e.KeyCode = Cd_Cancelar And CInt(e.Shift) = 0 Then
                e.Handled = False
                ' Focus moves to txt_Codigo before Cancelar runs.
                If txt_Codigo.Enabled = True Then
                    txt_Codigo.Focus()
                End If
                Call Cancelar()
                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And CInt(e.Shift) = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_ENTIDADES", "SEL_FORNECEDORES")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And CInt(e.Shift) = 0 Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Fornecedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here. TbPermissoes must be loaded before any closing or key handling reads
    ''' X_Alterar, TbClientes must have its connection before Novo, and company settings are read
    ''' before the first Novo(0) resets the form.
    ''' </summary>
    Private Sub frm_Fornecedor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Controle As New TabOrderManager(Me)
        Dim Scheme As TabOrderManager.TabScheme
        Try
            Scheme = TabOrderManager.TabScheme.AcrossFirst
            Controle.SetTabOrder(Scheme)

            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            TbClientes.ActiveConnection = CnBanco
            TbClientes.CursorLocation = CursorLocationEnum.adUseClient

            Call Carrega_Configuracoes_Empresa()

            ' Only user code 0 can use the bulk supplier-account generation button.
            If Codigo_Usuario = 0 Then
                btn_Gerar_Contas_Fornecedores.Enabled = True
            Else
                btn_Gerar_Contas_Fornecedores.Enabled = False
            End If

            Dim dsConfiguracaoEmpresa As DataSet = New DataSet
            dsConfiguracaoEmpresa = Get_Configuracoes_Empresa()
            If dsConfiguracaoEmpresa.Tables.Count > 0 Then
                If dsConfiguracaoEmpresa.Tables(0).Rows.Count > 0 Then
                    ' The column value is compared with 11 using VB's implicit conversion. Only
                    ' company type 11 shows the capital-quota button, and if no configuration row
                    ' exists, the button keeps its designer visibility.
                    If dsConfiguracaoEmpresa.Tables(0).Rows(0).Item("NR_TIPO_EMPRESA").ToString <> 11 Then
                        btn_Cota_Capital_Integralizacao.Visible = False
                    Else
                        btn_Cota_Capital_Integralizacao.Visible = True
                    End If
                End If
            End If

            Dim dominio As New Mivorio.Empresarial.Repositorio.RepositorioBase

            ' The flag is True only when the current company and branch row has UF "SC" in any
            ' letter case. ContraCamposCidasc later applies it to the street-type controls.
            habilitarCamposCidasc = dominio.BuscarPorQuery(Of String)($"SELECT DS_UF FROM SEL_EMPRESAS_FILIAIS WHERE CD_EMPRESA = {Codigo_Empresa} And CD_FILIAL = {Codigo_Filial}").ToUpper() = "SC"

            Call Novo(0)

            ' Set after Novo(0), so the CEP search button starts disabled whatever Novo enabled.
            btnBuscarCep.Enabled = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enables or disables the street-type text box and its button together, following the flag
    ''' computed in Load.
    ''' </summary>
    Private Sub ContraCamposCidasc()
        txtTipoLogradouro.Enabled = habilitarCamposCidasc
        btnTipoLogradouro.Enabled = habilitarCamposCidasc
    End Sub

    Private Sub txt_IE_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_IE.GotFocus
        Try
            Call ComFocus(Me, txt_IE, "Inscrição Estadual.", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_IE_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_IE.KeyPress
        ' The typed character is replaced by whatever Letras returns for it, with False as the
        ' second argument.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_IE_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_IE.LostFocus
        Try
            Call SemFocus(Me, txt_IE, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the state registration against the UF taken from lbl_Cidade, whose text has the form
    ''' "CITY/UF". For example, "FLORIANOPOLIS/SC" splits into two parts, and part 1, "SC", is the
    ''' state passed to CheckIE.
    ''' </summary>
    Private Sub txt_IE_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Dim Cod_Estado() As String
        Try
            ' Without a city, no UF is known, so the check stops here with an error and leaves
            ' txt_IE as typed.
            If lbl_Cidade.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_IE, "Cidade não informada impossível válidar Inscrição Estadual.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                Cod_Estado = Split(lbl_Cidade.Text, "/")
            End If

            If Trim(txt_IE.Text) = "" Then
                ' A blank entry becomes "ISENTO" before it is checked, so an empty field is
                ' validated as exempt rather than as a number.
                txt_IE.Text = "ISENTO"
            End If

            ' CheckIE returns an error message, which is empty when the value is accepted, and it
            ' is placed on txt_IE directly.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_IE, CheckIE(txt_IE.Text, Trim(Cod_Estado(1))), ErrorIconAlignment.MiddleLeft)
            If frm_Principal.ErrorProvider.GetError(txt_IE) <> "" Then
                ' On failure the same message is set again with the rejected value appended, for
                ' example the message followed by " - 123".
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_IE, CheckIE(txt_IE.Text, Trim(Cod_Estado(1))) & " - " & txt_IE.Text, ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_IE, "", ErrorIconAlignment.MiddleLeft)
                ' Only an accepted value is reformatted by Mascara_IE for the state. A rejected
                ' value is left as typed.
                txt_IE.Text = Mascara_IE(Trim(Cod_Estado(1)), txt_IE.Text)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each toolbar button sends the key mapped to its action, so clicks and key presses reach
    ''' frm_Fornecedor_KeyDown by the same path.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is recorded before the key is sent, so it is already set when the search
            ' path in KeyDown runs.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            ' Cd_Ajuda has no branch in frm_Fornecedor_KeyDown, so this key reaches only other
            ' handlers of it.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Regiao_TextChanged(sender As Object, e As EventArgs) Handles txt_Regiao.TextChanged

    End Sub
End Class
