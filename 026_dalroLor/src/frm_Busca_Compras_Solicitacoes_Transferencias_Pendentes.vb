' Lists the current branch's transfer requests with status 3, shows the items of the highlighted
' request, and turns the chosen request into an outgoing transfer invoice. Pesquisar fills the
' upper grid, and row changes drive Pesquisar_Itens for the lower grid. The invoice button runs
' ValidarGeracaoOutrasNotas, then either the lot form or CarregarSolicitacaoItensImportar, then
' Gera_Nota_Outras. Items travel through the per-user table TMP_IMPORTAR_LANCAMENTOS: it is
' filled, renumbered by Ajusta_NrItens, then copied row by row into the invoice items inside a
' transaction. Settings read in Load steer these steps, and the shared globals frm_Nome,
' frm_Chamou and Codigo_Pesquisado carry context to the forms opened from here.
Imports ADODB
Imports System.Windows.Forms
Imports System.Windows.Forms.DataGridView
Imports System.Text
Imports System.Threading.Thread
Public Class frm_Busca_Compras_Solicitacoes_Transferencias_Pendentes
    ''' <summary>
    ''' When True, ValidarGeracaoOutrasNotas requires the request to be marked as checked
    ''' (X_CONFERIDO) before an invoice may be generated, offering to open the conference form
    ''' first. Read from the user settings in Load.
    ''' </summary>
    Private X_Conferencia As Boolean = False
    ''' <summary>
    ''' Warehouse code from the branch settings, written into CD_ALMOXARIFADO of every temporary
    ''' item; when it is blank after trimming, the insert writes NULL instead.
    ''' </summary>
    Private Cod_Almoxarifado_Padrao As String = ""
    ''' <summary>
    ''' Company-level lot control flag loaded in Load; it picks which branch of
    ''' btn_Nota_Transferencia_Click prepares the items before the invoice is generated.
    ''' </summary>
    Private EmpresaUtilizaControleLote As Boolean
    ''' <summary>
    ''' Written only by ObterLotesInseridos when the lot form raises InsercaoLotesFinalizada, and it
    ''' keeps its last value between button clicks; in the lot path the invoice is generated only
    ''' while it is True.
    ''' </summary>
    Private LotesInformados As Boolean

    ''' <summary>
    ''' Assigns toolbar icons by fixed index from the main form's shared image list; runs from
    ''' Shown, after the designer has created the buttons.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Me.Nav_Bar.ImageList = frm_Principal.img_Menus
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Refresh.Image = frm_Principal.img_Menus.Images(83)
            Me.btn_Nota_Transferencia.Image = frm_Principal.img_Menus.Images(21)
        Catch EX As Exception
            Call Trata_Erros(EX.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the upper grid from SEL_COMPRAS_SOLICITACAO and binds both the navigator and the
    ''' grid to a fresh BindingSource, replacing any earlier binding, including the items binding
    ''' set by Pesquisar_Itens.
    ''' </summary>
    Private Sub Pesquisar()
        Try
            'CHAMA FORM DE ORIGEM
            If frm_Chamou = "" Then frm_Chamou = frm_Nome
            ' Only the Case Else branch exists, so the count check below runs for every value of
            ' frm_Nome.
            Select Case frm_Nome
                Case Else
                    ' Cheap change check: it counts the matching requests and leaves the grid
                    ' alone when the count equals the rows already shown. Example: five requests
                    ' with status 3 and five grid rows means no requery. After Gera_Nota_Outras
                    ' moves one request to status 2, the count is four, differs from the grid, and
                    ' the list reloads.
                    If Busca_Count("TBL_COMPRAS_SOLICITACAO", "(CD_SOLICITACAO > 0) AND (CD_STATUS = 3) AND (CD_FILIAL_ORIGEM = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")" & ValidarConfiguracaoUsuarioComprasVisualizacaoLancamentosOutrosUsuarios()) = dgv_Pesquisa.RowCount Then Exit Sub
            End Select

            Dim Condicao_Pesquisa As String = ""
            Dim Condicao_Pesquisa_Nota As String = ""
            Dim strsQL_Pesquisa As String = ""
            Dim qDados As New DataSet
            Dim Binding_Pesquisa As New BindingSource

            ' Keeps requests with a positive id and positive origin and destination branches,
            ' status 3, and an origin equal to the logged-in branch. The visibility clause from
            ' ValidarConfiguracaoUsuarioComprasVisualizacaoLancamentosOutrosUsuarios is appended
            ' exactly as that function returns it.
            Condicao_Pesquisa = "(CD_SOLICITACAO > 0)"
            Condicao_Pesquisa += " AND (CD_FILIAL_ORIGEM > 0)"
            Condicao_Pesquisa += " AND (CD_FILIAL_DESTINO > 0)"
            Condicao_Pesquisa += " AND (CD_STATUS = 3)"

            Condicao_Pesquisa += String.Format(" AND (CD_FILIAL_ORIGEM = {0}) {1}", Codigo_Filial, ValidarConfiguracaoUsuarioComprasVisualizacaoLancamentosOutrosUsuarios())

            ' The ordering is by descending request number, so the newest requests come first.
            strsQL_Pesquisa = "SELECT CD_SOLICITACAO, " +
                              "CD_ORCAMENTO, " +
                              "CD_FILIAL, " +
                              "CD_FILIAL_ORIGEM, " +
                              "CD_FILIAL_DESTINO, " +
                              "CD_STATUS, " +
                              "DT_CADASTRO, " +
                             "DS_OBS, " +
                             "DS_SOLICITANTE " +
                             "FROM DBO.SEL_COMPRAS_SOLICITACAO " +
                             "WHERE (" + Condicao_Pesquisa + ") " +
                             "ORDER BY CD_SOLICITACAO DESC"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            ' DoEvents lets the status bar repaint before the blocking query runs.
            Application.DoEvents()

            ' Set_Data_Pesquisa fills qDados under the table name used on the next lines; the
            ' DataMember must match that name, or the lookup of Tables(...) fails.
            Call Set_Data_Pesquisa(strsQL_Pesquisa, qDados, "SEL_COMPRAS_SOLICITACAO")
            Binding_Pesquisa.DataSource = qDados
            Binding_Pesquisa.DataMember = qDados.Tables("SEL_COMPRAS_SOLICITACAO").TableName
            Nav_Bar.BindingSource = Binding_Pesquisa
            dgv_Pesquisa.DataSource = Binding_Pesquisa
            ' Focus moves to the grid only when rows exist, so keyboard selection with Enter works
            ' straight away.
            If dgv_Pesquisa.RowCount <> 0 Then
                dgv_Pesquisa.Focus()
            End If
            Condicao_Pesquisa = String.Empty
            Condicao_Pesquisa_Nota = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the items of the highlighted request into the lower grid. It is called on every
    ''' selection change and content click of the upper grid, so it runs a new query each time the
    ''' current row moves.
    ''' </summary>
    Private Sub Pesquisar_Itens()
        Try

            ' Guards against both an empty grid and a grid with no current row, which can occur
            ' while the data source is being swapped.
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub
            If dgv_Pesquisa.CurrentRow Is Nothing Then Exit Sub

            'CHAMA FORM DE ORIGEM
            If frm_Chamou = "" Then frm_Chamou = frm_Nome
            Dim Condicao_Pesquisa As String = ""
            Dim Condicao_Pesquisa_Nota As String = ""
            Dim strsQL_Pesquisa As String = ""
            Dim qDados As New DataSet
            Dim Binding_Pesquisa As New BindingSource

            ' The request number comes straight from the current row's CD_SOLICITACAO cell.
            Condicao_Pesquisa = "(CD_SOLICITACAO = " & dgv_Pesquisa.CurrentRow.Cells("CD_SOLICITACAO").Value & ")"

            strsQL_Pesquisa = "SELECT * " +
                              "FROM DBO.SEL_COMPRAS_SOLICITACAO_ITENS " +
                              "WHERE (" + Condicao_Pesquisa + ") " +
                              "ORDER BY CD_SOLICITACAO"
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Set_Data_Pesquisa(strsQL_Pesquisa, qDados, "SEL_COMPRAS_SOLICITACAO_ITENS")
            Binding_Pesquisa.DataSource = qDados
            Binding_Pesquisa.DataMember = qDados.Tables("SEL_COMPRAS_SOLICITACAO_ITENS").TableName
            ' The navigator is rebound to the items source here, so after a row change it
            ' navigates the lower grid until Pesquisar runs again.
            Nav_Bar.BindingSource = Binding_Pesquisa
            dgv_Detalhamento.DataSource = Binding_Pesquisa
            Condicao_Pesquisa = String.Empty
            Condicao_Pesquisa_Nota = String.Empty
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the request form for the highlighted row; it is triggered by a double-click or by
    ''' Enter in the upper grid.
    ''' </summary>
    Private Sub Selecionar()
        Try
            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Selecionando Dados."

            ' The purchase order form is closed before the transfer form is opened.
            frm_Compras_Ordem_Compra.Close()
            ' The first cell of the current row is cast to Long and left in the shared
            ' Codigo_Pesquisado. Together with frm_Nome set to CHAMOU_CADASTRO, it is the context
            ' for the form opened below. With no current row the cast throws, and Trata_Erros
            ' reports the error.
            Codigo_Pesquisado = CType(dgv_Pesquisa.CurrentRow.Cells(0).Value, Long)

            frm_Nome = "CHAMOU_CADASTRO"

            CentraMDIFilho(frm_Principal, frm_Compras_Solicitacao_Transferencias)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Aligns the headers of the designer-defined columns. Any missing column name throws and skips
    ''' the remaining lines, including turning off AutoGenerateColumns.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Pesquisa.Columns("CD_SOLICITACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_FILIAL_ORIGEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_FILIAL_DESTINO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_STATUS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' With AutoGenerateColumns off, binding fills only the designer columns, matched by
            ' DataPropertyName, instead of adding a column for every field the queries return.
            dgv_Pesquisa.AutoGenerateColumns = False

            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DS_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing frm_Chamou lets the next form that checks it record its own caller; Dispose then
    ''' releases this instance.
    ''' </summary>
    Private Sub frm_Busca_Compras_Solicitacoes_Transferencias_Pendentes_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            frm_Chamou = String.Empty
            Me.Dispose()
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Enter is swallowed at form level and Esc closes the form; 13 and 27 are the ASCII codes of
    ''' those keys.
    ''' </summary>
    Private Sub frm_Busca_Compras_Solicitacoes_Transferencias_Pendentes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Const KeyEsc As Integer = 27
            Const KeyEnter As Integer = 13

            Dim KeyAsc As Integer = Asc(e.KeyChar)

            Select Case KeyAsc
                Case KeyEnter
                    e.Handled = True
                Case KeyEsc
                    Me.Close()
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the settings once per instance, and Alinha_Header runs first so the grids are set up
    ''' before any binding. The three reads share one Try and run in order, so a failure in an
    ''' earlier read leaves the later fields at their defaults.
    ''' </summary>
    Private Sub frm_Busca_Compras_Solicitacoes_Transferencias_Pendentes_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try

            Alinha_Header()

            Dim dtsDados As DataSet = New DataSet

            dtsDados = Get_Configuracoes_Usuario()

            If dtsDados.Tables.Count > 0 Then
                If dtsDados.Tables(0).Rows.Count > 0 Then
                    ' Only the first row of the first table is used, and the setting is converted
                    ' to Boolean from its text form using Visual Basic conversion rules.
                    X_Conferencia = dtsDados.Tables(0).Rows(0).Item("X_CONFERENCIA_PRODUTOS").ToString
                End If
            End If

            Dim dtsDados_Filial As DataSet = New DataSet

            dtsDados_Filial = Get_Configuracoes_Filial()

            If dtsDados_Filial.Tables.Count > 0 Then
                If dtsDados_Filial.Tables(0).Rows.Count > 0 Then
                    ' Only the first row is used; the code is kept as text and is later placed
                    ' into the item insert as is.
                    Cod_Almoxarifado_Padrao = dtsDados_Filial.Tables(0).Rows(0).Item("CD_ALMOXARIFADO_PADRAO").ToString
                End If
            End If

            ' Read straight from TBL_EMPRESAS for the current company;
            ' btn_Nota_Transferencia_Click consults it on each click.
            EmpresaUtilizaControleLote = retornarValorConsulta(Of Boolean)($"SELECT X_USA_CONTROLE_LOTES FROM TBL_EMPRESAS WHERE CD_EMPRESA = {Codigo_Empresa}", False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Visual setup happens on Shown rather than Load. Nothing here calls Pesquisar: in this class
    ''' the list is filled by the refresh button and after an invoice is generated.
    ''' </summary>
    Private Sub frm_Busca_Compras_Solicitacoes_Transferencias_Pendentes_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Carrega_Imagens()
            Call Dicas_BarraMenu(Me, Nav_Bar)

            Call Carrega_Configuracoes_Formulario(Me)

            'CHAMA FORM DE ORIGEM
            If frm_Chamou = "" Then frm_Chamou = frm_Nome

            Me.WindowState = FormWindowState.Maximized

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            Me.Close()
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub dgv_Pesquisa_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Pesquisa.DoubleClick
        Call Selecionar()
    End Sub

    ''' <summary>
    ''' Enter on the grid opens the request through KeyDown; the form-level KeyPress handler
    ''' separately marks the Enter character as handled.
    ''' </summary>
    Private Sub dgv_Pesquisa_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                Call Selecionar()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub time_Pendencias_Tick(sender As Object, e As EventArgs) Handles time_Pendencias.Tick
    End Sub

    ''' <summary>
    ''' The content click and the selection change both reload the items, so clicking a cell of the
    ''' current row also runs a new query.
    ''' </summary>
    Private Sub dgv_Pesquisa_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellContentClick
        Call Pesquisar_Itens()
    End Sub

    Private Sub dgv_Pesquisa_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_Pesquisa.SelectionChanged
        Call Pesquisar_Itens()
    End Sub

    ''' <summary>
    ''' Unbinding first empties the grid, so Pesquisar's count comparison is made against an emptied
    ''' grid and the list is normally reloaded. Loading_Inicia and Loading_Fim bracket the search.
    ''' </summary>
    Private Sub btn_Refresh_Click(sender As Object, e As EventArgs) Handles btn_Refresh.Click
        dgv_Pesquisa.DataSource = Nothing
        Call Loading_Inicia()
        Call Pesquisar()
        Call Loading_Fim()
    End Sub

    ''' <summary>
    ''' Handler for the lot form's InsercaoLotesFinalizada event; it stores the flag the event
    ''' passes.
    ''' </summary>
    Private Sub ObterLotesInseridos(LoteInserido As Boolean)
        LotesInformados = LoteInserido
    End Sub

    ''' <summary>
    ''' Entry point of invoice generation. ValidarGeracaoOutrasNotas must return True, meaning every
    ''' check passed and the user confirmed, before anything is written.
    ''' </summary>
    Private Sub btn_Nota_Transferencia_Click(sender As Object, e As EventArgs) Handles btn_Nota_Transferencia.Click
        Try

            If ValidarGeracaoOutrasNotas() Then
                If EmpresaUtilizaControleLote Then
                    ' Removing the handler before adding it keeps exactly one subscription even
                    ' after repeated clicks; RemoveHandler on a handler that is not attached does
                    ' nothing.
                    RemoveHandler frm_Compras_Solicitacao_Transferencias_Controle_Lotes.InsercaoLotesFinalizada, AddressOf ObterLotesInseridos
                    AddHandler frm_Compras_Solicitacao_Transferencias_Controle_Lotes.InsercaoLotesFinalizada, AddressOf ObterLotesInseridos

                    ' frm_Chamou is set to this form's name before the lot form opens, as context
                    ' for that form.
                    frm_Chamou = Me.Name
                    Call Centra_Pesquisa_Sem_Maximizar(frm_Compras_Solicitacao_Transferencias_Controle_Lotes)

                    ' LotesInformados is read as soon as the lot form call returns. This branch
                    ' does not call CarregarSolicitacaoItensImportar, so Gera_Nota_Outras works
                    ' from whatever rows TMP_IMPORTAR_LANCAMENTOS holds for the user.
                    If LotesInformados Then
                        Gera_Nota_Outras()
                    End If
                Else
                    'CARREGAR TABELA COM OS ITENS DA SOLICITAÇÃO DE TRANSFERENCIA
                    CarregarSolicitacaoItensImportar()
                    ' Without lot control, the temporary table is rebuilt from the request's items
                    ' first, and the invoice is then generated from it.
                    Gera_Nota_Outras()
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers CD_ITEM of the user's rows in TMP_IMPORTAR_LANCAMENTOS to 1, 2, 3 and so on, in
    ''' the order the recordset returns them, with one UPDATE per row keyed by CD_ID. Example: rows
    ''' holding items 3, 7 and 9 become 1, 2 and 3. Gera_Nota_Outras copies each row with WHERE
    ''' CD_ITEM equal to the row's number, so unique numbers keep one temporary row per invoice
    ''' item.
    ''' </summary>
    Private Sub Ajusta_NrItens()
        Dim sSQL As String

        Try
            frm_Principal.st_Status.Text = "Aguarde... Ajustando Itens."
            Application.DoEvents()

            Dim Rec_Itens As New Recordset
            With Rec_Itens
                ' A client-side cursor makes RecordCount available. The rows are only read here;
                ' every change goes through separate UPDATE statements.
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                sSQL = "SELECT * FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                        "WHERE (CD_USUARIO = " & Codigo_Usuario & ")"
                .Open(sSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' The shared Codigo_Pesquisado is reset here; Gera_Nota_Outras sets it again to
                ' the new invoice number at the end.
                Codigo_Pesquisado = 0
                sSQL = String.Empty

                ' With no rows nothing is renumbered, and the recordset is simply closed.
                If .RecordCount > 0 Then
                    .MoveFirst()

                    Dim Num_Item As Long = 1
                    Do While .EOF = False
                        CnBanco.Execute("UPDATE DBO.TMP_IMPORTAR_LANCAMENTOS SET CD_ITEM = " & Num_Item & " " &
                                        "WHERE CD_ID = " & .Fields("CD_ID").Value)

                        Num_Item = Num_Item + 1
                        .MoveNext()
                    Loop

                End If
                .Close()
            End With
            Rec_Itens = Nothing

            frm_Principal.st_Status.Text = "Pronto."
            Exit Sub
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Decides whether an invoice may be generated for the highlighted request and returns False at
    ''' the first failed check. In order, it checks that both grids have rows and the request number
    ''' is numeric, that no field has a pending ErrorProvider error, and that no invoice cites this
    ''' request yet. It then checks that a transfer document type exists with a numeric wallet and
    ''' payment method, and that the conference is done when required. Finally the user must
    ''' confirm.
    ''' </summary>
    Private Function ValidarGeracaoOutrasNotas()
        If dgv_Pesquisa.RowCount <= 0 Then Return False

        If dgv_Detalhamento.RowCount <= 0 Then Return False

        ' This line sits outside the Try, so with no current row the exception reaches the
        ' caller's handler.
        Dim vCheck As String = dgv_Pesquisa.CurrentRow.Cells($"CD_SOLICITACAO").Value.ToString

        If Not IsNumeric(vCheck) Then Return False

        ' Pending validation errors stop the process here, and focus moves to the offending field.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        End If

        Dim Rst_Natureza As ADODB.Recordset = New ADODB.Recordset()

        Try
            ' Any TBL_NOTAS_EMITIDAS row that references the request blocks a second invoice, and
            ' the message quotes the CD_NOTA found; a result of zero is treated as no invoice.
            Dim UltimaSolicitacaoPerdaGerada = retornarValorConsulta(Of Long)(
                $"SELECT CD_NOTA FROM TBL_NOTAS_EMITIDAS WHERE CD_SOLICITACAO = {vCheck}",
                0L)

            If UltimaSolicitacaoPerdaGerada > 0 Then
                Throw New Exception($"Solicitação jáfFaturada no lançamento nr: {UltimaSolicitacaoPerdaGerada}")
            End If

            Dim Carteira_Padrao As String = ""
            Dim Forma_Pagamento As String = ""
            Dim Tipo_Documento_Padrao As String = ""
            ' Only the first matching row is read. Wallet and payment method are taken only when
            ' numeric, so the checks below fail when they are not.
            Dim Strsql As String = $"SELECT CD_TIPODOCUMENTO, CD_CARTEIRA, CD_FORMA_PAGAMENTO FROM DBO.SEL_TIPO_DOCUMENTOS WHERE X_TRANSFERENCIA = 1 AND CD_EMPRESA = {Codigo_Empresa}"

            With Rst_Natureza
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' Errors opening this recordset are reported through Trata_Erros and return False
                ' directly, instead of going to the message box used by the outer Catch.
                Try
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Natureza, Strsql)

                    If Rst_Natureza.RecordCount > 0 Then
                        Tipo_Documento_Padrao = Rst_Natureza.Fields("CD_TIPODOCUMENTO").Value
                        If IsNumeric(Rst_Natureza.Fields("CD_CARTEIRA").Value) Then Carteira_Padrao = Rst_Natureza.Fields("CD_CARTEIRA").Value
                        If IsNumeric(Rst_Natureza.Fields("CD_FORMA_PAGAMENTO").Value) Then Forma_Pagamento = Rst_Natureza.Fields("CD_FORMA_PAGAMENTO").Value
                    End If
                Catch ex As Exception
                    Call Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name)
                    Return False
                End Try
            End With

            ' Each missing setting throws with a message naming the menu path where it is
            ' configured; the outer Catch shows the message and returns False.
            If Not IsNumeric(Tipo_Documento_Padrao) Then
                Throw New Exception($"Nenhum Tipo de Documento de transferência localizado!{vbNewLine}Verifique as configurações!{vbNewLine}[Menu / Faturamento / Cadastros / Tipo de Documento]")
            End If

            If Not IsNumeric(Carteira_Padrao) Then
                Throw New Exception($"Carteira não configurada para o Tipo de Documento de Transferência!{vbNewLine}Verifique as configurações!{vbNewLine}Tipo de Documento: {Tipo_Documento_Padrao}{vbNewLine}[Menu / Faturamento / Cadastros / Tipo de Documento]")
            End If

            If Not IsNumeric(Forma_Pagamento) Then
                Throw New Exception($"Forma de Pagamento não configurada para Tipo de Documento de Transferência!{vbNewLine}Verifique as configurações!{vbNewLine}Tipo de Documento: {Tipo_Documento_Padrao}{vbNewLine}[Menu / Faturamento / Cadastros / Tipo de Documento]")
            End If

            ' When conference is required, X_CONFERIDO is read for the request. If it is not set,
            ' the user may open the conference form; the flag is then read again and must now be
            ' set, or the process stops.
            If X_Conferencia Then
                Dim queryX_Conferido As String = "SELECT X_CONFERIDO FROM TBL_COMPRAS_SOLICITACAO WHERE CD_SOLICITACAO = {0}"
                Dim X_Conferido = retornarValorConsulta(Of Boolean)(String.Format(queryX_Conferido, vCheck), False)
                If Not X_Conferido Then

                    ' vbDefaultButton2 makes No the default button, so pressing Enter declines.
                    If MsgBox($"Produtos da solicitação de transferência não conferidos!{vbNewLine}Realizar conferência dos produtos agora?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) <> vbYes Then
                        Return False
                    End If

                    ' frm_Nome holds this form's name only while the conference form is open, and
                    ' it is cleared as soon as that form returns.
                    frm_Nome = Me.Name

                    Call Centra_Pesquisa_Sem_Maximizar(frm_Conferencias_Produtos)

                    frm_Nome = ""

                    X_Conferido = retornarValorConsulta(Of Boolean)(String.Format(queryX_Conferido, vCheck), False)

                    If Not X_Conferido Then
                        Throw New Exception($"Não foi realizada a conferência de produtos da solicitação atual!{vbNewLine}Processo não pode continuar.")
                    End If
                End If
            End If

            ' The final confirmation is the return value: True only when the user answers Yes.
            Return MsgBox($"Confirma Gerar Nota Fiscal de Transferência da Solicitação Nr:  {vCheck}?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes

        Catch ex As Exception
            MsgBox($"{ex.Message}", vbExclamation, My.Application.Info.Title)
            Return False
        Finally
            ' State 1 is adStateOpen, so the recordset is closed only if Abrir_RecordSet left it
            ' open.
            If Rst_Natureza.State = 1 Then
                Rst_Natureza.Close()
            End If
            Rst_Natureza = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the user's rows in TMP_IMPORTAR_LANCAMENTOS from the items of the highlighted
    ''' request. It has no Try of its own, so its errors surface in the button handler. It also runs
    ''' before the invoice transaction starts, so a later rollback does not undo its changes.
    ''' </summary>
    Private Sub CarregarSolicitacaoItensImportar()

        ' LIMPA TABELA TEMPORARIA DOS ITENS
        frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
        Application.DoEvents()
        ' Only this user's rows are deleted, so other users' rows in the shared table are kept.
        CnBanco.Execute($"DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = {Codigo_Usuario}")

        ' IMPORTA CABEÇALHO EM UM ARQUIVO TEMPORÁRIO
        frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
        Application.DoEvents()

        ' The transfer document type's CD_CME becomes the CME of every imported item, and its
        ' description is looked up in TBL_CME.
        Dim CME_Transferencia As Long = retornarValorConsulta(Of Long)(
            $"SELECT CD_CME FROM TBL_TIPO_DOCUMENTOS WHERE X_TRANSFERENCIA = 1 AND CD_EMPRESA = {Codigo_Empresa}",
            0L)

        Dim Solicitacao As String = dgv_Pesquisa.CurrentRow.Cells("CD_SOLICITACAO").Value

        Dim CME As String = retornarValorConsulta(Of String)($"SELECT DS_CME FROM TBL_CME WHERE CD_CME = {CME_Transferencia}", "")

        Dim sb As New StringBuilder

        sb.Append("INSERT INTO TMP_IMPORTAR_LANCAMENTOS ( ")
        sb.Append("           CD_LANCAMENTO, CD_ITEM, CD_MATERIAL, DS_MATERIAL, ")
        sb.Append("           CD_CME, DS_CME, DS_UNIDADE, CD_USUARIO, ")
        sb.Append("           CD_ALMOXARIFADO, NR_QUANTIDADE, ")
        sb.Append("           VL_UNITARIO, VL_TOTAL, CD_IMPORTACAO, CD_LOTE ")
        sb.Append("       ) ")
        sb.Append("SELECT CD_SOLICITACAO, CD_ITEM, CD_MATERIAL, DS_MATERIAL_CADASTRO, ")
        ' Quotes in the description are doubled so the SQL string literal stays intact.
        sb.Append($"      {CME_Transferencia}, '{Replace(CME, "'", "''")}', DS_UNIDADE, {Codigo_Usuario}, ")
        ' IIf writes the default warehouse code, or the word NULL when none is configured.
        sb.Append($"      {IIf(Trim(Cod_Almoxarifado_Padrao) <> "", Cod_Almoxarifado_Padrao, "NULL")}, NR_QUANTIDADE, ")
        ' The unit value is VL_VENDA, and the total is that value times the quantity: 4 units at
        ' 2.5 give 10. CD_IMPORTACAO receives the request number, so Gera_Nota_Outras later treats
        ' each row as imported and updates the request's status.
        sb.Append("       VL_VENDA, VL_VENDA * NR_QUANTIDADE, CD_SOLICITACAO, CD_LOTE ")
        sb.Append("  FROM SEL_COMPRAS_SOLICITACAO_ITENS ")
        sb.Append($"WHERE CD_SOLICITACAO = {Solicitacao} ")

        CnBanco.Execute(sb.ToString)
    End Sub

    ''' <summary>
    ''' Creates the transfer invoice header and items from TMP_IMPORTAR_LANCAMENTOS inside a
    ''' transaction and marks the request with status 2. After the commit it runs the cost and total
    ''' procedures and opens the new invoice.
    ''' </summary>
    Private Sub Gera_Nota_Outras()
        Dim sSQL As String = ""

        Try
            Dim NR_Nota As String = ""
            ' Read as text from the current row, then used in the header insert and in the
            ' observation text.
            Dim CD_Solicitacao As String = dgv_Pesquisa.CurrentRow.Cells("CD_SOLICITACAO").Value

            Dim Codigo_Entidade As String = ""
            Dim Desc_Entidade As String = ""
            Dim Tipo_Documento As String = ""
            Dim Carteira As String = ""
            Dim Forma_Pagamento As String = ""
            Dim CME As String = ""
            Dim Desc_CME As String = ""
            Dim Grade_Tributaria As Boolean = False
            Dim Codigo_Frete As String = ""

            'ENTIDADE DA FILIAL DE DESTINO
            Dim Rst_Entidade As Recordset = New Recordset
            Rst_Entidade.ActiveConnection = CnBanco
            Rst_Entidade.CursorLocation = CursorLocationEnum.adUseClient

            ' The destination branch's entity becomes the invoice recipient and is also written as
            ' CD_VENDEDOR in the header and items; COALESCE turns a null freight code into 0.
            Dim sb As New StringBuilder
            sb.Append("SELECT ENTIDADES.CD_ENTIDADE, ENTIDADES.DS_ENTIDADE, COALESCE(ENTIDADES.CD_FRETE, 0) AS CD_FRETE ")
            sb.Append("  FROM TBL_EMPRESAS_FILIAIS FILIAIS ")
            sb.Append("  JOIN TBL_ENTIDADES ENTIDADES ")
            sb.Append("    ON FILIAIS.CD_ENTIDADE = ENTIDADES.CD_ENTIDADE ")
            sb.Append($"WHERE FILIAIS.CD_FILIAL = {dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL_DESTINO").Value}")

            ' Only the first matching row is read; if none matches, the entity, freight and
            ' description keep their initial values.
            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Entidade, sb.ToString)

            If Rst_Entidade.RecordCount > 0 Then
                Codigo_Entidade = Rst_Entidade.Fields("CD_ENTIDADE").Value
                Codigo_Frete = Rst_Entidade.Fields("CD_FRETE").Value
                Desc_Entidade = Rst_Entidade.Fields("DS_ENTIDADE").Value
            End If
            Rst_Entidade.Close()
            Rst_Entidade = Nothing

            'TIPO DE DOCUMENTO DE TRANSFERÊNCIA
            Dim sSQL_Tipo_Documento As String = $"Select CD_TIPODOCUMENTO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_CME, DS_CME, X_UTILIZA_GRADE_TRIBUTARIA FROM DBO.SEL_TIPO_DOCUMENTOS WHERE X_TRANSFERENCIA = 1 And CD_EMPRESA = {Codigo_Empresa}"

            ' The transfer document type supplies the document, wallet, payment method, default
            ' CME and tax grid flag; only its first row is read.
            Dim Rst_Natureza As Recordset = New Recordset
            Rst_Natureza.ActiveConnection = CnBanco
            Rst_Natureza.CursorLocation = CursorLocationEnum.adUseClient

            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Natureza, sSQL_Tipo_Documento)

            If Rst_Natureza.RecordCount > 0 Then
                Tipo_Documento = Rst_Natureza.Fields("CD_TIPODOCUMENTO").Value
                Grade_Tributaria = Rst_Natureza.Fields("X_UTILIZA_GRADE_TRIBUTARIA").Value
                Carteira = Rst_Natureza.Fields("CD_CARTEIRA").Value
                Forma_Pagamento = Rst_Natureza.Fields("CD_FORMA_PAGAMENTO").Value
                CME = Rst_Natureza.Fields("CD_CME").Value
                Desc_CME = Rst_Natureza.Fields("DS_CME").Value
            End If
            Rst_Natureza.Close()
            Rst_Natureza = Nothing

            Dim Aliquota_ICMS_Reducao As String = ""
            Dim Aliquota_ICMS As String = ""
            Dim Aliquota_ICMS_Substituto As String = ""
            Dim Aliquota_PIS As String = ""
            Dim Aliquota_Cofins As String = ""
            Dim Aliquota_Margem As String = ""

            Dim NR_Ordem_Compra As String = ""

            ' The recipient's state is compared with the state shown in the main form's status bar
            ' to choose between a product's in-state (DUF) and out-of-state (FUF) CME.
            Dim UfCliente = Busca_UF_Entidades(Me, Codigo_Entidade)

            Dim UF = frm_Principal.st_UF.Text

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Atualiza Data Saída NF."
            Application.DoEvents()

            ' When the branch flag is set, the exit date and time are taken from the server clock,
            ' with the date formatted as two-digit year, month and day. Otherwise both are written
            ' as NULL.
            Dim X_Atualiza_Data_Saida As Boolean = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name,
                                                           "X_DATA_HORA_SAIDA_NF", "TBL_EMPRESAS_FILIAIS",
                                                           "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")

            Dim vDataSaida As String = ""
            Dim vHoraSaida As String = ""

            If X_Atualiza_Data_Saida Then
                vDataSaida = Format(Busca_DataHora_Servidor(1), "yyMMdd")
                vHoraSaida = Busca_DataHora_Servidor(3)
            End If

            'Retira os itens em branco para evitar erros
            Ajusta_NrItens()

            'DATA ATUAL DO SERVIDOR
            frm_Principal.st_Status.Text = "Aguarde... Buscando Data Atual do Servidor."
            Application.DoEvents()

            Dim Data_Emissao As String = Busca_DataHora_Servidor(1)

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados da Nota Fiscal."
            Application.DoEvents()

            Call Loading_Inicia()

            ' The header insert, the item inserts and the status updates below form one
            ' transaction. Ajusta_NrItens ran before the transaction starts, so its renumbering
            ' stays even if the invoice is rolled back. The emission and posting dates use CONVERT
            ' style 112, which yields eight characters, so SUBSTRING from 1 to 10 keeps all of
            ' them.
            If Not Transacao_Iniciar(Me) Then Exit Sub

            ' CABEÇALHO DA NOTA
            CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS " &
                            "(CD_EMPRESA, " &
                            "CD_FILIAL, " &
                            "CD_ENTIDADE, " &
                            "CD_ORIGEM_DADOS, " &
                            "CD_STATUS, " &
                            "CD_TIPODOCUMENTO, " &
                            "CD_CARTEIRA, " &
                            "CD_FORMA_PAGAMENTO, " &
                            "CD_FRETE, " &
                            "CD_VENDEDOR, " &
                            "CD_SOLICITACAO, " &
                            "DT_SAIDA, " &
                           "HR_SAIDA, " &
                           "CD_USUARIO, " &
                           "CD_USUARIOAT, " &
                           "DT_EMISSAO, " &
                           "DT_LANCAMENTO, " &
                           "DT_CADASTRO, " &
                           "DT_ATUALIZACAO, " &
                           "NR_ORDEM_COMPRA)" &
                           "VALUES " &
                           "(" & Codigo_Empresa & ", " &
                           "" & Codigo_Filial & ", " &
                           "" & Codigo_Entidade & ",  " &
                           "21, " &
                           "1, " &
                           "" & Tipo_Documento & ", " &
                           "" & Carteira & ", " &
                           "" & Forma_Pagamento & ", " &
                           "" & Codigo_Frete & ", " &
                           "" & Codigo_Entidade & ", " &
                           "" & CD_Solicitacao & ", " &
                           "" & IIf(Trim(vDataSaida) <> "", "'" + vDataSaida + "'", "NULL") & ", " &
                           "" & IIf(Trim(vHoraSaida) <> "", "'" + vHoraSaida + "'", "NULL") & ", " &
                           "" & Codigo_Usuario & ", " &
                           "" & Codigo_Usuario & ", " &
                           "SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), " &
                           "SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), " &
                           "GETDATE(),   " &
                           "GETDATE(),      " &
                           "" & IIf(Trim(NR_Ordem_Compra) = "", "NULL", "'" + NR_Ordem_Compra + "'") & ")")

            ' BUSCAR DADOS DA NOTA FISCAL GERADA
            NR_Nota = Busca_Identity("TBL_NOTAS_EMITIDAS")

            'GRAVA O MD5
            GravarMD5($"CD_NOTA = {NR_Nota}", "TBL_NOTAS_EMITIDAS")

            ' Holds the last request id whose observation was written, so the observation block
            ' runs once for each distinct CD_IMPORTACAO.
            Dim Solicitacao_Importada As String = ""

            'LANÇAR ITENS NA TABELA TRONCO
            If IsNumeric(NR_Nota) Then

                ' Rst_Itens walks the temporary rows, while Rst_Itens_Tronco is reused for
                ' per-product CME lookups and is closed before each reuse.
                Dim Rst_Itens As Recordset = New Recordset
                Dim Rst_Itens_Tronco As Recordset = New Recordset

                With Rst_Itens_Tronco
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                With Rst_Itens
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' Invoice item number; it advances only when a non-service row is inserted.
                Dim Num_Item As Integer = 1

                ' Rows are ordered by CD_IMPORTACAO, so rows of the same request are adjacent; the
                ' Solicitacao_Importada check depends on this.
                sSQL = "SELECT CD_LANCAMENTO, CD_ITEM, CD_IMPORTACAO, CD_TIPO_DOCUMENTO, CD_MATERIAL, DS_MATERIAL, VL_UNITARIO, CD_CME, DS_CME, AL_ICMS, Al_ICMS_SUBST, AL_MARGEM_SUBST, PR_REDUCAO, X_SERVICO FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ") ORDER BY CD_IMPORTACAO"
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Itens, sSQL)
                sSQL = String.Empty

                If Rst_Itens.RecordCount > 0 Then

                    Do While Rst_Itens.EOF = False

                        'Se for Servicos Carrega a CME e DESCRIÇÂO CME 
                        '---------------------------------------------
                        If Rst_Itens.Fields("X_SERVICO").Value = False Then
                            frm_Principal.st_Status.Text = "Aguarde... Verificando Natureza de Estoque."
                            Application.DoEvents()
                            ' The per-item CME starts from the temporary row and replaces the
                            ' document type default read above.
                            CME = Rst_Itens.Fields("CD_CME").Value
                            Desc_CME = Rst_Itens.Fields("DS_CME").Value

                            ' When the row's CME is not numeric, the product's CME comes from
                            ' SEL_MATERIAIS: the DUF columns when recipient and issuer states
                            ' match, the FUF columns otherwise, and blank when the chosen column
                            ' is null. Example: two equal states pick CD_CME_DUF.
                            If Not IsNumeric(CME) Then

                                With Rst_Itens_Tronco
                                    ' State 1 is adStateOpen; closing first allows the same
                                    ' recordset object to be opened again.
                                    If .State = 1 Then
                                        .Close()
                                    End If

                                    sSQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS " &
                                           "WHERE (CD_MATERIAL = " & Rst_Itens.Fields("CD_MATERIAL").Value & ")"
                                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Itens_Tronco, sSQL)
                                    sSQL = String.Empty

                                    If UfCliente = UF Then
                                        If Not IsDBNull(.Fields("CD_CME_DUF").Value) Then
                                            CME = .Fields("CD_CME_DUF").Value
                                        Else
                                            CME = ""
                                        End If

                                        If Not IsDBNull(.Fields("DS_CME_DUF").Value) Then
                                            Desc_CME = .Fields("DS_CME_DUF").Value
                                        Else
                                            Desc_CME = ""
                                        End If
                                    Else
                                        If Not IsDBNull(.Fields("CD_CME_FUF").Value) Then
                                            CME = .Fields("CD_CME_FUF").Value
                                        Else
                                            CME = ""
                                        End If

                                        If Not IsDBNull(.Fields("DS_CME_FUF").Value) Then
                                            Desc_CME = .Fields("DS_CME_FUF").Value
                                        Else
                                            Desc_CME = ""
                                        End If
                                    End If

                                    .Close()
                                End With
                            End If

                            ' When there is still no numeric CME, the transaction is cancelled,
                            ' the message names the product, and the method leaves before the
                            ' commit.
                            If Not IsNumeric(CME) Then

                                Call Transacao_Cancelar(Me)

                                MsgBox("Natureza do Estoque do Produto: " & Rst_Itens.Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Produtos!" & vbNewLine & "Favor Verificar Configurações [Menu / Estoque / Cadastros / Produtos].", vbExclamation, My.Application.Info.Title)

                                Rst_Itens.Close()

                                Rst_Itens = Nothing

                                Call Loading_Fim()

                                Exit Sub
                            End If

                        End If

                        'Se for diferente de NULL, vem da importação do pedido
                        If IsNumeric(Rst_Itens.Fields("CD_IMPORTACAO").Value) Then
                            ' Rows that carry a request number take their tax rates from the
                            ' temporary row. Other rows start from zero written as 0,00, which
                            ' CDbl later reads under the current culture.
                            Aliquota_ICMS = Rst_Itens.Fields("AL_ICMS").Value
                            Aliquota_ICMS_Substituto = Rst_Itens.Fields("Al_ICMS_SUBST").Value
                            Aliquota_Margem = Rst_Itens.Fields("AL_MARGEM_SUBST").Value
                            Aliquota_ICMS_Reducao = Rst_Itens.Fields("PR_REDUCAO").Value
                            Aliquota_Cofins = "0"
                            Aliquota_PIS = "0"
                        Else
                            Aliquota_ICMS = "0,00"
                            Aliquota_ICMS_Substituto = "0,00"
                            Aliquota_Margem = "0,00"
                            Aliquota_ICMS_Reducao = "0,00"
                            Aliquota_Cofins = "0"
                            Aliquota_PIS = "0"
                        End If

                        'VALIDAR SE O PRODUTO NÃO É UM SERVIÇO
                        If Rst_Itens.Fields("X_SERVICO").Value = False Then

                            'Buscar Grade Tributária
                            '***********************
                            If Grade_Tributaria = True Then
                                ' With the tax grid enabled for the document type, the grid row
                                ' for recipient, product and state overrides CME (when numeric),
                                ' margin, ICMS and substitute ICMS. Reduction, PIS and COFINS are
                                ' taken from the grid only when above zero. When the grid
                                ' reduction is not above zero, or the grid returns no table or no
                                ' row, the reduction comes from Validar_Reducao.
                                Dim Dados_Grade As DataSet
                                Dados_Grade = Get_Grade_Tributaria(Me, "",
                                                                   Codigo_Entidade, 'COD_ENTIDADE - DESTINATARIO
                                                                   Rst_Itens.Fields("CD_MATERIAL").Value,
                                                       UfCliente,
                                                                   False, 'X_Complementar
                                                                   Tipo_Documento)

                                If Dados_Grade.Tables.Count > 0 Then
                                    If Dados_Grade.Tables(0).Rows.Count > 0 Then
                                        'REFAZER BUSCAS
                                        '-------------------------------------------------------------------
                                        If IsNumeric(Dados_Grade.Tables(0).Rows(0).Item("CD_CME_SAIDA").ToString) Then
                                            CME = Dados_Grade.Tables(0).Rows(0).Item("CD_CME_SAIDA").ToString
                                            Desc_CME = Dados_Grade.Tables(0).Rows(0).Item("DS_CME_SAIDA").ToString
                                        End If
                                        'Aliquotas de imposto
                                        If CType(Dados_Grade.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMS").ToString, Double) > 0 Then
                                            Aliquota_ICMS_Reducao = Dados_Grade.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMS").ToString
                                        Else
                                            Aliquota_ICMS_Reducao = Validar_Reducao(Me, Rst_Itens.Fields("CD_MATERIAL").Value, Aliquota_ICMS_Reducao)
                                        End If
                                        Aliquota_Margem = Dados_Grade.Tables(0).Rows(0).Item("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString
                                        Aliquota_ICMS = Dados_Grade.Tables(0).Rows(0).Item("AL_ICMS").ToString
                                        Aliquota_ICMS_Substituto = Dados_Grade.Tables(0).Rows(0).Item("AL_ICMS_SUBST").ToString

                                        'PIS
                                        If CType(Dados_Grade.Tables(0).Rows(0).Item("AL_PIS").ToString, Double) > 0 Then
                                            Aliquota_PIS = Dados_Grade.Tables(0).Rows(0).Item("AL_PIS").ToString
                                        End If
                                        'COFINS
                                        If CType(Dados_Grade.Tables(0).Rows(0).Item("AL_COFINS").ToString, Double) > 0 Then
                                            Aliquota_Cofins = Dados_Grade.Tables(0).Rows(0).Item("AL_COFINS").ToString
                                        End If
                                        '-------------------------------------------------------------------
                                    Else
                                        Aliquota_ICMS_Reducao = Validar_Reducao(Me, Rst_Itens.Fields("CD_MATERIAL").Value, Aliquota_ICMS_Reducao)
                                    End If
                                Else
                                    Aliquota_ICMS_Reducao = Validar_Reducao(Me, Rst_Itens.Fields("CD_MATERIAL").Value, Aliquota_ICMS_Reducao)
                                End If
                            End If
                        End If

                        ' The unit value is the price from Get_Valor_Unitario_Tipo_Documento for
                        ' the document type and product. When that price is not numeric or not
                        ' above zero, the temporary row's VL_UNITARIO is used instead: a price of
                        ' 0 with 12.5 in the row gives 12.5.
                        Dim Vl_Unitario As String = ""

                        'VALIDAR SE O PRODUTO NÃO É UM SERVIÇO
                        If Rst_Itens.Fields("X_SERVICO").Value = False Then

                            Vl_Unitario = Get_Valor_Unitario_Tipo_Documento(Tipo_Documento, Rst_Itens.Fields("CD_MATERIAL").Value, Codigo_Filial, "")

                            If Not IsNumeric(Vl_Unitario) Then Vl_Unitario = 0
                            If Vl_Unitario <= 0 Then
                                Vl_Unitario = Rst_Itens.Fields("VL_UNITARIO").Value
                            End If

                            ' The item insert copies the temporary row with the same CD_ITEM and
                            ' adds the computed values. Each rate goes through CDbl and back to
                            ' text, and commas are then turned into dots for SQL, so 12,5 becomes
                            ' 12.5. VL_TOTAL is the quantity times this unit value, and the
                            ' invoice item number is Num_Item, not the temporary CD_ITEM.
                            frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                            Application.DoEvents()


                            'INSERE O ITEM NA TABELA
                            CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_ITENS " &
                                            "(CD_NOTA, " &
                                            "CD_ITEM, " &
                                            "CD_VENDEDOR, " &
                                            "CD_MATERIAL, " &
                                            "CD_USUARIO, " &
                                            "CD_USUARIOAT, " &
                                            "CD_CME, " &
                                            "DS_CME, " &
                                            "PR_COMISSAO, " &
                                            "CD_TIPO_EMBALAGEM, " &
                                            "CD_LOTE, " &
                                            "NR_QUANTIDADE, " &
                                            "AL_ICMS, " &
                                            "AL_PIS, " &
                                            "AL_COFINS, " &
                                            "Al_ICMS_SUBST, " &
                                            "AL_MARGEM_SUBST, " &
                                            "PR_REDUCAO, " &
                                            "AL_IPI, " &
                                            "VL_UNITARIO, " &
                                            "VL_TOTAL, " &
                                            "VL_DESCONTO_ITEM, " &
                                            "PR_DESCONTO, " &
                                            "DS_MATERIAL, " &
                                            "DS_UNIDADE, " &
                                            "CD_ALMOXARIFADO, " &
                                            "DS_INFO_ADICIONAL_NFE, " &
                                            "DT_ATUALIZACAO)" &
                                   "SELECT " &
                                            "" & NR_Nota & ", " &
                                            "" & Num_Item & ", " &
                                            "" & Codigo_Entidade & ", " &
                                            "CD_MATERIAL, " &
                                            "" & Codigo_Usuario & ", " &
                                            "" & Codigo_Usuario & ", " &
                                            "" & CME & ", " &
                                            "'" & Replace(Desc_CME, "'", "''") & "', " &
                                            "PR_COMISSAO, " &
                                            "CD_TIPO_EMBALAGEM, " &
                                            "CD_LOTE, " &
                                            "NR_QUANTIDADE, " &
                                            "" & Replace(CDbl(Aliquota_ICMS), ",", ".") & ", " &
                                            "" & Replace(CDbl(Aliquota_PIS), ",", ".") & " , " &
                                            "" & Replace(CDbl(Aliquota_Cofins), ",", ".") & " , " &
                                            "" & Replace(CDbl(Aliquota_ICMS_Substituto), ",", ".") & ", " &
                                            "" & Replace(CDbl(Aliquota_Margem), ",", ".") & ", " &
                                            "" & Replace(CDbl(Aliquota_ICMS_Reducao), ",", ".") & " , " &
                                            "AL_IPI, " &
                                            "" & Replace(CDbl(Vl_Unitario), ",", ".") & ", " &
                                            "NR_QUANTIDADE * " & Replace(CDbl(Vl_Unitario), ",", ".") & ", " &
                                            "VL_DESCONTO, " &
                                            "     PR_DESCONTO, " &
                                            "DS_MATERIAL, " &
                                            "DS_UNIDADE, " &
                                            "CD_ALMOXARIFADO, " &
                                            "DS_OBSNF, " &
                                            "             GETDATE() " &
                                             "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                             "WHERE CD_USUARIO = " & Codigo_Usuario & " " &
                                               "AND CD_ITEM = " & Rst_Itens.Fields("CD_ITEM").Value)

                            'GRAVA O MD5
                            GravarMD5($"CD_NOTA = {NR_Nota} AND CD_ITEM = {Num_Item}", "TBL_NOTAS_EMITIDAS_ITENS")

                            ' Service rows never reach this point, so rows ordered product,
                            ' service, product become invoice items 1 and 2.
                            Num_Item = Num_Item + 1
                        End If

                        ' Each imported row sets its request to status 2, which removes it from
                        ' the status-3 list that Pesquisar shows.
                        If IsNumeric(Rst_Itens.Fields("CD_IMPORTACAO").Value) Then

                            frm_Principal.st_Status.Text = "Atualizando Status da Solicitação."
                            Application.DoEvents()
                            'ATUALIZA STATUS DA SOLICITAÇÃO DE TRANSFERENCIA
                            Call CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_SOLICITACAO " &
                                                 "SET CD_STATUS = 2 " &
                                                 "WHERE CD_SOLICITACAO = " & Rst_Itens.Fields("CD_IMPORTACAO").Value)

                            'ATUALIZA A OBSERVAÇÃO DA NOTA DE ENTRADA
                            If Solicitacao_Importada <> Rst_Itens.Fields("CD_IMPORTACAO").Value.ToString Then

                                ' On the first row of a new request id, the status is set again
                                ' and the invoice observation is written once. The request number
                                ' from the grid is appended to the grid's DS_OBS: observation
                                ' Urgente for request 45 gives Urgente Solicitação Transferência
                                ' Nr. 45.
                                Solicitacao_Importada = Rst_Itens.Fields("CD_IMPORTACAO").Value

                                frm_Principal.st_Status.Text = "Atualizando Status da Solicitação."
                                Application.DoEvents()
                                'ATUALIZA STATUS DA SOLICITAÇÃO DE TRANSFERENCIA
                                Call CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_SOLICITACAO SET CD_STATUS = 2 WHERE CD_SOLICITACAO = " + Solicitacao_Importada)

                                'ATUALIZA A OBSERVAÇÃO DA NOTA DE ENTRADA
                                Dim Observacao As String = ""

                                If Not IsDBNull(dgv_Pesquisa.CurrentRow.Cells("DS_OBS").Value) AndAlso
                                    Trim(dgv_Pesquisa.CurrentRow.Cells("DS_OBS").Value) <> "" Then
                                    Observacao = Trim(dgv_Pesquisa.CurrentRow.Cells("DS_OBS").Value)
                                End If

                                If Trim(Observacao) <> "" Then
                                    Observacao = Observacao + " Solicitação Transferência Nr. " + CD_Solicitacao
                                Else
                                    Observacao = "Solicitação Transferência Nr. " + CD_Solicitacao
                                End If

                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
                                Application.DoEvents()
                                ' Quotes are doubled for the SQL literal, and the header's DS_OBS
                                ' is overwritten rather than appended to.
                                Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET DS_OBS = '" + Replace(Observacao, "'", "''") + "' WHERE CD_NOTA = " + NR_Nota)
                            End If

                        End If

                        ' DoEvents keeps the window responsive between rows.
                        Application.DoEvents()
                        Rst_Itens.MoveNext()

                    Loop
                End If
                Call Rst_Itens.Close()

                Rst_Itens = Nothing
                Rst_Itens_Tronco = Nothing

            End If

            ' Commits the transaction; if the commit fails, the method stops before the totals are
            ' computed.
            If Not Transacao_Finalizar(Me) Then Exit Sub

            Call Loading_Fim()

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Rateios."
            Application.DoEvents()

            ' The cost allocation and total procedures run after the commit, outside the
            ' transaction. The header MD5 is therefore written again below, once totals and tax
            ' rules have updated the invoice.
            CnBanco.Execute($"EXEC SP_RATEIO_CUSTO_NOTAS_EMITIDAS {NR_Nota}, -1 ")
            CnBanco.Execute("EXEC SP_TOTAL_NOTAS_EMITIDAS " + NR_Nota)

            'VERIFICA SE A EMPRESA UTILIZA REGRA DE IMPOSTOS E REFAZ A NOTA SE NECESSARIO
            Call Verifica_Regra_Impostos(Me, NR_Nota)

            'GRAVA O MD5
            GravarMD5($"CD_NOTA = {NR_Nota}", "TBL_NOTAS_EMITIDAS")

            MsgBox("NOTA FISCAL DE TRANSFERÊNCIA GERADA COM SUCESSO!", vbInformation, My.Application.Info.Title)

            ' Refreshing drops the invoiced request from the list, because its status changed and
            ' the count no longer matches the grid.
            Call Pesquisar()

            ' The new invoice number travels through Codigo_Pesquisado, with frm_Nome set to
            ' CHAMOU_CADASTRO, as context for the invoice form opened below.
            Codigo_Pesquisado = CType(NR_Nota, Long)

            NR_Nota = String.Empty
            Solicitacao_Importada = String.Empty

            If Codigo_Pesquisado > 0 Then

                frm_Nome = "CHAMOU_CADASTRO"

                ' An existing instance is disposed, so the next reference to the default instance
                ' creates a new one, as Visual Basic default form instances do.
                If frm_Outras_Notas.IsDisposed = False Then
                    frm_Outras_Notas.Dispose()
                End If

                Call CentraMDIFilho(frm_Principal, frm_Outras_Notas)

            End If

        Catch ex As Exception

            ' Cancellation is attempted for any error, including errors raised after the commit.
            ' Exceptions from the cancel itself are swallowed, so the original message still
            ' reaches Trata_Erros.
            Try
                Call Transacao_Cancelar(Me)
            Catch
            End Try

            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

End Class
