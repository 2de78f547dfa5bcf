' Maintains the output items of one fractionation entry whose header lives on frm_Fracionamento,
' using the parent code in its lbl_Cod as the key for every query. Gravar validates the fields,
' optionally checks stock, and writes the item through the shared ADO recordset
' TbFracionamento_Saida. It then sets Codigo_Pesquisado and calls Localizar, which reopens that
' recordset on the SEL_FRACIONAMENTO_PRODUCAO_SAIDA view and fills the controls. Localizar then
' calls Carrega_Dados_Cabecalho and Carrega_Totais_Itens, and the latter refreshes the item count,
' the grid and the formatting. Novo clears the form and, with Comando 2, closes the recordset so
' that the next save adds a row instead of editing the current one.
Partial Public Class frm_Fracionamento_Saida
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns silently when btn_Salvar is disabled; the Comando argument is not read anywhere in
    ''' the body.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If Not btn_Salvar.Enabled Then
                Exit Sub
            End If

            'Força Atualização de Campos
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            'Formata os campos
            Formata_Campos()

            'Verifica Campos Obrigatórios'
            If Not IsNumeric(txt_Produto.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If CDbl(txt_NrQuantidade_Apontada.Text) <= 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade_Apontada, "A Quantidade deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If

            If IsDate(ed_DtEmissao.Text) Then
                ' Leaves without marking any error when the date check fails; any message comes
                ' only from Verifica_Dias_Alterar_Dados itself.
                If Not Verifica_Dias_Alterar_Dados(Me, ed_DtEmissao.Text) Then Exit Sub
            End If

            ' Lot and warehouse are required only while their boxes are enabled; when disabled,
            ' they are saved as null below.
            If txt_Lote.Enabled = True Then
                If Not IsNumeric(txt_Lote.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Código do Lote é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            If txt_Almoxarifado.Enabled = True Then
                If Not IsNumeric(txt_Almoxarifado.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Código do Almoxarifado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Every check above only adds a mark to the ErrorProvider, so the user sees all
            ' invalid fields together at this single gate.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Runs only when X_Valida_Estoque is set; this error exits without the message box,
            ' leaving only the provider mark on the quantity.
            If X_Valida_Estoque And Not Verifica_Estoque_Material_Sem_Natureza(txt_Produto.Text, Codigo_Filial, txt_NrQuantidade_Apontada.Text, txt_Lote.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade_Apontada, "Quantidade não Disponível no Estoque.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim Select_Padrao As String
            With TbFracionamento_Saida
                ' When the recordset is closed, it is opened with a CD_FRACIONAMENTO = 0 filter
                ' just to get an updatable cursor for AddNew. When it is open (left so by
                ' Localizar), the fields below overwrite the row it is positioned on.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    Select_Padrao = "SELECT * FROM DBO.TBL_FRACIONAMENTO_PRODUCAO_SAIDA WHERE (CD_FRACIONAMENTO = 0)"
                    .Open(Select_Padrao, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Select_Padrao = String.Empty
                End If

                ' A non-numeric lbl_ID means a new item: a row is appended and the next item
                ' number is taken from Busca_MaxItem, scoped to the parent code.
                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()

                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_FRACIONAMENTO_PRODUCAO_SAIDA", "CD_FRACIONAMENTO = " & Val(frm_Fracionamento.lbl_Cod.Text))
                End If

                ' ed_Entrada and frm_Fracionamento.lbl_Cod hold the same code, because
                ' Carrega_Dados_Cabecalho copies one into the other.
                .Fields("CD_FRACIONAMENTO").Value = ed_Entrada.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("CD_MATERIAL").Value = txt_Produto.Text
                .Fields("DS_MATERIAL").Value = lbl_Produto.Text
                .Fields("DS_UNIDADE").Value = lbl_Unidade.Text
                ' The numeric fields here hold Format output, and CDbl reads them back into
                ' numbers.
                .Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade_Apontada.Text)
                .Fields("VL_CUSTO_UNITARIO").Value = CDbl(txt_VlCusto_Unitario.Text)
                .Fields("VL_CUSTO_TOTAL").Value = CDbl(txt_VlCustoTotal.Text)

                ' Any non-numeric text, including an empty disabled box, is stored as null rather
                ' than failing the conversion.
                If IsNumeric(txt_Lote.Text) Then
                    .Fields("CD_LOTE").Value = txt_Lote.Text
                Else
                    .Fields("CD_LOTE").Value = DBNull.Value
                End If

                If IsNumeric(txt_Almoxarifado.Text) Then
                    .Fields("CD_ALMOXARIFADO").Value = txt_Almoxarifado.Text
                Else
                    .Fields("CD_ALMOXARIFADO").Value = DBNull.Value
                End If

                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' For a new row, CD_ID is read from the recordset's current row after Update. Both
            ' branches then reload the item through Localizar, which reopens the recordset on the
            ' view.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = TbFracionamento_Saida.Fields("CD_ID").Value
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            End If

            Carrega_Totais_Itens()

            ' When X_Novo_Registro_Item is set, sends the shortcut key mapped to Cd_Novo so a
            ' fresh item starts right after saving.
            If X_Novo_Registro_Item Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' State 1 is adStateOpen; the pending edit is cancelled only when the recordset is
            ' open and positioned on a row.
            If TbFracionamento_Saida.State = 1 AndAlso Not TbFracionamento_Saida.BOF AndAlso Not TbFracionamento_Saida.EOF Then TbFracionamento_Saida.CancelUpdate()
            Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads one item of the current parent into the form, using the item number in
    ''' Codigo_Pesquisado.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' Zero means nothing is pending, so the call does nothing.
            If Codigo_Pesquisado = 0 Then Exit Sub

            ' Vetor_Dados_Anterior is cleared only when a different item from the one shown is
            ' requested.
            If ed_Item.Text <> CStr(Codigo_Pesquisado) Then ReDim Vetor_Dados_Anterior(0)

            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim Select_Padrao As String = ""

            With TbFracionamento_Saida
                ' Reopens on the view rather than the table because the view also supplies the
                ' login, material, lot and warehouse descriptions read below.
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                Select_Padrao = "SELECT * FROM DBO.SEL_FRACIONAMENTO_PRODUCAO_SAIDA WHERE (CD_FRACIONAMENTO = " & Val(frm_Fracionamento.lbl_Cod.Text) & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"
                .Open(Select_Padrao, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                ' Reset right after opening, so later calls exit at the zero check until a caller
                ' sets a new item number.
                Codigo_Pesquisado = "0"
                Select_Padrao = String.Empty

                ' When no row is found, the controls stay as Type_Cast left them and only the
                ' buttons are reset.
                If .RecordCount <= 0 Then
                    Controla_Botoes(4)
                    Loading_Fim(False)
                    Exit Sub
                End If

                ' Each control is filled only when the column holds a number or date, so null
                ' columns leave the value Type_Cast set.
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value
                If IsNumeric(.Fields("CD_MATERIAL").Value) Then txt_Produto.Text = .Fields("CD_MATERIAL").Value
                If IsNumeric(.Fields("CD_LOTE").Value) Then txt_Lote.Text = .Fields("CD_LOTE").Value
                If IsNumeric(.Fields("CD_ALMOXARIFADO").Value) Then txt_Almoxarifado.Text = .Fields("CD_ALMOXARIFADO").Value

                If IsNumeric(.Fields("NR_QUANTIDADE").Value) Then txt_NrQuantidade_Apontada.Text = .Fields("NR_QUANTIDADE").Value
                If IsNumeric(.Fields("VL_CUSTO_TOTAL").Value) Then txt_VlCustoTotal.Text = .Fields("VL_CUSTO_TOTAL").Value
                If IsNumeric(.Fields("VL_CUSTO_UNITARIO").Value) Then txt_VlCusto_Unitario.Text = .Fields("VL_CUSTO_UNITARIO").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                If Not IsDBNull(.Fields("DS_MATERIAL").Value) Then lbl_Produto.Text = .Fields("DS_MATERIAL").Value

                If Not IsDBNull(.Fields("DS_UNIDADE").Value) Then lbl_Unidade.Text = .Fields("DS_UNIDADE").Value

                If Not IsDBNull(.Fields("DS_LOTE").Value) Then lbl_Lote.Text = .Fields("DS_LOTE").Value

                If Not IsDBNull(.Fields("DS_ALMOXARIFADO").Value) Then lbl_Almoxarifado.Text = .Fields("DS_ALMOXARIFADO").Value

            End With

            ' Runs after the fields are filled, so the header, totals, grid and formatting reflect
            ' the loaded item.
            Carrega_Dados_Cabecalho()
            Carrega_Totais_Itens()

            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the form for a new item. Comando 0 is the interactive path that checks the buttons
    ''' and offers to save; Comando 2 also closes the recordset.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            ' Does nothing while the parent's ed_Status shows 2.
            If frm_Fracionamento.ed_Status.Text = 2 Then
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If Not btn_Novo.Enabled Then
                    Exit Sub
                End If

                ' When btn_Editar is disabled, asks to save first, and aborts the reset if that
                ' save left validation errors.
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub
                    End If
                End If

            End If

            If Comando = 2 Then
                ' Closing the recordset makes the next Gravar reopen it on the empty filter and
                ' append, instead of editing the last loaded row.
                If TbFracionamento_Saida.State = ADODB.ObjectStateEnum.adStateOpen Then TbFracionamento_Saida.Close()
            End If

            Type_Cast(Me)
            Formata_Campos()

            Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the parent code, entry date and user from frm_Fracionamento into the read-only header
    ''' boxes.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Entrada.Text = frm_Fracionamento.lbl_Cod.Text
            ed_DtEmissao.Text = frm_Fracionamento.txt_DtEntrada.Text
            ed_Usuario.Text = frm_Fracionamento.lbl_Usuario.Text
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Carrega_Totais_Itens()
        Try
            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
            Application.DoEvents()

            Dim Select_Padrao As String

            ' The count query is built only once, while the recordset has no Source; later calls
            ' just Requery it, so it keeps the parent code taken from ed_Entrada at that first
            ' open.
            If TbFracionamento_Total.Source = "" Then
                With TbFracionamento_Total
                    If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                    ' Counts item rows, not the sum of their quantities; ISNULL keeps the result
                    ' at 0 for a parent with no items.
                    Select_Padrao = "SELECT ISNULL(COUNT(*),0) AS NR_QUANTIDADE FROM DBO.TBL_FRACIONAMENTO_PRODUCAO_SAIDA WHERE (CD_FRACIONAMENTO = " & Val(ed_Entrada.Text) & ")"
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbFracionamento_Total, Select_Padrao)
                    Select_Padrao = String.Empty
                End With
            End If

            With TbFracionamento_Total
                .Requery()
                ed_TotalQuantidade.Text = .Fields("NR_QUANTIDADE").Value
            End With

            Carrega_Grid_Itens()
            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces non-numeric values with 0, formats quantity and value fields by their configured
    ''' decimal counts, and recomputes the line total.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            Dim Mascara_Qtd As String
            Dim Mascara_Val As String

            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(txt_NrQuantidade_Apontada.Text) Then
                txt_NrQuantidade_Apontada.Text = 0
            End If

            If Not IsNumeric(txt_VlCustoTotal.Text) Then
                txt_VlCustoTotal.Text = 0
            End If

            If Not IsNumeric(txt_VlCusto_Unitario.Text) Then
                txt_VlCusto_Unitario.Text = 0
            End If

            If Not IsNumeric(ed_TotalVl_Produtos.Text) Then
                ed_TotalVl_Produtos.Text = 0
            End If

            If Not IsNumeric(ed_TotalQuantidade.Text) Then
                ed_TotalQuantidade.Text = 0
            End If

            ' Case Else covers five or more decimals and any negative setting. For example, with
            ' two decimals, 1234.5 is shown as "1,234.50" in a culture using comma grouping.
            Select Case NumeroCasasDecimaisQuantidade
                Case 0
                    Mascara_Qtd = "#0"
                Case 1
                    Mascara_Qtd = "#,#0.0"
                Case 2
                    Mascara_Qtd = "#,##0.00"
                Case 3
                    Mascara_Qtd = "#,###0.000"
                Case 4
                    Mascara_Qtd = "#,####0.0000"
                Case Else
                    Mascara_Qtd = "#,#####0.00000"
            End Select

            Select Case NumeroCasasDecimaisValor
                Case 0
                    Mascara_Val = "#0"
                Case 1
                    Mascara_Val = "#,#0.0"
                Case 2
                    Mascara_Val = "#,##0.00"
                Case 3
                    Mascara_Val = "#,###0.000"
                Case 4
                    Mascara_Val = "#,####0.0000"
                Case Else
                    Mascara_Val = "#,#####0.00000"
            End Select

            txt_NrQuantidade_Apontada.Text = Format(CDbl(txt_NrQuantidade_Apontada.Text), Mascara_Qtd)
            txt_VlCusto_Unitario.Text = Format(CDbl(txt_VlCusto_Unitario.Text), Mascara_Val)

            ' The two totals use the fixed "Standard" format, which ignores the configured decimal
            ' counts.
            ed_TotalVl_Produtos.Text = Format(ed_TotalVl_Produtos.Text, "Standard")
            ed_TotalQuantidade.Text = Format(ed_TotalQuantidade.Text, "Standard")

            ' The total is computed from the already formatted unit cost and quantity, so both are
            ' rounded to their masks first. For example, a unit cost of 1.5 and a quantity of 4
            ' give 6, shown as "6.00" with two value decimals.
            txt_VlCustoTotal.Text = CDbl(txt_VlCusto_Unitario.Text) * CDbl(txt_NrQuantidade_Apontada.Text)
            txt_VlCustoTotal.Text = Format(CDbl(txt_VlCustoTotal.Text), Mascara_Val)

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Rebinds the grid to a new DataSet holding all items of the current parent, ordered by item
    ''' number, on every call.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim ds_Cadastro As New DataSet
            Dim bs_Cadastro As New BindingSource
            Dim Select_Padrao As String = "SELECT * FROM DBO.TBL_FRACIONAMENTO_PRODUCAO_SAIDA WHERE (CD_FRACIONAMENTO = " & Val(ed_Entrada.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Loading_Inicia(False)

            Set_Data_Pesquisa(Select_Padrao, ds_Cadastro, "TBL_FRACIONAMENTO_PRODUCAO_SAIDA", 0)

            bs_Cadastro.DataSource = ds_Cadastro
            bs_Cadastro.DataMember = ds_Cadastro.Tables("TBL_FRACIONAMENTO_PRODUCAO_SAIDA").TableName
            dgv_Detalhamento.DataSource = bs_Cadastro

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            ElseIf Linha_Atual > 0 Then
                dgv_Detalhamento.Rows(0).Selected = False
                dgv_Detalhamento.Rows(Linha_Atual).Selected = True
            End If

            Loading_Fim(False)

            Select_Padrao = String.Empty

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.CrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
