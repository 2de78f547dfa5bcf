' When a product is billed on this note, the form can turn each component row of that product from
' SEL_MATERIAIS_FICHA_TECNICA into its own item in TBL_NOTAS_FATURAMENTO_ITENS.
' Gerar_Produtos_Ficha_Tecnica_Faturar drives the work. It reads the mode from the current CME,
' counts the product's components and then loads the ones flagged for the invoice. For each
' component it calls Get_Aliquota_Impostos_Produtos to fill an Impostos_Produtos object with CME,
' ICMS, ST margin, reduction and IPI values, and BuscarLote to choose a lot, then inserts one row
' built from those values and the form's note, client, seller and quantity boxes. BuscarLote also
' writes into txt_Lote and lblLote, so after the loop those controls show the lot of the last
' component processed.
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.TipoChavePixEnum
Imports Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial
Imports Mivorio.Empresarial.Negocios.Materiais


Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the CME mode is 2, and that is decided before any component is read.
    ''' Mode 1 still inserts components but returns False. Any other mode returns False without
    ''' inserting anything.
    ''' </summary>
    Private Function Gerar_Produtos_Ficha_Tecnica_Faturar() As Boolean

        Gerar_Produtos_Ficha_Tecnica_Faturar = False
        Dim RsFicha_Tecnica As ADODB.Recordset = Nothing
        Try
            ' Formata_Campos runs before the guards, so it runs even when the function exits
            ' early.
            Formata_Campos()

            ' Both guards leave with False before any query. A non-numeric product code, or a
            ' quantity of zero or less, leaves nothing to multiply the components by.
            If Not IsNumeric(txt_Produto.Text) Then Exit Function
            If txt_NrQuantidade.Text <= 0 Then Exit Function
            Application.DoEvents()

            ' Reads the mode for the form's current cme. A null or non-numeric result is forced to
            ' 0, so neither mode below matches and the function ends quietly.
            Dim NR_GERAR_PRODUTOS_FICHA_TECNICA As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_GERAR_PRODUTOS_FICHA_TECNICA", "TBL_CME", "CD_CME = " & cme, "", "")
            If Not IsNumeric(NR_GERAR_PRODUTOS_FICHA_TECNICA) Then NR_GERAR_PRODUTOS_FICHA_TECNICA = 0

            If NR_GERAR_PRODUTOS_FICHA_TECNICA = 1 Or NR_GERAR_PRODUTOS_FICHA_TECNICA = 2 Then
                Application.DoEvents()

                ' The result is set here, before the inserts, so it stays True even if a later
                ' step fails and the Catch runs.
                If NR_GERAR_PRODUTOS_FICHA_TECNICA = 2 Then Gerar_Produtos_Ficha_Tecnica_Faturar = True

                Dim Sql As String = ""

                RsFicha_Tecnica = New ADODB.Recordset
                Dim XTemNotaTecnica As Boolean = False

                Dim RsFicha_Tecnica_Temnota As New ADODB.Recordset

                With RsFicha_Tecnica_Temnota
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3
                End With
                '
                Sql = "SELECT " +
                " CASE WHEN COUNT(*) > 0 THEN 1 ELSE 0 END AS X_TEM_NOTA_TECNICA " +
                "FROM " +
                "dbo.SEL_MATERIAIS_FICHA_TECNICA" +
                " WHERE CD_MATERIAL = " & txt_Produto.Text
                ' The COUNT query always yields one row, whose X_TEM_NOTA_TECNICA is 1 or 0. That
                ' integer is then assigned to a Boolean.
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, RsFicha_Tecnica_Temnota, Sql)
                Sql = String.Empty
                '
                If RsFicha_Tecnica_Temnota.RecordCount > 0 Then
                    XTemNotaTecnica = RsFicha_Tecnica_Temnota.Fields("X_TEM_NOTA_TECNICA").Value
                End If

                With RsFicha_Tecnica_Temnota
                    .Close()
                End With
                RsFicha_Tecnica_Temnota = Nothing
                RsFicha_Tecnica_Temnota = Nothing
                '
                If XTemNotaTecnica = False Then
                    ' The warning does not stop the function. The next query narrows the same view
                    ' further, so it also finds no rows, nothing is inserted, and the return value
                    ' stays as already set.
                    MsgBox("NÃO EXISTE ITENS DA FICHA TÉCNICA!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                End If
                '
                With RsFicha_Tecnica
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3
                End With
                '
                Sql = "SELECT * FROM DBO.SEL_MATERIAIS_FICHA_TECNICA" +
                      " WHERE X_GERAR_ITEM_NFE = 1 AND CD_MATERIAL = " & txt_Produto.Text
                ' Only components with X_GERAR_ITEM_NFE = 1 become note items. A product can have
                ' components counted above that are never inserted.
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsFicha_Tecnica, Sql)
                Sql = String.Empty
                '
                If RsFicha_Tecnica.RecordCount > 0 Then
                    ' The status text plus DoEvents let the status bar repaint during a long loop.
                    ' DoEvents also lets other queued UI events run at this point.
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Código Item Consumo."
                    Application.DoEvents()
                    '
                    Dim CD_ITEM As Integer = Busca_MaxItem("CD_ITEM", "TBL_NOTAS_FATURAMENTO_ITENS", "CD_LANCAMENTO = " & CLng(txt_Codigo.Text))
                    '
                    Dim Dt_Auxiliar As New DataSet
                    ' CD_ITEM starts at the value Busca_MaxItem returns for this note and grows by
                    ' one after each insert, so components get consecutive codes. For example,
                    ' starting at 7, three components get 7, 8 and 9.
                    Do While Not RsFicha_Tecnica.EOF
                        ' The unit price is the component's sale price. When
                        ' X_VALOR_CUSTO_COMO_VALOR_UNITARIO is set, its cost VL_CUSTO is used
                        ' instead.
                        Dim VL_VENDA_ITEM_FICHA_TECNICA As String = RsFicha_Tecnica.Fields("VL_VENDA_FICHA_TECNICA").Value
                        If RsFicha_Tecnica.Fields("X_VALOR_CUSTO_COMO_VALOR_UNITARIO").Value = True Then
                            VL_VENDA_ITEM_FICHA_TECNICA = RsFicha_Tecnica.Fields("VL_CUSTO").Value
                        End If
                        ' A new tax object is built for each component, keyed by note, component
                        ' material, client and the client's UF. Get_Aliquota_Impostos_Produtos
                        ' then fills its rates in place.
                        Dim Impostos_Produtos As New Impostos_Produtos(txt_Codigo.Text, RsFicha_Tecnica.Fields("CD_MATERIAL_FICHA_TECNICA").Value, txt_Cliente.Text, Ds_UF_Entidade)
                        '
                        Get_Aliquota_Impostos_Produtos(Impostos_Produtos)
                        '
                        Dim QuantidadeFinal As String = CDbl(RsFicha_Tecnica.Fields("NR_QUANTIDADE").Value * CDbl(txt_NrQuantidade.Text))

                        ' QuantidadeFinal is the component's quantity per unit times the quantity
                        ' typed for the parent product.
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                        Application.DoEvents()

                        ' Each number goes through CDbl and then has commas replaced by dots,
                        ' because its text follows the current culture and a comma decimal would
                        ' split the VALUES list. Example: a component quantity of 0,5 times a
                        ' typed quantity of 3 gives 1,5, written as 1.5. With a unit price of 10,
                        ' the total QuantidadeFinal * price is 15. The typed parent quantity goes
                        ' into NR_QUANTIDADE_PRODUTO_PRINCIPAL_FT. Text fields double their single
                        ' quotes, and the lot is spliced in unquoted.
                        CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_ITENS (" +
                                     "    CD_LANCAMENTO," +
                                     "                 CD_ITEM," +
                                     "          CD_MATERIAL," +
                                     "                                       CD_USUARIO," +
                                     "             CD_USUARIOAT," +
                                     "           CD_CME," +
                                     "                             DS_CME," +
                                     "                            AL_ICMS," +
                                     "                                                          Al_ICMS_SUBST," +
                                     "                                                       AL_MARGEM_SUBST," +
                                     "                                                       PR_REDUCAO," +
                                     "                                                         CD_VENDEDOR," +
                                     "                  NR_QUANTIDADE_PRODUTO_PRINCIPAL_FT," +
                                     "                        NR_QUANTIDADE," +
                                     "                                           VL_UNITARIO," +
                                     "                                    VL_TOTAL," +
                                     "                                                                                                  DS_MATERIAL," +
                                     "                                          DS_UNIDADE," +
                                     "                                        DT_ATUALIZACAO, AL_IPI, CD_LOTE)" +
                                     "VALUES                                      (" & CLng(txt_Codigo.Text) & ", " & CD_ITEM & ", " &
                                     RsFicha_Tecnica.Fields("CD_MATERIAL_FICHA_TECNICA").Value & ", " &
                                     Variaveis.Codigo_Usuario & ", " &
                                     Variaveis.Codigo_Usuario & ", " &
                                     Impostos_Produtos.Cod_CME & ", " & "'" &
                                     Replace(Impostos_Produtos.Ds_CME, "'", "''") & "', " &
                                     Replace(CDbl(Impostos_Produtos.Aliquota_ICMS), ",", ".") & ", " &
                                     Replace(CDbl(Impostos_Produtos.Aliquota_ICMS_ST), ",", ".") & ", " &
                                     Replace(CDbl(Impostos_Produtos.Aliquota_Margem_ST), ",", ".") & ", " &
                                     Replace(CDbl(Impostos_Produtos.Pr_Reducao_ICMS), ",", ".") & ", " &
                                     CLng(txt_Vendedor.Text) & ", " &
                                     Replace(CDbl(txt_NrQuantidade.Text), ",", ".") & ", " &
                                     Replace(CDbl(QuantidadeFinal), ",", ".") & ", " &
                                     Replace(CDbl(VL_VENDA_ITEM_FICHA_TECNICA), ",", ".") & ", " &
                                     Replace(QuantidadeFinal * VL_VENDA_ITEM_FICHA_TECNICA, ",", ".") & ", " & "'" &
                                     Replace(RsFicha_Tecnica.Fields("DS_MATERIAL_FICHA_TECNICA").Value & "", "'", "''") & "', " & "'" &
                                     Replace(RsFicha_Tecnica.Fields("DS_ABREVIATURA_FICHA_TECNICA").Value & "", "'", "''") & "', " & "GETDATE(), " &
                                     Replace(Convert.ToDouble(Impostos_Produtos.Pr_Aliquota_Ipi), ",", ".") &
                                         $", {BuscarLote(RsFicha_Tecnica.Fields("CD_MATERIAL_FICHA_TECNICA").Value)})")

                        ' The item code advances only after the insert has run. MoveNext steps to
                        ' the next component until EOF ends the loop.
                        CD_ITEM += 1
                        RsFicha_Tecnica.MoveNext()

                    Loop
                    '
                    Call GravarMD5($"CD_LANCAMENTO = {CLng(txt_Codigo.Text)}", "TBL_NOTAS_FATURAMENTO_ITENS", "")
                    '
                    Call Novo(0, True)
                    ' GravarMD5 runs over every item of the note only after the last insert,
                    ' followed by Novo and Carrega_Grid_Itens. All three are skipped when no
                    ' flagged component exists.
                    Call Carrega_Grid_Itens()
                End If
                ' The component recordset is closed whether or not any rows were found.
                RsFicha_Tecnica.Close()
                RsFicha_Tecnica = Nothing
                RsFicha_Tecnica = Nothing

            End If

        Catch ex As Exception
            ' On failure, only the component recordset is closed, and only if it is still open.
            ' Rows inserted by earlier iterations remain, because each INSERT is executed on its
            ' own. The result keeps whatever value it had before the error.
            If RsFicha_Tecnica IsNot Nothing AndAlso RsFicha_Tecnica.State = ADODB.ObjectStateEnum.adStateOpen Then RsFicha_Tecnica.Close()
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Chooses the lot for one component and returns it as SQL text: either a lot code or the bare
    ''' word null. As it does so, it overwrites txt_Lote and lblLote, so the form's lot fields
    ''' change with every component processed.
    ''' </summary>
    Private Function BuscarLote(codigoProduto As String) As String
        Dim codigoLote = _materialRepositorio.OterCodigoLotePadraoMaterial(codigoProduto, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)
        ' With no default lot for this company and branch, or when the loaded company
        ' configuration does not use lot control, both lot fields are cleared.
        If (codigoLote = 0) OrElse (Not _configuracaoEmpresa.xUsaControleLotes) Then
            txt_Lote.Text = ""
            lblLote.Text = ""
        Else
            txt_Lote.Text = codigoLote
            ' With a lot chosen, the label shows that lot's DS_LOTE read by its code.
            lblLote.Text = ObterInstancia.BuscarPorQuery(Of String)($"SELECT DS_LOTE FROM TBL_LOTES WHERE CD_LOTE = {codigoLote}")
        End If

        ' Fallback used only when no default lot exists. The company's X_USA_CONTROLE_LOTES flag
        ' is read straight from TBL_EMPRESAS, and if it is set, Funcoes.BuscarLoteDataMaisAntiga
        ' is called with the product and the current lot text box and label.
        If (codigoLote = 0) AndAlso ObterInstancia.BuscarPorQuery(Of String)($"SELECT X_USA_CONTROLE_LOTES FROM TBL_EMPRESAS WHERE CD_EMPRESA = {Variaveis.Codigo_Empresa}") Then
            Funcoes.BuscarLoteDataMaisAntiga(codigoProduto, txt_Lote.Text, lblLote.Text, True, "", Nothing)
            ' When the fallback leaves a lot in txt_Lote, Provider_Erro is called on that box with
            ' an empty message.
            If txt_Lote.Text <> "" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
        End If

        ' An empty lot, or one equal to 0, becomes the bare word null, so the caller's INSERT
        ' stores NULL in CD_LOTE. For example, an empty box gives null and "12" gives 12.
        If String.IsNullOrEmpty(txt_Lote.Text) OrElse txt_Lote.Text = 0 Then
            Return "null"
        End If

        Return txt_Lote.Text
    End Function
    ''' <summary>
    ''' Fills the tax fields of the given Impostos_Produtos in place. A row from
    ''' Get_Grade_Tributaria supplies CME, reductions, margin and ICMS rates at once. Without such a
    ''' row, the rates are worked out step by step from the client's registration, the CME flags and
    ''' the material and state tables. Errors go to Trata_Erros and leave the object partly filled.
    ''' </summary>
    Private Sub Get_Aliquota_Impostos_Produtos(Impostos_Produtos As Impostos_Produtos)

        Try
            If Not IsNumeric(Impostos_Produtos.Produto) Then Exit Sub

            Dim Dt_Auxiliar As New DataSet

            ' Only the first row of the first returned table is used below.
            Dt_Auxiliar = Get_Grade_Tributaria(Me, "", txt_Cliente.Text, Impostos_Produtos.Produto, Impostos_Produtos.UF, False, 0, 0)

            Dim TemRegistroNaGradeTributaria As Boolean = False

            ' IPI is always read from the material, whatever the grid holds. Decimal.Zero is the
            ' default passed to retornarValorConsulta.
            Impostos_Produtos.Pr_Aliquota_Ipi = retornarValorConsulta(Of Decimal)($"SELECT AL_IPI FROM TBL_MATERIAIS WHERE CD_MATERIAL = {Impostos_Produtos.Produto} ",
                                                                          Decimal.Zero, False)

            If Dt_Auxiliar.Tables.Count > 0 Then

                If Dt_Auxiliar.Tables(0).Rows.Count > 0 Then
                    ' The CME is taken from the grid only when CD_CME_SAIDA is numeric. Otherwise
                    ' Cod_CME and Ds_CME keep the values they already had.
                    If IsNumeric(Dt_Auxiliar.Tables(0).Rows(0)("CD_CME_SAIDA").ToString()) Then
                        Impostos_Produtos.Cod_CME = Dt_Auxiliar.Tables(0).Rows(0)("CD_CME_SAIDA").ToString()
                        Impostos_Produtos.Ds_CME = Dt_Auxiliar.Tables(0).Rows(0)("DS_CME_SAIDA").ToString()
                    End If
                    ' A positive grid reduction is used as is. Zero or less falls back to
                    ' Validar_Reducao, starting from the object's current reduction.
                    If CDbl(Dt_Auxiliar.Tables(0).Rows(0)("NR_PERCENTUAL_RED_ICMS").ToString()) > 0 Then
                        Impostos_Produtos.Pr_Reducao_ICMS = Dt_Auxiliar.Tables(0).Rows(0)("NR_PERCENTUAL_RED_ICMS").ToString()
                    Else
                        Impostos_Produtos.Pr_Reducao_ICMS = Validar_Reducao(Me, Impostos_Produtos.Produto, Impostos_Produtos.Pr_Reducao_ICMS)
                    End If
                    ' The ST reduction, ST margin and both ICMS rates are copied from the grid row
                    ' as text, with no check.
                    Impostos_Produtos.Pr_Reducao_ICMS_ST = Dt_Auxiliar.Tables(0).Rows(0)("NR_PERCENTUAL_RED_ICMSST").ToString()
                    Impostos_Produtos.Aliquota_Margem_ST = Dt_Auxiliar.Tables(0).Rows(0)("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString()
                    Impostos_Produtos.Aliquota_ICMS = Dt_Auxiliar.Tables(0).Rows(0)("AL_ICMS").ToString()
                    Impostos_Produtos.Aliquota_ICMS_ST = Dt_Auxiliar.Tables(0).Rows(0)("AL_ICMS_SUBST").ToString()
                    ' Marks the grid as the source of the rates, so the whole fallback block below
                    ' is skipped.
                    TemRegistroNaGradeTributaria = True
                Else
                    ' Without grid data, only the ICMS reduction is computed here. Everything else
                    ' comes from the fallback block.
                    Impostos_Produtos.Pr_Reducao_ICMS = Validar_Reducao(Me, Impostos_Produtos.Produto, Impostos_Produtos.Pr_Reducao_ICMS)
                End If

            Else
                Impostos_Produtos.Pr_Reducao_ICMS = Validar_Reducao(Me, Impostos_Produtos.Produto, Impostos_Produtos.Pr_Reducao_ICMS)
            End If

            If TemRegistroNaGradeTributaria = False Then

                ' Busca_Natureza_Impostos_Produtos runs first. The lookups that follow read
                ' Cod_CME, UF and Aliquota_ICMS from the object after that call.
                Busca_Natureza_Impostos_Produtos(Impostos_Produtos)
                Application.DoEvents()
                '
                Dim Cd_Pais_Entidade As Long = 0
                Dim NR_IE_Entidade As String = ""
                Dim Cd_Tributacao As Long = 0
                Dim Sql As String = ""
                '
                Dim RsDadosEntidade As New ADODB.Recordset

                Application.DoEvents()
                '
                With RsDadosEntidade
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3
                End With
                '
                Sql = "SELECT " & _
                    "NR_IE, " & _
                    "CD_TRIBUTACAO " & _
                "FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & CLng(Impostos_Produtos.Entidade)
                '
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsDadosEntidade, Sql)
                Sql = String.Empty
                '
                If RsDadosEntidade.RecordCount > 0 Then
                    NR_IE_Entidade = RsDadosEntidade.Fields("NR_IE").Value
                    Cd_Tributacao = RsDadosEntidade.Fields("CD_TRIBUTACAO").Value
                Else
                    ' A client with no row is treated as "ISENTO", and Cd_Tributacao stays 0,
                    ' which later sends the ST margin to the regular column.
                    NR_IE_Entidade = "ISENTO"
                End If
                With RsDadosEntidade
                    .Close()
                End With
                RsDadosEntidade = Nothing
                RsDadosEntidade = Nothing

                ' Only the exact text "ISENTO" counts as exempt (0). Any other registration counts
                ' as a contributor (1). That value picks which CME flag is read next,
                ' X_ICMS_CONTRIBUINTE or X_ICMS_NAO_CONTRIBUINTE, and later which interstate rate
                ' column is read.
                If NR_IE_Entidade = "ISENTO" Then

                    Cd_Pais_Entidade = 0
                Else

                    Cd_Pais_Entidade = 1
                End If
                '

                Dim ICMS_Contribuinte As Boolean = False

                If Cd_Pais_Entidade = 1 Then
                    '
                    ICMS_Contribuinte = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_ICMS_CONTRIBUINTE", "TBL_CME", "CD_CME = " + Impostos_Produtos.Cod_CME, "", "")
                Else
                    '
                    ICMS_Contribuinte = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_ICMS_NAO_CONTRIBUINTE", "TBL_CME", "CD_CME = " + Impostos_Produtos.Cod_CME, "", "")

                End If

                ' An ICMS rate is looked up only when the chosen CME flag is true. Otherwise
                ' Aliquota_ICMS keeps what the object already held.
                If ICMS_Contribuinte = True Then
                    '
                    If Impostos_Produtos.UF = Ds_UF_Filial Then

                        Application.DoEvents()

                        ' For a client in the branch's own state, the material's own
                        ' AL_ICMS_DENTRO_UF is tried first. A value of zero or less falls back to
                        ' AL_ICMS_DENTRO of the branch's state for this note.
                        Impostos_Produtos.Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO_UF", "TBL_MATERIAIS", "CD_MATERIAL = " + Impostos_Produtos.Produto, "", "")
                        '
                        If CDbl(Impostos_Produtos.Aliquota_ICMS) <= 0 Then

                            If Impostos_Produtos.UF = Ds_UF_Filial Then

                                Application.DoEvents()

                                Impostos_Produtos.Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_NOTA_FATURAMENTO", "CD_LANCAMENTO = " & CLng(Impostos_Produtos.Cod_Lancamento), "", "")
                            Else

                                Application.DoEvents()

                                If Cd_Pais_Entidade = 1 Then
                                    '
                                    Impostos_Produtos.Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_CLIENTE_NOTA_FATURAMENTO", "CD_LANCAMENTO = " & CLng(Impostos_Produtos.Cod_Lancamento), "", "")
                                Else
                                    '
                                    Impostos_Produtos.Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_NOTA_FATURAMENTO", "CD_LANCAMENTO = " & CLng(Impostos_Produtos.Cod_Lancamento), "", "")

                                End If
                            End If
                        End If
                    Else
                        '
                        If CDbl(Impostos_Produtos.Aliquota_ICMS) <= 0 Then

                            ' This block serves a client in another state. An existing positive
                            ' rate is kept. Otherwise a contributor gets AL_ICMS_FORA and an
                            ' exempt registration gets AL_ICMS_DENTRO, both for the client's
                            ' state. Example: a client outside Ds_UF_Filial with a numeric NR_IE
                            ' and a current rate of 0 receives AL_ICMS_FORA from
                            ' SEL_PESQUISA_UF_CLIENTE_NOTA_FATURAMENTO.
                            If Impostos_Produtos.UF = Ds_UF_Filial Then

                                Application.DoEvents()

                                Impostos_Produtos.Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_NOTA_FATURAMENTO", "CD_LANCAMENTO = " & CLng(Impostos_Produtos.Cod_Lancamento), "", "")
                            Else

                                Application.DoEvents()

                                If Cd_Pais_Entidade = 1 Then
                                    '
                                    Impostos_Produtos.Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_CLIENTE_NOTA_FATURAMENTO", "CD_LANCAMENTO = " & CLng(Impostos_Produtos.Cod_Lancamento), "", "")
                                Else
                                    '
                                    Impostos_Produtos.Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_NOTA_FATURAMENTO", "CD_LANCAMENTO = " & CLng(Impostos_Produtos.Cod_Lancamento), "", "")

                                End If
                            End If
                        End If
                    End If
                End If
                ' The ST margin is set only when the CME's X_SITTRIBUTARIA is true. Otherwise
                ' Aliquota_Margem_ST keeps its earlier value, for example the one set by
                ' Busca_Natureza_Impostos_Produtos.
                Application.DoEvents()
                'Buscar Margem ST
                If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_SITTRIBUTARIA", "TBL_CME", "CD_CME = " + Impostos_Produtos.Cod_CME, "", "") = True Then

                    ' With method 1, whatever the base method, Cd_Tributacao 4 in the branch's own
                    ' state reads the _SIMPLES margin column. Every other client reads the regular column.
                    If Nr_Metodo_Calculo_ST = 1 Then
                        If Nr_Metodo_Calculo_ST_Base = 1 Then
                            ' Cd_Tributacao comes from the client lookup above, so a client with
                            ' no row (value 0) always reads the regular margin column.
                            If Cd_Tributacao = 4 Then
                                If Impostos_Produtos.UF = Ds_UF_Filial Then
                                    Application.DoEvents()
                                    '
                                    Impostos_Produtos.Aliquota_Margem_ST = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES", "TBL_MATERIAIS", "CD_MATERIAL = " + Impostos_Produtos.Produto, "", "")
                                Else
                                    Application.DoEvents()
                                    '
                                    Impostos_Produtos.Aliquota_Margem_ST = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_MARGEM_SITUACAO_TRIBUTARIA", "TBL_MATERIAIS", "CD_MATERIAL = " + Impostos_Produtos.Produto, "", "")
                                End If
                            Else
                                Application.DoEvents()
                                '
                                Impostos_Produtos.Aliquota_Margem_ST = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_MARGEM_SITUACAO_TRIBUTARIA", "TBL_MATERIAIS", "CD_MATERIAL = " + Impostos_Produtos.Produto, "", "")
                            End If
                        Else
                            If Cd_Tributacao = 4 Then
                                If Impostos_Produtos.UF = Ds_UF_Filial Then
                                    Application.DoEvents()
                                    '
                                    Impostos_Produtos.Aliquota_Margem_ST = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES", "TBL_MATERIAIS", "CD_MATERIAL = " + Impostos_Produtos.Produto, "", "")
                                Else
                                    Application.DoEvents()
                                    '
                                    Impostos_Produtos.Aliquota_Margem_ST = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_MARGEM_SITUACAO_TRIBUTARIA", "TBL_MATERIAIS", "CD_MATERIAL = " + Impostos_Produtos.Produto, "", "")
                                End If
                            Else
                                Application.DoEvents()
                                '
                                Impostos_Produtos.Aliquota_Margem_ST = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_MARGEM_SITUACAO_TRIBUTARIA", "TBL_MATERIAIS", "CD_MATERIAL = " + Impostos_Produtos.Produto, "", "")
                            End If
                        End If
                    Else
                        ' Any method other than 1 reads the margin per state from
                        ' SEL_MATERIAIS_MARGEM_ST_ESTADOS for this material and the client's UF,
                        ' with the UF quoted and its single quotes doubled.
                        Application.DoEvents()
                        '
                        Impostos_Produtos.Aliquota_Margem_ST = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_MARGEM_SITUACAO_TRIBUTARIA", "SEL_MATERIAIS_MARGEM_ST_ESTADOS", "CD_MATERIAL = " + Impostos_Produtos.Produto + " AND DS_UF = " & "'" & Replace(Impostos_Produtos.UF, "'", "''") & "'", "", "")
                    End If

                End If

            End If

        Catch ex As Exception
            ' Failures are reported and swallowed, so the caller still performs its insert with
            ' whatever values the object holds at that point.
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
