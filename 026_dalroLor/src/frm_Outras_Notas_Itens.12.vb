' Looks up a material when the product code field of a fiscal-note item form loses focus, and
' fills in the rest of the item from the result. The handler queries the material, checks it
' against the entity typed on the parent note form, then builds the observation text from the
' material, the entity's additional data, its subgroup and its agrochemical record. It then sets
' the price in a fixed order: type-of-document price, branch price table, average cost, promotion,
' entity special condition. Taxes, stock movement, lot and warehouse are resolved through helper
' methods and shared form state. Every error is routed to Trata_Erros.
Imports ADODB
Imports System.Reflection.MethodBase
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Negocios.Usuarios

Partial Public Class frm_Outras_Notas_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fired by the product code box's Validating event; setting e.Cancel keeps focus in the box,
    ''' and only the "product not returned" path sets it.
    ''' </summary>
    Private Sub txt_Produto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Dim rs_Materiais As Recordset
        Try
            ' A blank code clears the description, unit labels and price but does not cancel, so
            ' the user can still leave the field.
            If (txt_Produto.Text.Trim.Equals("")) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Material é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Produto.Text = ""
                lbl_Unidade.Text = ""
                lbl_UnidadeQuantidadeReal.Text = ""
                txt_VlUnitario.Text = "0,00"

                Exit Sub
            End If

            ' Text equal to Variaveis.txt_DescCampo skips the lookup and leaves the item
            ' untouched.
            If txt_Produto.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' The observation is rebuilt from scratch on each lookup; every later block appends to
            ' it with a trailing space.
            txt_OBS.Text = String.Empty

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
            ' DoEvents lets the status bar repaint before the blocking database call.
            Application.DoEvents()

            ' The branch filter accepts materials with no branch list or whose ';'-separated list
            ' holds the current branch. With branch 5, the values "5", "3;5", "5;7" and "3;5;7"
            ' match through the equality, suffix, prefix and middle patterns respectively.
            Dim Sql As String = String.Format("SELECT CD_MATERIAL, DS_MATERIAL, DS_MATERIAL_NF, CD_IDENTIFICACAO, X_AGROTOXICO, DS_ABREVIATURA, VL_VENDA, NR_PERCENTUAL_RED_ICMS, AL_IPI, NR_CERTIFICADO, DS_UF_CERTIFICADO, X_CONTROLADO, DS_OBSNF, ISNULL(X_EXIBIR_OBSERVACAO_RENASEM, 0) AS X_EXIBIR_OBSERVACAO_RENASEM, X_CALCULA_METRO_QUADRADO, X_CALCULA_METRO_CUBICO, X_CALCULA_QUANTIDADE_PESO, X_CONTROLE_ESTOQUE_LOTE, NR_PERCENTUAL_IMPOSTO_SELETIVO, NR_PERCENTUAL_COMPRA_GOVERNAMENTAL FROM DBO.SEL_MATERIAIS WHERE (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '{0}' OR CD_FILIAL_MATERIAL LIKE '%;{1}' OR CD_FILIAL_MATERIAL LIKE '{2};%' OR CD_FILIAL_MATERIAL LIKE '%;{2};%')", Codigo_Filial, Codigo_Filial, Codigo_Filial)
            Try
                ' When this throws ProdutoNaoRetornadoException, rs_Materiais stays Nothing, so
                ' the block below is skipped.
                rs_Materiais = Funcoes.ObterProduto(Sql, txt_Produto.Text, True, False)
            Catch ex As ProdutoNaoRetornadoException
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, ex.Message, ErrorIconAlignment.MiddleLeft)
                e.Cancel = True
                ' A numeric code is left in place for correction; any other text is cleared so the
                ' user retypes it.
                If Not IsNumeric(txt_Produto.Text) Then
                    txt_Produto.Text = ""
                End If
            End Try
            If IsNothing(rs_Materiais) = False Then
                With rs_Materiais
                    ' Discounts and txt_CME are reset so values from the previous item do not
                    ' carry over.
                    txt_VlDesconto.Text = "0,00"
                    txt_PrDesconto.Text = "0,00"
                    txt_CME.Text = ""
                    txt_PrReducao.Text = .Fields("NR_PERCENTUAL_RED_ICMS").Value
                    txt_AliquotaIPI.Text = .Fields("AL_IPI").Value
                    ' The box is overwritten with CD_MATERIAL, so every later helper receives the
                    ' material code rather than whatever the user typed.
                    txt_Produto.Text = .Fields("CD_MATERIAL").Value

                    ' If the material is not allowed for the note's entity, the item is cleared
                    ' and the recordset closed without cancelling the event.
                    If Not Funcoes.Get_Entidade_Especifica(.Fields("CD_MATERIAL").Value, frm_Outras_Notas.txt_Entidade.Text) Then
                        txt_Produto.Text = ""
                        lbl_Produto.Text = ""
                        rs_Materiais.Close()
                        rs_Materiais = Nothing
                        Exit Sub
                    End If

                    ' The invoice description is used only when X_Nome_Venda_Produto is set and
                    ' the field is not null; otherwise the internal description is shown.
                    If X_Nome_Venda_Produto AndAlso Not IsDBNull(.Fields("DS_MATERIAL_NF").Value) Then
                        lbl_Produto.Text = .Fields("DS_MATERIAL_NF").Value
                    Else
                        lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                    End If
                    lbl_Unidade.Text = .Fields("DS_ABREVIATURA").Value
                    lbl_UnidadeQuantidadeReal.Text = .Fields("DS_ABREVIATURA").Value
                    ' This is the first price; lines below may replace it in turn with the branch
                    ' price table, the average cost, a promotion price and an entity special
                    ' price.
                    txt_VlUnitario.Text = Funcoes.Get_Valor_Unitario_Tipo_Documento(frm_Outras_Notas.txt_TipoDoc.Text, txt_Produto.Text, frm_Outras_Notas.ed_Filial.Text, Me.Name)

                    If Not IsDBNull(.Fields("DS_OBSNF").Value) Then
                        If Trim(.Fields("DS_OBSNF").Value) <> "" Then
                            txt_OBS.Text = txt_OBS.Text & .Fields("DS_OBSNF").Value & " "
                        End If
                    End If

                    If Not IsDBNull(.Fields("NR_CERTIFICADO").Value) Then
                        If Trim(.Fields("NR_CERTIFICADO").Value) <> "" Then
                            ' The certificate state is appended next to the number and is not
                            ' checked for null separately.
                            txt_OBS.Text = txt_OBS.Text & "Certificado Nr. " & .Fields("NR_CERTIFICADO").Value & " " & .Fields("DS_UF_CERTIFICADO").Value & " "
                        End If
                    End If

                    '------------------------------------------
                    If .Fields("X_CONTROLADO").Value = True Then
                        st_Status.Text = "Aguarde... Pesquisando Informações Polícia Federal - Produto Controlado."
                        Application.DoEvents()

                        ' A client-side cursor makes RecordCount return the real row count, which
                        ' the checks below depend on.
                        Dim rs_Polcia_Federal As New Recordset
                        With rs_Polcia_Federal
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient
                        End With

                        ' CLng throws on a blank or non-numeric entity, which lands in the outer
                        ' Catch. Invariant culture keeps the number free of group separators
                        ' inside the SQL.
                        Sql = "SELECT NR_LICENCA_PF, DT_LICENCA_PF, DT_PROTOCOLO_PF FROM DBO.TBL_ENTIDADES_DADOS_ADICIONAIS WHERE CD_ENTIDADE = " & CLng(frm_Outras_Notas.txt_Entidade.Text).ToString(Globalization.CultureInfo.InvariantCulture)
                        Abrir_RecordSet(GetCurrentMethod.Name, Me.Name, 0, rs_Polcia_Federal, Sql)

                        Sql = String.Empty
                        With rs_Polcia_Federal
                            If .RecordCount > 0 Then
                                If Not IsDBNull(.Fields("NR_LICENCA_PF").Value) Then
                                    txt_OBS.Text = txt_OBS.Text & "Licença PF. " & .Fields("NR_LICENCA_PF").Value & " "
                                End If

                                If Not IsDBNull(.Fields("DT_LICENCA_PF").Value) Then
                                    txt_OBS.Text = txt_OBS.Text & "Dt. Vencimento: " & .Fields("DT_LICENCA_PF").Value & " "
                                End If

                                If Not IsDBNull(.Fields("DT_PROTOCOLO_PF").Value) Then
                                    txt_OBS.Text = txt_OBS.Text & "Dt. Protocolo Renovação: " & .Fields("DT_PROTOCOLO_PF").Value & " "
                                End If
                            End If

                        End With
                        ' Each auxiliary recordset is closed before the next one is opened on the
                        ' same connection.
                        rs_Polcia_Federal.Close()
                        rs_Polcia_Federal = Nothing

                        st_Status.Text = "Aguarde... Pesquisando Informações Sub-Grupo - Produto Controlado."
                        Application.DoEvents()

                        Dim Cd_SubGrupo As String = Funcoes.Busca_Campo_Tabela(GetCurrentMethod.Name, Me.Name, "CD_SUBGRUPO", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")

                        Dim rs_SubGrupo As New Recordset
                        With rs_SubGrupo
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient
                        End With

                        ' Val turns an empty or non-numeric subgroup into 0, so the query runs and
                        ' simply matches subgroup 0.
                        Sql = "SELECT DS_GRUPO_EMBARQUE, NR_CLASSE_RISCO, NR_ONU FROM DBO.TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = " & Val(Cd_SubGrupo)
                        Abrir_RecordSet(GetCurrentMethod.Name, Me.Name, 0, rs_SubGrupo, Sql)

                        Sql = String.Empty
                        With rs_SubGrupo
                            If .RecordCount > 0 Then
                                If Not IsDBNull(.Fields("DS_GRUPO_EMBARQUE").Value) Then
                                    txt_OBS.Text = txt_OBS.Text & "Grupo Embarque. " & .Fields("DS_GRUPO_EMBARQUE").Value & " "
                                End If

                                If Not IsDBNull(.Fields("NR_CLASSE_RISCO").Value) Then
                                    txt_OBS.Text = txt_OBS.Text & "Classe Risco: " & .Fields("NR_CLASSE_RISCO").Value & " "
                                End If

                                If Not IsDBNull(.Fields("NR_ONU").Value) Then
                                    txt_OBS.Text = txt_OBS.Text & "ONU: " & .Fields("NR_ONU").Value & " "
                                End If
                            End If
                        End With
                        rs_SubGrupo.Close()
                        rs_SubGrupo = Nothing
                    End If

                    '------------------------------------------
                    If .Fields("X_AGROTOXICO").Value = True Then
                        Dim rs_Agrotoxicos As New Recordset
                        With rs_Agrotoxicos
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient
                        End With

                        ' rs_Materiais is named explicitly here and below because inside the inner
                        ' With block the leading dot refers to rs_Agrotoxicos.
                        Sql = "SELECT NR_REGISTRO_MIN_AGRICULTURA, NR_NUMERO_ONU, DS_SUBCLASSIFICACAO, DS_PRINCIPIO_ATIVO, NR_NUMERO_RISCO FROM DBO.TBL_MATERIAIS_AGROTOXICOS WHERE CD_MATERIAL = " & rs_Materiais.Fields("CD_MATERIAL").Value
                        Abrir_RecordSet(GetCurrentMethod.Name, Me.Name, 0, rs_Agrotoxicos, Sql)

                        Sql = String.Empty
                        With rs_Agrotoxicos
                            If .RecordCount > 0 Then
                                If Not IsDBNull(rs_Materiais.Fields("DS_MATERIAL_NF").Value) Then
                                    txt_OBS.Text = txt_OBS.Text & rs_Materiais.Fields("DS_MATERIAL_NF").Value & " "
                                End If

                                If Not IsDBNull(.Fields("NR_NUMERO_ONU").Value) Then
                                    txt_OBS.Text = txt_OBS.Text & "ONU: " & .Fields("NR_NUMERO_ONU").Value & " "
                                End If

                                If Not IsDBNull(.Fields("NR_NUMERO_RISCO").Value) Then
                                    txt_OBS.Text = txt_OBS.Text & "Classe Risco: " & .Fields("NR_NUMERO_RISCO").Value & " "
                                End If

                                If Not IsDBNull(.Fields("DS_PRINCIPIO_ATIVO").Value) Then
                                    txt_OBS.Text = txt_OBS.Text & "Principio Ativo: " & .Fields("DS_PRINCIPIO_ATIVO").Value & " "
                                End If
                                If Not IsDBNull(.Fields("NR_REGISTRO_MIN_AGRICULTURA").Value) Then
                                    txt_OBS.Text = txt_OBS.Text & "Nr. RMA: " & .Fields("NR_REGISTRO_MIN_AGRICULTURA").Value & " "
                                End If
                            End If
                        End With
                        rs_Agrotoxicos.Close()
                        rs_Agrotoxicos = Nothing
                    End If
                    ' The SQL wraps this flag in ISNULL(...,0), so the comparison with True never
                    ' meets DBNull. The Renasem text is appended only when Ds_Renasem is
                    ' non-blank.
                    If Not Trim(Ds_Renasem) = "" AndAlso .Fields("X_EXIBIR_OBSERVACAO_RENASEM").Value = True Then
                        txt_OBS.Text = txt_OBS.Text & "Registro Renasem: " & Ds_Renasem
                    End If
                    ' The operation nature is looked up automatically only when the user cannot
                    ' edit txt_CME.
                    If Not txt_CME.Enabled Then
                        Busca_Natureza()
                    End If

                    ' Both percentages are stored in form fields before Get_Impostos runs; a null
                    ' value makes CDec throw into the outer Catch.
                    PercentualImpostoSeletivo = CDec(rs_Materiais.Fields("NR_PERCENTUAL_IMPOSTO_SELETIVO").Value)
                    PercentualCompraGovernamental = CDec(rs_Materiais.Fields("NR_PERCENTUAL_COMPRA_GOVERNAMENTAL").Value)

                    Get_Impostos(False)
                    Get_Aliquota_Funrural()
                    Get_Reducao_ICMS()
                    X_Unidade_Inteira = Funcoes.Get_Unidade_Inteira(txt_Produto.Text)
                    Get_NroFCI()
                    ' The Senar rate check needs an operation code, so it is skipped while txt_CME
                    ' is empty.
                    If Not String.IsNullOrEmpty(txt_CME.Text) Then
                        ValidarAliquotaSenar()
                    End If
                    ' The branch price table receives the current price as input and returns
                    ' either the table price or that same value.
                    txt_VlUnitario.Text = Funcoes.Get_Tabela_Preco_Filial(txt_Produto.Text, txt_VlUnitario.Text, "", "", frm_Outras_Notas.txt_DtEmissao.Text, Me.Name)
                    ' Average cost, when enabled, overrides the table price entirely.
                    If X_Preco_Venda_Custo_Medio Then
                        txt_VlUnitario.Text = Funcoes.Busca_CustoMedio(txt_Produto.Text, frm_Outras_Notas.ed_Filial.Text)
                    End If
                    ' Promotions apply only to outgoing notes; the call also fills the promotion
                    ' flag, message, maximum discount and Promocao.
                    If frm_Outras_Notas.lbl_Operacao.Text = "SAÍDA" Then
                        txt_VlUnitario.Text = Funcoes.Get_Produto_Promocao(Me, False, txt_Produto.Text, frm_Outras_Notas.txt_FrPagto.Text, frm_Outras_Notas.txt_DtEmissao.Text, txt_VlUnitario, X_Produto_Promocao, Ds_Mensagem_Promocao, Pr_Maximo_Desconto_Promocao, True, Promocao)
                    End If

                    If Not IsDBNull(.Fields("CD_IDENTIFICACAO").Value) Then
                        If X_Cod_Identificacao_OBS Then
                            If Trim(txt_OBS.Text) <> "" Then
                                ' With X_Cod_Identificacao_OBS set, the identification code is
                                ' joined to the trimmed observation with " - ", or becomes the
                                ' whole observation when that is blank.
                                txt_OBS.Text = Trim(txt_OBS.Text) & " - " & .Fields("CD_IDENTIFICACAO").Value
                            Else
                                txt_OBS.Text = .Fields("CD_IDENTIFICACAO").Value
                            End If
                        End If
                    End If


                    ' An empty message clears any error icon left by an earlier failed lookup.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)

                    Formata_Campos()

                    ' Materials priced by square metre, cubic metre or weight open the calculation
                    ' dialog. frm_Nome is set first and fields are formatted again once the dialog
                    ' closes.
                    If .Fields("X_CALCULA_METRO_CUBICO").Value OrElse .Fields("X_CALCULA_METRO_QUADRADO").Value OrElse .Fields("X_CALCULA_QUANTIDADE_PESO").Value Then
                        frm_Nome = Me.Name
                        Centra_Pesquisa_Sem_Maximizar(frm_Calcular_Metros_Cubicos)
                        Formata_Campos()
                    End If

                    ' Stock movement is validated only when txt_CME holds a number.
                    If IsNumeric(txt_CME.Text) Then ValidaMovimentacaoEstoque(CInt(txt_CME.Text))

                    'valida o lote do produto
                    DefinirCodigoLoteValidacaoProduto(sender)

                    'Validação do almoxarifado padrão do material
                    Dim codigoAlmoxarifado = AlmoxarifadoRepositorio.OterAlmoxarifadoPadraoMaterial(If(IsNumeric(txt_Produto.Text), txt_Produto.Text, 0), If(IsNumeric(txt_Vendedor.Text), txt_Vendedor.Text, 0), Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)
                    ' Both warehouse fields are cleared first, so an item whose material and the
                    ' form defaults give no warehouse ends up blank.
                    txt_Almoxarifado.Text = ""
                    lbl_Almoxarifado.Text = ""
                    ' A material-specific warehouse takes precedence; otherwise the default
                    ' warehouse is used when it is numeric.
                    If (codigoAlmoxarifado > 0) Then
                        txt_Almoxarifado.Text = codigoAlmoxarifado
                        lbl_Almoxarifado.Text = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)($"SELECT DS_ALMOXARIFADO FROM TBL_MATERIAIS_ALMOXARIFADO WHERE CD_ALMOXARIFADO = {codigoAlmoxarifado}")
                    ElseIf IsNumeric(Cod_Almoxarifado_Padrao) Then
                        txt_Almoxarifado.Text = Cod_Almoxarifado_Padrao
                        lbl_Almoxarifado.Text = Ds_Almoxarifado_Padrao
                    End If
                    ' A warehouse the current user has no permission for is removed, leaving the
                    ' field for manual entry.
                    If Not String.IsNullOrEmpty(txt_Almoxarifado.Text) AndAlso New UsuarioServico(Variaveis.Codigo_Usuario).ValidarPermissaoAlmoxarifado(CInt(txt_Almoxarifado.Text)) = False Then
                        lbl_Almoxarifado.Text = ""
                        txt_Almoxarifado.Text = ""
                    End If
                    ' ha necessidade de fechar, pois cursother
                    .Close()
                    ' The recordset reference is released after the explicit close so it is not
                    ' reused by a later lookup.
                    rs_Materiais = Nothing
                End With

                ' Special conditions and item totals are applied only when a description was
                ' filled in.
                If lbl_Produto.Text <> "" Then

                    ' Only the first special condition matching both the note's entity and its
                    ' payment form is used; blank fields make CDbl throw into the outer Catch.
                    Dim entidadeCondicaoEspecial = _contexto.BuscarTodosRegistros(Of EntidadesCondicoesEspeciais)(Function(x) x.CodigoEntidade = CDbl(frm_Outras_Notas.txt_Entidade.Text) _
                                                                                                                  AndAlso x.CodigoFormaPagamento = CDbl(frm_Outras_Notas.txt_FrPagto.Text)).FirstOrDefault()

                    If (Not entidadeCondicaoEspecial Is Nothing) Then

                        txt_PrDesconto.Text = entidadeCondicaoEspecial.PorcentagemDesconto
                        ' Discount value = unit price × quantity × percentage / 100, e.g. 10,00 ×
                        ' 3 × 5 / 100 = 1,50. It uses the price before the override below.
                        txt_VlDesconto.Text = CDbl(txt_VlUnitario.Text) * CDbl(txt_NrQuantidade.Text) * Convert.ToDouble(entidadeCondicaoEspecial.PorcentagemDesconto) / 100

                        ' A positive special sale value replaces the unit price; zero or less
                        ' keeps the computed price.
                        If (entidadeCondicaoEspecial.ValorVenda > 0) Then
                            txt_VlUnitario.Text = entidadeCondicaoEspecial.ValorVenda
                        End If

                        Formata_Campos()

                    End If


                    ' Recomputes the item value from the price, quantity and discount fields now
                    ' set.
                    AlteraValorItem()
                End If
            End If
        Catch ex As Exception
            ' Any unexpected error is reported with the event name appended, and the event is not
            ' cancelled.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
