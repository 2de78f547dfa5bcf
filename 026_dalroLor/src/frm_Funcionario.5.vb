' Drives the employee form's address lookup, field formatting, closing logic and action shortcuts.
' A postal-code web lookup fills the address fields, and a database query turns the returned city
' and state into a city code. Each toolbar button sends the key bound to its action through
' SendKeys, so button clicks and typed shortcuts both run through the KeyDown handler, which
' compares the key code with the shared Cd_ codes. Validation results live on the main form's
' shared ErrorProvider, which FormClosing and the search shortcut check before leaving a record.
' Load must run first: it fills TbPermissoes, binds TbFuncionario to CnBanco and starts a new
' record, and FormClosed releases both recordsets.
Option Explicit On

Imports System.ComponentModel
Imports System.Windows.Forms.Integration
Imports nMivorio.TabOrder
Imports nMivorio.TabOrder.TabOrderManager
Imports Mivorio.Empresarial.Design
Partial Public Class frm_Funcionario
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the city label, neighbourhood and street from the postal code held in CEP, then looks
    ''' the returned city and state up in TBL_ENDERECO_CIDADES to put the city code into txt_Cidade.
    ''' Every exception, including a bad response, is reported through Trata_Erros and is not raised
    ''' to the caller.
    ''' </summary>
    Public Sub CEP_WebService()
        'Rotina que Valida CEP via Web Service.
        Try
            ' ReadXml turns the response elements into tables, and only the first row of the first
            ' table is read below.
            Dim ds As New DataSet

            'Verifica Se Tem Acesso Internet. ***********************************************************
            If ConexaoInternet("http://cep.republicavirtual.com.br/web_cep.php?cep=" +
                               CEP.Replace("-", "").Trim + "&formato=xml") = False Then

                ' When the probe fails, only the mask is reapplied and the CEP error cleared, so
                ' the user can type the address by hand. On success the same query address is
                ' requested twice, once by the probe and once by the reader.
                txt_CEP.Text = Replace(txt_CEP.Text, "-", "")
                ' Mask example: "12345678" gives Mid(1,5) = "12345" and Mid(6,8) = "678", because
                ' Mid returns only what is left, so the result is "12345-678".
                txt_CEP.Text = Mid(txt_CEP.Text, 1, 5) + "-" + Mid(txt_CEP.Text, 6, 8)

                ' An empty message clears the error icon on the control.
                Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "",
                              ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            '********************************************************************************************

            Dim configuracaoXml As New Xml.XmlReaderSettings
            ' With Prohibit, a response that carries a DTD makes the reader throw, and the Catch
            ' below reports it.
            configuracaoXml.DtdProcessing = Xml.DtdProcessing.Prohibit
            ' Dashes are stripped from CEP and not from txt_CEP, so the query carries digits only,
            ' e.g. "12345-678" becomes "12345678".
            Using leitorXml As Xml.XmlReader = Xml.XmlReader.Create("http://cep.republicavirtual.com.br/web_cep.php?cep=" +
                                                                     CEP.Replace("-", "").Trim + "&formato=xml", configuracaoXml)
                ds.ReadXml(leitorXml)
            End Using
            ' When the response yields no table at all, Tables(0) throws and the Catch handles it.
            If (ds.Tables(0).Rows.Count > 0) Then
                lbl_Cidade.Text = ds.Tables(0).Rows.Item(0)("CIDADE").ToString.Trim.ToUpper + "/" +
                                  ds.Tables(0).Rows.Item(0)("UF").ToString.Trim.ToUpper

                ' The state is kept in Ds_UF because the city query below filters on it.
                Ds_UF = ds.Tables(0).Rows.Item(0)("UF").ToString.Trim.ToUpper
                txt_Bairro.Text = ds.Tables(0).Rows.Item(0)("BAIRRO").ToString.Trim.ToUpper
                ' Street type and name are trimmed separately and joined by one space, so two
                ' empty values leave a single space in the field.
                txt_Endereco.Text = ds.Tables(0).Rows.Item(0)("TIPO_LOGRADOURO").ToString.Trim.ToUpper +
                                    " " + ds.Tables(0).Rows.Item(0)("LOGRADOURO").ToString.Trim.ToUpper

                txt_CEP.Text = Replace(txt_CEP.Text, "-", "")
                txt_CEP.Text = Mid(txt_CEP.Text, 1, 5) + "-" + Mid(txt_CEP.Text, 6, 8)

                Dim Localizar As ADODB.Recordset
                Localizar = New ADODB.Recordset
                Dim Sql As String
                With Localizar
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' The city name is passed through TirarAcento and uppercased so it matches the
                    ' stored form, and single quotes in both values are doubled so an apostrophe
                    ' stays inside the SQL literal.
                    Sql = "SELECT CD_CIDADE, DS_CIDADE " & _
                          "FROM DBO.TBL_ENDERECO_CIDADES " & _
                          "WHERE DS_CIDADE = '" + TirarAcento(ds.Tables(0).Rows.Item(0)("CIDADE").ToString.Trim.ToUpper).Replace("'", "''") + "' AND " & _
                          "DS_UF = '" + Ds_UF.Replace("'", "''") + "'"
                    ' Abrir_RecordSet receives the method and form names together with the SQL.
                    ' The client-side cursor set above makes RecordCount usable right after
                    ' opening.
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Localizar, Sql)
                    Sql = String.Empty
                    ' No match empties txt_Cidade and flags it. With several matches, the first
                    ' row's code is used.
                    If .RecordCount = 0 Then
                        txt_Cidade.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade,
                                      "Nenhuma Cidade Localizado no Banco de Dados com o CEP Informado.",
                                      ErrorIconAlignment.MiddleLeft)
                    Else
                        txt_Cidade.Text = CStr(.Fields("CD_CIDADE").Value)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "",
                                      ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Localizar = Nothing
                End With

                ' An empty CIDADE value marks the postal code as unknown to the service, even
                ' though the city query above already ran with that empty name.
                If ds.Tables(0).Rows.Item(0)("CIDADE").ToString.Trim.ToUpper = "" Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_CEP,
                                  "CEP Nr. " + txt_CEP.Text + " não Localizado.",
                                  ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "",
                                  ErrorIconAlignment.MiddleLeft)
                    ' The city error is cleared again only when a code was found, so the "not
                    ' found in database" message set above stays visible otherwise.
                    If txt_Cidade.Text <> "" Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "",
                                      ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If
        Catch ex As Exception
            ' The message names the failing method, taken by reflection, so the log shows where
            ' the error arose.
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when a full request to the URL gets a response. Any failure of
    ''' GetResponse, including an HTTP error status, shows a message box and returns False.
    ''' </summary>
    Public Function ConexaoInternet(ByVal url As String) As Boolean
        ' The Uri is built outside the Try, so a malformed URL throws to the caller instead of
        ' returning False. CEP_WebService catches it in its own handler.
        Dim myrequest As Net.WebRequest = Net.WebRequest.Create(New Uri(url))

        Try
            ' The response is closed at once, because only reaching a response matters here.
            myrequest.GetResponse.Close()
            myrequest = Nothing
            Return True
        Catch
            MsgBox("Não  Foi Possivel Acessar a Internet. Informe Manualmente os Dados do Endereço.",
                   MsgBoxStyle.Critical, My.Application.Info.Title)
            myrequest = Nothing
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Normalizes the delivery commission field. Non-numeric text becomes 0 first, so Format always
    ''' gets a number, e.g. "abc" becomes "0" and then "0.00". The "Standard" format adds thousands
    ''' separators and two decimals in the current culture.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            'Mostra Mensagem no StatusStrip.
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            ' DoEvents lets the status strip repaint before the formatting runs.
            Application.DoEvents()

            'Completa com Zeros o Campo txt_VlComissao_Entrega_NF.
            If IsNumeric(txt_VlComissao_Entrega_NF.Text) = False Then txt_VlComissao_Entrega_NF.Text = CStr(0)
            txt_VlComissao_Entrega_NF.Text = Format(txt_VlComissao_Entrega_NF.Text, "Standard")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' txt_Filiais is enabled only when validarFiliaisPermitidas is set. Outcomes: not editing with
    ''' the flag set gives Codigo_Filial; the flag off gives an empty field whether editing or not;
    ''' editing with the flag set keeps the loaded text.
    ''' </summary>
    Private Sub FormatarCampoFilial(Optional editando As Boolean = False)
        txt_Filiais.Enabled = validarFiliaisPermitidas
        If (Not editando Or Not validarFiliaisPermitidas) Then
            txt_Filiais.Text = String.Empty

            If validarFiliaisPermitidas Then txt_Filiais.Text = Codigo_Filial
        End If
    End Sub

    ''' <summary>
    ''' State 1 is ADO's open state. Only open recordsets are closed, because closing a closed one
    ''' raises an error, and then both are dropped before Libera_Form.
    ''' </summary>
    Private Sub frm_Funcionario_FormClosed(ByVal sender As Object,
                                           ByVal e As System.Windows.Forms.FormClosedEventArgs) _
        Handles Me.FormClosed
        Try
            'Fecha os RecordSets do Formulário.
            If TbFuncionario.State = 1 Then
                TbFuncionario.Close()
            End If
            TbFuncionario = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only users whose permissions allow changes get the unsaved-record prompt. The code treats a
    ''' disabled Editar button as a record still being edited.
    ''' </summary>
    Private Sub frm_Funcionario_FormClosing(ByVal sender As Object,
                                            ByVal e As System.Windows.Forms.FormClosingEventArgs) _
        Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' DefaultButton3 makes Cancel the default, so pressing Enter keeps the form
                    ' open.
                    Select Case MsgBox(Me.Text + " não salvo." + vbCr + "Salvar Registro?", _
                                       CType(MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, MsgBoxStyle), _
                                       My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Gravar(0)
                            ' A save that failed leaves Salvar enabled, and the form stays open.
                            If btn_Salvar.Enabled Then
                                e.Cancel = True
                                Exit Sub
                            End If
                        Case MsgBoxResult.No
                            ' Discarding clears the error icons, so the ErrorProvider check below
                            ' does not block the close.
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                ' When the MDI parent is closing, the form disposes itself here.
                                Call MyBase.Dispose()
                            End If
                    End Select
                End If
                ' Reached after Yes, after No and when nothing is being edited. Any error icon
                ' still on the form cancels the close.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each branch fires only without Shift. The first key code that matches runs its action and
    ''' leaves, so the order of the branches decides priority if two codes are equal.
    ''' </summary>
    Private Sub frm_Funcionario_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles Me.KeyDown
        Try
            'Criando Atalho para a Função Novo.
            If CInt(e.KeyCode) = Cd_Novo And e.Shift = False Then
                ' Handled stays False, so the key is not marked as consumed.
                e.Handled = False
                Novo(0)

                ' Focus returns to the code field only when Novo left it enabled.
                If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                Exit Sub
            End If

            'Criando Atalho para a Função Gravar.
            If CInt(e.KeyCode) = Cd_Salvar And e.Shift = False Then
                e.Handled = False

                Gravar(0)
                Exit Sub
            End If

            'Criando Atalho para a Função Localizar.
            If CInt(e.KeyCode) = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False

                'Verifica a Permissão do Usuário para Alterar um Registro.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        'Se Houver Alterações Acusa e Salva.
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_ENTIDADES", "CD_ENTIDADE", 0) Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo +
                                          MsgBoxStyle.DefaultButton2, My.Application.Info.Title) =
                                          MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' The search is aborted while error icons remain, e.g. after a save that failed
                ' validation.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                ' frm_Nome is set to this form's name and the search window is titled and centred
                ' before Localizar runs.
                frm_Nome = Name()
                frm_PesqEntidades.Text = "Pesquisa Funcionários"
                Centra_Pesquisa(frm_PesqEntidades, "frm_Funcionario", False, False)

                Call Localizar()
                Exit Sub
            End If

            'Criando Atalho para a Função Imprimir.
            If CInt(e.KeyCode) = Cd_Imprimir And e.Shift = False Then
                e.Handled = False

                Call Relatorio()
                Exit Sub
            End If

            'Criando Atalho para a Função Editar.
            If CInt(e.KeyCode) = Cd_Editar And e.Shift = False Then
                e.Handled = False

                Call Alterar()
                Exit Sub
            End If

            'Criando Atalho para a Função Excluir.
            If CInt(e.KeyCode) = Cd_Excluir And e.Shift = False Then
                e.Handled = False

                Call Excluir()
                Exit Sub
            End If

            'Criando Atalho para a Função Cancelar.
            If CInt(e.KeyCode) = Cd_Cancelar And e.Shift = False Then
                e.Handled = False

                ' Focus is moved to the code field before Cancelar resets the record.
                If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                Call Cancelar()
                Exit Sub
            End If

            'Criando Atalho para Informações da Tabela.
            If CInt(e.KeyCode) = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' The table name and the view name are passed so the information window describes
                ' this form's data.
                Call Informacao_Tabelas(Me, "TBL_ENTIDADES", "SEL_FUNCIONARIOS")
                Exit Sub
            End If

            'Criando Atalho para a Função Fechar.
            If CInt(e.KeyCode) = Cd_Sair And e.Shift = False Then
                e.Handled = False
                ' Close raises FormClosing, so the save prompt and the error check still apply.
                Call Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Funcionario_KeyPress(ByVal sender As Object,
                                         ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles Me.KeyPress
        Try
            ' Every key press on the form goes through Enter_Tab.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Funcionario_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles MyBase.Load
        ' The tab manager is created before the Try, so a failure in its constructor is not caught
        ' here.
        Dim oTab As New TabOrderManager(Me)

        Try
            oTab.SetTabOrder(TabScheme.AcrossFirst)

            ' Permissions must be loaded before anything reads TbPermissoes, because FormClosing
            ' and KeyDown read its fields.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)

            'Chama Sub-Rotina Carrega_Imagens.
            Call Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)
            ' The hosted WPF child is cast to the department search control. A different child
            ' type makes the cast throw, and the Catch reports it.
            ucPesqDepartamentoEvent = CType(ehtDepartamento.Child, ucPesquisaDepartamento)

            'Definindo Conexão com o Banco de Dados para os RecordSets.
            With TbFuncionario
                ' TbFuncionario is bound to the connection once here, and later opens in this form
                ' reuse that binding.
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' Load ends on a blank record with the postal-code search button disabled.
            Novo(0)
            btnBuscarCep.Enabled = False
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' Each button sends its action key wrapped in braces, "{" + description + "}", so the
            ' click runs the same KeyDown branch as the typed shortcut.
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Editar) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Excluir) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' The caller's name is stored in frm_Chamou before the search key is sent.
            frm_Chamou = Me.Name
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Pesquisar) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Imprimir) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Salvar) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Cancelar) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Ajuda) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_InfoTab) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A record loads at once only when frm_Nome is "CHAMOU_CADASTRO" and Codigo_Pesquisado is
    ''' positive. Any other value leaves the blank record from Load.
    ''' </summary>
    Private Sub frm_Funcionario_Shown(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles Me.Shown
        Try
            'Chamado_Por (Frm_Nome).
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    'Se frm_Nome For Chamado Pelo Cadastro de Funcionários.
                    If Codigo_Pesquisado > 0 Then Call Localizar()
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrCNPJ_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NrCNPJ.GotFocus
        ' ComFocus shows the hint text for the field while it has focus, and SemFocus below
        ' handles focus leaving.
        ComFocus(Me, txt_NrCNPJ, "Número do CNPJ/CPF.", 0)
    End Sub

    Private Sub txt_NrCNPJ_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrCNPJ.LostFocus
        SemFocus(Me, txt_NrCNPJ, 1)
    End Sub

    ''' <summary>
    ''' Strips the mask, then the length picks the check: 11 characters means CPF and 14 means CNPJ.
    ''' Example: "123.456.789-01" becomes "12345678901", takes the CPF branch and, if valid, gets
    ''' its mask back.
    ''' </summary>
    Private Sub txt_NrCNPJ_Validating(sender As Object,
                                      e As System.ComponentModel.CancelEventArgs)
        Try
            If Trim(txt_NrCNPJ.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ,
                              "Número do CNPJ / CPF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ElseIf txt_NrCNPJ.Text = txt_DescCampo Then
                Exit Sub
            Else
                'Tira a Formatação do CNPJ.
                txt_NrCNPJ.Text = Replace(txt_NrCNPJ.Text, ".", "")
                txt_NrCNPJ.Text = Replace(txt_NrCNPJ.Text, "/", "")
                txt_NrCNPJ.Text = Replace(txt_NrCNPJ.Text, "-", "")

                ' Only dots, slashes and dashes are removed, so any other character still counts
                ' toward the length.
                If Len(txt_NrCNPJ.Text) <> 14 And Len(txt_NrCNPJ.Text) <> 11 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ,
                                  "Informe um CNPJ ou CPF Válido..", ErrorIconAlignment.MiddleLeft)
                ElseIf Len(txt_NrCNPJ.Text) = 11 Then
                    If CPF_Valido(txt_NrCNPJ.Text) Then
                        txt_NrCNPJ.Text = Mid(txt_NrCNPJ.Text, 1, 3) + "." + Mid(txt_NrCNPJ.Text, 4, 3) + "." +
                                          Mid(txt_NrCNPJ.Text, 7, 3) + "-" + Mid(txt_NrCNPJ.Text, 10, 2)

                        ' The duplicate check runs after the mask is reapplied, so it sees the
                        ' formatted number.
                        Verifica_CNPJ_CPF_Duplicado()
                        Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "",
                                      ErrorIconAlignment.MiddleLeft)
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ,
                                      "O Número " + txt_NrCNPJ.Text + " é um CPF Informado é Inválido.",
                                      ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The personal-data group is enabled for any 11-character input, whether the
                    ' CPF is valid or not.
                    gb_PessoaFisica.Enabled = True
                ElseIf Len(txt_NrCNPJ.Text) = 14 Then
                    If Mivorio.Empresarial.Utilitarios.UtilitarioTexto.CnpjValido(txt_NrCNPJ.Text) Then
                        txt_NrCNPJ.Text = Mid(txt_NrCNPJ.Text, 1, 2) + "." + Mid(txt_NrCNPJ.Text, 3, 3) + "." +
                                          Mid(txt_NrCNPJ.Text, 6, 3) + "/" + Mid(txt_NrCNPJ.Text, 9, 4) + "-" +
                                          Mid(txt_NrCNPJ.Text, 13, 2)

                        Verifica_CNPJ_CPF_Duplicado()
                        Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "",
                                      ErrorIconAlignment.MiddleLeft)
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ,
                                      "O Número " + txt_NrCNPJ.Text + " é um CNPJ Informado é Inválido.",
                                      ErrorIconAlignment.MiddleLeft)
                    End If

                    ' Any 14-character input disables the personal-data group, whether the CNPJ is
                    ' valid or not.
                    gb_PessoaFisica.Enabled = False
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Entidade_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Entidade.GotFocus
        ComFocus(Me, txt_Entidade, "Razão Social do Funcionário.", 0)
    End Sub

    Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Entidade.KeyPress
        ' Letras filters each typed character before it reaches the box.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Entidade_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Entidade.LostFocus
        SemFocus(Me, txt_Entidade, 1)
    End Sub

    ''' <summary>
    ''' Name is required. Once it is filled, txt_Fantasia takes a copy of it only when txt_Fantasia
    ''' is still empty, so a trade name the user already typed is kept.
    ''' </summary>
    Private Sub txt_Entidade_Validating(sender As Object,
                                        e As System.ComponentModel.CancelEventArgs)
        Try
            If Trim(txt_Entidade.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade,
                              "Nome do Funcionário é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)

                If txt_Fantasia.Text = "" Then
                    txt_Fantasia.Text = txt_Entidade.Text
                End If

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

End Class
