' Handles one material-consumption line of a third-party production order, where each line belongs
' to an entry taken from the parent order form and to a produced item. Gravar checks the fields,
' writes the line through the shared TbOrdemProducao_Consumo recordset and then calls Localizar,
' which re-reads the line from the SEL_ view into the controls. Both then refresh the entry count
' and the item grid through Carrega_Totais_Itens. Codigo_Pesquisado carries the item number from
' the caller to Localizar and is reset once the lookup runs. Every key value placed in SQL text
' goes through Numero_Sql.
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.BD
Imports dalroLor.Modulo_Notas_Fiscais_Apoio
Imports Mivorio.Empresarial.Negocios.Regras_Finalizadoras

Partial Public Class frm_Ordem_Producao_Terceiros_Consumo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the current line. A value in lbl_ID marks an existing row to edit, while an empty or
    ''' non-numeric lbl_ID adds a new row.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try

            If Not btn_Salvar.Enabled Then Exit Sub

            ' Queues a TAB keystroke so focus leaves the control being edited before the fields
            ' are checked.
            SendKeys.Send("{TAB}")

            ' Formatting here turns an empty or non-numeric quantity into 0, so the "<= 0" test
            ' below compares a number and flags a blank box as missing.
            Call Formata_Campos(False)

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            If Not IsNumeric(txt_Produto.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            If txt_NrQuantidade_Apontada.Text <= 0 Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade_Apontada, "A Quantidade deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)

            ' The checks above only set error marks, and this step stops the save if any mark
            ' remains on the form.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Call Formata_Campos(False)

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Dim Ssql As String

            ' The recordset is opened here only when closed, as an updatable cursor over the table
            ' for AddNew. Once Localizar has run, it stays open on the SEL_ view, and a later save
            ' edits that row through the view.
            With TbOrdemProducao_Consumo
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    Ssql = "SELECT * FROM DBO.TBL_ORDEM_PRODUCAO_TERCEIROS_CONSUMO WHERE (CD_ENTRADA = 0)"
                    .Open(Ssql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    Ssql = String.Empty
                End If
                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ' The new item number comes from Busca_MaxItem, scoped to the parent's entry
                    ' code and the produced item, so numbering is separate for each produced item.
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_ORDEM_PRODUCAO_TERCEIROS_CONSUMO", "CD_ENTRADA = " & Numero_Sql(frm_Ordem_Producao_Terceiros.lbl_Cod.Text) & " AND CD_ITEM_PRODUZIDO = " & Numero_Sql(ed_Item_Producao.Text))
                End If
                ' CD_ENTRADA comes from ed_Entrada, which Carrega_Dados_Cabecalho copies from the
                ' same parent code used just above.
                .Fields("CD_ENTRADA").Value = ed_Entrada.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_ITEM_PRODUZIDO").Value = ed_Item_Producao.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_MATERIAL").Value = txt_Produto.Text
                .Fields("DS_MATERIAL").Value = lbl_Produto.Text
                .Fields("DS_UNIDADE").Value = lbl_Unidade.Text
                ' A non-numeric substitute code is stored as DBNull instead of an empty value.
                .Fields("CD_ITEM_SUBSTITUTO").Value = IIf(IsNumeric(txt_Produto_Substituto.Text), txt_Produto_Substituto.Text, DBNull.Value)
                .Fields("NR_QUANTIDADE_APONTADA").Value = CDbl(txt_NrQuantidade_Apontada.Text)
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' On insert, CD_ID is read back from the recordset after Update. Both branches then
            ' reload the saved line through Localizar, keyed by ed_Item.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = TbOrdemProducao_Consumo.Fields("CD_ID").Value
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            End If

            Call Carrega_Totais_Itens()

            ' When new-item mode is on, the key assigned to the new command is sent so the form
            ' goes straight to a blank line.
            If X_Novo_Registro_Item = True Then SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' State 1 is adStateOpen, and pending changes are cancelled only when the cursor sits
            ' on a row.
            If TbOrdemProducao_Consumo.State = 1 AndAlso Not TbOrdemProducao_Consumo.BOF AndAlso Not TbOrdemProducao_Consumo.EOF Then TbOrdemProducao_Consumo.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the line whose item number is in Codigo_Pesquisado for the current entry and produced
    ''' item. A control keeps its previous text when its field is null or of the wrong type.
    ''' </summary>
    Private Sub Localizar()

        Try

            ' Codigo_Pesquisado works as a one-shot request: it is cleared after the query, so a
            ' repeated call with nothing new set does nothing.
            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Dim Ssql As String = ""

            With TbOrdemProducao_Consumo
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                ' Reads from the SEL_ view instead of the table because it also returns login
                ' names and descriptions, such as DS_LOGIN and DS_MATERIAL_PRODUCAO.
                Ssql = "SELECT * FROM DBO.SEL_ORDEM_PRODUCAO_TERCEIROS_CONSUMO WHERE (CD_ENTRADA = " & Numero_Sql(frm_Ordem_Producao_Terceiros.lbl_Cod.Text) & ") AND (CD_ITEM = " & Numero_Sql(Codigo_Pesquisado) & ") AND (CD_ITEM_PRODUZIDO = " & Numero_Sql(ed_Item_Producao.Text) & ")"
                .Open(Ssql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                Codigo_Pesquisado = 0
                Ssql = String.Empty
                ' When no row matches, the buttons are reset and the controls keep whatever they
                ' held.
                If .RecordCount <= 0 Then
                    Call Controla_Botoes(4)
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                If IsNumeric(.Fields("CD_ID").Value) Then
                    lbl_ID.Text = .Fields("CD_ID").Value
                End If

                If IsNumeric(.Fields("CD_ITEM").Value) Then
                    ed_Item.Text = .Fields("CD_ITEM").Value
                End If

                If IsNumeric(.Fields("CD_MATERIAL").Value) Then
                    txt_Produto.Text = .Fields("CD_MATERIAL").Value
                End If

                If IsNumeric(.Fields("NR_QUANTIDADE_APONTADA").Value) Then
                    txt_NrQuantidade_Apontada.Text = .Fields("NR_QUANTIDADE_APONTADA").Value
                End If

                If IsNumeric(.Fields("CD_ITEM_PRODUZIDO").Value) Then
                    ed_Item_Producao.Text = .Fields("CD_ITEM_PRODUZIDO").Value
                End If

                If IsNumeric(.Fields("CD_MATERIAL_PRODUCAO").Value) Then
                    lbl_Item_Producao.Text = .Fields("CD_MATERIAL_PRODUCAO").Value
                End If

                If IsNumeric(.Fields("CD_MATERIAL_PRODUCAO").Value) Then
                    lbl_Cod_Produto_Producao.Text = .Fields("CD_MATERIAL_PRODUCAO").Value
                End If

                If Not IsDBNull(.Fields("CD_ITEM_SUBSTITUTO").Value) Then
                    txt_Produto_Substituto.Text = .Fields("CD_ITEM_SUBSTITUTO").Value
                End If

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_MATERIAL").Value) Then lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                If Not IsDBNull(.Fields("DS_UNIDADE").Value) Then lbl_Unidade.Text = .Fields("DS_UNIDADE").Value
                ' Adds the description to the code set above, so code 15 with description "Tecido"
                ' shows "15 - Tecido".
                If Not IsDBNull(.Fields("DS_MATERIAL_PRODUCAO").Value) Then lbl_Item_Producao.Text = lbl_Item_Producao.Text & " - " & .Fields("DS_MATERIAL_PRODUCAO").Value
                ' The substitute's description is looked up by its code in TBL_MATERIAIS, since
                ' the view provides no substitute description.
                If IsNumeric(txt_Produto_Substituto.Text) Then lbl_Produto_Substituto.Text = Busca_Campo_Tabela("", "", "DS_MATERIAL", "TBL_MATERIAIS", "CD_MATERIAL = " & Numero_Sql(txt_Produto_Substituto.Text), "", "")

            End With

            Call Carrega_Dados_Cabecalho()

            Call Carrega_Totais_Itens()

            Call Controla_Botoes(4)

            pnl_Produto_Produzir.Enabled = True
            dgv_Produtos_Produzido.Enabled = True

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Prepares the form for a new line. Comando 0 is the button path, which asks to save unsaved
    ''' work, and Comando 2 also closes the recordset so the next Gravar reopens it on the table.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            ' Nothing happens while the parent order's status field holds 2.
            If frm_Ordem_Producao_Terceiros.ed_Status.Text = 2 Then Exit Sub

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then

                If Not btn_Novo.Enabled Then Exit Sub

                ' A disabled Edit button is taken as a sign of unsaved changes, so the user is
                ' asked whether to save first.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If

            End If

            If Comando = 2 Then
                If TbOrdemProducao_Consumo.State = ADODB.ObjectStateEnum.adStateOpen Then TbOrdemProducao_Consumo.Close()
            End If

            Call Type_Cast(Me)

            Call Formata_Campos(False)

            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Copies the parent form's entry code into ed_Entrada, which the save, the count and the grid
    ''' query all use as the entry filter.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()

        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Entrada.Text = frm_Ordem_Producao_Terceiros.lbl_Cod.Text

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Shows the number of consumption lines for the entry across all its produced items, then
    ''' reloads the grid for the current produced item.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()

        Try

            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
            Application.DoEvents()

            Dim Ssql As String

            ' The count query is built and opened only once, while the recordset has no Source.
            ' Later calls just Requery, so they reuse the entry value captured at first open.
            If TbOrdemProducao_Total.Source = "" Then
                With TbOrdemProducao_Total
                    If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                    Ssql = "SELECT ISNULL(COUNT(*),0) AS NR_QUANTIDADE FROM DBO.TBL_ORDEM_PRODUCAO_TERCEIROS_CONSUMO WHERE (CD_ENTRADA = " & Numero_Sql(ed_Entrada.Text) & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbOrdemProducao_Total, Ssql)
                    Ssql = String.Empty
                End With
            End If

            With TbOrdemProducao_Total

                .Requery()

                ed_TotalQuantidade.Text = .Fields("NR_QUANTIDADE").Value

            End With

            Call Carrega_Grid_Itens()

            Call Formata_Campos(False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' The steps keep each numeric box valid before it is formatted, so CDbl never sees empty text.
    ''' </summary>
    Private Sub Formata_Campos(ByVal X_Calcula_Total As Boolean)

        Try

            'Aqui a sequência de formatação dos campos não devem ser alterados, pois já estão na
            'ordem de prioridade dos cálculos

            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(txt_NrQuantidade_Apontada.Text) Then txt_NrQuantidade_Apontada.Text = 0

            If Not IsNumeric(ed_TotalQuantidade.Text) Then ed_TotalQuantidade.Text = 0
            If Not IsNumeric(ed_TotalVl_Produtos.Text) Then ed_TotalVl_Produtos.Text = 0

            ' The decimal setting picks the mask, so 1234.5 with setting 2 becomes "1,234.50"
            ' under a culture that uses comma and period separators. A setting outside 0 to 7
            ' leaves the quantity text as typed.
            Select Case Numero_Casas_Decimais_Quantidade

                Case 0
                    txt_NrQuantidade_Apontada.Text = Format(CDbl(txt_NrQuantidade_Apontada.Text), "#0")

                Case 1
                    txt_NrQuantidade_Apontada.Text = Format(CDbl(txt_NrQuantidade_Apontada.Text), "#,#0.0")

                Case 2
                    txt_NrQuantidade_Apontada.Text = Format(CDbl(txt_NrQuantidade_Apontada.Text), "#,##0.00")

                Case 3
                    txt_NrQuantidade_Apontada.Text = Format(CDbl(txt_NrQuantidade_Apontada.Text), "#,###0.000")

                Case 4
                    txt_NrQuantidade_Apontada.Text = Format(CDbl(txt_NrQuantidade_Apontada.Text), "#,####0.0000")

                Case 5
                    txt_NrQuantidade_Apontada.Text = Format(CDbl(txt_NrQuantidade_Apontada.Text), "#,#####0.00000")

                Case 6
                    txt_NrQuantidade_Apontada.Text = Format(CDbl(txt_NrQuantidade_Apontada.Text), "#,######0.000000")

                Case 7
                    txt_NrQuantidade_Apontada.Text = Format(CDbl(txt_NrQuantidade_Apontada.Text), "#,#######0.0000000")

            End Select

            ' "Standard" gives thousands separators and two decimals, so a count of 12 shows as
            ' "12.00".
            ed_TotalQuantidade.Text = Format(ed_TotalQuantidade.Text, "Standard")
            ed_TotalVl_Produtos.Text = Format(ed_TotalVl_Produtos.Text, "Standard")

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Binds the lines of the current entry and produced item to dgv_Detalhamento through a
    ''' BindingSource and highlights the row for ed_Item.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        Try

            Dim Ds As New DataSet(), Bs As New BindingSource

            Dim Ssql As String = "SELECT * FROM DBO.SEL_ORDEM_PRODUCAO_TERCEIROS_CONSUMO WHERE (CD_ENTRADA = " & Numero_Sql(ed_Entrada.Text) & ") AND (CD_ITEM_PRODUZIDO = " & Numero_Sql(ed_Item_Producao.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Loading_Inicia(False)
            Call Set_Data_Pesquisa(Ssql, Ds, "SEL_ORDEM_PRODUCAO_TERCEIROS_CONSUMO", 0)

            Bs.DataSource = Ds
            Bs.DataMember = Ds.Tables("SEL_ORDEM_PRODUCAO_TERCEIROS_CONSUMO").TableName

            dgv_Detalhamento.DataSource = Bs

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            ElseIf dgv_Detalhamento.RowCount > 0 Then
                dgv_Detalhamento.ClearSelection()
                If IsNumeric(ed_Item.Text) Then
                    ' ed_Item is used as a 1-based row position, which holds while items are
                    ' numbered 1 to n in CD_ITEM order. With 5 rows, item 3 selects index 2, and
                    ' item 7 is capped to the last row, index 4.
                    If CDbl(ed_Item.Text) > CDbl(dgv_Detalhamento.RowCount) Then
                        dgv_Detalhamento.Rows(CDbl(dgv_Detalhamento.RowCount) - 1).Selected = True
                    Else
                        dgv_Detalhamento.Rows(CDbl(ed_Item.Text) - 1).Selected = True
                    End If
                End If
            End If

            Call Loading_Fim(False)

            Ssql = String.Empty

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Renumbers CD_ITEM for the current entry and produced item as 1, 2, 3… in their present
    ''' order, so the grid's row positions match item numbers after a deletion.
    ''' </summary>
    Private Sub Atualiza_Item()

        Dim Tb1 As New ADODB.Recordset, Ssql As String

        Try
            'Quando há exclusão do lançamento deve ser atualizado a necessidade de ajuste no ITEM da tabela

            With Tb1

                .ActiveConnection = CnBanco
                ' The client-side cursor reads all rows locally first, so the UPDATEs sent through
                ' CnBanco do not change the rows being walked.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Ssql = "SELECT * FROM DBO.TBL_ORDEM_PRODUCAO_TERCEIROS_CONSUMO WHERE (CD_ENTRADA = " & Numero_Sql(ed_Entrada.Text) & ") AND (CD_ITEM_PRODUZIDO = " & Numero_Sql(ed_Item_Producao.Text) & ") ORDER BY CD_ITEM"

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tb1, Ssql)

                Ssql = String.Empty

                If .RecordCount > 0 Then

                    Dim Num_Ordem As Integer = 1   'Determinar a ORDEM na tabela para regravação da toda a sequencia
                    .MoveFirst()

                    Do While Not .EOF

                        ' Each row is matched by its old CD_ITEM. Rows are read in ascending
                        ' order, so each new number is no greater than the old one, and gaps
                        ' close: items 1, 3, 4 become 1, 2, 3.
                        CnBanco.Execute("UPDATE DBO.TBL_ORDEM_PRODUCAO_TERCEIROS_CONSUMO SET CD_ITEM = " & Num_Ordem & " WHERE (CD_ENTRADA = " & Numero_Sql(ed_Entrada.Text) & ") AND (CD_ITEM = " & Numero_Sql(.Fields("CD_ITEM").Value) & ") AND (CD_ITEM_PRODUZIDO = " & Numero_Sql(ed_Item_Producao.Text) & ")")

                        Num_Ordem = Num_Ordem + 1
                        .MoveNext()

                    Loop

                End If

                .Close()

            End With

            Tb1 = Nothing

        Catch ex As Exception
            ' Closes the local recordset before the error is reported.
            Fechar_Recordset(Tb1)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Converts a key value to a whole number written with invariant digits for use in SQL text.
    ''' CLng rounds half to even, so 3.5 becomes "4", and a non-numeric value raises an exception
    ''' before any query is built.
    ''' </summary>
    Private Shared Function Numero_Sql(ByVal Valor As Object) As String
        Return CLng(Valor).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
