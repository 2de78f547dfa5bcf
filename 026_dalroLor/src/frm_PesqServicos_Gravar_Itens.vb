' Lets the user search products or services, type quantities in the grid and write each qualifying
' row as a new line of the service order open in frm_Ordem_Servico_Servicos. Load and Shown read
' filial, system, budget, requisition and user settings, and may prefill the search from the
' calling form named in Variaveis.frm_Nome. Pesquisar builds a filter, adds a NOT IN list from
' Verifica_Item_Duplicado_Gravar_Item, and binds the chosen view to the grid through Bs_Pesquisa.
' Selecionar prices each row, optionally through Get_Tabela_Preco, inserts it into
' TBL_ORDEM_SERVICO_SERVICOS and adds its code to Cod_Item_Ocultar, so later searches in the same
' session hide what was already written. The save and search buttons send simulated keys, so both
' reach the form's KeyDown handler.
Imports dalroLor.Procedures
Public Class frm_PesqServicos_Gravar_Itens

    ''' <summary>
    ''' Name of the text box on a report form whose typed text Get_Campo_Digitado_Relatorios copies
    ''' into the search; it is set only for frm_Rel_Compras and cleared at the end of Shown.
    ''' </summary>
    Private txt_Relatorio As String
    Private lbl_Relatorio As String

    ''' <summary>
    ''' Loaded from X_NOME_VENDA_MATERIAIS of the current filial, and False when the filial row is
    ''' missing.
    ''' </summary>
    Private X_Nome_Venda_Produto As Boolean

    ''' <summary>
    ''' True when the search text came from the calling form; Shown then runs the search at once,
    ''' Selecionar skips sending TAB, and FormClosed resets it.
    ''' </summary>
    Private X_Pesquisa_Nome_Digitado As Boolean = False
    ''' <summary>
    ''' Read from system settings in Shown; when True, identification-code searches also append the
    ''' text returned by Get_Materiais_Codigo_Identificacao inside the same condition.
    ''' </summary>
    Private X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
    Private X_Cod_Identificacao_OBS As Boolean = False

    ''' <summary>
    ''' From budget settings; when True, Selecionar asks Get_Tabela_Preco for the client's price
    ''' table before writing each row.
    ''' </summary>
    Private X_Validar_Comissao_Tabela_Preco As Boolean = False

    ''' <summary>
    ''' Comma-terminated list of codes written in this session, for example "12,34,"; it is emptied
    ''' on Load, grown by Selecionar and turned into a NOT IN clause by
    ''' Verifica_Item_Duplicado_Gravar_Item.
    ''' </summary>
    Private Cod_Item_Ocultar As String = ""

    ''' <summary>
    ''' Loaded from budget, requisition and user settings in Shown; the requisition flag can show
    ''' the discount column for service-order callers and the user flag can hide it again.
    ''' </summary>
    Private X_Habilitar_Desconto_Orcamento As Boolean = False
    Private X_Habilitar_Desconto_Requisicao As Boolean = False
    Private X_Permitir_Desconto_Item As Boolean = False

    ''' <summary>
    ''' Caller form name copied from Variaveis.frm_Nome in Shown; the Select Case blocks branch on
    ''' it, and only frm_Ordem_Servico_Servicos leads Selecionar to write rows.
    ''' </summary>
    Private frm_Chamou_Pesquisa As String = ""

    ''' <summary>
    ''' Kept as strings because Get_Tabela_Preco fills them by reference; Pr_Comissao_Item keeps the
    ''' last positive commission found, since Selecionar does not reset it between rows.
    ''' </summary>
    Private Pr_Desconto As String = "0"
    Private Pr_Comissao_Item As String = "0"

    ''' <summary>
    ''' Price table code of the last client looked up, set by Get_Tabela_Preco and emptied at the
    ''' start of each lookup.
    ''' </summary>
    Private Cod_Tabela_Preco As String = ""

    ''' <summary>
    ''' Decimal places for quantities, read from the filial settings and applied to the quantity
    ''' column's number format.
    ''' </summary>
    Private Numero_Casas_Decimais_Quantidade As Integer

    ''' <summary>
    ''' View name of the last search; Verifica_Item_Duplicado_Gravar_Item counts rows in this same
    ''' view, so it must be set before that check runs with X_Sem_Registro True.
    ''' </summary>
    Private Ds_Tabela_Pesquisa As String = ""

    Private Dt_Adapter As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Ds_Pesquisa holds the fetched rows; Bs_Pesquisa is replaced on each search and feeds both
    ''' the navigator and the grid.
    ''' </summary>
    Private Ds_Pesquisa As New DataSet
    Private Bs_Pesquisa As New BindingSource

    ''' <summary>
    ''' Reads the current filial's row by Codigo_Filial and Codigo_Empresa and applies its sale-name
    ''' flag and quantity decimal places; it needs the NR_QUANTIDADE_VENDA column to exist, and Load
    ''' calls it after Alinha_Header.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()

        Try

            ' DoEvents lets the status text repaint before the query blocks the form.
            st_Pesquisa.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            Dim RsDados As New ADODB.Recordset
            Dim Ds_Sql As String = ""

            With RsDados

                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Ds_Sql = "SELECT X_NOME_VENDA_MATERIAIS, NR_CASAS_DECIMAIS_QUANTIDADES FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa

                ' Abrir_RecordSet receives the method and form names along with the SQL and opens
                ' RsDados, whose RecordCount is read next.
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RsDados, Ds_Sql)

                Ds_Sql = ""

                If .RecordCount > 0 Then

                    If .Fields("X_NOME_VENDA_MATERIAIS").Value = True Then
                        X_Nome_Venda_Produto = True
                    Else
                        X_Nome_Venda_Produto = False
                    End If

                    Numero_Casas_Decimais_Quantidade = .Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value

                    ' Zero keeps the designer format; for example 3 sets "n3", so a quantity of
                    ' 1.5 shows with three decimals.
                    If Numero_Casas_Decimais_Quantidade > 0 Then
                        dgv_Pesquisa.Columns("NR_QUANTIDADE_VENDA").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Quantidade
                    End If

                Else
                    X_Nome_Venda_Produto = False
                End If

                .Close()

            End With

            RsDados = Nothing

            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception
            ' Errors are reported through Trata_Erros with the method name appended; most handlers
            ' in this form follow the same pattern.
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Takes button images by fixed index from frm_Principal.img_Menus, so that list must hold at
    ''' least twelve images for index 11 to exist.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try

            ' The navigator shares the main menu image list.
            Nav_Bar.ImageList = frm_Principal.img_Menus

            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)

            btn_MultiSelecao.Image = frm_Principal.img_Menus.Images(11)

            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Builds a row filter from the chosen field and method, adds the promotion date window and the
    ''' duplicate exclusion, then loads the matching view into Ds_Pesquisa and binds it. X_Promocao
    ''' picks the promotion view and shows DT_PROMOCAO; every call in this form passes False.
    ''' </summary>
    Private Sub Pesquisar(X_Promocao As Boolean)

        Try

            ' Old rows and the binding are dropped before the text is validated, so a rejected
            ' search still leaves the grid without rows.
            Ds_Pesquisa.Clear()
            Bs_Pesquisa = New BindingSource

            If Not Get_Texto_Pesquisa(txt_Texto, True) Then Exit Sub

            ' CD_MATERIAL > 0 makes the filter valid on its own, so each later clause can begin
            ' with AND.
            Dim Ds_Filtro As String = "(CD_MATERIAL > 0)"

            If Trim(txt_Texto.Text) <> "" Then

                Select Case cmb_Campos.SelectedIndex
                    Case 0
                        ' Val turns non-numeric text into 0, which together with the base clause
                        ' matches nothing.
                        Ds_Filtro += " AND (CD_MATERIAL = " & Val(txt_Texto.Text) & ")"
                    Case 1

                        ' Method 0 matches from the start of the field and any other method
                        ' matches anywhere; single quotes are doubled so the typed text stays
                        ' inside one SQL string literal.
                        If cmb_Metodo.SelectedIndex = 0 Then
                            Ds_Filtro += " AND (DS_MATERIAL_NF Like '" & Replace(txt_Texto.Text, "'", "''") & "%')"
                        Else
                            Ds_Filtro += " AND (DS_MATERIAL_NF Like '%" & Replace(txt_Texto.Text, "'", "''") & "%')"
                        End If

                    Case 2

                        If cmb_Metodo.SelectedIndex = 0 Then
                            Ds_Filtro += " AND (CD_CODBARRA Like '" & Replace(txt_Texto.Text, "'", "''") & "%')"
                        Else
                            Ds_Filtro += " AND (CD_CODBARRA Like '%" & Replace(txt_Texto.Text, "'", "''") & "%')"
                        End If

                    Case 3

                        ' With linked identification codes, the text from
                        ' Get_Materiais_Codigo_Identificacao is placed before the closing
                        ' parenthesis, so it joins the LIKE test inside one condition.
                        If Not X_Pesquisa_Cod_Identificacao_Vinculado Then

                            If cmb_Metodo.SelectedIndex = 0 Then
                                Ds_Filtro += " AND (CD_IDENTIFICACAO Like '" & Replace(txt_Texto.Text, "'", "''") & "%')"
                            Else
                                Ds_Filtro += " AND (CD_IDENTIFICACAO Like '%" & Replace(txt_Texto.Text, "'", "''") & "%')"
                            End If

                        Else

                            If cmb_Metodo.SelectedIndex = 0 Then
                                Ds_Filtro += " AND (CD_IDENTIFICACAO Like '" & Replace(txt_Texto.Text, "'", "''") & "%'" & Get_Materiais_Codigo_Identificacao(txt_Texto.Text, True, False) & ")"
                            Else
                                Ds_Filtro += " AND (CD_IDENTIFICACAO Like '%" & Replace(txt_Texto.Text, "'", "''") & "%'" & Get_Materiais_Codigo_Identificacao(txt_Texto.Text, True, False) & ")"
                            End If

                        End If

                End Select

            End If

            If Not X_Promocao Then
                dgv_Pesquisa.Columns("DT_PROMOCAO").Visible = False
            Else
                dgv_Pesquisa.Columns("DT_PROMOCAO").Visible = True
            End If

            If X_Promocao Then
                Select Case frm_Chamou_Pesquisa
                    Case "frm_Ordem_Servico_Servicos"
                        ' Both ends compare against the order's emission date formatted as
                        ' two-digit year, month and day, so a promotion qualifies when that text
                        ' lies between DT_INICIO and DT_FIM inclusive; other callers add no date
                        ' window.
                        Ds_Filtro += " AND  (DT_INICIO <= '" & Format(CDate(frm_Ordem_Servico_Servicos.lab_DtEmissao.Text), "yyMMdd") & "' AND DT_FIM >= '" & Format(CDate(frm_Ordem_Servico_Servicos.lab_DtEmissao.Text), "yyMMdd") & "')"

                End Select
            End If

            ' The NOT IN list is added before Monta_Filtro_Like and
            ' Filtro_Binding_Source_Pesquisa, so it is part of whatever they return, and the
            ' empty-result check below receives that returned text.
            Call Verifica_Item_Duplicado_Gravar_Item(False, Ds_Filtro)

            ' Monta_Filtro_Like runs only for the contains method.
            If cmb_Metodo.SelectedIndex = 1 Then
                Ds_Filtro = Monta_Filtro_Like(Ds_Filtro, txt_Texto)
            End If

            Ds_Filtro = Filtro_Binding_Source_Pesquisa(Ds_Filtro)

            If Not X_Promocao Then
                Ds_Tabela_Pesquisa = "SEL_MATERIAIS_PESQUISA_GRAVAR_ITEM"
            Else
                Ds_Tabela_Pesquisa = "SEL_MATERIAIS_PESQUISA_GRAVAR_ITEM_PROMOCAO"
            End If

            ' Rows come back sorted by product name; Ordenar_Dados_Configuracao_Usuario may
            ' reorder the binding after the load.
            Dim Ds_Sql As String = "SELECT * FROM DBO." & Ds_Tabela_Pesquisa & " WHERE (" & Ds_Filtro & ") ORDER BY DS_MATERIAL_NF"

            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            Call Loading_Inicia(False)

            ' Set_Data_Pesquisa fills Ds_Pesquisa under the view name, which is why DataMember
            ' uses that same table name.
            Call Set_Data_Pesquisa(Ds_Sql, Ds_Pesquisa, Ds_Tabela_Pesquisa, 0)

            Bs_Pesquisa.DataSource = Ds_Pesquisa
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables(Ds_Tabela_Pesquisa).TableName

            Call Ordenar_Dados_Configuracao_Usuario(Bs_Pesquisa)

            Nav_Bar.BindingSource = Bs_Pesquisa

            dgv_Pesquisa.DataSource = Bs_Pesquisa

            ' With no rows, the duplicate check chooses between the "already entered" and "not
            ' found" messages; otherwise focus moves to the first row's quantity cell when that
            ' column is shown, ready for typing.
            If dgv_Pesquisa.RowCount = 0 Then
                Call Verifica_Item_Duplicado_Gravar_Item(True, Ds_Filtro)
            Else
                dgv_Pesquisa.Focus()
                If dgv_Pesquisa.Columns("NR_QUANTIDADE_VENDA").Visible Then
                    dgv_Pesquisa.CurrentCell = dgv_Pesquisa.Item("NR_QUANTIDADE_VENDA", 0)
                End If
            End If

            If dgv_Pesquisa.RowCount > 0 Then
                Select Case frm_Chamou_Pesquisa
                    Case "frm_Ordem_Servico_Servicos"

                End Select
            End If

            Call Loading_Fim(False)

            Ds_Filtro = String.Empty
            Ds_Sql = String.Empty

            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' This has two modes. With X_Sem_Registro False, it appends a NOT IN clause to Filtro. With
    ''' True, it turns that clause into IN and shows the "already entered" or "not found" message.
    ''' Nothing is excluded when Variaveis.X_Permitir_Item_Duplicado is set. For callers not listed,
    ''' dgv_Registro stays an empty grid, so only Cod_Item_Ocultar counts.
    ''' </summary>
    Private Sub Verifica_Item_Duplicado_Gravar_Item(X_Sem_Registro As Boolean, ByRef Filtro As String)
        Try

            Dim dgv_Registro As New DataGridView

            If Not X_Sem_Registro Then

                If Not Variaveis.X_Permitir_Item_Duplicado Then
                    Select Case frm_Chamou_Pesquisa
                        Case "frm_Ordem_Servico_Servicos"
                            ' For the service order screen, codes already on its detail grid are
                            ' excluded along with this session's codes.
                            dgv_Registro = frm_Ordem_Servico_Servicos.dgv_Detalhamento
                    End Select

                    If dgv_Registro.RowCount > 0 Or Cod_Item_Ocultar <> "" Then

                        Filtro += " AND (CD_MATERIAL NOT IN("

                        If Cod_Item_Ocultar <> "" Then           'ITENS LANÇADOS NA SESSÃO ATUAL
                            Filtro += Cod_Item_Ocultar
                        End If

                        ' Each code is followed by a comma, and Cod_Item_Ocultar already ends in
                        ' one, so the single cut below removes only the last trailing comma.
                        ' Example: "12,34," plus a grid row 56 gives "NOT IN(12,34,56," and then
                        ' "NOT IN(12,34,56))".
                        For X As Int64 = 0 To dgv_Registro.RowCount - 1
                            Filtro += dgv_Registro.Rows(X).Cells("CD_MATERIAL").Value & ","
                        Next X

                        Filtro = Mid(Filtro, 1, Len(Filtro) - 1)
                        Filtro += "))"

                    End If

                End If

            Else

                If Not Variaveis.X_Permitir_Item_Duplicado Then
                    Select Case frm_Chamou_Pesquisa
                        Case "frm_Ordem_Servico_Servicos"
                            dgv_Registro = frm_Ordem_Servico_Servicos.dgv_Detalhamento
                    End Select

                    If dgv_Registro.RowCount > 0 Or Cod_Item_Ocultar <> "" Then

                        ' The search's own filter, with its exclusion list turned into an
                        ' inclusion, counted in the searched view.
                        Filtro = Replace(Filtro, "(CD_MATERIAL NOT IN(", "(CD_MATERIAL IN(")

                        frm_Principal.st_Status.Text = "Aguarde... Verificando Itens Duplicados."
                        Application.DoEvents()

                        ' Matching rows mean the searched item was hidden as a duplicate, not
                        ' that it was missing.
                        If Busca_Count(Ds_Tabela_Pesquisa, Filtro) > 0 Then
                            MsgBox("PRODUTO PESQUISADO JÁ INFORMADO NO LANÇAMENTO ATUAL", vbExclamation + vbOKOnly, My.Application.Info.Title)
                        Else
                            MsgBox("Nenhum Registro Localizado." & vbCr & "Verifique seus Critérios de Pesquisa.", vbInformation + vbOKOnly, My.Application.Info.Title)
                        End If

                    Else
                        ' Nothing was excluded, so the empty result can only be a plain miss.
                        MsgBox("Nenhum Registro Localizado." & vbCr & "Verifique seus Critérios de Pesquisa.", vbInformation + vbOKOnly, My.Application.Info.Title)
                    End If

                Else
                    MsgBox("Nenhum Registro Localizado." & vbCr & "Verifique seus Critérios de Pesquisa.", vbInformation + vbOKOnly, My.Application.Info.Title)
                End If

            End If

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Writes each grid row with a numeric quantity above zero and a sale value above zero as a new
    ''' line of the open service order, then calls GravarMD5 once for that order. With X_Fechar True
    ''' the form closes; with False it stays open with an empty dataset, ready for another search.
    ''' </summary>
    Private Sub Selecionar(Optional X_Fechar As Boolean = True)

        Try

            If dgv_Pesquisa.RowCount > 0 Then

                st_Pesquisa.Text = "Aguarde... Selecionando Dados."
                Application.DoEvents()

                ' EndEdit commits the cell being typed so its quantity is read below.
                dgv_Pesquisa.EndEdit()

                Dim Cb_Pesquisa As New OleDb.OleDbCommandBuilder(Dt_Adapter)
                Dim Ds_Alteracoes As DataTable = Ds_Pesquisa.Tables(0).GetChanges

                ' Shared value reset to zero before any row is written.
                Nr_Indice_Calculo_Peso_Produto = 0

                Select Case frm_Chamou_Pesquisa
                    Case "frm_Ordem_Servico_Servicos"
                        ' Get_Entidade_Especifica is checked for the current row and the order's
                        ' supplier field before anything is written; False stops the whole
                        ' selection.
                        If Not Get_Entidade_Especifica(dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value, frm_Ordem_Servico_Servicos.ed_Fornecedor.Text) Then Exit Sub
                End Select

                Dim Ds_Sql As String = ""
                Dim Ds_Msg_Unidade As String = ""
                Dim Ds_Nat_OP As String = ""

                Dim Vl_Desconto As String = "0"
                Dim Qtde As String = "0"
                Dim Pr_Desconto_Item As String = "0"

                Dim Cd_Ordem As String = ""

                Dim RsDados As New ADODB.Recordset

                With RsDados

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Select Case frm_Chamou_Pesquisa
                        Case "frm_Ordem_Servico_Servicos"
                            ' Rows without a numeric quantity, or with quantity zero, are skipped
                            ' silently; rows with a quantity but no positive VL_VENDA are only
                            ' collected for the warning shown after the loop.
                            For I As Int64 = 0 To dgv_Pesquisa.RowCount - 1
                                If IsNumeric(dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_VENDA").Value) Then

                                    If CDbl(dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_VENDA").Value) > 0 Then

                                        If CDbl(dgv_Pesquisa.Rows(I).Cells("VL_VENDA").Value) <= 0 Then
                                            Ds_Msg_Unidade += "Produto: " & Format(CDbl(dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value), "000000000") & " - " & dgv_Pesquisa.Rows(I).Cells("DS_MATERIAL_NF").Value & vbCrLf
                                        End If

                                        If CDbl(dgv_Pesquisa.Rows(I).Cells("VL_VENDA").Value) > 0 Then

                                            Select Case frm_Chamou_Pesquisa
                                                Case "frm_Ordem_Servico_Servicos"
                                                    ' CLng then CStr normalises the order number text,
                                                    ' so "00042" becomes "42"; text that is not a number
                                                    ' raises and ends the loop in the Catch.
                                                    Cd_Ordem = CStr(CLng(frm_Ordem_Servico_Servicos.ed_Ordem.Text))
                                            End Select

                                            ' Vl_Desconto holds the unit price used for the line:
                                            ' first VL_VENDA, then the filial price from
                                            ' Get_Tabela_Preco_Filial for the emission date, then
                                            ' the client table price when enabled, and last the
                                            ' promotion value when it is positive and its column
                                            ' is visible.
                                            Vl_Desconto = CDbl(dgv_Pesquisa.Rows(I).Cells("VL_VENDA").Value)
                                            Qtde = CDbl(dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_VENDA").Value)

                                            Select Case frm_Chamou_Pesquisa
                                                Case "frm_Ordem_Servico_Servicos"
                                                    Vl_Desconto = Get_Tabela_Preco_Filial(dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value, Vl_Desconto, "", "", frm_Ordem_Servico_Servicos.lab_DtEmissao.Text, "")
                                            End Select

                                            If X_Validar_Comissao_Tabela_Preco Then

                                                Select Case frm_Chamou_Pesquisa
                                                    Case "frm_Ordem_Servico_Servicos"
                                                        ' Fills Vl_Desconto, the field Pr_Desconto,
                                                        ' Pr_Desconto_Item and Pr_Comissao_Item by
                                                        ' reference, with -1 passed for both the payment
                                                        ' form and carteira codes.
                                                        Call Get_Tabela_Preco(dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value, frm_Ordem_Servico_Servicos.ed_Fornecedor.Text, "-1", "-1", Vl_Desconto, Pr_Desconto, Pr_Desconto_Item, Qtde, Pr_Comissao_Item)
                                                End Select

                                            End If

                                            If IsNumeric(dgv_Pesquisa.Rows(I).Cells("VL_PROMOCAO").Value) And dgv_Pesquisa.Columns("VL_PROMOCAO").Visible Then
                                                If CDbl(dgv_Pesquisa.Rows(I).Cells("VL_PROMOCAO").Value) > 0 Then
                                                    Vl_Desconto = CDbl(dgv_Pesquisa.Rows(I).Cells("VL_PROMOCAO").Value)
                                                End If
                                            End If

                                            st_Pesquisa.Text = "Aguarde... Iniciando Gravação."
                                            Application.DoEvents()

                                            With RsDados

                                                ' Closed first because it is still open from the
                                                ' previous row's insert.
                                                If .State = 1 Then
                                                    .Close()
                                                End If

                                                Ds_Sql = "SELECT * FROM DBO.TBL_ORDEM_SERVICO_SERVICOS WHERE (CD_ORDEM = " & Cd_Ordem & ")"

                                                ' Opened with a dynamic cursor and optimistic
                                                ' locking so AddNew and Update can insert through
                                                ' it.
                                                .Open(Ds_Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                                                Ds_Sql = String.Empty

                                                .AddNew()

                                                .Fields("CD_USUARIO").Value = Codigo_Usuario
                                                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                                                .Fields("CD_ORDEM").Value = Cd_Ordem

                                                ' Busca_MaxItem is asked for this order on every
                                                ' row, after the previous row's Update, so it sees
                                                ' lines inserted earlier in the same loop.
                                                .Fields("CD_ITEM").Value = Busca_MaxItem("CD_ITEM", "TBL_ORDEM_SERVICO_SERVICOS", "CD_ORDEM = " & Cd_Ordem)

                                                .Fields("CD_SERVICO").Value = dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value
                                                .Fields("DS_SERVICO").Value = dgv_Pesquisa.Rows(I).Cells("DS_MATERIAL_NF").Value

                                                .Fields("NR_QUANTIDADE").Value = CDbl(Qtde)
                                                .Fields("VL_UNITARIO").Value = CDbl(Vl_Desconto)

                                                ' VL_TOTAL is the final unit price times the
                                                ' quantity cell, for example 20 × 2 = 40.
                                                .Fields("VL_TOTAL").Value = (CDbl(Vl_Desconto) * CDbl(dgv_Pesquisa.Rows(I).Cells("NR_QUANTIDADE_VENDA").Value))

                                                If Not IsDBNull(dgv_Pesquisa.Rows(I).Cells("DS_OBS_VENDA").Value) Then
                                                    If Trim(dgv_Pesquisa.Rows(I).Cells("DS_OBS_VENDA").Value) <> "" Then
                                                        .Fields("DS_OBS").Value = Trim(dgv_Pesquisa.Rows(I).Cells("DS_OBS_VENDA").Value)
                                                    End If
                                                End If

                                                ' A positive percentage stores both the rate and the
                                                ' amount taken from VL_TOTAL: 10 percent of a total
                                                ' of 40 gives VL_DESCONTO 4. This replaces any
                                                ' Pr_Desconto_Item value that came from
                                                ' Get_Tabela_Preco.
                                                If IsNumeric(dgv_Pesquisa.Rows(I).Cells("PR_DESCONTO_ITEM").Value) Then
                                                    If CDbl(dgv_Pesquisa.Rows(I).Cells("PR_DESCONTO_ITEM").Value) > 0 Then

                                                        Pr_Desconto_Item = .Fields("VL_TOTAL").Value * (CDbl(dgv_Pesquisa.Rows(I).Cells("PR_DESCONTO_ITEM").Value) / 100)

                                                        .Fields("VL_DESCONTO").Value = CDbl(Pr_Desconto_Item)
                                                        .Fields("PR_DESCONTO").Value = CDbl(dgv_Pesquisa.Rows(I).Cells("PR_DESCONTO_ITEM").Value)
                                                    End If
                                                End If

                                                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                                                .Update()
                                                ' Only rows that reached Update are added, so a
                                                ' failed insert is not hidden from the next search.
                                                Cod_Item_Ocultar = Cod_Item_Ocultar & dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value & ","

                                            End With

                                        End If

                                    End If
                                End If

                            Next I

                    End Select

                    If .State = 1 Then
                        .Close()
                    End If

                End With

                RsDados = Nothing

                ' Lists products skipped for zero or negative value, with codes padded to nine
                ' digits.
                If Trim(Ds_Msg_Unidade) <> "" Then
                    MsgBox("ALGUNS ITENS NÃO FORAM IMPORTADOS!" & vbCrLf & "VALOR DE VENDA INVÁLIDO" & vbCrLf & vbCrLf & Ds_Msg_Unidade, vbExclamation + vbOKOnly, My.Application.Info.Title)
                End If

                If Trim(Ds_Nat_OP) <> "" Then
                    MsgBox("ALGUNS ITENS SEM NATUREZA DE ESTOQUE!" & vbCrLf & vbCrLf & Ds_Nat_OP, vbExclamation + vbOKOnly, My.Application.Info.Title)
                End If

                ' Runs once for the whole selection, after all inserts.
                Call GravarMD5(String.Format("CD_ORDEM = {0}", Cd_Ordem), "TBL_ORDEM_SERVICO_SERVICOS", "")

                If Not X_Pesquisa_Nome_Digitado Then
                    SendKeys.Send("{TAB}")
                End If

                If X_Fechar Then
                    Me.Close()
                Else
                    ' Clear empties the bound rows before the reference is replaced, so the grid
                    ' shows nothing and the next Pesquisar fills the new DataSet.
                    Ds_Pesquisa.Clear()
                    Ds_Pesquisa = Nothing
                    Ds_Pesquisa = New DataSet
                End If

            End If

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' When the caller is a report form (name starting with frm_Rel_), scans the active MDI child
    ''' for the control named in txt_Relatorio and, if its text is non-blank and not numeric,
    ''' prefills a contains-search by name. Only controls inside a top-level Panel, and one GroupBox
    ''' or Panel below it, are reached.
    ''' </summary>
    Private Sub Get_Campo_Digitado_Relatorios()

        Try

            If Mid(Variaveis.frm_Chamou, 1, 8) = "frm_Rel_" Then

                For Each xTabControlReps In frm_Principal.ActiveMdiChild.Controls
                    If TypeName(xTabControlReps) = "Panel" Then
                        For Each xTabpageImportRep In xTabControlReps.Controls
                            If TypeName(xTabpageImportRep) = "GroupBox" Or TypeName(xTabpageImportRep) = "Panel" Then
                                For Each xControle In xTabpageImportRep.Controls
                                    If xControle.Name = txt_Relatorio Then
                                        If Not IsNumeric(xControle.Text) Then
                                            If Trim(xControle.Text) <> "" Then
                                                X_Pesquisa_Nome_Digitado = True
                                                cmb_Campos.SelectedIndex = 1
                                                cmb_Metodo.SelectedIndex = 1
                                                txt_Texto.Text = xControle.Text
                                            End If
                                        End If
                                    End If
                                Next xControle
                            End If
                        Next xTabpageImportRep
                    End If
                Next xTabControlReps

            End If

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets header alignments and forces the quantity column visible; AutoGenerateColumns False
    ''' keeps binding from adding columns beyond the designer ones, which the rest of the form
    ''' addresses by name.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            dgv_Pesquisa.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DS_ABREVIATURA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DT_PROMOCAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Pesquisa.Columns("VL_PROMOCAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("VL_VENDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("NR_QUANTIDADE_VENDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Pesquisa.Columns("X_ATIVO_EXTENSO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Pesquisa.Columns("NR_QUANTIDADE_VENDA").Visible = True

            dgv_Pesquisa.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Looks up the client's price table and, within it, the item price for the given payment form
    ''' or carteira, falling back to the row with neither. On a hit with a positive unit price it
    ''' overwrites Vl_Unitario and Pr_Desconto, sets Pr_Comissao_Item when the commission is
    ''' positive, and computes Vl_Desconto as an amount. Non-numeric product or client codes leave
    ''' every reference argument untouched.
    ''' </summary>
    Private Sub Get_Tabela_Preco(Cod_Produto As String, Cod_Cliente As String, Cod_FrPagto As String, Cod_Carteira As String, ByRef Vl_Unitario As String, ByRef Pr_Desconto As String, ByRef Vl_Desconto As String, ByRef Nr_Quantidade As String, ByRef Pr_Comissao As String)

        Try

            Cod_Tabela_Preco = ""

            If Not IsNumeric(Cod_Produto) Then Exit Sub
            If Not IsNumeric(Cod_Cliente) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Cliente."
            Application.DoEvents()

            Dim RsDados As New ADODB.Recordset

            With RsDados

                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim Ds_Sql As String = "SELECT CD_TABELA_PRECO FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & Cod_Cliente

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RsDados, Ds_Sql)

                Ds_Sql = ""

                ' The client's own CD_TABELA_PRECO takes priority; only when it is not numeric is
                ' the filial- and company-specific view queried instead.
                If .RecordCount > 0 Then

                    If Not IsNumeric(.Fields("CD_TABELA_PRECO").Value) Then
                        .Close()
                        Ds_Sql = "SELECT CD_TABELA_PRECO FROM DBO.SEL_ENTIDADES_TABELA_PRECOS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa & " AND CD_ENTIDADE = " & Cod_Cliente

                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RsDados, Ds_Sql)

                        Ds_Sql = ""

                    End If

                End If

                ' RecordCount is read again, so after the fallback query it describes that result;
                ' with no client row at all, nothing is priced.
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("CD_TABELA_PRECO").Value) Then

                        Dim Cod_Tabela_Preco_Cliente As Int64 = .Fields("CD_TABELA_PRECO").Value

                        Cod_Tabela_Preco = .Fields("CD_TABELA_PRECO").Value

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Forma Pagamento."
                        Application.DoEvents()

                        .Close()

                        ' With the -1 codes passed by Selecionar, the OR clause matches only rows
                        ' stored with -1 in either column.
                        Ds_Sql = "SELECT VL_UNITARIO, PR_COMISSAO, PR_DESCONTO FROM DBO.SEL_TABELA_PRECOS_ITENS WHERE CD_TABELA_PRECO = " & Cod_Tabela_Preco_Cliente & " AND CD_MATERIAL = " & Cod_Produto & " AND (CD_FORMA_PAGAMENTO = " & Cod_FrPagto & " OR CD_CARTEIRA = " & Cod_Carteira & ")"

                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RsDados, Ds_Sql)

                        Ds_Sql = ""

                        If .RecordCount > 0 Then
                            ' A matching row whose unit price is zero or less leaves the values
                            ' unchanged and does not fall back to the general row.
                            If CDbl(.Fields("VL_UNITARIO").Value) > 0 Then
                                Vl_Unitario = .Fields("VL_UNITARIO").Value
                                Pr_Desconto = .Fields("PR_DESCONTO").Value
                                If CDbl(.Fields("PR_COMISSAO").Value) > 0 Then
                                    Pr_Comissao_Item = .Fields("PR_COMISSAO").Value
                                End If

                                If Pr_Desconto > 0 Then
                                    ' The discount is an amount for the whole quantity: unit 10,
                                    ' quantity 3 and 5 percent give (10 × 3) × 0.05 = 1.5, with
                                    ' the strings converted implicitly for the arithmetic.
                                    Vl_Desconto = ((Vl_Unitario * Nr_Quantidade) * (Pr_Desconto / 100))
                                End If

                            End If
                        Else
                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Produto."
                            Application.DoEvents()

                            .Close()

                            ' Fallback: the product's general row in the same table, with no
                            ' payment form and no carteira.
                            Ds_Sql = "SELECT VL_UNITARIO, PR_COMISSAO, PR_DESCONTO FROM DBO.SEL_TABELA_PRECOS_ITENS WHERE CD_TABELA_PRECO = " & Cod_Tabela_Preco_Cliente & " AND CD_MATERIAL = " & Cod_Produto & " AND CD_FORMA_PAGAMENTO IS NULL AND CD_CARTEIRA IS NULL"

                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RsDados, Ds_Sql)

                            Ds_Sql = ""

                            If .RecordCount > 0 Then
                                If CDbl(.Fields("VL_UNITARIO").Value) > 0 Then
                                    Vl_Unitario = .Fields("VL_UNITARIO").Value
                                    Pr_Desconto = .Fields("PR_DESCONTO").Value
                                    If CDbl(.Fields("PR_COMISSAO").Value) > 0 Then
                                        Pr_Comissao_Item = .Fields("PR_COMISSAO").Value
                                    End If

                                    If Pr_Desconto > 0 Then
                                        Vl_Desconto = ((Vl_Unitario * Nr_Quantidade) * (Pr_Desconto / 100))
                                    End If

                                End If
                            End If
                        End If

                    End If

                End If

                .Close()

            End With

            RsDados = Nothing

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Index 3, the identification code, keeps the previous status text.
    ''' </summary>
    Private Sub txt_Texto_GotFocus(sender As Object, e As EventArgs) Handles txt_Texto.GotFocus

        Try

            ComFocus(Me, txt_Texto, "", 0)

            Select Case cmb_Campos.SelectedIndex
                Case 0
                    st_Pesquisa.Text = "Código do Produto."
                Case 1
                    st_Pesquisa.Text = "Nome do Produto."
                Case 2
                    st_Pesquisa.Text = "Código de Barras."
            End Select

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Clears the shared caller variables so the next opening reads its caller afresh, and resets
    ''' the typed-name flag.
    ''' </summary>
    Private Sub frm_PesqServicos_Gravar_Itens_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try

            Variaveis.frm_Nome = String.Empty
            Variaveis.frm_Chamou = String.Empty

            frm_Chamou_Pesquisa = String.Empty

            X_Pesquisa_Nome_Digitado = False

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Ctrl+F12 writes and closes; the configured save key writes and keeps the form open,
    ''' returning focus to the search box; the configured search key reruns the search. The save key
    ''' does nothing while btn_Salvar is hidden, as it is for frm_Orcamentos_Balcao_Estoque.
    ''' </summary>
    Private Sub frm_PesqServicos_Gravar_Itens_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try

            If e.Modifiers = Keys.Control Then
                If e.KeyCode = Keys.F12 Then
                    Call Selecionar()
                End If
            Else
                If e.KeyCode = Variaveis.Cd_Salvar And e.Shift = False Then
                    If btn_Salvar.Visible = False Then Exit Sub

                    e.Handled = False

                    Selecionar(False)

                    Application.DoEvents()

                    If txt_Texto.Enabled Then
                        txt_Texto.Focus()
                    End If

                ElseIf e.KeyCode = Variaveis.Cd_Pesquisar And e.Shift = False Then

                    e.Handled = False

                    Call Pesquisar(False)
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Enter is swallowed at form level and Escape closes the form.
    ''' </summary>
    Private Sub frm_PesqServicos_Gravar_Itens_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        Try

            Select Case Asc(e.KeyChar)
                Case 13
                    e.Handled = True
                Case 27
                    Me.Close()
            End Select

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Enter in the search box runs the search directly.
    ''' </summary>
    Private Sub txt_Texto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Texto.KeyDown
        Try

            If e.KeyCode = Keys.Enter Then
                Call Pesquisar(False)
            End If

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The code field passes each key through Numeros and the other fields through Letras, and the
    ''' returned value replaces the typed character.
    ''' </summary>
    Private Sub txt_Texto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Texto.KeyPress

        Try

            Select Case cmb_Campos.SelectedIndex
                Case 0
                    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
                Case Else
                    e.KeyChar = Letras(e.KeyChar, False)
            End Select

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Changing the method reruns the search only when there is text to search for.
    ''' </summary>
    Private Sub cmb_Metodo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Metodo.SelectedIndexChanged
        Try

            If Trim(txt_Texto.Text) <> "" Then
                Call Pesquisar(False)
            End If

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Code searches are exact, so the method box is disabled for them; the text is cleared on
    ''' every change, which is why callers set this index before filling txt_Texto.
    ''' </summary>
    Private Sub cmb_Campos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Campos.SelectedIndexChanged
        Try

            Select Case cmb_Campos.SelectedIndex
                Case 0
                    cmb_Metodo.Enabled = False
                Case Else
                    cmb_Metodo.Enabled = True
            End Select

            txt_Texto.Text = ""
            txt_Texto.Focus()

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' SemFocus undoes the highlight that ComFocus applied in GotFocus.
    ''' </summary>
    Private Sub txt_Texto_LostFocus(sender As Object, e As EventArgs) Handles txt_Texto.LostFocus
        SemFocus(Me, txt_Texto, 1)
    End Sub


    ''' <summary>
    ''' Runs before Shown: aligns columns, applies filial settings, empties the data and the session
    ''' list, and hides the promotion columns; Selecionar uses VL_PROMOCAO only while its column is
    ''' visible.
    ''' </summary>
    Private Sub frm_PesqServicos_Gravar_Itens_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Call Alinha_Header()
            Call Carrega_Configuracoes_Filial()

            Ds_Pesquisa.Clear()

            Cod_Item_Ocultar = ""

            Dim Ds_Configuracao As New DataSet

            Ds_Configuracao = Get_Configuracoes_Padrao_Sistema()
            If Ds_Configuracao.Tables.Count > 0 Then
                If Ds_Configuracao.Tables(0).Rows.Count Then
                End If
            End If

            dgv_Pesquisa.Columns("VL_PROMOCAO").Visible = False
            dgv_Pesquisa.Columns("DT_PROMOCAO").Visible = False

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the caller from Variaveis.frm_Nome, loads the setting flags, adapts the grid to the
    ''' caller and, when the caller's text gives a product name, runs the search immediately.
    ''' </summary>
    Private Sub frm_PesqServicos_Gravar_Itens_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Dim Ds_Configuracao As New DataSet
        Dim Ds_Configuracao_Filial As New DataSet
        Dim Ds_Configuracao_Empresa As New DataSet

        Dim Ds_Configuracao_Orcamento As New DataSet
        Dim Ds_Configuracao_Requisicao As New DataSet

        Dim Ds_Configuracao_Usuario As New DataSet

        Try

            Call Carrega_Imagens()
            Call Dicas_BarraMenu(Me, Nav_Bar)
            Call Carrega_Configuracoes_Formulario(Me)

            frm_Chamou_Pesquisa = Variaveis.frm_Nome

            ' Default search is by name with contains matching; setting these fires the combo
            ' handlers, which clear txt_Texto.
            cmb_Campos.SelectedIndex = 1
            cmb_Metodo.SelectedIndex = 1

            Ds_Configuracao = Get_Configuracoes_Padrao_Sistema()
            If Ds_Configuracao.Tables.Count > 0 Then
                If Ds_Configuracao.Tables(0).Rows.Count > 0 Then
                    ' Values go through ToString and then an implicit conversion to Boolean, so
                    ' "True" and "False" convert, while other text raises, goes to Trata_Erros and
                    ' skips the rest of Shown.
                    X_Pesquisa_Cod_Identificacao_Vinculado = Ds_Configuracao.Tables(0).Rows(0).Item("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString
                    X_Cod_Identificacao_OBS = Ds_Configuracao.Tables(0).Rows(0).Item("X_IDENTIFICACAO_MATERIAL_OBS").ToString
                End If
            End If

            Ds_Configuracao_Filial = Get_Configuracoes_Filial()
            If Ds_Configuracao_Filial.Tables.Count > 0 Then
                If Ds_Configuracao_Filial.Tables(0).Rows.Count Then
                End If
            End If

            Ds_Configuracao_Empresa = Get_Configuracoes_Empresa()
            If Ds_Configuracao_Empresa.Tables.Count > 0 Then
                If Ds_Configuracao_Empresa.Tables(0).Rows.Count Then
                End If
            End If

            Ds_Configuracao_Orcamento = Get_Configuracoes_Orcamentos()
            If Ds_Configuracao_Orcamento.Tables.Count > 0 Then
                If Ds_Configuracao_Orcamento.Tables(0).Rows.Count > 0 Then
                    X_Validar_Comissao_Tabela_Preco = Ds_Configuracao_Orcamento.Tables(0).Rows(0).Item("X_VALIDAR_COMISSAO_TABELA_PRECO").ToString
                    X_Habilitar_Desconto_Orcamento = Ds_Configuracao_Orcamento.Tables(0).Rows(0).Item("X_HABILITAR_DESCONTO_JANELA_GRAVAR_ITENS").ToString
                End If
            End If

            Ds_Configuracao_Requisicao = Get_Configuracoes_Requisicao()
            If Ds_Configuracao_Requisicao.Tables.Count > 0 Then
                If Ds_Configuracao_Requisicao.Tables(0).Rows.Count > 0 Then
                    X_Habilitar_Desconto_Requisicao = Ds_Configuracao_Requisicao.Tables(0).Rows(0).Item("X_HABILITAR_DESCONTO_JANELA_GRAVAR_ITENS").ToString
                End If
            End If

            Ds_Configuracao_Usuario = Get_Configuracoes_Usuario()
            If Ds_Configuracao_Usuario.Tables.Count > 0 Then
                If Ds_Configuracao_Usuario.Tables(0).Rows.Count > 0 Then
                    X_Permitir_Desconto_Item = Ds_Configuracao_Usuario.Tables(0).Rows(0).Item("X_PERMITIR_DESCONTO_ITEM").ToString
                End If
            End If

            btn_MultiSelecao.ToolTipText = "Multi-Seleção - CTRL + F12"

            ' Caller-specific setup; for frm_Orcamentos_Balcao_Estoque the form becomes
            ' browse-only, with no save, no multi-select and no quantity column.
            Select Case frm_Chamou_Pesquisa
                Case "frm_Rel_Compras"
                    txt_Relatorio = "txt_Produto"

                    Call Get_Campo_Digitado_Relatorios()

                Case "frm_Orcamentos_Balcao_Estoque"

                    btn_Salvar.Visible = False
                    btn_MultiSelecao.Visible = False

                    dgv_Pesquisa.Columns("NR_QUANTIDADE_VENDA").Visible = False

                Case "frm_Orcamentos_Balcao"

                    ' Only non-numeric, non-blank product text is taken as a name to search for;
                    ' the combos are set first because their handlers clear txt_Texto.
                    If Not IsNumeric(frm_Orcamentos_Balcao.txt_Produto.Text) Then
                        If Trim(frm_Orcamentos_Balcao.txt_Produto.Text) <> "" Then

                            X_Pesquisa_Nome_Digitado = True

                            cmb_Campos.SelectedIndex = 1
                            cmb_Metodo.SelectedIndex = 1

                            txt_Texto.Text = frm_Orcamentos_Balcao.txt_Produto.Text

                        End If
                    End If

                Case "frm_Orcamentos_Itens"

                    If Not IsNumeric(frm_Orcamentos_Itens.txt_Produto.Text) Then
                        If Trim(frm_Orcamentos_Itens.txt_Produto.Text) <> "" Then

                            X_Pesquisa_Nome_Digitado = True

                            cmb_Campos.SelectedIndex = 1
                            cmb_Metodo.SelectedIndex = 1

                            txt_Texto.Text = frm_Orcamentos_Itens.txt_Produto.Text

                        End If
                    End If

            End Select

            ' Cleared after use so a later opening by another caller does not scan for an old
            ' control name.
            txt_Relatorio = ""
            lbl_Relatorio = ""

            If X_Pesquisa_Nome_Digitado Then
                Call Pesquisar(False)
            End If

            ' The discount column is shown for service orders when the requisition setting allows
            ' it, then hidden whenever the user lacks permission, so the user setting decides
            ' last.
            Select Case frm_Chamou_Pesquisa
                Case "frm_Ordem_Servico_Servicos"
                    If X_Habilitar_Desconto_Requisicao Then
                        dgv_Pesquisa.Columns("PR_DESCONTO_ITEM").Visible = True
                    End If
            End Select

            If Not X_Permitir_Desconto_Item Then
                dgv_Pesquisa.Columns("PR_DESCONTO_ITEM").Visible = False
            End If

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_MultiSelecao_Click(sender As Object, e As EventArgs) Handles btn_MultiSelecao.Click

        Call Selecionar()

    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try

            Me.Close()

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try

    End Sub

    Private Sub dgv_Pesquisa_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellContentClick
        Dim Qtd_Registro As Int64 = dgv_Pesquisa.RowCount
    End Sub

    Private Sub dgv_Pesquisa_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_Pesquisa.SelectionChanged
        Dim Qtd_Registro As Int64 = dgv_Pesquisa.RowCount
    End Sub

    Private Sub dgv_Pesquisa_RowErrorTextChanged(sender As Object, e As DataGridViewRowEventArgs) Handles dgv_Pesquisa.RowErrorTextChanged

    End Sub

    Private Sub dgv_Pesquisa_RowErrorTextNeeded(sender As Object, e As DataGridViewRowErrorTextNeededEventArgs) Handles dgv_Pesquisa.RowErrorTextNeeded

    End Sub

    ''' <summary>
    ''' Validates PR_DESCONTO_ITEM of the current row after any cell edit: promotion items and
    ''' percentages above 100 are reset to 0, and a percentage above the payment form's
    ''' PR_MAXIMO_DESCONTO needs approval in frm_Autoriza_Credito or is reset. Example: with a
    ''' maximum of 10, entering 15 asks for approval while 8 passes; a maximum of 0 or a non-numeric
    ''' maximum sets no limit.
    ''' </summary>
    Private Sub dgv_Pesquisa_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellEndEdit

        Dim Pr_Desconto As String = "0"
        Dim Cd_FrPagto As String
        Dim Pr_Maximo_Desconto As String

        If Not IsDBNull(dgv_Pesquisa.CurrentRow.Cells("PR_DESCONTO_ITEM").Value) Then
            Pr_Desconto = dgv_Pesquisa.CurrentRow.Cells("PR_DESCONTO_ITEM").Value
        End If

        ' A blank or non-numeric discount counts as 0, and nothing further is checked.
        If Not IsNumeric(Pr_Desconto) Then
            Pr_Desconto = 0
        End If

        If Pr_Desconto > 0 Then

            If IsNumeric(dgv_Pesquisa.CurrentRow.Cells("VL_PROMOCAO").Value) Then
                If CDbl(dgv_Pesquisa.CurrentRow.Cells("VL_PROMOCAO").Value) > 0 Then
                    dgv_Pesquisa.CurrentRow.Cells("PR_DESCONTO_ITEM").Value = 0
                    MsgBox("PRODUTO EM PROMOÇÃO! NÃO É POSSÍVEL INFORMAR DESCONTO.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            If Pr_Desconto > 100 Then
                MsgBox("PERCENTUAL DO DESCONTO NÃO PODE SER MAIOR QUE O VALOR TOTAL!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                dgv_Pesquisa.CurrentRow.Cells("PR_DESCONTO_ITEM").Value = 0
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando Valor Máximo Desconto Forma de Pagamento."
            Application.DoEvents()

            Pr_Maximo_Desconto = ""
            Cd_FrPagto = ""

            Select Case frm_Chamou_Pesquisa
                Case "frm_Ordem_Servico_Servicos"
                    ' The payment form comes from the service order screen; for any other caller,
                    ' or for non-numeric text, form 0 is queried.
                    Cd_FrPagto = frm_Ordem_Servico_Servicos.lab_FrPagto.Text
            End Select

            If Not IsNumeric(Cd_FrPagto) Then
                Cd_FrPagto = "0"
            End If

            Pr_Maximo_Desconto = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "PR_MAXIMO_DESCONTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & Cd_FrPagto, "", "")

            If Not IsNumeric(Pr_Maximo_Desconto) Then
                Pr_Maximo_Desconto = 0
            End If

            If Pr_Maximo_Desconto > 0 Then
                If CDbl(Pr_Desconto) > CDbl(Pr_Maximo_Desconto) Then
                    MsgBox("O Percentual de Desconto Informado não Autorizado para a Forma de Pagamento Atual." & vbNewLine & "Percentual Máximo de Desconto Configurado: " & Pr_Maximo_Desconto, vbExclamation + vbOKOnly, My.Application.Info.Title)

                    ' frm_Chamou is set to this form before the approval window opens, and that
                    ' window reports back through X_Autorizou_Credito.
                    frm_Chamou = Me.Name

                    Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                    If Not X_Autorizou_Credito Then
                        dgv_Pesquisa.CurrentRow.Cells("PR_DESCONTO_ITEM").Value = 0
                    End If

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Editing controls are reused between cells, so the decimal-key handler is removed first and
    ''' added back only for columns 6 and 7; without the removal it would be attached again on each
    ''' edit.
    ''' </summary>
    Private Sub dgv_Pesquisa_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Pesquisa.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal

        Dim Col As Integer

        Col = CType(sender, DataGridView).CurrentCell.ColumnIndex

        Select Case Col
            Case 6, 7
                AddHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal
        End Select

    End Sub

    ''' <summary>
    ''' An empty value in column 6 or 7 cancels validation, keeping the cell in edit mode until
    ''' something is typed.
    ''' </summary>
    Private Sub dgv_Pesquisa_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgv_Pesquisa.CellValidating
        Try

            Select Case e.ColumnIndex
                Case 6, 7
                    If Trim(e.FormattedValue) = "" Then
                        e.Cancel = True
                    End If
            End Select

        Catch ex As Exception

        End Try
    End Sub

    Private Sub dgv_Pesquisa_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgv_Pesquisa.CellFormatting
        Try

            ' Rows whose X_ATIVO_EXTENSO reads "Não" are tinted through the row's default style.
            If dgv_Pesquisa.Columns(e.ColumnIndex).Name = "X_ATIVO_EXTENSO" Then
                If e.Value IsNot Nothing AndAlso e.Value.ToString() = "Não" Then
                    dgv_Pesquisa.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.MistyRose
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try

            ' Passes the base table and both search views to the information window, one view name
            ' per line.
            Call Informacao_Tabelas(Me, "TBL_MATERIAIS", "SEL_MATERIAIS_PESQUISA_GRAVAR_ITEM" & vbNewLine & "SEL_MATERIAIS_PESQUISA_GRAVAR_ITEM_PROMOCAO")

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try

            ' Sends the configured save key, wrapped in braces as SendKeys expects for a named
            ' key, instead of calling Selecionar, so the button goes through the same path and
            ' checks as the keyboard in KeyDown.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Salvar) & "}")

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try

            ' Sends the configured search key the same way, so the button and the keyboard share
            ' KeyDown's call to Pesquisar.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Pesquisar) & "}")

        Catch ex As Exception
            Call Trata_Erros((ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try

    End Sub

End Class
