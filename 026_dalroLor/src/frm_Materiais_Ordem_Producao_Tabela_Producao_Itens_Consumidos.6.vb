' Handles the item-entry controls of the production order consumption form, as one part of a
' partial class. Validators for the lot and warehouse codes look up a description through ADODB
' recordsets on the shared CnBanco connection, show it in a label and flag misses through
' frm_Principal.ErrorProvider. The technical-sheet button walks each finished product recorded for
' the entry, reads that product's technical-sheet components and inserts one consumption row per
' component, then refreshes the totals. Lookup buttons and keys hand off to other forms by setting
' shared globals such as frm_Nome and frm_Chamou before opening them, and most handlers route
' exceptions to Trata_Erros.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Materiais_Ordem_Producao_Tabela_Producao_Itens_Consumidos
    Inherits System.Windows.Forms.Form

    Private Sub txt_Lote_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Lote.Validating
        Try
            ' An empty lot only gets an error icon; e.Cancel stays False here, so focus is not
            ' held on the field in this case.
            If txt_Lote.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Código do Lote é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ElseIf txt_Lote.Text = txt_DescCampo Then
                Exit Sub
            Else
                ' Only numeric text is looked up; any other text clears the label and the error
                ' icon instead.
                If IsNumeric(txt_Lote.Text) Then
                    'Pesquisa Descrição Cadastrada
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lote."
                    ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                    Application.DoEvents()

                    Dim RsBusca As New ADODB.Recordset
                    Dim Sql As String

                    With RsBusca
                        .ActiveConnection = CnBanco
                        ' A client-side cursor is needed so RecordCount below holds the real row
                        ' count rather than -1.
                        .CursorLocation = CursorLocationEnum.adUseClient

                        Sql = "SELECT DS_LOTE FROM DBO.SEL_LOTES WHERE CD_LOTE = " & txt_Lote.Text

                        Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RsBusca, Sql)
                        Sql = String.Empty

                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                            ' Cancelling keeps focus on the lot field until a code that exists in
                            ' SEL_LOTES is entered.
                            e.Cancel = True
                        Else
                            'Coloca Descrição
                            lbl_Lote.Text = .Fields("DS_LOTE").Value
                            ' Passing an empty message clears any earlier error icon on the field
                            ' once the lot is found.
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                    End With

                    RsBusca = Nothing
                Else
                    lbl_Lote.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Lote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Lote.Click
        Try
            ' The lot lookup opens only when txt_Produto holds a number.
            If IsNumeric(txt_Produto.Text) = False Then Exit Sub

            frm_Nome = Me.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds consumption rows for the entry in ed_Entrada from the technical sheet of each product
    ''' it produced. For each row of TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO with a numeric
    ''' CD_MATERIAL, every component of that material in SEL_MATERIAIS_FICHA_TECNICA becomes one
    ''' INSERT into TBL_ORDEM_PRODUCAO_CONSUMO, holding the sheet quantity and cost and those values
    ''' scaled by the produced quantity.
    ''' </summary>
    Private Sub btn_Ficha_Tecnica_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ficha_Tecnica.Click
        Dim RsBuscaOrdemProducaoItemProduzir As New ADODB.Recordset
        ' Declared outside the Try so the Finally block can close it if an exception leaves it
        ' open.
        Dim RsBuscaFT As ADODB.Recordset = Nothing
        Try
            'DECLARA AS VARIÁVEIS
            Dim Cd_Material As String = ""
            Dim Nr_Quantidade As String = ""
            Dim ID_Item_Material_Acabado As String = ""
            ' CLng throws when ed_Entrada is empty or non-numeric, which sends control straight to
            ' the Catch before any query runs.
            Dim Cd_Entrada As Long = CLng(ed_Entrada.Text)

            'PESQUISA PRODUTO DA ORDEM PRODUÇÃO PARA GERAR ITENS
            st_Status.Text = "Aguarde... Pesquisando Produto a Produzir."
            Application.DoEvents()

            Dim Sql As String

            With RsBuscaOrdemProducaoItemProduzir
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT CD_MATERIAL, " &
                      "CD_ITEM, " &
                      "NR_QUANTIDADE_PRODUZIDA " &
                      "FROM DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO " &
                      "WHERE CD_ENTRADA = " & Cd_Entrada

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RsBuscaOrdemProducaoItemProduzir, Sql)
                Sql = String.Empty

                If .RecordCount > 0 Then
                    Do While .EOF = False
                        'PEGA DADOS DA OP PARA BASEAR A PRODUÇÃO
                        Cd_Material = .Fields("CD_MATERIAL").Value
                        Nr_Quantidade = .Fields("NR_QUANTIDADE_PRODUZIDA").Value
                        ID_Item_Material_Acabado = .Fields("CD_ITEM").Value

                        ' Products whose material code is not numeric are skipped, so they add no
                        ' consumption rows.
                        If IsNumeric(Cd_Material) = True Then
                            'PESQUISA PRODUTO NO MAPA DE PRODUÇÃO DA FICHA TÉCNICA
                            st_Status.Text = "Aguarde... Pesquisando Ficha Técnica."
                            Application.DoEvents()

                            RsBuscaFT = New ADODB.Recordset
                            Dim Count As Integer

                            With RsBuscaFT
                                .ActiveConnection = CnBanco
                                .CursorLocation = CursorLocationEnum.adUseClient

                                Sql = "SELECT * " &
                                      "FROM DBO.SEL_MATERIAIS_FICHA_TECNICA " &
                                      "WHERE CD_MATERIAL = " & Cd_Material

                                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RsBuscaFT, Sql)
                                Sql = String.Empty

                                If .RecordCount > 0 Then
                                    'DECLARA LOOP PARA RODAR NOS ITENS DE COMPONENTES
                                    .MoveFirst()
                                    ' Item numbers continue one past what Busca_Count returns for
                                    ' consumption rows of this entry; if it returns 3, the
                                    ' components get 4, 5, 6. It is re-read for each produced
                                    ' product, so rows inserted for an earlier product are counted
                                    ' as well.
                                    Count = Busca_Count("TBL_ORDEM_PRODUCAO_CONSUMO", "CD_ENTRADA " & " = " & Cd_Entrada) + 1

                                    Do While .EOF = False
                                        'PEGA O CUSTO UNITÁRIO DO PRODUTO
                                        st_Status.Text = "Aguarde... Buscando Custo Médio do Produto - " & .Fields("CD_MATERIAL_FICHA_TECNICA").Value
                                        Application.DoEvents()
                                        ' The average cost comes back as text and its decimal
                                        ' comma is turned into a dot for the SQL literal, for
                                        ' example 12,5 becomes 12.5.
                                        Dim Vl_Custo_Medio As String = Replace(Busca_CustoMedio(.Fields("CD_MATERIAL_FICHA_TECNICA").Value, Codigo_Filial), ",", ".",,, CompareMethod.Binary)

                                        st_Status.Text = "Aguarde... Importando Produto - " & .Fields("CD_MATERIAL_FICHA_TECNICA").Value
                                        Application.DoEvents()

                                        ' Each component is inserted straight through
                                        ' CnBanco.Execute, one statement per row, with no
                                        ' transaction around the loop.
                                        With CnBanco
                                            .Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_CONSUMO " &
                                                     "(    CD_ENTRADA, " &
                                                     "                 CD_MATERIAL, " &
                                                     "                                      CD_ITEM, " &
                                                     "        CD_ITEM_PRODUZIDO, " &
                                                     "        CD_USUARIO, " &
                                                     "            CD_USUARIOAT, " &
                                                     "            DS_MATERIAL, " &
                                                     "                                         DS_UNIDADE, " &
                                                     "                         VL_CUSTO_MEDIO, " &
                                                     "       NR_QUANTIDADE_FT, " &
                                                     "                                               VL_CUSTO_TOTAL_QUANTIDADE_FT, " &
                                                     "                              NR_QUANTIDADE_APONTADA, " &
                                                     "                                                                  VL_CUSTO_TOTAL_QUANTIDADE_APONTADA)" &
                                                     "VALUES                                     (" &
                                                     Cd_Entrada & ", " &
                                                     RsBuscaFT.Fields("CD_MATERIAL_FICHA_TECNICA").Value & ", " &
                                                     Count & ", " &
                                                     ID_Item_Material_Acabado & ", " &
                                                     Codigo_Usuario & ", " &
                                                     Codigo_Usuario & ", '" &
                                                     Replace(RsBuscaFT.Fields("DS_MATERIAL_FICHA_TECNICA").Value & "", "'", "''") & "', '" &
                                                     Replace(RsBuscaFT.Fields("DS_UNIDADE").Value & "", "'", "''") & "', " &
                                                     Vl_Custo_Medio & ", " &
                                                     Replace(CDbl(RsBuscaFT.Fields("NR_QUANTIDADE").Value), ",", ".",,, CompareMethod.Binary) & ", " &
                                                     Replace(CDbl(RsBuscaFT.Fields("VL_CUSTO").Value), ",", ".",,, CompareMethod.Binary) & ", " &
                                                     Replace(CDbl(RsBuscaFT.Fields("NR_QUANTIDADE").Value * Nr_Quantidade), ",", ".",,, CompareMethod.Binary) & ", " &
                                                     Replace(CDbl(RsBuscaFT.Fields("VL_CUSTO").Value * Nr_Quantidade), ",", ".",,, CompareMethod.Binary) & ")")

                                            ' Advancing after each insert keeps CD_ITEM unique
                                            ' among the rows added for this product.
                                            Count = Count + 1
                                        End With

                                        .MoveNext()
                                    Loop
                                End If
                                .Close()
                            End With

                            RsBuscaFT = Nothing
                        End If

                        RsBuscaOrdemProducaoItemProduzir.MoveNext()
                    Loop
                Else
                    Cd_Material = ""
                    Nr_Quantidade = ""
                    ID_Item_Material_Acabado = ""
                End If

                'CHAMA ROTINA DE TOTAIS
                Call Carrega_Totais_Itens()

                .Close()
            End With

            RsBuscaOrdemProducaoItemProduzir = Nothing

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        Finally
            ' State 1 is adStateOpen, so only a recordset left open by an exception mid-loop is
            ' closed here; on the normal path both were already closed and set to Nothing.
            If RsBuscaFT IsNot Nothing AndAlso RsBuscaFT.State = 1 Then RsBuscaFT.Close()
            If RsBuscaOrdemProducaoItemProduzir IsNot Nothing AndAlso RsBuscaOrdemProducaoItemProduzir.State = 1 Then RsBuscaOrdemProducaoItemProduzir.Close()
        End Try
    End Sub

    Private Sub dgv_Produtos_Produzido_DoubleClick(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' F5 opens the same lot lookup as btn_Lote, but sets frm_Chamou instead of frm_Nome and does
    ''' not require a numeric product.
    ''' </summary>
    Private Sub txt_NrQuantidade_Apontada_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_NrQuantidade_Apontada.KeyDown
        If e.KeyCode = Keys.F5 Then
            frm_Chamou = Me.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)
        End If
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history opens only for an item that already has a numeric ID.
        If IsNumeric(lbl_ID.Text) = True Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_OBS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown
        ' Any Ctrl combination is ignored, so Ctrl+Enter does not bring up the save prompt.
        If e.Modifiers = Keys.Control Then Exit Sub

        If e.KeyCode = Keys.Enter Then
            ' vbDefaultButton2 makes No the default button, so pressing Enter again in the dialog
            ' does not save the item.
            Dim Resp As Integer = MsgBox("Confirma Gravar o Item?", vbDefaultButton2 + vbQuestion + vbYesNo, My.Application.Info.Title)

            'Se escolheu Sim grava e vai para próximo pedido
            If Resp = vbYes Then Call Gravar(0)
        End If
    End Sub

    Private Sub txt_Almoxarifado_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Almoxarifado.GotFocus
        Call ComFocus(Me, txt_Almoxarifado, "Código do Almoxarifado.", 0)
    End Sub

    Private Sub txt_Almoxarifado_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Almoxarifado.KeyDown
        Try
            ' Pressing the configured search key Cd_Campo_Pesq runs the same lookup as the
            ' warehouse button.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Almoxarifado_Click(sender, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Almoxarifado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Almoxarifado.KeyPress
        ' Each typed character code is passed through Numeros and the character it returns
        ' replaces the one typed.
        e.KeyChar = System.Convert.ToChar(Numeros(System.Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Almoxarifado_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Almoxarifado.LostFocus
        Call SemFocus(Me, txt_Almoxarifado, 1)
    End Sub

    Private Sub txt_Almoxarifado_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Almoxarifado.Validating
        Try
            ' Unlike the lot field, an empty warehouse code also clears the description label.
            If txt_Almoxarifado.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Código do Almoxarifado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Almoxarifado.Text = ""
            ElseIf txt_Almoxarifado.Text = txt_DescCampo Then
                Exit Sub
            Else
                If IsNumeric(txt_Almoxarifado.Text) = True Then
                    'Pesquisa Descrição Cadastrada
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Almoxarifado."
                    Application.DoEvents()

                    Dim RsBuscaAlmoxarifado As New ADODB.Recordset
                    Dim Sql As String = ""

                    With RsBuscaAlmoxarifado
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        Sql = "SELECT DS_ALMOXARIFADO " &
                              "FROM DBO.TBL_MATERIAIS_ALMOXARIFADO " &
                              "WHERE CD_ALMOXARIFADO = " & txt_Almoxarifado.Text & " AND " &
                              "(CD_EMPRESA = " & Codigo_Empresa & ") AND " &
                              "(CD_FILIAL = " & Codigo_Filial & ")"

                        Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RsBuscaAlmoxarifado, Sql)
                        Sql = String.Empty

                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                            ' Cancelling holds focus on the field until a valid warehouse for this
                            ' company and branch is entered.
                            e.Cancel = True
                        Else
                            'Coloca Descrição
                            lbl_Almoxarifado.Text = .Fields("DS_ALMOXARIFADO").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                    End With

                    RsBuscaAlmoxarifado = Nothing
                Else
                    lbl_Almoxarifado.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Almoxarifado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Almoxarifado.Click
        Try
            ' The request is tagged with this form's name plus a suffix, unlike the lot lookup,
            ' which uses the bare form name.
            frm_Nome = Me.Name & "_Almoxarifado"
            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub lkb_Lote_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Lote.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        ' The lot code is handed to the registration form only when it is numeric; otherwise
        ' Codigo_Pesquisado keeps its previous value.
        If IsNumeric(txt_Lote.Text) = True Then Codigo_Pesquisado = txt_Lote.Text

        ' The current error text of the lot field is passed along in txt_Provider.
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Lote))

        CentraMDIFilho_Modal(frm_Lotes)
    End Sub

    Private Sub btn_Excluir_Item_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Item.Click
        Try
            ' Deleting is done by sending the key whose name Busca_Descricao_Tecla gives for
            ' Cd_Excluir, so the button takes the same path as pressing that key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Multiplos_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Multiplos.Click
        Try
            frm_Nome = Me.Name
            ' The grid, current item and totals are refreshed only after this call returns, so
            ' they show the state left by the multiple-deletion form.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Exclusao_Multipla_Itens)

            'ATUALIZA GRID
            Carrega_Grid_Itens()

            Call Atualiza_Item()

            'Carrega Totais
            Carrega_Totais_Itens()

            'Posiciona Incluir
            Call Novo(2)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
