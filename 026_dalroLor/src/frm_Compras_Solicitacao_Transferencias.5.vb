' Manages the item lines of a purchase transfer request on this form. Items are saved through the
' shared recordset TbSolicitacaoItens, and the grid is then reloaded from the items view. Requests
' that stock be validated route through ValidarLote, which may split the quantity across lots and
' save those lines itself. Before the request's stock is checked, the code renumbers CD_ITEM,
' rebuilds the temporary validation table and gates the buttons by the user's permissions. Every
' method reports its failures to Procedures.Trata_Erros instead of throwing, and lbl_Cod and
' lbl_ID carry the request and item keys between the methods.
Partial Public Class frm_Compras_Solicitacao_Transferencias
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Renumbers the request's items into an unbroken sequence starting at 1, in their current
    ''' CD_ITEM order; for example items 1, 3 and 4 become 1, 2 and 3. Each UPDATE uses the old
    ''' number as read from the client-side cursor, and since the rows are visited in ascending
    ''' order a row's new number is never above its old one.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim Tabela As New ADODB.Recordset
            Dim Sql As String = ""

            With Tabela
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3 'ADODB.CursorLocationEnum.adUseClient

                Sql = "SELECT * FROM DBO.TBL_COMPRAS_SOLICITACAO_ITENS WHERE (CD_SOLICITACAO = " & lbl_Cod.Text & ") ORDER BY CD_ITEM"

                Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Tabela, Sql)
                Sql = String.Empty

                If .RecordCount > 0 Then
                    Dim Item As Integer = 1

                    .MoveFirst()

                    While .EOF = False
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_SOLICITACAO_ITENS " &
                                                  "SET CD_ITEM = " & Item &
                                                  " WHERE (CD_SOLICITACAO = " & lbl_Cod.Text & ") " &
                                                  "AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                        Item += 1

                        .MoveNext()
                    End While
                End If

                .Close()
                Tabela = Nothing
            End With
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                   "Natureza do Evento: " &
                                   Reflection.MethodBase.GetCurrentMethod().Name,
                                   Name, Nothing)
        End Try
    End Sub

    Private Sub Alinha_Header()

    End Sub

    ''' <summary>
    ''' Checks the stock for the whole request and returns True when it may proceed. If the check is
    ''' switched off, the result is True at once. If an exception is caught, the function ends
    ''' without a Return and yields False, the Boolean default.
    ''' </summary>
    Private Function Validar_Estoque() As Boolean
        Try
            If Not X_Valida_Estoque Then Return True

            ' Clearing the shared description first lets text left by an earlier call be told
            ' apart from problems found now, because Verifica_Estoque_Material is expected to
            ' write them here.
            Variaveis.txt_DescCampo = ""

            frm_Principal.st_Status.Text = "Aguarde... Verificando Estoque."
            Application.DoEvents()

            Dim Tabela As New ADODB.Recordset
            Dim Sql As String = ""

            With Tabela
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3 'ADODB.CursorLocationEnum.adUseClient

                ' Quantities are summed per material and storeroom, so two lines of 5 and 3 for
                ' the same pair are checked as a single demand of 8. The CME and lot columns are
                ' constant zeros, so these are not part of the check here.
                Sql = "SELECT SUM(NR_QUANTIDADE) AS NR_QUANTIDADE, CD_MATERIAL, 0 AS CD_CME, 0 AS CD_LOTE, " &
                      "ISNULL(CD_ALMOXARIFADO,0) AS CD_ALMOXARIFADO " &
                      "FROM DBO.SEL_COMPRAS_SOLICITACAO_ITENS " &
                      "WHERE CD_SOLICITACAO = " & lbl_Cod.Text &
                      " GROUP BY CD_MATERIAL, CD_ALMOXARIFADO"

                Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Tabela, Sql)
                Sql = String.Empty

                If .RecordCount > 0 Then
                    frm_Principal.st_Status.Text = "Aguarde... Limpando Dados Temporários."
                    Application.DoEvents()

                    ' The user's previous validation rows are removed before new ones are
                    ' generated, so the validation form only shows this run. This only happens
                    ' when the request has items.
                    ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_VALIDACAO_ESTOQUE WHERE CD_USUARIO = " & Codigo_Usuario)

                    While .EOF = False
                        Verifica_Estoque_Material(.Fields("CD_CME").Value, .Fields("CD_MATERIAL").Value, txt_Filial.Text, .Fields("NR_QUANTIDADE").Value, .Fields("CD_LOTE").Value, .Fields("CD_ALMOXARIFADO").Value, False, False, 0, False)

                        .MoveNext()
                    End While
                End If

                .Close()
                Tabela = Nothing
            End With

            ' The result is copied before the validation form opens, so the return value rests on
            ' what this check produced, whatever the form does to the shared variable afterward.
            Dim Valida_Estoque As String = Variaveis.txt_DescCampo

            If Trim(Variaveis.txt_DescCampo) <> "" Then
                Centra_Pesquisa_Sem_Maximizar(frm_Validacao_Estoque)
            Else
                MsgBox("Estoque sem Restrições!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            End If

            If Trim(Valida_Estoque) <> "" Then Return False

            Return True
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                   "Natureza do Evento: " &
                                   Reflection.MethodBase.GetCurrentMethod().Name,
                                   Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Sets the item fields and buttons for a command: 1 prepares a new item, 3 enables editing and
    ''' 4 restores the idle state after saving or cancelling. Any other value only updates the
    ''' status text.
    ''' </summary>
    Private Sub Controla_Botoes_Itens(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' A user with none of include, delete or alter rights gets locked fields and disabled
            ' buttons whatever the command, so that check comes before the Select.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then

                Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1  'Novo
                        If TbPermissoes.Fields!X_INCLUIR.Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        Procedures.Configura_Campos(Me)

                        ' Resetting both audit vectors to a single element tells Gravar_Itens
                        ' there is no earlier snapshot to compare, because it only writes the
                        ' audit when the previous vector holds more than one element.
                        ReDim Vetor_Dados_Atual_Itens(0)
                        ReDim Vetor_Dados_Anterior_Itens(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        If txt_Produto.Enabled = True Then txt_Produto.Focus()

                        txt_NrQuantidade.Text = 0
                        lbl_ID.Text = ""
                        ed_Item.Text = ""
                        txt_Produto.Text = ""
                        txt_Lote.Text = ""
                        lbl_Produto.Text = ""
                        lbl_Unidade.Text = ""
                        lbl_Lote.Text = ""

                        ' Lot editing and field formats are applied after the fields are cleared,
                        ' so they act on the empty values of the new item.
                        ControlarEdicaoLote()

                        Formata_Campos()

                        frm_Principal.ErrorProvider.Clear()
                    ' Without alter permission this branch changes nothing, leaving the buttons as
                    ' they were.
                    Case 3  'Alterar
                        If TbPermissoes.Fields!X_ALTERAR.Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            Procedures.Configura_Campos(Me)

                            If TbPermissoes.Fields!X_EXCLUIR.Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True
                        End If
                    Case 4  'Salvar And Cancelar
                        Habilita_Campo(2, Me)

                        If TbPermissoes.Fields!X_INCLUIR.Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False

                        If TbPermissoes.Fields!X_ALTERAR.Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                   "Natureza do Evento: " &
                                   Reflection.MethodBase.GetCurrentMethod().Name,
                                   Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the item grid from the items view through a new DataSet and BindingSource, and puts
    ''' back the selection and scroll position that Linha_Atual and iTopRow hold.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim DsDados As New DataSet
            Dim ObjBs As New BindingSource
            Dim Sql As String = ""
            Dim iCodigo As Long = 0

            ' A request that has not been saved yet has no numeric code, so the query uses 0 and
            ' the SQL stays valid.
            If IsNumeric(lbl_Cod.Text) Then iCodigo = CLng(lbl_Cod.Text)

            ' Every row gets the constant text 'Remover' in the X_EXCLUIR_PRODUTO column, next to
            ' the item data.
            Sql = "SELECT CD_ID, CD_ITEM, CD_MATERIAL, DS_MATERIAL, NR_QUANTIDADE, DS_LOTE, CD_LOTE, " &
                  "'Remover' AS X_EXCLUIR_PRODUTO " &
                  "FROM DBO.SEL_COMPRAS_SOLICITACAO_ITENS WHERE (CD_SOLICITACAO = " &
                  iCodigo & ") ORDER BY CD_ITEM ASC"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Loading_Inicia(False)
            Procedures.Set_Data_Pesquisa(Sql, DsDados, "SEL_COMPRAS_SOLICITACAO_ITENS", 0)

            ObjBs.DataSource = DsDados
            ObjBs.DataMember = DsDados.Tables(0).TableName

            With dgv_Detalhamento
                .DataSource = ObjBs

                If .RowCount = 0 Then
                    frm_Principal.st_Status.Text = "Nenhum Registro Localizado."
                Else
                    ' Linha_Atual must lie within the reloaded rows. An index out of range raises
                    ' an exception, which the handler below reports, and that skips Loading_Fim.
                    If Linha_Atual >= 0 Then
                        .Rows(0).Selected = False
                        .Rows(Linha_Atual).Selected = True
                        .Rows(Linha_Atual).Cells(0).Selected = True
                        .FirstDisplayedScrollingRowIndex = iTopRow
                    End If
                End If
            End With

            Loading_Fim(False)

            Dim Ind_Matriz As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                   "Natureza do Evento: " &
                                   Reflection.MethodBase.GetCurrentMethod().Name,
                                   Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the item being edited. Comando 0 clears the screen for another item afterward. With
    ''' gravacaoAutomaticaLote set, the item comes from lot distribution and skips the duplicate
    ''' check, the pending-request check and the lot check.
    ''' </summary>
    Private Sub Gravar_Itens(ByVal Comando As Byte, Optional gravacaoAutomaticaLote As Boolean = False)
        Try
            ' An item needs a parent request, so the header is saved first. If it still has no
            ' code after that, nothing is written.
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            End If

            If btn_Salvar.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' These checks only mark the fields on the ErrorProvider, and ValidarCamposTela later
            ' turns any mark into a stop. Text that is not numeric in the quantity makes CDbl
            ' throw, and the handler catches it.
            If Not IsNumeric(txt_Produto.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If CDbl(txt_NrQuantidade.Text) <= 0 Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "A Quantidade deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If

            If gravacaoAutomaticaLote = False Then
                Verifica_Permite_Item_Duplicado(lbl_ID.Text, txt_Produto, "CD_MATERIAL", dgv_Detalhamento, False)
            End If

            If ValidarCamposTela() = False Then
                Exit Sub
            End If

            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Solicitação Pendente para o Produto."
            Application.DoEvents()

            If Not gravacaoAutomaticaLote Then
                ' Counts other requests from the same origin branch with status 1 or 3 that hold
                ' this material. The user must confirm before the item is added; No is the default
                ' button.
                If Busca_Count("SEL_COMPRAS_SOLICITACAO_ITENS", "CD_SOLICITACAO <> " &
                               CLng(lbl_Cod.Text) & " AND (CD_STATUS = 1 OR CD_STATUS = 3) AND (CD_FILIAL_ORIGEM = " &
                               CLng(txt_Filial.Text) & ") AND (CD_MATERIAL = " & CLng(txt_Produto.Text) & ")") > 0 Then

                    If MsgBox("Existe Solicitação Pendente para o Produto Atual!" & vbNewLine &
                              "Confirma Lançar Produto na Solicitação Atual?",
                              MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then

                        txt_Produto.Focus()

                        Exit Sub
                    End If
                End If
            End If

            ' ValidarLote may save the quantity as automatic lot lines and return False. In that
            ' case the typed line itself is not written.
            If Not ValidarLote(gravacaoAutomaticaLote) Then Exit Sub

            If Not IsDBNull(TbSolicitacao.Fields("CD_ALMOXARIFADO_PADRAO_ORIGEM").Value) Then
                Cod_Almoxarifado_Padrao = TbSolicitacao.Fields("CD_ALMOXARIFADO_PADRAO_ORIGEM").Value
            Else
                Cod_Almoxarifado_Padrao = ""
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            ' The shared recordset may still be open on the services table. It is closed so that
            ' the next step reopens it on the items table.
            If TbSolicitacaoItens.Source.ToString.IndexOf("TBL_COMPRAS_SOLICITACAO_SERVICOS") >= 0 Then
                If TbSolicitacaoItens.State = 1 Then
                    TbSolicitacaoItens.Close()
                End If
            End If

            Dim Sql As String = ""

            With TbSolicitacaoItens
                If .State = 0 Then
                    ' The filter CD_SOLICITACAO = 0 opens an empty, updatable recordset that
                    ' serves only for adding or updating a row. CursorType 2 and LockType 2 are
                    ' adOpenDynamic and adLockPessimistic.
                    Sql = "SELECT * FROM DBO.TBL_COMPRAS_SOLICITACAO_ITENS WHERE (CD_SOLICITACAO = 0)"
                    .Open(Sql, , 2, 2)

                    Sql = String.Empty
                End If

                ' With no item ID the line is new: a row is added, and the next item number is
                ' taken from the request's current maximum. Otherwise the row the recordset is
                ' positioned on is updated.
                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()

                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_COMPRAS_SOLICITACAO_ITENS", "CD_SOLICITACAO = " & lbl_Cod.Text)
                End If

                ' Only the text before the price suffix is stored as the description; for example
                ' "PARAFUSO  Vl. Venda Dois: 1,50" stores "PARAFUSO".
                Dim Produto() As String = Split(lbl_Produto.Text, "  Vl. Venda Dois: ")

                .Fields("CD_SOLICITACAO").Value = lbl_Cod.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_MATERIAL").Value = txt_Produto.Text
                .Fields("CD_LOTE").Value = IIf(txt_Lote.Text.Equals(String.Empty), DBNull.Value, txt_Lote.Text)

                .Fields("DS_MATERIAL").Value = Produto(0)
                .Fields("DS_UNIDADE").Value = lbl_Unidade.Text
                .Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade.Text)

                ' The storeroom column is written only when storeroom control is on, and a default
                ' that is not numeric is stored as NULL.
                If Usa_Controle_por_Almoxarifado = 1 Then
                    If IsNumeric(Cod_Almoxarifado_Padrao) Then
                        .Fields("CD_ALMOXARIFADO").Value = Cod_Almoxarifado_Padrao
                    Else
                        .Fields("CD_ALMOXARIFADO").Value = DBNull.Value
                    End If
                End If

                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' After the first save the new CD_ID goes into lbl_ID, so the next save of this line
            ' updates it. On an edit, the before and after screen values are handed to the audit
            ' routine.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = TbSolicitacaoItens.Fields("CD_ID").Value
            Else
                Vetor_Dados_Atual_Itens = Procedures.Carrega_Vetor_Dados_Tela(Me)

                If Vetor_Dados_Anterior_Itens.Length > 1 Then
                    Procedures.Grava_Vetor_Dados_Tela(Me, "TBL_COMPRAS_SOLICITACAO_ITENS", lbl_ID.Text, Vetor_Dados_Atual_Itens, Vetor_Dados_Anterior_Itens)
                End If
            End If

            Carrega_Grid_Itens()
            Carrega_Totais_NF()

            If Comando = 0 Then
                Novo_Itens(0)

                Variaveis.txt_DescCampo = ""
            End If

            If txt_Produto.Enabled = True Then txt_Produto.Focus()

            btn_Novo.Enabled = True

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Pending changes are discarded only when the recordset is open and on a row, since
            ' CancelUpdate needs a current record.
            If TbSolicitacaoItens.State = 1 AndAlso Not TbSolicitacaoItens.BOF AndAlso Not TbSolicitacaoItens.EOF Then TbSolicitacaoItens.CancelUpdate()

            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                   "Natureza do Evento: " &
                                   Reflection.MethodBase.GetCurrentMethod().Name,
                                   Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False, after warning and focusing the first marked field, when any control on the
    ''' form still carries an ErrorProvider message.
    ''' </summary>
    Private Function ValidarCamposTela() As Boolean
        If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Text boxes that are empty become "0" before they are passed on. The strings are converted
    ''' implicitly to the Integer and Decimal parameters, so text that is not numeric would throw
    ''' here.
    ''' </summary>
    Private Function ValidarLote(ByVal gravacaoAutomaticaLote As Boolean) As Boolean
        If Not X_Valida_Estoque Then
            Return True
        End If

        Dim codigoLote = If(String.IsNullOrEmpty(txt_Lote.Text), "0", txt_Lote.Text)
        Dim codigoProduto = If(String.IsNullOrEmpty(txt_Produto.Text), "0", txt_Produto.Text)
        Dim quantidadeSolicitada = If(String.IsNullOrEmpty(txt_NrQuantidade.Text), "0", txt_NrQuantidade.Text)

        Return ValidarInclusaoPorLote(gravacaoAutomaticaLote, codigoLote, codigoProduto, quantidadeSolicitada)
    End Function

    ''' <summary>
    ''' Returns True when the typed quantity may be saved as one line. It returns False when the
    ''' quantity goes beyond the stock, whether or not automatic lot lines were saved in its place.
    ''' </summary>
    Private Function ValidarInclusaoPorLote(ByVal inclusaoAutomaticaLote As Boolean,
                                            ByVal codigoLote As Integer,
                                            ByVal codigoProduto As Integer,
                                            ByVal quantidadeSolicitada As Decimal) As Boolean
        If inclusaoAutomaticaLote Then
            Return inclusaoAutomaticaLote
        End If

        Dim filtro = New With {
            .ccd = 0
        }

        ' The natural code of the material in the destination branch, or branch 0 when that field
        ' is not numeric, picks the CME record whose BoolEstoque flag decides if zero stock
        ' matters.
        Dim estoqueAtual As Decimal = _estoqueServico.ObterEstoqueDisponivel(codigoProduto, codigoLote)
        Dim codigoFilialMovimentada As Integer = If(IsNumeric(txt_Filial_Destino.Text),
                                       Integer.Parse(txt_Filial_Destino.Text),
                                       0)

        filtro.ccd = _loteServico.ObterCodigoNaturezaMaterial(codigoProduto, codigoFilialMovimentada)

        Dim verificaEstoqueNatureza = _contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.Contabilidade.Cme)(
            Function(x) x.CodigoCme = filtro.ccd).FirstOrDefault()

        ' With zero stock and a CME that does not control stock, the item is accepted without
        ' checking lots.
        If estoqueAtual = 0 AndAlso verificaEstoqueNatureza.BoolEstoque = False Then
            Return True
        End If

        ' For example, with 10 in stock and 15 requested, the service is asked for valid lots that
        ' cover 15. If it returns any, each becomes its own item and the typed line is dropped. If
        ' it returns none, the save is refused.
        If quantidadeSolicitada > estoqueAtual Then
            Dim lotesValidosConsumo = _loteServico.ObterLotesValidosConsumoDistribuidos(codigoLote, codigoProduto, quantidadeSolicitada, False)

            If lotesValidosConsumo.Count > 0 Then
                IncluirItensDistribuidamenteLote(lotesValidosConsumo)

                Return False
            End If

            If lotesValidosConsumo.Count = 1 Then
                If _loteServico.MensagemInclusaoSemEstoque(False, codigoProduto, estoqueAtual, quantidadeSolicitada, 0) = False Then
                    Return False
                End If

                Return True
            End If

            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Saves one automatic item for each lot, in the order the service returned them, through
    ''' GravarItemLoteAutomaticamente.
    ''' </summary>
    Private Sub IncluirItensDistribuidamenteLote(ByVal lotesValidosConsumo As List(Of Mivorio.Empresarial.BD.Tabelas.Estoque.MaterialEstoqueLote))
        For Each item In lotesValidosConsumo
            GravarItemLoteAutomaticamente(item)
        Next
    End Sub

End Class
