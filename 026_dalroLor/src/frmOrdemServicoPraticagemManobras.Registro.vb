' Moves one maneuver at a time through the states NOVO, EDITANDO, EXCLUINDO and NORMAL kept in
' estado, and ControlarBotoes sets which buttons and fields are live in each state. Localizar
' reads a maneuver by order and item, fills the panel and the ship labels, and ends in the located
' state. Gravar validates, recalculates the total, numbers a new item and saves. It then calls
' Localizar and PesquisarDadosGrid so the screen and the grid show the stored row. Novo, Cancelar
' and Excluir go back to an empty entry or to the saved row. The ship labels filled by
' BuscaValoresDependentesNavio are the filters of the price-table lookup that fills the unit
' price.
Imports System.Reflection

''' <summary>
''' The entry methods of the maneuvers of one service order (TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS),
''' written like the pilot, trainee and tug screens of the same maneuver: the fields are filled
''' and saved by their tags, an order that is already invoiced is only shown, and the grid and
''' totals list every maneuver of the order.
''' </summary>
Partial Public Class frmOrdemServicoPraticagemManobras
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Used as the table name in the maneuver queries, the save, the delete, the table info and the
    ''' change history of this screen.
    ''' </summary>
    Private Const TABELA_MANOBRAS As String = "TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS"

    ''' <summary>
    ''' Only unshifted keys are handled. Cd_Novo calls Novo(True), so an entry in progress is
    ''' offered for saving first, while the other keys go straight to their action.
    ''' </summary>
    Private Sub ExecutarAcaoTeclaAtalho(ByVal KeyCode As Keys, ByVal Shift As Boolean)
        If Shift = False Then
            Select Case KeyCode
                Case Cd_Cancelar
                    Me.Cancelar()
                Case Cd_Editar
                    Me.Alterar()
                Case Cd_Excluir
                    Me.Excluir()
                Case Cd_InfoTab
                    Informacao_Tabelas(Me, TABELA_MANOBRAS)
                Case Cd_Novo
                    Me.Novo(True)
                Case Cd_Sair
                    Me.Close()
                Case Cd_Salvar
                    Me.Gravar()
                Case Keys.F5
                    Me.ChamarPesquisasSecundariosDigitacao()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Loads maneuver codigoItem of the order in txtLancamento. Both keys go through Val and CLng,
    ''' so a blank or non-numeric text becomes 0 and matches no row.
    ''' </summary>
    Private Sub Localizar(ByVal codigoItem As String)

        ' The inner join on TBL_MATERIAIS means a maneuver whose material row is missing is not
        ' found and falls through to Novo. The other descriptions come from left joins and are
        ' null when absent.
        Dim rs As ADODB.Recordset = Executar_Consulta("SELECT " & TABELA_MANOBRAS & ".*, DS_MATERIAL, DS_UNIDADE, DS_PRATICAGEM_NAVIO, DS_TABELA_PRECO, DS_PRATICAGEM_ARMADOR, DS_PRATICAGEM_BERCO " &
                                                      "FROM " & TABELA_MANOBRAS & " " &
                                                      "JOIN TBL_MATERIAIS ON TBL_MATERIAIS.CD_MATERIAL = " & TABELA_MANOBRAS & ".CD_MATERIAL " &
                                                      "LEFT JOIN TBL_MATERIAIS_UNIDADE ON TBL_MATERIAIS_UNIDADE.CD_UNIDADE = TBL_MATERIAIS.CD_UNIDADE " &
                                                      "LEFT JOIN TBL_PRATICAGEM_NAVIO ON TBL_PRATICAGEM_NAVIO.CD_PRATICAGEM_NAVIO = " & TABELA_MANOBRAS & ".CD_PRATICAGEM_NAVIO " &
                                                      "LEFT JOIN TBL_TABELA_PRECOS ON TBL_TABELA_PRECOS.CD_TABELA_PRECO = " & TABELA_MANOBRAS & ".CD_TABELA_PRECO " &
                                                      "LEFT JOIN TBL_PRATICAGEM_ARMADOR ON TBL_PRATICAGEM_ARMADOR.CD_PRATICAGEM_ARMADOR = " & TABELA_MANOBRAS & ".CD_PRATICAGEM_ARMADOR " &
                                                      "LEFT JOIN TBL_PRATICAGEM_BERCO ON TBL_PRATICAGEM_BERCO.CD_PRATICAGEM_BERCO = " & TABELA_MANOBRAS & ".CD_PRATICAGEM_BERCO " &
                                                      "WHERE " & TABELA_MANOBRAS & ".CD_ORDEM = ? AND " & TABELA_MANOBRAS & ".CD_ITEM = ?",
                                                      CLng(Val(txtLancamento.Text)), CLng(Val(codigoItem)))

        ' With no row, Novo(False) starts the new entry directly, without the save prompt.
        If rs.EOF Then
            ' A maneuver that is no longer there leaves the screen on a new entry.
            rs.Close()
            Me.Novo(False)
            Exit Sub
        End If

        ' The column names of the recordset are collected and passed with it, so the tag filling
        ' knows which columns this query returned.
        Dim campos As New ArrayList
        For Each campo As ADODB.Field In rs.Fields
            campos.Add(campo.Name)
        Next
        InicializaCamposPorTag(Me.pnlItens.Controls)
        TratarListaControlesPesquisaOuGravacao(Me.pnlItens.Controls, rs, campos, False, "")
        ' codigoIdAtual keeps the row's CD_ID for the change history written in ControlarBotoes. A
        ' non-numeric CD_ID gives 0, which skips that write.
        codigoIdAtual = If(IsNumeric(rs.Fields("CD_ID").Value), CInt(rs.Fields("CD_ID").Value), 0)
        rs.Close()

        ' The ship's type, flag, LOA and GRT come from the ship, not from the maneuver row.
        BuscaValoresDependentesNavio()

        ' LOCALIZAR_REGISTRO locks the panel, enables Edit and New unless the order is invoiced,
        ' and takes the history snapshot of the values just loaded.
        estado = "NORMAL"
        Me.ControlarBotoes(LOCALIZAR_REGISTRO)

        ' Focus moves to the menu bar only when this form is the active MDI child, so focus is not
        ' taken while another child window is in front.
        If frm_Principal.ActiveMdiChild Is Me Then bar_Menu.Focus()
    End Sub

    ''' <summary>
    ''' Returns True only when the row was saved. On success the screen is reloaded from the
    ''' database, and the grid and totals are counted again.
    ''' </summary>
    Private Function Gravar() As Boolean

        ' Save is disabled while a maneuver is only being viewed, so Enter in the observations,
        ' the shortcut keys and the closing prompt do nothing then.
        If Not btnSalvar.Enabled Then Return False

        ' An invoiced order is refused here as well, apart from the state of the buttons.
        If ordemFaturada Then Return False

        If Not ValidarDadosInformados() Then Return False

        ' The total is recalculated before saving so the stored total matches the quantity and
        ' unit price on screen. For example, 2 × 150.00 gives 300.00.
        CalculaTotal()

        ' A new maneuver gets the highest item of the order plus one; the first one is 1.
        If txtItem.Text = "" Then
            ' ISNULL covers an order with no maneuvers: MAX gives NULL, so the first item is 0 + 1
            ' = 1. With items 1, 2 and 5 already saved, the next item is 6.
            Dim rs As ADODB.Recordset = Executar_Consulta("SELECT ISNULL(MAX(CD_ITEM), 0) + 1 AS CD_ITEM FROM " & TABELA_MANOBRAS & " WHERE CD_ORDEM = ?", CLng(Val(txtLancamento.Text)))
            txtItem.Text = rs.Fields("CD_ITEM").Value
            rs.Close()
        End If

        ' The filter names the row by order and item. txtItem is always filled by this point, so a
        ' new maneuver and an edited one go through the same call.
        If FuncoesPraticagem.GravarDadosPorTagFiltro(Me.Controls, TABELA_MANOBRAS, $"CD_ORDEM = {CLng(Val(txtLancamento.Text))} and CD_ITEM = {CLng(Val(txtItem.Text))}", "") Then
            Me.estado = "NORMAL"
            ' Reloading by item puts the stored values back on screen and runs the located state,
            ' including the history snapshot.
            Me.Localizar(txtItem.Text)
            Call PesquisarDadosGrid()
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Marks each missing or invalid field on the main form's ErrorProvider, then checks the whole
    ''' form with Verifica_ErrorProvider. Marks set elsewhere on this form, such as the one
    ''' BuscarValoresDependentesTabelaPreco puts on txtTabelaPreco, are checked too.
    ''' </summary>
    Private Function ValidarDadosInformados() As Boolean

        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        ' DoEvents lets the status text paint before the checks run.
        Application.DoEvents()

        If Not IsNumeric(txtServico.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txtServico, "É obrigatório informar o serviço", ErrorIconAlignment.MiddleLeft)
        If Not IsNumeric(txtNavio.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txtNavio, "É necessário informar o navio", ErrorIconAlignment.MiddleLeft)
        ' The quantity must be a number above zero, so 0 or -1 is marked. OrElse keeps CDbl from
        ' running on non-numeric text.
        If Not IsNumeric(txtQuantidade.Text) OrElse CDbl(txtQuantidade.Text) <= 0 Then Provider_Erro(frm_Principal.ErrorProvider, txtQuantidade, "É necessário informar a quantidade do serviço.", ErrorIconAlignment.MiddleLeft)

        frm_Principal.st_Status.Text = "Pronto."

        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Edit needs btnEditar, which only LOCALIZAR_REGISTRO enables and only when the order is not
    ''' invoiced. So only a located maneuver can be changed.
    ''' </summary>
    Private Sub Alterar()
        If btnEditar.Enabled AndAlso Not ordemFaturada Then
            estado = "EDITANDO"
            Me.ControlarBotoes(ALTERAR_REGISTRO)
            txtNavio.Focus()
        End If
    End Sub

    ''' <summary>
    ''' A numeric txtItem means a stored maneuver: that order and item are deleted after
    ''' confirmation. The screen then goes to a new entry and the grid and totals are counted again.
    ''' </summary>
    Private Sub Excluir()
        Dim Resultado As Integer

        If btnExcluir.Enabled AndAlso IsNumeric(txtItem.Text) Then
            estado = "EXCLUINDO"

            ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
            Resultado = MsgBox(String.Format("Confirma Exclusão do item {0}?", txtItem.Text), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title)
            If Resultado = MsgBoxResult.No Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            Try
                ' A failed delete is reported through Trata_Erros. The screen still moves to a new
                ' entry and the grid is read again.
                Call Deleta_Dados(TABELA_MANOBRAS, String.Format("CD_ORDEM = {0} and CD_ITEM = {1}", CLng(Val(txtLancamento.Text)), CLng(Val(txtItem.Text))))
            Catch exc As Exception
                Call Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
            End Try

            Call Novo(False)
            Call PesquisarDadosGrid()
        ElseIf btnExcluir.Enabled Then
            ' Delete also drops the entry in progress after confirmation, without touching the
            ' database.
            Resultado = MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title)
            If Resultado = MsgBoxResult.No Then Exit Sub

            Call Novo(False)
        End If
    End Sub

    ''' <summary>
    ''' validarRegistro is True only from the shortcut key, which needs btnNovo enabled and may
    ''' offer to save the entry in progress. Localizar and Excluir pass False to start the new entry
    ''' directly.
    ''' </summary>
    Private Sub Novo(ByVal validarRegistro As Boolean)

        ' Nothing can be added to an invoiced order, so the screen is left as it is.
        If ordemFaturada Then Exit Sub

        frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
        Application.DoEvents()

        If validarRegistro Then
            If Not btnNovo.Enabled Then Exit Sub

            ' The save prompt appears only while adding and after a service was typed.
            If Not btnEditar.Enabled AndAlso btnSalvar.Enabled AndAlso txtServico.Text <> "" Then
                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Call Gravar()
                End If
            End If
        End If

        estado = "NOVO"

        ' ADICIONAR_REGISTRO empties the ship labels and txtItem, puts 1 in the quantity and
        ' unlocks the fields.
        Call ControlarBotoes(ADICIONAR_REGISTRO)

        If txtNavio.CanFocus Then txtNavio.Focus()

        ' Reset so the history is not opened against the maneuver shown before.
        codigoIdAtual = 0

        frm_Principal.st_Status.Text = "Pronto."
    End Sub

    Private Sub Cancelar()
        ' A numeric item is a saved maneuver, so cancelling reloads it; otherwise the entry starts
        ' over.
        If IsNumeric(txtItem.Text) Then
            Localizar(txtItem.Text)
        Else
            estado = "NOVO"
            ControlarBotoes(ADICIONAR_REGISTRO)
        End If
    End Sub

    ''' <summary>
    ''' Sets buttons and field state for ADICIONAR_REGISTRO, ALTERAR_REGISTRO or LOCALIZAR_REGISTRO;
    ''' any other value only changes the status text. An error is reported, and the buttons stay as
    ''' far as the steps got.
    ''' </summary>
    Private Sub ControlarBotoes(ByVal Comando As Byte)

        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            Select Case Comando
                Case ADICIONAR_REGISTRO
                    btnCancelar.Enabled = True
                    btnEditar.Enabled = False
                    ' While adding, Delete stays enabled so it can discard the unsaved entry
                    ' through the second branch of Excluir.
                    btnExcluir.Enabled = True
                    btnNovo.Enabled = False
                    btnSalvar.Enabled = True
                    InicializaCamposPorTag(Me.pnlItens.Controls)
                    LimparLabelsNavio()
                    AtivaCamposEdicao()
                    txtItem.Text = ""
                    ' A new maneuver starts with quantity 1, so a unit price from the price table
                    ' already gives a total.
                    txtQuantidade.Text = "1"
                    frm_Principal.ErrorProvider.Clear()
                    Call Loading_Fim()
                Case ALTERAR_REGISTRO
                    btnCancelar.Enabled = True
                    btnEditar.Enabled = False
                    btnExcluir.Enabled = True
                    btnNovo.Enabled = False
                    btnSalvar.Enabled = True
                    SetarFocoBarMenu(Me, bar_Menu)
                    AtivaCamposEdicao()
                Case LOCALIZAR_REGISTRO
                    ' False locks the panel fields for viewing; AtivaCamposEdicao calls the same
                    ' method with True.
                    DesabilitarControles(Me.pnlItens.Controls, False)
                    btnCancelar.Enabled = False
                    ' An invoiced order is only shown: nothing can be added, changed or removed.
                    btnEditar.Enabled = Not ordemFaturada
                    btnExcluir.Enabled = False
                    btnNovo.Enabled = Not ordemFaturada
                    btnSalvar.Enabled = False
                    SetarFocoBarMenu(Me, bar_Menu)
                    frm_Principal.ErrorProvider.Clear()
                    ' Change history: the screen values are compared with the ones of the last
                    ' maneuver shown, and written only once a first snapshot exists.
                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                    ' codigoIdAtual is 0 after Novo and for rows without a numeric CD_ID, so no
                    ' history is written for those. The snapshot is still kept below as the next
                    ' comparison base.
                    If Vetor_Dados_Anterior.Length > 1 AndAlso codigoIdAtual <> 0 Then
                        Grava_Vetor_Dados_Tela(Me, TABELA_MANOBRAS, codigoIdAtual, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If
                    Vetor_Dados_Anterior = Vetor_Dados_Atual
            End Select

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub AtivaCamposEdicao()
        DesabilitarControles(Me.pnlItens.Controls, True)
        ' The item number comes only from Gravar or from a located maneuver, and the total is
        ' calculated.
        txtItem.Enabled = False
        txtValorTotal.Enabled = False
    End Sub

    ''' <summary>
    ''' A State of 1 is the ADO open state, so only an open recordset is closed before the reference
    ''' is dropped.
    ''' </summary>
    Private Sub LiberarRecursos()
        If _tbPermissoes IsNot Nothing AndAlso _tbPermissoes.State = 1 Then _tbPermissoes.Close()

        _tbPermissoes = Nothing

        Libera_Form(Me)
    End Sub

    ''' <summary>
    ''' Lists every maneuver of the order by item and returns True when there is at least one. On an
    ''' error it reports and returns False.
    ''' </summary>
    Private Function PesquisarDadosGrid() As Boolean

        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            Dim rs As ADODB.Recordset = Executar_Consulta("SELECT CD_ITEM, " & TABELA_MANOBRAS & ".CD_MATERIAL, DS_MATERIAL, NR_QUANTIDADE, VL_UNITARIO, VL_DESCONTO, VL_TOTAL, " &
                                                          "ISNULL(VL_TOTAL, 0) - ISNULL(VL_DESCONTO, 0) AS VL_LIQUIDO " &
                                                          "FROM " & TABELA_MANOBRAS & " " &
                                                          "JOIN TBL_MATERIAIS ON TBL_MATERIAIS.CD_MATERIAL = " & TABELA_MANOBRAS & ".CD_MATERIAL " &
                                                          "WHERE CD_ORDEM = ? ORDER BY CD_ITEM", CLng(Val(txtLancamento.Text)))
            Dim tabela As DataTable = Tabela_Recordset(rs)
            rs.Close()

            Dim bind As New BindingSource() With {.DataSource = tabela}
            Ordenar_Dados_Configuracao_Usuario(bind)
            dgvDetalhamento.DataSource = bind

            Dim totalServicos As Double = 0
            Dim totalDescontos As Double = 0
            ' The sums are taken from the DataTable, not from the grid, so the user's ordering
            ' does not change them, and null values fail IsNumeric and add nothing. For example,
            ' totals 300 and 200 with a discount of 50 on the first give 500.00, 50.00 and a net
            ' of 450.00.
            For Each linhaGrid As DataRow In tabela.Rows
                If IsNumeric(linhaGrid("VL_TOTAL")) Then totalServicos += CDbl(linhaGrid("VL_TOTAL"))
                If IsNumeric(linhaGrid("VL_DESCONTO")) Then totalDescontos += CDbl(linhaGrid("VL_DESCONTO"))
            Next

            txtQuantidadeItens.Text = tabela.Rows.Count
            txtTotalServicos.Text = Format(totalServicos, "#,##0.00")
            txtTotalDescontos.Text = Format(totalDescontos, "#,##0.00")
            txtValorTotalLiquido.Text = Format(totalServicos - totalDescontos, "#,##0.00")

            frm_Principal.st_Status.Text = "Pronto."

            Return tabela.Rows.Count > 0

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
            Return False
        End Try
    End Function

    ''' <summary>Clears what the screen shows of the ship: its name, type, flag, LOA and GRT.</summary>
    Private Sub LimparLabelsNavio()
        lblNavio.Text = ""
        lblTipoNavio.Text = ""
        lblBandeira.Text = ""
        lblLOA.Text = ""
        lblGRT.Text = ""
        lblCodigoTipoNavio.Text = ""
        lblCodigoBandeira.Text = ""
    End Sub

    ''' <summary>
    ''' Shows the type, flag, LOA and GRT of the ship in txtNavio. lblCodigoBandeira takes the flag's
    ''' X_TIPO_BANDEIRA (national or international), the value the price tables are filtered by.
    ''' </summary>
    Private Sub BuscaValoresDependentesNavio()

        ' A blank, non-numeric or unknown ship leaves every label empty.
        ' BuscarValoresDependentesTabelaPreco then refuses to look up a price.
        If Not IsNumeric(txtNavio.Text) Then
            LimparLabelsNavio()
            Exit Sub
        End If

        Dim rs As ADODB.Recordset = Executar_Consulta("SELECT DS_PRATICAGEM_NAVIO, TBL_PRATICAGEM_NAVIO.CD_PRATICAGEM_TIPO_NAVIO, DS_PRATICAGEM_TIPO_NAVIO, DS_PRATICAGEM_BANDEIRA, X_TIPO_BANDEIRA, VL_LOA, VL_GRT " &
                                                      "FROM TBL_PRATICAGEM_NAVIO " &
                                                      "LEFT JOIN TBL_PRATICAGEM_TIPO_NAVIO ON TBL_PRATICAGEM_TIPO_NAVIO.CD_PRATICAGEM_TIPO_NAVIO = TBL_PRATICAGEM_NAVIO.CD_PRATICAGEM_TIPO_NAVIO " &
                                                      "LEFT JOIN TBL_PRATICAGEM_BANDEIRA ON TBL_PRATICAGEM_BANDEIRA.CD_PRATICAGEM_BANDEIRA = TBL_PRATICAGEM_NAVIO.CD_PRATICAGEM_BANDEIRA " &
                                                      "WHERE TBL_PRATICAGEM_NAVIO.CD_PRATICAGEM_NAVIO = ?", CLng(Val(txtNavio.Text)))

        If rs.EOF Then
            rs.Close()
            LimparLabelsNavio()
            Exit Sub
        End If

        lblNavio.Text = Texto_Campo(rs, "DS_PRATICAGEM_NAVIO")
        ' The type code, not its description, is the value the price query filters on.
        lblCodigoTipoNavio.Text = Texto_Campo(rs, "CD_PRATICAGEM_TIPO_NAVIO")
        lblTipoNavio.Text = Texto_Campo(rs, "DS_PRATICAGEM_TIPO_NAVIO")
        lblBandeira.Text = Texto_Campo(rs, "DS_PRATICAGEM_BANDEIRA")
        ' Only empty, "0" and "False" give 0; any other text, such as "True" or "1", gives 1. That
        ' value is passed as X_TIPO_BANDEIRA to the price query.
        lblCodigoBandeira.Text = If(Texto_Campo(rs, "X_TIPO_BANDEIRA") = "" OrElse Texto_Campo(rs, "X_TIPO_BANDEIRA") = "0" OrElse Texto_Campo(rs, "X_TIPO_BANDEIRA") = "False", "0", "1")
        lblLOA.Text = Texto_Campo(rs, "VL_LOA")
        lblGRT.Text = Texto_Campo(rs, "VL_GRT")
        rs.Close()
    End Sub

    ''' <summary>
    ''' Takes the name and value of the price table for the service and the ship in the screen: the
    ''' table must have the service for the ship's type and flag, with the ship's GRT in its range.
    ''' </summary>
    Private Sub BuscarValoresDependentesTabelaPreco(ByVal codigoTabela As String)

        ' A non-numeric code clears the table fields and leaves the unit price as it was.
        If Not IsNumeric(codigoTabela) Then
            txtTabelaPreco.Text = ""
            lblTabelaPreco.Text = ""
            Exit Sub
        End If

        ' The ship labels must already hold a type and a GRT. A ship without them stops here just
        ' as a missing ship or service does.
        If Not IsNumeric(txtServico.Text) OrElse Not IsNumeric(lblCodigoTipoNavio.Text) OrElse Not IsNumeric(lblGRT.Text) Then
            MsgBox("É necessário informar o navio e serviço para então informa a tabela de preço", MsgBoxStyle.Exclamation)
            txtTabelaPreco.Text = ""
            lblTabelaPreco.Text = ""
            Exit Sub
        End If

        ' The ship's GRT must fall inside a row's range, with both ends included: GRT 5000 matches
        ' a row of 0–5000 and a row of 5000–10000. When several rows match, the first one returned
        ' is used.
        Dim rs As ADODB.Recordset = Executar_Consulta("SELECT DS_TABELA_PRECO, VL_VALOR " &
                                                      "FROM TBL_TABELA_PRECOS " &
                                                      "JOIN TBL_TABELA_PRECOS_PRATICAGEM_MANOBRAS ON TBL_TABELA_PRECOS.CD_TABELA_PRECO = TBL_TABELA_PRECOS_PRATICAGEM_MANOBRAS.CD_TABELA_PRECO " &
                                                      "WHERE TBL_TABELA_PRECOS.CD_TABELA_PRECO = ? AND CD_MATERIAL = ? AND CD_PRATICAGEM_TIPO_NAVIO = ? AND X_TIPO_BANDEIRA = ? " &
                                                      "AND VL_GRT_INICIAL <= ? AND VL_GRT_FINAL >= ?",
                                                      CLng(codigoTabela), CLng(txtServico.Text), CLng(lblCodigoTipoNavio.Text), CLng(Val(lblCodigoBandeira.Text)),
                                                      CDbl(lblGRT.Text), CDbl(lblGRT.Text))

        ' No match marks txtTabelaPreco for ValidarDadosInformados, but keeps the typed code and
        ' the earlier unit price.
        If rs.EOF Then
            rs.Close()
            Provider_Erro(frm_Principal.ErrorProvider, txtTabelaPreco, "Nenhuma tabela encontrada com os dados especificados", ErrorIconAlignment.MiddleLeft)
            lblTabelaPreco.Text = ""
            Exit Sub
        End If

        txtTabelaPreco.Text = codigoTabela
        lblTabelaPreco.Text = Texto_Campo(rs, "DS_TABELA_PRECO")
        ' A null VL_VALOR keeps the unit price already on screen.
        If IsNumeric(rs.Fields("VL_VALOR").Value) Then txtValorUnitario.Text = Format(CDbl(rs.Fields("VL_VALOR").Value), "0.00")
        rs.Close()

        ' The empty message takes away the mark an earlier failed lookup left on txtTabelaPreco.
        Provider_Erro(frm_Principal.ErrorProvider, txtTabelaPreco, "", ErrorIconAlignment.MiddleLeft)
        CalculaTotal()
    End Sub

    ''' <summary>The maneuver's total: quantity times unit price.</summary>
    Private Sub CalculaTotal()
        ' Non-numeric text counts as 0, so a blank price gives 0.00 instead of an error. For
        ' example, quantity 3 and price 120.50 give 361.50.
        Dim quantidade As Double = If(IsNumeric(txtQuantidade.Text), CDbl(txtQuantidade.Text), 0)
        Dim valorUnitario As Double = If(IsNumeric(txtValorUnitario.Text), CDbl(txtValorUnitario.Text), 0)
        txtValorTotal.Text = Format(quantidade * valorUnitario, "0.00")
    End Sub

End Class
