' Loads one quotation item into this item form and refreshes the header, stock, last-purchase and
' totals displays around it. Localizar builds a query from the parent quotation code on
' frm_Compras_Cotacao and the shared Codigo_Pesquisado, and copies each usable column into a
' control. It then calls the stock, last-purchase, header and totals loaders in that order. Novo
' resets the form for a new entry, and may first offer to save the current one. The recordsets
' TbCotacaoItens and TbCotacao_Total are form-level, so each method closes a recordset before
' reopening it.
Imports ADODB
Imports Mivorio.Empresarial.Repositorio
Partial Public Class frm_Compras_Cotacao_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns at once when no item code is pending, so a zero or unset Codigo_Pesquisado leaves
    ''' the form as it is.
    ''' </summary>
    Private Sub Localizar()

        Try

            If (Codigo_Pesquisado = Nothing Or Codigo_Pesquisado = 0) Then Exit Sub

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the status text repaint before the blocking database call.
            Application.DoEvents()

            Loading_Inicia(False)

            ' State 1 is an open recordset, and ADO will not Open a recordset that is already
            ' open, so it is closed first.
            If TbCotacaoItens.State = 1 Then TbCotacaoItens.Close()

            ' Long.Parse throws if the parent form's code label is not numeric; the Catch below
            ' then reports the error. For example, code 15 and searched item 3 give WHERE
            ' (CD_COTACAO = 15) AND (CD_ITEM = 3).
            Dim codigoCotacao As Long = Long.Parse(frm_Compras_Cotacao.lbl_Cod.Text)

            Dim SQL As String = "SELECT * FROM DBO.SEL_COMPRAS_COTACAO_ITENS WHERE (CD_COTACAO = " & codigoCotacao & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"
            TbCotacaoItens.Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

            ' The pending code is consumed here, so a later call exits at the guard until a new
            ' code is set.
            Codigo_Pesquisado = 0

            SQL = String.Empty

            ' Any count of zero or less counts as no record: the buttons go to mode 4, loading
            ' ends, and no field is filled.
            If TbCotacaoItens.RecordCount <= 0 Then

                Controla_Botoes(4)
                Loading_Fim(False)

                Exit Sub

            End If

            ' X_Unidade_Inteira is refreshed only for a numeric material code; otherwise it keeps
            ' its previous value.
            If IsNumeric(TbCotacaoItens.Fields("CD_MATERIAL").Value) Then
                X_Unidade_Inteira = Get_Unidade_Inteira(TbCotacaoItens.Fields("CD_MATERIAL").Value)
            End If

            '---
            If IsNumeric(TbCotacaoItens.Fields("CD_ID").Value) Then lbl_ID.Text = TbCotacaoItens.Fields("CD_ID").Value
            ' Each column is copied only when it passes its IsNumeric, IsDate or DBNull test,
            ' otherwise the control keeps its current text. For example, a NULL VL_UNITARIO leaves
            ' txt_VlUnitario unchanged.
            If IsNumeric(TbCotacaoItens.Fields("CD_ITEM").Value) Then ed_Item.Text = TbCotacaoItens.Fields("CD_ITEM").Value
            If IsNumeric(TbCotacaoItens.Fields("CD_MATERIAL").Value) Then txt_Produto.Text = TbCotacaoItens.Fields("CD_MATERIAL").Value
            If IsNumeric(TbCotacaoItens.Fields("NR_QUANTIDADE").Value) Then txt_NrQuantidade.Text = TbCotacaoItens.Fields("NR_QUANTIDADE").Value
            If IsNumeric(TbCotacaoItens.Fields("VL_UNITARIO").Value) Then txt_VlUnitario.Text = TbCotacaoItens.Fields("VL_UNITARIO").Value
            If IsNumeric(TbCotacaoItens.Fields("VL_TOTAL").Value) Then ed_VlTotal.Text = TbCotacaoItens.Fields("VL_TOTAL").Value

            If IsNumeric(TbCotacaoItens.Fields("VL_UNITARIO_MOEDA").Value) Then txt_VlUnitario_Moeda.Text = TbCotacaoItens.Fields("VL_UNITARIO_MOEDA").Value
            If IsNumeric(TbCotacaoItens.Fields("VL_TOTAL_MOEDA").Value) Then ed_VlTotal_Moeda.Text = TbCotacaoItens.Fields("VL_TOTAL_MOEDA").Value

            If IsNumeric(TbCotacaoItens.Fields("AL_ICMS").Value) Then txt_AliquotaICMS.Text = TbCotacaoItens.Fields("AL_ICMS").Value

            If IsNumeric(TbCotacaoItens.Fields("AL_ICMS_SUBST").Value) Then txt_AliquotaICMS_ST.Text = TbCotacaoItens.Fields("AL_ICMS_SUBST").Value

            If IsNumeric(TbCotacaoItens.Fields("AL_IPI").Value) Then txt_AliquotaIPI.Text = TbCotacaoItens.Fields("AL_IPI").Value

            If IsNumeric(TbCotacaoItens.Fields("PR_REDUCAO").Value) Then txt_PrReducao.Text = TbCotacaoItens.Fields("PR_REDUCAO").Value

            If IsNumeric(TbCotacaoItens.Fields("VL_ICMS_SUBST").Value) Then txt_VlSubstTributaria.Text = TbCotacaoItens.Fields("VL_ICMS_SUBST").Value

            If IsNumeric(TbCotacaoItens.Fields("VL_CUSTO").Value) Then ed_VlCusto.Text = TbCotacaoItens.Fields("VL_CUSTO").Value

            'PIS/COFINS
            If IsNumeric(TbCotacaoItens.Fields("VL_PIS").Value) Then txt_VlPis.Text = TbCotacaoItens.Fields("VL_PIS").Value
            If IsNumeric(TbCotacaoItens.Fields("VL_COFINS").Value) Then txt_VlCofins.Text = TbCotacaoItens.Fields("VL_COFINS").Value
            If IsNumeric(TbCotacaoItens.Fields("PR_PIS").Value) Then txt_PrPis.Text = TbCotacaoItens.Fields("PR_PIS").Value
            If IsNumeric(TbCotacaoItens.Fields("PR_COFINS").Value) Then txt_PrCofins.Text = TbCotacaoItens.Fields("PR_COFINS").Value
            If IsNumeric(TbCotacaoItens.Fields("NR_MARGEM_SITUACAO_TRIBUTARIA").Value) Then txt_PrMargem_ST.Text = TbCotacaoItens.Fields("NR_MARGEM_SITUACAO_TRIBUTARIA").Value

            If Not IsDBNull(TbCotacaoItens.Fields("DS_OBS").Value) Then txt_OBS.Text = TbCotacaoItens.Fields("DS_OBS").Value

            If IsDate(TbCotacaoItens.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = TbCotacaoItens.Fields("DT_CADASTRO").Value
            If IsDate(TbCotacaoItens.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = TbCotacaoItens.Fields("DT_ATUALIZACAO").Value

            If IsNumeric(TbCotacaoItens.Fields("CD_CENTRO_CUSTO").Value) Then txt_Centro_Custo.Text = TbCotacaoItens.Fields("CD_CENTRO_CUSTO").Value
            If IsNumeric(TbCotacaoItens.Fields("CD_CONTA_GERENCIAL").Value) Then txt_Conta_Gerencial.Text = TbCotacaoItens.Fields("CD_CONTA_GERENCIAL").Value
            ' The description labels are gated on their code columns being numeric, not on the
            ' descriptions themselves.
            If IsNumeric(TbCotacaoItens.Fields("CD_CENTRO_CUSTO").Value) Then lbl_Centro_Custo.Text = TbCotacaoItens.Fields("DS_CENTRO_CUSTO").Value?.ToString()
            If IsNumeric(TbCotacaoItens.Fields("CD_CONTA_GERENCIAL").Value) Then lbl_Conta_Gerencial.Text = TbCotacaoItens.Fields("DS_CONTA_GERENCIAL").Value
            If IsNumeric(TbCotacaoItens.Fields("CD_ORDEM_SERVICO").Value) Then txt_Ordem_Servico.Text = TbCotacaoItens.Fields("CD_ORDEM_SERVICO").Value
            If Not IsDBNull(TbCotacaoItens.Fields("DS_CLIENTE").Value) Then lbl_Ordem_Servico.Text = TbCotacaoItens.Fields("DS_CLIENTE").Value

            ' This message goes to the form's own status label, while the start and end messages
            ' go to frm_Principal.
            st_Status.Text = "Aguarde... Atualizando Relacionamentos."
            Application.DoEvents()

            If Not IsDBNull(TbCotacaoItens.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = TbCotacaoItens.Fields("DS_LOGIN").Value
            If Not IsDBNull(TbCotacaoItens.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = TbCotacaoItens.Fields("DS_LOGINAT").Value

            If Not IsDBNull(TbCotacaoItens.Fields("DS_MATERIAL").Value) Then lbl_Produto.Text = TbCotacaoItens.Fields("DS_MATERIAL").Value
            If Not IsDBNull(TbCotacaoItens.Fields("DS_UNIDADE").Value) Then lbl_Unidade.Text = TbCotacaoItens.Fields("DS_UNIDADE").Value

            ' These calls read txt_Produto as filled above. Carrega_Dados_Cabecalho must run
            ' before Carrega_Totais_Itens because it sets ed_Cotacao, which the totals query
            ' parses.
            CarregarLabelEstoqueItem(txt_Produto.Text)
            Carrega_Grid_Ultima_Compra(txt_Produto.Text)
            Carrega_Dados_Cabecalho()
            Carrega_Totais_Itens()

            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The current method name is appended so the error report shows which routine failed.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub


    ''' <summary>
    ''' An empty code leaves lblEstoque untouched. A non-numeric code makes CInt throw, and the
    ''' caller's Catch receives the error. When the available quantity passes the empty check, the
    ''' label reads, for example, "Estoque Disponível 12.5"; otherwise it is cleared.
    ''' </summary>
    Private Sub CarregarLabelEstoqueItem(codigoProduto As String)
        If codigoProduto <> "" Then
            Dim quantidadeDisponivel As Decimal = materialRepositorio.BuscarQuantidadeDisponivel(CInt(codigoProduto), CInt(Codigo_Empresa), CInt(Codigo_Filial))
            lblEstoque.Text = If(Not quantidadeDisponivel.IsNullOrEmpty(True), $"Estoque Disponível {quantidadeDisponivel}", "")
        End If
    End Sub

    Private Sub Novo(ByVal Comando As Byte)

        Try

            ' A parent quotation with status 2 blocks new items. A non-numeric status makes CDbl
            ' throw, and the Catch handles it.
            If CDbl(frm_Compras_Cotacao.ed_Status.Text) = 2 Then Exit Sub

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            ' Command 0 is honoured only when btn_Novo is enabled. If btn_Editar is disabled, the
            ' user is asked whether to save through Gravar(0) before the form is cleared.
            If Comando = 0 Then

                If Not btn_Novo.Enabled Then Exit Sub

                '---
                If Not btn_Editar.Enabled Then

                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then Gravar(0)

                End If

            End If

            ' Command 2 releases the current item recordset. Other command values skip both
            ' branches and only reset the fields and buttons.
            If Comando = 2 Then

                If TbCotacaoItens.State = 1 Then TbCotacaoItens.Close()

            End If

            Type_Cast(Me)

            Formata_Campos()

            Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Copies the quotation header from the open frm_Compras_Cotacao into this form's read-only
    ''' fields.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()

        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()
            '---
            ed_Cotacao.Text = frm_Compras_Cotacao.lbl_Cod.Text
            '---
            ed_Fornecedor.Text = frm_Compras_Cotacao.txt_Fornecedor.Text
            lbl_Fornecedor.Text = frm_Compras_Cotacao.lbl_Fornecedor.Text
            '---
            Vl_Ultima_Cotacao = frm_Compras_Cotacao.txt_VlCotacao.Text
            '---
            If IsDate(frm_Compras_Cotacao.txt_DtEmissao.Text) Then
                ' A parseable emission date is rewritten as dd/MM/yyyy. Otherwise the server's
                ' date from Busca_DataHora_Servidor(1) is used.
                ed_DtEmissao.Text = Format(CDate(frm_Compras_Cotacao.txt_DtEmissao.Text), "dd/MM/yyyy")
            Else
                ed_DtEmissao.Text = Busca_DataHora_Servidor(1)
            End If
            '---
            ed_Usuario.Text = frm_Compras_Cotacao.lbl_Usuario.Text

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The totals are reloaded only when both ed_Cotacao and ed_Item parse as Long. The items grid
    ''' and field formatting at the end run either way.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()

        Try

            Dim codigoCotacao As Long
            Dim codigoItem As Long

            If Long.TryParse(ed_Cotacao.Text, codigoCotacao) AndAlso Long.TryParse(ed_Item.Text, codigoItem) Then

                Dim SQL As String = ""

                st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
                Application.DoEvents()

                With TbCotacao_Total

                    If .State = 1 Then .Close()

                    ' The GROUP BY includes every value column, so NR_QUANTIDADE counts the rows
                    ' that share the same item and values. A single stored row yields 1.
                    SQL = "SELECT ISNULL(COUNT(*),0) AS NR_QUANTIDADE, CD_ITEM, " & _
                          "VL_TOTAL AS VL_PRODUTOS, VL_BASE_ICMS, VL_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS_SUBST, " & _
                          "VL_IPI, VL_OUTRAS, VL_FRETEAP_PIS, VL_FRETEAP_COFINS, VL_FRETEAP_ICMS " & _
                          "FROM DBO.TBL_COMPRAS_COTACAO_ITENS WHERE (CD_COTACAO = " & codigoCotacao & ") AND (CD_ITEM = " & codigoItem & ") " & _
                          "GROUP BY CD_ITEM, VL_TOTAL, VL_BASE_ICMS, VL_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS_SUBST, VL_IPI, VL_OUTRAS, VL_FRETEAP_PIS, VL_FRETEAP_COFINS, VL_FRETEAP_ICMS"
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbCotacao_Total, SQL)

                    SQL = String.Empty

                    ' The fields are read only when a row exists. Requery re-runs the query just
                    ' opened before values are copied. ADO matches field names regardless of case,
                    ' so "Vl_BASE_ICMS" finds VL_BASE_ICMS.
                    If .RecordCount > 0 Then
                        .Requery()
                        '---
                        ed_TotalQuantidade.Text = .Fields("NR_QUANTIDADE").Value
                        ed_TotalVlBase_ICMS.Text = .Fields("Vl_BASE_ICMS").Value
                        ed_TotalVlBase_ICMSSubst.Text = .Fields("VL_BASE_ICMS_SUBST").Value
                        ed_TotalVl_ICMS.Text = .Fields("VL_ICMS").Value
                        ed_TotalVl_ICMSSubst.Text = .Fields("VL_ICMS_SUBST").Value
                        ed_TotalVl_IPI.Text = .Fields("Vl_IPI").Value
                        ed_TotalVl_Produtos.Text = .Fields("VL_PRODUTOS").Value
                        '---
                        ed_VlPIS_Frete.Text = .Fields("VL_FRETEAP_PIS").Value
                        ed_VlCofins_Frete.Text = .Fields("VL_FRETEAP_COFINS").Value
                        ed_VlICMS_Frete.Text = .Fields("VL_FRETEAP_ICMS").Value
                    End If

                End With

            End If
            '---
            Carrega_Grid_Itens()

            ' Formatting runs last, after both the totals and the grid have written their values.
            Formata_Campos()

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
