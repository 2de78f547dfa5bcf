' Manages the service items of one order, identified by the number in ed_Pedido, on a Windows
' form. Item rows are read from the view SEL_PEDIDOS_SERVICOS into dgv_Detalhamento, and
' renumbering writes back to TBL_PEDIDOS_SERVICOS. Every ADO call uses the shared connection
' CnBanco. The CME lookup compares the client's UF with the branch's UF to choose between the
' CD_CME_DUF and CD_CME_FUF columns. The user, branch and company loaders store flags and decimal
' places in form fields. The branch loader also formats grid columns by name, so it needs those
' columns to exist. Keyboard handlers map the Cd_* keys to the form's actions, and closing the
' form releases the shared recordsets and the repository.
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Repositorio

Partial Public Class frm_Pedidos_Servicos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each shared recordset is closed only while its State is 1, the ADO open state, and is then
    ''' released. Every step sits in one Try, so an exception in any step goes to Trata_Erros and
    ''' skips all the steps after it, including Repositorio.Dispose and Libera_Form.
    ''' </summary>
    Private Sub frm_Pedidos_Servicos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbNotaFaturamentoServicos.State = 1 Then
                TbNotaFaturamentoServicos.Close()
            End If
            TbNotaFaturamentoServicos = Nothing
            If TbNotaFaturamento_Total.State = 1 Then
                TbNotaFaturamento_Total.Close()
            End If
            TbNotaFaturamento_Total = Nothing
            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing

            Repositorio.Dispose()

            Libera_Form(Me)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Rebinds the item grid to a new DataSet on each call, then tries to restore the row in
    ''' Linha_Atual and the scroll position in iTopRow.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim Tabela As New DataSet()
            Dim bsPesquisa As New BindingSource()
            Dim SQL As String

            ' Val turns non-numeric text into 0, so an empty order box filters on CD_PEDIDO = 0.
            ' Val("12abc") yields 12.
            SQL = "SELECT * FROM DBO.SEL_PEDIDOS_SERVICOS WHERE (CD_PEDIDO = " & Val(ed_Pedido.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            ' Lets the status text repaint before the blocking query runs.
            Application.DoEvents()

            Loading_Inicia(False)

            ' The DataMember set below looks up this table name, so the name passed here must
            ' match it.
            Set_Data_Pesquisa(SQL, Tabela, "SEL_PEDIDOS_SERVICOS", 0)

            bsPesquisa.DataSource = Tabela
            bsPesquisa.DataMember = Tabela.Tables("SEL_PEDIDOS_SERVICOS").TableName
            dgv_Detalhamento.DataSource = bsPesquisa
            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            ElseIf dgv_Detalhamento.RowCount > 0 Then
                ' Clears the selection that binding places on the first row, so only the restored
                ' row stays highlighted.
                dgv_Detalhamento.ClearSelection()
                ' A negative Linha_Atual means there is no row to restore. Linha_Atual and iTopRow
                ' must be below RowCount; otherwise indexing throws, and the catch skips
                ' Loading_Fim and the "Pronto." status.
                If Linha_Atual >= 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                    dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True
                    dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
                End If
            End If

            ' Pairs with Loading_Inicia above, so this call only runs when nothing between them
            ' throws.
            Loading_Fim(False)

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the order's items as 1, 2, 3… in their current CD_ITEM order. For example, items
    ''' 1, 3 and 7 become 1, 2 and 3. Each UPDATE matches a row by the old code read from the
    ''' recordset, not by its position.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim Tb_Item As New ADODB.Recordset
            Dim Comando_SQL As String
            Dim Ordem As Integer
            With Tb_Item
                .ActiveConnection = CnBanco
                ' A CursorLocation of 3 is the ADO client-side cursor. It keeps a local copy of
                ' the rows, so RecordCount is valid and the loop is not disturbed by the UPDATEs
                ' it issues.
                .CursorLocation = 3

                Comando_SQL = "SELECT * FROM DBO.TBL_PEDIDOS_SERVICOS WHERE (CD_PEDIDO = " & Val(ed_Pedido.Text) & ") ORDER BY CD_ITEM"

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tb_Item, Comando_SQL)

                Comando_SQL = String.Empty

                If .RecordCount > 0 Then
                    Ordem = 1
                    .MoveFirst()
                    Do While Not .EOF
                        ' Ordem never exceeds the old code when the codes are distinct ascending
                        ' positive numbers. The new number was therefore either this row's own
                        ' number or one already freed by an earlier row.
                        CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_SERVICOS SET CD_ITEM = " & Ordem & " WHERE (CD_PEDIDO = " & Val(ed_Pedido.Text) & ") AND (CD_ITEM = " & Tb_Item.Fields("CD_ITEM").Value & ")")
                        Ordem = Ordem + 1
                        .MoveNext()
                    Loop
                End If

                .Close()
            End With

            Tb_Item = Nothing
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets header alignment by column index, so the grid must have at least 11 columns in the
    ''' expected order. Turning AutoGenerateColumns off makes later bindings fill only the columns
    ''' that already exist instead of adding one for each data column.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns(8).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns(9).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns(10).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Returns the client UF for the current order. When the query fails or returns no row, the
    ''' field access throws, the error is reported, and the function returns "". Finally closes the
    ''' recordset on every path.
    ''' </summary>
    Private Function Busca_UF_Cliente() As String
        Dim Tabela As New ADODB.Recordset
        Try
            st_Status.Text = "Aguarde... Buscando UF Cliente."
            Application.DoEvents()
            Dim Comando_SQL As String
            With Tabela
                .ActiveConnection = CnBanco
                .CursorLocation = 3
                Comando_SQL = "SELECT DS_UF FROM DBO.SEL_PESQUISA_UF_CLIENTE_PEDIDOS WHERE (CD_PEDIDO = " & Val(ed_Pedido.Text) & ")"

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tabela, Comando_SQL)

                Comando_SQL = String.Empty

                Busca_UF_Cliente = Tabela.Fields("DS_UF").Value

            End With
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Busca_UF_Cliente = ""
        Finally
            Fechar_Recordset(Tabela)
        End Try

    End Function


    ''' <summary>
    ''' Mirrors Busca_UF_Cliente for the order's branch. The two results are compared in
    ''' Busca_Natureza.
    ''' </summary>
    Private Function Busca_UF_Filial() As String
        Dim Tabela As New ADODB.Recordset
        Try
            st_Status.Text = "Aguarde... Buscando UF Filial."
            Application.DoEvents()
            Dim Comando_SQL As String
            With Tabela
                .ActiveConnection = CnBanco
                .CursorLocation = 3
                Comando_SQL = "SELECT DS_UF FROM DBO.SEL_PESQUISA_UF_FILIAL_PEDIDOS WHERE (CD_PEDIDO = " & Val(ed_Pedido.Text) & ")"

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tabela, Comando_SQL)

                Comando_SQL = String.Empty

                Busca_UF_Filial = Tabela.Fields("DS_UF").Value

            End With
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Busca_UF_Filial = ""
        Finally
            Fechar_Recordset(Tabela)
        End Try

    End Function

    ''' <summary>
    ''' Fills txt_CME for the service code typed in txt_Servico. It tries three sources in order:
    ''' the per-company table TBL_MATERIAIS_CME_EMPRESA, then TBL_MATERIAIS, then the material's
    ''' subgroup. A later source is consulted only while the code is still 0, and the first numeric
    ''' value found wins.
    ''' </summary>
    Private Sub Busca_Natureza()
        Try

            Dim strToSearch = txt_Servico.Text

            ' Returns at once for blank or non-numeric text. The text is placed directly into the
            ' queries below.
            If Not IsNumeric(strToSearch) Then
                Exit Sub
            End If

            ' Each comparison runs two queries. When both lookups fail, both return "", so they
            ' compare equal and the DUF column is chosen.
            If Busca_UF_Cliente() = Busca_UF_Filial() Then
                txt_CME.Text = retornarValorConsulta(Of Integer)($"SELECT CD_CME_DUF FROM TBL_MATERIAIS_CME_EMPRESA WHERE CD_MATERIAL = {strToSearch} AND CD_EMPRESA = {Codigo_Empresa}", 0, False)
            Else
                txt_CME.Text = retornarValorConsulta(Of Integer)($"SELECT CD_CME_FUF FROM TBL_MATERIAIS_CME_EMPRESA WHERE CD_MATERIAL = {strToSearch} AND CD_EMPRESA = {Codigo_Empresa}", 0, False)
            End If

            ' A description is fetched only for a positive code. A result of 0 from the lookup
            ' falls through to the fallbacks below.
            If txt_CME.Text > 0 Then
                lbl_CME.Text = retornarValorConsulta(Of String)($"SELECT DS_CME FROM TBL_CME WHERE CD_CME = {txt_CME.Text}", "", False)
            End If

            If txt_CME.Text = 0 Then
                Dim Tabela As New ADODB.Recordset
                Dim Comando_SQL As String

                With Tabela
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3
                    Comando_SQL = "SELECT CD_CME_DUF, CD_CME_FUF FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = " & strToSearch & ""

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tabela, Comando_SQL)

                    Comando_SQL = String.Empty

                    ' RecordCount depends on the client-side cursor set above.
                    If .RecordCount > 0 Then
                        If Busca_UF_Cliente() = Busca_UF_Filial() Then
                            ' IsNumeric rejects a Null column. A material without its own code
                            ' therefore falls through to the subgroup lookup instead of writing an
                            ' empty value.
                            If IsNumeric(.Fields("CD_CME_DUF").Value) Then
                                txt_CME.Text = .Fields("CD_CME_DUF").Value
                                ' The description label is filled here only while txt_CME is
                                ' disabled.
                                If Not txt_CME.Enabled Then
                                    lbl_CME.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_CME", "TBL_CME", "CD_CME = " & txt_CME.Text, "", "")
                                End If
                                ' Moves focus to the next control after a fallback hit. A hit from
                                ' the first lookup does not send this key.
                                SendKeys.Send("{TAB}")
                                .Close()
                                Tabela = Nothing
                                Exit Sub
                            End If
                        Else
                            If IsNumeric(.Fields("CD_CME_FUF").Value) Then
                                txt_CME.Text = .Fields("CD_CME_FUF").Value
                                If Not txt_CME.Enabled Then
                                    lbl_CME.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_CME", "TBL_CME", "CD_CME = " & txt_CME.Text, "", "")
                                End If
                                SendKeys.Send("{TAB}")
                                .Close()
                                Tabela = Nothing
                                Exit Sub
                            End If
                        End If
                    End If
                    ' Reached when the material has no row or the chosen column is not numeric,
                    ' and txt_CME is still 0.
                    Fechar_Recordset(Tabela)
                    Tabela = Nothing

                End With

                ' Para o mesmo item verifica se o mesmo é de um subgrupo que tenha CME
                Dim Tb_Subgupo_CME As New ADODB.Recordset
                ' Joins the material to its subgroup through CD_SUBGRUPO and reads the subgroup's
                ' pair of codes, applying the same UF rule as above.
                With Tb_Subgupo_CME
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3
                    Comando_SQL = "SELECT dbo.TBL_MATERIAIS.CD_MATERIAL, dbo.TBL_MATERIAIS_SUBGRUPO.CD_CME_DUF, dbo.TBL_MATERIAIS_SUBGRUPO.CD_CME_FUF FROM dbo.TBL_MATERIAIS INNER JOIN dbo.TBL_MATERIAIS_SUBGRUPO ON dbo.TBL_MATERIAIS.CD_SUBGRUPO = dbo.TBL_MATERIAIS_SUBGRUPO.CD_SUBGRUPO WHERE dbo.TBL_MATERIAIS.CD_MATERIAL = " & strToSearch & ""

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tb_Subgupo_CME, Comando_SQL)

                    Comando_SQL = String.Empty

                    If .RecordCount > 0 Then
                        If Busca_UF_Cliente() = Busca_UF_Filial() Then
                            If IsNumeric(.Fields("CD_CME_DUF").Value) Then
                                txt_CME.Text = .Fields("CD_CME_DUF").Value
                                If Not txt_CME.Enabled Then
                                    lbl_CME.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_CME", "TBL_CME", "CD_CME = " & txt_CME.Text, "", "")
                                End If
                                SendKeys.Send("{TAB}")
                                .Close()
                                Tb_Subgupo_CME = Nothing
                                Exit Sub
                            End If
                        Else
                            If IsNumeric(.Fields("CD_CME_FUF").Value) Then
                                txt_CME.Text = .Fields("CD_CME_FUF").Value
                                If Not txt_CME.Enabled Then
                                    lbl_CME.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_CME", "TBL_CME", "CD_CME = " & txt_CME.Text, "", "")
                                End If
                                SendKeys.Send("{TAB}")
                                .Close()
                                Tb_Subgupo_CME = Nothing
                                Exit Sub
                            End If
                        End If
                    End If
                    ' When the subgroup also has no numeric code, txt_CME is left at 0.
                    Fechar_Recordset(Tb_Subgupo_CME)
                    Tb_Subgupo_CME = Nothing
                End With
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the client code from txt_Cliente on frm_Pedidos. It then joins TBL_ENTIDADES to itself
    ''' to get the client's salesperson code and that salesperson's name.
    ''' </summary>
    Private Sub Get_Vendedor_Cliente()
        Try
            Dim Tabela As New ADODB.Recordset
            Dim Comando_SQL As String

            With Tabela
                .ActiveConnection = CnBanco
                .CursorLocation = 3
                ' A salesperson qualifies when DS_FILIAIS_ACESSO is null, equals the branch, or
                ' holds it as a whole entry of a semicolon-separated list. For example, "1;3"
                ' matches branch 3 through '%;3'.
                Comando_SQL = "SELECT DBO.TBL_ENTIDADES.CD_ENTIDADE, DBO.TBL_ENTIDADES.CD_VENDEDOR, TBL_ENTIDADES_1.DS_ENTIDADE " &
                    "FROM DBO.TBL_ENTIDADES INNER JOIN DBO.TBL_ENTIDADES AS TBL_ENTIDADES_1 ON DBO.TBL_ENTIDADES.CD_VENDEDOR = TBL_ENTIDADES_1.CD_ENTIDADE " &
                    "WHERE (DBO.TBL_ENTIDADES.CD_ENTIDADE = " & Val(frm_Pedidos.txt_Cliente.Text) & ") AND (TBL_ENTIDADES_1.DS_FILIAIS_ACESSO IS NULL OR TBL_ENTIDADES_1.DS_FILIAIS_ACESSO = '" & Codigo_Filial & "' OR TBL_ENTIDADES_1.DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & ";%' OR TBL_ENTIDADES_1.DS_FILIAIS_ACESSO LIKE '" & Codigo_Filial & ";%' OR TBL_ENTIDADES_1.DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & "')"

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tabela, Comando_SQL)

                Comando_SQL = String.Empty

                ' When no salesperson qualifies for the branch, the salesperson box and label keep
                ' whatever they held before.
                If .RecordCount > 0 Then
                    txt_Vendedor.Text = Tabela.Fields("CD_VENDEDOR").Value
                    lbl_Vendedor.Text = Tabela.Fields("DS_ENTIDADE").Value
                End If
                .Close()
            End With

            Tabela = Nothing
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the user's ICMS and CME permission flags into X_Altera_ICMS and X_Altera_CME. When
    ''' there is no row for Codigo_Usuario, the field access throws, both flags keep their earlier
    ''' values, and the status line stays on the waiting message.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Usuario()
        Try
            st_Status.Text = "Aguarde... Carregando Configurações do Usuário."
            Application.DoEvents()

            Dim Tabela As New ADODB.Recordset
            Dim Comando_SQL As String

            With Tabela
                .ActiveConnection = CnBanco
                .CursorLocation = 3
                Comando_SQL = "SELECT X_COMISSAO_NF, X_ALTERAR_ICMS, X_ALTERAR_CME FROM DBO.TBL_USUARIOS WHERE CD_CODUSUARIO = " & Codigo_Usuario

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tabela, Comando_SQL)

                Comando_SQL = String.Empty

                X_Altera_ICMS = Tabela.Fields("X_ALTERAR_ICMS").Value
                X_Altera_CME = Tabela.Fields("X_ALTERAR_CME").Value

                .Close()
            End With

            Tabela = Nothing

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the decimal places for quantities and unit prices for the branch typed in
    ''' frm_Pedidos.ed_Filial. It then applies them as numeric formats on the grid columns
    ''' NR_QUANTIDADE and VL_UNITARIO.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            Dim Tabela As New ADODB.Recordset
            Dim Comando_SQL As String

            With Tabela
                .ActiveConnection = CnBanco
                .CursorLocation = 3
                Comando_SQL = "SELECT NR_CASAS_DECIMAIS_QUANTIDADES, NR_CASAS_DECIMAIS_VALOR_UNITARIO, X_USA_CONTROLE_ENTREGA FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Val(frm_Pedidos.ed_Filial.Text) & " AND CD_EMPRESA = " & Codigo_Empresa

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tabela, Comando_SQL)

                Comando_SQL = String.Empty

                ' Without a branch row both counts default to 2. A Null column leaves that count
                ' at its earlier value.
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value) Then Numero_Casas_Decimais_Quantidade = .Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then Numero_Casas_Decimais_Vl_Unitario = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                Else
                    Numero_Casas_Decimais_Quantidade = 2
                    Numero_Casas_Decimais_Vl_Unitario = 2
                End If

                ' For example, 3 decimal places yields the format "n3", so 1234.5 displays with
                ' three decimals and group separators as the current culture defines them. A count
                ' of 0 leaves the column's existing format untouched.
                If Numero_Casas_Decimais_Quantidade > 0 Then dgv_Detalhamento.Columns("NR_QUANTIDADE").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Quantidade
                If Numero_Casas_Decimais_Vl_Unitario > 0 Then dgv_Detalhamento.Columns("VL_UNITARIO").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario
                .Close()
            End With

            Tabela = Nothing
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets Usa_Controle_Natureza_Estoque to 1 when the company flag is True and to 0 when it is
    ''' False.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()
        Try
            st_Status.Text = "Aguarde... Carregando Configurações Empresa."
            Application.DoEvents()

            Dim Tabela As New ADODB.Recordset
            Dim Comando_SQL As String

            With Tabela
                .ActiveConnection = CnBanco
                .CursorLocation = 3
                Comando_SQL = "SELECT X_NATUREZA_ESTOQUE_USUARIO FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & Codigo_Empresa

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tabela, Comando_SQL)

                Comando_SQL = String.Empty

                If .Fields("X_NATUREZA_ESTOQUE_USUARIO").Value = True Then
                    Usa_Controle_Natureza_Estoque = 1
                Else
                    Usa_Controle_Natureza_Estoque = 0
                End If

                .Close()
            End With

            Tabela = Nothing
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each action key runs only without Shift and stops at the first match. Setting Handled to
    ''' False lets the key keep flowing to the focused control.
    ''' </summary>
    Private Sub frm_Pedidos_Servicos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Call Novo(0)
                ' Focus goes to the service box after Novo has run. For Cancelar, focus moves
                ' before the call instead.
                If txt_Servico.Enabled = True Then txt_Servico.Focus()
                Exit Sub
            End If

            If e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            End If

            If e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            End If

            If e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                If txt_Servico.Enabled = True Then txt_Servico.Focus()
                Call Cancelar()
                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' Passes both the table that is written and the view that is read for this form.
                Call Informacao_Tabelas(Me, "TBL_PEDIDOS_SERVICOS", "SEL_PEDIDOS_SERVICOS")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Call Me.Close()
                Exit Sub
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every key press the form receives is passed to Enter_Tab together with the form itself.
    ''' </summary>
    Private Sub frm_Pedidos_Servicos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
