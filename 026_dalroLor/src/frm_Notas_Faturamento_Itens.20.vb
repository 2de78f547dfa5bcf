' Turns the components of a product's technical sheet into invoice item rows, and works out the
' ICMS rate and ST margin for a product tax object, using the open ADODB connection in
' ConexaoBd.CnBanco. Gerar_Produtos_Ficha_Tecnica_Faturar reads the CME settings and queries
' SEL_MATERIAIS_FICHA_TECNICA for the product typed on the form. It inserts one
' TBL_NOTAS_FATURAMENTO_ITENS row per flagged component and may add a line to the invoice
' observation on frm_Notas_Faturamento. BusarDadosImpostosProduto fills an Impostos_Produtos
' object in place from the entity, CME and material tables. Both read form state and show progress
' in status labels, calling DoEvents between steps.
Imports ADODB
Imports System.Reflection
Imports Mivorio.Empresarial.Negocios.Faturamento.NotaVenda
Partial Public Class frm_Notas_Faturamento_Itens
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns True only when the CME's generation mode is 2 and execution reaches the observation
    ''' step. An exception raised after that point is caught and does not reset the flag. Modes 1
    ''' and 3 return False.
    ''' </summary>
    Private Function Gerar_Produtos_Ficha_Tecnica_Faturar() As Boolean

        Dim Codigo_Item As Integer
        Dim Impostos_Produtos As Impostos_Produtos
        Dim DsQuantidade As String
        Dim PorExecutarFichaTecnica As Boolean = False
        Dim Rec_Geral As ADODB.Recordset = Nothing

        Try

            ' Formata_Campos is called before the guards, so the checks below see the field values
            ' as it leaves them.
            Formata_Campos()

            ' The function goes on only when lbl_ID holds no number, CME and product are numeric,
            ' and the quantity is above zero. A non-numeric quantity makes CDbl throw, and the
            ' Catch below handles it.
            If IsNumeric(lbl_ID.Text) Then
                Exit Function
            End If

            If Not IsNumeric(txt_CME.Text) Then
                Exit Function
            End If

            If Not IsNumeric(txt_Produto.Text) Then
                Exit Function
            End If

            If CDbl(txt_NrQuantidade.Text) <= 0 Then
                Exit Function
            End If

            st_Status.Text = "Aguarde... Verificando se Gera Ficha Técnica."
            System.Windows.Forms.Application.DoEvents()

            ' Both CME settings are read as strings from TBL_CME for the typed CME. The first one
            ' picks the mode (1, 2 or 3) and the second one controls the observation text.
            Dim NrGerarProdutosFichaTecnica As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "NR_GERAR_PRODUTOS_FICHA_TECNICA", "TBL_CME", "CD_CME = " & txt_CME.Text, "", "")
            Dim X_GerarObsProdFichaTecnica As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "X_GERAR_OBS_PRODUTO_PRINCIPAL_FICHA_TECNICA", "TBL_CME", "CD_CME = " & txt_CME.Text, "", "")

            If Not IsNumeric(NrGerarProdutosFichaTecnica) Then
                ' A missing or non-numeric setting becomes 0, which matches none of the modes
                ' below, so nothing is generated.
                NrGerarProdutosFichaTecnica = 0
            End If

            ' The string is compared with the numbers through VB's implicit conversion. Modes 1
            ' and 2 both insert component items; only mode 2 goes on to the observation.
            If NrGerarProdutosFichaTecnica = 1 Or NrGerarProdutosFichaTecnica = 2 Then

                st_Status.Text = "Aguarde... Pesquisando Produto a Produzir."
                System.Windows.Forms.Application.DoEvents()

                Dim SQL As String = ""
                Rec_Geral = New ADODB.Recordset
                Dim BM_TEM_ITENS As Boolean = False

                Dim Rs As ADODB.Recordset = New ADODB.Recordset
                With Rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' This query always returns one row, holding 1 when the product has any
                ' technical-sheet rows and 0 when it has none. The RecordCount check only guards
                ' against an empty result.
                SQL = "SELECT  CASE WHEN COUNT(*) > 0 THEN 1 ELSE 0 END AS X_TEM_NOTA_TECNICA" _
                    & " FROM dbo.SEL_MATERIAIS_FICHA_TECNICA " _
                    & " WHERE CD_MATERIAL = " & txt_Produto.Text

                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, "", 0, Rs, SQL)

                SQL = String.Empty

                If Rs.RecordCount > 0 Then
                    BM_TEM_ITENS = Rs.Fields("X_TEM_NOTA_TECNICA").Value
                End If

                With Rs
                    .Close()
                End With
                Rs = Nothing

                ' The warning does not stop the run. The next query then usually finds no rows,
                ' and no items are inserted.
                If (BM_TEM_ITENS = False) Then
                    MsgBox("NÃO EXISTE ITENS DA FICHA TÉCNICA!", vbExclamation, My.Application.Info.Title)
                End If

                With Rec_Geral
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' Only components flagged with X_GERAR_ITEM_NFE = 1 become invoice items, so a
                ' sheet can hold rows that are never billed.
                SQL = "SELECT * FROM DBO.SEL_MATERIAIS_FICHA_TECNICA WHERE X_GERAR_ITEM_NFE = 1 AND CD_MATERIAL = " & txt_Produto.Text

                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rec_Geral, SQL)
                SQL = String.Empty

                If Rec_Geral.RecordCount > 0 Then

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Código Item Consumo."
                    System.Windows.Forms.Application.DoEvents()

                    ' Busca_MaxItem gives the starting item code for this lancamento. The loop
                    ' adds one after each insert, so the generated rows get consecutive codes.
                    Codigo_Item = Busca_MaxItem("CD_ITEM", "TBL_NOTAS_FATURAMENTO_ITENS", "CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)

                    Dim Ds_Dados As DataSet = New DataSet
                    Dim Vl_Venda As String

                    While Not Rec_Geral.EOF

                        ' The unit price defaults to the sheet's sale value. When the component is
                        ' flagged X_VALOR_CUSTO_COMO_VALOR_UNITARIO, its cost is used instead.
                        Vl_Venda = Rec_Geral.Fields("VL_VENDA_FICHA_TECNICA").Value

                        If Rec_Geral.Fields("X_VALOR_CUSTO_COMO_VALOR_UNITARIO").Value = True Then
                            Vl_Venda = Rec_Geral.Fields("VL_CUSTO").Value
                        End If

                        ' A new tax object is built for each component, keyed by the component
                        ' material rather than the main product. The INSERT then reads the CME and
                        ' rates from it after Get_Aliquota_Impostos_Produtos has filled it.
                        Impostos_Produtos = New Impostos_Produtos(ed_Lancamento.Text, Rec_Geral.Fields("CD_MATERIAL_FICHA_TECNICA").Value, ed_Cliente.Text, Ds_UF_Entidade)

                        Get_Aliquota_Impostos_Produtos(Impostos_Produtos)

                        ' Component quantity is scaled by the main quantity. For example, 2.5 per
                        ' unit with 4 units typed gives 10, which is kept as a string and
                        ' converted back with CDbl where it is used.
                        DsQuantidade = CDbl(Rec_Geral.Fields("NR_QUANTIDADE").Value * CDbl(txt_NrQuantidade.Text))

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                        System.Windows.Forms.Application.DoEvents()

                        ' Numbers are turned into text with CDbl and then have commas replaced by
                        ' dots. Under a comma-decimal culture, 10,5 becomes 10.5, so SQL reads it
                        ' as one literal. Text values have apostrophes doubled. VL_TOTAL is
                        ' quantity times price, so 10 × 3.2 gives 32. The main product's quantity
                        ' is also stored in NR_QUANTIDADE_PRODUTO_PRINCIPAL_FT.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_ITENS " _
                                        & "(    " _
                                        & "CD_LANCAMENTO," _
                                        & " CD_ITEM," _
                                        & " CD_MATERIAL," _
                                        & " CD_USUARIO," _
                                        & " CD_USUARIOAT," _
                                        & " CD_CME," _
                                        & " DS_CME," _
                                        & " AL_ICMS," _
                                        & " Al_ICMS_SUBST," _
                                        & " AL_MARGEM_SUBST," _
                                        & " PR_REDUCAO," _
                                        & " CD_VENDEDOR," _
                                        & " NR_QUANTIDADE_PRODUTO_PRINCIPAL_FT," _
                                        & " NR_QUANTIDADE," _
                                        & " VL_UNITARIO," _
                                        & " VL_TOTAL," _
                                        & " DS_MATERIAL," _
                                        & " DS_UNIDADE," _
                                        & " DT_ATUALIZACAO, AL_IPI)" _
                                        & "VALUES" _
                                        & " (" & CLng(ed_Lancamento.Text) & ", " & Codigo_Item & ", " _
                                        & Rec_Geral.Fields("CD_MATERIAL_FICHA_TECNICA").Value & ", " _
                                        & Variaveis.Codigo_Usuario & ", " _
                                        & Variaveis.Codigo_Usuario & ", " _
                                        & Impostos_Produtos.Cod_CME & ", '" _
                                        & Replace(Impostos_Produtos.Ds_CME & "", "'", "''") & "', " _
                                        & Replace(CDbl(Impostos_Produtos.Aliquota_ICMS), ",", ".") & ", " _
                                        & Replace(CDbl(Impostos_Produtos.Aliquota_ICMS_ST), ",", ".") & ", " _
                                        & Replace(CDbl(Impostos_Produtos.Aliquota_Margem_ST), ",", ".") & ", " _
                                        & Replace(CDbl(Impostos_Produtos.Pr_Reducao_ICMS), ",", ".") & ", " _
                                        & CLng(txt_Vendedor.Text) & ", " _
                                        & Replace(CDbl(txt_NrQuantidade.Text), ",", ".") & ", " _
                                        & Replace(CDbl(DsQuantidade), ",", ".") & ", " _
                                        & Replace(CDbl(Vl_Venda), ",", ".") & ", " _
                                        & Replace(CDbl(DsQuantidade) * CDbl(Vl_Venda), ",", ".") & ", '" _
                                        & Replace(Rec_Geral.Fields("DS_MATERIAL_FICHA_TECNICA").Value & "", "'", "''") & "', '" _
                                        & Replace(Rec_Geral.Fields("DS_ABREVIATURA_FICHA_TECNICA").Value & "", "'", "''") & "', " _
                                        & "GETDATE(), " & Replace(Convert.ToDouble(Impostos_Produtos.Pr_Aliquota_Ipi), ",", ".") & ")")

                        Codigo_Item = Codigo_Item + 1
                        Rec_Geral.MoveNext()
                    End While

                    ' These calls run once, after every component has been inserted, not once per
                    ' row. GravarMD5 gets this lancamento's filter for the items table, then the
                    ' form is reset and the item grid reloaded.
                    Procedures.GravarMD5($"CD_LANCAMENTO = {CLng(ed_Lancamento.Text)}", "TBL_NOTAS_FATURAMENTO_ITENS", "")
                    Novo(0)
                    Carrega_Grid_Itens()

                Else
                ' Produto Não Gera Ficha Técnica.
                End If

                ' On the normal path the recordset is closed and released here. The Finally block
                ' only closes it if an exception left it open.
                With Rec_Geral
                    .Close()
                End With
                Rec_Geral = Nothing

                ' Mode 2 also records the main product in the invoice observation, and the return
                ' value tells the caller this happened.
                If NrGerarProdutosFichaTecnica = 2 Then

                    PorExecutarFichaTecnica = True

                    st_Status.Text = "Aguarde... Verificando se Gera Obs. Ficha Técnica."
                    System.Windows.Forms.Application.DoEvents()
                    ' The setting string is converted to Boolean under VB rules before the
                    ' observation is touched.
                    If X_GerarObsProdFichaTecnica Then

                        ' The observation line is built from the product code, description,
                        ' quantity and unit. For example, product 15 with quantity 4 yields a line
                        ' naming "15-…" and "Qtde = 4". The Contains test keeps a repeated run
                        ' from adding the same line twice.
                        Dim Ds_Obs_Ficha_Tecnica As String = frm_Notas_Faturamento.txt_OBS.Text
                        Dim Ds_Obs_Produto_Principal As String = String.Format("Produto Ficha Tecnica = {0}-{1}, Qtde = {2} {3}", txt_Produto.Text, lbl_Produto.Text, txt_NrQuantidade.Text, lbl_Unidade.Text)

                        If Not Ds_Obs_Ficha_Tecnica.Contains(Ds_Obs_Produto_Principal) Then
                            ' An empty or blank observation is replaced by the new line. Otherwise
                            ' the new line is appended after a line break.
                            If Trim(Ds_Obs_Ficha_Tecnica) = "" Then
                                Ds_Obs_Ficha_Tecnica = Ds_Obs_Produto_Principal
                            Else
                                Ds_Obs_Ficha_Tecnica = String.Format("{0}{1}{2}", Ds_Obs_Ficha_Tecnica, Environment.NewLine, Ds_Obs_Produto_Principal)
                            End If


                            st_Status.Text = "Aguarde... Atualizando Obs. Produto Principal Ficha Técnica."
                            System.Windows.Forms.Application.DoEvents()

                            ' The database row is updated first, then GravarMD5 runs for the
                            ' invoice header, and only after that is the on-screen text box
                            ' changed to match.
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " _
                                            & "SET DS_OBS = '" & Ds_Obs_Ficha_Tecnica.Trim.Replace("'", "''") & "' " _
                                            & "WHERE CD_LANCAMENTO = " & CLng(ed_Lancamento.Text))

                            Procedures.GravarMD5($"CD_LANCAMENTO = {CLng(ed_Lancamento.Text)}", "TBL_NOTAS_FATURAMENTO", "")

                            frm_Notas_Faturamento.txt_OBS.Text = Ds_Obs_Ficha_Tecnica
                        End If

                    End If

                End If

            End If

            ' This check stands apart from the mode 1/2 block. In mode 3 no items are inserted
            ' here; the observation text is rebuilt by _notaVendaServico from the current text,
            ' product, lancamento and quantity, and the return flag stays False.
            If NrGerarProdutosFichaTecnica = 3 And CBool(X_GerarObsProdFichaTecnica) Then
                frm_Notas_Faturamento.txt_OBS.Text = _notaVendaServico.AtualizaObservacaoNotaVendaComFichaTecnica(frm_Notas_Faturamento.txt_OBS.Text, CLng(txt_Produto.Text), CInt(ed_Lancamento.Text), CDbl(txt_NrQuantidade.Text))

                Procedures.GravarMD5($"CD_LANCAMENTO = {CLng(ed_Lancamento.Text)}", "TBL_NOTAS_FATURAMENTO", "")
            End If

        Catch ex As Exception
            ' Any failure is passed to Trata_Erros along with the method name. Inserts already run
            ' by the loop are not undone.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            If Rec_Geral IsNot Nothing AndAlso (Rec_Geral.State And ObjectStateEnum.adStateOpen) <> 0 Then
                Rec_Geral.Close()
            End If
        End Try

        Return PorExecutarFichaTecnica

    End Function

    ''' <summary>
    ''' Sets Aliquota_ICMS and Aliquota_Margem_ST on the object passed in. It depends on the form's
    ''' Ds_UF_Filial, Nr_Metodo_Calculo_ST and Nr_Metodo_Calculo_ST_Base.
    ''' Busca_Natureza_Impostos_Produtos runs first, and the rate tests below start from whatever
    ''' value is already on the object.
    ''' </summary>
    Private Sub BusarDadosImpostosProduto(Impostos_Produtos As Impostos_Produtos)

        Busca_Natureza_Impostos_Produtos(Impostos_Produtos)

        st_Status.Text = "Aguarde... Pesquisando Inscrição Estadual da Entidade."
        System.Windows.Forms.Application.DoEvents()

        Dim Tp_CME As Long = 0
        Dim NR_IE As String = ""
        Dim Cd_TributacaoEntidade As Long = 0

        '-- Buscando Inscrição Estadual da Entidade
        Dim Rec_Entidade As ADODB.Recordset = New ADODB.Recordset
        Dim SQL As String = ""

        st_Status.Text = "Aguarde... Pesquisando Dados da Entidade."
        System.Windows.Forms.Application.DoEvents()

        With Rec_Entidade
            .ActiveConnection = ConexaoBd.CnBanco
            .CursorLocation = CursorLocationEnum.adUseClient
        End With

        ' The entity's state registration and tax regime come from TBL_ENTIDADES. When no row is
        ' found, the entity is treated as "ISENTO" and its regime stays 0.
        SQL = "SELECT NR_IE, CD_TRIBUTACAO FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & Impostos_Produtos.Entidade

        Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rec_Entidade, SQL)
        SQL = String.Empty

        If Rec_Entidade.RecordCount > 0 Then
            NR_IE = Rec_Entidade.Fields("NR_IE").Value
            Cd_TributacaoEntidade = Rec_Entidade.Fields("CD_TRIBUTACAO").Value
        Else
            NR_IE = "ISENTO"
        End If

        With Rec_Entidade
            .Close()
        End With

        Rec_Entidade = Nothing

        ' An entity whose registration is exactly "ISENTO" is taken as a non-contributor (Tp_CME
        ' 0). Any other value makes it a contributor (1).
        If NR_IE = "ISENTO" Then
            Tp_CME = 0
        Else
            Tp_CME = 1
        End If

        Dim bmIcmsContribuinte As Boolean = False
        ' The CME holds separate flags for contributors and non-contributors. The flag for the
        ' entity's type decides whether the ICMS rate is looked up at all. When it is False,
        ' Aliquota_ICMS keeps its current value.
        If Tp_CME = 1 Then
            bmIcmsContribuinte = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "X_ICMS_CONTRIBUINTE", "TBL_CME", "CD_CME = " & Impostos_Produtos.Cod_CME, "", "")
        Else
            bmIcmsContribuinte = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "X_ICMS_NAO_CONTRIBUINTE", "TBL_CME", "CD_CME = " & Impostos_Produtos.Cod_CME, "", "")
        End If

        If bmIcmsContribuinte = True Then
            ' When the item's state matches the branch's state, the material's own internal rate
            ' is tried first. A value of zero or below falls back to AL_ICMS_DENTRO from the
            ' branch-state view for this lancamento.
            If Impostos_Produtos.UF = Ds_UF_Filial Then
                st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Material."
                System.Windows.Forms.Application.DoEvents()

                Impostos_Produtos.Aliquota_ICMS = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO_UF", "TBL_MATERIAIS", "CD_MATERIAL = " & Impostos_Produtos.Produto, "", "")
                If CDbl(Impostos_Produtos.Aliquota_ICMS) <= 0 Then
                    If Impostos_Produtos.UF = Ds_UF_Filial Then
                        st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Filial."
                        System.Windows.Forms.Application.DoEvents()

                        Impostos_Produtos.Aliquota_ICMS = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_NOTA_FATURAMENTO", "CD_LANCAMENTO = " & Impostos_Produtos.Cod_Lancamento, "", "")
                    Else
                        st_Status.Text = "Aguarde... Pesquisando Aliquota Fora UF Filial."
                        System.Windows.Forms.Application.DoEvents()

                        If Tp_CME = 1 Then
                            Impostos_Produtos.Aliquota_ICMS = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_CLIENTE_NOTA_FATURAMENTO", "CD_LANCAMENTO = " & Impostos_Produtos.Cod_Lancamento, "", "")
                        Else
                            Impostos_Produtos.Aliquota_ICMS = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_NOTA_FATURAMENTO", "CD_LANCAMENTO = " & Impostos_Produtos.Cod_Lancamento, "", "")
                        End If
                    End If
                End If

            Else

                ' For an item whose state differs from the branch's, a lookup happens only if the
                ' rate already on the object is zero or below.
                If CDbl(Impostos_Produtos.Aliquota_ICMS) <= 0 Then
                    If Impostos_Produtos.UF = Ds_UF_Filial Then
                        st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Filial."
                        System.Windows.Forms.Application.DoEvents()

                        Impostos_Produtos.Aliquota_ICMS = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_NOTA_FATURAMENTO", "CD_LANCAMENTO = " & Impostos_Produtos.Cod_Lancamento, "", "")
                    Else
                        st_Status.Text = "Aguarde... Pesquisando Aliquota Fora UF Filial."
                        System.Windows.Forms.Application.DoEvents()

                        ' For another state, contributors get the external rate AL_ICMS_FORA from
                        ' the client-state view, while non-contributors get that view's internal
                        ' rate AL_ICMS_DENTRO.
                        If Tp_CME = 1 Then
                            Impostos_Produtos.Aliquota_ICMS = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_CLIENTE_NOTA_FATURAMENTO", "CD_LANCAMENTO = " & Impostos_Produtos.Cod_Lancamento, "", "")
                        Else
                            Impostos_Produtos.Aliquota_ICMS = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_NOTA_FATURAMENTO", "CD_LANCAMENTO = " & Impostos_Produtos.Cod_Lancamento, "", "")
                        End If
                    End If
                End If

            End If

        End If

        st_Status.Text = "Aguarde... Verificando se Calcula ICMS ST."
        System.Windows.Forms.Application.DoEvents()

        ' The ST margin is set only when the CME's X_SITTRIBUTARIA flag converts to True.
        ' Otherwise Aliquota_Margem_ST stays as it is.
        If Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "X_SITTRIBUTARIA", "TBL_CME", "CD_CME = " & Impostos_Produtos.Cod_CME, "", "") = True Then

            ' Method 1 reads the margin from the material itself, whatever the base setting. The
            ' Simples margin is used only when the entity's CD_TRIBUTACAO is 4 and the item's state
            ' is the branch's state.
            If Nr_Metodo_Calculo_ST = 1 Then
                If Nr_Metodo_Calculo_ST_Base = 1 Then
                    If Cd_TributacaoEntidade = 4 Then
                        If Impostos_Produtos.UF = Ds_UF_Filial Then
                            st_Status.Text = "Aguarde... Pesquisando Margem ST Simples."
                            System.Windows.Forms.Application.DoEvents()

                            Impostos_Produtos.Aliquota_Margem_ST = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES", "TBL_MATERIAIS", "CD_MATERIAL = " & Impostos_Produtos.Produto, "", "")
                        Else
                            st_Status.Text = "Aguarde... Pesquisando Margem ST Normal."
                            System.Windows.Forms.Application.DoEvents()

                            Impostos_Produtos.Aliquota_Margem_ST = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "NR_MARGEM_SITUACAO_TRIBUTARIA", "TBL_MATERIAIS", "CD_MATERIAL = " & Impostos_Produtos.Produto, "", "")
                        End If
                    Else
                        st_Status.Text = "Aguarde... Pesquisando Margem ST Normal."
                        System.Windows.Forms.Application.DoEvents()

                        Impostos_Produtos.Aliquota_Margem_ST = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "NR_MARGEM_SITUACAO_TRIBUTARIA", "TBL_MATERIAIS", "CD_MATERIAL = " & Impostos_Produtos.Produto, "", "")
                    End If
                Else
                    If Cd_TributacaoEntidade = 4 Then
                        If Impostos_Produtos.UF = Ds_UF_Filial Then
                            st_Status.Text = "Aguarde... Pesquisando Margem ST Simples."
                            System.Windows.Forms.Application.DoEvents()

                            Impostos_Produtos.Aliquota_Margem_ST = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES", "TBL_MATERIAIS", "CD_MATERIAL = " & Impostos_Produtos.Produto, "", "")
                        Else
                            st_Status.Text = "Aguarde... Pesquisando Margem ST Normal."
                            System.Windows.Forms.Application.DoEvents()

                            Impostos_Produtos.Aliquota_Margem_ST = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "NR_MARGEM_SITUACAO_TRIBUTARIA", "TBL_MATERIAIS", "CD_MATERIAL = " & Impostos_Produtos.Produto, "", "")
                        End If
                    Else
                        st_Status.Text = "Aguarde... Pesquisando Margem ST Normal."
                        System.Windows.Forms.Application.DoEvents()

                        Impostos_Produtos.Aliquota_Margem_ST = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "NR_MARGEM_SITUACAO_TRIBUTARIA", "TBL_MATERIAIS", "CD_MATERIAL = " & Impostos_Produtos.Produto, "", "")
                    End If
                End If
            Else
                ' Any method other than 1 reads the margin per state from
                ' SEL_MATERIAIS_MARGEM_ST_ESTADOS, filtered by material and the item's state.
                ' Apostrophes in the state value are doubled before it is quoted.
                st_Status.Text = "Aguarde... Pesquisando Margem ST Normal."
                System.Windows.Forms.Application.DoEvents()

                Impostos_Produtos.Aliquota_Margem_ST = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name,
                                                                    Me.Name,
                                                                    "NR_MARGEM_SITUACAO_TRIBUTARIA",
                                                                    "SEL_MATERIAIS_MARGEM_ST_ESTADOS",
                                                                    "CD_MATERIAL = " & Impostos_Produtos.Produto &
                                                                        " AND DS_UF = '" & Replace(Impostos_Produtos.UF & "", "'", "''") & "'",
                                                                    "",
                                                                    "")


            End If
        End If

    End Sub

End Class
