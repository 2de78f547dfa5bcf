' Searches quotes in the DBO.SEL_ORCAMENTOS view and shows them with their detail rows and the
' customers' credit limits. Pesquisar builds a WHERE clause in one of two modes and loads up to
' 1000 rows through Set_Data_Pesquisa into dgv_Pesquisa. It then loads the current quote's items
' or services, depending on the selected tab, and finally calls Exibir_Limite_Credito with the
' same filter. Exibir_Limite_Credito fills the VL_LIMITE_CREDITO column through the shared
' Lista_Limite_Credito_Entidade list. Progress is reported in frm_Principal's status bar, and the
' X_Pesquisou flag marks when a search has finished loading.
Imports System.Text
Imports ADODB

Partial Public Class frm_Busca_Orcamentos_Pendentes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes the toolbar icons from the main form's shared image list by fixed position. An index
    ''' outside the list throws, which sends control to the Catch and leaves the remaining buttons
    ''' without images.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Nav_Bar.ImageList = frm_Principal.img_Menus
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images.Item(78)
            btn_Faturar.Image = frm_Principal.img_Menus.Images.Item(11)
            btn_Atualiza_Status.Image = frm_Principal.img_Menus.Images.Item(25)
            btn_Refresh.Image = frm_Principal.img_Menus.Images.Item(83)
            btn_Gerar_Nota_Fiscal.Image = frm_Principal.img_Menus.Images.Item(21)
            btn_Voltar_Status.Image = frm_Principal.img_Menus.Images.Item(101)
            btn_Autorizar_Orcamento.Image = frm_Principal.img_Menus.Images.Item(79)
            btn_Verificar_Desconto.Image = frm_Principal.img_Menus.Images.Item(134)
            btn_Filtro_Orcamento_Pendente.Image = frm_Principal.img_Menus.Images.Item(144)
            btnPermirDesconto.Image = frm_Principal.img_Menus.Images.Item(183)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the credit-limit column for the rows already bound in dgv_Pesquisa, so it must run
    ''' after the main grid is loaded. Filtro is placed raw after WHERE in a query on
    ''' DBO.SEL_ORCAMENTOS alone, so it may reference only that view's columns.
    ''' </summary>
    Private Sub Exibir_Limite_Credito(Filtro As String)
        Try
            ' Returns early on a blank filter or a hidden column, so the per-customer balance
            ' lookups run only when their result will be shown.
            If Trim(Filtro) = "" Then Exit Sub
            If Not dgv_Pesquisa.Columns.Item("VL_LIMITE_CREDITO").Visible Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Verificando Limite Crédito"
            ' DoEvents lets the status text repaint before the blocking database calls.
            Application.DoEvents()

            Call Loading_Inicia(False)
            ' The list is rebuilt on every call, so balances from an earlier search can't be
            ' matched to the current rows.
            Lista_Limite_Credito_Entidade = New List(Of Limite_Credito)

            Dim Rst As New ADODB.Recordset
            Dim comando_sql As String = ""
            With Rst
                .ActiveConnection = CnBanco
                ' ADO's client-side cursor (3), which gives a usable RecordCount for the check
                ' below.
                .CursorLocation = 3

                ' GROUP BY returns each customer once, so Get_Saldo_Limite_Credito runs once per
                ' distinct CD_ENTIDADE rather than once per quote.
                comando_sql = "SELECT CD_ENTIDADE FROM DBO.SEL_ORCAMENTOS WHERE " & Filtro & " GROUP BY CD_ENTIDADE"
                .Open((comando_sql), , 2, 2)
                comando_sql = String.Empty

                If .RecordCount > 0 Then
                    Dim Saldo As String = ""
                    Dim Dt_Set_Limite_Credito As New DataSet
                    While Not .EOF

                        Call Get_Saldo_Limite_Credito(CStr(.Fields("CD_ENTIDADE").Value), Saldo)

                        ' Saldo must hold a numeric string after the lookup, because CDec converts
                        ' it here and a non-numeric value throws into the Catch.
                        Lista_Limite_Credito_Entidade.Add(New Limite_Credito(CInt(.Fields("CD_ENTIDADE").Value), CDec(Saldo)))

                        ' Cleared so that the next customer's lookup starts from an empty string.
                        Saldo = ""

                        .MoveNext()
                    End While
                End If
                .Close()
                Rst = Nothing
            End With

            If Lista_Limite_Credito_Entidade.Count > 0 Then
                ' Matches each grid row to the list by CD_ENTIDADE. For example, three rows for
                ' customer 10 all get customer 10's balance. Rows with no match keep the 0 that
                ' the main query selects as VL_LIMITE_CREDITO.
                For I As Integer = 0 To (dgv_Pesquisa.RowCount - 1) Step 1

                    Dim Lista_Credito = From x In Lista_Limite_Credito_Entidade
                                        Where x.CD_ENTIDADE = CInt(dgv_Pesquisa.Rows.Item(I).Cells("CD_ENTIDADE").Value)
                                        Select (x)
                    If Lista_Credito.Count > 0 Then
                        dgv_Pesquisa.Rows.Item(I).Cells("VL_LIMITE_CREDITO").Value = Lista_Credito(0).VL_LIMITE
                    End If
                    Lista_Credito = Nothing
                Next
            End If

            Call Loading_Fim(False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when every ';'-separated part, once trimmed, parses as a Long. For
    ''' example, "3; 7" gives True, while "3;;7", "3;" and "3;x" give False because of an empty or
    ''' non-numeric part. Callers rely on this so that only numeric codes are spliced into the OR
    ''' lists in Pesquisar.
    ''' </summary>
    Private Function Codigos_Validos(Texto As String) As Boolean
        Dim Codigo As Long
        For Each Parte As String In Texto.Split(";"c)
            If Not Long.TryParse(Trim(Parte), Codigo) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Runs the main search. It builds Filtro_Situacao, adds the seller and pending-discount
    ''' conditions, runs the query, binds the grid and navigator, and then loads the detail and
    ''' credit-limit data. If another MDI child is active when it finishes, it alerts the user.
    ''' </summary>
    Private Sub Pesquisar()
        Try
            If frm_Chamou = "" Then frm_Chamou = frm_Nome
            Dim Filtro_Situacao As String = ""
            Dim Filtro_Situacao_Desconto As String = ""
            Dim comando_sql As New StringBuilder
            Dim Dt_Set As New DataSet
            Dim Bs_Display As New BindingSource

            ' Unchecked means automatic mode, where the filter comes from the situations assigned
            ' to the logged-in user. Checked means manual mode, where the filter comes from the
            ' date, value and code text boxes.
            If btn_Filtro_Orcamento_Pendente.CheckState = CheckState.Unchecked Then
                Dim SQL As String
                Dim Rst As New ADODB.Recordset
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3
                    comando_sql.AppendLine("SELECT CD_STATUS FROM DBO.TBL_USUARIOS_STATUS_SITUACOES WHERE (CD_CODUSUARIO = " & Codigo_Usuario & ")")
                    .Open(comando_sql, , 2, 2)
                    comando_sql.Clear()

                    If .RecordCount > 0 Then
                        ' Builds an OR group from the user's situation codes. For codes 3 and 5 it
                        ' gives "(…CD_STATUS_SITUACAO = 3 OR …CD_STATUS_SITUACAO = 5". The first
                        ' code is appended before the loop, so OR appears only between terms.
                        Filtro_Situacao = "("
                        Filtro_Situacao = Filtro_Situacao & "DBO.SEL_ORCAMENTOS.CD_STATUS_SITUACAO = " & .Fields("CD_STATUS").Value
                        .MoveNext()
                        While Not .EOF
                            Filtro_Situacao = Filtro_Situacao & " OR DBO.SEL_ORCAMENTOS.CD_STATUS_SITUACAO = " & .Fields("CD_STATUS").Value
                            .MoveNext()
                        End While

                        frm_Principal.st_Status.Text = "Buscando Situação Finalização Fluxograma do Orçamento."
                        Application.DoEvents()
                        ' Uses the value from Busca_MaxItem minus one. If it returns 6, the
                        ' CD_STATUS stored at item 5 of this company's flow table is excluded
                        ' below.
                        Dim Cd_Item_Situacao As String = CStr(Busca_MaxItem("CD_ITEM", "TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa) - 1)

                        Dim Cd_Status_Fluxogama As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_STATUS", "TBL_EMPRESAS_FLUXOGRAMA_SITUACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_ITEM  = " & Cd_Item_Situacao, "", "")

                        ' Closes the OR group and adds the exclusion as a separate AND group.
                        Filtro_Situacao = Filtro_Situacao & ") AND (DBO.SEL_ORCAMENTOS.CD_STATUS_SITUACAO <> " & Cd_Status_Fluxogama
                        Filtro_Situacao = Filtro_Situacao & ")"
                    Else
                        ' A user with no assigned situations sees any quote with a positive
                        ' situation code. Rows whose situation is NULL don't pass this comparison
                        ' in SQL.
                        Filtro_Situacao = "(DBO.SEL_ORCAMENTOS.CD_STATUS_SITUACAO > 0)"
                    End If
                    .Close()
                    Rst = Nothing

                    frm_Principal.st_Status.Text = "Buscando Situação de Finalização."
                    Application.DoEvents()
                    SQL = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_STATUS", "TBL_STATUS_ORDEM_SERVICO", "X_FINALIZACAO = 1", "", "")

                    ' The X_FINALIZACAO status is excluded only when the lookup returns a number.
                    ' Otherwise the condition is left out.
                    If IsNumeric(SQL) Then
                        If Trim(Filtro_Situacao) <> "" Then
                            Filtro_Situacao = Filtro_Situacao & " AND DBO.SEL_ORCAMENTOS.CD_STATUS <> " & SQL
                        Else
                            Filtro_Situacao = "DBO.SEL_ORCAMENTOS.CD_STATUS <> " & SQL
                        End If
                    End If

                    ' Always appended, so every automatic-mode result excludes status 4, and
                    ' excludes status 2 unless the situation code is NULL.
                    Filtro_Situacao = Filtro_Situacao & " AND (DBO.SEL_ORCAMENTOS.CD_STATUS <> 4) AND (DBO.SEL_ORCAMENTOS.CD_STATUS <> 2 OR DBO.SEL_ORCAMENTOS.CD_STATUS_SITUACAO IS NULL)"

                    ' Restricts the results to the current branch and company, with a positive
                    ' total.
                    If X_Filtrar_Filial Then
                        Filtro_Situacao = Filtro_Situacao & " AND (DBO.SEL_ORCAMENTOS.CD_FILIAL = " & Codigo_Filial & ") AND (DBO.SEL_ORCAMENTOS.CD_EMPRESA = " & Codigo_Empresa & ") AND (DBO.SEL_ORCAMENTOS.VL_TOTAL > 0)"
                    End If

                    ' Keeps only quotes that no user has authorized yet.
                    If X_Somente_Nao_Autorizados Then
                        Filtro_Situacao = Filtro_Situacao & " AND (DBO.SEL_ORCAMENTOS.CD_USUARIO_AUTORIZOU IS NULL)"
                    End If

                End With
            Else
                Call Formata_Campos()

                ' A seed condition that is always present, so each optional piece below can start
                ' with " AND ".
                Filtro_Situacao = "DBO.SEL_ORCAMENTOS.CD_ORCAMENTO > 0"

                ' The date range applies only when both boxes parse as dates. Formatting to
                ' yyyy-MM-dd and converting with style 102 keeps the SQL literal independent of
                ' the workstation's date format.
                If IsDate(txt_DtEmissao_Inicial.Text) And IsDate(txt_DtEmissao_Final.Text) Then
                    Filtro_Situacao = Filtro_Situacao & " AND (DBO.SEL_ORCAMENTOS.DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao_Inicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao_Final.Text), "yyyy-MM-dd") & "', 102))"

                End If

                ' Applies only when both bounds are above zero. Decimal commas become dots for
                ' SQL, so a value shown as 1500,5 is sent as 1500.5.
                If CDbl(txt_VlInicial.Text) > 0 And CDbl(txt_VlFinal.Text) > 0 Then
                    Filtro_Situacao = Filtro_Situacao & " AND (DBO.SEL_ORCAMENTOS.VL_TOTAL BETWEEN " & Replace(CStr(CDbl(txt_VlInicial.Text)), ",", ".") & " AND " & Replace(CStr(CDbl(txt_VlFinal.Text)), ",", ".") & ")"
                End If

                If Trim(txt_Status.Text) <> "" AndAlso Codigos_Validos(txt_Status.Text) Then
                    ' Turns "3;7" into "(…CD_STATUS = 3 OR …CD_STATUS = 7)". Codigos_Validos has
                    ' already confirmed that every part is numeric.
                    Filtro_Situacao = Filtro_Situacao & " AND (DBO.SEL_ORCAMENTOS.CD_STATUS = " & Replace(txt_Status.Text, ";", " OR DBO.SEL_ORCAMENTOS.CD_STATUS = ") & ")"
                End If

                If Trim(txt_Status_Situacao.Text) <> "" AndAlso Codigos_Validos(txt_Status_Situacao.Text) Then
                    Filtro_Situacao = Filtro_Situacao & " AND (DBO.SEL_ORCAMENTOS.CD_STATUS_SITUACAO = " & Replace(txt_Status_Situacao.Text, ";", " OR DBO.SEL_ORCAMENTOS.CD_STATUS_SITUACAO = ") & ")"
                End If

                If X_Filtrar_Filial Then
                    Filtro_Situacao = Filtro_Situacao & " AND (DBO.SEL_ORCAMENTOS.CD_FILIAL = " & Codigo_Filial & ") AND (DBO.SEL_ORCAMENTOS.CD_EMPRESA = " & Codigo_Empresa & ") AND (DBO.SEL_ORCAMENTOS.VL_TOTAL > 0)"
                End If
            End If

            If Codigo_Usuario_Vendedor > 0 Then
                ' Adds the seller restriction, renaming its columns to this view's CD_CLIENTE and
                ' SEL_ORCAMENTOS.CD_VENDEDOR. The text is appended with no separator, so it has to
                ' begin with its own connector.
                Filtro_Situacao = Filtro_Situacao & Replace(Replace(Verifica_Vendedores_Entidade(), "CD_ENTIDADE", "CD_CLIENTE"), "CD_VENDEDOR", "SEL_ORCAMENTOS.CD_VENDEDOR ")
            End If

            ' Makes sure the WHERE clause is never empty.
            If Trim(Filtro_Situacao) = "" Then
                Filtro_Situacao = " DBO.SEL_ORCAMENTOS.CD_ORCAMENTO > 0"
            End If

            ' In pending-discount mode the header condition goes into the main filter. The
            ' item-level conditions go into Filtro_Situacao_Desconto because they reference
            ' SEL_ORCAMENTOS_ITENS and TBL_ENTIDADES, which exist only in the joined main query
            ' and not in Exibir_Limite_Credito's query.
            If ckPendentesDesconto.Checked Then
                Filtro_Situacao = Filtro_Situacao & " AND SEL_ORCAMENTOS.CD_USUARIO_AUTORIZOU_DESCONTO IS NULL "

                Filtro_Situacao_Desconto = Filtro_Situacao_Desconto & " And (SEL_ORCAMENTOS_ITENS.CD_USUARIO_AUTORIZOU_DESCONTO Is NULL Or SEL_ORCAMENTOS.CD_USUARIO_AUTORIZOU_DESCONTO IS NULL )"

                ' A quote qualifies when the item discount or the header discount exceeds either
                ' the cash or the installment maximum of the seller entity joined below.
                Filtro_Situacao_Desconto = Filtro_Situacao_Desconto & " And (SEL_ORCAMENTOS_ITENS.PR_DESCONTO > TBL_ENTIDADES.PR_MAXIMO_DESCONTO_AVISTA Or SEL_ORCAMENTOS_ITENS.PR_DESCONTO > TBL_ENTIDADES.PR_MAXIMO_DESCONTO_APRAZO"
                Filtro_Situacao_Desconto = Filtro_Situacao_Desconto & " OR SEL_ORCAMENTOS.PR_DESCONTO > TBL_ENTIDADES.PR_MAXIMO_DESCONTO_AVISTA  Or SEL_ORCAMENTOS.PR_DESCONTO > TBL_ENTIDADES.PR_MAXIMO_DESCONTO_APRAZO )"
            End If

            ' TOP 1000 together with ORDER BY CD_ORCAMENTO DESC returns the newest 1000 matches.
            ' VL_LIMITE_CREDITO starts as 0 and is filled in later. VL_TOTAL_LIQUIDO adds total,
            ' IPI, ICMS substitution and other charges, so 1000 + 50 + 30 + 20 gives 1100, and a
            ' NULL in any term makes the sum NULL.
            comando_sql.AppendLine(" SELECT TOP 1000 DBO.SEL_ORCAMENTOS.CD_ORCAMENTO, DBO.SEL_ORCAMENTOS.CD_FILIAL, DBO.SEL_ORCAMENTOS.CD_STATUS, ")
            comando_sql.AppendLine(" DBO.SEL_ORCAMENTOS.DS_STATUS, DBO.SEL_ORCAMENTOS.CD_USUARIO, DBO.SEL_ORCAMENTOS.CD_USUARIO_AUTORIZOU, ")
            comando_sql.AppendLine(" DBO.SEL_ORCAMENTOS.CD_STATUS_SITUACAO, DBO.SEL_ORCAMENTOS.DS_STATUS_SITUACAO, DBO.SEL_ORCAMENTOS.CD_CARTEIRA, DBO.SEL_ORCAMENTOS.DS_CARTEIRA, ")
            comando_sql.AppendLine(" DBO.SEL_ORCAMENTOS.CD_FORMA_PAGAMENTO, DBO.SEL_ORCAMENTOS.DS_FORMA_PAGAMENTO, DBO.SEL_ORCAMENTOS.VL_DESCONTO_ITENS, ")
            comando_sql.AppendLine(" DBO.SEL_ORCAMENTOS.VL_DESCONTO, DBO.SEL_ORCAMENTOS.PR_DESCONTO, 0 As VL_LIMITE_CREDITO, DBO.SEL_ORCAMENTOS.VL_TOTAL, ")
            comando_sql.AppendLine(" DBO.SEL_ORCAMENTOS.CD_ENTIDADE, DBO.SEL_ORCAMENTOS.DS_ENTIDADE, DBO.SEL_ORCAMENTOS.DS_CLASSIFICACAO, DBO.SEL_ORCAMENTOS.DT_EMISSAO, ")
            comando_sql.AppendLine(" DBO.SEL_ORCAMENTOS.DS_CIDADE_ENTIDADE, DBO.SEL_ORCAMENTOS.DS_UF_ENTIDADE, DBO.SEL_ORCAMENTOS.CD_TRANSPORTADOR, ")
            comando_sql.AppendLine(" DBO.SEL_ORCAMENTOS.DS_TRANSPORTADOR, DBO.SEL_ORCAMENTOS.DS_VENDEDOR, ")
            comando_sql.AppendLine(" ( DBO.SEL_ORCAMENTOS.VL_TOTAL + DBO.SEL_ORCAMENTOS.Vl_IPI + DBO.SEL_ORCAMENTOS.VL_ICMS_SUBST + DBO.SEL_ORCAMENTOS.VL_OUTRAS) AS VL_TOTAL_LIQUIDO, SEL_ORCAMENTOS.CD_VENDEDOR ")
            comando_sql.AppendLine(" FROM DBO.SEL_ORCAMENTOS ")
            If ckPendentesDesconto.Checked Then
                ' Joined only in discount mode, so the normal search returns one row per quote
                ' without grouping.
                comando_sql.AppendLine(" LEFT JOIN SEL_ORCAMENTOS_ITENS ON SEL_ORCAMENTOS.CD_ORCAMENTO = SEL_ORCAMENTOS_ITENS.CD_ORCAMENTO ")
                comando_sql.AppendLine(" LEFT JOIN TBL_ENTIDADES ON SEL_ORCAMENTOS_ITENS.CD_VENDEDOR = TBL_ENTIDADES.CD_ENTIDADE")
            End If
            comando_sql.AppendLine(" WHERE " & Filtro_Situacao & "")

            If ckPendentesDesconto.Checked Then
                ' The discount conditions start with "And" and continue the WHERE clause from the
                ' previous line.
                comando_sql.AppendLine(Filtro_Situacao_Desconto)

                ' The item join produces one row per item, and this GROUP BY collapses them back
                ' to one row per quote. It must list every non-constant column used in the SELECT,
                ' including the parts of VL_TOTAL_LIQUIDO. Any column added to the SELECT has to
                ' be added here too.
                comando_sql.AppendLine(" GROUP BY ")
                comando_sql.AppendLine(" DBO.SEL_ORCAMENTOS.CD_ORCAMENTO, DBO.SEL_ORCAMENTOS.CD_FILIAL, DBO.SEL_ORCAMENTOS.CD_STATUS,  ")
                comando_sql.AppendLine(" DBO.SEL_ORCAMENTOS.DS_STATUS, DBO.SEL_ORCAMENTOS.CD_USUARIO, DBO.SEL_ORCAMENTOS.CD_USUARIO_AUTORIZOU, ")
                comando_sql.AppendLine(" DBO.SEL_ORCAMENTOS.CD_STATUS_SITUACAO, DBO.SEL_ORCAMENTOS.DS_STATUS_SITUACAO, DBO.SEL_ORCAMENTOS.CD_CARTEIRA, DBO.SEL_ORCAMENTOS.DS_CARTEIRA, ")
                comando_sql.AppendLine(" DBO.SEL_ORCAMENTOS.CD_FORMA_PAGAMENTO, DBO.SEL_ORCAMENTOS.DS_FORMA_PAGAMENTO, DBO.SEL_ORCAMENTOS.VL_DESCONTO_ITENS, ")
                comando_sql.AppendLine(" DBO.SEL_ORCAMENTOS.VL_DESCONTO, DBO.SEL_ORCAMENTOS.PR_DESCONTO, DBO.SEL_ORCAMENTOS.VL_TOTAL, ")
                comando_sql.AppendLine(" DBO.SEL_ORCAMENTOS.CD_ENTIDADE, DBO.SEL_ORCAMENTOS.DS_ENTIDADE, DBO.SEL_ORCAMENTOS.DS_CLASSIFICACAO, DBO.SEL_ORCAMENTOS.DT_EMISSAO, ")
                comando_sql.AppendLine(" DBO.SEL_ORCAMENTOS.DS_CIDADE_ENTIDADE, DBO.SEL_ORCAMENTOS.DS_UF_ENTIDADE, DBO.SEL_ORCAMENTOS.CD_TRANSPORTADOR, ")
                comando_sql.AppendLine(" DBO.SEL_ORCAMENTOS.DS_TRANSPORTADOR, DBO.SEL_ORCAMENTOS.DS_VENDEDOR, ")
                comando_sql.AppendLine(" DBO.SEL_ORCAMENTOS.VL_TOTAL, DBO.SEL_ORCAMENTOS.Vl_IPI, DBO.SEL_ORCAMENTOS.VL_ICMS_SUBST, DBO.SEL_ORCAMENTOS.VL_OUTRAS , SEL_ORCAMENTOS.CD_VENDEDOR")
            End If
            comando_sql.AppendLine(" ORDER BY CD_ORCAMENTO DESC")

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            ' X_Pesquisou stays False while the grid is rebound and is set True only after the
            ' detail and credit-limit loads below.
            X_Pesquisou = False
            Call Set_Data_Pesquisa(comando_sql.ToString, Dt_Set, "SEL_ORCAMENTOS", 0)

            Bs_Display.DataSource = Dt_Set
            Bs_Display.DataMember = (Dt_Set.Tables("SEL_ORCAMENTOS").TableName)

            ' The navigator and the grid share one BindingSource, so moving through Nav_Bar moves
            ' dgv_Pesquisa's current row.
            Nav_Bar.BindingSource = Bs_Display
            dgv_Pesquisa.DataSource = Bs_Display

            If dgv_Pesquisa.RowCount > 0 Then
                dgv_Pesquisa.Focus()
                ' The query is chosen by the tab's caption text, so renaming the "Serviços" tab
                ' makes services load as items.
                Select Case tab_Principal.SelectedTab.Text
                    Case "Serviços"
                        Call Pesquisar_Servicos()
                    Case Else
                        Call Pesquisar_Itens()
                End Select

                ' Any SEL_ORCAMENTOS_ITENS.CD_VENDEDOR reference is reduced to the bare column,
                ' because the credit-limit query reads only SEL_ORCAMENTOS.
                Exibir_Limite_Credito(Replace(Filtro_Situacao, "SEL_ORCAMENTOS_ITENS.CD_VENDEDOR", "CD_VENDEDOR"))
            End If
            X_Pesquisou = True

            If X_Som_Alerta Then Alerta_Windows()

            Filtro_Situacao = String.Empty
            comando_sql = Nothing

            ' The notice runs only when another MDI child is active and X_Avisar is set. It
            ' flashes the main window, shows the message, runs Verifica_Desconto and then brings
            ' this form forward.
            If frm_Principal.ActiveMdiChild.Name <> Me.Name Then
                If X_Avisar Then
                    FlashWindow(frm_Principal.Handle, True)
                    MsgBox("EXISTEM ORÇAMENTOS PENDENTES!", MsgBoxStyle.Information, My.Application.Info.Title)
                    Call Verifica_Desconto()
                    Me.BringToFront()
                End If
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza Do Evento " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the items of the current quote into dgv_Detalhamento. With no rows it still runs,
    ''' using code 0, so the grid is rebound with the same columns.
    ''' </summary>
    Private Sub Pesquisar_Itens()
        Try
            Dim Filtro As String = ""
            Dim SQL As String = ""
            Dim ds As New DataSet
            Dim Bs_Display As New BindingSource

            If dgv_Pesquisa.RowCount <= 0 Then
                Filtro = "(CD_ORCAMENTO = 0)"
            Else
                Filtro = "(CD_ORCAMENTO = " & dgv_Pesquisa.CurrentRow.Cells("CD_ORCAMENTO").Value & ")"
            End If

            ' Reads the cost view only when the average-cost column is visible. The other query
            ' selects 0 in its place so both return the same columns. VL_LIQUIDO is total minus
            ' discount, so 200 - 15 gives 185.
            If dgv_Detalhamento.Columns.Item("VL_CUSTO_MEDIO").Visible Then
                SQL = "Select CD_ITEM, CD_MATERIAL, CD_IDENTIFICACAO, DS_MATERIAL, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_DESCONTO, VL_DESCONTO, PR_DESCONTO_CALCULADO, VL_DESCONTO_CALCULADO, (VL_TOTAL - VL_DESCONTO) As VL_LIQUIDO, " & _
                 "     VL_CUSTO_MEDIO, VL_VENDA FROM DBO.SEL_ORCAMENTOS_ITENS_PESQUISA_CUSTO WHERE (" & Filtro & ") ORDER BY CD_ORCAMENTO"
            Else
                SQL = "Select CD_ITEM, CD_MATERIAL, CD_IDENTIFICACAO, DS_MATERIAL, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_DESCONTO, VL_DESCONTO, PR_DESCONTO_CALCULADO, VL_DESCONTO_CALCULADO, (VL_TOTAL - VL_DESCONTO) As VL_LIQUIDO, 0 As VL_CUSTO_MEDIO, VL_VENDA" &
                      " FROM DBO.SEL_ORCAMENTOS_ITENS_PESQUISA       WHERE (" & Filtro & ") ORDER BY CD_ORCAMENTO"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens."
            Call Set_Data_Pesquisa(SQL, ds, "SEL_ORCAMENTOS_ITENS_PESQUISA", 0)

            Bs_Display.DataSource = ds
            Bs_Display.DataMember = (ds.Tables("SEL_ORCAMENTOS_ITENS_PESQUISA").TableName)

            dgv_Detalhamento.DataSource = Bs_Display

            Filtro = String.Empty
            SQL = String.Empty
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza Do Evento " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same pattern as Pesquisar_Itens for the current quote's services, binding them
    ''' to dgv_Pesquisa_Servico.
    ''' </summary>
    Private Sub Pesquisar_Servicos()
        Try
            Dim Filtro As String = ""
            Dim ds As New DataSet
            Dim Bs_Display As New BindingSource

            If dgv_Pesquisa.RowCount <= 0 Then
                Filtro = "(CD_ORCAMENTO = 0)"
            Else
                Filtro = "(CD_ORCAMENTO = " & dgv_Pesquisa.CurrentRow.Cells("CD_ORCAMENTO").Value & ")"
            End If

            Dim SQL As String = "Select CD_ORCAMENTO, CD_SERVICO, DS_SERVICO, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL FROM DBO.TBL_ORCAMENTOS_SERVICOS WHERE (" & Filtro & ") ORDER BY CD_ORCAMENTO"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens."
            Call Set_Data_Pesquisa(SQL, ds, "TBL_ORCAMENTOS_SERVICOS", 0)

            Bs_Display.DataSource = ds
            Bs_Display.DataMember = (ds.Tables("TBL_ORCAMENTOS_SERVICOS").TableName)

            dgv_Pesquisa_Servico.DataSource = Bs_Display

            Filtro = String.Empty
            SQL = String.Empty
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza Do Evento " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
