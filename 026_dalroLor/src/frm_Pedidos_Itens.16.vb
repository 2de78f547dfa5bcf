' Validates the product code typed into an order-item form and, when it is accepted, fills the
' item's description, unit, taxes, weights, observation text, price, foreign-currency price,
' commission, stock summary, warehouse and supplier item code. The Validating handler loads the
' material either from imported-file data or from a branch-filtered query, then runs a chain of
' checks: item type, client authorization, client-specific entity and, for controlled products,
' the Federal Police license. A failing check closes the open recordsets, ends the loading
' indicator and returns. Pricing is layered, with each later step overwriting txt_VlUnitario, so
' the order of the calls decides the final price.
Imports Mivorio.Empresarial.Entities.Mivorio
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Pedidos_Itens
    Inherits Form

#Region "Validações"

    ''' <summary>
    ''' Runs when txt_Produto loses focus. It reads header values such as client, payment form,
    ''' currency, price table and emission date from frm_Pedidos, so those fields should be filled
    ''' before an item is entered.
    ''' </summary>
    Private Sub txt_Produto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Try

            Dim rsMaterial As ADODB.Recordset
            Dim Mensagem As String
            Dim Vl_Venda_Produto As Decimal = 0
            Dim dolarCotacao As Decimal

            ' An empty code is rejected before Loading_Inicia is called, so this early return has
            ' no Loading_Fim to balance.
            If txt_Produto.Text.Trim.Equals("") Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Estoque.Text = ""
                lbl_Produto.Text = ""
                Exit Sub
            ElseIf txt_Produto.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            Else
                ' The observation text is rebuilt from scratch on each new lookup, because the
                ' certificate, Federal Police, subgroup and agrochemical steps below only append
                ' to it.
                txt_OBS.Text = String.Empty
            End If

            ' Resets the edit flag and the price-table labels so that nothing from the previously
            ' selected product carries over to this one.
            X_Editou = False

            lbl_Tabela_Preco.Text = ""
            lbl_Tabela_Preco_Nome.Text = ""
            Cod_Tabela_Preco_Validar = ""

            ' DoEvents lets the status text repaint before the blocking database lookup starts.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
            System.Windows.Forms.Application.DoEvents()

            ' CD_FILIAL_MATERIAL holds a semicolon-separated list of branches, or NULL for every
            ' branch. The four patterns match an exact value, the last entry, the first entry or a
            ' middle entry. Example: with branch 5, the value "1;5;9" matches '%;5;%' and "3;5"
            ' matches '%;5', while "15" matches none of them.
            Mensagem = String.Format("SELECT CD_MATERIAL, DS_MATERIAL, DS_MATERIAL_NF, NR_ALTURA_MINIMA, NR_LARGURA_MINIMA, NR_METRO_QUADRADO_MINIMO, CD_IDENTIFICACAO, X_AGROTOXICO, DS_ABREVIATURA, VL_MINIMO_VENDA, VL_VENDA_DOIS, VL_CUSTO_GERENCIAL, AL_IPI, VL_VENDA, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_PERCENTUAL_RED_ICMS, NR_PERCENTUAL_COMISSAO, NR_CERTIFICADO, DS_UF_CERTIFICADO, X_CONTROLADO, X_LEMBRETE_VENDA_OBS, DS_OBS, DS_OBSNF, X_CALCULA_METRO_QUADRADO, X_CALCULA_METRO_CUBICO, X_CALCULA_METRO_LINEAR, X_CALCULA_QUANTIDADE_PESO, CD_TIPO_ITEM, NR_PERCENTUAL_IMPOSTO_SELETIVO, NR_PERCENTUAL_COMPRA_GOVERNAMENTAL " _
                                       & "FROM DBO.SEL_MATERIAIS " _
                                       & "WHERE (X_SERVICO = 0) AND (CD_TIPO_ITEM <> '07') AND (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '{0}' OR CD_FILIAL_MATERIAL LIKE '%;{1}' OR CD_FILIAL_MATERIAL LIKE '{2};%' OR CD_FILIAL_MATERIAL LIKE '%;{2};%')", Codigo_Filial, Codigo_Filial, Codigo_Filial)

            Try
                ' The imported-file path does not receive the query above, so the type, active and
                ' branch filters in it apply only to the typed-code path.
                If _importarItensArquivo Then
                    rsMaterial = Me.ObterDadosProdutoImportado(txt_Produto.Text)
                Else
                    rsMaterial = Funcoes.ObterProduto(Mensagem, txt_Produto.Text)
                End If
            Catch ex As ProdutoNaoRetornadoException
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, ex.Message, ErrorIconAlignment.MiddleLeft)
                e.Cancel = True
                If Not IsNumeric(txt_Produto.Text) Then
                    txt_Produto.Text = ""
                End If
            End Try

            ' Vl_Venda_Produto is kept separately because the price-table branch falls back to it
            ' when the table returns no values.
            Vl_Venda_Produto = 0

            ' Every exit after this point must call Loading_Fim to balance this call, which is why
            ' each early return below pairs it with closing the recordsets.
            Procedures.Loading_Inicia()
            If Not IsNothing(rsMaterial) Then
                With rsMaterial
                    ' The code box is overwritten with the stored CD_MATERIAL, so a search value
                    ' is replaced by the real code before it is used as a key in the later calls.
                    txt_Produto.Text = .Fields("CD_MATERIAL").Value
                    Vl_Venda_Produto = .Fields("VL_VENDA").Value

                    ' Type '07' is rejected with the consumption-item message. The query already
                    ' filters it out, but the imported path can still return it.
                    If .Fields("CD_TIPO_ITEM").Value = "07" Then
                        txt_NrQuantidade.Text = 0
                        MsgBox("PRODUTO DE USO E CONSUMO, NÃO É PERMITIDO O LANÇAMENTO", MsgBoxStyle.Information, My.Application.Info.Title)
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Produto de uso e consumo, informe outro código.", ErrorIconAlignment.MiddleLeft)

                        rsMaterial.Close()
                        Procedures.Loading_Fim()
                        Exit Sub
                    End If

                    ' The client authorization check receives the text box and the form itself,
                    ' and the handler only stops here when the check returns False.
                    If Not Funcoes.Get_Produto_Autorizado(ed_Cliente.Text, txt_Produto.Text, txt_Produto, Me) Then
                        rsMaterial.Close()
                        Procedures.Loading_Fim()
                        Exit Sub
                    End If

                    ' When the material is flagged for a sales reminder, its DS_OBS is shown as a
                    ' message box, and only if it is not NULL.
                    If .Fields("X_LEMBRETE_VENDA_OBS").Value = True Then
                        If Not IsDBNull(.Fields("DS_OBS").Value) Then
                            MsgBox(.Fields("DS_OBS").Value, MsgBoxStyle.Information, My.Application.Info.Title)
                        End If
                    End If

                    txt_VlDesconto.Text = "0,00"
                    txt_PrDesconto.Text = "0,00"

                    ' When this check fails, the product and its label are cleared, so the user
                    ' must type a different code.
                    If Not Funcoes.Get_Entidade_Especifica(.Fields("CD_MATERIAL").Value, frm_Pedidos.txt_Cliente.Text) Then
                        txt_Produto.Text = ""
                        lbl_Produto.Text = ""
                        rsMaterial.Close()
                        rsMaterial = Nothing
                        Procedures.Loading_Fim()
                        Exit Sub
                    End If

                    ' The invoice description is shown only when the X_Nome_Venda_Produto setting
                    ' is on and DS_MATERIAL_NF is not NULL. Otherwise the standard description is
                    ' used.
                    If X_Nome_Venda_Produto AndAlso Not IsDBNull(.Fields("DS_MATERIAL_NF").Value) Then
                        lbl_Produto.Text = .Fields("DS_MATERIAL_NF").Value
                    Else
                        lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                    End If

                    ' The second sale price and the managerial cost are appended to the
                    ' description label for reference. CDbl throws on NULL here, and the outer
                    ' Catch handles that.
                    lbl_Produto.Text &= "  Vl. Venda Dois: " & Format(CDbl(.Fields("VL_VENDA_DOIS").Value), "#,#######0.0000000")
                    lbl_Produto.Text &= "  Vl. Custo Gerencial: " & Format(CDbl(.Fields("VL_CUSTO_GERENCIAL").Value), "#,######0.00000")

                    lbl_Unidade.Text = .Fields("DS_ABREVIATURA").Value

                    ' When Get_Valor_Venda_Carteira(3) returns 2, VL_VENDA_DOIS is the starting
                    ' price. Otherwise VL_VENDA is used. The price-table and promotion steps below
                    ' may replace this value.
                    If Funcoes.Get_Valor_Venda_Carteira(3) = 2 Then
                        txt_VlUnitario.Text = .Fields("VL_VENDA_DOIS").Value
                    Else
                        txt_VlUnitario.Text = .Fields("VL_VENDA").Value
                    End If

                    txt_AliquotaIPI.Text = .Fields("AL_IPI").Value
                    ' The commission is overwritten only by a positive material percentage, so a
                    ' zero keeps the value already in the box.
                    If CDbl(.Fields("NR_PERCENTUAL_COMISSAO").Value) > 0 Then
                        txt_PrComissao.Text = .Fields("NR_PERCENTUAL_COMISSAO").Value
                    End If

                    txt_PrReducao.Text = .Fields("NR_PERCENTUAL_RED_ICMS").Value
                    txt_Peso_Bruto.Text = .Fields("NR_PESO_BRUTO").Value
                    txt_Peso_Liquido.Text = .Fields("NR_PESO_LIQUIDO").Value

                    ' These minimum dimensions are stored in form fields for the metric
                    ' calculations that run later.
                    Nr_Largura_Minima_Produto = .Fields("NR_LARGURA_MINIMA").Value
                    Nr_Altura_Minima_Produto = .Fields("NR_ALTURA_MINIMA").Value
                    Nr_Metro_Quadrado_Minimo_Produto = .Fields("NR_METRO_QUADRADO_MINIMO").Value

                    PercentualImpostoSeletivo = rsMaterial.Fields("NR_PERCENTUAL_IMPOSTO_SELETIVO").Value
                    PercentualCompraGovernamental = rsMaterial.Fields("NR_PERCENTUAL_COMPRA_GOVERNAMENTAL").Value

                    ' A certificate number made only of blanks is skipped by the Trim test, even
                    ' though it is not NULL.
                    If Not IsDBNull(.Fields("NR_CERTIFICADO").Value) Then
                        If Trim(.Fields("NR_CERTIFICADO").Value) <> "" Then
                            txt_OBS.Text = txt_OBS.Text & "Certificado Nr. " & .Fields("NR_CERTIFICADO").Value & " " & .Fields("DS_UF_CERTIFICADO").Value & " "
                        End If
                    End If

                    ' Controlled products need the client's Federal Police data. The license
                    ' number and its dates are appended to the observations before the license
                    ' date is compared with the order emission date.
                    If .Fields("X_CONTROLADO").Value = True Then

                        st_Status.Text = "Aguarde... Pesquisando Informações Polícia Federal - Produto Controlado."
                        System.Windows.Forms.Application.DoEvents()
                        Dim rsEntidadeDadosAdicionais As New ADODB.Recordset
                        With rsEntidadeDadosAdicionais
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                            ' Val followed by CLng turns a blank or non-numeric client code into
                            ' 0, which finds no row and leads to the not-found branch below.
                            Mensagem = "SELECT NR_LICENCA_PF, DT_LICENCA_PF, DT_LIBERA_VENDA_PF, DT_PROTOCOLO_PF " _
                                       & "FROM DBO.TBL_ENTIDADES_DADOS_ADICIONAIS " _
                                       & "WHERE CD_ENTIDADE = " & CLng(Val(frm_Pedidos.txt_Cliente.Text))

                            Call Procedures.Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rsEntidadeDadosAdicionais, Mensagem)
                            Mensagem = String.Empty

                            ' A client row exists. Each license field is appended only when it is
                            ' not NULL, so missing data simply leaves out that part of the text.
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

                                If IsDBNull(.Fields("DT_LICENCA_PF").Value) = False Then
                                    ' An emission date after the license expiry raises an error. A
                                    ' release date that is still later than the emission date
                                    ' clears the error and allows the sale. Example: expiry 10/01,
                                    ' release 20/01, emission 15/01 continues, while emission
                                    ' 25/01 returns.
                                    If CDate(frm_Pedidos.txt_DtEmissao.Text) > CDate(.Fields("DT_LICENCA_PF").Value) Then
                                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Data de Emissão da Nota Fiscal é Maior que a Data de Licença da Polícia Federal.", ErrorIconAlignment.MiddleLeft)

                                        If IsDBNull(.Fields("DT_LIBERA_VENDA_PF").Value) = False Then
                                            If CDate(frm_Pedidos.txt_DtEmissao.Text) > CDate(.Fields("DT_LIBERA_VENDA_PF").Value) Then
                                                rsEntidadeDadosAdicionais.Close()
                                                rsEntidadeDadosAdicionais = Nothing
                                                rsMaterial.Close()
                                                rsMaterial = Nothing
                                                Procedures.Loading_Fim()
                                                Exit Sub
                                            Else
                                                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                                            End If
                                        Else
                                            rsEntidadeDadosAdicionais.Close()
                                            rsEntidadeDadosAdicionais = Nothing
                                            rsMaterial.Close()
                                            rsMaterial = Nothing
                                            Procedures.Loading_Fim()
                                            Exit Sub
                                        End If
                                    End If
                                Else
                                    ' A NULL license date blocks the product only when
                                    ' X_Valida_Licenca_Policia_Federal is on. With the flag off,
                                    ' processing continues.
                                    If X_Valida_Licenca_Policia_Federal Then
                                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Data de Licença da Polícia Federal Inválida - Verifique Cadastro do Cliente.", ErrorIconAlignment.MiddleLeft)

                                        rsEntidadeDadosAdicionais.Close()
                                        rsEntidadeDadosAdicionais = Nothing
                                        rsMaterial.Close()
                                        rsMaterial = Nothing
                                        Procedures.Loading_Fim()
                                        Exit Sub
                                    End If
                                End If
                            Else
                                ' No additional-data row for the client: this is blocking only
                                ' under the same validation flag.
                                If X_Valida_Licenca_Policia_Federal Then
                                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Data de Licença da Polícia Federal não Localizada - Verifique Cadastro do Cliente.", ErrorIconAlignment.MiddleLeft)

                                    rsEntidadeDadosAdicionais.Close()
                                    rsEntidadeDadosAdicionais = Nothing
                                    rsMaterial.Close()
                                    rsMaterial = Nothing
                                    Procedures.Loading_Fim()
                                    Exit Sub
                                End If
                            End If

                            ' The product must still be on the client's Federal Police authorized
                            ' list, whatever the license outcome above.
                            If Not Funcoes.Verifica_Produto_Autorizados_PF(ed_Cliente.Text, txt_Produto.Text) Then
                                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Produto não Autorizado Polícia Federal - Verifique Cadastro do Cliente.", ErrorIconAlignment.MiddleLeft)

                                rsEntidadeDadosAdicionais.Close()
                                rsEntidadeDadosAdicionais = Nothing
                                rsMaterial.Close()
                                rsMaterial = Nothing
                                Procedures.Loading_Fim()
                                Exit Sub
                            End If

                            rsEntidadeDadosAdicionais.Close()
                            rsEntidadeDadosAdicionais = Nothing
                        End With

                        Dim Cd_Subgrupo As String

                        st_Status.Text = "Aguarde... Pesquisando Informações Sub-Grupo - Produto Controlado."
                        System.Windows.Forms.Application.DoEvents()
                        ' The subgroup is read from TBL_MATERIAIS. Val turns an empty result into
                        ' 0 for the next query.
                        Cd_Subgrupo = Funcoes.Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_SUBGRUPO", "TBL_MATERIAIS", "CD_MATERIAL = " & CLng(Val(txt_Produto.Text)))

                        Dim rsSubGrupo As New ADODB.Recordset
                        With rsSubGrupo
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                            Mensagem = "SELECT DS_GRUPO_EMBARQUE, NR_CLASSE_RISCO, NR_ONU " _
                                           & "FROM DBO.TBL_MATERIAIS_SUBGRUPO " _
                                           & "WHERE CD_SUBGRUPO = " & Val(Cd_Subgrupo)

                            Call Procedures.Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rsSubGrupo, Mensagem)
                            Mensagem = String.Empty

                            ' The shipping group, risk class and UN number are appended only when
                            ' the subgroup row exists, and each one only when it is not NULL.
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

                            rsSubGrupo.Close()
                            rsSubGrupo = Nothing
                        End With

                        'INICIO - Validação de Limite de Venda de Controlados
                        Funcoes.Limite_Venda_Mes(frm_Pedidos.txt_Cliente.Text, txt_Produto.Text, txt_NrQuantidade.Text, frm_Pedidos.txt_DtEmissao.Text)
                        'FIM - Validação de Limite de Venda de Controlados

                    End If
                    '----------------------------------------------------------------------
                    'TEXTO PARA O AGROTOXICO
                    '----------------------------------------------------------------------
                    If .Fields("X_AGROTOXICO").Value = True Then
                        ' Agrochemical products append their invoice description, UN number, risk
                        ' class, active ingredient and agriculture registry number to the
                        ' observations, and only when a row exists in TBL_MATERIAIS_AGROTOXICOS.
                        Dim rsAgrotoxicos As New ADODB.Recordset
                        With rsAgrotoxicos
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                            Mensagem = "SELECT NR_REGISTRO_MIN_AGRICULTURA, NR_NUMERO_ONU, DS_SUBCLASSIFICACAO, DS_PRINCIPIO_ATIVO, NR_NUMERO_RISCO " _
                                       & "FROM DBO.TBL_MATERIAIS_AGROTOXICOS " _
                                       & "WHERE CD_MATERIAL = " & rsMaterial.Fields("CD_MATERIAL").Value

                            Call Procedures.Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rsAgrotoxicos, Mensagem)
                            Mensagem = String.Empty

                            If .RecordCount > 0 Then
                                'Incluindo Campo Descriçao da Nota Fiscal
                                If Not IsDBNull(rsMaterial.Fields("DS_MATERIAL_NF").Value) Then
                                    txt_OBS.Text = txt_OBS.Text & rsMaterial.Fields("DS_MATERIAL_NF").Value & " "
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

                            rsAgrotoxicos.Close()
                            rsAgrotoxicos = Nothing

                        End With
                    End If

                    '----------------------------------------------------------------------


                    Get_Impostos()
                    ' The tax, sale order, old lot, last-sale grid and ICMS reduction lookups run
                    ' before pricing, and they use the code and values filled in above.
                    Get_Venda_Ordem()
                    Call Busca_Lote_Antigo()
                    Call Carrega_Grid_Ultima_Venda(txt_Produto.Text)
                    Get_Reducao_ICMS()

                    ' lbl_ValorUnitario is seeded with the material's starting price only when it
                    ' is still zero, so the price-table adjustments below do not change it.
                    If lbl_ValorUnitario.Text = 0 Then
                        lbl_ValorUnitario.Text = txt_VlUnitario.Text
                    End If

                    ' X_Unidade_Inteira is refreshed for each product from
                    ' Funcoes.Get_Unidade_Inteira.
                    X_Unidade_Inteira = Funcoes.Get_Unidade_Inteira(txt_Produto.Text)

                    Call Get_Tabela_Preco()

                    ' Takes the most recent positive quote for the order currency, with
                    ' Decimal.One passed as the second argument. This value divides local prices
                    ' into currency prices below.
                    dolarCotacao = Funcoes.retornarValorConsulta(Of Decimal)($"SELECT TOP 1 VL_COTACAO FROM TBL_FINANCEIRO_MOEDAS_COTACAO WHERE VL_COTACAO > 0 AND CD_MOEDA = {CLng(Val(frm_Pedidos.txt_Moeda.Text))} ORDER BY DT_COTACAO DESC",
                                                                             Decimal.One)

                    ' A numeric header price table takes precedence. The Else branch prices by the
                    ' branch table using an empty table code.
                    If IsNumeric(frm_Pedidos.txt_Tabela_Preco.Text) Then
                        Dim Tabela_Preco_Filial As String

                        Tabela_Preco_Filial = txt_VlUnitario.Text

                        txt_VlUnitario.Text = Funcoes.Get_Tabela_Preco_Cabecalho_Lcto(txt_Produto.Text, txt_VlUnitario.Text, frm_Pedidos.txt_Tabela_Preco.Text, frm_Pedidos.txt_FrPagto.Text, frm_Pedidos.txt_DtEmissao.Text, frm_Pedidos.txt_Moeda.Text, frm_Pedidos.txt_Carteira.Text, frm_Pedidos.txt_Cliente.Text)

                        lbl_Tabela_Preco.Text = frm_Pedidos.txt_Tabela_Preco.Text

                        ' Each header code that is not numeric becomes 0 before it is passed to
                        ' retornaCotacaoTabelaPreco.
                        Dim valoresTabelaPreco As New List(Of Decimal)
                        Dim Cd_Tabela_Preco As Integer
                        Dim Cd_Material As Integer
                        Dim Cd_Forma_Pagamento As Integer
                        Dim Cd_Carteira As Integer
                        Dim Cd_Moeda As Integer

                        If Not IsNumeric(frm_Pedidos.txt_Tabela_Preco.Text) Then
                            Cd_Tabela_Preco = 0
                        Else
                            Cd_Tabela_Preco = frm_Pedidos.txt_Tabela_Preco.Text
                        End If

                        If Not IsNumeric(txt_Produto.Text) Then
                            Cd_Material = 0
                        Else
                            Cd_Material = txt_Produto.Text
                        End If

                        If Not IsNumeric(frm_Pedidos.txt_FrPagto.Text) Then
                            Cd_Forma_Pagamento = 0
                        Else
                            Cd_Forma_Pagamento = frm_Pedidos.txt_FrPagto.Text
                        End If

                        If Not IsNumeric(frm_Pedidos.txt_Carteira.Text) Then
                            Cd_Carteira = 0
                        Else
                            Cd_Carteira = frm_Pedidos.txt_Carteira.Text
                        End If

                        If Not IsNumeric(frm_Pedidos.txt_Moeda.Text) Then
                            Cd_Moeda = 0
                        Else
                            Cd_Moeda = frm_Pedidos.txt_Moeda.Text
                        End If

                        valoresTabelaPreco = Funcoes.retornaCotacaoTabelaPreco(Cd_Tabela_Preco, Cd_Material, Cd_Forma_Pagamento, Cd_Carteira, Cd_Moeda)

                        ' Two values mean that index 1 is the local price and index 0 is the
                        ' currency price. One value is the local price, and with a currency set it
                        ' is divided by the quote. Example: 520 with quote 5.2 gives 104.
                        If valoresTabelaPreco.Count > 0 Then
                            If valoresTabelaPreco.Count > 1 Then
                                txt_VlUnitario.Text = valoresTabelaPreco(1)
                                txt_VlUnitario_Moeda.Text = valoresTabelaPreco(0)
                            Else
                                txt_VlUnitario.Text = valoresTabelaPreco.Item(0)
                                If Cd_Moeda > 0 Then
                                    txt_VlUnitario_Moeda.Text = valoresTabelaPreco.Item(0) / dolarCotacao
                                End If
                            End If
                        Else
                            ' An empty result falls back to the material's VL_VENDA. The currency
                            ' price is computed only when the quote is positive, and it becomes 1
                            ' when no currency is set.
                            txt_VlUnitario.Text = Vl_Venda_Produto

                            If Cd_Moeda > 0 Then
                                If dolarCotacao > 0 Then
                                    txt_VlUnitario_Moeda.Text = txt_VlUnitario.Text / dolarCotacao
                                End If
                            Else
                                txt_VlUnitario_Moeda.Text = 1
                            End If
                        End If

                    Else
                        ' Without a header price table, the branch price table is applied to the
                        ' current price. A numeric currency code with a positive quote gives the
                        ' currency price, and any other currency text sets it to 1.
                        txt_VlUnitario.Text = Funcoes.Get_Tabela_Preco_Filial(txt_Produto.Text, txt_VlUnitario.Text, "", frm_Pedidos.txt_FrPagto.Text, frm_Pedidos.txt_DtEmissao.Text)

                        If IsNumeric(frm_Pedidos.txt_Moeda.Text) Then
                            If dolarCotacao > 0 Then
                                txt_VlUnitario_Moeda.Text = txt_VlUnitario.Text / dolarCotacao
                            End If
                        Else
                            txt_VlUnitario_Moeda.Text = 1
                        End If
                    End If

                    ' From here each step can overwrite the unit price, in order: special
                    ' condition, average cost, promotion and payment-form index. The last step
                    ' that changes it wins.
                    Get_Condicao_Especial()

                    ' With X_Preco_Venda_Custo_Medio on, the branch average cost replaces whatever
                    ' table price was set above.
                    If X_Preco_Venda_Custo_Medio Then
                        txt_VlUnitario.Text = Funcoes.Busca_CustoMedio(txt_Produto.Text, frm_Pedidos.ed_Filial.Text)
                    End If

                    ' The promotion lookup returns the final unit price and also receives the
                    ' promotion flag, message, maximum discount and Promocao fields.
                    txt_VlUnitario.Text = Funcoes.Get_Produto_Promocao(Me, False, txt_Produto.Text, frm_Pedidos.txt_FrPagto.Text, frm_Pedidos.txt_DtEmissao.Text, txt_VlUnitario, X_Produto_Promocao, Ds_Mensagem_Promocao, Pr_Maximo_Desconto_Promocao, True, Promocao)

                    Get_Comissao_Cliente()

                    txt_PrComissao.Text = Funcoes.Get_Comissao_Vendedor_Produto_Servico(txt_Vendedor.Text, txt_PrComissao.Text, False)

                    ' The payment-form index is applied only when no special condition was found,
                    ' so a special price is not adjusted twice.
                    If _possuiCondicaoEspecial = False Then
                        Call Procedures.Calcula_Venda_Indice_FrPagto(Me, txt_VlUnitario.Text, Pr_Indice_Forma_Pagamento, Nr_Metodo_Calculo_Indice_Forma_Pagamento, txt_NrQuantidade.Text, txt_VlDesconto.Text, txt_PrDesconto.Text)
                    End If

                    Call Get_Valor_Adicional_Troca()

                    ' A non-zero table variation is applied as a percentage on top of the price.
                    ' Example: price 50 with a variation of 10 gives 50 + 50 × 0.10 = 55.
                    If Trim(lbl_Tabela_Preco.Text) <> "" Then

                        Dim Nr_Variacao As String = "0"

                        Nr_Variacao = Funcoes.Get_Variacao_Tabela_Preco(lbl_Tabela_Preco.Text)

                        If Nr_Variacao <> 0 Then
                            txt_VlUnitario.Text = txt_VlUnitario.Text + (txt_VlUnitario.Text * (Nr_Variacao / 100))
                            'Incluído para que fique disponível para alteração do Preço
                            Call Formata_Campos()
                        End If

                    End If
                    'VERIFICAÇÃO METRAGEM
                    CalculaValorTotalItemValorMetragem()

                    ' Clears any error icon left on the product field by an earlier check, such as
                    ' the license message that was overridden by a release date.
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)

                    Call Formata_Campos()

                    ' lbl_Estoque is rebuilt from scratch starting with the minimum sale value,
                    ' which is left blank when that value is not numeric.
                    lbl_Estoque.Text = "Vl. Mínimo Venda: " & If(IsNumeric(.Fields("VL_MINIMO_VENDA").Value), Format(CDbl(.Fields("VL_MINIMO_VENDA").Value), "#,######0.00000"), "")

                    If exibirTextoEstoque Then
                        Dim dsEstoque As New System.Data.DataSet

                        dsEstoque = Funcoes.Get_Estoque_Produto(txt_Produto.Text, CStr(Codigo_Filial), "")

                        ' Allowed stock is available stock minus quantities on pending orders.
                        ' Example: 120 in stock and 45 pending shows 75.
                        If dsEstoque.Tables.Count > 0 AndAlso dsEstoque.Tables(0).Rows.Count > 0 Then
                            lbl_Estoque.Text = lbl_Estoque.Text & "   Estoque Disponível: " & dsEstoque.Tables(0).Rows(0)("NR_ESTOQUE").ToString() & "   Pedidos Pendentes: " & dsEstoque.Tables(0).Rows(0)("NR_QUANTIDADE_PEDIDOS").ToString() & "  Estoque Permitido: " & Format(CDbl(dsEstoque.Tables(0).Rows(0)("NR_ESTOQUE").ToString()) - CDbl(dsEstoque.Tables(0).Rows(0)("NR_QUANTIDADE_PEDIDOS").ToString()), "#,#######0.0000000")
                        End If
                    End If

                    ' The identification code is added only when X_Cod_Identificacao_OBS is on. It
                    ' is joined with " - " when the observations already have text, and otherwise
                    ' it becomes the whole text.
                    If Not IsDBNull(.Fields("CD_IDENTIFICACAO").Value) AndAlso X_Cod_Identificacao_OBS Then
                        If Trim(txt_OBS.Text) <> "" Then
                            txt_OBS.Text = Trim(txt_OBS.Text) & " - " & .Fields("CD_IDENTIFICACAO").Value
                        Else
                            txt_OBS.Text = .Fields("CD_IDENTIFICACAO").Value
                        End If
                    End If

                    ' These calls receive the product box and check that the header wallet and
                    ' payment form are allowed for this material.
                    Funcoes.Get_Carteira_Autorizada_Material(txt_Produto, frm_Pedidos.txt_Carteira.Text)
                    Funcoes.Get_Forma_Pagamento_Autorizada_Material(txt_Produto, frm_Pedidos.txt_FrPagto.Text)

                    ' Any metric calculation flag opens the dimension calculator for this form.
                    ' The fields are then reformatted and the item total is recalculated with the
                    ' values entered there.
                    If .Fields("X_CALCULA_METRO_CUBICO").Value Or .Fields("X_CALCULA_METRO_QUADRADO").Value Or .Fields("X_CALCULA_METRO_LINEAR").Value Or .Fields("X_CALCULA_QUANTIDADE_PESO").Value Then
                        Variaveis.frm_Nome = Me.Name
                        Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Calcular_Metros_Cubicos)
                        Call Formata_Campos()
                        CalculaValorTotalItemValorMetragem()
                    End If

                    DefinirCodigoLoteValidacaoProduto(sender)

                    Dim codigoAlmoxarifado As Integer

                    ' Non-numeric product or seller codes are passed as 0 when looking up the
                    ' material's default warehouse.
                    codigoAlmoxarifado = _almoxarifadoRepositorio.OterAlmoxarifadoPadraoMaterial(CInt(If(IsNumeric(txt_Produto.Text), txt_Produto.Text, 0)), CInt(If(IsNumeric(txt_Vendedor.Text), txt_Vendedor.Text, 0)), CInt(Codigo_Empresa), CInt(Codigo_Filial))

                    txt_Almoxarifado.Text = ""
                    lbl_Almoxarifado.Text = ""

                    ' A positive warehouse code from the material lookup is used with its
                    ' description. Otherwise the form's default warehouse is used when its code is
                    ' numeric, and if not, both fields stay blank.
                    If codigoAlmoxarifado > 0 Then
                        txt_Almoxarifado.Text = codigoAlmoxarifado
                        lbl_Almoxarifado.Text = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)(String.Format("SELECT DS_ALMOXARIFADO FROM TBL_MATERIAIS_ALMOXARIFADO WHERE CD_ALMOXARIFADO = {0}", codigoAlmoxarifado))
                    ElseIf IsNumeric(Cod_Almoxarifado_Padrao) Then
                        txt_Almoxarifado.Text = Cod_Almoxarifado_Padrao
                        lbl_Almoxarifado.Text = Ds_Almoxarifado_Padrao
                    End If

                    ' CInt needs numeric client and product codes here. Any conversion error goes
                    ' to the outer Catch.
                    txt_Cod_Item_Ordem_Compra.Text = Funcoes.BuscarMaterialFornecedor(CInt(frm_Pedidos.txt_Cliente.Text), CInt(txt_Produto.Text), True)

                    ' Closing the main recordset on the success path mirrors the closes done on
                    ' each early return.
                    .Close()
                    rsMaterial = Nothing
                End With

            Else

                ' This branch is also reached after ProdutoNaoRetornadoException, because
                ' rsMaterial is never assigned on that path.
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Material Não Encontrado", ErrorIconAlignment.MiddleLeft)

            End If

            ' The unit price is recorded after all pricing steps, including when the product was
            ' not found.
            Vl_Unitario_Anterior = txt_VlUnitario.Text

            Procedures.Loading_Fim()

            ' The quantity discount runs after the loading indicator ends, and it can fill both
            ' the discount value and the discount percentage boxes.
            If Variaveis.X_Utiliza_Desconto_Quantidade Then
                Funcoes.Get_Desconto_Quantidade(txt_Produto.Text, txt_NrQuantidade.Text, txt_VlUnitario.Text, txt_VlDesconto, txt_PrDesconto)
            End If

            ' The discount value is always recomputed from the percentage and the item total.
            ' Example: total 200 at 5% gives 10. A non-positive total or percentage resets both to
            ' zero.
            If txt_PrDesconto.Text > 0 Then
                If ed_VlTotal.Text > 0 Then
                    txt_VlDesconto.Text = ed_VlTotal.Text * (txt_PrDesconto.Text / 100)
                Else
                    txt_VlDesconto.Text = 0
                    txt_PrDesconto.Text = 0
                End If
            Else
                txt_VlDesconto.Text = 0
                txt_PrDesconto.Text = 0
            End If

            Call Formata_Campos()
            Exit Sub

        Catch ex As Exception
            ' Any other error is passed to Trata_Erros together with the handler name and the form
            ' name.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
