' Event handlers for the requisition form: toolbar buttons turn clicks into keystrokes, Load
' copies configuration into form-level fields, and the client, branch and date boxes check their
' input as focus leaves them. Load runs first: it points the two ADO recordsets at CnBanco, reads
' four configuration datasets and a branch dataset, then calls Novo(0). Shown runs next; it closes
' the form when the current company and branch have no requisition configuration, and otherwise
' may call Localizar. frm_Nome is shared state: this form sets it to its own name before opening a
' search form, and reads it in Shown. Each input box uses the same cycle: ComFocus/SemFocus on
' focus changes, a KeyPress character filter, and a Validating handler that reports problems
' through frm_Principal.ErrorProvider.
Imports System.Data
Imports System.ComponentModel

Imports ADODB
Imports System.Windows.Forms

Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities

Imports nMivorio.TabOrder

Imports Mivorio.Empresarial.Repositorio

Imports Mivorio.Empresarial.Repositorio.Estoque
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Ninject

Partial Public Class frm_Requisicao
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' This is the only toolbar handler that sets Variaveis.frm_Chamou before sending its key. The
    ''' other buttons send their key without touching it.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            Variaveis.frm_Chamou = Me.Name
            ' The key description from Busca_Descricao_Tecla is wrapped in braces, which is
            ' SendKeys syntax for a named key. A description of F5 is sent as {F5}. The work is
            ' done by whatever key handler receives that keystroke, not here.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            ' Exceptions are not rethrown. The message, plus the handler's name taken by
            ' reflection, goes to Trata_Erros with the form name. Every handler below reports
            ' errors this way.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the search button: the printing code runs wherever the Cd_Imprimir keystroke
    ''' is handled.
    ''' </summary>
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Saving is started by the keystroke, so focus-dependent Validating events on the active box
    ''' run under the normal WinForms rules for that key.
    ''' </summary>
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles btn_Salvar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles btn_Cancelar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles btn_Ajuda.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles btn_Informacao.Click

        Try
            ' The information button sends the Cd_InfoTab key, not a key named after the button.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles btn_Sair.Click

        Try
            ' Exiting goes through the Cd_Sair keystroke as well, so any close logic lives in the
            ' key handler.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after Load has finished, so the configuration check below comes after Novo(0) has
    ''' already prepared a blank requisition.
    ''' </summary>
    Private Sub frm_Requisicao_Shown(
                    sender As Object,
                    e As EventArgs) _
                            Handles Me.Shown

        Try
            ' Busca_Count receives the table name and a WHERE clause built from Codigo_Empresa and
            ' Codigo_Filial. A result of zero or less counts as no configuration for this branch.
            If Busca_Count("TBL_CONFIGURACOES_REQUISICAO",
                           "CD_EMPRESA = " & Codigo_Empresa &
                           " AND CD_FILIAL = " & Codigo_Filial) <= 0 Then

                MsgBox("Atenção!" & vbNewLine & vbNewLine &
                       "Não existe CONFIGURAÇÃO gravada para as requisições na FILIAL ATUAL." & vbNewLine & vbNewLine &
                       "Favor acessar menu: [ Estoque \ Requisições \ Configurações ] para configurar.", vbInformation, My.Application.Info.Title)
                ' Disposing closes the form. Exit Sub stops the Select below from running against
                ' a disposed form.
                Me.Dispose()
                Exit Sub

            End If

            ' When frm_Nome is "CHAMOU_CADASTRO", an existing record is opened, but only for a
            ' positive Codigo_Pesquisado. Any other value leaves the blank record from Load.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                    End If
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the data layer, tab order, permissions and configuration flags, then calls Novo(0)
    ''' last so the new record sees every flag.
    ''' </summary>
    Private Sub frm_Requisicao_Load(
                    sender As Object,
                    e As System.EventArgs) _
                            Handles MyBase.Load

        Dim Ordenador As TabOrderManager
        Dim Layout As TabOrderManager.TabScheme

        ' The TabOrderManager is built before the Try, so a failure in its constructor is not
        ' reported through Trata_Erros.
        Ordenador = New TabOrderManager(Me)

        Try

            _estoqueRepositorio = New EstoqueRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

            _contexto = IoC.Kernel.Get(Of BancoContexto)()

            ' AcrossFirst is the scheme handed to SetTabOrder. It is applied before the menu,
            ' images and form configuration are loaded.
            Layout = TabOrderManager.TabScheme.AcrossFirst

            Ordenador.SetTabOrder(Layout)

            Get_Operacoes_Requisicao(Me,
                                     cmb_Operacao)


            Get_Permissao_Usuario(TbPermissoes,
                                      Me)

            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()

            Carrega_Configuracoes_Formulario(Me)

            Cria_TxtFoco(Me)

            ' Both recordsets share CnBanco and use client-side cursors. With ADO, a client-side
            ' cursor is what makes RecordCount return a real count.
            TbRequisicao.ActiveConnection = CnBanco
            TbRequisicao.CursorLocation = CursorLocationEnum.adUseClient

            TbRequisicao_Total.ActiveConnection = CnBanco
            TbRequisicao_Total.CursorLocation = CursorLocationEnum.adUseClient

            ' Each configuration block below reads only row 0 of table 0. When the table or row is
            ' missing, the fields keep whatever values they already held.
            Dim _Configuracoes_Requisicao As New DataSet
            _Configuracoes_Requisicao = Get_Configuracoes_Requisicao()

            If _Configuracoes_Requisicao.Tables.Count > 0 Then
                If _Configuracoes_Requisicao.Tables(0).Rows.Count > 0 Then
                    ' Every flag except validarFiliaisCarteiraPagamento is stored as a string
                    ' through ToString, so a NULL column becomes an empty string.
                    X_Valida_Estoque = _Configuracoes_Requisicao.Tables(0).Rows(0)("X_VALIDA_ESTOQUE").ToString
                    X_Gerar_Item_OS = _Configuracoes_Requisicao.Tables(0).Rows(0)("X_GERAR_ITEM_ORDEM_SERVICO_VINCULADA").ToString
                    Cod_Carteira_Padrao = _Configuracoes_Requisicao.Tables(0).Rows(0)("CD_CARTEIRA").ToString
                    Cod_FrPagto_Padrao = _Configuracoes_Requisicao.Tables(0).Rows(0)("CD_FORMA_PAGAMENTO").ToString
                    Cod_Frete_Padrao = _Configuracoes_Requisicao.Tables(0).Rows(0)("CD_FRETE").ToString
                    Cod_PrEntrega_Padrao = _Configuracoes_Requisicao.Tables(0).Rows(0)("CD_PRAZO_ENTREGA").ToString
                    X_Gerar_Lancamento_Contabil = _Configuracoes_Requisicao.Tables(0).Rows(0)("X_GERAR_LANCAMENTO_CONTABIL").ToString
                    X_AbrirCustoAutomaticamente = _Configuracoes_Requisicao.Tables(0).Rows(0)("X_ABRIR_CUSTO_AUTOMATICAMENTE").ToString
                    X_Obriga_Conta_Contabil = _Configuracoes_Requisicao.Tables(0).Rows(0)("X_OBRIGA_CONTA_CONTABIL").ToString
                End If
            End If

            Dim _Configuracoes_Padrao_Sistema As New DataSet

            _Configuracoes_Padrao_Sistema = Get_Configuracoes_Padrao_Sistema()

            If _Configuracoes_Padrao_Sistema.Tables.Count > 0 Then
                If _Configuracoes_Padrao_Sistema.Tables(0).Rows.Count > 0 Then
                    X_Pesquisa_Cod_Identificacao_Vinculado = _Configuracoes_Padrao_Sistema.Tables(0).Rows(0)("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString
                    ' This one assignment takes the raw column value without ToString, unlike its
                    ' neighbours.
                    validarFiliaisCarteiraPagamento = _Configuracoes_Padrao_Sistema.Tables(0).Rows(0)("X_VALIDAR_CLIENTES_FILIAL")
                End If
            End If

            Dim _Configuracoes_Usuario As New DataSet
            _Configuracoes_Usuario = Get_Configuracoes_Usuario()

            If _Configuracoes_Usuario.Tables.Count > 0 Then
                If _Configuracoes_Usuario.Tables(0).Rows.Count > 0 Then
                    ' These per-user flags come from Get_Configuracoes_Usuario and are read by
                    ' other parts of the form.
                    X_Bloquear_Janela_Orcamento = _Configuracoes_Usuario.Tables(0).Rows(0)("X_BLOQUEAR_TELA_REQUISICAO_AUTORIZACAO_PENDENTE").ToString
                    X_Altera_Requisicao_Parcial = _Configuracoes_Usuario.Tables(0).Rows(0)("X_ALTERA_REQUISICAO_PARCIAL").ToString
                    X_Permitir_Alterar_Carteira_Requisicao = _Configuracoes_Usuario.Tables(0).Rows(0)("X_PERMITIR_ALTERAR_CARTEIRA_REQUISICAO").ToString
                    X_Permitir_Alterar_Forma_Pgto_Requisicao = _Configuracoes_Usuario.Tables(0).Rows(0)("X_PERMITIR_ALTERAR_FORMA_PGTO_REQUISICAO").ToString
                    xControlaReimpressaoRequisicao = _Configuracoes_Usuario.Tables(0).Rows(0)("X_CONTROLA_REIMPRESSAO_REQUISICAO").ToString
                    controlaImpressaoRequisicao = _Configuracoes_Usuario.Tables(0).Rows(0)("X_CONTROLA_IMPRESSAO_REQUISICAO").ToString
                End If
            End If

            Dim _Configuracoes_Filial_Dados_Adicionais As New DataSet
            _Configuracoes_Filial_Dados_Adicionais = Get_Configuracoes_Filial_Dados_Adicionais()

            If _Configuracoes_Filial_Dados_Adicionais.Tables.Count > 0 Then
                If _Configuracoes_Filial_Dados_Adicionais.Tables(0).Rows.Count > 0 Then
                    ' Five connection settings are copied as strings from the branch's
                    ' additional-data row.
                    Ds_Banco_Dados_SKC = _Configuracoes_Filial_Dados_Adicionais.Tables(0).Rows(0)("DS_BANCO_DADOS_SKC").ToString
                    Ds_Senha_SKC = _Configuracoes_Filial_Dados_Adicionais.Tables(0).Rows(0)("DS_SENHA_SKC").ToString
                    Ds_Usuario_SKC = _Configuracoes_Filial_Dados_Adicionais.Tables(0).Rows(0)("DS_USUARIO_SKC").ToString
                    Nr_Porta_SKC = _Configuracoes_Filial_Dados_Adicionais.Tables(0).Rows(0)("NR_PORTA_SKC").ToString
                    Ds_Endereco_Servidor_SKC = _Configuracoes_Filial_Dados_Adicionais.Tables(0).Rows(0)("DS_ENDERECO_SERVIDOR_SKC").ToString
                End If
            End If

            Dim _Configuracoes_Filial As New DataSet
            _Configuracoes_Filial = Get_Configuracoes_Filial()

            If _Configuracoes_Filial.Tables.Count > 0 Then
                If _Configuracoes_Filial.Tables(0).Rows.Count > 0 Then
                    ' The regime is taken as a string from NR_REGIME_APURACAO_CUSTOS and compared
                    ' to 0 below through VB conversion.
                    Nr_Regime_Apuracao_Custo = _Configuracoes_Filial.Tables(0).Rows(0)("NR_REGIME_APURACAO_CUSTOS").ToString
                End If
            End If

            ' A regime of zero disables btn_Custos. If no branch row was found, whatever value
            ' Nr_Regime_Apuracao_Custo already held decides this instead.
            If Nr_Regime_Apuracao_Custo = 0 Then
                btn_Custos.Enabled = False
            End If

            ' The change flag is cleared before Novo(0), so nothing done while loading counts as a
            ' user edit.
            X_Alterou_Valores = False

            Repositorio = New Mivorio.Empresarial.Repositorio.RepositorioBase()

            ' Novo(0) runs after every flag and repository has been set. Moving it earlier would
            ' build the record with unset configuration.
            Novo(0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cliente_GotFocus(sender As Object, _
    e As EventArgs) Handles txt_Cliente.GotFocus

        ' Client and branch pass 1 as the last ComFocus argument, where the date boxes pass 0.
        ComFocus(Me, txt_Cliente, _
                 "Código do Cliente.", 1)
    End Sub

    Private Sub txt_Cliente_LostFocus(sender As Object, _
    e As EventArgs) Handles txt_Cliente.LostFocus

        SemFocus(Me, txt_Cliente, 1)
    End Sub

    Private Sub txt_Cliente_KeyPress(sender As Object, _
    e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cliente.KeyPress

        ' Letras is called with True to replace each typed character. Whatever it returns is what
        ' reaches the box.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    ''' <summary>
    ''' Looks up the client by code, shows its name, city and state, and loads the client's
    ''' defaults. It never sets e.Cancel, so focus can leave even when an error is shown.
    ''' </summary>
    Private Sub txt_Cliente_Validating(sender As Object, _
    e As CancelEventArgs) Handles txt_Cliente.Validating

        Dim TbQuery As Recordset
        Dim Query As String

        Try

            ' When the box holds Variaveis.txt_DescCampo, there is no lookup and no error.
            If txt_Cliente.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If (IsNumeric(txt_Cliente.Text)) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cliente."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()

                TbQuery = New Recordset
                With TbQuery
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' The typed code is appended directly as the CD_ENTIDADE value. For example, 45
                ' gives WHERE CD_ENTIDADE = 45.
                Query = "SELECT CD_ENTIDADE, DS_ENTIDADE, DS_CIDADE, DS_UF" & _
                        " FROM DBO.SEL_ENTIDADES_PESQUISA WHERE CD_ENTIDADE = " & txt_Cliente.Text

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, _
                                0, TbQuery, Query)

                Query = String.Empty

                With TbQuery

                    ' No matching row: the error icon is set, but the label and the defaults are
                    ' left as they were.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, _
                                      "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    Else
                        ' Builds the label as name, two spaces, dash, two spaces, then city/UF.
                        ' For example: "ACME  -  CURITIBA/PR".
                        lbl_Cliente.Text = .Fields("DS_ENTIDADE").Value & _
                                           "  -  " & _
                                           .Fields("DS_CIDADE").Value & _
                                           "/" & _
                                           .Fields("DS_UF").Value

                        ' Passing an empty message to Provider_Erro clears the error shown for
                        ' this box.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente,
                                      String.Empty, ErrorIconAlignment.MiddleLeft)

                        ' Defaults are loaded only after the client is found, so they always match
                        ' the code in the box.
                        Get_Dados_Padrao_Cliente()
                    End If

                    ' The recordset is closed and released on both branches before the handler
                    ' returns.
                    .Close()
                End With

                TbQuery = Nothing

            Else
                ' Text that is not empty and not numeric opens the entity search. After the search
                ' closes, the box is checked again.
                If Not txt_Cliente.Text = "" Then
                    frm_Nome = Me.Name
                    Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes",
                                    False, False)

                    ' If the search left a non-numeric value, the box and label are cleared and
                    ' the required error is shown. If it left a number, defaults load without a
                    ' new lookup of the name.
                    If Not IsNumeric(txt_Cliente.Text) Then
                        txt_Cliente.Text = ""
                        lbl_Cliente.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, _
                                      "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Get_Dados_Padrao_Cliente()
                    End If
                Else
                    ' An empty box clears the label and shows the required error, without opening
                    ' the search.
                    lbl_Cliente.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, _
                                  "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to btn_Cliente.Click. It opens the same entity search as the client box. Defaults
    ''' reload only when a numeric code is in the box afterwards, and lbl_Cliente is not updated
    ''' here.
    ''' </summary>
    Private Sub btn_Fornecedor_Click(sender As Object, e As EventArgs) Handles btn_Cliente.Click

        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes",
                                    False, False)

            If IsNumeric(txt_Cliente.Text) Then
                Get_Dados_Padrao_Cliente()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub ed_Filial_GotFocus(sender As Object,
    e As EventArgs) Handles ed_Filial.GotFocus

        ComFocus(Me, ed_Filial,
                 "Código da Filial.", 1)
    End Sub

    Private Sub ed_Filial_LostFocus(sender As Object,
    e As EventArgs) Handles ed_Filial.LostFocus

        SemFocus(Me, ed_Filial, 1)
    End Sub

    Private Sub ed_Filial_KeyPress(sender As Object,
    e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Filial.KeyPress

        ' The key is converted to its character code, filtered by Numeros, and converted back to a
        ' Char.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub ed_Filial_KeyDown(sender As Object,
    e As System.Windows.Forms.KeyEventArgs) Handles ed_Filial.KeyDown

        Try

            ' The Cd_Campo_Pesq key opens the branch search by calling the button handler. The
            ' KeyEventArgs is passed on as plain EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Filial_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the client box, an unknown branch code sets e.Cancel and keeps focus in the box. An
    ''' empty or non-numeric entry only shows the error.
    ''' </summary>
    Private Sub ed_Filial_Validating(sender As Object,
    e As CancelEventArgs) Handles ed_Filial.Validating

        Dim TbQuery As Recordset
        Dim Query As String

        Try
            ' The empty check runs before the txt_DescCampo check, so an empty box is always
            ' flagged.
            If ed_Filial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, ed_Filial,
                              "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If ed_Filial.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(ed_Filial.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                TbQuery = New Recordset

                With TbQuery
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' The branch is matched within Codigo_Empresa. For example, 12 gives WHERE
                ' CD_FILIAL = 12 AND CD_EMPRESA followed by the current company code.
                Query = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & ed_Filial.Text & _
                        " AND CD_EMPRESA = " & Codigo_Empresa

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name,
                    0, TbQuery, Query)

                Query = String.Empty

                With TbQuery
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, _
                                      "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling here keeps focus on ed_Filial until a code that exists is
                        ' entered.
                        e.Cancel = True
                    Else
                        ' The label is set only on a match. On the no-match path above, the
                        ' previous branch name stays on screen.
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, _
                                      String.Empty, ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                TbQuery = Nothing

            Else
                ' A non-numeric value clears the label but leaves the text in the box.
                lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, ed_Filial,
                              "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(sender As Object,
    e As EventArgs) Handles btn_Filial.Click

        Try
            frm_Nome = Me.Name
            ' Sets frm_Nome to this form's name before opening the branch search, as the client
            ' search does.
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial",
                            False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_DtEmissao_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DtEmissao.GotFocus

        Try
            ' The date boxes pass 0 to ComFocus, while their LostFocus calls pass 1 to SemFocus.
            ComFocus(Me, txt_DtEmissao, "Data de Emissão.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtEmissao_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DtEmissao.LostFocus

        Try
            SemFocus(Me, txt_DtEmissao, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtEmissao_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtEmissao_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao.Validating

        Try
            ' An empty date shows the required error but does not cancel, so focus can still
            ' leave.
            If txt_DtEmissao.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, _
                              "A Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                ' Text made only of spaces is not empty, so it skips the error above, and after
                ' Trim it also skips Format_Data below. It passes with no message.
                If (Trim(txt_DtEmissao.Text) <> "") Then
                    ' Format_Data receives the box and its text and returns a Boolean. False
                    ' cancels validation and keeps focus on the date.
                    If Not Format_Data(txt_DtEmissao,
                                       txt_DtEmissao.Text) Then
                        e.Cancel = True
                    End If
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub


    Private Sub txt_DtEntrega_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DtEntrega.GotFocus

        Try
            ComFocus(Me, txt_DtEntrega, "Data de Entrega.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtEntrega_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DtEntrega.LostFocus

        Try
            SemFocus(Me, txt_DtEntrega, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtEntrega_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEntrega.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtEntrega_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtEntrega.Validating

        Try
            ' Same rules as the emission date: empty shows an error without cancelling, and a
            ' failed Format_Data keeps focus here.
            If txt_DtEntrega.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEntrega, _
                              "A Data de Entrega é Obrigatória.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                If (Trim(txt_DtEntrega.Text) <> "") Then
                    ' The delivery date is checked on its own. Nothing here compares it with the
                    ' emission date.
                    If Not Format_Data(txt_DtEntrega,
                                       txt_DtEntrega.Text) Then
                        e.Cancel = True
                    End If
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
