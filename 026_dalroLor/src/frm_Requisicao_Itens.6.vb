' Runs the keyboard shortcuts, startup, closing prompt and product-code validation of the form
' that edits the items of the requisition shown in frm_Requisicao. Toolbar buttons do not act
' directly: each one sends its configured key through SendKeys, so the form's KeyDown handler is
' the one place that dispatches to Novo, Gravar, Relatorio, Alterar, Excluir, Cancelar, the
' table-info dialog and Close. On Shown the form loads permissions, grid layout and configuration
' flags, and binds its two ADODB recordsets to the shared connection. It then starts a new item
' and may call Localizar. Validating the product code looks the material up and fills the
' description, unit, price, stock line, lot and storeroom from it, using flags such as
' Cod_FrPagto_Padrao and X_Pesquisa_Cod_Identificacao_Vinculado that Shown must set first.
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Interaction
Imports System.Drawing.Printing
Imports System.Data.SqlTypes
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.DBO
Imports Ninject
Imports Mivorio.MercosMobile

Partial Public Class frm_Requisicao_Itens
    Inherits System.Windows.Forms.Form

#Region "Inicio do Formulário"

    ''' <summary>
    ''' Each branch compares the pressed key with a configurable code from Variaveis and requires
    ''' Shift to be up (e.Shift = 0 means False). The Exit Sub after each action means a key
    ''' triggers at most one command. Form-level key events see keys typed in child controls only
    ''' when KeyPreview is enabled.
    ''' </summary>
    Private Sub frm_Requisicao_Itens_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            If e.KeyCode = Variaveis.Cd_Novo And e.Shift = 0 Then

                e.Handled = False

                ' After the new blank item is prepared, the cursor goes to the product field, but
                ' only if that field is enabled, because a disabled control cannot take focus.
                Call Novo(0)

                If txt_Produto.Enabled = True Then

                    txt_Produto.Focus()

                End If

                Exit Sub

            ElseIf e.KeyCode = Variaveis.Cd_Salvar And e.Shift = 0 Then

                e.Handled = False

                Call Gravar(0)

                Exit Sub

            ElseIf e.KeyCode = Variaveis.Cd_Imprimir And e.Shift = 0 Then

                e.Handled = False

                Call Relatorio()

                Exit Sub

            ElseIf e.KeyCode = Variaveis.Cd_Editar And e.Shift = 0 Then

                e.Handled = False

                Call Alterar()

                Exit Sub

            ElseIf e.KeyCode = Variaveis.Cd_Excluir And e.Shift = 0 Then

                e.Handled = False

                Call Excluir()

                Exit Sub

            ElseIf e.KeyCode = Variaveis.Cd_Cancelar And e.Shift = 0 Then

                e.Handled = False

                ' Focus moves to the product field before Cancelar runs, so the control that had
                ' focus loses it first.
                If txt_Produto.Enabled = True Then

                    txt_Produto.Focus()

                End If

                Call Cancelar()

                Exit Sub

            ElseIf e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = 0 Then

                e.Handled = False

                ' Passes the table and view names this form works on to the table-information
                ' dialog.
                Call Informacao_Tabelas(Me, "TBL_REQUISICAO_ITENS", "SEL_REQUISICAO_ITENS")

                Exit Sub

            ElseIf e.KeyCode = Variaveis.Cd_Sair And e.Shift = 0 Then

                e.Handled = False

                Call Me.Close()

            End If


        Catch ex As Exception

            ' Errors are reported with the exception text plus the running method's name, taken by
            ' reflection, so one message format serves every handler.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try


    End Sub

    Private Sub frm_Requisicao_Itens_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try

            ' Every key typed anywhere on the form goes through Enter_Tab, which receives the form
            ' and the key event.
            Call Enter_Tab(Me, e)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Requisicao_Itens_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown

        Try

            ' The database context is resolved from the Ninject kernel on each Shown, before any
            ' helper that may need it runs.
            _contexto = Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto)()

            ' Fills TbPermissoes, which FormClosing later reads for the X_Alterar flag.
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Procedures.ConfigurarExibicaoColunasGrid(Me.Name, Me.dgv_Detalhamento, False)

            Call Alinha_Header()

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Carrega_Configuracoes_Empresa()

            Call Carrega_Configuracoes_Usuario()

            Call Carrega_Configuracoes_Filial()

            Call Cria_TxtFoco(Me)

            ' Both recordsets share the application connection and use a client-side cursor, which
            ' is what lets ADO report a real RecordCount.
            TbRequisicaoItens.ActiveConnection = ConexaoBd.CnBanco
            TbRequisicaoItens.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            TbRequisicao_Total.ActiveConnection = ConexaoBd.CnBanco
            TbRequisicao_Total.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Call Carrega_Configuracoes_Empresa()

            Dim Ds_Dados As New DataSet

            Ds_Dados = Get_Configuracoes_Requisicao()

            ' Each configuration read checks for a table and at least one row. When either is
            ' missing, the form fields keep whatever values they already held.
            If Ds_Dados.Tables.Count > 0 Then

                If Ds_Dados.Tables(0).Rows.Count > 0 Then

                    X_Valida_Estoque = Ds_Dados.Tables(0).Rows(0).Item("X_VALIDA_ESTOQUE").ToString()
                    Cod_FrPagto_Padrao = Ds_Dados.Tables(0).Rows(0).Item("CD_FORMA_PAGAMENTO").ToString()
                    Variaveis.X_Gravar_Item_Requisicao_Pesquisa = Ds_Dados.Tables(0).Rows(0).Item("X_GRAVAR_ITENS_PESQUISA").ToString()
                    Nr_Configuracao_Valor_Unitario = Ds_Dados.Tables(0).Rows(0).Item("NR_CONFIGURACAO_VALOR_UNITARIO").ToString()

                End If

            End If

            Dim DsDS As New DataSet

            DsDS = Get_Configuracoes_Padrao_Sistema()

            If DsDS.Tables.Count > 0 Then

                If DsDS.Tables(0).Rows.Count > 0 Then

                    X_Pesquisa_Cod_Identificacao_Vinculado =
                        DsDS.Tables(0).Rows(0).Item("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString()

                End If

            End If

            Dim Ds_Usuario As New DataSet

            Ds_Usuario = Get_Configuracoes_Usuario()

            If Ds_Usuario.Tables.Count > 0 Then

                If Ds_Usuario.Tables(0).Rows.Count > 0 Then

                    X_Altera_Requisicao_Parcial = Ds_Usuario.Tables(0).Rows(0).Item("X_ALTERA_REQUISICAO_PARCIAL").ToString()

                End If

            End If

            ' The repository is created before Novo and the loads that follow, so those calls can
            ' already use it.
            Repositorio = New Mivorio.Empresarial.Repositorio.RepositorioBase

            Call Novo(0)

            Call Carrega_Dados_Cabecalho()

            Call Carrega_Totais_Itens()

            Me.WindowState = FormWindowState.Maximized

            ' When another register opened this form with a code to search, that record is located
            ' and the status checks below are skipped.
            If Variaveis.frm_Nome = "CHAMOU_CADASTRO" AndAlso Variaveis.Codigo_Pesquisado > 0 Then

                Call Localizar()

                Exit Sub

            End If

            ' The header's status text decides whether the item is loaded at once. Status 2 always
            ' loads it. Status 3 loads it only when the user lacks the X_ALTERA_REQUISICAO_PARCIAL
            ' setting. Codigo_Pesquisado is set to 1 before each Localizar call.
            If frm_Requisicao.ed_Status.Text = 2 Then

                Variaveis.Codigo_Pesquisado = 1

                Call Localizar()

            ElseIf X_Altera_Requisicao_Parcial = False AndAlso frm_Requisicao.ed_Status.Text = 3 Then

                Variaveis.Codigo_Pesquisado = 1

                Call Localizar()

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' The save prompt appears only for users with X_Alterar, and only while btn_Editar is
    ''' disabled, which this code treats as an edit in progress.
    ''' </summary>
    Private Sub frm_Requisicao_Itens_FormClosing(
        ByVal sender As Object,
        ByVal e As FormClosingEventArgs) Handles Me.FormClosing

        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then

                If Not btn_Editar.Enabled Then

                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbAbortRetryIgnore + vbOKCancel + vbDefaultButton3, My.Application.Info.Title)

                        ' Cancel keeps the form open and returns at once, skipping the
                        ' error-provider check below.
                        Case vbCancel

                            e.Cancel = True
                            Exit Sub

                        Case vbYes

                            Call Gravar(0)

                        Case vbNo

                            ' Choosing No discards the edit by clearing the error icons. The form
                            ' is disposed here only when the MDI parent itself is closing.
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then

                                Me.Dispose()

                            End If

                    End Select

                End If

                ' This runs after Yes, after No and when no edit is open. It can still block the
                ' close if error icons remain, for example when Gravar leaves a field flagged.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If


        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Botões de Atalho"

    ''' <summary>
    ''' Each toolbar button sends the name of its configured key, wrapped in braces for SendKeys, so
    ''' a click reaches the same KeyDown branch as the shortcut.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As System.EventArgs) Handles btn_Novo.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try


    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As System.EventArgs) Handles btn_Editar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Editar) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As System.EventArgs) Handles btn_Imprimir.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As System.EventArgs) Handles btn_Salvar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Salvar) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As System.EventArgs) Handles btn_Cancelar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Cancelar) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As System.EventArgs) Handles btn_Ajuda.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As System.EventArgs) Handles btn_Informacao.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As System.EventArgs) Handles btn_Sair.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Produto"


    ''' <summary>
    ''' Shows the hint text for the product field when it gains focus.
    ''' </summary>
    Private Sub txt_Produto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Produto.GotFocus

        Call ComFocus(Me, Me.txt_Produto, "Código do Produto.", 0)

    End Sub

    Private Sub txt_Produto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Produto.LostFocus

        Call SemFocus(Me, Me.txt_Produto, 1)

    End Sub

    Private Sub txt_Produto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' Every typed character is replaced by whatever Letras returns for it.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_Produto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto.KeyDown

        Try

            ' The search key opens the material lookup by calling the button's click handler
            ' directly, passing the key event as its EventArgs.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then

                Call btn_Produto_Click(sender, e)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' An empty code only sets an error icon and does not cancel, so the user can still leave the
    ''' field. When the text equals txt_DescCampo, nothing is looked up. A numeric code is searched
    ''' in the database. Other text opens a search form.
    ''' </summary>
    Private Sub txt_Produto_Validating(sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating

        Try

            If txt_Produto.Text = "" Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Material é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                Lbl_Estoque.Text = ""

                lbl_Produto.Text = ""

                Exit Sub

            ElseIf txt_Produto.Text = txt_DescCampo Then

                Exit Sub

            ElseIf IsNumeric(txt_Produto.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
                ' DoEvents lets the status text paint before the query blocks the UI thread.
                System.Windows.Forms.Application.DoEvents()

                Dim Sql As String
                Dim TbMateriais As ADODB.Recordset

                TbMateriais = New ADODB.Recordset
                With TbMateriais

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The typed value can match the material code, barcode or identification code.
                    ' Only active, non-service materials available to the current branch are
                    ' returned. The branch test wraps the list in semicolons with spaces removed:
                    ' '2; 15' becomes ';2;15;', which matches branch 15 but not 5, because '%;5;%'
                    ' needs a semicolon before the 5. The code is placed unquoted in the
                    ' CD_MATERIAL comparison, so this query runs only when IsNumeric holds.
                    Sql = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA, VL_VENDA, VL_MINIMO_VENDA " &
                         "FROM DBO.SEL_MATERIAIS WHERE (X_SERVICO = 0) " &
                         "AND (CD_MATERIAL = " & txt_Produto.Text &
                         " OR CD_CODBARRA = '" & txt_Produto.Text &
                         "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text &
                         "') AND (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '' " &
                         "OR ';' + REPLACE(CD_FILIAL_MATERIAL,' ','') + ';' LIKE '%;" & Codigo_Filial & ";%')"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbMateriais, Sql)

                    Sql = String.Empty

                    ' When the direct lookup finds nothing and linked identification codes are
                    ' enabled, the query is rebuilt with the extra conditions from
                    ' Get_Materiais_Codigo_Identificacao and run again on the same recordset.
                    If X_Pesquisa_Cod_Identificacao_Vinculado Then

                        If .RecordCount = 0 Then

                            ' State 1 is adStateOpen. The recordset must be closed before
                            ' Abrir_RecordSet reopens it.
                            If .State = 1 Then .Close()
                            Sql = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA, VL_VENDA " &
                                  "FROM DBO.SEL_MATERIAIS WHERE (X_SERVICO = 0) " &
                                  "AND (CD_MATERIAL = " & txt_Produto.Text &
                                  " OR CD_CODBARRA = '" & txt_Produto.Text &
                                  "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "'" &
                                  Get_Materiais_Codigo_Identificacao(txt_Produto.Text, False, False) &
                                  ") AND (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '' " &
                                  "OR ';' + REPLACE(CD_FILIAL_MATERIAL,' ','') + ';' LIKE '%;" & Codigo_Filial & ";%')"

                            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbMateriais, Sql)

                            Sql = String.Empty

                        End If

                    End If

                    ' If no material matches, the labels are cleared and e.Cancel keeps focus in
                    ' the field until the code is corrected.
                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)

                        Lbl_Estoque.Text = ""
                        lbl_Produto.Text = ""
                        e.Cancel = True

                    Else

                        lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                        lbl_Unidade.Text = .Fields("DS_ABREVIATURA").Value

                        ' The typed barcode or identification code is replaced by the internal
                        ' CD_MATERIAL. All later lookups in this handler (price, stock, lot,
                        ' storeroom) use that internal code.
                        txt_Produto.Text = .Fields("CD_MATERIAL").Value

                        ' The unit price comes from Busca_Valor_Unitario, given the material's
                        ' sale price, the header's selected operation and its issue date.
                        txt_VlUnitario.Text = Busca_Valor_Unitario(txt_Produto.Text, .Fields("VL_VENDA").Value, frm_Requisicao.cmb_Operacao.SelectedItem.ToString(), frm_Requisicao.txt_DtEmissao.Text)

                        ' The minimum sale price is shown with five decimals, or left blank when
                        ' the column is not numeric, such as a null value.
                        Lbl_Estoque.Text = "Vl. Mínimo Venda: " & If(IsNumeric(.Fields("VL_MINIMO_VENDA").Value), Format(CDbl(.Fields("VL_MINIMO_VENDA").Value), "#,######0.00000"), "")

                        Dim Ds_Dados As New DataSet

                        Ds_Dados = Get_Estoque_Produto(txt_Produto.Text, Codigo_Filial, "")

                        If Ds_Dados.Tables.Count > 0 Then

                            If Ds_Dados.Tables(0).Rows.Count > 0 Then

                                ' Permitted stock is available stock minus pending requisitions.
                                ' For example, 10 available and 3 pending gives 7 with seven
                                ' decimals. An empty value in either column makes CDbl throw, and
                                ' the Catch below stops the rest of the handler.
                                Lbl_Estoque.Text = Lbl_Estoque.Text & "  Estoque Disponível: " & Ds_Dados.Tables(
                                    0).Rows(0).Item("NR_ESTOQUE").ToString() & "   Requisições Pendentes: " & Ds_Dados.Tables(
                                    0).Rows(0).Item("NR_QUANTIDADE_REQUISICAO").ToString() & "  Estoque Permitido: " &
                                    Format(CDbl(Ds_Dados.Tables(
                                    0).Rows(0).Item("NR_ESTOQUE").ToString()) - CDbl(Ds_Dados.Tables(
                                    0).Rows(0).Item("NR_QUANTIDADE_REQUISICAO").ToString()), "#,#######0.0000000")

                            End If

                        End If

                        ' The whole-unit flag is kept in a form field for later quantity handling.
                        X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)

                        ' Promotions are checked only when the header's first operation is
                        ' selected. The value Get_Produto_Promocao returns replaces the price just
                        ' computed.
                        If frm_Requisicao.cmb_Operacao.SelectedIndex = 0 Then

                            txt_VlUnitario.Text = Get_Produto_Promocao(Me, False, txt_Produto.Text, Cod_FrPagto_Padrao, frm_Requisicao.txt_DtEmissao.Text, txt_VlUnitario, X_Produto_Promocao, Ds_Mensagem_Promocao, Pr_Maximo_Desconto_Promocao, True, Me.Promocao)

                        End If

                        ' An empty message clears the product field's error icon.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    ' This lot step runs even when no material matched. A default lot code of 0
                    ' means none is configured, and both lot fields are then cleared.
                    Dim codigoLote = MaterialRepositorio.OterCodigoLotePadraoMaterial(CInt(txt_Produto.Text), Codigo_Empresa, Codigo_Filial)

                    If codigoLote = 0 Then

                        txt_Lote.Text = ""

                        lbl_Lote.Text = ""


                    Else

                        txt_Lote.Text = codigoLote

                        lbl_Lote.Text = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)($"SELECT DS_LOTE FROM TBL_LOTES WHERE CD_LOTE = {codigoLote}")

                    End If

                    ' Without a default lot, and when the company has X_USA_CONTROLE_LOTES set,
                    ' CarregarDadosLote fills the lot fields, taking the current requisition,
                    ' product and LotesIndisponiveis. The lot's error icon is cleared only if a
                    ' lot was found.
                    If codigoLote = 0 AndAlso CBool(RepositorioBaseEmpresarial.ObterInstancia.
                                              BuscarPorQuery(Of String)($"SELECT X_USA_CONTROLE_LOTES FROM TBL_EMPRESAS WHERE CD_EMPRESA = {Codigo_Empresa}")) Then

                        Call CarregarDadosLote(ed_Requisicao.Text, txt_Produto.Text, txt_Lote.Text, lbl_Lote.Text, LotesIndisponiveis, "TBL_REQUISICAO_ITENS", True, False, Nothing)

                        If txt_Lote.Text <> "" Then

                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)

                        End If

                    End If

                    ' The default storeroom depends on the material and on the header's
                    ' txt_Vendedor value. Either one counts as 0 when it is not numeric.
                    Dim codigoAlmoxarifado = AlmoxarifadoRepositorio.OterAlmoxarifadoPadraoMaterial(If(IsNumeric(txt_Produto.Text), txt_Produto.Text, 0), If(IsNumeric(
                                                                                                           frm_Requisicao.txt_Vendedor.Text),
                                                                                                           frm_Requisicao.txt_Vendedor.Text, 0), Codigo_Empresa, Codigo_Filial)


                    ' Both storeroom fields are cleared first, so a previous product's storeroom
                    ' does not remain when no material default or numeric Cod_Almoxarifado_Padrao
                    ' applies.
                    txt_Almoxarifado.Text = ""

                    lbl_Almoxarifado.Text = ""

                    If codigoAlmoxarifado > 0 Then

                        txt_Almoxarifado.Text = codigoAlmoxarifado

                        lbl_Almoxarifado.Text = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)($"SELECT DS_ALMOXARIFADO FROM TBL_MATERIAIS_ALMOXARIFADO WHERE CD_ALMOXARIFADO = {codigoAlmoxarifado}")

                    ElseIf IsNumeric(Cod_Almoxarifado_Padrao) Then

                        txt_Almoxarifado.Text = Cod_Almoxarifado_Padrao

                        lbl_Almoxarifado.Text = Ds_Almoxarifado_Padrao

                    End If

                    ' _loteServico sets up the lot label, text box, description and button for
                    ' this material.
                    _loteServico.ValidarHabilitacaoLoteMaterial(txt_Produto.Text, lab_Lote, txt_Lote, lbl_Lote, btn_Lote, False)


                    ' The recordset is closed inside the With block and then released.
                    .Close()

                End With

                TbMateriais = Nothing

            ElseIf txt_Produto.Text <> "" Then

                ' frm_Nome records this form as the caller before a search form opens.
                frm_Nome = Me.Name

                ' Two search modes exist. When X_Gravar_Item_Requisicao_Pesquisa is on, the search
                ' form records the items itself. This form then clears the product box, reloads
                ' the grid and totals, and exits without Formata_Campos.
                If Variaveis.X_Gravar_Item_Requisicao_Pesquisa = False Then

                    Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

                Else

                    Call Centra_Pesquisa(frm_PesqMateriais_Gravar_Itens, "frm_PesqMateriais_Gravar_Itens", False, False)

                    If Me.txt_Produto.Enabled Then

                        Me.txt_Produto.Focus()

                    End If

                    Me.txt_Produto.Text = ""

                    Call Carrega_Grid_Itens()

                    Call Carrega_Totais_Itens()

                    Exit Sub

                End If

                ' After the plain search returns, the box is checked again. A non-numeric value
                ' resets the item fields and flags the field. A numeric code takes its price from
                ' the branch price table, and then possibly from a promotion.
                If Not IsNumeric(txt_Produto.Text) Then

                    txt_Produto.Text = ""
                    lbl_Produto.Text = ""
                    txt_VlUnitario.Text = "0,00"
                    lbl_Unidade.Text = ""

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código Do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                Else

                    X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)

                    txt_VlUnitario.Text = Get_Tabela_Preco_Filial(txt_Produto.Text, txt_VlUnitario.Text, "", "",
                                                                  frm_Requisicao.txt_DtEmissao.Text, "")

                    If frm_Requisicao.cmb_Operacao.SelectedIndex = 0 Then

                        txt_VlUnitario.Text = Get_Produto_Promocao(Me, False, txt_Produto.Text, Cod_FrPagto_Padrao, frm_Requisicao.txt_DtEmissao.Text, txt_VlUnitario, X_Produto_Promocao, Ds_Mensagem_Promocao, Pr_Maximo_Desconto_Promocao, True, Me.Promocao)

                    End If

                End If

            Else

                lbl_Produto.Text = ""
                txt_VlUnitario.Text = "0,00"
                lbl_Unidade.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

            ' Field formatting runs after every branch that does not exit earlier.
            Formata_Campos()

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento:  " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try


    End Sub

#End Region

End Class
