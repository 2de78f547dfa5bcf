' Lets the user assign lots to the items of a transfer request or an order, then writes those
' items back split by lot. On load it finds which form opened it and what document code to use. It
' copies that document's items, with their lot descriptions, into the
' TMP_COMPRAS_SOLICITACAO_ITENS work table and shows those rows in the grid. The per-row button
' opens frm_Insercao_Lotes and reloads the grid when that form reports back. OK writes the work
' rows back inside a transaction: as new TBL_PEDIDOS_ITENS rows for an order, or as
' TMP_IMPORTAR_LANCAMENTOS lines for a request. Closing raises InsercaoLotesFinalizada with
' whether that write succeeded.
Imports ADODB
Imports Mivorio.Empresarial.Bibliotecas
Imports System.Text

''' <summary>
''' The form keeps no reference to its caller. Before Load, the opener must put its own form name in
''' the shared Variaveis.frm_Chamou, because that name alone decides where the document codes are
''' read from.
''' </summary>
Public Class frm_Compras_Solicitacao_Transferencias_Controle_Lotes
#Region "Variaveis"
    ''' <summary>
    ''' Branch of the source document, filled by CarregarAtributos from the calling form and exposed
    ''' only through the read-only property of the same name.
    ''' </summary>
    Private _codigoFilialOrigemSolicitacaoTransterencia As Long = 0
    ''' <summary>
    ''' Code of the document being edited. It is a transfer request code when _codigoOrigem is
    ''' CODIGO_ORIGEM_SOLICITACAO_COMPRA and an order code when it is CODIGO_ORIGEM_PEDIDO. It is
    ''' also the CD_SOLICITACAO key of this form's work-table rows, so both kinds of document share
    ''' that column. It stays 0 when the caller is not recognised.
    ''' </summary>
    Private _codigoSolicitacaoTransferencia As Long = 0
    ''' <summary>
    ''' Set to True only after a finalize routine has committed and cleared the work table. Closing
    ''' by Esc, by Sair or after a failed write therefore reports False through the event.
    ''' </summary>
    Private _lotesInseridos As Boolean = False

    ''' <summary>
    ''' Decides which source table CarregarTabelaTemporaria copies from and which finalize routine
    ''' OK runs. It stays 0 when frm_Chamou matches none of the known callers, and then OK does
    ''' nothing.
    ''' </summary>
    Private _codigoOrigem As Integer

    ''' <summary>
    ''' Zero-based index of the '...' button column. When the grid columns follow the query order,
    ''' it matches DS_SELECIONAR_QUANTIDADES_LOTE, the eighth column selected by CarregarDadosGrid.
    ''' </summary>
    Private Const INDICE_COLUNA_BOTAO_SELECIONAR_QUANTIDADE_LOTE = 7
    ''' <summary>
    ''' Character code compared against the key pressed in KeyPress.
    ''' </summary>
    Private Const TECLA_ESC As Integer = 27
    ''' <summary>
    ''' Possible values of _codigoOrigem. Being private, they are compared only within this class,
    ''' so the two numbers just need to differ.
    ''' </summary>
    Private Const CODIGO_ORIGEM_PEDIDO As Integer = 2
    Private Const CODIGO_ORIGEM_SOLICITACAO_COMPRA As Integer = 1

#End Region

#Region "Eventos"
    ''' <summary>
    ''' Raised once per close from FormClosing and carries _lotesInseridos, so a subscriber can tell
    ''' whether the document items were actually rewritten.
    ''' </summary>
    Public Event InsercaoLotesFinalizada(LotesInseridos As Boolean)
#End Region

#Region "Propriedades"
    ''' <summary>
    ''' Read-only view of the branch that CarregarAtributos captured; it keeps its value after the
    ''' form closes, so a subscriber can still read it.
    ''' </summary>
    Public ReadOnly Property CodigoFilialOrigemSolicitacaoTransterencia As Long
        Get
            Return _codigoFilialOrigemSolicitacaoTransterencia
        End Get
    End Property

    ''' <summary>
    ''' Read-only view of the document code; it means an order code or a request code depending on
    ''' the caller.
    ''' </summary>
    Public ReadOnly Property CodigoSolicitacaoTransferencia As Long
        Get
            Return _codigoSolicitacaoTransferencia
        End Get
    End Property

#End Region

#Region "Form"

    ''' <summary>
    ''' Runs on every close path, including the Me.Close at the end of a successful finalize. That
    ''' is why the flag must be set before those calls.
    ''' </summary>
    Private Sub frm_Compras_Solicitacao_Transferencias_Controle_Lotes_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        RaiseEvent InsercaoLotesFinalizada(_lotesInseridos)
    End Sub

    ''' <summary>
    ''' e.Shift = 0 means Shift is not held, since False compares equal to 0. The info key passes
    ''' the work table name to Informacao_Tabelas and returns; the exit key closes the form.
    ''' </summary>
    Private Sub frm_Compras_Solicitacao_Transferencias_Controle_Lotes_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If (e.KeyCode = Cd_InfoTab) And (e.Shift = 0) Then
            e.Handled = False
            Informacao_Tabelas(Me, "TMP_COMPRAS_SOLICITACAO_ITENS", "")
            Exit Sub
        End If

        If (e.KeyCode = Cd_Sair) And (e.Shift = 0) Then
            e.Handled = False
            Close()
        End If
    End Sub

    ''' <summary>
    ''' A second close path: character code 27 (Esc) closes the form, and FormClosing then reports
    ''' the current flag, normally False.
    ''' </summary>
    Private Sub frm_Compras_Solicitacao_Transferencias_Controle_Lotes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If Asc(e.KeyChar) = TECLA_ESC Then Close()
    End Sub

    ''' <summary>
    ''' All setup is done in CarregarConfiguracoesFormulario, so the document code is read only
    ''' once, at load time.
    ''' </summary>
    Private Sub frm_Compras_Solicitacao_Transferencias_Controle_Lotes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CarregarConfiguracoesFormulario()
    End Sub

    ''' <summary>
    ''' The toolbar buttons send the key bound to each action, so a click and a key press share the
    ''' KeyDown path. Busca_Descricao_Tecla supplies the key name that SendKeys expects inside
    ''' braces.
    ''' </summary>
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
    End Sub

    ''' <summary>
    ''' Sends OK to the routine for the origin chosen at load. When _codigoOrigem is neither value,
    ''' clicking OK has no effect.
    ''' </summary>
    Private Sub cmd_Ok_Click(sender As Object, e As EventArgs) Handles cmd_Ok.Click
        If _codigoOrigem = CODIGO_ORIGEM_PEDIDO Then
            FinalizarControleLotesPedido()
        ElseIf _codigoOrigem = CODIGO_ORIGEM_SOLICITACAO_COMPRA Then
            FinalizarControleLotesSolicitacaoCompra()
        End If
    End Sub

    ''' <summary>
    ''' Only the button column reacts. The handler is removed before it is added, so repeated clicks
    ''' do not stack subscriptions and reload the grid several times for one finish. frm_Chamou is
    ''' set to this form's name so the opened form sees this form as its caller, the same mechanism
    ''' CarregarAtributos reads.
    ''' </summary>
    Private Sub dgv_Produtos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Produtos.CellContentClick
        If e.ColumnIndex = INDICE_COLUNA_BOTAO_SELECIONAR_QUANTIDADE_LOTE Then
            Variaveis.frm_Chamou = Me.Name
            RemoveHandler frm_Insercao_Lotes.InsercaoQuantidadesLoteFinalizada, AddressOf CarregarDadosGrid
            AddHandler frm_Insercao_Lotes.InsercaoQuantidadesLoteFinalizada, AddressOf CarregarDadosGrid
            Centra_Pesquisa_Sem_Maximizar(frm_Insercao_Lotes)
        End If
    End Sub
#End Region

#Region "Métodos Privados"
    ''' <summary>
    ''' The order matters. CarregarAtributos must run first, because the table load branches on
    ''' _codigoOrigem, and both the table load and the grid query filter on
    ''' _codigoSolicitacaoTransferencia.
    ''' </summary>
    Private Sub CarregarConfiguracoesFormulario()
        CarregarImagensBotoesBarraMenu()
        Dicas_BarraMenu(Me, bar_Menu)
        Carrega_Configuracoes_Formulario(Me)


        CarregarAtributos()
        CarregarTabelaTemporaria()
        CarregarDadosGrid()
    End Sub

    ''' <summary>
    ''' Reuses the main form's shared image list; indexes 8 and 9 are the info and exit icons of
    ''' that list.
    ''' </summary>
    Private Sub CarregarImagensBotoesBarraMenu()
        bar_Menu.ImageList = frm_Principal.img_Menus
        btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
        btn_Sair.Image = frm_Principal.img_Menus.Images(9)
    End Sub

    ''' <summary>
    ''' Reads this document's rows back from the work table. They are ordered by item and then lot,
    ''' so all lot rows of one item sit together, and FinalizarControleLotesPedido relies on that
    ''' grouping. The constant '...' column gives every row its button text. Called at load and
    ''' again whenever frm_Insercao_Lotes reports a finish.
    ''' </summary>
    Private Sub CarregarDadosGrid()
        Dim dsConsulta As New DataSet
        Dim nomeTabela As String = "TMP_COMPRAS_SOLICITACAO_ITENS"

        Dim sqlConsulta As New StringBuilder
        sqlConsulta.Append("SELECT CD_ITEM, CD_LOTE, CD_MATERIAL, DS_LOTE, DS_MATERIAL, DS_UNIDADE, ")
        sqlConsulta.Append("       NR_QUANTIDADE, '...' AS DS_SELECIONAR_QUANTIDADES_LOTE ")
        sqlConsulta.Append("  FROM TMP_COMPRAS_SOLICITACAO_ITENS ")
        ' The code is formatted into the SQL as a bare number, so a code of 0 simply returns no
        ' rows.
        sqlConsulta.Append(String.Format("WHERE CD_SOLICITACAO = {0} ", _codigoSolicitacaoTransferencia))
        sqlConsulta.Append(" ORDER BY CD_ITEM, CD_LOTE ")

        Try
            Set_Data_Pesquisa(sqlConsulta.ToString, dsConsulta, nomeTabela, 0)

            ' Binding through a BindingSource over the first table of the filled DataSet gives the
            ' grid a fresh source on each reload.
            Dim Source As New BindingSource()
            Source.DataSource = dsConsulta
            Source.DataMember = dsConsulta.Tables(0).TableName

            dgv_Produtos.DataSource = Source
        Catch ex As Exception
            ' On a failure the error is reported with the method name, and the grid keeps whatever
            ' source it had before.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the document identity from whichever form opened this one, named in
    ''' Variaveis.frm_Chamou. The two transfer-request callers give
    ''' CODIGO_ORIGEM_SOLICITACAO_COMPRA, and the three order forms give CODIGO_ORIGEM_PEDIDO.
    ''' </summary>
    Private Sub CarregarAtributos()
        If Variaveis.frm_Chamou.Equals("frm_Compras_Solicitacao_Transferencias") Then
            ' ToLong is given 0 as its fallback here. The later branches instead assign Text or
            ' cell values straight to Long fields and rely on implicit conversion.
            _codigoFilialOrigemSolicitacaoTransterencia = ToLong(frm_Compras_Solicitacao_Transferencias.txt_Filial.Text, 0)
            _codigoSolicitacaoTransferencia = ToLong(frm_Compras_Solicitacao_Transferencias.lbl_Cod.Text, 0)
            _codigoOrigem = CODIGO_ORIGEM_SOLICITACAO_COMPRA
        ElseIf Variaveis.frm_Chamou.Equals("frm_Busca_Compras_Solicitacoes_Transferencias_Pendentes") Then
            ' Takes both codes from the row currently selected in the pending-transfers search
            ' grid, so that form must still have a current row when this one loads.
            _codigoFilialOrigemSolicitacaoTransterencia = frm_Busca_Compras_Solicitacoes_Transferencias_Pendentes.dgv_Pesquisa.CurrentRow.Cells("CD_FILIAL_ORIGEM").Value
            _codigoSolicitacaoTransferencia = frm_Busca_Compras_Solicitacoes_Transferencias_Pendentes.dgv_Pesquisa.CurrentRow.Cells("CD_SOLICITACAO").Value
            _codigoOrigem = CODIGO_ORIGEM_SOLICITACAO_COMPRA
        ElseIf Variaveis.frm_Chamou.Equals("frm_Pedidos") Then
            _codigoFilialOrigemSolicitacaoTransterencia = frm_Pedidos.ed_Filial.Text
            _codigoSolicitacaoTransferencia = frm_Pedidos.txt_Codigo.Text
            _codigoOrigem = CODIGO_ORIGEM_PEDIDO
        ElseIf Variaveis.frm_Chamou.Equals("frm_Pedidos_Rapido") Then
            _codigoFilialOrigemSolicitacaoTransterencia = frm_Pedidos_Rapido.ed_Filial.Text
            _codigoSolicitacaoTransferencia = frm_Pedidos_Rapido.txt_Codigo.Text
            _codigoOrigem = CODIGO_ORIGEM_PEDIDO
        ElseIf Variaveis.frm_Chamou.Equals("frm_Pedidos_Balcao") Then
            ' For the counter-order form, the branch comes from the session value
            ' Variaveis.Codigo_Filial rather than a field on the calling form.
            _codigoFilialOrigemSolicitacaoTransterencia = Variaveis.Codigo_Filial
            _codigoSolicitacaoTransferencia = frm_Pedidos_Balcao.txt_Codigo.Text
            _codigoOrigem = CODIGO_ORIGEM_PEDIDO
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the work-table copy of the document. It first clears earlier rows for this code,
    ''' then one INSERT ... SELECT copies every source item with its lot description. The LEFT JOIN
    ''' keeps items that have no lot, with DS_LOTE null, so they still show in the grid and are
    ''' caught by ValidarTodosProdutosComLoteInformado.
    ''' </summary>
    Private Sub CarregarTabelaTemporaria()
        LimparTabelaTemporaria()

        Dim sqlComandoInserirItensTematica As New StringBuilder
        sqlComandoInserirItensTematica.Append("INSERT INTO TMP_COMPRAS_SOLICITACAO_ITENS ( ")
        sqlComandoInserirItensTematica.Append("           CD_ITEM, CD_LOTE, CD_MATERIAL, CD_SOLICITACAO, DS_LOTE, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE ")
        sqlComandoInserirItensTematica.Append("       ) ")

        If _codigoOrigem = CODIGO_ORIGEM_SOLICITACAO_COMPRA Then
            sqlComandoInserirItensTematica.Append("SELECT SOLICITACAO_ITENS.CD_ITEM, SOLICITACAO_ITENS.CD_LOTE, SOLICITACAO_ITENS.CD_MATERIAL, SOLICITACAO_ITENS.CD_SOLICITACAO, ")
            sqlComandoInserirItensTematica.Append("      LOTES.DS_LOTE, SOLICITACAO_ITENS.DS_MATERIAL, SOLICITACAO_ITENS.DS_UNIDADE, SOLICITACAO_ITENS.NR_QUANTIDADE ")
            sqlComandoInserirItensTematica.Append("  FROM TBL_COMPRAS_SOLICITACAO_ITENS SOLICITACAO_ITENS ")
            sqlComandoInserirItensTematica.Append("  LEFT JOIN TBL_LOTES LOTES ")
            sqlComandoInserirItensTematica.Append("    ON SOLICITACAO_ITENS.CD_LOTE = LOTES.CD_LOTE ")
            sqlComandoInserirItensTematica.Append(String.Format("WHERE SOLICITACAO_ITENS.CD_SOLICITACAO = {0} ", _codigoSolicitacaoTransferencia))
        ElseIf _codigoOrigem = CODIGO_ORIGEM_PEDIDO Then
            ' Order items keep their CD_PEDIDO in the work table's CD_SOLICITACAO column, which
            ' lets the single grid query and the clear routine serve both origins.
            sqlComandoInserirItensTematica.Append(
                "SELECT CD_ITEM, TBL_PEDIDOS_ITENS.CD_LOTE, TBL_PEDIDOS_ITENS.CD_MATERIAL," &
                "TBL_PEDIDOS_ITENS.CD_PEDIDO, TBL_LOTES.DS_LOTE, DS_MATERIAL, TBL_PEDIDOS_ITENS.DS_UNIDADE, TBL_PEDIDOS_ITENS.NR_QUANTIDADE ")
            sqlComandoInserirItensTematica.Append("FROM TBL_PEDIDOS_ITENS ")
            sqlComandoInserirItensTematica.Append("LEFT OUTER JOIN TBL_LOTES ON TBL_PEDIDOS_ITENS.CD_LOTE = TBL_LOTES.CD_LOTE ")
            sqlComandoInserirItensTematica.Append(String.Format("WHERE CD_PEDIDO = {0} ", _codigoSolicitacaoTransferencia))
        End If

        Try
            ' A failure is only reported; the rows removed by LimparTabelaTemporaria stay removed
            ' and the grid will show nothing.
            CnBanco.Execute(sqlComandoInserirItensTematica.ToString)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes only the rows keyed by this document's code, leaving other documents in the shared
    ''' work table untouched. Runs before each reload and again after a successful finish.
    ''' </summary>
    Private Sub LimparTabelaTemporaria()
        Try
            CnBanco.Execute(String.Format("DELETE FROM TMP_COMPRAS_SOLICITACAO_ITENS WHERE CD_SOLICITACAO = {0}", _codigoSolicitacaoTransferencia))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites the order's items from the grid. The current items are first read into a
    ''' client-side recordset and then deleted from TBL_PEDIDOS_ITENS. Each matching grid row is
    ''' then inserted as a new item: prices, taxes and other data are copied from its original item,
    ''' while quantity and lot come from the grid. After the loop SP_TOTAL_PEDIDOS runs for the
    ''' order, and Transacao_Finalizar is called; any exception leads to Transacao_Cancelar.
    ''' </summary>
    Private Sub FinalizarControleLotesPedido()
        Dim objRecord As Recordset = New RecordsetClass
        If Transacao_Iniciar(Me) Then
            Try
                With objRecord
                    .ActiveConnection = CnBanco
                    ' With a client-side cursor, the rows are fetched into memory when the
                    ' recordset opens. That lets the loop keep reading the original values after
                    ' the table rows are deleted, and it makes RecordCount usable.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Dim sqlBuscaDados As String = (String.Format("SELECT * FROM TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = {0}", _codigoSolicitacaoTransferencia))

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, objRecord, sqlBuscaDados)
                    sqlBuscaDados = String.Empty

                    ' RemoverTodosItensPedido reports its own errors without rethrowing them, so
                    ' the insert loop below runs even if this delete failed.
                    RemoverTodosItensPedido("TBL_PEDIDOS_ITENS", "CD_PEDIDO", _codigoSolicitacaoTransferencia)
                    Dim sqlComando As StringBuilder

                    ' Grid rows arrive ordered by CD_ITEM and CD_LOTE, and the record pointer
                    ' moves forward at most once per row, so every grid row of one item reuses
                    ' that item's record. Example: original items 1 and 2, grid rows (1, lot A),
                    ' (1, lot B), (2, lot C). The first two rows match record 1, the third moves
                    ' to record 2, and the inserts are numbered items 1, 2 and 3.
                    For linhaGrid As Integer = 0 To dgv_Produtos.RowCount - 1
                        sqlComando = New StringBuilder
                        ' With no original items, nothing is inserted for any grid row.
                        If objRecord.RecordCount > 0 Then
                            'Se o Primeiro Produto do Pedido <> do Produto da Transferência  (O Pedido SEMPRE tem produtos)
                            If dgv_Produtos.Rows(linhaGrid).Cells("CD_ITEM").Value <> objRecord.Fields("CD_ITEM").Value Then
                                ' Advances only one record. The grid and the recordset stay in
                                ' step only when the original items come back in item order and
                                ' every item has at least one grid row.
                                objRecord.MoveNext()
                            End If

                            ' A row whose item or material does not match the current record
                            ' produces no insert.
                            If dgv_Produtos.Rows(linhaGrid).Cells("CD_ITEM").Value = objRecord.Fields("CD_ITEM").Value Then
                                If dgv_Produtos.Rows(linhaGrid).Cells("CD_MATERIAL").Value = objRecord.Fields("CD_MATERIAL").Value Then
                                    sqlComando.Append("INSERT INTO TBL_PEDIDOS_ITENS (CD_PEDIDO, CD_ITEM, CD_MATERIAL, CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO, DS_MATERIAL, DS_UNIDADE, ")
                                    sqlComando.Append("                           NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, NR_PESO, DS_MOTIVO_VL_UNITARIO, CD_LOTE, PR_COMISSAO, PR_DESCONTO, VL_DESCONTO, ")
                                    sqlComando.Append("                             CD_VENDEDOR, DT_ENTREGA, CD_TIPO_EMBALAGEM, AL_ICMS, PR_REDUCAO, AL_IPI, CD_CME, DS_OBS, Al_ICMS_SUBST, AL_MARGEM_SUBST, ")
                                    sqlComando.Append("                                  AL_PIS, AL_COFINS, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, VL_ICMS_SUBST, VL_BASE_IPI, Vl_IPI, Vl_PIS, Vl_COFINS, ")
                                    sqlComando.Append("                             VL_COMISSAO, VL_DESCONTO_ITEM, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO_RATEADO, VL_PRE_EMPREGO, VL_ROYLATIE, DS_CME, ")
                                    sqlComando.Append("                       VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, NR_PESO_LIQUIDO, CD_ENTIDADE_VENDA_ORDEM, DS_ESPECIE_VOLUME, DS_MARCA_VOLUME, NR_QUANTIDADE_VOLUME, ")
                                    sqlComando.Append("                  NR_PESO_LIQUIDO_VOLUME, NR_PESO_BRUTO_VOLUME, NR_VOLUME, DS_UNIDADE_VOLUME, CD_ID_VOLUME, X_PROMOCAO, CD_TABELA_PRECO, VL_DESCONTO_AUTOMATICO, ")
                                    sqlComando.Append("                  PR_DESCONTO_AUTOMATICO, NR_QUANTIDADE_FATURADA, VL_UNITARIO_VENDA, AL_ICMS_ANTIGA, VL_BASE_II, VL_II, PR_REDUCAO_ST, CD_CLASSIFICACAO_ENTIDADE, ")
                                    sqlComando.Append("                                   VL_M2, VL_BASE_PIS, VL_BASE_COFINS, NR_ALTURA_ITEM, NR_LARGURA_ITEM, VL_FRETE_FOB, VL_M2_CALCULADO, VL_UNITARIO_FRETE, ")
                                    sqlComando.Append("                              DS_COMANDO, DS_MODELO, VL_MARGEM_CALCULADA, PR_MARGEM_CALCULADA, PR_LUCRO_CALCULADO, VL_UNITARIO_LIQUIDO, VL_TOTAL_LIQUIDO, ")
                                    sqlComando.Append("                   VL_RECEITA_PIS_COFINS, CD_ALMOXARIFADO, CD_VENDEDOR_INDICADOR, CD_UNIDADE_INDICE, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, ")
                                    sqlComando.Append("                     DS_DESCONTO_CASCATA, CD_USUARIO_AUTORIZOU_DESCONTO, NR_VOLUMES_CALCULADOS, VL_UNITARIO_SEM_TROCA, NR_QUANTIDADE_PRODUTO_PRINCIPAL_FT, ")
                                    sqlComando.Append("                  VL_DESCONTO_PIS_COFINS, NR_ITEM_ORDEM_COMPRA, DS_PEDIDO_COMPRA, VL_LARGURA, VL_ALTURA) ")
                                    ' CD_ITEM is the grid position plus one, not the original item
                                    ' number, so lot splits of one item get consecutive numbers.
                                    sqlComando.Append(String.Format(" VALUES ({0}, {1}, {2}, ", _codigoSolicitacaoTransferencia, linhaGrid + 1, dgv_Produtos.Rows(linhaGrid).Cells("CD_MATERIAL").Value)) 'CD_PEDIDO, CD_ITEM, CD_MATERIAL
                                    sqlComando.Append(String.Format(" {0}, {1}, '{2}', ", objRecord.Fields("CD_USUARIO").Value, objRecord.Fields("CD_USUARIOAT").Value, FormartarDataUniversal(CStr(objRecord.Fields("DT_CADASTRO").Value)))) 'CD_USUARIO, CD_USUARIOAT, DT_CADASTRO
                                    sqlComando.Append(String.Format("'{0}', '{1}', '{2}', ", FormartarDataUniversal(CStr(objRecord.Fields("DT_ATUALIZACAO").Value)), objRecord.Fields("DS_MATERIAL").Value.ToString.Replace("'", "''"), objRecord.Fields("DS_UNIDADE").Value.ToString.Replace("'", "''"))) 'DT_ATUALIZACAO, DS_MATERIAL, DS_UNIDADE
                                    ' Numeric pattern used throughout: strip dots, parse with
                                    ' CDbl, turn back into text, then swap commas for dots so the
                                    ' SQL literal has a period as decimal point. Under a
                                    ' comma-decimal culture, the grid quantity 2,5 parses to 2.5
                                    ' and is written as 2.5.
                                    sqlComando.Append(String.Format(" {0}, {1}, ", Replace(CDbl(dgv_Produtos.Rows(linhaGrid).Cells("NR_QUANTIDADE").Value.ToString.Replace(".", "")), ",", "."), Replace(CDbl(objRecord.Fields("VL_UNITARIO").Value.ToString.Replace(".", "")), ",", "."))) 'NR_QUANTIDADE, VL_UNITARIO
                                    ' The total is recomputed from the original unit price times
                                    ' the grid quantity. For example, unit price 10 with grid
                                    ' quantity 3 gives 30, even if the original row had a
                                    ' different quantity.
                                    sqlComando.Append(String.Format(" {0}, ", Replace(CDbl(objRecord.Fields("VL_UNITARIO").Value * CDbl(dgv_Produtos.Rows(linhaGrid).Cells("NR_QUANTIDADE").Value)), ",", "."))) 'VL_TOTAL
                                    sqlComando.Append(String.Format(" {0}, ", Replace(CDbl(objRecord.Fields("NR_PESO").Value.ToString.Replace(".", "")), ",", "."))) 'NR_PESO
                                    If objRecord.Fields("DS_MOTIVO_VL_UNITARIO").Value.Equals(DBNull.Value) Then 'DS_MOTIVO_VL_UNITARIO
                                        sqlComando.Append(" null, ")
                                    Else
                                        sqlComando.Append(String.Format("'{0}', ", objRecord.Fields("DS_MOTIVO_VL_UNITARIO").Value.ToString.Replace("'", "''")))
                                    End If

                                    ' The lot comes from the grid, so it reflects what was chosen
                                    ' in frm_Insercao_Lotes; a row without a lot is written as
                                    ' null.
                                    If dgv_Produtos.Rows(linhaGrid).Cells("CD_LOTE").Value.Equals(DBNull.Value) Then 'CD_LOTE
                                        sqlComando.Append(" null, ")
                                    Else
                                        sqlComando.Append(String.Format("{0}, ", dgv_Produtos.Rows(linhaGrid).Cells("CD_LOTE").Value))
                                    End If

                                    sqlComando.Append(String.Format(" {0}, ", Replace(CDbl(objRecord.Fields("PR_COMISSAO").Value.ToString.Replace(".", "")), ",", "."))) 'PR_COMISSAO

                                    ' Split rule for values tied to quantity. When the original
                                    ' value is positive and the trimmed grid quantity text differs
                                    ' from the original quantity text, the value becomes value /
                                    ' original quantity × grid quantity. Example: PR_DESCONTO 10
                                    ' on an original quantity of 4, with grid quantity 1, gives
                                    ' 2.5. A zero value, or equal quantity texts, copies the
                                    ' original unchanged.
                                    If ToDouble(objRecord.Fields("PR_DESCONTO").Value.ToString, 0) > 0 Then 'PR_DESCONTO
                                        If dgv_Produtos.Rows(linhaGrid).Cells("NR_QUANTIDADE").Value.ToString.Trim = objRecord.Fields("NR_QUANTIDADE").Value.ToString.Trim Then
                                            sqlComando.Append(String.Format(" {0}, ", Replace(CDbl(objRecord.Fields("PR_DESCONTO").Value.ToString.Replace(".", "")), ",", ".")))
                                        Else
                                            Dim PrDesconto As Double = (objRecord.Fields("PR_DESCONTO").Value / objRecord.Fields("NR_QUANTIDADE").Value) * dgv_Produtos.Rows(linhaGrid).Cells("NR_QUANTIDADE").Value
                                            sqlComando.Append(String.Format(" {0}, ", Replace(CDbl(PrDesconto.ToString.Replace(".", "")), ",", ".")))

                                        End If
                                    Else
                                        sqlComando.Append(String.Format(" {0}, ", Replace(CDbl(objRecord.Fields("PR_DESCONTO").Value.ToString.Replace(".", "")), ",", ".")))
                                    End If

                                    ' Same split by quantity as PR_DESCONTO. An original
                                    ' VL_DESCONTO of 8 on quantity 4 becomes 6 for a grid row of
                                    ' quantity 3.
                                    If ToDouble(objRecord.Fields("VL_DESCONTO").Value.ToString, 0) > 0 Then 'VL_DESCONTO
                                        If dgv_Produtos.Rows(linhaGrid).Cells("NR_QUANTIDADE").Value.ToString.Trim = objRecord.Fields("NR_QUANTIDADE").Value.ToString.Trim Then
                                            sqlComando.Append(String.Format(" {0}, ", Replace(CDbl(objRecord.Fields("VL_DESCONTO").Value.ToString.Replace(".", "")), ",", ".")))
                                        Else
                                            Dim VlDesconto As Double = (objRecord.Fields("VL_DESCONTO").Value / objRecord.Fields("NR_QUANTIDADE").Value) * dgv_Produtos.Rows(linhaGrid).Cells("NR_QUANTIDADE").Value
                                            sqlComando.Append(String.Format(" {0}, ", Replace(CDbl(VlDesconto.ToString.Replace(".", "")), ",", ".")))
                                        End If
                                    Else
                                        sqlComando.Append(String.Format(" {0}, ", Replace(CDbl(objRecord.Fields("VL_DESCONTO").Value.ToString.Replace(".", "")), ",", ".")))
                                    End If

                                    sqlComando.Append(String.Format(" {0}, ", Replace(CDbl(objRecord.Fields("CD_VENDEDOR").Value.ToString.Replace(".", "")), ",", "."))) 'CD_VENDEDOR

                                    ' Dates go through FormartarDataUniversal and are quoted; a
                                    ' null date stays null.
                                    If objRecord.Fields("DT_ENTREGA").Value.Equals(DBNull.Value) Then 'DT_ENTREGA
                                        sqlComando.Append(" null, ")
                                    Else
                                        sqlComando.Append(String.Format("'{0}', ", FormartarDataUniversal(CStr(objRecord.Fields("DT_ENTREGA").Value))))
                                    End If

                                    If objRecord.Fields("CD_TIPO_EMBALAGEM").Value.Equals(DBNull.Value) Then 'CD_TIPO_EMBALAGEM
                                        sqlComando.Append(" null, ")
                                    Else
                                        sqlComando.Append(String.Format("{0} ,", objRecord.Fields("CD_TIPO_EMBALAGEM").Value))
                                    End If
                                    sqlComando.Append(String.Format(" {0}, ", Replace((objRecord.Fields("AL_ICMS").Value.ToString.Replace(".", "")), ",", "."))) 'AL_ICMS
                                    sqlComando.Append(String.Format(" {0}, {1}, ", Replace(CDbl(objRecord.Fields("PR_REDUCAO").Value.ToString.Replace(".", "")), ",", "."), Replace(CDbl(objRecord.Fields("AL_IPI").Value.ToString.Replace(".", "")), ",", "."))) 'PR_REDUCAO,AL_IPI

                                    sqlComando.Append(String.Format(" {0}, ", objRecord.Fields("CD_CME").Value)) 'CD_CME

                                    ' When the grid lot differs from the original item's lot,
                                    ' DS_OBS is replaced by the lot text from
                                    ' RetornarLoteObservacao. Otherwise the original observation
                                    ' is kept. ToLong receives 0 as its fallback for the null or
                                    ' blank lot text in this comparison.
                                    If ToLong(dgv_Produtos.Rows(linhaGrid).Cells("CD_LOTE").Value.ToString, 0) <> ToLong(objRecord.Fields("CD_LOTE").Value.ToString, 0) Then
                                        If Not String.IsNullOrWhiteSpace(dgv_Produtos.Rows(linhaGrid).Cells("CD_LOTE").Value) Then
                                            sqlComando.Append(String.Format("'{0}', ", Replace(RetornarLoteObservacao(dgv_Produtos.Rows(linhaGrid).Cells("CD_LOTE").Value), "'", "''")))
                                        End If
                                    Else
                                        If objRecord.Fields("DS_OBS").Value.Equals(DBNull.Value) Then 'DS_OBS
                                            sqlComando.Append(" NULL, ")
                                        Else
                                            sqlComando.Append(String.Format("'{0}', ", objRecord.Fields("DS_OBS").Value.ToString.Replace("'", "''")))
                                        End If
                                    End If

                                    ' The following tax and value columns are copied from the
                                    ' original item unchanged, using the same dot, CDbl and comma
                                    ' pattern.
                                    sqlComando.Append(String.Format(" {0}, ", Replace(CDbl(objRecord.Fields("Al_ICMS_SUBST").Value.ToString.Replace(".", "")), ",", "."))) 'Al_ICMS_SUBST
                                    sqlComando.Append(String.Format(" {0}, {1}, ", Replace(CDbl(objRecord.Fields("AL_MARGEM_SUBST").Value.ToString.Replace(".", "")), ",", "."), Replace(CDbl(objRecord.Fields("AL_PIS").Value.ToString.Replace(".", "")), ",", "."))) 'AL_MARGEM_SUBST, AL_PIS
                                    sqlComando.Append(String.Format(" {0}, {1}, ", Replace(CDbl(objRecord.Fields("AL_COFINS").Value.ToString.Replace(".", "")), ",", "."), Replace(CDbl(objRecord.Fields("VL_BASE_ICMS").Value.ToString.Replace(".", "")), ",", "."))) 'AL_COFINS, VL_BASE_ICMS
                                    sqlComando.Append(String.Format(" {0}, {1}, ", Replace(CDbl(objRecord.Fields("VL_BASE_ICMS_SUBST").Value.ToString.Replace(".", "")), ",", "."), Replace(CDbl(objRecord.Fields("VL_ICMS").Value.ToString.Replace(".", "")), ",", "."))) 'VL_BASE_ICMS_SUBST, VL_ICMS
                                    sqlComando.Append(String.Format(" {0}, {1}, ", Replace(CDbl(objRecord.Fields("VL_ICMS_SUBST").Value.ToString.Replace(".", "")), ",", "."), Replace(CDbl(objRecord.Fields("VL_BASE_IPI").Value.ToString.Replace(".", "")), ",", "."))) 'VL_ICMS_SUBST, VL_BASE_IPI
                                    sqlComando.Append(String.Format(" {0}, {1}, ", Replace(CDbl(objRecord.Fields("Vl_IPI").Value.ToString.Replace(".", "")), ",", "."), Replace(CDbl(objRecord.Fields("Vl_PIS").Value.ToString.Replace(".", "")), ",", "."))) 'Vl_IPI, Vl_PIS
                                    sqlComando.Append(String.Format(" {0}, {1}, ", Replace(CDbl(objRecord.Fields("Vl_COFINS").Value.ToString.Replace(".", "")), ",", "."), Replace(CDbl(objRecord.Fields("VL_COMISSAO").Value.ToString.Replace(".", "")), ",", "."))) 'Vl_COFINS, VL_COMISSAO

                                    ' Same split by quantity for the item discount.
                                    If ToDouble(objRecord.Fields("VL_DESCONTO_ITEM").Value.ToString, 0) > 0 Then 'VL_DESCONTO_ITEM
                                        If dgv_Produtos.Rows(linhaGrid).Cells("NR_QUANTIDADE").Value.ToString.Trim = objRecord.Fields("NR_QUANTIDADE").Value.ToString.Trim Then
                                            sqlComando.Append(String.Format(" {0}, ", Replace(CDbl(objRecord.Fields("VL_DESCONTO_ITEM").Value.ToString.Replace(".", "")), ",", ".")))
                                        Else
                                            Dim vlDescontoItem As Double = (objRecord.Fields("VL_DESCONTO_ITEM").Value / objRecord.Fields("NR_QUANTIDADE").Value) * dgv_Produtos.Rows(linhaGrid).Cells("NR_QUANTIDADE").Value
                                            sqlComando.Append(String.Format(" {0}, ", Replace(CDbl(vlDescontoItem.ToString.Replace(".", "")), ",", ".")))
                                        End If
                                    Else
                                        sqlComando.Append(String.Format(" {0}, ", Replace(CDbl(objRecord.Fields("VL_DESCONTO_ITEM").Value.ToString.Replace(".", "")), ",", ".")))
                                    End If

                                    ' Same split by quantity for freight, so freight is divided
                                    ' among the lot rows of an item in proportion to their
                                    ' quantities.
                                    If ToDouble(objRecord.Fields("VL_FRETE").Value.ToString, 0) > 0 Then 'VL_FRETE
                                        If dgv_Produtos.Rows(linhaGrid).Cells("NR_QUANTIDADE").Value.ToString.Trim = objRecord.Fields("NR_QUANTIDADE").Value.ToString.Trim Then
                                            sqlComando.Append(String.Format(" {0}, ", Replace(CDbl(objRecord.Fields("VL_FRETE").Value.ToString.Replace(".", "")), ",", ".")))
                                        Else
                                            Dim vlFreteProporcional As Double = (objRecord.Fields("VL_FRETE").Value / objRecord.Fields("NR_QUANTIDADE").Value) * dgv_Produtos.Rows(linhaGrid).Cells("NR_QUANTIDADE").Value
                                            sqlComando.Append(String.Format(" {0}, ", Replace(CDbl(vlFreteProporcional.ToString.Replace(".", "")), ",", ".")))

                                        End If
                                    Else
                                        sqlComando.Append(String.Format(" {0}, ", Replace(CDbl(objRecord.Fields("VL_FRETE").Value.ToString.Replace(".", "")), ",", ".")))
                                    End If

                                    ' Same split by quantity for insurance.
                                    If ToDouble(objRecord.Fields("VL_SEGURO").Value.ToString, 0) > 0 Then 'VL_SEGURO
                                        If dgv_Produtos.Rows(linhaGrid).Cells("NR_QUANTIDADE").Value.ToString.Trim = objRecord.Fields("NR_QUANTIDADE").Value.ToString.Trim Then
                                            sqlComando.Append(String.Format(" {0}, ", Replace(CDbl(objRecord.Fields("VL_SEGURO").Value.ToString.Replace(".", "")), ",", ".")))
                                        Else
                                            Dim vlSeguroProporcional As Double = (objRecord.Fields("VL_SEGURO").Value / objRecord.Fields("NR_QUANTIDADE").Value) * dgv_Produtos.Rows(linhaGrid).Cells("NR_QUANTIDADE").Value
                                            sqlComando.Append(String.Format(" {0}, ", Replace(CDbl(vlSeguroProporcional.ToString.Replace(".", "")), ",", ".")))

                                        End If
                                    Else
                                        sqlComando.Append(String.Format(" {0}, ", Replace(CDbl(objRecord.Fields("VL_SEGURO").Value.ToString.Replace(".", "")), ",", ".")))
                                    End If

                                    ' Same split by quantity for other charges.
                                    If ToDouble(objRecord.Fields("VL_OUTRAS").Value.ToString, 0) > 0 Then 'VL_OUTRAS
                                        If dgv_Produtos.Rows(linhaGrid).Cells("NR_QUANTIDADE").Value.ToString.Trim = objRecord.Fields("NR_QUANTIDADE").Value.ToString.Trim Then
                                            sqlComando.Append(String.Format(" {0}, ", Replace(CDbl(objRecord.Fields("VL_OUTRAS").Value.ToString.Replace(".", "")), ",", ".")))
                                        Else
                                            Dim vlOutrasProporcional As Double = (objRecord.Fields("VL_OUTRAS").Value / objRecord.Fields("NR_QUANTIDADE").Value) * dgv_Produtos.Rows(linhaGrid).Cells("NR_QUANTIDADE").Value
                                            sqlComando.Append(String.Format(" {0}, ", Replace(CDbl(vlOutrasProporcional.ToString.Replace(".", "")), ",", ".")))
                                        End If
                                    Else
                                        sqlComando.Append(String.Format(" {0}, ", Replace(CDbl(objRecord.Fields("VL_OUTRAS").Value.ToString.Replace(".", "")), ",", ".")))
                                    End If

                                    ' Same split by quantity for the apportioned discount.
                                    If ToDouble(objRecord.Fields("VL_DESCONTO_RATEADO").Value.ToString, 0) > 0 Then 'VL_DESCONTO_RATEADO
                                        If dgv_Produtos.Rows(linhaGrid).Cells("NR_QUANTIDADE").Value.ToString.Trim = objRecord.Fields("NR_QUANTIDADE").Value.ToString.Trim Then
                                            sqlComando.Append(String.Format(" {0}, ", Replace(CDbl(objRecord.Fields("VL_DESCONTO_RATEADO").Value.ToString.Replace(".", "")), ",", ".")))
                                        Else
                                            Dim vlDescontoRateadoProporciona As Double = (objRecord.Fields("VL_DESCONTO_RATEADO").Value / objRecord.Fields("NR_QUANTIDADE").Value) * dgv_Produtos.Rows(linhaGrid).Cells("NR_QUANTIDADE").Value
                                            sqlComando.Append(String.Format(" {0}, ", Replace(CDbl(vlDescontoRateadoProporciona.ToString.Replace(".", "")), ",", ".")))
                                        End If
                                    Else
                                        sqlComando.Append(String.Format(" {0}, ", Replace(CDbl(objRecord.Fields("VL_DESCONTO_RATEADO").Value.ToString.Replace(".", "")), ",", ".")))
                                    End If


                                    ' From here the remaining columns are copied unchanged from
                                    ' the original item, with nullable columns written as null.
                                    sqlComando.Append(String.Format(" {0}, ", Replace(CDbl(objRecord.Fields("VL_PRE_EMPREGO").Value.ToString.Replace(".", "")), ",", "."))) 'VL_PRE_EMPREGO
                                    sqlComando.Append(String.Format(" {0}, ", Replace(CDbl(objRecord.Fields("VL_ROYLATIE").Value.ToString.Replace(".", "")), ",", "."))) 'VL_ROYLATIE
                                    If objRecord.Fields("DS_CME").Value.Equals(DBNull.Value) Then 'DS_CME
                                        sqlComando.Append(" null, ")
                                    Else
                                        sqlComando.Append(String.Format("'{0}', ", objRecord.Fields("DS_CME").Value.ToString.Replace("'", "''")))
                                    End If
                                    sqlComando.Append(String.Format(" {0}, {1}, ", Replace(CDbl(objRecord.Fields("VL_UNITARIO_MOEDA").Value.ToString.Replace(".", "")), ",", "."), Replace(CDbl(objRecord.Fields("VL_TOTAL_MOEDA").Value.ToString.Replace(".", "")), ",", "."))) 'VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA
                                    sqlComando.Append(String.Format(" {0}, ", Replace(CDbl(objRecord.Fields("NR_PESO_LIQUIDO").Value.ToString.Replace(".", "")), ",", "."))) 'NR_PESO_LIQUIDO
                                    If objRecord.Fields("CD_ENTIDADE_VENDA_ORDEM").Value.Equals(DBNull.Value) Then 'CD_ENTIDADE_VENDA_ORDEM
                                        sqlComando.Append(" null, ")
                                    Else
                                        sqlComando.Append(String.Format(" {0}, ", objRecord.Fields("CD_ENTIDADE_VENDA_ORDEM").Value))
                                    End If
                                    If objRecord.Fields("DS_ESPECIE_VOLUME").Value.Equals(DBNull.Value) Then 'DS_ESPECIE_VOLUME
                                        sqlComando.Append(" null, ")
                                    Else
                                        ' For these volume descriptions, dots are removed as well
                                        ' as single quotes being doubled.
                                        sqlComando.Append(String.Format(" '{0}', ", objRecord.Fields("DS_ESPECIE_VOLUME").Value.ToString.Replace(".", "").Replace("'", "''")))
                                    End If
                                    If objRecord.Fields("DS_MARCA_VOLUME").Value.Equals(DBNull.Value) Then 'DS_MARCA_VOLUME
                                        sqlComando.Append(" null, ")
                                    Else
                                        sqlComando.Append(String.Format(" '{0}', ", objRecord.Fields("DS_MARCA_VOLUME").Value.ToString.Replace(".", "").Replace("'", "''")))
                                    End If
                                    sqlComando.Append(String.Format(" {0}, {1}, ", Replace(CDbl(objRecord.Fields("NR_QUANTIDADE_VOLUME").Value.ToString.Replace(".", "")), ",", "."), Replace(CDbl(objRecord.Fields("NR_PESO_LIQUIDO_VOLUME").Value.ToString.Replace(".", "")), ",", "."))) 'NR_QUANTIDADE_VOLUME, NR_PESO_LIQUIDO_VOLUME
                                    sqlComando.Append(String.Format(" {0}, {1}, ", Replace(CDbl(objRecord.Fields("NR_PESO_BRUTO_VOLUME").Value.ToString.Replace(".", "")), ",", "."), Replace(CDbl(objRecord.Fields("NR_VOLUME").Value.ToString.Replace(".", "")), ",", "."))) 'NR_PESO_BRUTO_VOLUME, NR_VOLUME
                                    If objRecord.Fields("DS_UNIDADE_VOLUME").Value.Equals(DBNull.Value) Then 'DS_UNIDADE_VOLUME
                                        sqlComando.Append(" null, ")
                                    Else
                                        sqlComando.Append(String.Format(" '{0}', ", objRecord.Fields("DS_UNIDADE_VOLUME").Value.ToString.Replace("'", "''")))
                                    End If
                                    If objRecord.Fields("CD_ID_VOLUME").Value.Equals(DBNull.Value) Then 'CD_ID_VOLUME
                                        sqlComando.Append(" null, ")
                                    Else
                                        sqlComando.Append(String.Format(" {0}, ", objRecord.Fields("CD_ID_VOLUME").Value))
                                    End If
                                    ' X_PROMOCAO is quoted as it stands, with no null check.
                                    sqlComando.Append(String.Format("'{0}', ", objRecord.Fields("X_PROMOCAO").Value)) 'X_PROMOCAO
                                    If objRecord.Fields("CD_TABELA_PRECO").Value.Equals(DBNull.Value) Then 'CD_TABELA_PRECO
                                        sqlComando.Append(" null, ")
                                    Else
                                        sqlComando.Append(String.Format(" {0}, ", objRecord.Fields("CD_TABELA_PRECO").Value.ToString.Replace(".", "")))
                                    End If
                                    sqlComando.Append(String.Format(" {0}, ", Replace(CDbl(objRecord.Fields("VL_DESCONTO_AUTOMATICO").Value.ToString.Replace(".", "")), ",", "."))) 'VL_DESCONTO_AUTOMATICO
                                    sqlComando.Append(String.Format(" {0}, {1}, ", Replace(CDbl(objRecord.Fields("PR_DESCONTO_AUTOMATICO").Value.ToString.Replace(".", "")), ",", "."), Replace(CDbl(objRecord.Fields("NR_QUANTIDADE_FATURADA").Value.ToString.Replace(".", "")), ",", "."))) 'PR_DESCONTO_AUTOMATICO, NR_QUANTIDADE_FATURADA
                                    sqlComando.Append(String.Format(" {0}, {1}, ", Replace(CDbl(objRecord.Fields("VL_UNITARIO_VENDA").Value.ToString.Replace(".", "")), ",", "."), Replace(CDbl(objRecord.Fields("AL_ICMS_ANTIGA").Value.ToString.Replace(".", "")), ",", "."))) 'VL_UNITARIO_VENDA, AL_ICMS_ANTIGA
                                    sqlComando.Append(String.Format(" {0}, {1}, ", Replace(CDbl(objRecord.Fields("VL_BASE_II").Value.ToString.Replace(".", "")), ",", "."), Replace(CDbl(objRecord.Fields("VL_II").Value.ToString.Replace(".", "")), ",", "."))) 'VL_BASE_II, VL_II
                                    sqlComando.Append(String.Format(" {0}, ", Replace(CDbl(objRecord.Fields("PR_REDUCAO_ST").Value.ToString.Replace(".", "")), ",", "."))) 'PR_REDUCAO_ST
                                    If objRecord.Fields("CD_CLASSIFICACAO_ENTIDADE").Value.Equals(DBNull.Value) Then 'CD_CLASSIFICACAO_ENTIDADE
                                        sqlComando.Append(" null, ")
                                    Else
                                        sqlComando.Append(String.Format(" {0}, ", objRecord.Fields("CD_CLASSIFICACAO_ENTIDADE").Value))
                                    End If
                                    sqlComando.Append(String.Format(" {0}, {1}, ", Replace(CDbl(objRecord.Fields("VL_M2").Value.ToString.Replace(".", "")), ",", "."), Replace(CDbl(objRecord.Fields("VL_BASE_PIS").Value.ToString.Replace(".", "")), ",", "."))) 'VL_M2, VL_BASE_PIS
                                    sqlComando.Append(String.Format(" {0}, {1}, ", Replace(CDbl(objRecord.Fields("VL_BASE_COFINS").Value.ToString.Replace(".", "")), ",", "."), Replace(CDbl(objRecord.Fields("NR_ALTURA_ITEM").Value.ToString.Replace(".", "")), ",", "."))) 'VL_BASE_COFINS, NR_ALTURA_ITEM
                                    sqlComando.Append(String.Format(" {0}, {1}, ", Replace(CDbl(objRecord.Fields("NR_LARGURA_ITEM").Value.ToString.Replace(".", "")), ",", "."), Replace(CDbl(objRecord.Fields("VL_FRETE_FOB").Value.ToString.Replace(".", "")), ",", "."))) 'NR_LARGURA_ITEM, VL_FRETE_FOB
                                    sqlComando.Append(String.Format(" {0}, {1}, ", Replace(CDbl(objRecord.Fields("VL_M2_CALCULADO").Value.ToString.Replace(".", "")), ",", "."), Replace(CDbl(objRecord.Fields("VL_UNITARIO_FRETE").Value.ToString.Replace(".", "")), ",", "."))) 'VL_M2_CALCULADO, VL_UNITARIO_FRETE
                                    If objRecord.Fields("DS_COMANDO").Value.Equals(DBNull.Value) Then 'DS_COMANDO
                                        sqlComando.Append(" null, ")
                                    Else
                                        sqlComando.Append(String.Format(" '{0}', ", objRecord.Fields("DS_COMANDO").Value.ToString.Replace("'", "''")))
                                    End If
                                    If objRecord.Fields("DS_MODELO").Value.Equals(DBNull.Value) Then 'DS_MODELO
                                        sqlComando.Append(" null, ")
                                    Else
                                        sqlComando.Append(String.Format(" '{0}',", objRecord.Fields("DS_MODELO").Value.ToString.Replace("'", "''")))
                                    End If

                                    sqlComando.Append(String.Format(" {0},  ", Replace(CDbl(objRecord.Fields("VL_MARGEM_CALCULADA").Value.ToString.Replace(".", "")), ",", "."))) 'VL_MARGEM_CALCULADA
                                    sqlComando.Append(String.Format(" {0}, {1}, ", Replace(CDbl(objRecord.Fields("PR_MARGEM_CALCULADA").Value.ToString.Replace(".", "")), ",", "."), Replace(CDbl(objRecord.Fields("PR_LUCRO_CALCULADO").Value.ToString.Replace(".", "")), ",", "."))) 'PR_MARGEM_CALCULADA, PR_LUCRO_CALCULADO
                                    sqlComando.Append(String.Format(" {0}, {1},  ", Replace(CDbl(objRecord.Fields("VL_UNITARIO_LIQUIDO").Value.ToString.Replace(".", "")), ",", "."), Replace(CDbl(objRecord.Fields("VL_TOTAL_LIQUIDO").Value.ToString.Replace(".", "")), ",", "."))) 'VL_UNITARIO_LIQUIDO, VL_TOTAL_LIQUIDO
                                    sqlComando.Append(String.Format(" {0}, ", Replace(CDbl(objRecord.Fields("VL_RECEITA_PIS_COFINS").Value.ToString.Replace(".", "")), ",", ".")))
                                    If objRecord.Fields("CD_ALMOXARIFADO").Value.Equals(DBNull.Value) Then 'CD_ALMOXARIFADO
                                        sqlComando.Append(" null, ")
                                    Else
                                        sqlComando.Append(String.Format(" {0},  ", objRecord.Fields("CD_ALMOXARIFADO").Value))
                                    End If
                                    If objRecord.Fields("CD_VENDEDOR_INDICADOR").Value.Equals(DBNull.Value) Then 'CD_VENDEDOR_INDICADOR
                                        sqlComando.Append(" null, ")
                                    Else
                                        sqlComando.Append(String.Format(" {0}, ", objRecord.Fields("CD_VENDEDOR_INDICADOR").Value))
                                    End If
                                    If objRecord.Fields("CD_UNIDADE_INDICE").Value.Equals(DBNull.Value) Then 'CD_UNIDADE_INDICE
                                        sqlComando.Append(" null, ")
                                    Else
                                        sqlComando.Append(String.Format(" {0}, ", objRecord.Fields("CD_UNIDADE_INDICE").Value))
                                    End If
                                    If objRecord.Fields("CD_NOME_PROMOCAO").Value.Equals(DBNull.Value) Then 'CD_NOME_PROMOCAO
                                        sqlComando.Append(" null, ")
                                    Else
                                        sqlComando.Append(String.Format(" {0}, ", objRecord.Fields("CD_NOME_PROMOCAO").Value))
                                    End If
                                    If objRecord.Fields("DT_INICIO_PROMOCAO").Value.Equals(DBNull.Value) Then 'DT_INICIO_PROMOCAO
                                        sqlComando.Append(" null, ")
                                    Else
                                        sqlComando.Append(String.Format(" '{0}', ", FormartarDataUniversal(CStr(objRecord.Fields("DT_INICIO_PROMOCAO").Value))))
                                    End If
                                    If objRecord.Fields("DT_FIM_PROMOCAO").Value.Equals(DBNull.Value) Then 'DT_FIM_PROMOCAO
                                        sqlComando.Append(" null, ")
                                    Else
                                        sqlComando.Append(String.Format(" '{0}', ", FormartarDataUniversal(CStr(objRecord.Fields("DT_FIM_PROMOCAO").Value))))
                                    End If
                                    If objRecord.Fields("DS_DESCONTO_CASCATA").Value.Equals(DBNull.Value) Then 'DS_DESCONTO_CASCATA
                                        sqlComando.Append(" null, ")
                                    Else
                                        sqlComando.Append(String.Format(" '{0}', ", objRecord.Fields("DS_DESCONTO_CASCATA").Value.ToString.Replace("'", "''")))
                                    End If
                                    If objRecord.Fields("CD_USUARIO_AUTORIZOU_DESCONTO").Value.Equals(DBNull.Value) Then 'CD_USUARIO_AUTORIZOU_DESCONTO
                                        sqlComando.Append(" null, ")
                                    Else
                                        sqlComando.Append(String.Format(" '{0}',  ", objRecord.Fields("CD_USUARIO_AUTORIZOU_DESCONTO").Value))
                                    End If
                                    sqlComando.Append(String.Format(" {0}, {1}, ", Replace(CDbl(objRecord.Fields("NR_VOLUMES_CALCULADOS").Value.ToString.Replace(".", "")), ",", "."), Replace(CDbl(objRecord.Fields("VL_UNITARIO_SEM_TROCA").Value.ToString.Replace(".", "")), ",", "."))) 'NR_VOLUMES_CALCULADOS, VL_UNITARIO_SEM_TROCA
                                    sqlComando.Append(String.Format(" {0}, {1},  ", Replace(CDbl(objRecord.Fields("NR_QUANTIDADE_PRODUTO_PRINCIPAL_FT").Value.ToString.Replace(".", "")), ",", "."), Replace(CDbl(objRecord.Fields("VL_DESCONTO_PIS_COFINS").Value.ToString.Replace(".", "")), ",", "."))) 'NR_QUANTIDADE_PRODUTO_PRINCIPAL_FT, VL_DESCONTO_PIS_COFINS
                                    If objRecord.Fields("NR_ITEM_ORDEM_COMPRA").Value.Equals(DBNull.Value) Then 'NR_ITEM_ORDEM_COMPRA
                                        sqlComando.Append(" null, ")
                                    Else
                                        sqlComando.Append(String.Format(" '{0}', ", objRecord.Fields("NR_ITEM_ORDEM_COMPRA").Value))
                                    End If
                                    If objRecord.Fields("DS_PEDIDO_COMPRA").Value.Equals(DBNull.Value) Then 'DS_PEDIDO_COMPRA
                                        sqlComando.Append(" null, ")
                                    Else
                                        sqlComando.Append(String.Format("'{0}', ", objRecord.Fields("DS_PEDIDO_COMPRA").Value.ToString.Replace("'", "''")))
                                    End If
                                    If objRecord.Fields("VL_LARGURA").Value.Equals(DBNull.Value) Then 'VL_LARGURA
                                        sqlComando.Append(" null, ")
                                    Else
                                        sqlComando.Append(String.Format("{0}, ", Replace(CDbl(objRecord.Fields("VL_LARGURA").Value.ToString.Replace(".", "")), ",", ".")))
                                    End If
                                    ' The last value closes the VALUES list with the parenthesis,
                                    ' so this branch must remain the final append.
                                    If objRecord.Fields("VL_ALTURA").Value.Equals(DBNull.Value) Then 'VL_ALTURA
                                        sqlComando.Append(" null )")
                                    Else
                                        sqlComando.Append(String.Format("{0} )", Replace(CDbl(objRecord.Fields("VL_ALTURA").Value.ToString.Replace(".", "")), ",", ".")))
                                    End If
                                    ' Runs one INSERT per matched grid row before the next row's
                                    ' statement is built.
                                    CnBanco.Execute(sqlComando.ToString)
                                End If
                            End If
                        End If
                    Next
                End With
                ' Recalculates the order totals once all items are back. It runs before
                ' Transacao_Finalizar, so an error here reaches the Catch that calls
                ' Transacao_Cancelar.
                CnBanco.Execute(String.Format("SP_TOTAL_PEDIDOS {0}", _codigoSolicitacaoTransferencia))
                Transacao_Finalizar(Me)

                ' The work rows are cleared only after the commit. The flag is set before Close so
                ' that FormClosing reports True.
                LimparTabelaTemporaria()
                _lotesInseridos = True
                Me.Close()
            Catch ex As Exception
                ' On failure the form stays open with the grid and work table as they were, so OK
                ' can be tried again.
                Transacao_Cancelar(Me)
                Trata_Erros(ex.Message & " " & vbNewLine & "Natureza do Evento:  " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Deletes every row of Tabela whose Campo equals Valor, one at a time through an updatable ADO
    ''' recordset, and shows progress in the main form's status bar. All three arguments are
    ''' formatted straight into the SQL, with Valor as a bare number. An empty table name returns at
    ''' once.
    ''' </summary>
    Private Sub RemoverTodosItensPedido(ByVal Tabela As String, ByVal Campo As String, ByVal Valor As String)
        Try
            If Len(Tabela) = 0 Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens a Excluir."
            Application.DoEvents()

            Dim RstItens As Recordset = New RecordsetClass
            Dim SqlItens As String = "" : Dim SqlCampos As String = String.Empty
            With RstItens
                .ActiveConnection = CnBanco
                ' 3 is the value of adUseClient.
                .CursorLocation = 3 'UseClient
                Try
                    If String.IsNullOrWhiteSpace(SqlCampos) Then
                        SqlItens = String.Format("SELECT {0}.{1}, CD_USUARIOAT FROM {2} WHERE ( {3}.{4} = {5} )", Tabela, Campo, Tabela, Tabela, Campo, Valor)
                    Else
                        SqlItens = String.Format("SELECT {0}.{1},{2}CD_USUARIOAT FROM {3} WHERE ({4}.{5} = {6})", Tabela, Campo, SqlCampos, Tabela, Tabela, Campo, Valor)
                    End If
                    .Open(SqlItens, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                Catch
                    ' If the query that also selects CD_USUARIOAT fails to open, it is retried
                    ' selecting only the key column.
                    SqlItens = String.Format("SELECT {0}.{1} FROM {2} WHERE ({3}.{4} = {5} )", Tabela, Campo, Tabela, Tabela, Campo, Valor)
                    .Open(SqlItens, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                End Try
                SqlItens = String.Empty
                If .RecordCount > 0 Then
                    ' Deletes the current row and moves on until EOF. DoEvents lets the status bar
                    ' repaint during a long run of deletes.
                    Do Until .EOF
                        frm_Principal.st_Status.Text = "Aguarde... Excluíndo Itens Relacionados."
                        Application.DoEvents()
                        .Delete(AffectEnum.adAffectCurrent)
                        .MoveNext()
                    Loop
                End If
                .Close() : RstItens = Nothing
            End With
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The error is reported and not rethrown, so the caller cannot tell whether all rows
            ' were removed.
            Trata_Erros(ex.Message & " " & vbNewLine & "Natureza do Evento:  " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a one-line lot description for DS_OBS from SEL_LOTES. It starts with 'Lote: ' and the
    ''' lot name, then adds the Safra, safra description, Espécie, Peneira and Certificado parts,
    ''' each left out when its column is null. Example: DS_LOTE L1 with only CD_SAFRA 5 filled gives
    ''' 'Lote: L1 Safra: 5 '. If the lot is not found, the result is an empty string.
    ''' </summary>
    Private Function RetornarLoteObservacao(numeroLote As Long) As String
        Dim dadosLote As New StringBuilder
        Dim rstLote As Recordset = New RecordsetClass
        Try
            If IsNumeric(numeroLote) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lote."
                Application.DoEvents()
                With rstLote
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Dim sqlConsulta As String = (String.Format("SELECT DS_LOTE, CD_SAFRA, DS_SAFRA, DS_ESPECIE, DS_PENEIRA, DS_CERTIFICADO FROM DBO.SEL_LOTES WHERE CD_LOTE = {0}", numeroLote))

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rstLote, sqlConsulta)
                    sqlConsulta = String.Empty
                    If rstLote.RecordCount > 0 Then
                        dadosLote.Append(String.Format("Lote: {0} ", rstLote.Fields("DS_LOTE").Value))
                        dadosLote.Append(IIf(IsDBNull(rstLote.Fields("CD_SAFRA").Value), "", String.Format("Safra: {0} ", rstLote.Fields("CD_SAFRA").Value)))
                        dadosLote.Append(IIf(IsDBNull(rstLote.Fields("DS_SAFRA").Value), "", String.Format("{0} ", rstLote.Fields("DS_SAFRA").Value)))
                        dadosLote.Append(IIf(IsDBNull(rstLote.Fields("DS_ESPECIE").Value), "", String.Format("Espécie: {0} ", rstLote.Fields("DS_ESPECIE").Value)))
                        dadosLote.Append(IIf(IsDBNull(rstLote.Fields("DS_PENEIRA").Value), "", String.Format("Peneira: {0} ", rstLote.Fields("DS_PENEIRA").Value)))
                        dadosLote.Append(IIf(IsDBNull(rstLote.Fields("DS_CERTIFICADO").Value), "", String.Format("Certificado: {0} ", rstLote.Fields("DS_CERTIFICADO").Value)))
                    End If

                End With
            End If
            Return dadosLote.ToString
        Catch ex As Exception
            ' This path ends the function without a Return, so the caller receives Nothing.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        Finally
            ' State 1 is adStateOpen. Closing only an open recordset avoids a second error when
            ' the query never opened.
            If rstLote.State = 1 Then rstLote.Close()
            rstLote = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Writes the lotted items of a transfer request to TMP_IMPORTAR_LANCAMENTOS. Nothing is
    ''' written unless every work-table row has a lot. Inside the transaction, the current user's
    ''' earlier import lines are removed and one line is inserted per grid row. Each line has the
    ''' material's VL_VENDA as unit price and the CME of the company's transfer document type.
    ''' </summary>
    Private Sub FinalizarControleLotesSolicitacaoCompra()
        If ValidarTodosProdutosComLoteInformado() Then
            If Transacao_Iniciar(Me) Then
                ' Held as the SQL text NULL so it can go straight into the VALUES list when no
                ' default warehouse applies.
                Dim codigoAlmoxarifado As String = "NULL"
                ' The CME is the one on the company's document type marked X_TRANSFERENCIA = 1,
                ' and its description is then looked up by that code.
                Dim codigoCme As Long = retornarValorConsulta(Of Long)(String.Format("Select CD_CME FROM TBL_TIPO_DOCUMENTOS WHERE X_TRANSFERENCIA = 1 And CD_EMPRESA = {0}", Variaveis.Codigo_Empresa), 0, False)
                Dim descricaoCme As String = retornarValorConsulta(Of String)(String.Format("Select DS_CME FROM TBL_CME WHERE CD_CME = {0}", codigoCme), "", False)

                Dim empresaUsaControleAlmoxarifado As Boolean = retornarValorConsulta(Of Boolean)(String.Format("Select X_USA_CONTROLE_ALMOXARIFADO FROM TBL_EMPRESAS WHERE CD_EMPRESA = {0}", Variaveis.Codigo_Empresa), False, False)
                ' A real warehouse code replaces NULL only when the company uses warehouse control
                ' and the branch's default warehouse is greater than 0.
                If empresaUsaControleAlmoxarifado Then
                    Dim codigoAlmoxarifadoPadraoFilial As Long = retornarValorConsulta(Of Long)(String.Format("Select CD_ALMOXARIFADO_PADRAO FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {0}", Variaveis.Codigo_Filial), 0, False)
                    If codigoAlmoxarifadoPadraoFilial > 0 Then
                        codigoAlmoxarifado = codigoAlmoxarifadoPadraoFilial.ToString()
                    End If
                End If

                Try
                    ' Clears all of the current user's import lines, not only this request's
                    ' lines, so the table holds just this run's lines for that user.
                    RemoverSolicitacaoItensImportar()
                    For linhaGrid As Integer = 0 To dgv_Produtos.RowCount - 1
                        Dim sqlComando = New StringBuilder

                        ' The material description comes from the request view matched on request
                        ' and material, not from the grid.
                        Dim descricaoMaterial As String = retornarValorConsulta(Of String)(String.Format("Select DS_MATERIAL_CADASTRO FROM SEL_COMPRAS_SOLICITACAO_ITENS WHERE CD_SOLICITACAO = {0} And CD_MATERIAL = {1}", _codigoSolicitacaoTransferencia, dgv_Produtos.Rows(linhaGrid).Cells("CD_MATERIAL").Value), Nothing, False)
                        Dim valorProduto As Double = retornarValorConsulta(Of Double)(String.Format("Select VL_VENDA FROM TBL_MATERIAIS WHERE CD_MATERIAL = {0}", dgv_Produtos.Rows(linhaGrid).Cells("CD_MATERIAL").Value), 0, False)

                        sqlComando.Append("INSERT INTO TMP_IMPORTAR_LANCAMENTOS ( ")
                        sqlComando.Append("           CD_LANCAMENTO, CD_ITEM, CD_MATERIAL, ")
                        sqlComando.Append("           DS_MATERIAL, CD_CME, DS_CME, DS_UNIDADE, ")
                        sqlComando.Append("           CD_USUARIO, CD_ALMOXARIFADO, NR_QUANTIDADE, ")
                        sqlComando.Append("           VL_UNITARIO, ")
                        sqlComando.Append("           VL_TOTAL, ")
                        sqlComando.Append("           CD_IMPORTACAO, CD_LOTE ")
                        sqlComando.Append("       ) ")
                        sqlComando.Append("VALUES ( ")
                        ' CD_LANCAMENTO and CD_IMPORTACAO both receive the request code. CD_ITEM
                        ' is renumbered from 1 in grid order, so lot splits of one item get
                        ' separate item numbers.
                        sqlComando.Append(String.Format("          {0}, {1}, {2}, ", _codigoSolicitacaoTransferencia, linhaGrid + 1, dgv_Produtos.Rows(linhaGrid).Cells("CD_MATERIAL").Value)) 'CD_LANCAMENTO, CD_ITEM, CD_MATERIAL
                        sqlComando.Append(String.Format("          '{0}', {1}, '{2}', '{3}', ", Replace(descricaoMaterial, "'", "''"), codigoCme, Replace(descricaoCme, "'", "''"), Convert.ToString(dgv_Produtos.Rows(linhaGrid).Cells("DS_UNIDADE").Value).Replace("'", "''"))) 'DS_MATERIAL, CD_CME, DS_CME, DS_UNIDADE
                        ' The quantity text only has commas swapped for dots; unlike the order
                        ' path, dots are not stripped first.
                        sqlComando.Append(String.Format("          {0}, {1}, {2}, ", Variaveis.Codigo_Usuario, codigoAlmoxarifado, dgv_Produtos.Rows(linhaGrid).Cells("NR_QUANTIDADE").Value.ToString.Replace(",", "."))) 'CD_USUARIO, CD_ALMOXARIFADO, NR_QUANTIDADE
                        sqlComando.Append(String.Format("          {0}, ", valorProduto.ToString.Replace(",", "."))) 'VL_UNITARIO
                        ' The total is VL_VENDA times the grid quantity: 12.5 × 4 gives 50.
                        sqlComando.Append(String.Format("          {0}, ", (valorProduto * CDbl(dgv_Produtos.Rows(linhaGrid).Cells("NR_QUANTIDADE").Value)).ToString.Replace(",", "."))) 'VL_TOTAL
                        ' CD_LOTE is written bare. The validation at the start already checked
                        ' that no work-table row for this request lacks a lot.
                        sqlComando.Append(String.Format("          {0}, {1} ", _codigoSolicitacaoTransferencia, dgv_Produtos.Rows(linhaGrid).Cells("CD_LOTE").Value)) 'CD_IMPORTACAO, CD_LOTE
                        sqlComando.Append("       ) ")

                        CnBanco.Execute(sqlComando.ToString)
                    Next

                    ' The commit comes before the work table is cleared, and the flag is set
                    ' before Close so that the event reports True.
                    Transacao_Finalizar(Me)
                    LimparTabelaTemporaria()
                    _lotesInseridos = True
                    Me.Close()
                Catch ex As Exception
                    Transacao_Cancelar(Me)
                    Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
                End Try
            End If
        Else

            ' The form stays open so lots can still be assigned before OK is pressed again.
            MsgBox("Existem produtos sem lote informado. Verifique.", MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Keyed by user rather than by request, so one user's earlier import lines for any request are
    ''' discarded.
    ''' </summary>
    Private Sub RemoverSolicitacaoItensImportar()
        CnBanco.Execute(String.Format("DELETE FROM TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = {0} ", Variaveis.Codigo_Usuario))
    End Sub

    ''' <summary>
    ''' Asks for any row of this request that has no lot. Such a row returns 0, which reads as
    ''' False. When no such row exists, the result is the True passed as the second argument to
    ''' retornarValorConsulta.
    ''' </summary>
    Private Function ValidarTodosProdutosComLoteInformado() As Boolean
        Return retornarValorConsulta(Of Boolean)(String.Format("SELECT TOP(1) 0 FROM TMP_COMPRAS_SOLICITACAO_ITENS WHERE CD_SOLICITACAO = {0} AND CD_LOTE IS NULL", _codigoSolicitacaoTransferencia), True, False)
    End Function

#End Region

End Class
