' Loads a purchase invoice's header into the form and copies its items into the staging table
' TMP_IMPORTAR_LANCAMENTOS. It also writes pre-calculation other-costs onto staged rows, merges
' staged rows of the same product into summed rows, and handles shortcut keys and closing. All of
' this runs through the shared connection CnBanco, and every staging row is scoped by
' Codigo_Usuario. Codigo_Pesquisado carries the selected code in and is reset to 0 once used.
' Get_Notas_Compras fills lbl_Codigo, which Get_Ordem_Compra_Pre_Calculo reads back as its order
' code. Agrupa_Produtos works only on rows already staged, and closing the form deletes the user's
' staged rows.
Imports dalroLor.ConexaoBd, dalroLor.Funcoes, dalroLor.Variaveis, dalroLor.Procedures

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared


Partial Public Class frm_Importar_Lancamentos
    Inherits System.Windows.Forms.Form

#Region "Desativadas"


    ''' <summary>
    ''' Fills the header controls from SEL_COMPRAS_NOTAFISCAL_ENTRADA for entry Codigo_Pesquisado.
    ''' When a header was found, it inserts that entry's items into the staging table, then
    ''' refreshes the grid. The partial-import choice is offered only when the form was opened from
    ''' frm_Outras_Notas with type "NOTAS DE COMPRA".
    ''' </summary>
    Sub Get_Notas_Compras()

        Try

            ' Zero means no entry was selected, so nothing on the form is touched.
            If Codigo_Pesquisado = 0 Then Exit Sub

            st_Pesquisa.Text = "Aguarde... Buscando NF de Compra."
            ' Lets the status label repaint before the blocking query runs.
            Application.DoEvents()

            Dim Tb_Pedidos As New ADODB.RecordsetClass

            Dim X_Buscar As String = ""
            Dim x_Cabecalho As Boolean = False

            With Tb_Pedidos

                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                X_Buscar = "SELECT * FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA " & _
                           "WHERE (CD_ENTRADA = " & Codigo_Pesquisado & ")"

                .Open(X_Buscar, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                ' Cleared as soon as the query is open, so a repeat call without a new selection
                ' stops at the guard above.
                Codigo_Pesquisado = 0

                X_Buscar = String.Empty

                ' Kept because the recordset is closed before the item step, which is gated on a
                ' header having been found.
                x_Cabecalho = .RecordCount > 0
                If .RecordCount > 0 Then

                    ' Only the telephone, carrier and currency fields are null-checked. A null in
                    ' any other header field raises an error, which is caught below, leaving some
                    ' labels already filled.
                    lbl_Cliente.Text = .Fields("DS_FORNECEDOR").Value
                    lbl_Cidade.Text = .Fields("DS_CIDADE_FORNECEDOR").Value & "/" & .Fields("DS_UF_FORNECEDOR").Value
                    lbl_CNPJ.Text = .Fields("NR_CPFCNPJ_FORNECEDOR").Value
                    ' A null telephone shows as an empty label.
                    lbl_Telefone.Text = IIf(IsDBNull(.Fields("NR_TELEFONE_FORNECEDOR").Value), "", .Fields("NR_TELEFONE_FORNECEDOR").Value)
                    lbl_Codigo.Text = .Fields("CD_ENTRADA").Value
                    txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                    lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                    txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                    lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                    ' An invoice without a carrier clears the carrier boxes. Currency is only
                    ' overwritten when the invoice has it; otherwise the boxes keep their current
                    ' text.
                    If IsNumeric(.Fields("CD_TRANSPORTADOR").Value) Then
                        txt_Transportador.Text = .Fields("CD_TRANSPORTADOR").Value
                    Else
                        txt_Transportador.Text = ""
                    End If
                    If Not IsDBNull(.Fields("DS_TRANSPORTADOR").Value) Then
                        lbl_Transportador.Text = .Fields("DS_TRANSPORTADOR").Value
                    Else
                        lbl_Transportador.Text = ""
                    End If

                    If IsNumeric(.Fields("CD_MOEDA").Value) Then
                        txt_Moeda.Text = .Fields("CD_MOEDA").Value
                    End If
                    If Not IsDBNull(.Fields("DS_MOEDA").Value) Then
                        lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                    End If

                    lbl_DtEmissao.Text = .Fields("DT_ENTRADA").Value

                    txt_Frete.Text = .Fields("CD_FRETE").Value

                    txt_DescCampo = ""

                    frm_Principal.st_Status.Text = "Definindo Tipo de Frete."

                    ' Runs the freight box's validation handler directly with a fresh
                    ' CancelEventArgs, so freight-type handling happens as if the user had left
                    ' the box. Any Cancel it sets is not read.
                    Dim Lc As New System.ComponentModel.CancelEventArgs

                    txt_Frete_Validating(Me, Lc)

                End If

                .Close()

            End With

            '<<<<<<<<<<<ATUALIZAR ITENS

            If x_Cabecalho AndAlso IsNumeric(lbl_Codigo.Text) Then

                st_Pesquisa.Text = "Aguarde... Buscando Itens da NF Compra."
                Application.DoEvents()

                'Verifica se a Nota possui Itens.
                If Busca_Count("TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS", "CD_ENTRADA = " & CLng(lbl_Codigo.Text)) > 0 Then

                    '    Grava Itens.
                    CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " & _
                                    "(CD_LANCAMENTO,          CD_ITEM, CD_ITEM_CADASTRO, CD_MATERIAL,     CD_USUARIO,         CD_CENTRO_CUSTO, NR_QUANTIDADE_SALDO, NR_QUANTIDADE,                                                                               VL_UNITARIO,                                                                           VL_TOTAL, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, DS_MATERIAL, DS_UNIDADE, DS_OBS, AL_ICMS, PR_PIS, PR_COFINS, AL_ICMS_SUBST, VL_ICMS_SUBST, VL_BASE_ICMS_SUBST, NR_MARGEM_SITUACAO_TRIBUTARIA, PR_REDUCAO, AL_IPI, NR_DOCUMENTO, CD_IMPORTACAO, CD_ALMOXARIFADO, CD_LOTE)" & _
                                    "SELECT                                " & CLng(lbl_Codigo.Text) & ", CD_ITEM, CD_ITEM,          CD_MATERIAL, " & Codigo_Usuario & ", CD_CENTRO_CUSTO, NR_QUANTIDADE,       CASE WHEN NR_QUANTIDADE_CONVERTIDA > 0 THEN NR_QUANTIDADE_CONVERTIDA ELSE NR_QUANTIDADE END, CASE WHEN VL_UNITARIO_CONVERTIDO > 0 THEN VL_UNITARIO_CONVERTIDO ELSE VL_UNITARIO END, VL_TOTAL, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, DS_MATERIAL, DS_UNIDADE, DS_OBS, AL_ICMS,  AL_PIS, AL_COFINS, AL_ICMS_SUBST, VL_ICMS_SUBST, VL_BASE_ICMS_SUBST, AL_MARGEM_SUBST,               PR_REDUCAO, AL_IPI, NR_DOCUMENTO, CD_ENTRADA,    CD_ALMOXARIFADO, CD_LOTE " & _
                                    "FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " & _
                                    "WHERE CD_ENTRADA = " & CLng(lbl_Codigo.Text))

                    ' Runs only after the insert, so it sees the newly staged items.
                    Ajusta_NrItens()

                    Carrega_Grid()

                End If

                'Verifica se a PARA TORNAR PARCIAL.
                Select Case frm_Importar
                    Case "frm_Outras_Notas"

                        Select Case cmb_Tipo.Text
                            Case "NOTAS DE COMPRA"

                                cmb_Importar_Parcial.Enabled = True
                                lab_Importar_Parcial.Enabled = True

                                cmb_Importar_Parcial.SelectedIndex = 0
                                X_Atualiza_Quantidades_Parciais = False

                            Case Else

                                cmb_Importar_Parcial.Enabled = False
                                lab_Importar_Parcial.Enabled = False


                        End Select

                    Case Else

                        cmb_Importar_Parcial.Enabled = False
                        lab_Importar_Parcial.Enabled = False

                End Select

            End If

            Codigo_Pesquisado = 0

            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception

            ' The error text carries the method name. Any rows inserted before the failure stay
            ' staged.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Copies VL_OUTROS_CUSTOS from TBL_PRE_CALCULO_IMPORTACAO onto the staged rows whose
    ''' CD_IMPORTACAO is the code in lbl_Codigo and whose CD_ITEM matches CD_ITEM_ORDEM_COMPRA. It
    ''' issues one UPDATE per pre-calculation row. A non-numeric lbl_Codigo makes CLng raise, which
    ''' is caught and reported.
    ''' </summary>
    Sub Get_Ordem_Compra_Pre_Calculo()

        Try

            st_Pesquisa.Text = "Aguarde... Buscando Pré-Cálculo Ordem Compra."
            Application.DoEvents()

            Dim Tb_Pedidos As New ADODB.RecordsetClass

            Dim X_Buscar As String = ""


            With Tb_Pedidos

                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                X_Buscar = "SELECT CD_ITEM_ORDEM_COMPRA, VL_OUTROS_CUSTOS " & _
                           "FROM DBO.TBL_PRE_CALCULO_IMPORTACAO " & _
                           "WHERE (CD_ORDEM_COMPRA = " & CLng(lbl_Codigo.Text) & ")"

                .Open(X_Buscar, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                ' Cleared here as well, so a pending selection is consumed by this call too.
                Codigo_Pesquisado = 0

                X_Buscar = String.Empty

                If .RecordCount > 0 Then

                    Do While Not .EOF

                        st_Pesquisa.Text = "Aguarde... Gravando Outros Custos do Pré-Cálculo."
                        Application.DoEvents()

                        ' CDbl's string form follows the current culture, so the comma is swapped
                        ' for a dot to give SQL a decimal literal. For example, 12,5 becomes 12.5,
                        ' and a value already using a dot is unchanged.
                        CnBanco.Execute("UPDATE DBO.TMP_IMPORTAR_LANCAMENTOS " & _
                                        "SET VL_OUTROS_CUSTOS = " & Replace(CDbl(.Fields("VL_OUTROS_CUSTOS").Value), ",", ".") & " " & _
                                        "WHERE CD_IMPORTACAO = " & CLng(lbl_Codigo.Text) & _
                                        " AND CD_ITEM = " & .Fields("CD_ITEM_ORDEM_COMPRA").Value)

                        .MoveNext()

                    Loop

                End If

                .Close()

            End With

            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

    ''' <summary>
    ''' After confirmation, records the user's distinct import codes in _listaImportacao and
    ''' replaces the user's staged rows with one summed row per distinct product attribute set. It
    ''' then numbers the new rows 1..n under a single import code, refreshes stock and the grid, and
    ''' clears X_Agrupar.
    ''' </summary>
    Private Sub Agrupa_Produtos()

        Try

            ' DefaultButton2 makes No the default answer, and answering No leaves everything
            ' unchanged.
            If MsgBox("Confirma Agrupar Produtos?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub


            st_Pesquisa.Text = "Aguarde... Pesquisando Lançamento Importados."
            Application.DoEvents()

            ' Disabled before any query, so partial import stays off even if the user has no
            ' staged rows.
            lab_Importar_Parcial.Enabled = False
            cmb_Importar_Parcial.Enabled = False


            Dim Tb_Itens As New ADODB.Recordset
            Dim X_Buscar As String = ""
            Dim CD_Importacao As String = ""


            With Tb_Itens

                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                X_Buscar = String.Format("SELECT CD_IMPORTACAO FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = {0}) GROUP BY CD_IMPORTACAO", Codigo_Usuario)

                .Open(X_Buscar, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                X_Buscar = String.Empty

                If .RecordCount > 0 Then

                    Do While Not .EOF

                        st_Pesquisa.Text = "Aguarde... Montando Filtro Códigos Importados."
                        Application.DoEvents()

                        ' _listaImportacao is a form field that may hold codes from earlier calls.
                        ' This check keeps each code in it once, even though GROUP BY already
                        ' returns distinct codes.
                        If Not ExisteLancamentoEspecifico(.Fields("CD_IMPORTACAO").Value) Then
                            _listaImportacao.Add(.Fields("CD_IMPORTACAO").Value)
                        End If

                        .MoveNext()

                    Loop

                    st_Pesquisa.Text = "Aguarde... Agrupando Produtos."
                    Application.DoEvents()

                    ' The grid is detached before the rows it shows are deleted and replaced.
                    dgv_Detalhamento.DataSource = Nothing

                    ' Groups only rows with a non-null CD_LANCAMENTO; rows differing in any
                    ' grouped column, such as AL_ICMS, PR_DESCONTO, CD_LOTE or VL_UNITARIO_MOEDA,
                    ' stay separate. Unit price is SUM(VL_TOTAL)/SUM(NR_QUANTIDADE): 2 units
                    ' totalling 10 plus 3 totalling 18 give quantity 5, unit 5.6 and total 28. All
                    ' four quantity columns get the summed quantity. CD_LANCAMENTO is not in the
                    ' column list, and the next two statements tell new rows from source rows by
                    ' it being null.
                    X_Buscar = "INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS" & " " &
                        "(CD_ITEM, CD_ITEM_CADASTRO, CD_IMPORTACAO, CD_TABELA_PRECO, PR_COMISSAO, CD_CME, DS_CME, CD_LOTE, CD_MATERIAL, CD_USUARIO,       NR_QUANTIDADE,      NR_QUANTIDADE_FATURADA, NR_QUANTIDADE_SALDO, NR_QUANTIDADE_FATURAR, VL_UNITARIO,                         VL_TOTAL,                                                 DS_MATERIAL, DS_UNIDADE, AL_ICMS, Al_ICMS_SUBST, AL_MARGEM_SUBST, AL_IPI, PR_REDUCAO, CD_TIPO_EMBALAGEM, PR_DESCONTO, VL_DESCONTO,      VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA,      CD_TIPO_DOCUMENTO, CD_ORIGEM, X_SERVICO, CD_VENDEDOR, CD_ALMOXARIFADO)" &
                        String.Format("SELECT                                    0,       0,                0,             CD_TABELA_PRECO, PR_COMISSAO, CD_CME, DS_CME, CD_LOTE, CD_MATERIAL, {0}, SUM(NR_QUANTIDADE), SUM(NR_QUANTIDADE),     SUM(NR_QUANTIDADE),  SUM(NR_QUANTIDADE),    SUM(VL_TOTAL) / SUM(NR_QUANTIDADE), SUM(NR_QUANTIDADE) * (SUM(VL_TOTAL) / SUM(NR_QUANTIDADE)), DS_MATERIAL, DS_UNIDADE, AL_ICMS, Al_ICMS_SUBST, AL_MARGEM_SUBST, AL_IPI, PR_REDUCAO, CD_TIPO_EMBALAGEM, PR_DESCONTO, SUM(VL_DESCONTO), VL_UNITARIO_MOEDA, SUM(VL_TOTAL_MOEDA), CD_TIPO_DOCUMENTO, CD_ORIGEM, X_SERVICO, CD_VENDEDOR, CD_ALMOXARIFADO FROM DBO.TMP_IMPORTAR_LANCAMENTOS  WHERE CD_USUARIO = {1} AND CD_LANCAMENTO IS NOT NULL GROUP BY CD_TABELA_PRECO, PR_COMISSAO, CD_CME, DS_CME, CD_LOTE, CD_MATERIAL, CD_USUARIO, DS_MATERIAL, DS_UNIDADE, AL_ICMS, Al_ICMS_SUBST, AL_MARGEM_SUBST, AL_IPI, PR_REDUCAO, CD_TIPO_EMBALAGEM, PR_DESCONTO, VL_UNITARIO_MOEDA, CD_TIPO_DOCUMENTO, CD_ORIGEM, X_SERVICO, CD_ALMOXARIFADO, CD_LOTE, CD_VENDEDOR ", Codigo_Usuario, Codigo_Usuario)

                    CnBanco.Execute(X_Buscar)

                    st_Pesquisa.Text = "Aguarde... Excluindo Lançamentos não Agrupados."
                    Application.DoEvents()

                    ' The DELETE must run before the UPDATE, otherwise the new rows would already
                    ' be non-null and would be deleted with the sources.
                    CnBanco.Execute(String.Format("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = {0} AND CD_LANCAMENTO IS NOT NULL", Codigo_Usuario))
                    CnBanco.Execute(String.Format("UPDATE DBO.TMP_IMPORTAR_LANCAMENTOS SET CD_LANCAMENTO = 0 WHERE CD_USUARIO = {0} AND CD_LANCAMENTO IS NULL", Codigo_Usuario))

                    st_Pesquisa.Text = "Aguarde... Pesquisando Lançamentos Agrupados."
                    Application.DoEvents()

                    If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                    ' Reads every remaining row of the user, which after the delete means the
                    ' grouped rows plus any that had a null CD_LANCAMENTO before grouping.
                    X_Buscar = "SELECT CD_ID FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")"
                    .Open(X_Buscar, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                    X_Buscar = String.Empty

                    ' The list cannot be empty here, since each code read above was either added
                    ' or already present. Every grouped row is tagged with whichever code the list
                    ' holds first.
                    CD_Importacao = _listaImportacao.Item(0)

                    If .RecordCount > 0 Then

                        ' Item numbers start at 1 and follow the recordset's order, which the
                        ' query does not fix with ORDER BY.
                        Dim contador As Int64 = 1

                        Do While Not .EOF

                            st_Pesquisa.Text = "Aguarde... Atualizando Código do Item."
                            Application.DoEvents()

                            CnBanco.Execute(String.Format("UPDATE DBO.TMP_IMPORTAR_LANCAMENTOS SET CD_ITEM =  {0}, CD_IMPORTACAO = {1}  WHERE CD_ID = {2} ", contador, CD_Importacao, .Fields("CD_ID").Value))

                            contador += 1
                            .MoveNext()

                        Loop

                    End If

                    ' Both calls run only when the user had staged rows to group.
                    Get_Estoque()

                    Carrega_Grid()

                End If

                .Close()

            End With

            st_Pesquisa.Text = "Pronto."

            ' Also cleared when the user had no staged rows.
            X_Agrupar = False

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Reports whether the code is already in _listaImportacao. The parameter is untyped, so
    ''' Contains compares it as passed.
    ''' </summary>
    Private Function ExisteLancamentoEspecifico(ByVal codigoLancamento) As Boolean
        If _listaImportacao.Contains(codigoLancamento) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Closes and drops the two form recordsets, then deletes the user's staged rows so the next
    ''' opening starts empty. If closing a recordset raises, the delete and Libera_Form are skipped
    ''' and the error is reported instead.
    ''' </summary>
    Private Sub frm_Importar_Lancamentos_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            If TbImportar_Faturamento.State = ADODB.ObjectStateEnum.adStateOpen Then TbImportar_Faturamento.Close()
            TbImportar_Faturamento = Nothing

            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing

            CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)

            Libera_Form(Me)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Each shortcut fires only without Shift, and Handled is left False so controls still receive
    ''' the key. The search key clears txt_OBS and records this form's name in frm_Nome before
    ''' calling Localizar.
    ''' </summary>
    Private Sub frm_Importar_Lancamentos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                txt_OBS.Text = ""
                frm_Nome = Me.Name
                Call Localizar()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Passes the staging table's name, since that table holds everything this form
                ' works on.
                Informacao_Tabelas(Me, "TMP_IMPORTAR_LANCAMENTOS", "")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Every key press on the form is passed to Enter_Tab together with the form.
    ''' </summary>
    Private Sub frm_Importar_Lancamentos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try

            Enter_Tab(Me, e)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub


End Class
