' A report launcher form. It collects a company, a branch, an order, an entity and a date range,
' and checks the codes against the database. On the print key it runs the report routine picked by
' the report combo and, for some reports, by the layout combo. Load resolves the data context and
' price-table service, fills defaults from the main form and the current company and branch, and
' reads the billing configuration flags. The company, branch and order boxes share one pattern:
' focus hints, a per-key character filter, the search key opening a lookup form, and a Validating
' query that shows the description or an error icon. Handler exceptions go to Trata_Erros with the
' failing method's name.
Imports System.ComponentModel
Imports System.Reflection
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Estoque

Partial Public Class frm_Rel_Faturamento
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Form-level key handler. The exit key closes the form and the print key runs a report, but
    ''' only when Shift is not held, so Shift combinations of the same keys fall through untouched.
    ''' </summary>
    Private Sub frm_Rel_Faturamento_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try

            If e.KeyCode = Variaveis.Cd_Sair And e.Shift = False Then

                e.Handled = False

                Me.Close()

            ElseIf e.KeyCode = Variaveis.Cd_Imprimir And e.Shift = False Then

                e.Handled = False

                Try

                    ' The wait cursor is set and DoEvents is called so the cursor repaints before
                    ' a possibly long report routine starts.
                    Cursor.Current = Cursors.WaitCursor
                    Application.DoEvents()

                    ' Dispatch matches the exact display text of the combo items and has no Case
                    ' Else, so a report name not listed here does nothing on print.
                    Select Case cmb_Relatorio.Text
                        Case "Confirmação NF"

                            Confirmacao_Impressao_Entrega()

                        Case "Metas de Venda"

                            Meta_Faturamento()

                        ' These four report types share one layout dispatch. Any layout text other
                        ' than the three named ones ends in Faturamento(True).
                        Case "Faturamento", "Cupom Fiscal", "Notas Canceladas", "Cupom Cancelado"

                            Select Case cmb_Layout.Text
                                Case "Números de Série"

                                    Faturamento_Numero_Series()

                                Case "Redução Z - Espelho"

                                    Reducao_Z_Espelho()

                                Case "Filial Modelo 2"

                                    FaturamentoFilialMod2()

                                Case Else

                                    Faturamento(True)

                            End Select

                        ' Graphs and maps make the same call as the default billing layout.
                        Case "Gráficos Faturamento"

                            Faturamento(True)

                        Case "Mapas Faturamento"

                            Faturamento(True)

                        Case "Comissões"

                            ' An unmatched Comissões layout falls through every Case, so nothing
                            ' prints.
                            Select Case cmb_Layout.Text
                                Case "Faturamento", "Faturamento - Vend. Indic.", "Tabela Preço"

                                    Comissoes()

                                Case "Recebimento", "Recebimento - Vend. Indic."

                                    Comissoes_Recebimento(False)

                                Case "Faturamento X Recebimento"

                                    ' For this layout the receipt-based routine runs with True
                                    ' first, then the billing-based Comissoes. Both run one after
                                    ' the other in this order.
                                    Comissoes_Recebimento(True)
                                    Comissoes()

                            End Select

                        Case "Mont. Carga"

                            Montagem_Carga()

                        Case "Ordem de Serviço"

                            Ordem_Servico()

                        Case "Orçamentos"

                            Orcamentos()

                        Case "Pré-Vendas"

                            Pre_Venda()

                        Case "Pedidos"

                            Pedidos()

                        Case "Histórico de Movimentação"

                            Historico_Faturamento()

                        Case "Contratos"

                            ' Only the exact layout text "Histórico" goes to the readjustment
                            ' history. Any other layout, including an empty one, goes to
                            ' Contratos_Gestao.
                            If cmb_Layout.Text = "Histórico" Then

                                Contratos_Gestao_Historico_Reajuste()

                            Else

                                Contratos_Gestao()

                            End If

                    End Select

                    ' The default cursor is restored here after the chosen report routine returns.
                    Cursor.Current = Cursors.Default
                    Application.DoEvents()

                Catch ex As Exception

                    ' This inner catch reports failures from the report routines, so the outer
                    ' catch only sees errors from the key tests and Close.
                    Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

                End Try

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Every key press on the form is passed to Enter_Tab together with the form itself.
    ''' </summary>
    Private Sub frm_Rel_Faturamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        Try

            Call Enter_Tab(Me, e)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Rel_Faturamento_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try

            ' The data context comes from the Ninject kernel. The price-table service is built
            ' over the shared repository instance; both are kept in fields for later use.
            _contexto = IoC.Kernel.Get(Of BancoContexto)()
            _tabelaPrecoServico = New TabelaPrecoServico(RepositorioBaseEmpresarial.ObterInstancia)

            ' The tab order scheme is applied first, before permissions and saved form settings
            ' are loaded.
            Schema = nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst
            TOrder.SetTabOrder(Schema)

            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Carrega_Imagens()

            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Configuracoes_Formulario(Me)

            ' The custom report name for this form is kept in Ds_Nome_Relatorio for the report
            ' routines.
            Ds_Nome_Relatorio = Get_Relatorio_Personalizado_Geral(Me)

            ' The main form's period text is split by position: characters 1–10 give the initial
            ' date and characters from 14 give the final one. With "dd/mm/yyyy - dd/mm/yyyy" the
            ' three characters " - " are skipped. Mid with length 24 just returns the rest when
            ' the text is shorter.
            txt_DtInicial.Text = Mid(frm_Principal.st_Periodo.Text, 1, 10)
            txt_DtFinal.Text = Mid(frm_Principal.st_Periodo.Text, 14, 24)

            ed_Empresa.Text = Codigo_Empresa
            ed_Filial.Text = Codigo_Filial

            ' Descriptions are looked up only for numeric codes, because both codes are
            ' concatenated straight into the WHERE clause. The branch lookup needs the company
            ' code too, so it is nested inside the company check.
            If IsNumeric(ed_Empresa.Text) Then

                lbl_Empresa.Text = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name,
                                                      Me.Name,
                                                      "DS_EMPRESA",
                                                      "TBL_EMPRESAS",
                                                      "CD_EMPRESA = " & ed_Empresa.Text,
                                                      "",
                                                      "")

                If IsNumeric(ed_Filial.Text) Then

                    lbl_Filial.Text = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name,
                                                          Me.Name,
                                                          "DS_FILIAL",
                                                          "TBL_EMPRESAS_FILIAIS",
                                                          "CD_FILIAL = " & ed_Filial.Text & " AND " &
                                                          "CD_EMPRESA = " & ed_Empresa.Text,
                                                          "",
                                                          "")

                End If

            End If

            ' Both combos start disabled once loading is done.
            cmb_Layout.Enabled = False
            cmb_Relatorio.Enabled = False

            ' The new DataSet is replaced at once by the configuration result. The checks below
            ' keep the two flags unchanged when it has no table or no row.
            Dim Dt_Config As New DataSet

            Dt_Config = Get_Configuracoes_Faturamento()

            If Dt_Config.Tables.Count > 0 Then

                If Dt_Config.Tables(0).Rows.Count > 0 Then

                    ' Only the first configuration row is read. Both values are stored as their
                    ' string form.
                    X_Filtrar_Dt_Login_Vl_Variavel_Contrato = Dt_Config.Tables(0).Rows(0).Item("X_FILTRAR_DT_LOGIN_VL_VARIAVEL_CONTRATO").ToString()
                    X_Validar_Dt_Servidor_Validade_Contrato = Dt_Config.Tables(0).Rows(0).Item("X_VALIDAR_DT_SERVIDOR_VALIDADE_CONTRATO").ToString()

                End If

            End If

            ' When the flag is set and the report combo already shows "Contratos" at load, both
            ' date boxes are emptied.
            If X_Filtrar_Dt_Login_Vl_Variavel_Contrato = True Then

                Select Case cmb_Relatorio.Text
                    Case "Contratos"
                        txt_DtInicial.Text = ""
                        txt_DtFinal.Text = ""
                End Select

            End If

            ' Index 1 preselects the second item of the fiscal-receipt display combo, so the combo
            ' must hold at least two items.
            cmb_Exibir_Cupom_Fiscal.SelectedIndex = 1

            Call Set_Usuario_Vendedor()

            ' Reads the system-wide flag that says whether clients are validated per branch, and
            ' keeps it for later use.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click

        Try

            ' Rather than closing directly, the button sends the configured exit key through
            ' SendKeys, wrapped in braces. Closing then goes through the form's KeyDown handler,
            ' just as pressing the key does.
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#Region "FILIAIS"
    ''' <summary>
    ''' Shows the field hint when the box gets focus. SemFocus on LostFocus is its counterpart.
    ''' </summary>
    Private Sub ed_Filial_GotFocus(sender As Object, e As EventArgs) Handles ed_Filial.GotFocus

        Call ComFocus(Me, ed_Filial, "Código da Filial.", 1)

    End Sub

    Private Sub ed_Filial_LostFocus(sender As Object, e As EventArgs) Handles ed_Filial.LostFocus

        Call SemFocus(Me, ed_Filial, 1)

    End Sub

    Private Sub ed_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Filial.KeyPress

        ' The typed character's code goes through Numeros and the result replaces the character.
        ' Numeros therefore decides what the branch box accepts.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub ed_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles ed_Filial.KeyDown

        Try

            ' The search key behaves like clicking the lookup button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then Call btn_Filial_Click(sender, e)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub ed_Filial_Validating(sender As Object, e As CancelEventArgs) Handles ed_Filial.Validating

        Dim Tb_Consulta As New ADODB.Recordset
        Try

            ' Text equal to the placeholder description counts as "nothing entered", so validation
            ' passes without a query.
            If ed_Filial.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(ed_Filial.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim Sql_Comando As String

                With Tb_Consulta

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The branch is looked up under the global Codigo_Empresa, not under whatever
                    ' is typed in ed_Empresa.
                    Sql_Comando = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS " &
                                  "WHERE CD_FILIAL = " & ed_Filial.Text & " AND " &
                                        "CD_EMPRESA = " & Codigo_Empresa

                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Consulta, Sql_Comando)

                    Sql_Comando = String.Empty

                    ' RecordCount is reliable here because the cursor location is client-side. A
                    ' server-side ADO cursor can report -1.
                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)

                        ' Cancelling keeps focus in the box until a branch that exists is entered.
                        e.Cancel = True

                    Else

                        ' The field value is assigned directly, so a null DS_FILIAL reaches the
                        ' label as DBNull. The order handler below uses Convert.ToString instead.
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value

                        Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                    Tb_Consulta = Nothing

                End With

            Else

                ' A non-numeric or empty code is accepted: the description and the error icon are
                ' cleared and no query runs.
                lbl_Filial.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            ' On any failure the recordset is closed and validation is cancelled, keeping focus in
            ' the box.
            Fechar_Recordset(Tb_Consulta)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            e.Cancel = True

        End Try

    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click

        Try

            ' frm_Nome tells the lookup form which form called it. "frm_Rel_Faturamento" is
            ' exactly 19 characters, so Mid returns the whole name.
            frm_Nome = Mid(Me.Name, 1, 19)

            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
#End Region

#Region "EMPRESAS"
    Private Sub ed_Empresa_GotFocus(sender As Object, e As EventArgs) Handles ed_Empresa.GotFocus

        Call ComFocus(Me, ed_Empresa, "Código da Empresa.", 1)

    End Sub

    Private Sub ed_Empresa_LostFocus(sender As Object, e As EventArgs) Handles ed_Empresa.LostFocus

        Call SemFocus(Me, ed_Empresa, 1)

    End Sub

    Private Sub ed_Empresa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Empresa.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub ed_Empresa_KeyDown(sender As Object, e As KeyEventArgs) Handles ed_Empresa.KeyDown

        Try

            ' The search key opens the company lookup, the same as the button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then Call btn_Empresa_Click(sender, e)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub ed_Empresa_Validating(sender As Object, e As CancelEventArgs) Handles ed_Empresa.Validating

        Dim Tb_Consulta As New ADODB.Recordset
        Try

            ' As with the branch, the placeholder text skips validation entirely.
            If ed_Empresa.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(ed_Empresa.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                Application.DoEvents()

                Dim Sql_Comando As String

                With Tb_Consulta

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The company code is concatenated after the IsNumeric check. Both CD_EMPRESA
                    ' and DS_EMPRESA are selected, but only DS_EMPRESA is used.
                    Sql_Comando = "SELECT CD_EMPRESA, DS_EMPRESA " &
                                  "FROM DBO.TBL_EMPRESAS " &
                                  "WHERE CD_EMPRESA = " & ed_Empresa.Text

                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Consulta, Sql_Comando)

                    Sql_Comando = String.Empty

                    ' With zero rows the error icon is shown and focus stays in the box. Otherwise
                    ' the description fills the label and the icon is cleared.
                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else

                        lbl_Empresa.Text = .Fields("DS_EMPRESA").Value

                        Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                    Tb_Consulta = Nothing

                End With

            Else

                ' Non-numeric input clears the label and any earlier error without querying.
                lbl_Empresa.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Fechar_Recordset(Tb_Consulta)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            e.Cancel = True

        End Try

    End Sub

    Private Sub btn_Empresa_Click(sender As Object, e As EventArgs) Handles btn_Empresa.Click

        Try

            ' This uses the same caller tag as the branch lookup, the full form name.
            frm_Nome = Mid(Me.Name, 1, 19)

            Call Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
#End Region

#Region "PEDIDOS"
    Private Sub txt_Pedido_GotFocus(sender As Object, e As EventArgs) Handles txt_Pedido.GotFocus

        Call ComFocus(Me, txt_Pedido, "Código da Pedido.", 1)

    End Sub

    Private Sub txt_Pedido_LostFocus(sender As Object, e As EventArgs) Handles txt_Pedido.LostFocus

        Call SemFocus(Me, txt_Pedido, 1)

    End Sub

    Private Sub txt_Pedido_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Pedido.KeyPress

        ' Order codes go through the same Numeros filter as the company and branch codes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Pedido_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Pedido.KeyDown

        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then Call btn_Pedido_Click(sender, e)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Pedido_Validating(sender As Object, e As CancelEventArgs) Handles txt_Pedido.Validating

        Try

            If txt_Pedido.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Pedido.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Pedido."
                Application.DoEvents()

                Dim Tb_Consulta As New ADODB.Recordset
                Dim Sql_Comando As String

                With Tb_Consulta

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Orders are checked against SRE_TMP_PEDIDOS, and the label shows the order's
                    ' DS_MATERIAL rather than a name.
                    Sql_Comando = String.Format("SELECT CD_PEDIDO, DS_MATERIAL FROM DBO.SRE_TMP_PEDIDOS WHERE CD_PEDIDO = {0}", txt_Pedido.Text)

                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Consulta, Sql_Comando)

                    Sql_Comando = String.Empty

                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Pedido, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else

                        ' Convert.ToString turns a null DS_MATERIAL (DBNull) into an empty label
                        ' instead of failing the assignment.
                        lbl_Pedido.Text = Convert.ToString(.Fields("DS_MATERIAL").Value)

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Pedido, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                    Tb_Consulta = Nothing

                End With

            Else

                ' An empty or non-numeric order clears the label and the error icon, and
                ' validation passes.
                lbl_Pedido.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Pedido, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            ' On an error the order box keeps focus.
            e.Cancel = True

        End Try

    End Sub

    Private Sub btn_Pedido_Click(sender As Object, e As EventArgs) Handles btn_Pedido.Click

        Try

            ' The "_Pedido" suffix gives "frm_Rel_Faturamento_Pedido". This lets the order lookup
            ' tell itself apart from the company and branch lookups started by this same form.
            frm_Nome = Mid(Me.Name, 1, 19) & "_Pedido"

            Call Centra_Pesquisa(frm_PesqPedidos, "frm_Clientes", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
#End Region

#Region "ENTIDADE"
    Private Sub txt_Entidade_GotFocus(sender As Object, e As EventArgs) Handles txt_Entidade.GotFocus

        Call ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)

    End Sub

    Private Sub txt_Entidade_LostFocus(sender As Object, e As EventArgs) Handles txt_Entidade.LostFocus

        Call SemFocus(Me, txt_Entidade, 1)

    End Sub

    Private Sub txt_Entidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Entidade.KeyPress

        ' Unlike the numeric code boxes, the entity box filters typed characters through Letras.
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_Entidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Entidade.KeyDown

        Try

            ' The search key opens the entity lookup through btn_Entidade_Click.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then Call btn_Entidade_Click(sender, e)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

End Class
