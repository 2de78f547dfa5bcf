' Fills the tax fields of an item-exchange form (CME nature code, ICMS rate and reductions, ST
' margin, PIS and COFINS) from database lookups keyed by the product, the customer and the current
' branch. Get_Impostos reads the tax grid first. When the grid has no row, it falls back to
' Busca_Natureza for the CME and to Get_Aliquota_ICMS for the rate. Those routines depend on state
' the form holds: the UF strings Ds_UF_Entidade and Ds_UF_Filial, the permission flags
' X_Altera_CME and X_Altera_ICMS, and the text of txt_Produto, ed_Cliente and txt_Codigo. The
' remaining handlers run the exchange, open the delete and history actions, and control entry and
' validation of the quantity field.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial


Partial Public Class frm_Pedidos_Troca_Item
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' X_Buscou_CME = True tells the routine that the CME is already chosen. The grid's
    ''' CD_CME_SAIDA is then not copied in, and Busca_Natureza is not called, so a CME the user
    ''' picked is never overwritten.
    ''' </summary>
    Private Sub Get_Impostos(X_Buscou_CME As Boolean)
        Try

            ' All later lookups put txt_Produto.Text into queries or pass it to the grid function,
            ' so nothing runs until it is numeric.
            If IsNumeric(Me.txt_Produto.Text) = False Then Exit Sub
            ' PIS and COFINS are reset before the lookup, so they stay 0 when the grid has no row
            ' or holds a value that is not positive.
            Al_PIS = 0
            Al_COFINS = 0


            ' The result is kept in the shared Ds_Grade_Tributaria. Only the first row of the
            ' first table is read. Any further rows are ignored.
            Ds_Grade_Tributaria = Funcoes.Get_Grade_Tributaria(Me, "", Me.ed_Cliente.Text, Me.txt_Produto.Text, Ds_UF_Entidade, False, 0, 0)
            If Ds_Grade_Tributaria.Tables.Count > 0 Then
                If Ds_Grade_Tributaria.Tables(0).Rows.Count > 0 Then
                    ' The grid's CME is taken only when the caller has not already chosen one, and
                    ' only if the grid value is numeric. An empty or text value leaves txt_CME as
                    ' it was.
                    If X_Buscou_CME = False Then
                        If IsNumeric(Ds_Grade_Tributaria.Tables(0).Rows(0).Item("CD_CME_SAIDA").ToString) = True Then
                            Me.txt_CME.Text = Ds_Grade_Tributaria.Tables(0).Rows(0).Item("CD_CME_SAIDA").ToString
                            Me.lbl_CME.Text = Ds_Grade_Tributaria.Tables(0).Rows(0).Item("DS_CME_SAIDA").ToString
                        End If
                    End If
                    ' A positive grid reduction wins. With zero, Funcoes.Validar_Reducao decides,
                    ' using the product and the reduction already on screen. For example, grid 0
                    ' goes to the validator and grid 33.33 is copied as is. An empty cell makes
                    ' CDbl throw, and the Catch below reports it.
                    If CDbl(Ds_Grade_Tributaria.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMS").ToString) > 0 Then
                        Me.txt_PrReducao.Text = Ds_Grade_Tributaria.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMS").ToString
                    Else
                        Me.txt_PrReducao.Text = Funcoes.Validar_Reducao(Me, Me.txt_Produto.Text, Me.txt_PrReducao.Text)
                    End If
                    ' The ST reduction, ST margin, ICMS and ICMS-ST rates are copied as raw text
                    ' with no numeric check. Formatting is left to later Formata_Campos calls.
                    Me.txt_PrReducaoST.Text = Ds_Grade_Tributaria.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMSST").ToString
                    Me.ed_PrMargem_ST.Text = Ds_Grade_Tributaria.Tables(0).Rows(0).Item("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString
                    Me.txt_Aliquota_ICMS.Text = Ds_Grade_Tributaria.Tables(0).Rows(0).Item("AL_ICMS").ToString
                    Me.ed_AliquotaICMS_ST.Text = Ds_Grade_Tributaria.Tables(0).Rows(0).Item("AL_ICMS_SUBST").ToString

                    ' The value is copied only when CDbl of the cell is greater than 0. Otherwise
                    ' the reset value of 0 from the top of the method remains.
                    If CDbl(Ds_Grade_Tributaria.Tables(0).Rows(0).Item("AL_PIS").ToString) > 0 Then Al_PIS = Ds_Grade_Tributaria.Tables(0).Rows(0).Item("AL_PIS").ToString
                    If CDbl(Ds_Grade_Tributaria.Tables(0).Rows(0).Item("AL_COFINS").ToString) > 0 Then Al_COFINS = Ds_Grade_Tributaria.Tables(0).Rows(0).Item("AL_COFINS").ToString
                Else
                    ' With no grid row for this product and customer, the CME is derived from the
                    ' configuration cascade in Busca_Natureza. This happens only when the user
                    ' cannot edit txt_CME and has not already chosen one.
                    If X_Buscou_CME = False Then
                        If Me.txt_CME.Enabled = False Then
                            Busca_Natureza()
                        End If
                    End If
                    ' The rate is always recomputed here, because the grid supplied nothing.
                    ' Get_Aliquota_ICMS reads txt_CME, so it must run after Busca_Natureza.
                    Get_Aliquota_ICMS()
                End If
            Else
                ' Same fallback as the empty-row case above, for a grid that came back with no
                ' tables at all.
                If X_Buscou_CME = False Then
                    If Me.txt_CME.Enabled = False Then
                        Busca_Natureza()
                    End If
                End If
                Get_Aliquota_ICMS()
            End If
        Catch ex As System.Exception
            ' Every failure in the method, including a CDbl on a blank cell, is reported through
            ' Trata_Erros with the method name, and the method returns normally.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The ICMS reduction is found by material type and the customer's UF. txt_PrReducao is set
    ''' only when a matching row exists in TBL_MATERIAIS_TIPOS_ALIQUOTAS_REDUCAO. Otherwise the
    ''' field keeps its current value.
    ''' </summary>
    Private Sub Get_Reducao_ICMS()
        Try
            If IsNumeric(Me.txt_Produto.Text) = False Then Exit Sub
            Dim X_Tipo As String
            Dim X_UF As String

            ' Each status text is followed by Application.DoEvents, so the status bar repaints
            ' before the blocking database call.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Tipo do Produto."
            Application.DoEvents()

            X_Tipo = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "CD_TIPO", "TBL_MATERIAIS", "CD_MATERIAL = " & Me.txt_Produto.Text, "", "")

            frm_Principal.st_Status.Text = "Aguarde... Buscando UF do Cliente."
            Application.DoEvents()


            ' The customer's UF is reached through the order code in txt_Codigo. Codigo_Numerico
            ' throws if that field is blank or not numeric, and the Catch reports it.
            X_UF = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "DS_UF", "SEL_PESQUISA_UF_CLIENTE_PEDIDOS", "CD_PEDIDO = " & Codigo_Numerico(Me.txt_Codigo.Text), "", "")
            ' Single quotes are doubled because the UF is embedded inside a quoted SQL literal in
            ' the next two queries.
            X_UF = X_UF.Replace("'", "''")

            ' A material with no numeric CD_TIPO cannot match any reduction row, so the lookups
            ' are skipped.
            If IsNumeric(X_Tipo) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando se Configuração de Redução de ICMS."
                Application.DoEvents()


                ' The count check runs before the read, so a missing configuration leaves
                ' txt_PrReducao as it was instead of overwriting it with the empty result of
                ' Busca_Campo_Tabela.
                If Busca_Count("TBL_MATERIAIS_TIPOS_ALIQUOTAS_REDUCAO", "CD_TIPO = " & X_Tipo & " AND DS_UF = '" & X_UF & "'") > 0 Then

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Redução de Icms."
                    Application.DoEvents()
                    Me.txt_PrReducao.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "NR_RED_ICMS", "TBL_MATERIAIS_TIPOS_ALIQUOTAS_REDUCAO", "CD_TIPO = " & X_Tipo & " AND DS_UF = '" & X_UF & "'", "", "")

                End If
            End If

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' The ICMS rate is chosen from the customer's IE status, the CME's contributor flags, and
    ''' whether branch and customer share a UF. The routine also applies the user's edit permissions
    ''' for the CME and rate fields.
    ''' </summary>
    Private Sub Get_Aliquota_ICMS()
        Try
            If IsNumeric(Me.txt_Produto.Text) = False Then Exit Sub
            ' X_Simples is 0 when the customer's NR_IE is exactly "ISENTO" and 1 for anything
            ' else, including an empty IE.
            Dim X_Simples As Long = 0

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Inscrição Estadual da Entidade."
            Application.DoEvents()

            If Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "NR_IE", "TBL_ENTIDADES", "CD_ENTIDADE = " & Codigo_Numerico(Me.ed_Cliente.Text), "", "") = "ISENTO" Then
                X_Simples = 0
            Else
                X_Simples = 1
            End If

            ' Without a numeric CME the contributor check is skipped, and the rate is looked up as
            ' if ICMS applied.
            If IsNumeric(Me.txt_CME.Text) = True Then
                Dim X_Icms_Contribuinte As Boolean = False
                ' A non-exempt customer (X_Simples = 1) is checked against the CME's
                ' X_ICMS_CONTRIBUINTE column, and an exempt one against X_ICMS_NAO_CONTRIBUINTE.
                ' CBool throws on a value it cannot convert, and the Catch reports it.
                If X_Simples = 1 Then
                    X_Icms_Contribuinte = CBool(Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "X_ICMS_CONTRIBUINTE", "TBL_CME", "CD_CME = " & Me.txt_CME.Text, "", ""))
                Else
                    X_Icms_Contribuinte = CBool(Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "X_ICMS_NAO_CONTRIBUINTE", "TBL_CME", "CD_CME = " & Me.txt_CME.Text, "", ""))
                End If

                ' When the CME does not charge ICMS for this kind of customer, the rate is forced
                ' to 0 and locked. The method then returns before the permission block and before
                ' the status is reset to "Pronto.".
                If X_Icms_Contribuinte = False Then
                    Me.txt_Aliquota_ICMS.Enabled = False
                    Me.lab_Aliquota_ICMS.Enabled = False
                    Me.txt_Aliquota_ICMS.Text = 0
                    Formata_Campos()
                    Exit Sub
                End If
            End If

            ' Both controls are re-enabled here. When Codigo_Usuario is not 0, the permission
            ' block at the end may disable them again.
            Me.txt_Aliquota_ICMS.Enabled = True
            Me.lab_Aliquota_ICMS.Enabled = True


            ' Same UF for branch and customer: the material's own internal rate AL_ICMS_DENTRO_UF
            ' is tried first.
            If Verifica_UF_Filial_Entidade(Variaveis.Codigo_Filial, Me.ed_Cliente.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Material."
                Application.DoEvents()
                Me.txt_Aliquota_ICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO_UF", "TBL_MATERIAIS", "CD_MATERIAL = " & Me.txt_Produto.Text, "", "")

                ' A material rate of 0 or less falls back to the branch-UF internal rate for this
                ' order, read from SEL_PESQUISA_UF_FILIAL_PEDIDOS.
                If CDbl(Me.txt_Aliquota_ICMS.Text) <= 0 Then
                    If Verifica_UF_Filial_Entidade(Variaveis.Codigo_Filial, Me.ed_Cliente.Text) = True Then
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Filial."
                        Application.DoEvents()
                        Me.txt_Aliquota_ICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_PEDIDOS", "CD_PEDIDO = " & Codigo_Numerico(Me.txt_Codigo.Text), "", "")
                    Else
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Fora UF Filial."
                        Application.DoEvents()
                        If X_Simples = 1 Then
                            Me.txt_Aliquota_ICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_CLIENTE_PEDIDOS", "CD_PEDIDO = " & Codigo_Numerico(Me.txt_Codigo.Text), "", "")
                        Else
                            Me.txt_Aliquota_ICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_PEDIDOS", "CD_PEDIDO = " & Codigo_Numerico(Me.txt_Codigo.Text), "", "")
                        End If
                    End If
                End If
            Else
                ' When the branch and the customer are in different states, the material's
                ' internal rate is not read. The field is cleared first, so the rate is always
                ' looked up for the current product.
                Me.txt_Aliquota_ICMS.Text = 0
                If CDbl(Me.txt_Aliquota_ICMS.Text) <= 0 Then
                    If Verifica_UF_Filial_Entidade(Variaveis.Codigo_Filial, Me.ed_Cliente.Text) = True Then
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Filial."
                        Application.DoEvents()
                        Me.txt_Aliquota_ICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_PEDIDOS", "CD_PEDIDO = " & Codigo_Numerico(Me.txt_Codigo.Text), "", "")
                    Else
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Fora UF Filial."
                        Application.DoEvents()
                        ' Different UFs: a non-exempt customer gets the customer view's
                        ' AL_ICMS_FORA, and an exempt one gets AL_ICMS_DENTRO from the same view.
                        ' For example, IE "ISENTO" gives X_Simples = 0, so AL_ICMS_DENTRO is used.
                        If X_Simples = 1 Then
                            Me.txt_Aliquota_ICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_CLIENTE_PEDIDOS", "CD_PEDIDO = " & Codigo_Numerico(Me.txt_Codigo.Text), "", "")
                        Else
                            Me.txt_Aliquota_ICMS.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_PEDIDOS", "CD_PEDIDO = " & Codigo_Numerico(Me.txt_Codigo.Text), "", "")
                        End If
                    End If
                End If
            End If

            ' Formats the fields after the rate text is written, so the raw query result is
            ' normalised before display.
            Formata_Campos()

            ' Permissions are applied only for a non-zero user code. With code 0, the rate field
            ' stays enabled as set above and the CME controls are left untouched.
            If Variaveis.Codigo_Usuario <> 0 Then
                ' X_Altera_CME drives the label, the text box and the search button together.
                ' X_Altera_ICMS drives the rate field and its label.
                If X_Altera_CME = True Then
                    Me.lab_CME.Enabled = True
                Else
                    Me.lab_CME.Enabled = False
                End If
                If X_Altera_CME = True Then
                    Me.txt_CME.Enabled = True
                Else
                    Me.txt_CME.Enabled = False
                End If
                If X_Altera_CME = True Then
                    Me.btn_CME.Enabled = True
                Else
                    Me.btn_CME.Enabled = False
                End If

                If X_Altera_ICMS = True Then
                    Me.txt_Aliquota_ICMS.Enabled = True
                Else
                    Me.txt_Aliquota_ICMS.Enabled = False
                End If
                If X_Altera_ICMS = True Then
                    Me.lab_Aliquota_ICMS.Enabled = True
                Else
                    Me.lab_Aliquota_ICMS.Enabled = False
                End If
            End If

            ' This status reset is reached only on the full path. The early exit for a
            ' non-contributor CME and any exception leave the previous status text.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Parses a code held in a text box, with surrounding spaces ignored: " 123 " gives 123. Empty,
    ''' non-numeric or out-of-range text throws, and the caller's Catch must handle it.
    ''' </summary>
    Private Function Codigo_Numerico(Valor As String) As Long
        Return Long.Parse(Valor.Trim())
    End Function

    ''' <summary>
    ''' The CME is resolved through four levels in a fixed order: material for the current company,
    ''' material, the material's subgroup, then the current branch. The first level with a numeric
    ''' code wins and the method exits. At every level the DUF columns are used when Ds_UF_Entidade
    ''' equals Ds_UF_Filial, and the FUF columns otherwise, so both UF fields must be loaded first.
    ''' </summary>
    Private Sub Busca_Natureza()
        ' The four recordsets are declared outside the Try, so the Finally block can close
        ' whichever ones were opened.
        Dim Sql_Material As Recordset = Nothing
        Dim Sql_Material_Prod As Recordset = Nothing
        Dim Sql_Grupo As Recordset = Nothing
        Dim Sql_Empresa_Filial As Recordset = Nothing
        Try
            Dim SQL As String
            ' X_Grupo starts as "0". If the material row is missing, the subgroup query below runs
            ' with CD_SUBGRUPO = 0.
            Dim X_Grupo As String = 0
            Dim Cd_Produto As String

            frm_Principal.st_Status.Text = "Aguarde... Buscando Natureza - Conforme Configurações."
            Application.DoEvents()

            Cd_Produto = Me.txt_Produto.Text
            If IsNumeric(Cd_Produto) = True Then
                Sql_Material = New Recordset
                With Sql_Material
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    SQL = "SELECT CD_CME_DUF, CD_CME_FUF, " & _
                          "DS_CME_DUF, DS_CME_FUF " & _
                          "FROM DBO.SEL_MATERIAIS_CME_EMPRESA WHERE CD_MATERIAL = " & Cd_Produto & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Sql_Material, SQL)
                    SQL = String.Empty
                    ' An empty result or a non-numeric code falls through to the next level. Only
                    ' a numeric code ends the search.
                    If .RecordCount > 0 Then
                        If Ds_UF_Entidade = Ds_UF_Filial Then
                            If IsNumeric(.Fields("CD_CME_DUF").Value) = True Then
                                Me.txt_CME.Text = .Fields("CD_CME_DUF").Value
                                Me.lbl_CME.Text = .Fields("DS_CME_DUF").Value
                                If txt_CME.Enabled = True Then
                                    ' When the CME is editable, a TAB moves focus past txt_CME
                                    ' after it is filled. The branch-level matches below do not
                                    ' send it.
                                    SendKeys.Send("{TAB}")
                                End If
                                ' Variaveis.txt_DescCampo is cleared only on this first level's
                                ' matches, not on the later levels.
                                Variaveis.txt_DescCampo = ""

                                ' After an explicit Close, the variable is set to Nothing before
                                ' exiting. The Finally block then receives Nothing for this
                                ' recordset.
                                .Close()
                                Sql_Material = Nothing
                                Exit Sub
                            End If
                        Else
                            If IsNumeric(.Fields("CD_CME_FUF").Value) = True Then
                                Me.txt_CME.Text = .Fields("CD_CME_FUF").Value
                                Me.lbl_CME.Text = .Fields("DS_CME_FUF").Value
                                If txt_CME.Enabled = True Then
                                    SendKeys.Send("{TAB}")
                                End If
                                Variaveis.txt_DescCampo = ""
                                .Close()
                                Sql_Material = Nothing
                                Exit Sub
                            End If
                        End If
                    End If
                End With

                Sql_Material_Prod = New Recordset
                With Sql_Material_Prod
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    SQL = "SELECT CD_CME_DUF, CD_CME_FUF, " & _
                          "DS_CME_DUF, DS_CME_FUF, " & _
                          "CD_SUBGRUPO " & _
                          "FROM DBO.SEL_MATERIAIS WHERE CD_MATERIAL = " & Cd_Produto


                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Sql_Material_Prod, SQL)
                    SQL = String.Empty
                    If .RecordCount > 0 Then
                        ' The subgroup is captured before the CME test, so the next level can use
                        ' it even when this row has no numeric code.
                        X_Grupo = .Fields("CD_SUBGRUPO").Value
                        If Ds_UF_Entidade = Ds_UF_Filial Then
                            If IsNumeric(.Fields("CD_CME_DUF").Value) = True Then
                                Me.txt_CME.Text = .Fields("CD_CME_DUF").Value
                                Me.lbl_CME.Text = .Fields("DS_CME_DUF").Value
                                If txt_CME.Enabled = True Then
                                    SendKeys.Send("{TAB}")
                                End If
                                .Close()
                                Sql_Material_Prod = Nothing
                                Exit Sub
                            End If
                        Else
                            If IsNumeric(.Fields("CD_CME_FUF").Value) = True Then
                                Me.txt_CME.Text = .Fields("CD_CME_FUF").Value
                                Me.lbl_CME.Text = .Fields("DS_CME_FUF").Value
                                If txt_CME.Enabled = True Then
                                    SendKeys.Send("{TAB}")
                                End If
                                .Close()
                                Sql_Material_Prod = Nothing
                                Exit Sub
                            End If
                        End If
                    End If
                End With

                ' Subgroup level, keyed by the CD_SUBGRUPO found in SEL_MATERIAIS.
                Sql_Grupo = New Recordset
                With Sql_Grupo
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    SQL = "SELECT CD_CME_DUF, CD_CME_FUF, " & _
                          "DS_CME_DUF, DS_CME_FUF " & _
                          "FROM DBO.SEL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = " & X_Grupo


                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Sql_Grupo, SQL)
                    SQL = String.Empty
                    If .RecordCount > 0 Then
                        If Ds_UF_Entidade = Ds_UF_Filial Then
                            If IsNumeric(.Fields("CD_CME_DUF").Value) = True Then
                                Me.txt_CME.Text = .Fields("CD_CME_DUF").Value
                                Me.lbl_CME.Text = .Fields("DS_CME_DUF").Value
                                If txt_CME.Enabled = True Then
                                    SendKeys.Send("{TAB}")
                                End If
                                .Close()
                                Sql_Grupo = Nothing
                                Exit Sub
                            End If
                        Else
                            If IsNumeric(.Fields("CD_CME_FUF").Value) = True Then
                                Me.txt_CME.Text = .Fields("CD_CME_FUF").Value
                                Me.lbl_CME.Text = .Fields("DS_CME_FUF").Value
                                If txt_CME.Enabled = True Then
                                    SendKeys.Send("{TAB}")
                                End If
                                .Close()
                                Sql_Grupo = Nothing
                                Exit Sub
                            End If
                        End If
                    End If
                End With

                ' Last level: the branch's default CME from SEL_EMPRESAS_FILIAIS. If this also has
                ' no numeric code, txt_CME and lbl_CME are left unchanged.
                Sql_Empresa_Filial = New Recordset
                With Sql_Empresa_Filial
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    SQL = "SELECT CD_CME_DUF, CD_CME_FUF, " & _
                          "DS_CME_DUF, DS_CME_FUF " & _
                          "FROM DBO.SEL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Variaveis.Codigo_Filial

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Sql_Empresa_Filial, SQL)
                    SQL = String.Empty

                    If .RecordCount > 0 Then
                        If Ds_UF_Entidade = Ds_UF_Filial Then
                            If IsNumeric(.Fields("CD_CME_DUF").Value) = True Then
                                Me.txt_CME.Text = .Fields("CD_CME_DUF").Value
                                Me.lbl_CME.Text = .Fields("DS_CME_DUF").Value
                                .Close()
                                Sql_Empresa_Filial = Nothing
                                Exit Sub
                            End If
                        Else
                            If IsNumeric(.Fields("CD_CME_FUF").Value) = True Then
                                Me.txt_CME.Text = .Fields("CD_CME_FUF").Value
                                Me.lbl_CME.Text = .Fields("DS_CME_FUF").Value
                                .Close()
                                Sql_Empresa_Filial = Nothing
                                Exit Sub
                            End If
                        End If
                    End If
                End With

            End If
            ' "Pronto." is shown only when no level matched or the product was not numeric. Every
            ' successful match exits before this line.
            frm_Principal.st_Status.Text = "Pronto."
            Application.DoEvents()
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            ' All four are passed regardless of which levels ran. Unopened ones are still Nothing,
            ' and closed early-exit ones were set to Nothing.
            Fechar_Recordset(Sql_Material)
            Fechar_Recordset(Sql_Material_Prod)
            Fechar_Recordset(Sql_Grupo)
            Fechar_Recordset(Sql_Empresa_Filial)
        End Try
    End Sub

    ''' <summary>
    ''' The whole exchange is delegated to Trocar_Item.
    ''' </summary>
    Private Sub btn_Executar_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click
        Trocar_Item()
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            ' Sends the keystroke configured as Variaveis.Cd_Excluir, wrapped in braces as a
            ' SendKeys key name. The click then acts the same way as pressing the delete key on
            ' the form.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Variaveis.Cd_Excluir) + "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change-history search needs a numeric order code. Variaveis.frm_Nome records this
        ' form as the caller before the search form opens.
        If IsNumeric(Me.txt_Codigo.Text) = True Then
            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    ''' <summary>
    ''' The text passed to ComFocus is the prompt for this field, and the trailing argument is 0.
    ''' SemFocus on LostFocus passes 1.
    ''' </summary>
    Private Sub txt_NrQuantidade_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.GotFocus
        ComFocus(Me, txt_NrQuantidade, "Informa a Quantidade.", 0)
    End Sub

    Private Sub txt_NrQuantidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_NrQuantidade.KeyDown
        Select Case e.KeyCode
            Case Keys.F5
                ' F5 opens the stock-lot query. Variaveis.frm_Chamou is set first so that form
                ' knows which form opened it.
                Variaveis.frm_Chamou = Me.Name
                Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)
        End Select
    End Sub

    Private Sub txt_NrQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress
        ' Typing is blocked while no numeric product is entered. e.Handled stops the character
        ' even though KeyChar is still rewritten on the next line.
        If IsNumeric(Me.txt_Produto.Text) = False Then e.Handled = True
        ' NumerosD receives the typed character's code and the current text of the active control.
        ' Its result replaces the typed character.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrQuantidade_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.LostFocus
        SemFocus(Me, txt_NrQuantidade, 1)
    End Sub

    Private Sub txt_NrQuantidade_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrQuantidade.Validating
        Try
            ' Nothing is re-validated when the text equals the value held in
            ' Variaveis.txt_DescCampo.
            If txt_NrQuantidade.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' Formata_Campos runs before the numeric test, so the quantity is formatted first. A
            ' blank quantity makes CDbl throw, and the Catch reports it.
            Formata_Campos()
            ' A positive quantity clears the error icon on the field. A zero or negative one
            ' leaves any existing icon in place, and e.Cancel is never set, so focus can still
            ' leave.
            If CDbl(Me.txt_NrQuantidade.Text) > 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_NrQuantidade, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


End Class
