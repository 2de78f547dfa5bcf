' Works out the tax data for a product on the simplified pre-sale form. Get_Impostos clears the
' form-level tax fields, takes the customer's state from TbCabecalho and asks Get_Grade_Tributaria
' for a tax grid row. When a row comes back, the rates and nature are read from it. When no row
' comes back, Busca_Natureza searches several tables in a fixed order, then Get_Aliquota_ICMS and
' Validar_Reducao fill in the ICMS rate and reduction. Cod_CME, Ds_CME and Ds_UF_Entidade are
' shared fields that carry results between these methods, so Ds_UF_Entidade must be set before
' Busca_Natureza runs.
Partial Public Class frm_Pre_Venda_Simplificado
    Inherits System.Windows.Forms.Form

#Region "Declaracao das Variaveis Locais"

#End Region

#Region "Metodos e Funcoes"

#Region "Tributacao"

    ''' <summary>
    ''' Sets Cod_CME and Ds_CME from the first source whose code column is numeric. The sources are
    ''' tried in this order: the material for this company, the material, the material's subgroup,
    ''' and the branch. If no source has a numeric code, both fields keep the values they had before
    ''' the call.
    ''' </summary>
    Private Sub Busca_Natureza(ByVal Cod_Produto As String)

        Dim TbTributacao As ADODB.Recordset = Nothing
        Dim TbProdutoSubgrupo As ADODB.Recordset = Nothing
        Dim TbProduto As ADODB.Recordset = Nothing
        Dim TbFilial As ADODB.Recordset = Nothing
        ' Tells Finally whether the query work failed. The status text is reset to "Pronto." only
        ' on success, so an error message stays visible.
        Dim X_Falhou As Boolean = False

        Try
            Dim wUf_Principal As String = frm_Principal.st_UF.Text
            ' The numeric 0 becomes the string "0". If the material query returns no row, the
            ' subgroup query runs with CD_SUBGRUPO = 0.
            Dim wCd_Subgrupo As String = 0

            frm_Principal.st_Status.Text = "Aguarde... Buscando Natureza - Conforme Configurações."
            ' Lets the status bar repaint before the blocking database calls.
            Application.DoEvents()

            Dim sSql As String = ""

            ' Cod_Produto is joined into the SQL without quotes, so it must be numeric to form a
            ' valid literal. Otherwise no query runs and the shared fields stay as they were.
            If IsNumeric(Cod_Produto) Then

                TbTributacao = New ADODB.Recordset
                With TbTributacao
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    sSql = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS_CME_EMPRESA " +
                           "WHERE CD_MATERIAL = " & Cod_Produto &
                           " AND CD_EMPRESA = " & Codigo_Empresa
                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbTributacao, sSql)
                    sSql = String.Empty

                    ' Only the first row is read. If the customer state matches the main state in
                    ' frm_Principal.st_UF, the DUF columns are used; otherwise the FUF columns.
                    ' For example, customer "SP" and main "SP" reads CD_CME_DUF. If that value is
                    ' null, the search moves on to SEL_MATERIAIS.
                    If .RecordCount > 0 Then

                        If Ds_UF_Entidade = wUf_Principal Then
                            If IsNumeric(.Fields("CD_CME_DUF").Value) Then
                                Cod_CME = .Fields("CD_CME_DUF").Value
                                Ds_CME = .Fields("DS_CME_DUF").Value

                                .Close()
                                TbTributacao = Nothing

                                ' Leaving here still runs Finally, which closes the recordsets and
                                ' resets the status text.
                                Exit Sub
                            End If
                        Else
                            If IsNumeric(.Fields("CD_CME_FUF").Value) Then
                                Cod_CME = .Fields("CD_CME_FUF").Value
                                Ds_CME = .Fields("DS_CME_FUF").Value

                                .Close()
                                TbTributacao = Nothing

                                Exit Sub
                            End If
                        End If

                    End If
                End With

                TbProduto = New ADODB.Recordset
                With TbProduto
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    sSql = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF, CD_SUBGRUPO FROM DBO.SEL_MATERIAIS " +
                           "WHERE CD_MATERIAL = " & Cod_Produto
                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbProduto, sSql)
                    sSql = String.Empty

                    If .RecordCount > 0 Then

                        ' The subgroup is stored before the nature check so the next level can use
                        ' it when this row has no numeric code.
                        wCd_Subgrupo = .Fields("CD_SUBGRUPO").Value

                        If Ds_UF_Entidade = wUf_Principal Then
                            If IsNumeric(.Fields("CD_CME_DUF").Value) Then
                                Cod_CME = .Fields("CD_CME_DUF").Value
                                Ds_CME = .Fields("DS_CME_DUF").Value

                                .Close()
                                TbProduto = Nothing

                                Exit Sub
                            End If
                        Else
                            If IsNumeric(.Fields("CD_CME_FUF").Value) Then
                                Cod_CME = .Fields("CD_CME_FUF").Value
                                Ds_CME = .Fields("DS_CME_FUF").Value

                                .Close()
                                TbProduto = Nothing

                                Exit Sub
                            End If
                        End If

                    End If
                End With

                TbProdutoSubgrupo = New ADODB.Recordset
                With TbProdutoSubgrupo
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    sSql = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS_SUBGRUPO " +
                           "WHERE CD_SUBGRUPO = " & wCd_Subgrupo
                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbProdutoSubgrupo, sSql)
                    sSql = String.Empty

                    If .RecordCount > 0 Then

                        If Ds_UF_Entidade = wUf_Principal Then
                            If IsNumeric(.Fields("CD_CME_DUF").Value) Then
                                Cod_CME = .Fields("CD_CME_DUF").Value
                                Ds_CME = .Fields("DS_CME_DUF").Value

                                .Close()
                                TbProdutoSubgrupo = Nothing

                                Exit Sub
                            End If
                        Else
                            If IsNumeric(.Fields("CD_CME_FUF").Value) Then
                                Cod_CME = .Fields("CD_CME_FUF").Value
                                Ds_CME = .Fields("DS_CME_FUF").Value

                                .Close()
                                TbProdutoSubgrupo = Nothing

                                Exit Sub
                            End If
                        End If

                    End If
                End With

                ' Last fallback. It looks up the current branch by Codigo_Filial and does not use
                ' the product.
                TbFilial = New ADODB.Recordset
                With TbFilial
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    sSql = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_EMPRESAS_FILIAIS " +
                           "WHERE CD_FILIAL = " & Codigo_Filial
                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbFilial, sSql)
                    sSql = String.Empty

                    If .RecordCount > 0 Then

                        If Ds_UF_Entidade = wUf_Principal Then
                            If IsNumeric(.Fields("CD_CME_DUF").Value) Then
                                Cod_CME = .Fields("CD_CME_DUF").Value
                                Ds_CME = .Fields("DS_CME_DUF").Value

                                .Close()
                                TbFilial = Nothing

                                Exit Sub
                            End If
                        Else
                            If IsNumeric(.Fields("CD_CME_FUF").Value) Then
                                Cod_CME = .Fields("CD_CME_FUF").Value
                                Ds_CME = .Fields("DS_CME_FUF").Value

                                .Close()
                                TbFilial = Nothing

                                Exit Sub
                            End If
                        End If

                    End If
                End With

            End If

        Catch Ex As Exception
            ' Marks the failure so Finally leaves the status text as it is.
            X_Falhou = True
            Call Trata_Erros(Ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name,
                             Nothing)
        Finally
            ' Runs on every exit path, including the early Exit Sub calls. Recordsets that were
            ' never created, or were already set to Nothing, are passed as Nothing.
            Fechar_Recordset(TbTributacao)
            Fechar_Recordset(TbProduto)
            Fechar_Recordset(TbProdutoSubgrupo)
            Fechar_Recordset(TbFilial)
            If Not X_Falhou Then frm_Principal.st_Status.Text = "Pronto."
        End Try

    End Sub

    ''' <summary>
    ''' Fills the form-level tax fields for one product. When X_Buscou_CME is True, CD_CME_SAIDA
    ''' from the grid is not copied. Cod_CME then stays empty until the final check calls
    ''' Busca_Natureza.
    ''' </summary>
    Private Sub Get_Impostos(ByVal X_Buscou_CME As Boolean,
                              ByVal Cod_Produto As String)

        Try
            ' Resets every tax field so values from the previous product cannot carry over. ICMS
            ' values are kept as strings starting at "0"; PIS and COFINS are numeric and start at
            ' 0.
            Cod_CME = ""
            Ds_CME = ""
            Ds_UF_Entidade = ""
            Pr_Reducao_ICMS = "0"
            Pr_Reducao_ICMSST = "0"
            Aliquota_Margem_ST = "0"
            Aliquota_ICMS = "0"
            Aliquota_ICMS_ST = "0"
            Al_PIS = 0
            Al_COFINS = 0

            ' Read before the numeric check, so Ds_UF_Entidade is set even when the method exits
            ' early. Busca_Natureza uses it for its same-state comparison.
            Ds_UF_Entidade = TbCabecalho.Fields("DS_UF_CLIENTE").Value

            If IsNumeric(Cod_Produto) = False Then
                Exit Sub
            End If

            'Rotina que ira verificar os Impostos Vigentes
            Dim DsGrd As DataSet
            DsGrd = Get_Grade_Tributaria(Me,
                                          "",
                                          txt_Cliente.Text,
                                          Cod_Produto,
                                          Ds_UF_Entidade,
                                          False,
                                          0,
                                          0)

            ' If there is no table or no row, the fallback runs instead. Busca_Natureza must run
            ' before Get_Aliquota_ICMS so the rate can be looked up for the nature just found.
            If DsGrd.Tables.Count > 0 Then
                If DsGrd.Tables(0).Rows.Count > 0 Then
                    ' Only the first row of the first table is used.
                    If Not X_Buscou_CME AndAlso IsNumeric(DsGrd.Tables(0).Rows(0).Item("CD_CME_SAIDA").ToString()) Then
                        Cod_CME = DsGrd.Tables(0).Rows(0).Item("CD_CME_SAIDA").ToString()
                        Ds_CME = DsGrd.Tables(0).Rows(0).Item("DS_CME_SAIDA").ToString()
                    End If
                    ' A positive reduction from the grid is used as it is. Otherwise
                    ' Validar_Reducao gets the current "0" and may supply a reduction. For
                    ' example, grid value "0" leads to Validar_Reducao(Me, Cod_Produto, "0").
                    If CDbl(DsGrd.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMS").ToString()) > 0.0R Then
                        Pr_Reducao_ICMS = DsGrd.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMS").ToString()
                    Else
                        Pr_Reducao_ICMS = Validar_Reducao(Me,
                                                          Cod_Produto,
                                                          Pr_Reducao_ICMS)
                    End If
                    ' The ICMS, ICMS-ST reduction, ST margin and ICMS-ST rates are copied from the
                    ' grid as strings, without any check.
                    Aliquota_ICMS = DsGrd.Tables(0).Rows(0).Item("AL_ICMS").ToString()
                    Pr_Reducao_ICMSST = DsGrd.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMSST").ToString()
                    Aliquota_Margem_ST = DsGrd.Tables(0).Rows(0).Item("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString()
                    Aliquota_ICMS_ST = DsGrd.Tables(0).Rows(0).Item("AL_ICMS_SUBST").ToString()
                    ' PIS and COFINS are overwritten only when positive, so zero or negative grid
                    ' values leave 0. A null column gives an empty string from ToString, and CDbl
                    ' then throws, which goes to the Catch below.
                    If CDbl(DsGrd.Tables(0).Rows(0).Item("AL_PIS").ToString()) > 0.0R Then
                        Al_PIS = DsGrd.Tables(0).Rows(0).Item("AL_PIS").ToString()
                    End If
                    If CDbl(DsGrd.Tables(0).Rows(0).Item("AL_COFINS").ToString()) > 0.0R Then
                        Al_COFINS = DsGrd.Tables(0).Rows(0).Item("AL_COFINS").ToString()
                    End If
                Else
                    'Rotina que ira verificar a Natureza do Produto e Conforme
                    'Estado o mesmo esta indo
                    Busca_Natureza(Cod_Produto)

                    'Rotina que ira Buscar a Aliquota Conforme a Natureza
                    Get_Aliquota_ICMS(Cod_Produto)

                    'Rotina que ira Validar o Percentual de Reducao
                    Pr_Reducao_ICMS = Validar_Reducao(Me,
                                                      Cod_Produto,
                                                      Pr_Reducao_ICMS)
                End If

            Else
                'Rotina que ira verificar a Natureza do Produto e Conforme
                'Estado o mesmo esta indo
                Busca_Natureza(Cod_Produto)

                'Rotina que ira Buscar a Aliquota Conforme a Natureza
                Get_Aliquota_ICMS(Cod_Produto)

                'Rotina que ira Validar o Percentual de Reducao
                Pr_Reducao_ICMS = Validar_Reducao(Me,
                                                  Cod_Produto,
                                                  Pr_Reducao_ICMS)
            End If

            ' Last chance to get a numeric nature. This covers the grid path when CD_CME_SAIDA was
            ' not numeric or X_Buscou_CME was True.
            If Not IsNumeric(Cod_CME) Then
                'Rotina que ira verificar a Natureza do Produto e Conforme
                'Estado o mesmo esta indo
                Busca_Natureza(Cod_Produto)
            End If

        Catch Ex As Exception
            ' Reports the error through Trata_Erros. Fields already set before the failure keep
            ' their partial values.
            Call Trata_Erros(Ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name,
                             Nothing)
        End Try

    End Sub

#End Region

#End Region

End Class
