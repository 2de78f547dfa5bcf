' Fills the order-line fields of a quick order form from the database: the unit price, discount
' and commission from the client's price table, the ICMS rate and whether it may be edited, and
' the default seller. Each routine reads form controls, runs ADODB or Busca_Campo_Tabela lookups,
' writes results back into the controls, and shows progress in frm_Principal.st_Status. Client
' codes go through Codigo_Sql before being concatenated into SQL, so a non-numeric client raises
' and ends up in the routine's Catch. Every routine hands its exceptions to Procedures.Trata_Erros
' with its own method name.
Imports System.Data.SqlClient
Imports System.Math
Imports System.Reflection
Imports System.ComponentModel
Imports Mivorio.Empresarial.Entities

Partial Public Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Finds the client's price table, then the price row for the typed product, and copies price,
    ''' discount and commission into the item fields. It tries a row tied to the order's payment
    ''' form or carteira first, then a row tied to neither, and it reuses a single recordset for all
    ''' its queries.
    ''' </summary>
    Private Sub Get_Tabela_Preco()
        Dim rs As ADODB.Recordset = Nothing
        Try
            ' The product code is concatenated into SQL unquoted, so a non-numeric product leaves
            ' the fields untouched.
            If Not IsNumeric(txt_Produto.Text) Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Cliente."
            ' Lets the status bar repaint before the blocking query.
            Application.DoEvents()
            rs = New ADODB.Recordset
            Dim SQL As String = ""
            Dim SQL_Moeda As String = String.Empty

            With rs
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes RecordCount report the real row count, which every
                ' branch below relies on.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                SQL = "SELECT CD_TABELA_PRECO, CD_MOEDA FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & Codigo_Sql(txt_Cliente.Text)
                Procedures.Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, Name, 0, rs, SQL)
                SQL = String.Empty

                ' With no client row, RecordCount stays 0, both blocks are skipped and nothing is
                ' filled.
                If .RecordCount > 0 Then
                    If Not IsDBNull(.Fields("CD_MOEDA").Value) Then
                        ' The client's currency restricts both price-item queries below; when
                        ' CD_MOEDA is null SQL_Moeda stays empty and any currency matches.
                        SQL_Moeda = " AND (CD_MOEDA = " & .Fields("CD_MOEDA").Value & ") "
                    End If

                    ' When the client has no table of its own, the table is looked up per branch
                    ' and company, and rs is reopened on that result.
                    If Not IsNumeric(.Fields("CD_TABELA_PRECO").Value) Then
                        .Close()
                        SQL = "SELECT CD_TABELA_PRECO " & _
                              "FROM DBO.SEL_ENTIDADES_TABELA_PRECOS " & _
                              "WHERE CD_FILIAL = " & Codigo_Filial & " " & _
                              "AND CD_EMPRESA = " & Codigo_Empresa & " " & _
                              "AND CD_ENTIDADE = " & Codigo_Sql(txt_Cliente.Text)
                        Procedures.Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, Name, 0, rs, SQL)
                        SQL = String.Empty
                    End If
                End If

                ' rs now holds either the client row or the branch/company row, whichever query
                ' ran last.
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("CD_TABELA_PRECO").Value) Then
                        Dim Cod_Tabela_Preco As Long = .Fields("CD_TABELA_PRECO").Value

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Forma Pagamento."
                        Application.DoEvents()
                        .Close()
                        ' The specific price: a row matching either the order's payment form or
                        ' its carteira.
                        SQL = "SELECT CD_MOEDA, VL_UNITARIO, VL_MINIMO, PR_COMISSAO, PR_DESCONTO " & _
                              "FROM DBO.SEL_TABELA_PRECOS_ITENS " & _
                              "WHERE CD_TABELA_PRECO = " & Cod_Tabela_Preco & " " & _
                              "AND CD_MATERIAL = " & txt_Produto.Text & " " & _
                              "AND (CD_FORMA_PAGAMENTO = " & Codigo_Sql(txt_FrPagto.Text) & " OR CD_CARTEIRA = " & Codigo_Sql(txt_Carteira.Text) & ") " & _
                              SQL_Moeda
                        Procedures.Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, Name, 0, rs, SQL)
                        SQL = String.Empty

                        If .RecordCount > 0 Then
                            ' Only a positive price is applied. The generic lookup in the Else
                            ' runs only when no specific row comes back, not when that row's price
                            ' is zero.
                            If CDbl(.Fields("VL_UNITARIO").Value) > 0 Then
                                lbl_Tabela_Preco.Text = Cod_Tabela_Preco
                                ' Cod_Tabela_Preco_Validar is form state recording which table
                                ' supplied the price.
                                Cod_Tabela_Preco_Validar = Cod_Tabela_Preco
                                txt_VlUnitario.Text = .Fields("VL_UNITARIO").Value
                                txt_PrDesconto_Produto.Text = .Fields("PR_DESCONTO").Value

                                If IsNumeric(.Fields("CD_MOEDA").Value) Then
                                    ' Receives the currency, the emission date and the unit price
                                    ' just written.
                                    Get_Cotacao_Moeda_Tabela_Preco(.Fields("CD_MOEDA").Value, txt_DtEmissao.Text, txt_VlUnitario.Text)
                                End If

                                If CDbl(.Fields("PR_COMISSAO").Value) > 0 Then
                                    txt_PrComissao.Text = .Fields("PR_COMISSAO").Value
                                End If

                                If CDbl(txt_PrDesconto_Produto.Text) > 0 Then
                                    ' Discount value is price times quantity times percent/100,
                                    ' e.g. 10 * 3 * (5 / 100) = 1.5.
                                    txt_VlDesconto_Produto.Text = (CDbl(txt_VlUnitario.Text) * CDbl(txt_NrQuantidade.Text)) * (CDbl(txt_PrDesconto_Produto.Text) / 100)
                                End If
                            End If
                        Else
                            ' Fallback to the table's generic price for the product, a row with no
                            ' payment form and no carteira.
                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Produto."
                            Application.DoEvents()
                            .Close()
                            SQL = "SELECT CD_MOEDA, VL_UNITARIO, VL_MINIMO, PR_COMISSAO, PR_DESCONTO " & _
                                  "FROM DBO.SEL_TABELA_PRECOS_ITENS " & _
                                  "WHERE CD_TABELA_PRECO = " & Cod_Tabela_Preco & " " & _
                                  "AND CD_MATERIAL = " & txt_Produto.Text & " " & _
                                  "AND CD_FORMA_PAGAMENTO IS NULL AND CD_CARTEIRA IS NULL " & _
                                  SQL_Moeda
                            Procedures.Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, Name, 0, rs, SQL)
                            SQL = String.Empty

                            If .RecordCount > 0 Then
                                If CDbl(.Fields("VL_UNITARIO").Value) > 0 Then
                                    lbl_Tabela_Preco.Text = Cod_Tabela_Preco
                                    Cod_Tabela_Preco_Validar = Cod_Tabela_Preco
                                    txt_VlUnitario.Text = .Fields("VL_UNITARIO").Value
                                    txt_PrDesconto_Produto.Text = .Fields("PR_DESCONTO").Value

                                    If IsNumeric(.Fields("CD_MOEDA").Value) Then
                                        Get_Cotacao_Moeda_Tabela_Preco(.Fields("CD_MOEDA").Value, txt_DtEmissao.Text, txt_VlUnitario.Text)
                                    End If

                                    If CDbl(.Fields("PR_COMISSAO").Value) > 0 Then
                                        txt_PrComissao.Text = .Fields("PR_COMISSAO").Value
                                    End If

                                    If CDbl(txt_PrDesconto_Produto.Text) > 0 Then
                                        txt_VlDesconto_Produto.Text = (CDbl(txt_VlUnitario.Text) * CDbl(txt_NrQuantidade.Text)) * (CDbl(txt_PrDesconto_Produto.Text) / 100)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                ' Skipped when an exception is thrown; the Catch closes the recordset instead.
                .Close()
                rs = Nothing
            End With
            ' Reached only without an error. After an exception, the Catch closes rs and
            ' Trata_Erros marks the status text as failed.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' rs may still be open on whichever query failed, so it is closed here.
            Fechar_Recordset(rs)
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Normalizes a typed code into an integer literal for SQL, e.g. " 042" gives "42" and "-7"
    ''' gives "-7". AllowLeadingSign does not allow surrounding spaces, hence the Trim. Empty text,
    ''' decimals, letters or values outside the Long range raise an exception.
    ''' </summary>
    Private Shared Function Codigo_Sql(ByVal valor As String) As String
        Return Long.Parse(valor.Trim(), System.Globalization.NumberStyles.AllowLeadingSign, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Enables or disables the ICMS rate field from the CME's contributor flag. The client counts
    ''' as a non-contributor only when its NR_IE is exactly "ISENTO".
    ''' </summary>
    Private Sub Bloqueia_Aliquota_ICMS()
        Try
            If Not IsNumeric(txt_CME.Text) Then Exit Sub

            Dim IE_Entidade As Long = 0
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Inscrição Estadual da Entidade."
            Application.DoEvents()
            ' Any other NR_IE value, blank included, marks the client as a contributor
            ' (IE_Entidade = 1).
            If Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, Name, "NR_IE", "TBL_ENTIDADES", "CD_ENTIDADE = " & Codigo_Sql(txt_Cliente.Text), "", "") = "ISENTO" Then
                IE_Entidade = 0
            Else
                IE_Entidade = 1
            End If
            Dim X_ICM_Contribuinte As Boolean = False

            If IE_Entidade = 1 Then
                ' The lookup result is implicitly converted to Boolean; a value that cannot be
                ' converted raises and goes to the Catch.
                X_ICM_Contribuinte = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, Name, "X_ICMS_CONTRIBUINTE", "TBL_CME", "CD_CME = " & txt_CME.Text, "", "")
            Else
                X_ICM_Contribuinte = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, Name, "X_ICMS_NAO_CONTRIBUINTE", "TBL_CME", "CD_CME = " & txt_CME.Text, "", "")
            End If

            If X_ICM_Contribuinte = False Then

                txt_Aliquota_ICMS.Enabled = False
                lab_Aliquota_ICMS.Enabled = False
            Else
                txt_Aliquota_ICMS.Enabled = True
                lab_Aliquota_ICMS.Enabled = True
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Works out the ICMS rate for the typed product. The CME flag can zero and lock the field;
    ''' otherwise the rate comes from the material, or from the order's branch/client UF views when
    ''' that is not positive. User permissions then decide which fields stay editable, and a same-UF
    ''' detail rate can override the result.
    ''' </summary>
    Private Sub Get_Aliquota_ICMS()
        Try
            If Not IsNumeric(txt_Produto.Text) Then Exit Sub
            Dim IE_Entidade As Long = 0

            Dim UF_Cliente As String = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, Name, "DS_UF", "SEL_CLIENTES", "CD_ENTIDADE = " & Codigo_Sql(txt_Cliente.Text), "", "")
            ' The branch UF is read from the main form's status bar, not from the database.
            Dim UF_Filial As String = frm_Principal.st_UF.Text
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Inscrição Estadual da Entidade."
            Application.DoEvents()
            If Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, Name, "NR_IE", "TBL_ENTIDADES", "CD_ENTIDADE = " & Codigo_Sql(txt_Cliente.Text), "", "") = "ISENTO" Then
                IE_Entidade = 0
            Else
                IE_Entidade = 1
            End If

            ' Without a numeric CME the contributor check is skipped and the rate field is treated
            ' as editable.
            If IsNumeric(txt_CME.Text) Then
                Dim X_ICM_Contribuinte As Boolean = False
                If IE_Entidade = 1 Then
                    X_ICM_Contribuinte = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, Name, "X_ICMS_CONTRIBUINTE", "TBL_CME", "CD_CME = " & txt_CME.Text, "", "")
                Else
                    X_ICM_Contribuinte = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, Name, "X_ICMS_NAO_CONTRIBUINTE", "TBL_CME", "CD_CME = " & txt_CME.Text, "", "")
                End If

                If X_ICM_Contribuinte = False Then

                    txt_Aliquota_ICMS.Enabled = False
                    lab_Aliquota_ICMS.Enabled = False
                    ' Zero rate, then an early exit: the permission settings, the same-UF override
                    ' and the "Pronto." status below do not run on this path.
                    txt_Aliquota_ICMS.Text = 0
                    Call Formata_Campos()
                    Exit Sub
                End If
            End If

            txt_Aliquota_ICMS.Enabled = True
            lab_Aliquota_ICMS.Enabled = True

            ' When this returns True, the material's own in-state rate is tried first; otherwise
            ' the rate already in the field is kept if positive.
            If Verifica_UF_Filial_Entidade(ed_Filial.Text, txt_Cliente.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Material."
                Application.DoEvents()
                txt_Aliquota_ICMS.Text = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, Name, "AL_ICMS_DENTRO_UF", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")

                If txt_Aliquota_ICMS.Text <= 0 Then
                    If Verifica_UF_Filial_Entidade(ed_Filial.Text, txt_Cliente.Text) = True Then
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Filial."
                        Application.DoEvents()
                        ' The UF views are keyed by the order code in lbl_Cod, so these lookups
                        ' depend on the order already having a code.
                        txt_Aliquota_ICMS.Text = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_PEDIDOS", "CD_PEDIDO = " & lbl_Cod.Text, "", "")
                    Else
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Fora UF Filial."
                        Application.DoEvents()
                        If IE_Entidade = 1 Then
                            ' Contributors get the out-of-state rate, non-contributors the
                            ' in-state rate of the client's UF.
                            txt_Aliquota_ICMS.Text = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_CLIENTE_PEDIDOS", "CD_PEDIDO = " & lbl_Cod.Text, "", "")
                        Else
                            txt_Aliquota_ICMS.Text = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_PEDIDOS", "CD_PEDIDO = " & lbl_Cod.Text, "", "")
                        End If
                    End If
                End If
            Else
                ' Only a non-positive rate already in the field triggers the fallback lookups in
                ' this branch.
                If txt_Aliquota_ICMS.Text <= 0 Then
                    If Verifica_UF_Filial_Entidade(ed_Filial.Text, txt_Cliente.Text) = True Then
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Filial."
                        Application.DoEvents()
                        txt_Aliquota_ICMS.Text = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_PEDIDOS", "CD_PEDIDO = " & lbl_Cod.Text, "", "")
                    Else
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Fora UF Filial."
                        Application.DoEvents()
                        If IE_Entidade = 1 Then
                            txt_Aliquota_ICMS.Text = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_CLIENTE_PEDIDOS", "CD_PEDIDO = " & lbl_Cod.Text, "", "")
                        Else
                            txt_Aliquota_ICMS.Text = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_PEDIDOS", "CD_PEDIDO = " & lbl_Cod.Text, "", "")
                        End If
                    End If
                End If
            End If

            Formata_Campos()

            ' With a logged-in user, the X_Altera_ICMS permission overrides the enabling done
            ' above, and X_Altera_CME controls the three CME controls.
            If Codigo_Usuario <> 0 Then
                If X_Altera_CME = True Then
                    lkb_CME.Enabled = True
                Else
                    lkb_CME.Enabled = False
                End If

                If X_Altera_CME = True Then
                    txt_CME.Enabled = True
                Else
                    txt_CME.Enabled = False
                End If

                If X_Altera_CME = True Then
                    btn_CME.Enabled = True
                Else
                    btn_CME.Enabled = False
                End If

                If X_Altera_ICMS = True Then
                    txt_Aliquota_ICMS.Enabled = True
                Else
                    txt_Aliquota_ICMS.Enabled = False
                End If

                If X_Altera_ICMS = True Then
                    lab_Aliquota_ICMS.Enabled = True
                Else
                    lab_Aliquota_ICMS.Enabled = False
                End If
            End If

            ' For a client in the branch's UF, a numeric detail rate for the product replaces
            ' whatever was found above. It is written after Formata_Campos has already run.
            If UF_Cliente = UF_Filial Then

                Dim Aliquota_Material_Filial = Get_ICMS_Detalhamento_Empresa_Filial(txt_Produto.Text)

                If IsNumeric(Aliquota_Material_Filial) Then

                    txt_Aliquota_ICMS.Text = Aliquota_Material_Filial

                End If

            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the order configuration to the form, then fills and validates the seller. A
    ''' configured internal seller takes precedence; otherwise the user's own seller code is used
    ''' only when the seller field is not already numeric.
    ''' </summary>
    Private Sub Get_Configuracoes_Pedidos_Local()

        Try

            ' Receives the form itself so the shared routine can work on its controls.
            Funcoes.ValidarConfiguracoesPedidos(Me)

            ' A fresh CancelEventArgs lets the Validating handler be called directly; its Cancel
            ' result is not checked afterwards.
            Dim e As New CancelEventArgs

            If (Variaveis.CodigoVendedorInternoConfigUsuario > 0) Then

                ' Records this form's name in Variaveis.frm_Chamou before the shared routine that
                ' fetches the user's internal seller is called.
                Variaveis.frm_Chamou = Me.Name

                Funcoes.ObterVendedorInternoConfiguracaoDoUsuario()

                ' Runs the seller validation just as leaving the field would.
                txt_Vendedor_Validating(Me, e)


            Else


                ' A seller already typed as a number is left unchanged.
                If Not IsNumeric(txt_Vendedor.Text) Then
                    If Variaveis.Codigo_Usuario_Vendedor > 0 Then
                        txt_Vendedor.Text = Variaveis.Codigo_Usuario_Vendedor
                        Variaveis.txt_DescCampo = ""
                        frm_Principal.st_Status.Text = "Aguarde... Buscando Vendedor."

                        txt_Vendedor_Validating(Me, e)
                    Else
                        ' With no seller linked to the user, both the code and its description are
                        ' cleared.
                        txt_Vendedor.Text = ""
                        lbl_Vendedor.Text = ""
                    End If
                End If


            End If


            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub


End Class
