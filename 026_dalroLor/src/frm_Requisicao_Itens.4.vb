' Handles the item screen of a requisition. It loads one item from the SEL_REQUISICAO_ITENS view
' into the controls, shows the product's stock position and refreshes the requisition totals. It
' also prepares the form for a new item, copies header data from frm_Requisicao, and adds stored
' serial numbers to the item's observation. The methods share the ADO recordsets TbRequisicaoItens
' and TbRequisicao_Total, the data context _contexto and the form's text boxes. ed_Requisicao must
' already hold the requisition number before the totals are loaded or serial numbers are written.
Imports ADODB
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.BD.Tabelas.Estoque.Requisicao

Partial Public Class frm_Requisicao_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Gets the serial numbers stored for one requisition item by turning the three string codes
    ''' into Double (for example "12" becomes 12) and filtering on requisition, material and item
    ''' order. If a code is not numeric, CType throws, Trata_Erros reports it and the function
    ''' returns Nothing instead of a list.
    ''' </summary>
    Private Function RetornarNumeroSerie(codigoLancamento As String, codigoMaterial As String, codigoItem As String) As List(Of RequisicaoItemNumeroSerie)
        Dim retorno As List(Of RequisicaoItemNumeroSerie)
        Try
            retorno = _contexto.BuscarTodosRegistros(Of RequisicaoItemNumeroSerie)(
            Function(x) x.CodigoRequisicao = CType(codigoLancamento, Double) _
                        AndAlso x.CodigoMaterial = CType(codigoMaterial, Double) _
                        AndAlso x.CodigoItemOrdem = CType(codigoItem, Double)).ToList

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
        Return retorno
    End Function

    ''' <summary>
    ''' Does nothing when the list is empty. Otherwise it joins the serial numbers with ", " after a
    ''' space at the end of the observation, so "Ok" with A1 and B2 becomes "Ok A1, B2". It then
    ''' saves the text to DS_OBS for the row identified by ed_Requisicao and ed_Item.
    ''' </summary>
    Private Sub AdicionarNumerosSerieObservacaoItem(quantidadeNumeroSerieInformada As List(Of RequisicaoItemNumeroSerie), codigoNota As Integer, codigoItem As Integer)
        If quantidadeNumeroSerieInformada.Count > 0 Then
            txt_OBS.Text = $"{txt_OBS.Text} {String.Join(", ", quantidadeNumeroSerieInformada.Select(Function(x) x.NumeroDsSerie))}"
            ' Keeps only the first 500 characters, so when the text is too long the serial numbers
            ' added at the end are the part that is cut.
            If Len(txt_OBS.Text) > 500 Then
                txt_OBS.Text = txt_OBS.Text.Substring(0, 500)
            End If

            ' Single quotes are doubled so the text can sit inside the SQL string literal. CLng
            ' throws if either key box is not numeric.
            _contexto.ExecutarComando($"UPDATE TBL_REQUISICAO_ITENS SET DS_OBS = '{txt_OBS.Text.Replace("'", "''")}' WHERE CD_REQUISICAO = {CLng(ed_Requisicao.Text)} AND CD_ITEM = {CLng(ed_Item.Text)}")
        End If
    End Sub

    ''' <summary>
    ''' Loads the item chosen in Codigo_Pesquisado for the requisition shown in frm_Requisicao,
    ''' fills the controls, shows the stock figures and then refreshes the totals and the grid
    ''' through Carrega_Totais_Itens.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' A zero code means no item was chosen. The code is set back to zero right after the
            ' query, so calling this again without a new choice returns here.
            If Codigo_Pesquisado = 0 Then
                Return
            End If

            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' Lets the status text repaint before the query blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()
            '
            Loading_Inicia()
            '
            Dim mySQL As String = ""
            With TbRequisicaoItens
                ' State 1 is adStateOpen. ADO will not open a recordset that is already open, so
                ' it is closed first.
                If .State = 1 Then .Close()
                mySQL = "SELECT * FROM DBO.SEL_REQUISICAO_ITENS WHERE (CD_REQUISICAO = " & CLng(frm_Requisicao.lbl_Cod.Text) & ") AND (CD_ITEM = " & CLng(Codigo_Pesquisado) & ")"
                ' The empty argument keeps the recordset's current connection. The cursor type and
                ' lock type are both 2, which are adOpenDynamic and adLockPessimistic.
                .Open(mySQL, , 2, 2)

                Codigo_Pesquisado = 0
                mySQL = String.Empty

                ' The test also catches a RecordCount of -1, which a provider returns when it
                ' cannot count rows. Either way the buttons are reset and the load stops.
                If .RecordCount <= 0 Then
                    Controla_Botoes(4)
                    Loading_Fim()
                    Exit Sub
                End If
                '
                If IsNumeric(.Fields("CD_ID").Value) Then
                    lbl_ID.Text = .Fields("CD_ID").Value
                End If
                If IsNumeric(.Fields("CD_ITEM").Value) Then
                    ed_Item.Text = .Fields("CD_ITEM").Value
                End If
                If IsNumeric(.Fields("CD_MATERIAL").Value) Then
                    txt_Produto.Text = .Fields("CD_MATERIAL").Value
                End If
                If IsNumeric(.Fields("VL_DESCONTO").Value) Then
                    txt_VlDesconto.Text = .Fields("VL_DESCONTO").Value
                End If
                If IsNumeric(.Fields("PR_DESCONTO").Value) Then
                    txt_PrDesconto.Text = .Fields("PR_DESCONTO").Value
                End If
                If IsNumeric(.Fields("NR_QUANTIDADE").Value) Then
                    txt_NrQuantidade.Text = .Fields("NR_QUANTIDADE").Value
                End If
                If IsNumeric(.Fields("VL_UNITARIO").Value) Then
                    txt_VlUnitario.Text = .Fields("VL_UNITARIO").Value
                End If
                '
                If IsNumeric(.Fields("NR_QUANTIDADE_CONVERTIDA").Value) Then
                    lbl_NrQuantidade_Convertida.Text = .Fields("NR_QUANTIDADE_CONVERTIDA").Value
                End If
                If IsNumeric(.Fields("VL_UNITARIO_CONVERTIDO").Value) Then
                    lbl_VlUnitario_Convertido.Text = .Fields("VL_UNITARIO_CONVERTIDO").Value
                End If
                If IsNumeric(.Fields("VL_TOTAL").Value) Then
                    ed_VlTotal.Text = .Fields("VL_TOTAL").Value
                End If
                If IsNumeric(.Fields("VL_DESCONTO").Value) Then
                    txt_VlDesconto.Text = .Fields("VL_DESCONTO").Value
                End If
                If IsNumeric(.Fields("PR_DESCONTO").Value) Then
                    txt_PrDesconto.Text = .Fields("PR_DESCONTO").Value
                End If
                If IsNumeric(.Fields("CD_LOTE").Value) Then
                    txt_Lote.Text = .Fields("CD_LOTE").Value
                End If
                If IsNumeric(.Fields("CD_ALMOXARIFADO").Value) Then
                    txt_Almoxarifado.Text = .Fields("CD_ALMOXARIFADO").Value
                End If

                If IsNumeric(.Fields("CD_UNIDADE_CONVERSAO").Value) Then
                    txt_Unidade_Conversao.Text = .Fields("CD_UNIDADE_CONVERSAO").Value
                End If
                If IsNumeric(.Fields("NR_FATOR_CONVERSAO").Value) Then
                    ' Nr_Fator_Conversao is read here, before the unit label is built below,
                    ' because that label includes it.
                    Nr_Fator_Conversao = .Fields("NR_FATOR_CONVERSAO").Value
                End If
                '
                If Not IsDBNull(.Fields("DS_OBS").Value) Then
                    txt_OBS.Text = .Fields("DS_OBS").Value
                End If
                If Not IsDBNull(.Fields("DS_OBS_INTERNA").Value) Then
                    txt_Obs_Interna.Text = .Fields("DS_OBS_INTERNA").Value
                End If
                '
                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If
                '
                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                System.Windows.Forms.Application.DoEvents()
                '
                If Not IsDBNull(.Fields("CD_TABELA_CONTABIL").Value) Then
                    txt_TabelaContabil.Text = .Fields("CD_TABELA_CONTABIL").Value
                End If
                If Not IsDBNull(.Fields("DS_TABELA_CONTABIL").Value) Then
                    lbl_TabelaContabil.Text = .Fields("DS_TABELA_CONTABIL").Value
                End If
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If
                If Not IsDBNull(.Fields("DS_MATERIAL").Value) Then
                    lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                End If
                If Not IsDBNull(.Fields("DS_UNIDADE").Value) Then
                    lbl_Unidade.Text = .Fields("DS_UNIDADE").Value
                End If
                If Not IsDBNull(.Fields("DS_LOTE").Value) Then
                    lbl_Lote.Text = .Fields("DS_LOTE").Value
                End If
                If Not IsDBNull(.Fields("DS_ALMOXARIFADO").Value) Then
                    lbl_Almoxarifado.Text = .Fields("DS_ALMOXARIFADO").Value
                End If

                '
                If Not IsDBNull(.Fields("DS_UNIDADE_CONVERSAO").Value) Then
                    lbl_Unidade_Conversao.Text = .Fields("DS_UNIDADE_CONVERSAO").Value
                    ' For example, a unit "CX" with factor 12 shows as "CX  (Fator de Conversão:
                    ' 12)".
                    lbl_Unidade_Conversao.Text = lbl_Unidade_Conversao.Text & "  (Fator de Conversão: " & Nr_Fator_Conversao & ")"
                End If
                '
                '# Carrega totais de Estoque do Protudo selecionado
                Dim ds_Estoque As New DataSet
                ' Only the first row of the first table is used, and the label is left unchanged
                ' when no table or no row comes back.
                ds_Estoque = Funcoes.Get_Estoque_Produto(txt_Produto.Text, Codigo_Filial, "")
                If ds_Estoque.Tables.Count > 0 Then
                    If ds_Estoque.Tables(0).Rows.Count > 0 Then
                        ' Estoque Permitido is the stock minus the pending requisitions, shown
                        ' with seven decimal places. For example, 100 and 30 give 70.0000000, with
                        ' separators that depend on the current culture.
                        lbl_Estoque.Text = "Estoque Disponível: " & ds_Estoque.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString & _
                                           "  Requisições Pendentes: " & ds_Estoque.Tables(0).Rows(0).Item("NR_QUANTIDADE_REQUISICAO").ToString & _
                                           "  Estoque Permitido: " & Format(CDbl(ds_Estoque.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString) - _
                                                                            CDbl(ds_Estoque.Tables(0).Rows(0).Item("NR_QUANTIDADE_REQUISICAO").ToString), "#,#######0.0000000")
                    End If
                End If
                '
            End With
            '
            Call Carrega_Totais_Itens()

            ' This runs on the normal path. The not-found path above calls the same
            ' Controla_Botoes(4) before leaving.
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
            '   
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 0 starts a new item and Comando 2 cancels the current one. Status 2 always blocks
    ''' this. Status 3 blocks it unless X_Altera_Requisicao_Parcial is set.
    ''' </summary>
    Private Sub Novo(Comando As Byte)
        '
        '   Função: Prepara um novo registro para cadastro
        Try
            ' VB converts the status text to a number for the comparison. Text that is not numeric
            ' throws, and the error is reported by the Catch block.
            If frm_Requisicao.ed_Status.Text = 2 Then
                Exit Sub
            End If

            If Not X_Altera_Requisicao_Parcial AndAlso frm_Requisicao.ed_Status.Text = 3 Then
                Exit Sub
            End If
            '
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()
            '
            If Comando = 0 Then '----------> Novo Registro
                '
                If Not btn_Novo.Enabled Then Exit Sub
                ' When btn_Editar is disabled, the user may save the current entry with Gravar(0)
                ' before the fields are reset.
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0) '---> Gravar
                    End If
                End If
            End If
            '
            DescontoDigitado = False  '#---> Sempre zero
            '
            If Comando = 2 Then If TbRequisicaoItens.State = 1 Then TbRequisicaoItens.Close() '---> Cancelar
            '
            Type_Cast(Me)
            '           Formata os campos
            Formata_Campos()
            '         
            Controla_Botoes(1) ' -----------> Novo registro
            ' Reached for every Comando once the guards pass. Only Comando 2 closes
            ' TbRequisicaoItens.
            st_Status.Text = "Pronto."
            '   
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the header fields of frm_Requisicao into this form. ed_Requisicao set here is the key
    ''' used by the totals query and by the serial number update.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        '
        '   Esta função carrega os campos mmestre-detalhe
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            System.Windows.Forms.Application.DoEvents()
            '
            ed_Requisicao.Text = frm_Requisicao.lbl_Cod.Text
            ed_Cliente.Text = frm_Requisicao.txt_Cliente.Text
            lbl_Cliente.Text = frm_Requisicao.lbl_Cliente.Text
            ed_DtEmissao.Text = frm_Requisicao.txt_DtEmissao.Text
            ed_Usuario.Text = frm_Requisicao.lbl_Usuario.Text
            '
            st_Status.Text = "Pronto."
            '   
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the item count, product value, discount and net value for the requisition, then
    ''' reloads the grid and reformats the fields.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()
        '
        '   Funcão: Carrega os campos totais dos itens
        Try
            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
            System.Windows.Forms.Application.DoEvents()
            '
            Dim mySQL As String
            ' The query is built only while the recordset has no Source. Later calls just run
            ' Requery, so the totals stay tied to the requisition number that was in ed_Requisicao
            ' on the first call.
            If TbRequisicao_Total.Source = "" Then
                With TbRequisicao_Total
                    If .State = 1 Then .Close()
                    ' NR_QUANTIDADE counts item rows, not quantities. ISNULL turns the sums into 0
                    ' for a requisition with no items.
                    mySQL = "SELECT ISNULL(COUNT(*),0) AS NR_QUANTIDADE, ISNULL(SUM(VL_DESCONTO),0) AS VL_DESCONTO, ISNULL(SUM(VL_TOTAL),0) AS VL_PRODUTOS " & _
                        "FROM DBO.TBL_REQUISICAO_ITENS" & _
                        " WHERE (CD_REQUISICAO = " & CLng(ed_Requisicao.Text) & ")"
                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbRequisicao_Total, mySQL)
                    mySQL = String.Empty
                End With
            End If
            '
            With TbRequisicao_Total
                .Requery()
                ed_TotalQuantidade.Text = .Fields("NR_QUANTIDADE").Value
                ed_TotalVl_Produtos.Text = .Fields("VL_PRODUTOS").Value
                ed_TotalVl_Desconto.Text = .Fields("VL_DESCONTO").Value
                ' Net value is products minus discount. For example, 250 and 20 give 230.
                ed_TotalVl_Liquido.Text = .Fields("VL_PRODUTOS").Value - .Fields("VL_DESCONTO").Value
            End With
            '
            Carrega_Grid_Itens() '# Carrega o grid de itens
            ' The grid is reloaded before the fields are formatted, so the formatting applies to
            ' the refreshed values.
            Formata_Campos() '# formata os campos.
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

End Class
