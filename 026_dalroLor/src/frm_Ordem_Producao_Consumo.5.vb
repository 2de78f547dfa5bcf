' Loads one production-order consumption record into the form, resets the form for a new entry,
' and refreshes the header and totals from the parent production order form. Localizar runs the
' query, fills the controls, then calls Carrega_Dados_Cabecalho and then Carrega_Totais_Itens. The
' shared field Codigo_Pesquisado is set elsewhere and is cleared here once the query has run. Two
' recordsets are shared between methods: TbOrdemProducao_Consumo for the record and
' TbOrdemProducao_Total for the count. Every method sends exceptions to Trata_Erros along with its
' own name.
Imports ADODB

Partial Public Class frm_Ordem_Producao_Consumo
    Inherits System.Windows.Forms.Form

    Private Sub Localizar()
        Try

            ' A zero Codigo_Pesquisado means no item was chosen, so the method leaves before
            ' changing the status bar or the recordset.
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            Call Type_Cast(Me)


            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            Dim SQL As String = ""

            With TbOrdemProducao_Consumo
                ' State 1 is the ADO open state; the recordset is closed first because an ADO
                ' recordset cannot be opened again while it is still open.
                If .State = 1 Then .Close()
            End With


            ' The record is matched on three keys: the parent order code, the searched item and
            ' the produced item. Val turns non-numeric text into 0, so empty text gives
            ' "CD_ENTRADA = 0" and the query still runs.
            SQL = "SELECT * FROM DBO.SEL_ORDEM_PRODUCAO_CONSUMO WHERE (CD_ENTRADA = " & Val(frm_Ordem_Producao.lbl_Cod.Text) & ") AND (CD_ITEM = " & Codigo_Pesquisado & ") AND (CD_ITEM_PRODUZIDO = " & Val(ed_Item_Producao.Text) & ")"

            TbOrdemProducao_Consumo.Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

            ' Clearing the code means a repeated call with no new search stops at the zero check
            ' above.
            Codigo_Pesquisado = 0

            SQL = String.Empty

            ' If nothing matches, Loading_Fim is called here to end the Loading_Inicia that was
            ' started earlier.
            If TbOrdemProducao_Consumo.RecordCount <= 0 Then

                Controla_Botoes(4)

                Call Loading_Fim(False)


                Exit Sub
            End If

            With TbOrdemProducao_Consumo
                ' Each numeric column is copied only if it holds a number. A null value leaves the
                ' control with whatever text it already had.
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value
                If IsNumeric(.Fields("CD_MATERIAL").Value) Then txt_Produto.Text = .Fields("CD_MATERIAL").Value
                If IsNumeric(.Fields("CD_LOTE").Value) Then txt_Lote.Text = .Fields("CD_LOTE").Value
                If IsNumeric(.Fields("CD_ITEM_SUBSTITUTO").Value) Then txt_Produto_Substituto.Text = .Fields("CD_ITEM_SUBSTITUTO").Value
                If IsNumeric(.Fields("CD_ALMOXARIFADO").Value) Then txt_Almoxarifado.Text = .Fields("CD_ALMOXARIFADO").Value
                If IsNumeric(.Fields("NR_QUANTIDADE_APONTADA").Value) Then txt_NrQuantidade_Apontada.Text = .Fields("NR_QUANTIDADE_APONTADA").Value
                If IsNumeric(.Fields("NR_QUANTIDADE_FT").Value) Then ed_NrQuantidade_FT.Text = .Fields("NR_QUANTIDADE_FT").Value
                If IsNumeric(.Fields("VL_CUSTO_MEDIO").Value) Then ed_VlCusto_Medio.Text = .Fields("VL_CUSTO_MEDIO").Value
                If IsNumeric(.Fields("VL_CUSTO_TOTAL_QUANTIDADE_APONTADA").Value) Then txt_VlCusto_Apontado.Text = .Fields("VL_CUSTO_TOTAL_QUANTIDADE_APONTADA").Value
                If IsNumeric(.Fields("VL_CUSTO_TOTAL_QUANTIDADE_FT").Value) Then ed_VlCustoFT.Text = .Fields("VL_CUSTO_TOTAL_QUANTIDADE_FT").Value

                If IsNumeric(.Fields("CD_ITEM_PRODUZIDO").Value) Then ed_Item_Producao.Text = .Fields("CD_ITEM_PRODUZIDO").Value
                ' The production label gets the code here, and further down the description is
                ' added to it, for example "105" becomes "105 - " plus DS_MATERIAL_PRODUCAO.
                If IsNumeric(.Fields("CD_MATERIAL_PRODUCAO").Value) Then lbl_Item_Producao.Text = .Fields("CD_MATERIAL_PRODUCAO").Value
                If IsNumeric(.Fields("CD_MATERIAL_PRODUCAO").Value) Then lbl_Cod_Produto_Producao.Text = .Fields("CD_MATERIAL_PRODUCAO").Value

                ' Text and date columns use IsDBNull or IsDate checks instead of IsNumeric.
                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

            End With

            st_Status.Text = "Aguarde... Atualizando Relacionamentos."
            System.Windows.Forms.Application.DoEvents()

            With TbOrdemProducao_Consumo
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_MATERIAL").Value) Then lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                If Not IsDBNull(.Fields("DS_UNIDADE").Value) Then lbl_Unidade.Text = .Fields("DS_UNIDADE").Value
                If Not IsDBNull(.Fields("DS_LOTE").Value) Then lbl_Lote.Text = .Fields("DS_LOTE").Value
                If Not IsDBNull(.Fields("DS_ALMOXARIFADO").Value) Then lbl_Almoxarifado.Text = .Fields("DS_ALMOXARIFADO").Value
                If Not IsDBNull(.Fields("DS_MATERIAL_PRODUCAO").Value) Then lbl_Item_Producao.Text = lbl_Item_Producao.Text & " - " & .Fields("DS_MATERIAL_PRODUCAO").Value
                If Not IsDBNull(.Fields("DS_MATERIAL_SUBSTITUTO").Value) Then lbl_Produto_Substituto.Text = .Fields("DS_MATERIAL_SUBSTITUTO").Value

            End With


            ' The header must load before the totals, because Carrega_Totais_Itens filters on
            ' ed_Entrada, which Carrega_Dados_Cabecalho fills.
            Carrega_Dados_Cabecalho()

            Carrega_Totais_Itens()

            Controla_Botoes(4)

            pnl_Produto_Produzir.Enabled = True
            dgv_Produtos_Produzido.Enabled = True

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' If an exception occurs, the "Pronto." line is skipped, so the status bar keeps
            ' showing the last "Aguarde" message.
            Call Trata_Erros(ex.Message & ControlChars.NewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Comando picks the mode. 0 checks btn_Novo and offers to save the pending record; 2 closes
    ''' the consumption recordset; any other value skips both. The clearing and the button setup
    ''' after that run in every mode.
    ''' </summary>
    Private Sub Novo(Comando As Byte)
        Try

            ' Não pode adicionar item na Ordem de Produção que esta em Produção
            If frm_Ordem_Producao.ed_Status.Text = 2 Then Exit Sub

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                ' A disabled btn_Editar is read as meaning a record is still being edited.
                ' Gravar(0) can then save it before the fields are cleared.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then Call Gravar(0)
                End If
            End If

            If Comando = 2 Then
                With TbOrdemProducao_Consumo
                    If .State = 1 Then .Close()
                End With
            End If

            Call Type_Cast(Me)

            Call Formata_Campos(False)

            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the parent order's code, client, entry date and user into this form's header fields.
    ''' ed_Entrada is the value used later as the total count's filter.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            System.Windows.Forms.Application.DoEvents()

            ed_Entrada.Text = frm_Ordem_Producao.lbl_Cod.Text
            lbl_Cliente.Text = frm_Ordem_Producao.lbl_Cliente.Text
            ed_Entidade.Text = frm_Ordem_Producao.txt_Cliente.Text
            ed_DtEmissao.Text = frm_Ordem_Producao.txt_DtEntrada.Text
            ed_Usuario.Text = frm_Ordem_Producao.lbl_Usuario.Text

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine &
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub Carrega_Totais_Itens()
        Try

            Dim SQL As String

            ' The consumption total box is turned off before it is recalculated from the grid
            ' below.
            Me.txtQuantidadeConsumo.Enabled = False

            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
            System.Windows.Forms.Application.DoEvents()

            ' The count recordset is opened only while its Source is empty. After that, each call
            ' only runs Requery with the SQL from the first open, so the CD_ENTRADA used in the
            ' filter is the one ed_Entrada held at that time.
            If TbOrdemProducao_Total.Source = "" Then

                With TbOrdemProducao_Total
                    If .State = 1 Then .Close()
                End With

                ' COUNT(*) returns one row even when nothing matches, so the field read after
                ' Requery holds a value, 0 when there are no consumption rows.
                SQL = "SELECT ISNULL(COUNT(*),0) AS NR_QUANTIDADE FROM DBO.TBL_ORDEM_PRODUCAO_CONSUMO WHERE (CD_ENTRADA = " & Val(ed_Entrada.Text) & ")"

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, TbOrdemProducao_Total, SQL)

                SQL = String.Empty

            End If

            With TbOrdemProducao_Total
                .Requery()
                ed_TotalQuantidade.Text = .Fields("NR_QUANTIDADE").Value
            End With

            Call Carrega_Grid_Itens()

            Dim Total_Consumo As Decimal = 0

            ' Adds up NR_QUANTIDADE_APONTADA over the grid rows that Carrega_Grid_Itens just
            ' loaded. For example, rows of 2.5 and 1.25 add to 3.75.
            For Each row As DataGridViewRow In dgv_Detalhamento.Rows
                Total_Consumo += row.Cells("NR_QUANTIDADE_APONTADA").Value
            Next

            ' "F2" shows two decimals using the current culture's separator, so 3.75 appears as
            ' "3.75" or "3,75".
            Me.txtQuantidadeConsumo.Text = Total_Consumo.ToString("F2")

            Formata_Campos(False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub
End Class
