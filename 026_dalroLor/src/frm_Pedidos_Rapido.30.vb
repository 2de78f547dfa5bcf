' Handles validation of the product code box on an order-entry form: it requires client and
' product codes, looks the product up under the current branch, then fills description, prices,
' taxes, weights and observation text, runs extra checks for controlled and agrochemical items,
' adjusts the price through price table, currency, promotion and variation steps, shows stock,
' picks a warehouse, and ends by recomputing discount and line total. The unit price box is
' written by many steps in a fixed order, so the last writer wins and moving a step changes the
' resulting price. The handler also sets form-level state such as X_Editou,
' Cod_Tabela_Preco_Validar, PercentualImpostoSeletivo, PercentualCompraGovernamental,
' X_Unidade_Inteira and Valor_Unitario for use by other code. ValorInteiroSql turns a code typed
' as text into canonical integer digits before it is placed in a query.
Partial Public Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the product-lookup failure sets e.Cancel; every other early exit lets focus leave the
    ''' box. Any exception not caught by the inner handler goes to the outer Catch, which reports it
    ''' and leaves validation uncancelled.
    ''' </summary>
    Private Sub txt_Produto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating

        Try

            ' The client check compares the raw text, while the product check below trims it
            ' first, so a client box holding only spaces passes here.
            If txt_Cliente.Text = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                txt_Produto.Text = ""
                lbl_Produto.Text = ""
                Exit Sub
            End If

            ' Trimming makes a product box holding only spaces count as empty, so the error icon
            ' is shown and nothing is looked up.
            If txt_Produto.Text.Trim.Equals("") Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Produto.Text = ""
                Exit Sub
            End If

            ' When the box holds the same text as Variaveis.txt_DescCampo, the handler returns
            ' before any state is reset or any query runs.
            If txt_Produto.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Per-product state is reset before the lookup so that values left by a previously
            ' chosen product cannot survive into this one; the empty message also clears any
            ' earlier error icon on the product box.
            X_Editou = False
            lbl_Tabela_Preco.Text = ""
            Cod_Tabela_Preco_Validar = ""
            txt_OBS_Produto.Text = String.Empty
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
            ' DoEvents lets the status bar repaint before the blocking lookup starts.
            Application.DoEvents()

            Dim rsP As ADODB.Recordset = Nothing
            Dim Sql As String
            ' Because ex is declared here with this type, the Catch ex below catches only
            ' ProdutoNaoRetornadoException; any other exception from the lookup goes to the outer
            ' handler.
            Dim ex As ProdutoNaoRetornadoException

            ' Excludes item type '07' and inactive items. A NULL branch list means every branch.
            ' Otherwise the current branch must match exactly or appear in the ';'-separated list,
            ' e.g. branch 3 matches "1;3" through '%;3' and "3;5" through '3;%'.
            Sql = String.Format(
                                "SELECT CD_MATERIAL, DS_MATERIAL, DS_MATERIAL_NF, NR_LIMITE_VENDA_PJ, NR_LIMITE_VENDA_PF, NR_LIMITE_VENDA_PJ_SEM_LICENCA, NR_LIMITE_VENDA_PF_SEM_LICENCA, X_AGROTOXICO, DS_ABREVIATURA, AL_IPI, VL_VENDA, VL_MINIMO_VENDA, VL_VENDA_DOIS, VL_CUSTO_GERENCIAL, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_PERCENTUAL_RED_ICMS, NR_PERCENTUAL_COMISSAO, NR_CERTIFICADO, DS_UF_CERTIFICADO, X_CONTROLADO, X_LEMBRETE_VENDA_OBS, DS_OBS, DS_OBSNF, X_CALCULA_METRO_QUADRADO, X_CALCULA_METRO_CUBICO, X_CALCULA_METRO_LINEAR, X_CALCULA_QUANTIDADE_PESO, NR_PERCENTUAL_IMPOSTO_SELETIVO, NR_PERCENTUAL_COMPRA_GOVERNAMENTAL FROM DBO.SEL_MATERIAIS WHERE (CD_TIPO_ITEM <> '07') AND (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '{0}' OR CD_FILIAL_MATERIAL LIKE '%;{1}' OR CD_FILIAL_MATERIAL LIKE '{2};%' OR CD_FILIAL_MATERIAL LIKE '%;{2};%')",
                                Variaveis.Codigo_Filial,
                                Variaveis.Codigo_Filial,
                                Variaveis.Codigo_Filial
                                )

            Try
                ' If this returns Nothing without throwing, the whole product block is skipped and
                ' only the pricing steps after it run.
                rsP = Funcoes.ObterProduto(Sql, txt_Produto.Text, True, False)
            Catch ex
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, ex.Message, ErrorIconAlignment.MiddleLeft)
                ' Cancelling keeps focus in the box. Numeric text is kept so the user can correct
                ' it, other text is cleared. Execution then continues past this Try with rsP still
                ' Nothing, so it falls through to the closing price and total steps.
                e.Cancel = True
                If Not IsNumeric(txt_Produto.Text) Then
                    txt_Produto.Text = ""
                End If
            End Try

            If Not IsNothing(rsP) Then

                With rsP
                    ' Whatever text was typed, the box now holds the CD_MATERIAL value returned,
                    ' and every later lookup and query in this handler uses it.
                    txt_Produto.Text = .Fields("CD_MATERIAL").Value

                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    '' Verifica Produto Autorizado ''''''''''''''''''''''''''''''''''''''''
                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

                    If Funcoes.Get_Produto_Autorizado(txt_Cliente.Text,
                                                      txt_Produto.Text,
                                                      txt_Produto,
                                                      Me) = False Then Exit Sub
                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

                    txt_VlDesconto_Produto.Text = "0,00"
                    ' Both discount boxes are zeroed with a comma decimal separator because the
                    ' closing CalcularIndiceValor call parses them with CDbl, so they must hold
                    ' numbers in the current culture.
                    txt_PrDesconto_Produto.Text = "0,00"

                    ' When this check fails, the product is cleared and the recordset closed
                    ' without an error icon, so the user only sees the box emptied.
                    If Funcoes.Get_Entidade_Especifica(.Fields("CD_MATERIAL").Value,
                                                txt_Cliente.Text) = False Then

                        txt_Produto.Text = ""
                        lbl_Produto.Text = ""
                        rsP.Close()
                        rsP = Nothing

                        Exit Sub
                    End If

                    ' A product flagged with X_LEMBRETE_VENDA_OBS pops its DS_OBS text as a
                    ' reminder, unless that text is NULL.
                    If .Fields("X_LEMBRETE_VENDA_OBS").Value = True Then
                        If Not IsDBNull(.Fields("DS_OBS").Value) Then
                            MsgBox(.Fields("DS_OBS").Value, vbInformation, My.Application.Info.Title)
                        End If
                    End If

                    lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                    ' The three values are joined into one label. VL_VENDA_DOIS and
                    ' VL_CUSTO_GERENCIAL go through CDbl and must not be NULL, while
                    ' VL_MINIMO_VENDA is shown as blank when it is not numeric.
                    lbl_VlGerencial.Text = "Vl. Venda Dois: " & Format(CDbl(.Fields("VL_VENDA_DOIS").Value), "#,#######0.0000000")
                    lbl_VlGerencial.Text = lbl_VlGerencial.Text & "  Vl. Custo Gerencial: " & Format(CDbl(.Fields("VL_CUSTO_GERENCIAL").Value), "#,#####0.00000")
                    lbl_VlGerencial.Text = lbl_VlGerencial.Text & "  Vl. Mínimo Venda: " & If(IsNumeric(.Fields("VL_MINIMO_VENDA").Value), Format(CDbl(.Fields("VL_MINIMO_VENDA").Value), "#,######0.00000"), "")
                    lbl_Unidade.Text = .Fields("DS_ABREVIATURA").Value
                    ' When the call returns 2 the starting price is VL_VENDA_DOIS, otherwise
                    ' VL_VENDA. This is only the first value of the unit price, and later steps
                    ' may replace it.
                    If Funcoes.Get_Valor_Venda_Carteira(5) = 2 Then

                        txt_VlUnitario.Text = .Fields("VL_VENDA_DOIS").Value
                    Else

                        txt_VlUnitario.Text = .Fields("VL_VENDA").Value
                    End If

                    ' The total is computed here with the initial price and computed again near
                    ' the end, after every price adjustment.
                    CalculaValorTotalItemValorMetragem()

                    txt_AliquotaIPI.Text = .Fields("AL_IPI").Value
                    txt_PrComissao.Text = .Fields("NR_PERCENTUAL_COMISSAO").Value
                    txt_PrReducao.Text = .Fields("NR_PERCENTUAL_RED_ICMS").Value
                    txt_Peso_Bruto.Text = .Fields("NR_PESO_BRUTO").Value
                    txt_Peso_Liquido.Text = .Fields("NR_PESO_LIQUIDO").Value
                    ' CType to Decimal throws on a NULL field, which lands in the outer handler
                    ' and stops the rest of the load.
                    PercentualImpostoSeletivo = CType(rsP.Fields("NR_PERCENTUAL_IMPOSTO_SELETIVO").Value, Decimal)
                    PercentualCompraGovernamental = CType(rsP.Fields("NR_PERCENTUAL_COMPRA_GOVERNAMENTAL").Value, Decimal)

                    ' While lbl_Cod is not numeric, Gravar(0) is called first. If lbl_Cod is still
                    ' not numeric afterwards, the load stops here. When it succeeds, focus goes to
                    ' txt_CME if that box is enabled.
                    If IsNumeric(lbl_Cod.Text) = False Then
                        Gravar(0)
                        If IsNumeric(lbl_Cod.Text) = False Then
                            Exit Sub
                        End If

                        If txt_CME.Enabled = True Then
                            txt_CME.Focus()
                        End If

                    End If

                    ' txt_OBS_Produto starts empty (it was cleared before the lookup), and each
                    ' piece is appended followed by a space. For example, observation "X" and
                    ' certificate 123 for state SP give "X Certificado Nr. 123 SP ".
                    If IsDBNull(.Fields("DS_OBSNF").Value) = False Then
                        If Trim(.Fields("DS_OBSNF").Value) <> "" Then
                            txt_OBS_Produto.Text = txt_OBS_Produto.Text & .Fields("DS_OBSNF").Value & " "
                        End If
                    End If

                    If IsDBNull(.Fields("NR_CERTIFICADO").Value) = False Then
                        If Trim(.Fields("NR_CERTIFICADO").Value) <> "" Then
                            txt_OBS_Produto.Text = txt_OBS_Produto.Text & "Certificado Nr. " & .Fields("NR_CERTIFICADO").Value & " " & .Fields("DS_UF_CERTIFICADO").Value & " "
                        End If
                    End If

                    ' Controlled items always get the shipping-group text and the monthly limit
                    ' call. The licence checks only run while
                    ' X_Verificar_Limite_Produto_PF_Antes_Data_Vencimento_PF is False.
                    If .Fields("X_CONTROLADO").Value = True Then
                        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                        '' Verifica Produtos Controlados '''''''''''''''''''''''''''''''''''''''
                        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                        If Variaveis.X_Verificar_Limite_Produto_PF_Antes_Data_Vencimento_PF = False Then
                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Informações Polícia Federal - Produto Controlado."
                            Application.DoEvents()

                            Dim rs As ADODB.Recordset
                            rs = New ADODB.Recordset
                            With rs
                                .ActiveConnection = ConexaoBd.CnBanco
                                ' A client-side cursor makes RecordCount return the real row
                                ' count, which the checks below rely on.
                                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                                ' ValorInteiroSql throws on a client code that is not an integer,
                                ' which sends control to the outer handler.
                                Sql = "SELECT NR_LICENCA_PF, DT_LICENCA_PF, DT_LIBERA_VENDA_PF, DT_PROTOCOLO_PF FROM DBO.TBL_ENTIDADES_DADOS_ADICIONAIS WHERE CD_ENTIDADE = " & ValorInteiroSql(txt_Cliente.Text)
                                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, Sql)
                                Sql = String.Empty

                                ' At most the first row is read. When no row exists, the load is
                                ' aborted only if X_Valida_Licenca_Policia_Federal is on;
                                ' otherwise the licence checks are skipped.
                                If .RecordCount > 0 Then
                                    If IsDBNull(.Fields("NR_LICENCA_PF").Value) = False Then
                                        txt_OBS_Produto.Text = txt_OBS_Produto.Text & "Licença PF. " & .Fields("NR_LICENCA_PF").Value & " "
                                    End If

                                    If IsDBNull(.Fields("DT_LICENCA_PF").Value) = False Then
                                        txt_OBS_Produto.Text = txt_OBS_Produto.Text & "Dt. Vencimento: " & .Fields("DT_LICENCA_PF").Value & " "
                                    End If

                                    If IsDBNull(.Fields("DT_PROTOCOLO_PF").Value) = False Then
                                        txt_OBS_Produto.Text = txt_OBS_Produto.Text & "Dt. Protocolo Renovação: " & .Fields("DT_PROTOCOLO_PF").Value & " "
                                    End If

                                    ' An emission date after the licence date raises the error.
                                    ' The sale can still go on if DT_LIBERA_VENDA_PF exists and
                                    ' the emission date is not after it. For example, licence
                                    ' 10/01, release 20/01 and emission 15/01 clear the error and
                                    ' continue, while emission 25/01 aborts. With no release date
                                    ' the load always aborts.
                                    If IsDBNull(.Fields("DT_LICENCA_PF").Value) = False Then

                                        If CDate(txt_DtEmissao.Text) > CDate(.Fields("DT_LICENCA_PF").Value) Then
                                            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Data de Emissão da Nota Fiscal é Maior que a Data de Licença da Polícia Federal.", ErrorIconAlignment.MiddleLeft)
                                            If IsDBNull(.Fields("DT_LIBERA_VENDA_PF").Value) = False Then
                                                If CDate(txt_DtEmissao.Text) > CDate(.Fields("DT_LIBERA_VENDA_PF").Value) Then
                                                    rs.Close()
                                                    rs = Nothing
                                                    rsP.Close()
                                                    rsP = Nothing
                                                    Exit Sub
                                                Else
                                                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                                                End If
                                            Else
                                                rs.Close()
                                                rs = Nothing
                                                rsP.Close()
                                                rsP = Nothing
                                                Exit Sub
                                            End If
                                        End If
                                    Else
                                        ' A row with no licence date aborts only when
                                        ' X_Valida_Licenca_Policia_Federal is on; otherwise the
                                        ' load continues to the per-product authorisation below.
                                        If Variaveis.X_Valida_Licenca_Policia_Federal Then
                                            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Data de Licença da Polícia Federal Inválida - Verifique Cadastro do Cliente.", ErrorIconAlignment.MiddleLeft)
                                            rs.Close()
                                            rs = Nothing
                                            rsP.Close()
                                            rsP = Nothing
                                            Exit Sub
                                        End If
                                    End If
                                Else
                                    If Variaveis.X_Valida_Licenca_Policia_Federal Then
                                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Data de Licença da Polícia Federal não Localizada - Verifique Cadastro do Cliente.", ErrorIconAlignment.MiddleLeft)
                                        rs.Close()
                                        rs = Nothing
                                        rsP.Close()
                                        rsP = Nothing
                                        Exit Sub
                                    End If
                                End If

                                ' This per-product authorisation runs whenever the client checks
                                ' above did not abort, including when the client has no licence
                                ' row and validation is off.
                                If Funcoes.Verifica_Produto_Autorizados_PF(txt_Cliente.Text, txt_Produto.Text) = False Then
                                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Produto não Autorizado Polícia Federal - Verifique Cadastro do Cliente.", ErrorIconAlignment.MiddleLeft)
                                    rs.Close()
                                    rs = Nothing
                                    rsP.Close()
                                    rsP = Nothing
                                    Exit Sub
                                End If

                                .Close()
                                rs = Nothing
                            End With
                        End If

                        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

                        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                        '' Verifica Grupos de Embarque - Produto Controlado ''''''''''''''''''''
                        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Informações Sub-Grupo - Produto Controlado."
                        Application.DoEvents()

                        ' The subgroup code is read as text, and Val below turns an empty or
                        ' non-numeric result into 0.
                        Dim subGrupo As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_SUBGRUPO", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")
                        Dim rsGrupoEmbarque As ADODB.Recordset
                        rsGrupoEmbarque = New ADODB.Recordset
                        With rsGrupoEmbarque
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                            Sql = "SELECT DS_GRUPO_EMBARQUE, NR_CLASSE_RISCO, NR_ONU FROM DBO.TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = " & Val(subGrupo)
                            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsGrupoEmbarque, Sql)
                            Sql = String.Empty

                            ' Shipping group, risk class and UN number are appended to
                            ' txt_OBS_Produto only when they are not NULL.
                            If .RecordCount > 0 Then
                                If IsDBNull(.Fields("DS_GRUPO_EMBARQUE").Value) = False Then
                                    txt_OBS_Produto.Text = txt_OBS_Produto.Text & "Grupo Embarque. " & .Fields("DS_GRUPO_EMBARQUE").Value & " "
                                End If

                                If IsDBNull(.Fields("NR_CLASSE_RISCO").Value) = False Then
                                    txt_OBS_Produto.Text = txt_OBS_Produto.Text & "Classe Risco: " & .Fields("NR_CLASSE_RISCO").Value & " "
                                End If

                                If IsDBNull(.Fields("NR_ONU").Value) = False Then
                                    txt_OBS_Produto.Text = txt_OBS_Produto.Text & "ONU: " & .Fields("NR_ONU").Value & " "
                                End If
                            End If

                            rsGrupoEmbarque.Close()
                            rsGrupoEmbarque = Nothing
                        End With

                        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

                        Funcoes.Limite_Venda_Mes(txt_Cliente.Text,
                                                 txt_Produto.Text,
                                                 txt_NrQuantidade.Text,
                                                 txt_DtEmissao.Text,
                                                 1)

                    End If

                    ' Agrochemical data goes into txt_OBS, not txt_OBS_Produto. txt_OBS is not
                    ' cleared before the lookup, so each validation of such a product appends to
                    ' whatever it already holds.
                    If .Fields("X_AGROTOXICO").Value = True Then
                        Dim rs As ADODB.Recordset
                        rs = New ADODB.Recordset
                        With rs
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                            Sql = "SELECT NR_REGISTRO_MIN_AGRICULTURA, " &
                            "NR_NUMERO_ONU, " &
                            "DS_SUBCLASSIFICACAO, " &
                            "DS_PRINCIPIO_ATIVO, " &
                            "NR_NUMERO_RISCO " &
                            "FROM DBO.TBL_MATERIAIS_AGROTOXICOS WHERE CD_MATERIAL = " & rsP.Fields("CD_MATERIAL").Value
                            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, Sql)
                            Sql = String.Empty

                            If .RecordCount > 0 Then
                                ' The invoice description from the product row is added only when
                                ' an agrochemical row exists for the material.
                                If IsDBNull(rsP.Fields("DS_MATERIAL_NF").Value) = False Then
                                    txt_OBS.Text = txt_OBS.Text & rsP.Fields("DS_MATERIAL_NF").Value & " "
                                End If
                                If IsDBNull(.Fields("NR_NUMERO_ONU").Value) = False Then
                                    txt_OBS.Text = txt_OBS.Text & "ONU: " & .Fields("NR_NUMERO_ONU").Value & " "
                                End If
                                If IsDBNull(.Fields("NR_NUMERO_RISCO").Value) = False Then
                                    txt_OBS.Text = txt_OBS.Text & "Classe Risco: " & .Fields("NR_NUMERO_RISCO").Value & " "
                                End If
                                If IsDBNull(.Fields("DS_PRINCIPIO_ATIVO").Value) = False Then
                                    txt_OBS.Text = txt_OBS.Text & "Principio Ativo: " & .Fields("DS_PRINCIPIO_ATIVO").Value & " "
                                End If
                                If IsDBNull(.Fields("NR_REGISTRO_MIN_AGRICULTURA").Value) = False Then
                                    txt_OBS.Text = txt_OBS.Text & "Nr. RMA: " & .Fields("NR_REGISTRO_MIN_AGRICULTURA").Value & " "
                                End If
                            End If

                            .Close()
                            rs = Nothing
                        End With

                    End If

                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    ' Procedures para buscar Impostos   ''''''''''''''''''''''''''''''''''''
                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    Get_Impostos(False)
                    ' These calls run after all the product fields above are filled. The
                    ' price-table branch below reads txt_Tabela_Preco as it stands after
                    ' Get_Tabela_Preco.
                    Get_Venda_Ordem()
                    Get_Reducao_ICMS()
                    Get_Indice_Margem_Lucro()
                    X_Unidade_Inteira = Funcoes.Get_Unidade_Inteira(txt_Produto.Text)
                    Get_Tabela_Preco()
                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    '   MOEDA                '''''''''''''''''''''''''''''''''''''''''''''''
                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    If IsNumeric(txt_Moeda.Text) Then
                        ' Seeds the currency price with the latest positive quotation for the
                        ' currency, by DT_COTACAO descending. The branches below may overwrite it.
                        txt_VlUnitario_Moeda.Text = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_COTACAO", "TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " & txt_Moeda.Text, "TOP 1 VL_COTACAO", " ORDER BY DT_COTACAO DESC ")
                    End If
                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

                    ' VALIDAR TABELA DE PREÇO ANTES DE ENTRAR NO EVENT TxtValidating
                    If IsNumeric(txt_Tabela_Preco.Text) Then
                        ' A numeric price table replaces the unit price with the table's header
                        ' price. Setting lbl_Tabela_Preco here is what later enables the
                        ' percentage variation step.
                        txt_VlUnitario.Text = Funcoes.Get_Tabela_Preco_Cabecalho_Lcto(txt_Produto.Text,
                                                                                     txt_VlUnitario.Text,
                                                                                     txt_Tabela_Preco.Text,
                                                                                     txt_FrPagto.Text,
                                                                                     txt_DtEmissao.Text,
                                                                                     txt_Moeda.Text,
                                                                                     txt_Carteira.Text,
                                                                                     txt_Cliente.Text
                                                                                     )
                        lbl_Tabela_Preco.Text = txt_Tabela_Preco.Text


                        ' Each code is converted to Integer, with 0 used whenever the box text is
                        ' not numeric.
                        Dim X_Lista_Preco As New List(Of Decimal)
                        Dim tabelaPreco As Integer
                        If IsNumeric(txt_Tabela_Preco.Text) = False Then
                            tabelaPreco = 0
                        Else
                            tabelaPreco = txt_Tabela_Preco.Text
                        End If

                        Dim X_Pro As Integer
                        If IsNumeric(txt_Produto.Text) = False Then
                            X_Pro = 0
                        Else
                            X_Pro = txt_Produto.Text
                        End If

                        Dim X_Frm As Integer
                        If IsNumeric(txt_FrPagto.Text) = False Then
                            X_Frm = 0
                        Else
                            X_Frm = txt_FrPagto.Text
                        End If

                        Dim X_Cta As Integer
                        If IsNumeric(txt_Carteira.Text) = False Then
                            X_Cta = 0
                        Else
                            X_Cta = txt_Carteira.Text
                        End If

                        Dim X_Moe As Integer
                        If IsNumeric(txt_Moeda.Text) = False Then
                            X_Moe = 0
                        Else
                            X_Moe = txt_Moeda.Text
                        End If

                        X_Lista_Preco = Funcoes.retornaCotacaoTabelaPreco(tabelaPreco, X_Pro, X_Frm, X_Cta, X_Moe)

                        ' With two values, index 1 becomes the unit price and index 0 the currency
                        ' price. With one value, only the unit price is set. With none, the
                        ' currency price is derived from the newest quotation; for example, unit
                        ' 50 and quotation 5 give 10.
                        If X_Lista_Preco.Count > 0 Then
                            If X_Lista_Preco.Count > 1 Then
                                txt_VlUnitario.Text = X_Lista_Preco(1)
                                txt_VlUnitario_Moeda.Text = X_Lista_Preco(0)
                            Else
                                txt_VlUnitario.Text = X_Lista_Preco(0)
                            End If
                        Else
                            If X_Moe > 0 Then
                                Dim cotacao As Decimal = Funcoes.retornarValorConsulta(Of Decimal)($"SELECT TOP 1 VL_COTACAO FROM TBL_FINANCEIRO_MOEDAS_COTACAO WHERE VL_COTACAO > 0 AND CD_MOEDA = {X_Moe} ORDER BY DT_COTACAO DESC", 0D, False)
                                If cotacao > 0 Then
                                    txt_VlUnitario_Moeda.Text = txt_VlUnitario.Text / Convert.ToDouble(cotacao)
                                End If
                            Else
                                ' With no currency code, the currency price is set to 1, but the
                                ' check after this If replaces it with "0,0000".
                                txt_VlUnitario_Moeda.Text = 1
                            End If
                        End If

                    ElseIf IsNumeric(txt_Moeda.Text) Then
                        ' Without a numeric price table but with a currency, the unit price is
                        ' divided by the newest positive quotation. A zero quotation (none found)
                        ' leaves the seeded value unchanged.
                        Dim cotacao As Decimal = Funcoes.retornarValorConsulta(Of Decimal)($"SELECT TOP 1 VL_COTACAO FROM TBL_FINANCEIRO_MOEDAS_COTACAO WHERE VL_COTACAO > 0 AND CD_MOEDA = {txt_Moeda.Text} ORDER BY DT_COTACAO DESC", 0D, False)
                        If cotacao > 0 Then
                            txt_VlUnitario_Moeda.Text = txt_VlUnitario.Text / Convert.ToDouble(cotacao)
                        End If
                    Else
                        txt_VlUnitario_Moeda.Text = 1
                    End If
                    ' Whenever the currency code is not numeric, the currency price ends as
                    ' "0,0000", overriding the 1 written by either branch above.
                    If IsNumeric(txt_Moeda.Text) Then
                    Else
                        txt_VlUnitario_Moeda.Text = "0,0000"
                    End If

                    Get_Condicao_Especial()

                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    '   Preço Venda Custo Médio      ''''''''''''''''''''''''''''''''''''''''
                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    If X_Preco_Venda_Custo_Medio = True Then
                        ' When X_Preco_Venda_Custo_Medio is on, the average cost for the branch in
                        ' ed_Filial replaces every price computed so far.
                        txt_VlUnitario.Text = Funcoes.Busca_CustoMedio(txt_Produto.Text, ed_Filial.Text)
                    End If
                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    '   PROMOÇÃO             ''''''''''''''''''''''''''''''''''''''''''''''''
                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    txt_VlUnitario.Text = Funcoes.Get_Produto_Promocao(Me, False, txt_Produto.Text, txt_FrPagto.Text, txt_DtEmissao.Text, txt_VlUnitario, X_Produto_Promocao, Ds_Mensagem_Promocao, Pr_Maximo_Desconto_Promocao, True, Promocao)
                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    '   TABELA DE PREÇOS     ''''''''''''''''''''''''''''''''''''''''''''''''
                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    If Trim(lbl_Tabela_Preco.Text) <> "" Then
                        ' The variation comes back as text and is compared with 0 and used in
                        ' arithmetic through implicit conversion.
                        Dim X_Percentual_Variacao As String = "0"
                        X_Percentual_Variacao = Funcoes.Get_Variacao_Tabela_Preco(lbl_Tabela_Preco.Text)

                        If X_Percentual_Variacao <> 0 Then
                            ' Applies the table's percentage to the unit price, for example 100
                            ' with variation 5 gives 100 + 100 × 0.05 = 105, and -10 gives 90.
                            ' Fields are then reformatted and the total is recomputed.
                            txt_VlUnitario.Text = txt_VlUnitario.Text + (txt_VlUnitario.Text * (X_Percentual_Variacao / 100))

                            ' Formata os Campos Numericos...
                            Formata_Campos()

                            ' Atualiza Valor Total do Item
                            CalculaValorTotalItemValorMetragem()
                        End If
                    End If

                    ' The commission read from the product is passed in and replaced by the value
                    ' returned for the salesperson.
                    txt_PrComissao.Text = Funcoes.Get_Comissao_Vendedor_Produto_Servico(txt_Vendedor.Text, txt_PrComissao.Text, False)

                    ' Shows available stock, pending order quantity and their difference as the
                    ' permitted stock; for example, 120 in stock and 20 pending show 100. Only the
                    ' first row of the first table is used.
                    If exibirTextoEstoque = True Then
                        Dim Ds_Pesquisa As New DataSet
                        Ds_Pesquisa = Funcoes.Get_Estoque_Produto(txt_Produto.Text, Variaveis.Codigo_Filial, "")

                        If Ds_Pesquisa.Tables.Count > 0 Then
                            If Ds_Pesquisa.Tables(0).Rows.Count > 0 Then
                                lbl_Estoque.Text = "Estoque Disponível: " & Ds_Pesquisa.Tables(0).Rows(0)("NR_ESTOQUE").ToString & "   Pedidos Pendentes: " & Ds_Pesquisa.Tables(0).Rows(0)("NR_QUANTIDADE_PEDIDOS").ToString &
                                    "  Estoque Permitido: " & Format(Ds_Pesquisa.Tables(0).Rows(0)("NR_ESTOQUE").ToString - Ds_Pesquisa.Tables(0).Rows(0)("NR_QUANTIDADE_PEDIDOS").ToString, "#,#######0.0000000")
                            End If
                        End If
                    End If

                    ' Warehouse stock is read for txt_Almoxarifado as it stands now, before the
                    ' warehouse is reassigned further below, and appended to the stock label.
                    If X_Exibe_Estoque_Almoxarifado_Pedido_Rapido = True Then
                        Dim Ds_Pesquisa As New DataSet
                        Ds_Pesquisa = Funcoes.Get_Estoque_Produto(txt_Produto.Text, Variaveis.Codigo_Filial, txt_Almoxarifado.Text)

                        If Ds_Pesquisa.Tables.Count > 0 Then
                            If Ds_Pesquisa.Tables(0).Rows.Count > 0 Then
                                lbl_Estoque.Text = lbl_Estoque.Text & "   Estoque Disponível no Almoxarifado: " & Ds_Pesquisa.Tables(0).Rows(0)("NR_ESTOQUE").ToString
                            End If
                        End If
                    End If

                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    '   Carteiras Autorizadas   )    ''''''''''''''''''''''''''''''''''''''''
                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    Funcoes.Get_Carteira_Autorizada_Material(txt_Produto, txt_Carteira.Text)
                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    '   Forma de Pagamento   )       ''''''''''''''''''''''''''''''''''''''''
                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    Funcoes.Get_Forma_Pagamento_Autorizada_Material(txt_Produto, txt_FrPagto.Text)
                    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

                    Formata_Campos()

                    ' The final total uses the price after all adjustments and formatting.
                    CalculaValorTotalItemValorMetragem()

                    ' Any one of the four measurement flags opens the measurement dialog centred.
                    ' Variaveis.frm_Nome is set to this form's name first, and fields are
                    ' reformatted after it closes.
                    If .Fields("X_CALCULA_METRO_CUBICO").Value Or
                       .Fields("X_CALCULA_METRO_QUADRADO").Value Or
                       .Fields("X_CALCULA_METRO_LINEAR").Value Or
                       .Fields("X_CALCULA_QUANTIDADE_PESO").Value Then

                        Variaveis.frm_Nome = Me.Name

                        Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Calcular_Metros_Cubicos)
                        Formata_Campos()
                    End If

                    DefinirCodigoLoteValidacaoProduto(sender)

                    'Limpando Almoxarifado
                    Dim x = AlmoxarifadoRepositorio.OterAlmoxarifadoPadraoMaterial(If(IsNumeric(txt_Produto.Text), txt_Produto.Text, 0),
                                                                                   If(IsNumeric(txt_Vendedor.Text), txt_Vendedor.Text, 0),
                                                                                    Variaveis.Codigo_Empresa,
                                                                                    Variaveis.Codigo_Filial)
                    ' Both warehouse boxes are cleared before reassigning, so if neither source
                    ' below supplies a warehouse they stay empty.
                    txt_Almoxarifado.Text = ""
                    lbl_Almoxarifado.Text = ""

                    ' A positive default for the material and salesperson wins and its description
                    ' is looked up. Otherwise the form's Cod_Almoxarifado_Padrao and
                    ' Ds_Almoxarifado_Padrao are used when that code is numeric.
                    If x > 0 Then
                        txt_Almoxarifado.Text = x
                        lbl_Almoxarifado.Text = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)($"SELECT DS_ALMOXARIFADO FROM TBL_MATERIAIS_ALMOXARIFADO WHERE CD_ALMOXARIFADO = {x}")
                    Else
                        If IsNumeric(Cod_Almoxarifado_Padrao) Then
                            txt_Almoxarifado.Text = Cod_Almoxarifado_Padrao
                            lbl_Almoxarifado.Text = Ds_Almoxarifado_Padrao
                        End If
                    End If


                    ' The product recordset is closed only on this full path; the early exits
                    ' above close it themselves.
                    .Close()
                    rsP = Nothing

                End With

            End If

            ' This runs even when the lookup failed or found nothing. An empty ed_Item gives an
            ' empty Valor_Unitario; otherwise the stored unit price of that item of order
            ' txt_Codigo is fetched.
            Valor_Unitario = If(String.IsNullOrEmpty(ed_Item.Text), "",
                        Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_UNITARIO", "TBL_PEDIDOS_ITENS", "CD_PEDIDO = " & ValorInteiroSql(txt_Codigo.Text) & " AND CD_ITEM = " & ValorInteiroSql(ed_Item.Text), "", ""))

            ' For a new item the price goes through Get_Tabela_Preco_Filial with the current unit
            ' price as its base. For an existing item the stored price wins over every earlier
            ' adjustment, and both total boxes start from it before the total is recomputed below.
            If String.IsNullOrEmpty(Valor_Unitario) Then
                txt_VlUnitario.Text = Funcoes.Get_Tabela_Preco_Filial(txt_Produto.Text,
                                                                  txt_VlUnitario.Text,
                                                                  "",
                                                                  txt_FrPagto.Text,
                                                                  txt_DtEmissao.Text,
                                                                  "")
            Else
                txt_VlUnitario.Text = FormatNumber(CDbl(Valor_Unitario), Numero_Casas_Decimais_Vl_Unitario)

                ed_VlTotal.Text = txt_VlUnitario.Text
                ed_VlTotal_Com_IPI.Text = txt_VlUnitario.Text
            End If

            ' Discount value and percentage are recalculated from the unit price, and the unit
            ' price is replaced by the returned sale value, all rounded to
            ' Numero_Casas_Decimais_Vl_Unitario places.
            Dim descontoItem = _itemLancamentoServico.CalcularIndiceValor(CDbl(txt_VlUnitario.Text), CDbl(txt_VlDesconto_Produto.Text), CDbl(txt_PrDesconto_Produto.Text), txt_FrPagto.Text)
            txt_VlDesconto_Produto.Text = descontoItem.ValorDesconto
            txt_PrDesconto_Produto.Text = descontoItem.PercentualDesconto
            txt_VlUnitario.Text = FormatNumber(descontoItem.ValorVenda, Numero_Casas_Decimais_Vl_Unitario)

            ' The line total is unit price times quantity; for example, 10,50 × 3 gives 31,50 with
            ' the configured decimals. A non-numeric quantity throws into the outer handler.
            ed_VlTotal.Text = FormatNumber(txt_VlUnitario.Text * txt_NrQuantidade.Text, Numero_Casas_Decimais_Vl_Unitario)

        Catch ex As Exception
            ' Errors reach the user through Trata_Erros with the method name appended. e.Cancel is
            ' not set, so focus can still leave the box.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Trims the text and parses it as a Long under the invariant culture, then returns its
    ''' canonical digits: " 0042 " gives "42" and "-7" gives "-7". Empty or non-digit text throws
    ''' FormatException, a value outside the Long range throws OverflowException, and Nothing throws
    ''' on Trim, so only a plain integer ever reaches the query.
    ''' </summary>
    Private Shared Function ValorInteiroSql(ByVal texto As String) As String
        Return Long.Parse(texto.Trim(), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
