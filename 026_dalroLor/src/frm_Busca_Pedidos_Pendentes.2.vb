' Holds the image setup and the main search of the pending-orders form. Carrega_Imagens puts
' pictures from the main form's shared menu image list on the toolbar buttons. Pesquisar builds a
' WHERE clause for SEL_PEDIDOS from the user's allowed workflow statuses, the company or branch,
' seller limits and the filter boxes. It then runs the query and binds the result to the grid and
' the navigator through one BindingSource. After binding it calls Pesquisar_Itens (only if rows
' came back) and FormataCampos. Progress goes to the main form's status bar, with DoEvents so the
' text repaints during the blocking lookups.
Imports System.Text
Imports ADODB
Imports System.Reflection
Partial Public Class frm_Busca_Pedidos_Pendentes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each button takes a fixed index in frm_Principal.img_Menus. An index past the end of the
    ''' list throws, which goes to Trata_Erros. Buttons set before the failing line keep their image
    ''' and later ones get none.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Nav_Bar.ImageList = frm_Principal.img_Menus
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images.Item(78)
            btn_Faturar.Image = frm_Principal.img_Menus.Images.Item(11)
            btn_Atualiza_Status.Image = frm_Principal.img_Menus.Images.Item(25)
            btn_Refresh.Image = frm_Principal.img_Menus.Images.Item(83)
            btn_Gerar_Nota_Fiscal.Image = frm_Principal.img_Menus.Images.Item(21)
            btn_Voltar_Status.Image = frm_Principal.img_Menus.Images.Item(101)
            btnPermirDesconto.Image = frm_Principal.img_Menus.Images.Item(183)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' X_Sql collects the WHERE conditions. X_Sql_Item holds the item and entity conditions, which
    ''' only make sense when the discount joins are added.
    ''' </summary>
    Private Sub Pesquisar()
        Try
            Dim X_Sql As String = ""
            Dim X_Sql_Item As String = ""
            Dim X_Sql_Status As String = ""
            Dim X_Ds As New DataSet
            Dim X_Dt_Bind As New BindingSource
            Dim X_Status As String
            Dim X_Valor As Integer = 0

            If Variaveis.frm_Chamou = "" Then
                Variaveis.frm_Chamou = Variaveis.frm_Nome
            End If

            ' This always-true seed lets every later fragment start with " AND ". It is replaced
            ' when the user has a nonzero code.
            X_Sql = "(1 = 1)"

            'valida qual status o usuario pode pesquisar.
            If Variaveis.Codigo_Usuario <> 0 Then
                ' A client-side cursor makes ADO report the real RecordCount, which the branch
                ' below depends on.
                Dim XRs_Produto As New Recordset With {.ActiveConnection = CnBanco, .CursorLocation = CursorLocationEnum.adUseClient}
                X_Sql_Status = String.Format("SELECT CD_STATUS FROM DBO.TBL_USUARIOS_FLUXOGRAMA_FATURAMENTO WHERE (CD_CODUSUARIO = {0})", Variaveis.Codigo_Usuario)
                XRs_Produto.Open(X_Sql_Status, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                X_Sql_Status = String.Empty
                If XRs_Produto.RecordCount > 0 Then
                    ' The first status is taken here and the cursor moves on before the loop, so
                    ' each status appears exactly once in the OR chain. The inner parenthesis
                    ' closes the OR chain after the loop, and the outer one opened here is
                    ' closed after the final-step exclusion.
                    X_Sql = String.Format(" ((CD_STATUS = {0} ", XRs_Produto.Fields("CD_STATUS").Value)
                    XRs_Produto.MoveNext()
                    Do While Not XRs_Produto.EOF
                        X_Sql &= String.Format(" OR CD_STATUS = {0}", XRs_Produto.Fields("CD_STATUS").Value)
                        XRs_Produto.MoveNext()
                    Loop
                    X_Sql &= ")"
                    'Pega status final do fluxograma
                    frm_Principal.st_Status.Text = "Buscando Status Finalização Fluxograma do Pedido."
                    ' DoEvents lets the status bar message paint before the synchronous lookups
                    ' that follow.
                    Application.DoEvents()

                    ' The final-step item is whatever Busca_MaxItem returns for this company,
                    ' minus one. For example, a return of 6 makes the lookup below use CD_ITEM =
                    ' 5.
                    Dim X_Item_Final As String = CStr(Funcoes.Busca_MaxItem("CD_ITEM", "TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO", "CD_EMPRESA = " & Variaveis.Codigo_Empresa) - 1)

                    Dim X_Status_Fluxograma As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name,
                                                              Me.Name,
                                                              "CD_STATUS",
                                                              "TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO",
                                                              "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_ITEM  = " & X_Item_Final,
                                                              "",
                                                              "")

                    ' When the lookup returns nothing, no exclusion is added, but the closing
                    ' parenthesis below is still needed. A full result looks like " ((CD_STATUS =
                    ' 2  OR CD_STATUS = 5) AND CD_STATUS <> 9)".
                    If Not Trim(X_Status_Fluxograma) = "" Then
                        X_Sql &= String.Format(" AND CD_STATUS <> {0}", X_Status_Fluxograma)
                    End If
                    X_Sql &= ")"
                Else
                    ' A user code with no status rows replaces the seed, so any positive status is
                    ' allowed.
                    X_Sql = "(CD_STATUS > 0)"
                End If

                XRs_Produto.Close()
                XRs_Produto = Nothing

            End If
            'utiliza status global
            frm_Principal.st_Status.Text = "Buscando Status Finalização Global."
            Application.DoEvents()

            ' The global finalization status is applied only when the lookup yields a number. An
            ' empty or non-numeric result adds no exclusion.
            X_Status = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_STATUS", "TBL_STATUS_GLOBAL", "X_FINALIZACAO = 1", "", "")

            If IsNumeric(X_Status) Then
                If Not Trim(X_Sql) = "" Then
                    X_Sql &= String.Format(" AND SEL_PEDIDOS.CD_STATUS <> {0}", X_Status)
                Else
                    X_Sql = String.Format(" SEL_PEDIDOS. CD_STATUS <> {0}", X_Status)
                End If
            End If

            ' X_Filtrar_Filial narrows the results to the current branch as well. Otherwise only
            ' the company limits them.
            If X_Filtrar_Filial = True Then
                X_Sql &= " AND (SEL_PEDIDOS.CD_FILIAL = " & Variaveis.Codigo_Filial & ") AND (SEL_PEDIDOS.CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
            Else
                X_Sql &= " AND (SEL_PEDIDOS.CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
            End If

            'verifica se deve exibir somente vendedores das entidades.
            If Variaveis.Codigo_Usuario_Vendedor > 0 Then
                ' The seller fragment is written with entity column names, so they are renamed to
                ' match SEL_PEDIDOS. It is appended with no " AND " of its own, so its text must
                ' bring its own connector.
                X_Sql &= Replace(Replace(Verifica_Vendedores_Entidade, "CD_ENTIDADE", "CD_CLIENTE"), "CD_VENDEDOR", "SEL_PEDIDOS.CD_VENDEDOR ")
            End If

            ' Hiding other sellers' orders needs both the flag and a seller code above zero.
            If Variaveis.X_Bloquear_Visualizar_Pedidos_Outros_Vendedores = True And Variaveis.Codigo_Usuario_Vendedor > 0 Then
                X_Sql &= " AND (SEL_PEDIDOS.CD_VENDEDOR = " & Variaveis.Codigo_Usuario_Vendedor & ")"
            End If

            ' Style 103 makes SQL Server read the text as day/month/year. Single quotes are
            ' doubled so the text stays inside the literal.
            If txt_DataEmissaoDe.Text <> "" Then
                X_Sql &= String.Format(" AND SEL_PEDIDOS.DT_EMISSAO >= CONVERT(DATETIME, '{0}', 103) ", txt_DataEmissaoDe.Text.Replace("'", "''"))
            End If

            If txt_DataEmissaoAte.Text <> "" Then
                X_Sql &= String.Format(" AND SEL_PEDIDOS.DT_EMISSAO <= CONVERT(DATETIME, '{0}', 103) ", txt_DataEmissaoAte.Text.Replace("'", "''"))
            End If

            If txt_DataEntregaDe.Text <> "" Then
                X_Sql &= String.Format(" AND SEL_PEDIDOS.DT_ENTREGA >= CONVERT(DATETIME, '{0}', 103) ", txt_DataEntregaDe.Text.Replace("'", "''"))
            End If

            If txt_DataEntregaAte.Text <> "" Then
                X_Sql &= String.Format(" AND SEL_PEDIDOS.DT_ENTREGA <= CONVERT(DATETIME, '{0}', 103) ", txt_DataEntregaAte.Text.Replace("'", "''"))
            End If

            ' These filters apply only when the box holds a number. The value is quoted, and SQL
            ' Server converts it when it compares it with the column.
            If IsNumeric(txt_Entidade.Text) Then
                X_Sql &= String.Format(" AND SEL_PEDIDOS.CD_CLIENTE = '{0}' ", txt_Entidade.Text)
            End If

            If IsNumeric(txt_Vendedor.Text) Then
                X_Sql &= String.Format(" AND SEL_PEDIDOS.CD_VENDEDOR = '{0}' ", txt_Vendedor.Text)
            End If
            If IsNumeric(txt_Status.Text) Then
                X_Sql &= String.Format(" AND SEL_PEDIDOS.CD_STATUS = '{0}' ", txt_Status.Text)
            End If
            If IsNumeric(txtObra.Text) Then
                X_Sql &= String.Format(" AND SEL_PEDIDOS.CD_OBRA = '{0}' ", txtObra.Text)
            End If

            ' The range applies only when both bounds are numeric and parse, so a single bound
            ' adds nothing. The text is turned into SQL decimal form: "1.234,56" has its dots
            ' removed and its comma changed to a point, giving "1234.56". The expression is the
            ' same as the VL_TOTAL column computed in the select list.
            If IsNumeric(txt_ValorDe.Text) Then
                If Double.TryParse(txt_ValorDe.Text, X_Valor) Then
                    If IsNumeric(txt_ValorAte.Text) Then
                        If Double.TryParse(txt_ValorAte.Text, X_Valor) Then
                            X_Sql &= String.Format(" AND (SEL_PEDIDOS.VL_TOTAL + SEL_PEDIDOS.VL_ICMS_SUBST + SEL_PEDIDOS.VL_IPI + SEL_PEDIDOS.VL_OUTRAS + SEL_PEDIDOS.VL_FRETE - SEL_PEDIDOS.VL_DESCONTO_ITENS - SEL_PEDIDOS.VL_DESCONTO) BETWEEN {0} AND {1}", txt_ValorDe.Text.Replace(".", "").Replace(",", "."), txt_ValorAte.Text.Replace(".", "").Replace(",", "."))
                        End If
                    End If
                End If
            End If

            ' Pending discount means the order has no authorizing user. The conditions on items
            ' and entity limits go into X_Sql_Item because those tables are joined only in this
            ' mode.
            If ckPendentesDesconto.Checked = True Then
                X_Sql &= " AND SEL_PEDIDOS.CD_USUARIO_AUTORIZOU_DESCONTO IS NULL "
                X_Sql_Item &= " AND (SEL_PEDIDOS_ITENS.CD_USUARIO_AUTORIZOU_DESCONTO IS NULL OR SEL_PEDIDOS.CD_USUARIO_AUTORIZOU_DESCONTO IS NULL ) "
                X_Sql_Item &= " AND (SEL_PEDIDOS_ITENS.PR_DESCONTO > TBL_ENTIDADES.PR_MAXIMO_DESCONTO_AVISTA OR SEL_PEDIDOS_ITENS.PR_DESCONTO > TBL_ENTIDADES.PR_MAXIMO_DESCONTO_APRAZO "
                X_Sql_Item &= " OR SEL_PEDIDOS.PR_DESCONTO > TBL_ENTIDADES.PR_MAXIMO_DESCONTO_AVISTA  OR SEL_PEDIDOS.PR_DESCONTO > TBL_ENTIDADES.PR_MAXIMO_DESCONTO_APRAZO)"
            End If

            If Trim(X_Sql) = "" Then
                X_Sql = "CD_PEDIDO > 0"
            End If


            Dim X_Sql_Bd As New StringBuilder

            X_Sql_Bd.AppendLine("SELECT SEL_PEDIDOS.CD_PEDIDO, SEL_PEDIDOS.CD_FILIAL, SEL_PEDIDOS.CD_STATUS, SEL_PEDIDOS.DS_STATUS, SEL_PEDIDOS.DT_EMISSAO, SEL_PEDIDOS.VL_TOTAL_PEDIDO,")
            X_Sql_Bd.AppendLine("       SEL_PEDIDOS.DT_ENTREGA, SEL_PEDIDOS.VL_TOTAL As VL_TOTAL_OLD, SEL_PEDIDOS.CD_FORMA_PAGAMENTO,")
            X_Sql_Bd.AppendLine("	   SEL_PEDIDOS.DS_USUARIO_AUTORIZOU_CREDITO, SEL_PEDIDOS.NR_ORDEM_COMPRA, SEL_PEDIDOS.DS_OBS,")
            X_Sql_Bd.AppendLine("	   SEL_PEDIDOS.DS_OBS_INTERNA, SEL_PEDIDOS.DS_CIDADE_ENTIDADE, SEL_PEDIDOS.DS_UF_ENTIDADE,")
            X_Sql_Bd.AppendLine("	   SEL_PEDIDOS.CD_TRANSPORTADOR, SEL_PEDIDOS.DS_TRANSPORTADOR, SEL_PEDIDOS.DS_CLASSIFICACAO,")
            X_Sql_Bd.AppendLine("	   SEL_PEDIDOS.CD_CLIENTE, SEL_PEDIDOS.DS_CLIENTE, SEL_PEDIDOS.DS_VENDEDOR, SEL_PEDIDOS.DS_ORIGEM, SEL_PEDIDOS.CD_OBRA,")
            X_Sql_Bd.AppendLine("	   SEL_PEDIDOS.DS_FORMA_PAGAMENTO, SEL_PEDIDOS.DS_CARTEIRA, SEL_PEDIDOS.NR_DESTINO_GERAR_NF,")
            ' VL_TOTAL here is the net total: base plus tax substitution, IPI, other charges and
            ' freight, minus item and order discounts. The raw column is still returned as
            ' VL_TOTAL_OLD.
            X_Sql_Bd.AppendLine("	   (SEL_PEDIDOS.VL_TOTAL + SEL_PEDIDOS.VL_ICMS_SUBST + SEL_PEDIDOS.VL_IPI + SEL_PEDIDOS.VL_OUTRAS + SEL_PEDIDOS.VL_FRETE - SEL_PEDIDOS.VL_DESCONTO_ITENS - SEL_PEDIDOS.VL_DESCONTO) As  VL_TOTAL, SEL_PEDIDOS.CD_VENDEDOR")
            X_Sql_Bd.AppendLine("FROM SEL_PEDIDOS")
            If ckPendentesDesconto.Checked = True Then
                ' The item join repeats each order once per item. The GROUP BY below folds them
                ' back into one row per order. It lists every selected column and each part of the
                ' computed total, so the list must change whenever the select list changes.
                X_Sql_Bd.AppendLine("LEFT JOIN SEL_PEDIDOS_ITENS ON SEL_PEDIDOS_ITENS.CD_PEDIDO = SEL_PEDIDOS.CD_PEDIDO")
                X_Sql_Bd.AppendLine("LEFT JOIN TBL_ENTIDADES ON SEL_PEDIDOS_ITENS.CD_VENDEDOR = TBL_ENTIDADES.CD_ENTIDADE")
            End If
            X_Sql_Bd.AppendLine(String.Format("WHERE {0} ", X_Sql))
            If ckPendentesDesconto.Checked = True Then
                ' The item conditions go right after the WHERE line. X_Sql_Item begins with " AND
                ' ", so it extends the same clause.
                X_Sql_Bd.AppendLine(X_Sql_Item)
                X_Sql_Bd.AppendLine("GROUP BY SEL_PEDIDOS.CD_PEDIDO, SEL_PEDIDOS.CD_FILIAL, SEL_PEDIDOS.CD_STATUS, SEL_PEDIDOS.DS_STATUS, SEL_PEDIDOS.DT_EMISSAO, SEL_PEDIDOS.VL_TOTAL_PEDIDO,")
                X_Sql_Bd.AppendLine("       SEL_PEDIDOS.DT_ENTREGA, SEL_PEDIDOS.VL_TOTAL , SEL_PEDIDOS.CD_FORMA_PAGAMENTO,")
                X_Sql_Bd.AppendLine("	   SEL_PEDIDOS.DS_USUARIO_AUTORIZOU_CREDITO, SEL_PEDIDOS.NR_ORDEM_COMPRA, SEL_PEDIDOS.DS_OBS,")
                X_Sql_Bd.AppendLine("	   SEL_PEDIDOS.DS_OBS_INTERNA, SEL_PEDIDOS.DS_CIDADE_ENTIDADE, SEL_PEDIDOS.DS_UF_ENTIDADE,")
                X_Sql_Bd.AppendLine("	   SEL_PEDIDOS.CD_TRANSPORTADOR, SEL_PEDIDOS.DS_TRANSPORTADOR, SEL_PEDIDOS.DS_CLASSIFICACAO,")
                X_Sql_Bd.AppendLine("	   SEL_PEDIDOS.CD_CLIENTE, SEL_PEDIDOS.DS_CLIENTE, SEL_PEDIDOS.DS_VENDEDOR, SEL_PEDIDOS.DS_ORIGEM, SEL_PEDIDOS.CD_OBRA,")
                X_Sql_Bd.AppendLine("	   SEL_PEDIDOS.DS_FORMA_PAGAMENTO, SEL_PEDIDOS.DS_CARTEIRA, SEL_PEDIDOS.NR_DESTINO_GERAR_NF,")
                X_Sql_Bd.AppendLine("	   SEL_PEDIDOS.VL_TOTAL, SEL_PEDIDOS.VL_ICMS_SUBST, SEL_PEDIDOS.VL_IPI, SEL_PEDIDOS.VL_OUTRAS, SEL_PEDIDOS.VL_FRETE, SEL_PEDIDOS.VL_DESCONTO_ITENS, SEL_PEDIDOS.VL_DESCONTO,SEL_PEDIDOS.CD_VENDEDOR ")
            End If
            ' Results are sorted by order number, highest first.
            X_Sql_Bd.AppendLine("ORDER BY CD_PEDIDO DESC")

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            ' X_Pesquisou stays False while data is fetched and bound. It turns True only when the
            ' whole search succeeds, and an exception leaves it False.
            X_Pesquisou = False

            ' Set_Data_Pesquisa fills X_Ds under the name SEL_PEDIDOS, and the next lines read the
            ' table by that same name.
            Set_Data_Pesquisa(X_Sql_Bd.ToString, X_Ds, "SEL_PEDIDOS", 0)

            X_Dt_Bind.DataSource = X_Ds
            X_Dt_Bind.DataMember = X_Ds.Tables("SEL_PEDIDOS").TableName

            ' The navigator and the grid share one BindingSource, so moving in either one moves
            ' the current row in both.
            Nav_Bar.BindingSource = X_Dt_Bind
            dgv_Pesquisa.DataSource = X_Dt_Bind


            ' Pesquisar_Itens runs only when the grid has rows, after focus is on the grid.
            If dgv_Pesquisa.RowCount > 0 Then
                dgv_Pesquisa.Focus()
                Call Pesquisar_Itens()
            End If

            X_Pesquisou = True
            X_Sql = String.Empty
            X_Sql_Status = String.Empty
            Call FormataCampos()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The error text includes the method name before it goes to Trata_Erros with this
            ' form's name.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza Do Evento:  " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub


End Class
