' Drives a form that lists an entity's earlier entries in the dgv_Pesquisa grid and generates a
' new entry from them. Load prepares the grid headers and branch settings, and Shown then reads
' system, branch, company and order settings into shared variables. Get_Dados_Padrao_Cliente fills
' the generation fields from the client record, then from the entity's default configuration, and
' finally passes the payment form and carteira through the authorization helpers. The save and
' search buttons send their shortcut keys, so every action goes through the KeyDown handler. Grid
' edit events keep VL_TOTAL in step with quantity and unit price.
Imports ADODB
Imports dalroLor.ConexaoBd
Imports Mivorio.Empresarial
Imports Microsoft.VisualBasic


Partial Public Class frm_Importa_Dados_Ultimos_Lancamentos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the generation fields in three stages: the client row from SEL_CLIENTES, then any
    ''' numeric overrides from Get_Configuracoes_Padrao_Entidade, then the authorization helpers for
    ''' payment form and carteira. Later stages overwrite earlier ones, so their order decides which
    ''' value wins. A non-numeric entity code returns before anything changes. Any exception stops
    ''' the remaining stages and is reported through Trata_Erros.
    ''' </summary>
    Private Sub Get_Dados_Padrao_Cliente()
        Try
            ' ======================================================================================================================
            ' BUSCAR DADOS PADRÂO DO CLIENTE 
            ' ======================================================================================================================
            If Not IsNumeric(txt_Entidade_Gerar.Text) Then
                Exit Sub
            End If

            ' The status text is set and DoEvents runs before the query so the label repaints
            ' before the database call blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Padrão."
            Application.DoEvents()

            Dim Rst As New Recordset
            With Rst
                .ActiveConnection = CnBanco
                ' A client-side cursor makes ADO RecordCount return the real row count, which the
                ' RecordCount > 0 checks below depend on. A server-side cursor can report -1.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim Sql As String                         ' ** String de Sql com parametros do usuario.


            Sql = "SELECT CD_VENDEDOR_INDICADOR, CD_FRETE, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, DS_OBS_NF, DS_OBS, " +
                  "CD_TRANSPORTADOR, CD_VENDEDOR, DS_OBS " +
                  "FROM DBO.SEL_CLIENTES " +
                  "WHERE CD_ENTIDADE  = " & txt_Entidade_Gerar.Text

            ' The method and form names are passed along with the recordset and SQL on every
            ' Abrir_RecordSet call in this file.
            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
            ' Sql is cleared after each open and reused for the next lookup.
            Sql = String.Empty
            With Rst
                ' Only the current first row is read. With no client row, none of the fields below
                ' change, but the configuration override and authorization stages still run.
                If .RecordCount > 0 Then

                    ' Each code field takes the value only when it is numeric. Provider_Erro is
                    ' then called with an empty message for that box, and a non-numeric value
                    ' blanks the box.
                    If IsNumeric(!CD_CARTEIRA.Value) Then
                        txt_Carteira_Gerar.Text = !CD_CARTEIRA.Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira_Gerar, String.Empty, ErrorIconAlignment.MiddleLeft)
                    Else
                        txt_Carteira_Gerar.Text = ""
                    End If

                    If IsNumeric(!CD_FORMA_PAGAMENTO.Value) Then
                        txt_FrPagto_Gerar.Text = !CD_FORMA_PAGAMENTO.Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto_Gerar, String.Empty, ErrorIconAlignment.MiddleLeft)
                    Else
                        txt_FrPagto_Gerar.Text = ""
                    End If

                    ' There is no Else branch here. A non-numeric CD_VENDEDOR leaves whatever
                    ' vendor the box already held.
                    If IsNumeric(!CD_VENDEDOR.Value) Then
                        txt_Vendedor_Gerar.Text = !CD_VENDEDOR.Value
                    End If

                    ' Fallback: when the box still holds no numeric vendor, the logged-in user's
                    ' vendor code is used, but only if it is greater than zero.
                    If Not IsNumeric(txt_Vendedor_Gerar.Text) Then
                        If Codigo_Usuario_Vendedor > 0 Then
                            txt_Vendedor_Gerar.Text = Codigo_Usuario_Vendedor
                        End If
                    End If

                    ' Without a numeric CD_FRETE, Cod_Frete_Padrao_Cliente keeps whatever value it
                    ' held before this call.
                    If IsNumeric(!CD_FRETE.Value) Then
                        Cod_Frete_Padrao_Cliente = !CD_FRETE.Value
                    End If

                    ' The vendor name is looked up only for a numeric code. Otherwise the box is
                    ' cleared so it never keeps non-numeric text.
                    If IsNumeric(txt_Vendedor_Gerar.Text) Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Gerar, String.Empty, ErrorIconAlignment.MiddleLeft)

                        Dim Rst1 As New Recordset
                        With Rst1
                            .ActiveConnection = CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient
                        End With
                        Sql = "SELECT DS_ENTIDADE " +
                              "FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor_Gerar.Text
                        Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst1, Sql)
                        Sql = String.Empty
                        With Rst1
                            If .RecordCount > 0 Then
                                ' The label changes only when the entity exists. If not, it keeps
                                ' its previous text.
                                lbl_Vendedor_Gerar.Text = !DS_ENTIDADE.Value
                            End If
                            .Close()
                        End With
                        Rst1 = Nothing
                    Else
                        txt_Vendedor_Gerar.Text = ""
                    End If

                    ' The indicating vendor follows the same pattern: set the code, then look up
                    ' its name in TBL_ENTIDADES. Without a numeric code, only the label is blanked
                    ' and the textbox is left as it was.
                    If IsNumeric(!CD_VENDEDOR_INDICADOR.Value) Then
                        txt_Vendedor_Indicador_Venda_Gerar.Text = !CD_VENDEDOR_INDICADOR.Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda_Gerar, String.Empty, ErrorIconAlignment.MiddleLeft)

                        ' =========================================================================================================================================================
                        ' BUSCO O NOME DO VENDEDOR INDICADOR 
                        ' =========================================================================================================================================================
                        frm_Principal.st_Status.Text = "Aguarde... Buscando Vendedor Indicador."
                        ' Lets the new status text paint before the second lookup blocks.
                        Application.DoEvents()

                        Dim Rst1 As New Recordset
                        With Rst1
                            .ActiveConnection = CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient
                        End With

                        Sql = "SELECT DS_ENTIDADE " +
                              "FROM DBO.TBL_ENTIDADES " +
                              "WHERE (CD_ENTIDADE = " & txt_Vendedor_Indicador_Venda_Gerar.Text & ")"
                        Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst1, Sql)
                        Sql = String.Empty

                        With Rst1
                            If .RecordCount > 0 Then
                                lbl_Vendedor_Indicador_Venda_Gerar.Text = !DS_ENTIDADE.Value
                            End If
                            .Close()
                        End With
                        Rst1 = Nothing
                        ' ========================================================================================================================================================================================
                    Else
                        lbl_Vendedor_Indicador_Venda_Gerar.Text = ""
                    End If

                    If IsNumeric(!CD_TRANSPORTADOR.Value) Then
                        ' This assignment is what makes the numeric test on
                        ' txt_Transportador_Gerar further down succeed.
                        txt_Transportador_Gerar.Text = !CD_TRANSPORTADOR.Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador_Gerar, String.Empty, ErrorIconAlignment.MiddleLeft)
                    Else
                        txt_Transportador_Gerar.Text = ""
                    End If

                    ' Description labels are tested for DBNull rather than for numeric values, so
                    ' any non-null text, including an empty string, is copied.
                    If Not IsDBNull(!DS_CARTEIRA.Value) Then
                        lbl_Carteira_Gerar.Text = !DS_CARTEIRA.Value
                    Else
                        lbl_Carteira_Gerar.Text = ""
                    End If

                    If Not IsDBNull(!DS_FORMA_PAGAMENTO.Value) Then
                        lbl_FrPagto_Gerar.Text = !DS_FORMA_PAGAMENTO.Value
                    Else
                        lbl_FrPagto_Gerar.Text = ""
                    End If


                    ' =========================================================================================================================================================
                    ' EXIBO A OBSERVAÇÃO 
                    ' =========================================================================================================================================================
                    If Not IsDBNull(!DS_OBS.Value) Then
                        ' The client observation appears in a modal box. The rest of the method
                        ' waits until the user dismisses it.
                        MsgBox(!DS_OBS.Value, MsgBoxStyle.Information, My.Application.Info.Title)
                    End If
                    ' =========================================================================================================================================================

                    If IsNumeric(txt_Transportador_Gerar.Text) Then

                        ' =========================================================================================================================================================
                        ' BUSCO O NOME DO TRANSPORTADOR 
                        ' =========================================================================================================================================================
                        Dim Rst2 As New Recordset
                        With Rst2
                            .ActiveConnection = CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient
                        End With

                        ' The filter uses the recordset's CD_TRANSPORTADOR, which equals the box
                        ' text set above. The X_TRANSPORTADOR = 1 condition means an entity not
                        ' flagged as a carrier gives no row, and the label is blanked.
                        Sql = "SELECT DS_ENTIDADE " +
                              "FROM DBO.TBL_ENTIDADES " +
                              "WHERE (CD_ENTIDADE = " & Rst("CD_TRANSPORTADOR").Value & ") AND (X_TRANSPORTADOR = 1)"
                        Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst2, Sql)
                        Sql = String.Empty

                        With Rst2
                            ' Both a missing row and a null name blank the label. This keeps the
                            ' text from an earlier client from surviving.
                            If .RecordCount > 0 AndAlso Not IsDBNull(Rst2("DS_ENTIDADE").Value) Then
                                lbl_Transportador_Gerar.Text = Rst2("DS_ENTIDADE").Value
                            Else
                                lbl_Transportador_Gerar.Text = ""
                            End If

                            .Close()
                        End With
                        Rst2 = Nothing
                        ' ========================================================================================================================================================================================
                    Else
                        lbl_Transportador_Gerar.Text = ""
                    End If

                End If

                ' The main recordset is closed whether or not a row was found.
                .Close()
            End With
            Rst = Nothing

            ' =======================================================================================================================================================================================
            ' VERIFICO AS CONFIGURAÇÕES PADRÂO 
            ' =======================================================================================================================================================================
            Dim dtsConf As New DataSet
            ' Entity-specific defaults override the client values loaded above, one field pair at
            ' a time.
            dtsConf = Get_Configuracoes_Padrao_Entidade(txt_Entidade_Gerar.Text)

            ' Both the table and the row are checked before Rows(0) is read, so an empty DataSet
            ' skips the overrides.
            If dtsConf.Tables.Count > 0 AndAlso dtsConf.Tables(0).Rows.Count > 0 Then

                ' Example: a CD_CARTEIRA of "3" replaces the client's carteira code and label. A
                ' DBNull value turns into "" through ToString, which is not numeric, so the
                ' client's value stays.
                If IsNumeric(dtsConf.Tables(0).Rows(0)("CD_CARTEIRA").ToString) Then
                    txt_Carteira_Gerar.Text = dtsConf.Tables(0).Rows(0)("CD_CARTEIRA").ToString
                    lbl_Carteira_Gerar.Text = dtsConf.Tables(0).Rows(0)("DS_CARTEIRA").ToString
                End If

                If IsNumeric(dtsConf.Tables(0).Rows(0)("CD_FORMA_PAGAMENTO").ToString) Then
                    txt_FrPagto_Gerar.Text = dtsConf.Tables(0).Rows(0)("CD_FORMA_PAGAMENTO").ToString
                    lbl_FrPagto_Gerar.Text = dtsConf.Tables(0).Rows(0)("DS_FORMA_PAGAMENTO").ToString
                End If

                If IsNumeric(dtsConf.Tables(0).Rows(0)("CD_TRANSPORTADOR").ToString) Then
                    txt_Transportador_Gerar.Text = dtsConf.Tables(0).Rows(0)("CD_TRANSPORTADOR").ToString
                    lbl_Transportador_Gerar.Text = dtsConf.Tables(0).Rows(0)("DS_TRANSPORTADOR").ToString
                End If

                If IsNumeric(dtsConf.Tables(0).Rows(0)("CD_VENDEDOR").ToString) Then
                    txt_Vendedor_Gerar.Text = dtsConf.Tables(0).Rows(0)("CD_VENDEDOR").ToString
                    lbl_Vendedor_Gerar.Text = dtsConf.Tables(0).Rows(0)("DS_VENDEDOR").ToString
                End If
            End If

            dtsConf = Nothing
            ' ======================================================================================================================================================================================


            ' =======================================================================================================================================================================================
            ' VALIDO A FORMA DE PAGAMENTO
            ' =======================================================================================================================================================================================
            lbl_FrPagto_Gerar.Text = Get_Forma_Pagamento_Autorizada(txt_FrPagto_Gerar, lbl_FrPagto_Gerar.Text, txt_Entidade_Gerar.Text)
            ' The authorization calls come last, so they check the final codes after the
            ' overrides. Each gets the textbox, the current label text and the entity code, and
            ' its return value replaces the label.
            lbl_Carteira_Gerar.Text = Get_Carteira_Autorizada(txt_Carteira_Gerar, lbl_Carteira_Gerar.Text, txt_Entidade_Gerar.Text)
            ' =======================================================================================================================================================================================

        Catch ex As Exception
            ' The same Trata_Erros pattern is used throughout the file: the exception message plus
            ' the current method name, reported under this form's name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub


    ''' <summary>
    ''' Sets header alignment by column name: centred for flags, dates and codes, right-aligned for
    ''' money, quantity and rate columns. Columns are looked up by name, so a renamed or missing
    ''' column throws and skips every later line, including the AutoGenerateColumns change.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Pesquisa.Columns("X_GERAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DT_EMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DS_UNIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("VL_UNITARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("AL_ICMS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("PR_REDUCAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("AL_IPI").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("Al_ICMS_SUBST").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("AL_MARGEM_SUBST").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("PR_REDUCAO_ST").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("X_ATIVO_EXTENSO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' ======================================================================================================================================
            dgv_Pesquisa.Columns("NR_QUANTIDADE").Visible = True

            ' With automatic column generation turned off, later binding of the search data adds
            ' no columns beyond the ones already defined on the grid.
            dgv_Pesquisa.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Resets the shared navigation variables so the next form that opens does not inherit this
    ''' form's caller or its pending name search.
    ''' </summary>
    Private Sub frm_Importa_Dados_Ultimos_Lancamentos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try
            frm_Nome = String.Empty
            frm_Chamou = String.Empty
            ' ============================================================================================================================================================================
            X_Pesquisa_Nome_Digitado = False

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Importa_Dados_Ultimos_Lancamentos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' A Cd_Salvar key without Shift generates the entry, but only while btn_Executar is
            ' visible. Hiding that button turns off both the button and the shortcut.
            If e.KeyCode = Cd_Salvar And e.Shift = False Then
                If Not btn_Executar.Visible Then
                    Exit Sub
                End If
                ' Handled stays False, so the key is not swallowed after the action runs.
                e.Handled = False
                Gerar_Lancamento()
            End If
            ' The Cd_Pesquisar key without Shift runs the search. Because the buttons below send
            ' these same keys, this handler is the single entry point for both actions.
            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                Pesquisar()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Importa_Dados_Ultimos_Lancamentos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key pressed on the form is passed to Enter_Tab together with the form.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Runs before Shown. It reads Variaveis.frm_Nome into frm_Detalhamento here, before FormClosed
    ''' later clears frm_Nome.
    ''' </summary>
    Private Sub frm_Importa_Dados_Ultimos_Lancamentos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Alinha_Header()

            Carrega_Configuracoes_Filial()


            frm_Detalhamento = Variaveis.frm_Nome


            ' Clears the search DataSet so the grid starts empty each time the form opens.
            Ds_Pesquisa.Clear()

            ' A single Boolean from the system defaults table is stored in
            ' validarFiliaisCarteiraPagamento.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", Nothing)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Loads images, hints and form settings, then copies several configuration values into shared
    ''' variables. If a pending name search exists, it runs it, and it then sets the initial focus
    ''' and default dates. Every configuration block checks for a table and a row before reading
    ''' Rows(0).
    ''' </summary>
    Private Sub frm_Importa_Dados_Ultimos_Lancamentos_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Try


            Carrega_Imagens()

            Dicas_BarraMenu(Me, Nav_Bar)

            Carrega_Configuracoes_Formulario(Me)

            Dim dtsConfig_Sistema As New DataSet
            dtsConfig_Sistema = Get_Configuracoes_Padrao_Sistema()

            If dtsConfig_Sistema.Tables.Count > 0 Then
                If dtsConfig_Sistema.Tables(0).Rows.Count > 0 Then
                    X_Pesquisa_Cod_Identificacao_Vinculado = dtsConfig_Sistema.Tables(0).Rows(0)("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString
                    ' ==================================================================================================================================================================================
                    ' CODIGO DE IDENTIFICAÇÃO 
                    ' COLOCO O CODIGO NO 46 NA OBSERVAÇÃO DO ITEM 
                    ' ==================================================================================================================================================================================
                    X_Cod_Identificacao_OBS = dtsConfig_Sistema.Tables(0).Rows(0)("X_IDENTIFICACAO_MATERIAL_OBS").ToString
                    ' ==================================================================================================================================================================================
                End If
            End If


            Dim dtsFiliais As New DataSet
            dtsFiliais = Get_Configuracoes_Filial()

            If dtsFiliais.Tables.Count > 0 Then
                If dtsFiliais.Tables(0).Rows.Count > 0 Then
                    Cod_Almoxarifado_Padrao = dtsFiliais.Tables(0).Rows(0)("CD_ALMOXARIFADO_PADRAO").ToString
                End If
            End If


            Dim dtsAlmox As New DataSet
            dtsAlmox = Get_Configuracoes_Empresa()

            If dtsAlmox.Tables.Count > 0 Then
                If dtsAlmox.Tables(0).Rows.Count > 0 Then
                    ' The column text is converted implicitly to Boolean, for example "True" gives
                    ' 1 and "False" gives 0. Text that cannot convert throws, and the rest of
                    ' Shown is skipped.
                    If dtsAlmox.Tables(0).Rows(0)("X_USA_CONTROLE_ALMOXARIFADO").ToString Then
                        ' ============================================================================================================================================================================
                        Usa_Controle_por_Almoxarifado = 1
                        ' ============================================================================================================================================================================
                    Else
                        Usa_Controle_por_Almoxarifado = 0
                    End If
                End If
            End If


            Dim dtsOrcm As New DataSet
            dtsOrcm = Get_Configuracoes_Orcamentos()

            If dtsOrcm.Tables.Count > 0 Then
                If dtsOrcm.Tables(0).Rows.Count > 0 Then
                End If
            End If

            Dim dtsPed As New DataSet
            dtsPed = Get_Configuracoes_Pedidos()

            If dtsPed.Tables.Count > 0 Then
                If dtsPed.Tables(0).Rows.Count > 0 Then
                    ' Cod_Frete_Padrao comes from the order settings. It sits beside the
                    ' client-specific Cod_Frete_Padrao_Cliente that Get_Dados_Padrao_Cliente
                    ' fills.
                    Cod_Frete_Padrao = dtsPed.Tables(0).Rows(0)("CD_FRETE").ToString
                End If
            End If

            ' When a search by typed name is pending, the search runs at once, so results appear
            ' without a key press.
            If X_Pesquisa_Nome_Digitado Then
                Pesquisar()
            End If

            If txt_DtInicial.Enabled Then
                txt_DtInicial.Focus()
            End If


            If txt_DtEntrega_Gerar.Enabled Then
                ' The delivery date defaults to the server login date, but only when the user may
                ' edit it.
                txt_DtEntrega_Gerar.Text = Dt_Servidor_Login
            End If

            ' The form is maximized last, after all the loading above.
            Me.WindowState = FormWindowState.Maximized
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            Me.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes VL_TOTAL as quantity times unit price for the current row whenever an edit ends.
    ''' Non-numeric text counts as 0. For example, a quantity of 4 and a unit price of 12 give 48,
    ''' and an empty price gives 0.
    ''' </summary>
    Private Sub dgv_Pesquisa_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellEndEdit

        Dim n_Quant As String = Convert.ToString(dgv_Pesquisa.CurrentRow.Cells("NR_QUANTIDADE").Value)
        Dim n_Preco As String = Convert.ToString(dgv_Pesquisa.CurrentRow.Cells("VL_UNITARIO").Value)

        If Not IsNumeric(n_Quant) Then
            n_Quant = 0
        End If
        If Not IsNumeric(n_Preco) Then
            n_Preco = 0
        End If
        dgv_Pesquisa.CurrentRow.Cells("VL_TOTAL").Value = (CDbl(n_Quant) * CDbl(n_Preco))

    End Sub

    Private Sub dgv_Pesquisa_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellContentClick
        Dim n_Ln As Integer
        n_Ln = dgv_Pesquisa.RowCount
    End Sub

    Private Sub dgv_Pesquisa_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_Pesquisa.SelectionChanged
        Dim n_Ln As Integer
        n_Ln = dgv_Pesquisa.RowCount
    End Sub

    ''' <summary>
    ''' The grid reuses its editing controls, so the decimal key filter is removed first and then
    ''' re-added only for column index 8. Without the removal, the handler would pile up on every
    ''' edit or stay attached when editing other columns.
    ''' </summary>
    Private Sub dgv_Pesquisa_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Pesquisa.EditingControlShowing
        RemoveHandler e.Control.KeyPress, New KeyPressEventHandler(AddressOf Grid_Numeros_Decimal)
        If DirectCast(sender, DataGridView).CurrentCell.ColumnIndex = 8 Then
            AddHandler e.Control.KeyPress, New KeyPressEventHandler(AddressOf Grid_Numeros_Decimal)
        End If
    End Sub

    ''' <summary>
    ''' An empty or blank value in column index 8 cancels validation, so the user cannot leave the
    ''' cell blank. Exceptions here are swallowed with no message.
    ''' </summary>
    Private Sub dgv_Pesquisa_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgv_Pesquisa.CellValidating
        Try
            If (e.ColumnIndex = 8) Then
                If Trim(CStr(e.FormattedValue)) = "" Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' When X_ATIVO_EXTENSO shows "Não", the whole row's default style turns MistyRose. Because it
    ''' is set on the row, every cell in that row takes the colour.
    ''' </summary>
    Private Sub dgv_Pesquisa_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgv_Pesquisa.CellFormatting
        Try
            If dgv_Pesquisa.Columns(e.ColumnIndex).Name = "X_ATIVO_EXTENSO" Then
                If Not e.Value Is Nothing Then
                    If e.Value.ToString = "Não" Then
                        dgv_Pesquisa.Rows(e.RowIndex).DefaultCellStyle.BackColor = Drawing.Color.MistyRose
                    End If
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            ' Passes the materials table and two view names, joined by a newline, to
            ' Informacao_Tabelas.
            Informacao_Tabelas(Me, "TBL_MATERIAIS", "SEL_MATERIAIS_PESQUISA_GRAVAR_ITEM" & vbNewLine & "SEL_MATERIAIS_PESQUISA_GRAVAR_ITEM_PROMOCAO")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click
        Try
            ' The button sends the Cd_Salvar key instead of calling Gerar_Lancamento, so the
            ' visibility check in KeyDown also applies to clicks.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub


    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' The button sends the Cd_Pesquisar key, so search by click and search by shortcut
            ' take the same path through KeyDown.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub


#Region "Entidade"
    Private Sub txt_Entidade_GotFocus(sender As Object, e As EventArgs) Handles txt_Entidade.GotFocus
        ' Passes the hint text for the entity code to ComFocus while the field has focus. SemFocus
        ' is the counterpart when focus leaves.
        ComFocus(Me, txt_Entidade, "Código da Entidade.")
    End Sub

    Private Sub txt_Entidade_LostFocus(sender As Object, e As EventArgs) Handles txt_Entidade.LostFocus
        SemFocus(Me, txt_Entidade)
    End Sub

    Private Sub txt_Entidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Entidade.KeyPress
        ' Each typed character is replaced by whatever Letras returns for it before the textbox
        ' receives it.
        e.KeyChar = Letras(e.KeyChar)
    End Sub
#End Region

End Class
