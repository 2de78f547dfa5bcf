' Maintains the entry items of the fractioning record shown in frm_Fracionamento: it loads one
' item into the form's controls, validates it and writes it to TBL_FRACIONAMENTO_PRODUCAO_ENTRADA,
' deletes it, and refreshes the item count and grid. Localizar opens TbFracionamento_Entrada on
' the current item and leaves it open on that row, and Gravar then updates that same row. When the
' recordset is closed, Gravar opens it and adds a new row instead. The item number to load passes
' through the shared Codigo_Pesquisado, which Gravar sets and Localizar consumes. Formata_Campos
' normalises the numeric boxes and derives the cost pair before validation and after every reload.
Imports ADODB
Imports ADODB.CursorTypeEnum
Imports ADODB.LockTypeEnum
Imports ADODB.ObjectStateEnum
Imports dalroLor.Funcoes
Imports dalroLor.Procedures
Imports dalroLor.Variaveis

Partial Public Class frm_Fracionamento_Entrada
    Inherits Form

    ' The file imports enum types, which bring Enum.Format into scope; this keeps Format bound to Strings.Format.
    Private Shared Function Format(Expression As Object, Optional Style As String = "") As String
        Return Strings.Format(Expression, Style)
    End Function

    ''' <summary>
    ''' Deletes the item whose row ID is shown, or discards an unsaved one, then resets the form for
    ''' the next item. The row is matched by header code and item number, not by the ID.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Return
            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' A numeric row ID means the item exists in the table; otherwise the form holds an
            ' unsaved item and only a cancellation is confirmed.
            If IsNumeric(lbl_ID.Text) = True Then

                If MsgBox("Confirma Exclusão do Item : " & lbl_Produto.Text & "?", vbQuestion + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Return

                Loading_Inicia()

                Deleta_Dados("TBL_FRACIONAMENTO_PRODUCAO_ENTRADA", "(CD_FRACIONAMENTO = " & ed_Entrada.Text & ") AND (CD_ITEM = " & ed_Item.Text & ")")

                Linha_Atual -= 1

                Atualiza_Item()
            Else

                If MsgBox("Cancelar Cadastro?", vbQuestion + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Return
            End If

            ' Both branches end here: totals and grid are reloaded, and Novo(2) closes the entry
            ' recordset, which still sits on the deleted row, so the next save adds a new row.
            Call Carrega_Totais_Itens()
            Call Novo(2)

            If txt_Produto.Enabled = True Then txt_Produto.Focus()

            st_Status.Text = "Pronto."

        Catch Ex as Exception
            Call Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the form, then inserts or updates the item row and reloads it. Field errors are
    ''' flagged on the shared ErrorProvider and checked together, so every invalid field is marked
    ''' before the save stops.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Return
            ' Sending TAB moves focus off the current control so its own leave handling runs
            ' before the fields are read.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Normalising first turns empty or non-numeric quantity and cost text into 0, so the
            ' comparison below can convert the text and a blank quantity fails as zero.
            Call Formata_Campos()

            If IsNumeric(txt_Produto.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.")
            End If

            If txt_NrQuantidade.Text <= 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "A Quantidade deve ser Maior que Zero.")
            End If

            If IsDate(ed_DtEmissao.Text) = True Then

                ' When Verifica_Dias_Alterar_Dados returns False the save stops with no further
                ' message from this method.
                If Verifica_Dias_Alterar_Dados(Me, ed_DtEmissao.Text) = False Then Return
            End If


            ' Lot and warehouse are required only while their boxes are enabled; a value that is
            ' not numeric is stored as NULL below.
            If txt_Lote.Enabled = True AndAlso
               IsNumeric(txt_Lote.Text) = False Then

                Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Código do Lote é Obrigatório.")
            End If

            If txt_Almoxarifado.Enabled = True AndAlso
               IsNumeric(txt_Almoxarifado.Text) = False Then

                Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Código do Almoxarifado é Obrigatório.")
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia()

            With TbFracionamento_Entrada

                ' A closed recordset means no item is loaded, so it is opened on code 0 only to
                ' add a row; an open one is the recordset Localizar left on the current item, and
                ' that row is updated in place.
                If .State = adStateClosed Then
                    Dim SQL As String = "SELECT * FROM DBO.TBL_FRACIONAMENTO_PRODUCAO_ENTRADA WHERE (CD_FRACIONAMENTO = 0)"

                    .Open(SQL, , adOpenDynamic, adLockPessimistic)

                    SQL = String.Empty
                End If

                ' A new item gets the creating user and the next item number for the header from
                ' Busca_MaxItem; an existing item keeps both.
                If IsNumeric(lbl_ID.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_FRACIONAMENTO_PRODUCAO_ENTRADA", "CD_FRACIONAMENTO = " & frm_Fracionamento.lbl_Cod.Text)
                End If

                .Fields("CD_FRACIONAMENTO").Value = ed_Entrada.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_MATERIAL").Value = txt_Produto.Text
                .Fields("DS_MATERIAL").Value = lbl_Produto.Text
                .Fields("DS_UNIDADE").Value = lbl_Unidade.Text
                ' Quantity and costs are stored from the formatted text, converted back with CDbl
                ' under the current culture.
                .Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade.Text)
                .Fields("VL_CUSTO_UNITARIO").Value = CDbl(txt_VlCusto_Unitario.Text)
                .Fields("VL_CUSTO_TOTAL").Value = CDbl(txt_VlCustoTotal.Text)

                If IsNumeric(txt_Lote.Text) = True Then
                    .Fields("CD_LOTE").Value = txt_Lote.Text
                Else
                    .Fields("CD_LOTE").Value = DBNull.Value
                End If

                If IsNumeric(txt_Almoxarifado.Text) = True Then
                    .Fields("CD_ALMOXARIFADO").Value = txt_Almoxarifado.Text
                Else
                    .Fields("CD_ALMOXARIFADO").Value = DBNull.Value
                End If

                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                If IsNumeric(txt_Produto_Saida.Text) = True Then
                    .Fields("CD_ITEM_SAIDA").Value = txt_Produto_Saida.Text
                Else
                    .Fields("CD_ITEM_SAIDA").Value = DBNull.Value
                End If

                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' After an insert the new CD_ID is read from the row just written; both branches then
            ' reload the item by number so the labels taken from the view are refreshed.
            If IsNumeric(lbl_ID.Text) = False Then
                lbl_ID.Text = TbFracionamento_Entrada.Fields("CD_ID").Value

                Codigo_Pesquisado = ed_Item.Text

                Call Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text

                Call Localizar()
            End If

            Carrega_Totais_Itens()

            ' With X_Novo_Registro_Item set, the key bound to the new-record command is sent, so
            ' the form moves straight on to a blank item.
            If X_Novo_Registro_Item = True Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."

        Catch Ex as Exception
            ' CancelUpdate discards the pending row edit so the recordset is not left mid-edit for
            ' the next save.
            If TbFracionamento_Entrada.State = adStateOpen Then Call TbFracionamento_Entrada.CancelUpdate()
            Call Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the item whose number is in Codigo_Pesquisado from the SEL_ view, for the header in
    ''' frm_Fracionamento, and leaves TbFracionamento_Entrada open on that row for Gravar. A zero
    ''' number does nothing.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            ' Vetor_Dados_Anterior is reset to one element only when a different item is loaded;
            ' reloading the same item keeps it.
            If ed_Item.Text <> CStr(Codigo_Pesquisado) Then ReDim Vetor_Dados_Anterior(0)

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia()

            Dim SQL As String = ""

            With TbFracionamento_Entrada
                If .State = adStateOpen Then .Close()
                SQL = "SELECT * FROM DBO.SEL_FRACIONAMENTO_PRODUCAO_ENTRADA WHERE (CD_FRACIONAMENTO = " & frm_Fracionamento.lbl_Cod.Text & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"
                .Open(SQL, , adOpenDynamic, adLockPessimistic)

                ' Codigo_Pesquisado is cleared once the query is built, so each load needs a fresh
                ' number.
                Codigo_Pesquisado = Nothing

                SQL = String.Empty

                'Verifica se algum registro foi encontrado.
                If .RecordCount <= 0 Then
                    ' With no match, buttons and the loading indicator are handled here, because
                    ' the header, totals and button code below are skipped.
                    Call Controla_Botoes(4)

                    Call Loading_Fim()

                    Exit Sub
                Else
                    ' Each control is overwritten only when its column holds a numeric or date
                    ' value; a NULL column leaves whatever the control already had.
                    If IsNumeric(.Fields("CD_ID").Value) = True Then lbl_ID.Text = .Fields("CD_ID").Value

                    If IsNumeric(.Fields("CD_ITEM").Value) = True Then ed_Item.Text = .Fields("CD_ITEM").Value

                    If IsNumeric(.Fields("CD_MATERIAL").Value) = True Then txt_Produto.Text = .Fields("CD_MATERIAL").Value

                    If IsNumeric(.Fields("CD_LOTE").Value) = True Then txt_Lote.Text = .Fields("CD_LOTE").Value

                    If IsNumeric(.Fields("CD_ALMOXARIFADO").Value) = True Then txt_Almoxarifado.Text = .Fields("CD_ALMOXARIFADO").Value

                    If IsNumeric(.Fields("NR_QUANTIDADE").Value) = True Then txt_NrQuantidade.Text = .Fields("NR_QUANTIDADE").Value

                    If IsNumeric(.Fields("VL_CUSTO_TOTAL").Value) = True Then txt_VlCustoTotal.Text = .Fields("VL_CUSTO_TOTAL").Value

                    If IsNumeric(.Fields("VL_CUSTO_UNITARIO").Value) = True Then txt_VlCusto_Unitario.Text = .Fields("VL_CUSTO_UNITARIO").Value

                    If IsDate(.Fields("DT_CADASTRO").Value) = True Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value

                    If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                    If IsNumeric(.Fields("CD_ITEM_SAIDA").Value) = True Then
                        txt_Produto_Saida.Text = .Fields("CD_ITEM_SAIDA").Value
                        ' The output product label joins that product's code and description from
                        ' the view.
                        lbl_Produto_Saida.Text = .Fields("CD_MATERIAL_SAIDA").Value & " - " & .Fields("DS_MATERIAL_SAIDA").Value
                    End If
                End If

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' Logins and descriptions come from the view's joined columns and are copied only
                ' when not NULL.
                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                If IsDBNull(.Fields("DS_MATERIAL").Value) = False Then lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                If IsDBNull(.Fields("DS_UNIDADE").Value) = False Then lbl_Unidade.Text = .Fields("DS_UNIDADE").Value
                If IsDBNull(.Fields("DS_LOTE").Value) = False Then lbl_Lote.Text = .Fields("DS_LOTE").Value
                If IsDBNull(.Fields("DS_ALMOXARIFADO").Value) = False Then lbl_Almoxarifado.Text = .Fields("DS_ALMOXARIFADO").Value


            End With

            ' Header fields are copied before the totals, because the count query filters on
            ' ed_Entrada.
            Call Carrega_Dados_Cabecalho()

            Carrega_Totais_Itens()
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex as Exception
            Call Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the form for a new item; Comando 0 is the button and 2 is after a deletion. Nothing
    ''' happens while the header status is 2.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            If frm_Fracionamento.ed_Status.Text = 2 Then Return

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then 'Chamada através do botão
                If btn_Novo.Enabled = False Then Return

                ' When btn_Editar is disabled the user is offered a save first; if that save left
                ' validation errors the form is not cleared.
                If btn_Editar.Enabled = False AndAlso
                   MsgBox("Salvar Registro?", vbQuestion + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                    Call Gravar(0)
                    If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Return
                End If
            End If

            If Comando = 2 Then 'Chamada Após Exclusão.
                ' Closing here makes the next Gravar add a row instead of updating the deleted
                ' one.
                If TbFracionamento_Entrada.State = adStateOpen Then TbFracionamento_Entrada.Close()
            End If

            Call Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch Ex as Exception
            Call Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the header's entry code, issue date and user from frm_Fracionamento; ed_Entrada set
    ''' here is what Gravar, Excluir and the count query filter on.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Entrada.Text = frm_Fracionamento.lbl_Cod.Text
            ed_DtEmissao.Text = frm_Fracionamento.txt_DtEntrada.Text
            ed_Usuario.Text = frm_Fracionamento.lbl_Usuario.Text

            st_Status.Text = "Pronto."

        Catch Ex as Exception
            Call Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Shows in ed_TotalQuantidade the number of item rows for the entry, a row count rather than a
    ''' sum of quantities, then reloads the grid and reformats.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()
        Try
            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
            Application.DoEvents()

            Dim SQL As String = ""

            ' The count recordset is built only while it has no source; later calls just Requery,
            ' so its filter keeps the entry code from the first call.
            If TbFracionamento_Total.Source = "" Then

                With TbFracionamento_Total

                    If .State = adStateOpen Then .Close()

                    SQL = "SELECT ISNULL(COUNT(*),0) AS NR_QUANTIDADE FROM DBO.TBL_FRACIONAMENTO_PRODUCAO_ENTRADA WHERE (CD_FRACIONAMENTO = " & ed_Entrada.Text & ")"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbFracionamento_Total, SQL)

                    SQL = String.Empty

                End With
            End If

            With TbFracionamento_Total

                .Requery()

                ed_TotalQuantidade.Text = .Fields("NR_QUANTIDADE").Value

            End With

            Call Carrega_Grid_Itens()

            Call Formata_Campos()

        Catch Ex as Exception
            Call Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces non-numeric text with 0, then formats quantity and cost with the configured decimal
    ''' counts and keeps unit cost, quantity and total consistent.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            'Verifica os Dados da Lista de Itens.
            If IsNumeric(txt_NrQuantidade.Text) = False Then txt_NrQuantidade.Text = 0
            If IsNumeric(txt_VlCusto_Unitario.Text) = False Then txt_VlCusto_Unitario.Text = 0
            If IsNumeric(txt_VlCustoTotal.Text) = False Then txt_VlCustoTotal.Text = 0
            If IsNumeric(ed_TotalVl_Produtos.Text) = False Then ed_TotalVl_Produtos.Text = 0
            If IsNumeric(ed_TotalQuantidade.Text) = False Then ed_TotalQuantidade.Text = 0

            Dim QuantidadeCasasDecimais As String
            ' Counts 0 to 4 map to their own pattern; any other value uses five decimals. Example:
            ' 3 decimals and 1234.5 give 1,234.500, with the culture's separators.
            Select Case NumeroCasasDecimaisQuantidade
                Case 0
                    QuantidadeCasasDecimais = "#0"
                Case 1
                    QuantidadeCasasDecimais = "#,#0.0"
                Case 2
                    QuantidadeCasasDecimais = "#,##0.00"
                Case 3
                    QuantidadeCasasDecimais = "#,###0.000"
                Case 4
                    QuantidadeCasasDecimais = "#,####0.0000"
                Case Else
                    QuantidadeCasasDecimais = "#,#####0.00000"
            End Select

            Dim ValorCasasDecimais As String
            Select Case NumeroCasasDecimaisValor
                Case 0
                    ValorCasasDecimais = "#0"
                Case 1
                    ValorCasasDecimais = "#,#0.0"
                Case 2
                    ValorCasasDecimais = "#,##0.00"
                Case 3
                    ValorCasasDecimais = "#,###0.000"
                Case 4
                    ValorCasasDecimais = "#,####0.0000"
                Case Else
                    ValorCasasDecimais = "#,#####0.00000"
            End Select

            txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), QuantidadeCasasDecimais)
            ' "Standard" shows two decimals with group separators.
            ed_TotalVl_Produtos.Text = Format(ed_TotalVl_Produtos.Text, "Standard")
            ed_TotalQuantidade.Text = Format(ed_TotalQuantidade.Text, "Standard")

            ' With sugerirCustoSaida the unit cost is derived from the total: a total of 100 over
            ' a quantity of 4 gives 25; a zero quantity divides by 1, so the unit cost equals the
            ' total.
            If sugerirCustoSaida = True Then
                txt_VlCusto_Unitario.Text = Format((txt_VlCustoTotal.Text / If(txt_NrQuantidade.Text = 0, 1, CDbl(txt_NrQuantidade.Text))), ValorCasasDecimais)
            End If

            txt_VlCusto_Unitario.Text = Format(CDbl(txt_VlCusto_Unitario.Text), ValorCasasDecimais)
            ' Without sugerirCustoSaida the total is unit times quantity, for example 2.5 × 4 =
            ' 10; with it the entered total is kept.
            txt_VlCustoTotal.text = If(sugerirCustoSaida = True, CDbl(txt_VlCustoTotal.Text), CDbl(txt_VlCusto_Unitario.Text) * CDbl(txt_NrQuantidade.Text))
            txt_VlCustoTotal.Text = Format(CDbl(txt_VlCustoTotal.Text), ValorCasasDecimais)

            st_Status.Text = "Pronto."

        Catch Ex as Exception
            Call Trata_Erros(Ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

End Class
