' Reconciles the coupons read from the fiscal printer (dgv_Pesquisa) with the sales records in the
' database (dgv_Sistema), and lets the user insert a coupon the database lacks. Clicking INSERIR
' runs Inserir_Cupom_Sistema, which reads the coupon from TMP_PDV_AUDITORIA_CAT, resolves company,
' branch, printer, customer, payment form and seller, and inserts a TBL_PDV row. It then refreshes
' with Pesquisar and runs Corrigir_Cupom twice before GravarMD5. Selection changes load the
' coupon's items and compare them with the system items. Coupon rows are paired by coupon number
' and item rows by item code, and every differing cell is painted red.
Imports ADODB
Imports dalroLor.Funcoes

Partial Public Class frm_Auditoria_MFD
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a TBL_PDV header from the audit row of Nr_Cupom, then relies on Corrigir_Cupom to
    ''' complete it. If the coupon is absent from TMP_PDV_AUDITORIA_CAT, nothing is inserted, but
    ''' the Cd_Pdv lookup and both correction passes still run, with NR_SERIE empty.
    ''' </summary>
    Private Sub Inserir_Cupom_Sistema(Nr_Cupom As String)
        Try
            Dim rec As Recordset
            Dim Sql As String
            Dim NR_SERIE As String
            Dim Cd_Pdv As String

            Atualizar_Menu_Status("Inserindo Cupom no Sistema!")

            ' DefaultButton2 makes "No" the default, so pressing Enter cancels. Leaving here,
            ' before Loading_Inicia, means there is no loading screen to close.
            If MsgBox("Confirma inserção de Cupom?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            Call Loading_Inicia(False)

            rec = New Recordset
            Sql = String.Empty
            NR_SERIE = String.Empty
            With rec
                .ActiveConnection = cnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                If .State = ObjectStateEnum.adStateOpen Then .Close()
                ' Doubling single quotes keeps the coupon number inside one SQL string literal,
                ' e.g. 12'3 becomes '12''3'.
                Sql = "SELECT * FROM dbo.TMP_PDV_AUDITORIA_CAT WHERE NR_CUPOM = '" & Replace(Nr_Cupom, "'", "''") & "'"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rec, Sql)

                Sql = String.Empty
                If .RecordCount > 0 Then
                    ' NR_SERIE is declared outside this block because the Cd_Pdv lookup after the
                    ' recordset closes needs it too.
                    NR_SERIE = .Fields("NR_SERIE_IMPRESSORA").Value

                    Dim Nr_Cnpj_Cpf As String
                    Dim Cd_Empresa As String

                    Dim CD_Filial As String

                    Dim Cd_Cliente As Integer
                    Dim Cd_Vendedor As Integer
                    Dim CD_Forma_Pagto As String
                    Dim Cd_Impressora As String

                    Nr_Cnpj_Cpf = .Fields("NR_CNPJ_CPF").Value
                    Cd_Empresa = String.Empty
                    CD_Filial = String.Empty
                    CD_Forma_Pagto = String.Empty
                    Cd_Impressora = String.Empty
                    Cd_Cliente = 0
                    Cd_Vendedor = 0

                    If Trim(Nr_Cnpj_Cpf) <> "00000000000000" Then
                        Cd_Cliente = Buscar_Codigo_Cliente(Nr_Cnpj_Cpf)
                    End If

                    'Localiza a empresa através do serial da Impressora Fiscal
                    Dim rec2 As New Recordset
                    ' If no printer matches the serial, Cd_Empresa, CD_Filial, Cd_Impressora and
                    ' CD_Forma_Pagto keep the empty values set above.
                    With rec2
                        .ActiveConnection = cnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        If .State = ObjectStateEnum.adStateOpen Then .Close()
                        Sql = "SELECT * FROM dbo.TBL_PDV_IMPRESSORAS WHERE NR_SERIE = '" & Replace(NR_SERIE, "'", "''") & "'"
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rec2, Sql)

                        Sql = String.Empty
                        If .RecordCount > 0 Then
                            Cd_Empresa = .Fields("CD_EMPRESA").Value
                            CD_Filial = .Fields("CD_FILIAL").Value
                            Cd_Impressora = .Fields("CD_IMPRESSORA").Value

                            'Localiza da Empresa corrente Cliente Padrao e acha Forma de Pagamento, Condição de Pagamento e Tabela de Preço.
                            Dim rec1 As New Recordset
                            With rec1
                                .ActiveConnection = cnBanco
                                .CursorLocation = CursorLocationEnum.adUseClient
                                If .State = ObjectStateEnum.adStateOpen Then .Close()
                                ' Company and branch are concatenated without quotes, so they must
                                ' hold numeric text.
                                Sql = "SELECT * FROM dbo.TBL_PDV_CONFIGURACOES WHERE CD_EMPRESA = " & Cd_Empresa & " AND CD_FILIAL = " & CD_Filial
                                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rec1, Sql)

                                Sql = String.Empty
                                If .RecordCount > 0 Then
                                    ' A customer found by CNPJ/CPF wins. Only when Cd_Cliente is
                                    ' still 0 is the branch's default customer taken.
                                    If Cd_Cliente = 0 Then
                                        Cd_Cliente = .Fields("CD_CLIENTE_PADRAO").Value
                                    End If

                                    CD_Forma_Pagto = .Fields("CD_FORMA_PAGAMENTO_PADRAO").Value


                                End If

                                .Close()
                            End With
                            rec1 = Nothing

                        End If

                        .Close()
                    End With
                    rec2 = Nothing

                    ' IIf evaluates both branches, so the seller query runs twice. An empty result
                    ' maps to 0, e.g. a customer with no seller gives Cd_Vendedor = 0 and the
                    ' message below.
                    Cd_Vendedor = IIf(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_VENDEDOR", "TBL_ENTIDADES", "CD_ENTIDADE = " & Cd_Cliente, "", "") = "", 0, Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_VENDEDOR", "TBL_ENTIDADES", "CD_ENTIDADE = " & Cd_Cliente, "", ""))
                    ' A seller above 0 is required. Otherwise the user is told, the recordset and
                    ' loading screen are closed, and the method exits before anything is written.
                    If Cd_Vendedor > 0 Then
                        'Insere o Cupom na tabela de Pedido de Vendas Master (TBL_PDV)
                        Dim cmd As New Command
                        cmd.ActiveConnection = cnBanco
                        cmd.CommandType = CommandTypeEnum.adCmdText
                        ' The ten ? markers are bound by position to the ten
                        ' Adicionar_Parametro_Texto calls that follow: serial, total, four
                        ' date/time columns, coupon number, counter, discount, surcharge. Adding
                        ' or moving a column means keeping both lists in the same order. CD_STATUS
                        ' is fixed at 1, and the pre-sale, DAV and indicating-seller columns are
                        ' NULL.
                        cmd.CommandText = "INSERT INTO dbo.TBL_PDV (CD_USUARIO, " &
                                        "            CD_USUARIOAT, " &
                                        "           CD_EMPRESA, " &
                                        "        CD_FILIAL, " &
                                        "         NR_SERIE, " &
                                        "               CD_CLIENTE, " &
                                        "         CD_FORMA_PAGAMENTO, " &
                                        "CD_PRE_VENDA, " &
                                        "CD_DAV, " &
                                        "CD_DAV_OS, " &
                                        "CD_VENDEDOR, " &
                                        "    CD_STATUS, " &
                                        "VL_TOTAL_CUPOM, " &
                                        "                                                    CD_IMPRESSORA, " &
                                        "         DT_LANCAMENTO, " &
                                        "                                     HR_LANCAMENTO, " &
                                        "                                     DT_CUPOM_FISCAL, " &
                                        "                                 HR_CUPOM_FISCAL, " &
                                        "                                 NR_CUPOM_FISCAL, " &
                                        "                          NR_CONTADOR_CUPOM_FISCAL, " &
                                        "                    VL_DESCONTO, " &
                                        "                                                    VL_ACRESCIMO, " &
                                        "                                                CD_VENDEDOR_INDICADOR) VALUES             (" & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Cd_Empresa & ", " & CD_Filial & ", ?, " & Cd_Cliente & ", " & CD_Forma_Pagto & " ,  NULL,        NULL,  NULL, " & Cd_Vendedor & ", 1,    ?, " & Cd_Impressora & ", ?, ?, ?, ?, ?, ?, ?, ?, NULL)"
                        Adicionar_Parametro_Texto(cmd, NR_SERIE)
                        ' Monetary values go in as text with the decimal comma swapped for a dot,
                        ' e.g. "12,50" becomes "12.50".
                        Adicionar_Parametro_Texto(cmd, Replace(.Fields("VL_TOTAL_CUPOM").Value, ",", "."))
                        ' DT_CUPOM_FISCAL fills four columns: launch date, launch hour, coupon
                        ' date and coupon hour. Prefixing "" forces the field value into text.
                        Adicionar_Parametro_Texto(cmd, "" & .Fields("DT_CUPOM_FISCAL").Value)
                        Adicionar_Parametro_Texto(cmd, "" & .Fields("DT_CUPOM_FISCAL").Value)
                        Adicionar_Parametro_Texto(cmd, "" & .Fields("DT_CUPOM_FISCAL").Value)
                        Adicionar_Parametro_Texto(cmd, "" & .Fields("DT_CUPOM_FISCAL").Value)
                        Adicionar_Parametro_Texto(cmd, "" & .Fields("NR_CUPOM").Value)
                        Adicionar_Parametro_Texto(cmd, "" & .Fields("NR_CONTADOR").Value)
                        Adicionar_Parametro_Texto(cmd, Replace(.Fields("VL_DESCONTO").Value, ",", "."))
                        Adicionar_Parametro_Texto(cmd, Replace(.Fields("VL_ACRESCIMO").Value, ",", "."))
                        cmd.Execute()
                        cmd = Nothing
                    Else
                        MsgBox(String.Format("Vendedor padrão do cliente {0} não informado, cadastre em Faturamento -> Cadastros -> Clientes.", Cd_Cliente), MsgBoxStyle.Information, "Atenção")
                        .Close()
                        Call Loading_Fim(False)
                        Exit Sub
                    End If

                End If

                .Close()
            End With
            rec = Nothing

            ' The new header's key is found through the coupon-number and serial pair just
            ' inserted. The same pair also finds an existing row for this coupon.
            Cd_Pdv = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_PDV", "TBL_PDV", "NR_CUPOM_FISCAL = '" & Replace(Nr_Cupom, "'", "''") & "' AND NR_SERIE = '" & Replace(NR_SERIE, "'", "''") & "'", "", "")

            Call Loading_Fim(False)

            'Atualiza todos os cupons
            Pesquisar()

            Call Loading_Inicia(False)

            Corrigir_Cupom(Nr_Cupom, Cd_Pdv)

            Call Loading_Fim(False)

            'Atualiza todos os cupons novamente
            Pesquisar()

            Call Loading_Inicia(False)

            Corrigir_Cupom(Nr_Cupom, Cd_Pdv)

            Call Loading_Fim(False)

            ' The hash is written last, after both corrections, for the single TBL_PDV row chosen
            ' by CD_PDV.
            Call GravarMD5("CD_PDV = " & Cd_Pdv, "TBL_PDV", "")

        Catch ex As Exception
            ' Any failure is reported with the method name, and the loading screen is closed so
            ' the form stays usable.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Call Loading_Fim(False)
        End Try

    End Sub

    ''' <summary>
    ''' Adds one positional input parameter as varchar. Nothing becomes an empty string, and the
    ''' size is the text length but never below 1, so "" is sent with size 1.
    ''' </summary>
    Private Sub Adicionar_Parametro_Texto(cmd As Command, Valor As String)
        If Valor Is Nothing Then Valor = String.Empty
        cmd.Parameters.Append(cmd.CreateParameter("", DataTypeEnum.adVarChar, ParameterDirectionEnum.adParamInput, Math.Max(Valor.Length, 1), Valor))
    End Sub

    Private Sub dgv_Pesquisa_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellContentClick
        ' RowIndex -1 is the header, so header clicks are ignored. Only a button cell whose text
        ' is "INSERIR" starts an insert, and Pesquisar then reloads the grid.
        If e.RowIndex >= 0 AndAlso dgv_Pesquisa.Columns(e.ColumnIndex).Name = "btnInserir" AndAlso dgv_Pesquisa.Rows(e.RowIndex).Cells("btnInserir").Value = "INSERIR" Then
            Call Inserir_Cupom_Sistema(dgv_Pesquisa.Rows(e.RowIndex).Cells("NR_CUPOM").Value)
            Pesquisar()
        End If

        ' The status bar returns to "Pronto." after every click, whether or not an insert ran.
        Atualizar_Menu_Status("Pronto.")
    End Sub

    Private Sub dgv_Pesquisa_Click(sender As Object, e As EventArgs) Handles dgv_Pesquisa.Click
        If dgv_Pesquisa.RowCount > 0 Then
            Pesquisar_Itens("")
        End If

    End Sub

    ''' <summary>
    ''' There are two modes. With a completed search and no ECF line chosen, it loads the items,
    ''' selects the matching system coupon, loads that coupon's items and compares them. With a
    ''' numeric ECF line, it loads only that line's items and compares them.
    ''' Selecionar_Cupom_Sistema must run before Linha_Selecionada is read, or the item load uses
    ''' the old selection.
    ''' </summary>
    Private Sub dgv_Pesquisa_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_Pesquisa.SelectionChanged
        If dgv_Pesquisa.RowCount > 0 Then
            If X_Pesquisou And Nr_Linha_ECF_Selecionada = "" Then
                Pesquisar_Itens("")
                Selecionar_Cupom_Sistema()
                Pesquisar_Itens_Sistema(Linha_Selecionada)
                Comparar_ECF_X_Sistema_Itens()
            ElseIf IsNumeric(Nr_Linha_ECF_Selecionada) Then
                Pesquisar_Itens(Nr_Linha_ECF_Selecionada)
                Call Comparar_ECF_X_Sistema_Itens()
            End If

        End If
    End Sub

    Private Sub tab_Principal_Click(sender As Object, e As EventArgs)
        If dgv_Pesquisa.RowCount > 0 AndAlso X_Pesquisou = True Then
            Pesquisar_Itens("")
        End If

    End Sub

    ''' <summary>
    ''' Selects the first system row whose NR_CUPOM_FISCAL_S equals the current ECF row's NR_CUPOM,
    ''' then stops. It needs dgv_Pesquisa.CurrentRow to be set.
    ''' </summary>
    Private Sub Selecionar_Cupom_Sistema()
        If dgv_Sistema.RowCount > 0 Then
            For Linha As Integer = 0 To dgv_Sistema.RowCount - 1
                If X_Cupom_Igual(dgv_Pesquisa.CurrentRow.Index, Linha) Then
                    dgv_Sistema.Rows(Linha).Selected = True
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns the index of the first selected row, e.g. 2 when rows 2 and 4 are selected. If no
    ''' row is selected, the function's default value 0 is returned.
    ''' </summary>
    Private Function Linha_Selecionada() As Integer
        For Linha As Integer = 0 To dgv_Sistema.RowCount - 1
            If dgv_Sistema.Rows(Linha).Selected Then
                Linha_Selecionada = Linha
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Compares every ECF row with every system row, e.g. 50 by 50 rows makes 2,500 checks. Each
    ''' pair with the same coupon number is then highlighted.
    ''' </summary>
    Private Sub Comparar_ECF_X_Sistema()
        Try
            For linhaEcf As Integer = 0 To dgv_Pesquisa.RowCount - 1
                For linhaSistema As Integer = 0 To dgv_Sistema.RowCount - 1
                    If X_Cupom_Igual(linhaEcf, linhaSistema) Then
                        Call Destaca_Linha_Cupom_Diferenca(linhaEcf, linhaSistema)
                    End If
                Next
            Next

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The cells hold Object values, so the = comparison is resolved at run time on their values.
    ''' </summary>
    Private Function X_Cupom_Igual(ByRef linhaEcf As Integer, ByRef linhaSistema As Integer) As Boolean
        X_Cupom_Igual = dgv_Pesquisa.Rows(linhaEcf).Cells("NR_CUPOM").Value = dgv_Sistema.Rows(linhaSistema).Cells("NR_CUPOM_FISCAL_S").Value
    End Function

    Private Sub Destaca_Linha_Cupom_Diferenca(ByRef linhaEcf As Integer, ByRef linhaSistema As Integer)
        ' A pair counts as matching when both are CANCELADO, or when total, date, status, discount
        ' and surcharge are all equal. The system timestamp is cut to its date, so a stored time
        ' of day does not cause a mismatch. And/Or do not short-circuit, so CDate runs even for a
        ' cancelled pair. Matching rows turn white and their X_CORRIGIR cell becomes read-only.
        If (dgv_Pesquisa.Rows(linhaEcf).Cells("DS_STATUS").Value = "CANCELADO" And dgv_Sistema.Rows(linhaSistema).Cells("DS_STATUS_S").Value = "CANCELADO") Or (dgv_Pesquisa.Rows(linhaEcf).Cells("VL_TOTAL_CUPOM").Value = dgv_Sistema.Rows(linhaSistema).Cells("VL_TOTAL_CUPOM_S").Value And dgv_Pesquisa.Rows(linhaEcf).Cells("DT_CUPOM_FISCAL").Value = CDate(dgv_Sistema.Rows(linhaSistema).Cells("DT_CUPOM_FISCAL_S").Value).Date And dgv_Pesquisa.Rows(linhaEcf).Cells("DS_STATUS").Value = dgv_Sistema.Rows(linhaSistema).Cells("DS_STATUS_S").Value And dgv_Pesquisa.Rows(linhaEcf).Cells("VL_DESCONTO").Value = dgv_Sistema.Rows(linhaSistema).Cells("VL_DESCONTO_S").Value And dgv_Pesquisa.Rows(linhaEcf).Cells("VL_ACRESCIMO").Value = dgv_Sistema.Rows(linhaSistema).Cells("VL_ACRESCIMO_S").Value) Then
            dgv_Sistema.Rows(linhaSistema).DefaultCellStyle.BackColor = Color.White
            dgv_Sistema.Rows(linhaSistema).Cells("X_CORRIGIR").ReadOnly = True
        Else
            ' Each field is checked on its own, so only the differing cells turn red. X_CORRIGIR
            ' keeps its editability.
            If dgv_Pesquisa.Rows(linhaEcf).Cells("VL_TOTAL_CUPOM").Value <> dgv_Sistema.Rows(linhaSistema).Cells("VL_TOTAL_CUPOM_S").Value Then
                dgv_Sistema.Rows(linhaSistema).Cells("VL_TOTAL_CUPOM_S").Style.BackColor = Color.Red
            End If

            If dgv_Pesquisa.Rows(linhaEcf).Cells("DT_CUPOM_FISCAL").Value <> CDate(dgv_Sistema.Rows(linhaSistema).Cells("DT_CUPOM_FISCAL_S").Value).Date Then
                dgv_Sistema.Rows(linhaSistema).Cells("DT_CUPOM_FISCAL_S").Style.BackColor = Color.Red
            End If

            If dgv_Pesquisa.Rows(linhaEcf).Cells("DS_STATUS").Value <> dgv_Sistema.Rows(linhaSistema).Cells("DS_STATUS_S").Value Then
                dgv_Sistema.Rows(linhaSistema).Cells("DS_STATUS_S").Style.BackColor = Color.Red
            End If

            If dgv_Pesquisa.Rows(linhaEcf).Cells("VL_DESCONTO").Value <> dgv_Sistema.Rows(linhaSistema).Cells("VL_DESCONTO_S").Value Then
                dgv_Sistema.Rows(linhaSistema).Cells("VL_DESCONTO_S").Style.BackColor = Color.Red
            End If

            If dgv_Pesquisa.Rows(linhaEcf).Cells("VL_ACRESCIMO").Value <> dgv_Sistema.Rows(linhaSistema).Cells("VL_ACRESCIMO_S").Value Then
                dgv_Sistema.Rows(linhaSistema).Cells("VL_ACRESCIMO_S").Style.BackColor = Color.Red
            End If
        End If
    End Sub

    ''' <summary>
    ''' Item pairs are matched by item code. Pairs that differ get their divergent columns marked,
    ''' and identical pairs are painted white.
    ''' </summary>
    Private Sub Comparar_ECF_X_Sistema_Itens()
        Try
            For linhaEcf As Integer = 0 To dgv_Pesquisa_Itens.RowCount - 1
                For linhaSistema As Integer = 0 To dgv_Sistema_Itens.RowCount - 1
                    If X_Cupom_Item_Igual(linhaEcf, linhaSistema) Then
                        If X_Tem_Diferenca(linhaEcf, linhaSistema) Then
                            Call Destaca_Coluna_Divergente(linhaEcf, linhaSistema)
                        Else
                            dgv_Sistema_Itens.Rows(linhaSistema).DefaultCellStyle.BackColor = Color.White
                        End If

                    End If
                Next
            Next

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Function X_Cupom_Item_Igual(ByRef linhaEcf As Integer, ByRef linhaSistema As Integer) As Boolean
        X_Cupom_Item_Igual = dgv_Pesquisa_Itens.Rows(linhaEcf).Cells("CD_ITEM").Value = dgv_Sistema_Itens.Rows(linhaSistema).Cells("CD_ITEM_S").Value
    End Function

    ''' <summary>
    ''' True when any of eleven field pairs differ. The ECF tax-situation code is compared with the
    ''' system's DS_SITTRIBUTARIA column. CD_ITEM is rechecked here even though the caller already
    ''' matched on it.
    ''' </summary>
    Private Function X_Tem_Diferenca(ByRef linhaEcf As Integer, ByRef linhaSistema As Integer) As Boolean
        X_Tem_Diferenca = Not (dgv_Pesquisa_Itens.Rows(linhaEcf).Cells("CD_ITEM").Value = dgv_Sistema_Itens.Rows(linhaSistema).Cells("CD_ITEM_S").Value And dgv_Pesquisa_Itens.Rows(linhaEcf).Cells("CD_MATERIAL").Value = dgv_Sistema_Itens.Rows(linhaSistema).Cells("CD_MATERIAL_S").Value And dgv_Pesquisa_Itens.Rows(linhaEcf).Cells("NR_QUANTIDADE").Value = dgv_Sistema_Itens.Rows(linhaSistema).Cells("NR_QUANTIDADE_S").Value And dgv_Pesquisa_Itens.Rows(linhaEcf).Cells("VL_UNITARIO").Value = dgv_Sistema_Itens.Rows(linhaSistema).Cells("VL_UNITARIO_S").Value And dgv_Pesquisa_Itens.Rows(linhaEcf).Cells("VL_TOTAL").Value = dgv_Sistema_Itens.Rows(linhaSistema).Cells("VL_TOTAL_S").Value And dgv_Pesquisa_Itens.Rows(linhaEcf).Cells("CD_SITUACAO_TRIBUTARIA").Value = dgv_Sistema_Itens.Rows(linhaSistema).Cells("DS_SITTRIBUTARIA").Value And dgv_Pesquisa_Itens.Rows(linhaEcf).Cells("VL_BASE_ICMS").Value = dgv_Sistema_Itens.Rows(linhaSistema).Cells("VL_BASE_ICMS_S").Value And dgv_Pesquisa_Itens.Rows(linhaEcf).Cells("AL_ICMS").Value = dgv_Sistema_Itens.Rows(linhaSistema).Cells("AL_ICMS_S").Value And dgv_Pesquisa_Itens.Rows(linhaEcf).Cells("VL_DESCONTO_ITEM").Value = dgv_Sistema_Itens.Rows(linhaSistema).Cells("VL_DESCONTO_ITEM_S").Value And dgv_Pesquisa_Itens.Rows(linhaEcf).Cells("VL_ACRESCIMO_ITEM").Value = dgv_Sistema_Itens.Rows(linhaSistema).Cells("VL_ACRESCIMO_ITEM_S").Value And dgv_Pesquisa_Itens.Rows(linhaEcf).Cells("X_CANCELADO").Value = dgv_Sistema_Itens.Rows(linhaSistema).Cells("X_CANCELADO_S").Value)
    End Function

End Class
