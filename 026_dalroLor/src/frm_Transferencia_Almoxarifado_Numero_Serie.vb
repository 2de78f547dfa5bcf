' Records the serial numbers for one item of a warehouse transfer. The form copies its header from
' the open frm_Materiais_Almoxarifado_Transferencias: entry warehouse, product, quantity, launch
' code and item code. It lists the serials already saved for that launch and item, and lets the
' user add, reopen, edit the observation of, or delete one. Toolbar buttons send the matching
' shortcut key, so the KeyDown handler dispatches every action. Controla_Botoes switches between
' new, edit and browse states. Localizar loads one record from the shared Codigo_Pesquisado and
' resets it to zero, and the two Vetor arrays hold screen snapshots taken between consecutive
' browse states.
Imports ADODB
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Text
Imports Ninject
Imports Mivorio.Empresarial.Entities.FiltrosPesquisa
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.BD.Tabelas.Estoque.Entrada
Imports Mivorio.Empresarial.BD.Tabelas.Estoque.Transferencia

Public Class frm_Transferencia_Almoxarifado_Numero_Serie
    ''' <summary>
    ''' Resolved from the IoC kernel on Load and used for every insert, update, raw UPDATE command
    ''' and entity lookup, so it must exist before any save or Localizar.
    ''' </summary>
    Private _contexto As BancoContexto
    ''' <summary>
    ''' Filled by Get_Permissao_Usuario on Load, read once for the three flags below, and closed in
    ''' FormClosed.
    ''' </summary>
    Private _permissoes As New Recordset
    ''' <summary>
    ''' If any one of these three flags is False, Controla_Botoes locks the form and disables the
    ''' action buttons, whatever state is requested.
    ''' </summary>
    Private _incluir As Boolean
    Private _excluir As Boolean
    Private _alterar As Boolean
    Private _valorTotalItens As Decimal
    ''' <summary>
    ''' Grid row index of the serial last opened by double-click. Carrega_Grid_Itens reselects it
    ''' when it is above zero, and Excluir moves it up one row after a delete.
    ''' </summary>
    Private _linhaAtual As Integer

    ''' <summary>
    ''' Screen snapshots from Carrega_Vetor_Dados_Tela. A ReDim to (0) leaves one element, which
    ''' marks the snapshot as empty so CarregarBotoesLocalizarRegistro skips the comparison.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

    Private Sub frm_Transferencia_Almoxarifado_Numero_Serie_Load(sender As Object, eventArgs As EventArgs) Handles MyBase.Load

        Try
            ' Permissions are read first because Novo and Controla_Botoes, called below, depend on
            ' the three flags.
            Get_Permissao_Usuario(_permissoes, Me)

            _incluir = _permissoes.Fields("X_INCLUIR").Value
            _excluir = _permissoes.Fields("X_EXCLUIR").Value
            _alterar = _permissoes.Fields("X_ALTERAR").Value

            _contexto = IoC.Kernel.Get(Of BancoContexto)()

            Dicas_BarraMenu(Me, bar_Menu)

            CarregarImagensMenu()

            Carrega_Configuracoes_Formulario(Me)

            Cria_TxtFoco(Me)

            Gera_Dados_Numeros_Series()

            ' With Comando 0, Novo does nothing unless btn_Novo is already enabled.
            Novo(0)
        Catch EX As Exception
            Trata_Erros(String.Format("{0}{1} Natureza do Evento: {2}", EX.Message, vbNewLine, MethodBase.GetCurrentMethod().Name), Name, Nothing)
        End Try

    End Sub


    Private Sub frm_Transferencia_Almoxarifado_Numero_Serie_Shown(sender As Object, eventArgs As EventArgs) Handles Me.Shown

        Try

            Alinha_Header()

            ' When opened from a lookup with a record code, Localizar fills the header and grid
            ' itself on success, so the normal loading below is skipped.
            If frm_Nome = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then
                Localizar()
                Exit Sub
            End If

            ' Normal path: copy the header from the transfer form, list its saved serials, then
            ' enter new-entry state.
            CarregarCabecalho()
            Carrega_Grid_Itens()
            Novo(0)
            ' Maximizing is done last, after the header and grid are filled.
            WindowState = FormWindowState.Maximized

        Catch EX As Exception
            Trata_Erros(String.Format("{0}{1} Natureza do Evento: {2}", EX.Message, vbNewLine, MethodBase.GetCurrentMethod().Name), Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Transferencia_Almoxarifado_Numero_Serie_FormClosed(sender As Object, formClosedEventArgs As FormClosedEventArgs) Handles Me.FormClosed

        Try

            ' Guarded by the state check because ADO raises an error when a recordset that is not
            ' open is closed.
            If _permissoes.State = ObjectStateEnum.adStateOpen Then _permissoes.Close()
            _permissoes = Nothing

            Libera_Form(Me)

        Catch EX As Exception
            Trata_Erros(String.Format("{0}{1} Natureza do Evento: {2}", EX.Message, vbNewLine, MethodBase.GetCurrentMethod().Name), Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Transferencia_Almoxarifado_Numero_Serie_FormClosing(sender As Object, ByVal formClosingEventArgs As FormClosingEventArgs) Handles Me.FormClosing

        Try

            ' Compares the row count with the quantity text through VB's implicit conversion; for
            ' example, a quantity of 5 with 3 serials asks for confirmation before closing.
            If (Me.dgv_Detalhamento.RowCount < ed_QuantidadeProduto.Text) Then
                If MsgBox(String.Format("A Quantidade de Números de Série Cadastradas é Inferior à Quantidade do Produto!{0}Confirma Fechar Cadastro de Séries?", vbNewLine), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                    formClosingEventArgs.Cancel = True
                    Exit Sub
                End If
            End If

            ' Keeps the form open while the ErrorProvider still flags a field, though the No
            ' branch below can set Cancel back to False.
            If _alterar Then formClosingEventArgs.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            ' btn_Editar is disabled in both the new and edit states, so with _alterar this is
            ' taken to mean a record is open and unsaved.
            If _alterar And Not btn_Editar.Enabled Then
                Select Case MsgBox(String.Format("{0} não salvo.{1}Salvar Registro?", Text, vbNewLine), MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                    Case MsgBoxResult.Cancel
                        formClosingEventArgs.Cancel = True
                        Exit Sub
                    ' Yes saves but leaves Cancel as set by the ErrorProvider check above.
                    Case MsgBoxResult.Yes : Call Gravar()
                    Case MsgBoxResult.No
                        frm_Principal.ErrorProvider.Clear()
                        formClosingEventArgs.Cancel = False

                        ' When the MDI parent is closing, the form is disposed at once after the
                        ' user discards changes.
                        If formClosingEventArgs.CloseReason = CloseReason.MdiFormClosing Then MyBase.Dispose()
                End Select
            End If

        Catch EX As Exception
            Trata_Erros(String.Format("{0}{1} Natureza do Evento: {2}", EX.Message, vbNewLine, MethodBase.GetCurrentMethod().Name), Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Transferencia_Almoxarifado_Numero_Serie_KeyDown(sender As Object, ByVal keyEventArgs As KeyEventArgs) Handles Me.KeyDown

        Try

            Dim _retorno As Boolean = False

            ' Shift combinations are ignored so that these shortcuts react only to plain keys.
            If keyEventArgs.Shift Then Exit Sub

            Select Case keyEventArgs.KeyCode

                Case Cd_Novo

                    _retorno = True
                    Novo(0)

                    If ed_Serie.Enabled Then ed_Serie.Focus()

                Case Cd_Salvar

                    _retorno = True
                    Gravar()

                Case Cd_Editar

                    _retorno = True
                    Alterar()

                Case Cd_Excluir

                    _retorno = True
                    Excluir()

                Case Cd_Cancelar

                    _retorno = True
                    If ed_Serie.Enabled Then ed_Serie.Focus()
                    Cancelar()

                Case Cd_InfoTab

                    _retorno = True
                    Informacao_Tabelas(Me, "TBL_TRANSFERENCIA_ALMOXARIFADO_NUMERO_SERIE", String.Empty)

                ' VB Case blocks do not fall through, so Cd_Sair leaves _retorno False here and
                ' only Escape closes the form.
                Case Cd_Sair

                Case Keys.Escape

                    _retorno = True
                    Close()
            End Select

            ' Marks the key as handled only when one of the actions above ran.
            keyEventArgs.Handled = _retorno

        Catch EX As Exception
            Trata_Erros(String.Format("{0}{1} Natureza do Evento: {2}", EX.Message, vbNewLine, MethodBase.GetCurrentMethod().Name), Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Novo_Click(sender As Object, eventArgs As EventArgs) Handles btn_Novo.Click

        Try

            ' Doubled braces escape String.Format, so a key name such as F2 becomes {F2}, which is
            ' SendKeys syntax. The button therefore runs through the same KeyDown dispatch as the
            ' shortcut.
            SendKeys.Send(String.Format("{{{0}}}", Busca_Descricao_Tecla(Cd_Novo)))

        Catch EX As Exception
            Trata_Erros(String.Format("{0}{1} Natureza do Evento: {2}", EX.Message, vbNewLine, MethodBase.GetCurrentMethod().Name), Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Editar_Click(sender As Object, eventArgs As EventArgs) Handles btn_Editar.Click

        Try

            SendKeys.Send(String.Format("{{{0}}}", Busca_Descricao_Tecla(Cd_Editar)))

        Catch EX As Exception
            Trata_Erros(String.Format("{0}{1} Natureza do Evento: {2}", EX.Message, vbNewLine, MethodBase.GetCurrentMethod().Name), Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Excluir_Click(sender As Object, eventArgs As EventArgs) Handles btn_Excluir.Click

        Try

            SendKeys.Send(String.Format("{{{0}}}", Busca_Descricao_Tecla(Cd_Excluir)))

        Catch EX As Exception
            Trata_Erros(String.Format("{0}{1} Natureza do Evento: {2}", EX.Message, vbNewLine, MethodBase.GetCurrentMethod().Name), Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Salvar_Click(sender As Object, eventArgs As EventArgs) Handles btn_Salvar.Click

        Try

            SendKeys.Send(String.Format("{{{0}}}", Busca_Descricao_Tecla(Cd_Salvar)))

        Catch EX As Exception
            Trata_Erros(String.Format("{0}{1} Natureza do Evento: {2}", EX.Message, vbNewLine, MethodBase.GetCurrentMethod().Name), Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, eventArgs As EventArgs) Handles btn_Cancelar.Click

        Try

            SendKeys.Send(String.Format("{{{0}}}", Busca_Descricao_Tecla(Cd_Cancelar)))

        Catch EX As Exception
            Trata_Erros(String.Format("{0}{1} Natureza do Evento: {2}", EX.Message, vbNewLine, MethodBase.GetCurrentMethod().Name), Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(sender As Object, eventArgs As EventArgs) Handles btn_Informacao.Click

        Try

            SendKeys.Send(String.Format("{{{0}}}", Busca_Descricao_Tecla(Cd_InfoTab)))

        Catch EX As Exception
            Trata_Erros(String.Format("{0}{1} Natureza do Evento: {2}", EX.Message, vbNewLine, MethodBase.GetCurrentMethod().Name), Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Sair_Click(sender As Object, eventArgs As EventArgs) Handles btn_Sair.Click

        Try

            ' Closing goes through FormClosing, so the quantity and unsaved-record checks still
            ' apply.
            Close()

        Catch EX As Exception
            Trata_Erros(String.Format("{0}{1} Natureza do Evento: {2}", EX.Message, vbNewLine, MethodBase.GetCurrentMethod().Name), Name, Nothing)
        End Try

    End Sub

    Private Sub btn_NumeroSerie_Click(sender As Object, e As EventArgs) Handles btn_NumeroSerie.Click

        ' The serial lookup filters stock by material, so a numeric product code is required
        ' before it can open.
        If Not IsNumeric(ed_CodigoProduto.Text) Then
            ed_Serie.Text = ""
            Provider_Erro(frm_Principal.ErrorProvider, ed_Serie, "Campo produto deve ser preenchido", ErrorIconAlignment.MiddleLeft)
            Return
        End If

        PesquisarNumeroSerie()
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, eventArgs As EventArgs) Handles dgv_Detalhamento.DoubleClick

        Try

            ' Guards CurrentRow, which is Nothing when the grid has no rows.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            ' CD_ID is the key Localizar searches by; the row index is kept so the grid can
            ' reselect it after reloading.
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value

            _linhaAtual = dgv_Detalhamento.CurrentRow.Index
            ' The serial shown before is no baseline for this one, so opening it logs no change.
            ReDim Vetor_Dados_Anterior(0)
            Localizar()

        Catch EX As Exception
            Trata_Erros(String.Format("{0}{1} Natureza do Evento: {2}", EX.Message, vbNewLine, MethodBase.GetCurrentMethod().Name), Name, Nothing)
        End Try

    End Sub

    Private Sub txt_OBS_KeyDown(sender As Object, keyEventArgs As KeyEventArgs)

        ' Enter saves at once, without the confirmation that txtObservacao_KeyDown asks for.
        If keyEventArgs.KeyCode = Keys.Enter Then Call Gravar()

    End Sub

    Private Sub CarregarImagensMenu()

        Try

            ' The indices refer to the main form's shared menu image list; which picture each
            ' index holds is set there.
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

        Catch EX As Exception
            Trata_Erros(String.Format("{0}{1} Natureza do Evento: {2}", EX.Message, vbNewLine, MethodBase.GetCurrentMethod().Name), Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' acoesFormulario selects the state: 1 is new entry, 3 is editing and 4 is browsing a loaded
    ''' record. Any other value leaves the buttons unchanged in the permitted branch.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal acoesFormulario As Byte)

        Try

            IniciarMensagemStatusBar("Aguarde... Configurando Menu.")

            ' A single missing permission puts the form in read-only mode. btn_Cancelar is not
            ' touched on this branch.
            If Not _incluir OrElse Not _excluir OrElse Not _alterar Then

                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                Select Case acoesFormulario
                    Case 1 : Call CarregarBotoesNovoRegistro()
                    Case 3 : Call CarregarBotoesEditarRegistro()
                    Case 4 : Call CarregarBotoesLocalizarRegistro()
                End Select
            End If

        Catch EX As Exception
            Trata_Erros(String.Format("{0}{1} Natureza do Evento: {2}", EX.Message, vbNewLine, MethodBase.GetCurrentMethod().Name), Name, Nothing)
        Finally
            ' Runs even after an error, so the status bar never stays on the waiting message.
            IniciarMensagemStatusBar("Pronto.")
        End Try

    End Sub

    Private Sub IniciarMensagemStatusBar(ByVal mensagem As String)

        frm_Principal.st_Status.Text = mensagem
        ' DoEvents lets the status bar repaint before the slower work that follows. It also
        ' processes any pending input at that point.
        Application.DoEvents()

    End Sub

    Private Sub IniciarRecordSet(ByRef recordSet As Recordset, query As String)

        recordSet.ActiveConnection = ConexaoBd.CnBanco
        ' A client-side cursor makes RecordCount available, and AtualizarItem and Localizar test
        ' it before reading.
        recordSet.CursorLocation = CursorLocationEnum.adUseClient
        Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Name, 0, recordSet, query)

    End Sub

    Private Sub CarregarCabecalho()

        Try

            IniciarMensagemStatusBar("Aguarde... Carregando dados Padrão.")
            ' Reads the default instance of the transfer form, so that form must be open with its
            ' fields filled for this header to mean anything.
            ed_CodigoAlmoxarifado.Text = frm_Materiais_Almoxarifado_Transferencias.txt_Almoxarifado_Entrada.Text
            ed_CodigoProduto.Text = frm_Materiais_Almoxarifado_Transferencias.txt_Produto.Text

            Dim quantidade As String = frm_Materiais_Almoxarifado_Transferencias.txt_NrQuantidade.Text
            ' Math.Round with zero digits uses banker's rounding, so 2.5 becomes 2 and 3.5 becomes
            ' 4. The whole number is what the close and save checks compare against the grid row
            ' count.
            ed_QuantidadeProduto.Text = Math.Round(ToDecimal(quantidade, 0), 0)

            lbl_DtCadastro.Text = frm_Materiais_Almoxarifado_Transferencias.lbl_Cod.Text
            lbl_Usuario.Text = frm_Materiais_Almoxarifado_Transferencias.lbl_Usuario.Text
            ed_CodigoLancamento.Text = frm_Materiais_Almoxarifado_Transferencias.txt_Codigo.Text

            With frm_Materiais_Almoxarifado_Transferencias.dgv_Detalhamento
                ' The item code is taken from the first cell of the transfer form's first selected
                ' row. It is left as it was when no row is selected or the cell is empty.
                If .SelectedRows.Count > 0 Then
                    Dim codigoItem As Object = .SelectedRows(0).Cells(0).Value
                    If codigoItem IsNot Nothing AndAlso Not String.IsNullOrEmpty(codigoItem.ToString()) Then
                        ed_CodigoItem.Text = codigoItem.ToString()
                    End If
                End If
            End With

            IniciarMensagemStatusBar("Pronto.")

        Catch EX As Exception
            Trata_Erros(String.Format("{0}{1} Natureza do Evento: {2}", EX.Message, vbNewLine, MethodBase.GetCurrentMethod().Name), Name, Nothing)
        End Try

    End Sub

    Private Sub CarregarBotoesNovoRegistro()

        ' Inclusion permission decides whether the fields open for typing.
        If _incluir Then Habilita_Campo(1, Me) Else Habilita_Campo(2, Me)

        btn_Salvar.Enabled = _incluir
        btn_Excluir.Enabled = False

        ' Both snapshots are cleared so the next browse state does not compare the new record with
        ' the one shown before.
        ReDim Vetor_Dados_Atual(0)
        ReDim Vetor_Dados_Anterior(0)

        btn_Novo.Enabled = False
        btn_Editar.Enabled = False
        btn_Cancelar.Enabled = True

        ' Clearing the serial item number makes ed_IdSerie non-numeric, which is how Gravar and
        ' Cancelar recognise an insert.
        ed_IdSerie.Text = String.Empty
        ed_Serie.Text = String.Empty

        ' Reloads the header so a new serial always belongs to the item currently selected on the
        ' transfer form.
        CarregarCabecalho()

        frm_Principal.ErrorProvider.Clear()

    End Sub

    Private Sub CarregarBotoesEditarRegistro()
        ' Without alteration permission the request is ignored and the form stays in its current
        ' state.
        If _alterar Then
            Habilita_Campo(1, Me)

            btn_Salvar.Enabled = True
            btn_Editar.Enabled = False
            btn_Excluir.Enabled = _excluir
            btn_Cancelar.Enabled = True
        End If
    End Sub

    Private Sub CarregarBotoesLocalizarRegistro()
        Habilita_Campo(2, Me)

        ' In browse state only New and Edit are offered, each still subject to its permission.
        btn_Novo.Enabled = _incluir
        btn_Editar.Enabled = _alterar
        btn_Salvar.Enabled = False
        btn_Excluir.Enabled = False
        btn_Cancelar.Enabled = False

        ' Takes a snapshot of the record just loaded.
        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

        ' Compares with the previous snapshot only when that one holds data; a (0) array has
        ' length 1 and is skipped. The table name and item code go along with both arrays.
        If Vetor_Dados_Anterior.Length > 1 Then Grava_Vetor_Dados_Tela(Me, "TBL_TRANSFERENCIA_ALMOXARIFADO_NUMERO_SERIE", ed_CodigoItem.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
        ' The current snapshot becomes the baseline for the next browse state, for example after
        ' Alterar and Gravar.
        Vetor_Dados_Anterior = Vetor_Dados_Atual

        frm_Principal.ErrorProvider.Clear()
    End Sub

    ''' <summary>
    ''' Renumbers CD_ITEM to 1..n for the rows of this launch and transfer item, closing the gap a
    ''' delete leaves. For example, rows 1, 2, 3 with 2 deleted become 1, 2. Numbers follow the
    ''' current CD_ITEM order.
    ''' </summary>
    Private Sub AtualizarItem()

        Try

            Dim rsItens As New Recordset

            IniciarRecordSet(rsItens, String.Format("SELECT * FROM TBL_TRANSFERENCIA_ALMOXARIFADO_NUMERO_SERIE WHERE CD_MATERIAL = {0} AND CD_ITEM_TRANSFERENCIA = {1} AND CD_LANCAMENTO = {2} AND CD_EMPRESA = {3} AND CD_FILIAL = {4} ORDER BY CD_ITEM",
            ed_CodigoProduto.Text,
            ed_CodigoItem.Text,
            ed_CodigoLancamento.Text,
            Codigo_Empresa,
            Codigo_Filial))

            ' The recordset already holds the old CD_ITEM values, so each UPDATE finds its row by
            ' the old number and gives it the next count. For example, rows 1 and 3 run two
            ' updates, setting 1 to 1 and 3 to 2.
            If rsItens.RecordCount > 0 Then
                Dim _controleNumerosSeries = 1
                rsItens.MoveFirst()

                Do Until rsItens.EOF
                    _contexto.ExecutarComando(String.Format("UPDATE DBO.TBL_TRANSFERENCIA_ALMOXARIFADO_NUMERO_SERIE SET CD_ITEM = {0} WHERE CD_MATERIAL = {1} AND CD_ITEM_TRANSFERENCIA = {2} AND CD_LANCAMENTO = {3} AND CD_EMPRESA = {4} AND CD_FILIAL = {5} AND CD_ITEM = {6}",
                    _controleNumerosSeries,
                    ed_CodigoProduto.Text,
                    ed_CodigoItem.Text,
                    ed_CodigoLancamento.Text,
                    Codigo_Empresa,
                    Codigo_Filial,
                    rsItens.Fields("CD_ITEM").Value))

                    _controleNumerosSeries += 1


                    rsItens.MoveNext()
                Loop
            End If

            ' Only reached when no exception occurred; on error the handler below reports it
            ' instead.
            rsItens.Close()
            rsItens = Nothing

        Catch EX As Exception
            Trata_Erros(String.Format("{0}{1} Natureza do Evento: {2}", EX.Message, vbNewLine, MethodBase.GetCurrentMethod().Name), Name, Nothing)
        End Try

    End Sub


    Private Sub Carrega_Grid_Itens()

        Try

            IniciarMensagemStatusBar("Aguarde... Pesquisando.")

            ' Both the transfer item and the launch code are needed to select the serials, so an
            ' empty header shows no records.
            If String.IsNullOrWhiteSpace(ed_CodigoItem.Text) OrElse String.IsNullOrWhiteSpace(ed_CodigoLancamento.Text) Then
                IniciarMensagemStatusBar("Nenhum Registro Localizado.")
                Exit Sub
            End If

            Loading_Inicia(False)

            Dim inDs As New DataSet
            Dim inBs As New BindingSource

            ' Unlike AtualizarItem, this query does not filter by CD_MATERIAL, only by item,
            ' launch, company and branch.
            Set_Data_Pesquisa(String.Format("SELECT * FROM DBO.TBL_TRANSFERENCIA_ALMOXARIFADO_NUMERO_SERIE WHERE CD_ITEM_TRANSFERENCIA = {0} AND CD_LANCAMENTO = {1} AND CD_EMPRESA = {2} AND CD_FILIAL = {3}",
                                ed_CodigoItem.Text,
                                ed_CodigoLancamento.Text,
                                Codigo_Empresa,
                                Codigo_Filial),
                    inDs, "TBL_TRANSFERENCIA_ALMOXARIFADO_NUMERO_SERIE", 0)

            inBs.DataSource = inDs
            inBs.DataMember = inDs.Tables("TBL_TRANSFERENCIA_ALMOXARIFADO_NUMERO_SERIE").TableName
            dgv_Detalhamento.DataSource = inBs

            If dgv_Detalhamento.RowCount = 0 Then
                IniciarMensagemStatusBar("Nenhum Registro Localizado.")
            ElseIf _linhaAtual > 0 Then
                dgv_Detalhamento.Rows(0).Selected = False

                dgv_Detalhamento.Rows(_linhaAtual).Selected = True
            End If

            Loading_Fim(False)

            IniciarMensagemStatusBar("Pronto.")

        Catch EX As Exception
            Trata_Erros(String.Format("{0}{1} Natureza do Evento: {2}", EX.Message, vbNewLine, MethodBase.GetCurrentMethod().Name), Name, Nothing)
        End Try

    End Sub

    Private Sub Alinha_Header()

        Try

            ' Called from Shown before the grid is bound; with auto-generation off, bound data
            ' fills only the designed columns instead of adding one per table field.
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch EX As Exception
            Trata_Erros(String.Format("{0}{1} Natureza do Evento: {2}", EX.Message, vbNewLine, MethodBase.GetCurrentMethod().Name), Name, Nothing)
        End Try

    End Sub

    Private Sub Novo(Optional ByVal Comando As Byte = 0)

        Try

            IniciarMensagemStatusBar("Aguarde... Adicionando Novo Registro.")

            ' Comando 0 comes from the keyboard and Load, and is refused when New is disabled.
            ' Other values, such as 2 from Excluir, skip both the check and the save prompt.
            If Comando = 0 Then

                If Not btn_Novo.Enabled Then IniciarMensagemStatusBar("Pronto.") : Exit Sub

                ' A disabled Edit button means a record is open for entry, so the user is offered
                ' a save before it is cleared.
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then Call Gravar()
                End If
            End If

            Type_Cast(Me)
            Controla_Botoes(1)

            IniciarMensagemStatusBar("Pronto.")
        Catch EX As Exception
            Trata_Erros(String.Format("{0}{1} Natureza do Evento: {2}", EX.Message, vbNewLine, MethodBase.GetCurrentMethod().Name), Name, Nothing)
        End Try

    End Sub

    Private Sub Alterar()

        Try

            ' Edit is only possible from browse state, where CarregarBotoesLocalizarRegistro
            ' enabled the button.
            If Not btn_Editar.Enabled Then Exit Sub

            Call Controla_Botoes(3)
            If ed_Serie.Enabled Then ed_Serie.Focus()

            IniciarMensagemStatusBar("Pronto.")
        Catch EX As Exception
            Trata_Erros(String.Format("{0}{1} Natureza do Evento: {2}", EX.Message, vbNewLine, MethodBase.GetCurrentMethod().Name), Name, Nothing)
        End Try

    End Sub

    Private Sub Cancelar()

        Try

            ' With a numeric serial item number the shown record is reloaded. Otherwise the form
            ' returns to new-entry state.
            If IsNumeric(ed_IdSerie.Text) Then
                ' Localizar searches by CD_ID, so the item number on screen is turned back into
                ' that key first.
                Codigo_Pesquisado = BuscarIdSerie()
                Localizar()
            Else
                Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch EX As Exception
            Trata_Erros(String.Format("{0}{1} Natureza do Evento: {2}", EX.Message, vbNewLine, MethodBase.GetCurrentMethod().Name), Name, Nothing)
        End Try

    End Sub

    Private Sub Excluir()

        Try

            ' Delete is enabled only in edit state and only with exclusion permission.
            If Not btn_Excluir.Enabled Then Exit Sub

            IniciarMensagemStatusBar("Aguarde... Excluíndo Dados.")

            ' The delete branch requires a numeric entry warehouse code. Otherwise the user is
            ' only asked to cancel the entry and nothing is deleted.
            If IsNumeric(ed_CodigoAlmoxarifado.Text) Then

                If MsgBox(String.Format("Confirma Exclusão da Série : {0}?", ed_Serie.Text), vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

                Loading_Inicia(False)

                ' The row is identified by product, transfer item, launch and serial item number
                ' (ed_IdSerie), not by CD_ID.
                Deleta_Dados("TBL_TRANSFERENCIA_ALMOXARIFADO_NUMERO_SERIE", String.Format("CD_MATERIAL = {0} AND CD_ITEM_TRANSFERENCIA = {1} AND CD_ITEM = {2} AND CD_LANCAMENTO = {3} AND CD_EMPRESA = {4} AND CD_FILIAL = {5}",
                ed_CodigoProduto.Text,
                ed_CodigoItem.Text,
                ed_IdSerie.Text,
                ed_CodigoLancamento.Text,
                Codigo_Empresa,
                Codigo_Filial))

                ' The list loses a row, so the remembered selection moves up one; deleting the
                ' serial at index 3 reselects index 2.
                _linhaAtual -= 1

                ' Renumbers the remaining serials so their item numbers run 1..n again.
                AtualizarItem()
            Else

                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

            End If

            Call Carrega_Grid_Itens()

            ' Comando 2 returns to new-entry state without the enabled check or the save prompt.
            Call Novo(2)
            If ed_Serie.Enabled Then ed_Serie.Focus()

            IniciarMensagemStatusBar("Pronto.")
        Catch EX As Exception
            Trata_Erros(String.Format("{0}{1} Natureza do Evento: {2}", EX.Message, vbNewLine, MethodBase.GetCurrentMethod().Name), Name, Nothing)
        End Try

    End Sub

    Private Sub Gravar()

        Try

            If Not btn_Salvar.Enabled Then Exit Sub

            ' Queues a TAB so focus leaves the field being typed in.
            Call SendKeys.Send("{TAB}")

            IniciarMensagemStatusBar("Aguarde... Verificando Série.")

            ' ed_IdSerie is empty after new-entry state and numeric after Localizar, so this
            ' decides insert versus update.
            Dim _insercao As Boolean = Not IsNumeric(ed_IdSerie.Text)

            ' A blank serial only flags the field. The ErrorProvider check further down is what
            ' stops the save.
            If String.IsNullOrWhiteSpace(Trim(ed_Serie.Text)) Then
                Provider_Erro(frm_Principal.ErrorProvider, ed_Serie, "Número de Série é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Inserts are refused once the grid holds as many serials as the product quantity; for
            ' example, a quantity of 3 with 3 rows is refused and the typed serial is cleared.
            If _insercao AndAlso Me.dgv_Detalhamento.RowCount >= ed_QuantidadeProduto.Text AndAlso Not IsNumeric(ed_IdSerie.Text) Then

                MsgBox(String.Format("QUANTIDADE DE SÉRIE ULTRAPASSOU A QUANTIDADE DE PRODUTOS!{0}{1}QUANTIDADE DE SÉRIES PERMITIDAS: {2}", vbNewLine, vbNewLine, ed_QuantidadeProduto.Text), MsgBoxStyle.Exclamation, My.Application.Info.Title)

                ed_Serie.Text = String.Empty

                Exit Sub
            End If

            ' Duplicates are checked across the whole launch, not only this item. Single quotes
            ' are doubled so the serial can sit inside the SQL string literal.
            If _insercao AndAlso Busca_Count("TBL_TRANSFERENCIA_ALMOXARIFADO_NUMERO_SERIE AS SERIE", String.Format("SERIE.DS_NR_SERIE = '{0}' AND SERIE.CD_LANCAMENTO = {1}", ed_Serie.Text.Replace("'", "''"), ed_CodigoLancamento.Text)) > 0 Then
                MsgBox(String.Format("Nº SÉRIE INFORMADA JÁ INFORMADA NESTE LANÇAMENTO!"), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            IniciarMensagemStatusBar("Aguarde... Validando Campos Obrigatórios.")

            ' Also catches the blank serial flagged above, and moves focus to the first field in
            ' error.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If


            IniciarMensagemStatusBar("Aguarde... Verificando Série.")

            Loading_Inicia(False)

            If _insercao Then
                ' The new item number comes from Busca_MaxItem over this launch and transfer item.
                ' It is written to ed_IdSerie so BuscarIdSerie can find the inserted row
                ' afterwards.
                ed_IdSerie.Text = Busca_MaxItem("CD_ITEM", "TBL_TRANSFERENCIA_ALMOXARIFADO_NUMERO_SERIE", String.Format("CD_LANCAMENTO = {0} AND CD_ITEM_TRANSFERENCIA = {1}", ed_CodigoLancamento.Text, ed_CodigoItem.Text))

                Dim serie = New Mivorio.Empresarial.BD.Tabelas.Estoque.Transferencia.TransferenciaAlmoxarifadoNumeroSerie() With {
                .CodigoLancamento = ed_CodigoLancamento.Text
                }

                serie.CodigoUsuario = Codigo_Usuario
                serie.CodigoUsuarioAtualizou = Codigo_Usuario

                serie.CodigoItemTransferencia = ed_CodigoItem.Text
                serie.CodigoItem = ed_IdSerie.Text
                serie.CodigoMaterial = ed_CodigoProduto.Text
                serie.DescricaoObs = txtObservacao.Text
                serie.DescricaoNumeroSerie = ed_Serie.Text
                serie.CodigoAlmoxarifadoEntrada = ed_CodigoAlmoxarifado.Text
                serie.CodigoEmpresa = Codigo_Empresa
                serie.CodigoFilial = Codigo_Filial
                serie.DataCadastro = Busca_DataHora_Servidor(4)
                serie.DataAtualizacao = Busca_DataHora_Servidor(4)

                Call _contexto.Inserir(serie)
            Else
                ' Updates change only the observation, the updating user and the update date; the
                ' serial text itself is not written. First throws when no row matches, and the
                ' handler reports it.
                Dim serie = _contexto.BuscarTodosRegistros(Of TransferenciaAlmoxarifadoNumeroSerie)(Function(x As TransferenciaAlmoxarifadoNumeroSerie) x.CodigoLancamento = ed_CodigoLancamento.Text AndAlso
                x.CodigoItemTransferencia = ed_CodigoItem.Text AndAlso
                x.CodigoItem = ed_IdSerie.Text AndAlso
                x.CodigoEmpresa = Codigo_Empresa AndAlso
                x.CodigoFilial = Codigo_Filial).First()

                serie.CodigoUsuarioAtualizou = Codigo_Usuario

                serie.DescricaoObs = txtObservacao.Text
                serie.DataAtualizacao = Busca_DataHora_Servidor(4)
                _contexto.Atualizar(serie)
            End If
            IniciarMensagemStatusBar("Gravação Concluída com Sucesso.")

            ' Reloading by CD_ID puts the form in browse state and takes the snapshot used for
            ' comparison.
            Codigo_Pesquisado = BuscarIdSerie()
            Localizar()

            Carrega_Grid_Itens()
            ' When the global X_Novo_Registro_Item flag is set, a new entry starts right after
            ' each save.
            If X_Novo_Registro_Item Then SendKeys.Send(String.Format("{{{0}}}", Busca_Descricao_Tecla(Cd_Novo)))

            IniciarMensagemStatusBar("Pronto.")
        Catch EX As Exception
            Trata_Erros(String.Format("{0}{1} Natureza do Evento: {2}", EX.Message, vbNewLine, MethodBase.GetCurrentMethod().Name), Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The CD_ID of the serial shown (its item number in ed_IdSerie), which Localizar looks up.
    ''' </summary>
    Private Function BuscarIdSerie() As Integer

        Dim rsId As Recordset = Nothing
        ' Returns 0 when no row matches, and Localizar then does nothing.
        BuscarIdSerie = 0

        Try
            ' CLng throws on non-numeric text. With no Catch here the exception reaches the
            ' caller's handler, while Finally still closes the recordset.
            rsId = Executar_Consulta("SELECT CD_ID FROM TBL_TRANSFERENCIA_ALMOXARIFADO_NUMERO_SERIE WHERE CD_MATERIAL = ? AND CD_ITEM_TRANSFERENCIA = ? AND CD_ITEM = ? AND CD_LANCAMENTO = ? AND CD_EMPRESA = ? AND CD_FILIAL = ?",
            CLng(ed_CodigoProduto.Text),
            CLng(ed_CodigoItem.Text),
            CLng(ed_IdSerie.Text),
            CLng(ed_CodigoLancamento.Text),
            Codigo_Empresa,
            Codigo_Filial)

            If Not rsId.EOF Then BuscarIdSerie = Convert.ToInt32(rsId.Fields("CD_ID").Value)
        Finally
            Fechar_Recordset(rsId)
        End Try

    End Function

    Private Sub Localizar()

        Dim rs As ADODB.Recordset = Nothing

        Try

            ' Zero means no record was chosen, so the form is left as it is.
            If Codigo_Pesquisado = 0 Then Exit Sub

            IniciarMensagemStatusBar("Aguarde... Buscando Registro.")

            Loading_Inicia(False)

            rs = New ADODB.Recordset

            ' Besides CD_ID the query also matches the product and entry warehouse on screen, so
            ' the header must already be filled for the record to be found.
            Call IniciarRecordSet(rs, String.Format("SELECT * FROM TBL_TRANSFERENCIA_ALMOXARIFADO_NUMERO_SERIE WHERE CD_ID = {0} AND CD_MATERIAL = {1} AND CD_ALMOXARIFADO_ENTRADA = {2} AND CD_EMPRESA = {3} AND CD_FILIAL = {4}",
                                           Codigo_Pesquisado,
                                           ed_CodigoProduto.Text,
                                           ed_CodigoAlmoxarifado.Text,
                                           Codigo_Empresa,
                                           Codigo_Filial))

            ' Reset at once so a later Shown or Cancelar cannot reload the same record by
            ' accident.
            Codigo_Pesquisado = 0

            ' When nothing is found, the form still moves to browse state with whatever fields it
            ' holds.
            If rs.RecordCount <= 0 Then
                Call Controla_Botoes(4)

                Loading_Fim(False)

                rs.Close()

                Exit Sub
            End If

            ' Each field is copied only when it holds a valid value, so a null column leaves the
            ' previous text in place.
            If IsNumeric(rs.Fields("CD_ITEM").Value) Then ed_IdSerie.Text = rs.Fields("CD_ITEM").Value
            If Not IsDBNull(rs.Fields("DS_NR_SERIE").Value) Then ed_Serie.Text = rs.Fields("DS_NR_SERIE").Value
            If Not IsDBNull(rs.Fields("DS_OBS").Value) Then txtObservacao.Text = rs.Fields("DS_OBS").Value
            If IsDate(rs.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = rs.Fields("DT_CADASTRO").Value
            If IsDate(rs.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = rs.Fields("DT_ATUALIZACAO").Value

            IniciarMensagemStatusBar("Aguarde... Atualizando Relacionamentos.")
            ' The user names come from the user table by the codes stored on the record; First
            ' throws when a code has no user.
            lbl_Usuario.Text = _contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.GerenciadorEmpresa.Usuario)(Function(x) x.Codigo = Convert.ToInt32(rs.Fields("CD_USUARIO").Value)).First().NomeUsuario
            lbl_UsuarioAt.Text = _contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.GerenciadorEmpresa.Usuario)(Function(x) x.Codigo = Convert.ToInt32(rs.Fields("CD_USUARIOAT").Value)).First().NomeUsuario

            Call CarregarCabecalho()
            Call Carrega_Grid_Itens()
            Call Controla_Botoes(4)

            IniciarMensagemStatusBar("Pronto.")
        Catch EX As Exception
            Trata_Erros(String.Format("{0}{1} Natureza do Evento: {2}", EX.Message, vbNewLine, MethodBase.GetCurrentMethod().Name), Name, Nothing)
        Finally
            Fechar_Recordset(rs)
        End Try

    End Sub

    Private Sub PesquisarNumeroSerie()

        Try

            ' frm_Nome is a shared global, set to this form's name before the lookup dialog opens.
            frm_Nome = Name

            ' Both result globals are cleared first, so after the dialog a nonzero code or
            ' non-empty text means a serial was picked.
            Codigo_Pesquisado = 0
            CodigoPesquisado = ""

            Dim parametroPesquisa = New ParametrosPesquisa() With {
                .tituloFormulario = "Pesquisa de Número de Série"
            }
            parametroPesquisa.AdicionarColunaGrid("Número Série", "NR_SERIE", False, 250, True, True, DataGridViewContentAlignment.NotSet)
            parametroPesquisa.AdicionarColunaGrid("Filial", "CD_FILIAL", False, 100, True, False, DataGridViewContentAlignment.NotSet)
            parametroPesquisa.AdicionarColunaGrid("Cód. Material", "CD_MATERIAL", False, 100, True, False, DataGridViewContentAlignment.NotSet)
            parametroPesquisa.AdicionarColunaGrid("Material", "DS_MATERIAL", True, 100, True, False, DataGridViewContentAlignment.NotSet)
            parametroPesquisa.AdicionarColunaGrid("Unidade", "DS_UNIDADE", False, 100, True, False, DataGridViewContentAlignment.NotSet)
            parametroPesquisa.tabelaPesquisa = "TBL_MATERIAIS_KARDEX_ARMAMENTO_SERIE"
            ' Stock is searched in the outgoing warehouse of the transfer, not the entry warehouse
            ' shown in this form's header.
            Dim almoxarifado As String = frm_Materiais_Almoxarifado_Transferencias.txt_Almoxarifado_Saida.Text
            parametroPesquisa.sqlPesquisa = ObterQueryEstoqueNumeroSerieArmamento(ed_CodigoProduto.Text, almoxarifado, Codigo_Empresa, Codigo_Filial, Nothing)

            Dim telaPesquisa = New frmPesquisaPadraoPraticagem(parametroPesquisa, 0)

            telaPesquisa.ShowDialog()

            ' A numeric code from the dialog takes precedence over the text result.
            Dim valorPesquisado As Object = If(Codigo_Pesquisado > 0, CObj(Codigo_Pesquisado), CodigoPesquisado)

            If IsNumeric(valorPesquisado) OrElse valorPesquisado <> "" Then
                ed_Serie.Text = valorPesquisado
            End If

        Catch EX As Exception
            Trata_Erros($"{EX.Message}{vbNewLine} Natureza do Evento: {MethodBase.GetCurrentMethod().Name}", Name, Nothing)
        End Try

    End Sub

    Private Function ObterQueryEstoqueNumeroSerieArmamento(ByVal codigoMaterial As Integer, ByVal codigoAlmoxarifado As Integer, ByVal codigoEmpresa As Integer, ByVal codigoFilial As Integer, Optional ByVal numeroSerie As String = Nothing)
        Dim sql As StringBuilder = New StringBuilder()
        Dim complementoSql As String = String.Empty
        ' Optional filter on one serial, with single quotes doubled for the SQL literal.
        If Not String.IsNullOrEmpty(numeroSerie) Then complementoSql &= $" AND NR_SERIE = '{numeroSerie.Replace("'", "''")}'"

        ' The integer is converted to text, so the whitespace test always passes and only the
        ' positive check counts. A warehouse of 0 searches every warehouse.
        If Not String.IsNullOrWhiteSpace(codigoAlmoxarifado) AndAlso codigoAlmoxarifado > 0 Then complementoSql &= $" AND KARDEX.CD_ALMOXARIFADO = {codigoAlmoxarifado}"

        sql.AppendLine("SELECT KARDEX.NR_SERIE, KARDEX.CD_FILIAL, KARDEX.CD_MATERIAL, MATERIAL.DS_MATERIAL, UNIDADE.DS_UNIDADE")

        sql.AppendLine("FROM TBL_MATERIAIS_KARDEX_ARMAMENTO_SERIE AS KARDEX")

        sql.AppendLine("INNER JOIN TBL_MATERIAIS AS MATERIAL ON KARDEX.CD_MATERIAL = MATERIAL.CD_MATERIAL")

        sql.AppendLine("INNER JOIN TBL_MATERIAIS_UNIDADE AS UNIDADE ON MATERIAL.CD_UNIDADE = UNIDADE.CD_UNIDADE")

        ' Company, branch and material always filter; the optional conditions follow, each
        ' starting with AND.
        sql.AppendLine($"WHERE KARDEX.CD_FILIAL = {codigoFilial} AND KARDEX.CD_EMPRESA = {codigoEmpresa} AND KARDEX.CD_MATERIAL = {codigoMaterial} {complementoSql}")

        sql.AppendLine("GROUP BY KARDEX.NR_SERIE, KARDEX.CD_FILIAL, KARDEX.CD_MATERIAL, MATERIAL.DS_MATERIAL, UNIDADE.DS_UNIDADE")

        ' Keeps only serials with a positive balance; a serial with one entry and one exit sums to
        ' 0 and is left out.
        sql.AppendLine("HAVING SUM(NR_ENTRADA - NR_SAIDA) > 0")

        Return sql.ToString()
    End Function

    Private Sub txtObservacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txtObservacao.KeyDown

        Try

            ' Enter asks for confirmation with No as the default button before saving.
            If e.KeyCode = Keys.Enter Then
                If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbYes Then Call Gravar()
            End If

        Catch EX As Exception
            Trata_Erros(String.Format("{0}{1} Natureza do Evento: {2}", EX.Message, vbNewLine, MethodBase.GetCurrentMethod().Name), Name, Nothing)
        End Try

    End Sub

End Class
