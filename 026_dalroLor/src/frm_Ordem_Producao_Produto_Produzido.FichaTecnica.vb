''' <summary>
''' The consumption of the produced item from its product's technical sheet, as the production order
''' (frm_Ordem_Producao) generates it for all its items and the third-party production item
''' (frm_Ordem_Producao_Terceiros_Produto_Produzido) for one item.
''' </summary>
Partial Public Class frm_Ordem_Producao_Produto_Produzido

    ''' <summary>
    ''' Replaces the consumption of this produced item (TBL_ORDEM_PRODUCAO_CONSUMO, CD_ITEM_PRODUZIDO)
    ''' with the materials of its product's technical sheet used in production: the sheet's quantity
    ''' per unit (or its table rule's result), the produced item's lot, the sheet's storeroom, the
    ''' material's average cost at the branch, and the quantity and cost for the quantity produced.
    ''' </summary>
    Private Sub Ficha_Tecnica()
        Try
            ' Both the order and the item code must be numeric; otherwise nothing is read, deleted
            ' or shown.
            If Not IsNumeric(ed_Entrada.Text) OrElse Not IsNumeric(ed_Item.Text) Then Exit Sub
            Dim Codigo_Entrada As Long = CLng(ed_Entrada.Text)
            Dim Codigo_Item As Long = CLng(ed_Item.Text)

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto a Produzir."
            Application.DoEvents()

            Dim Rst_Item As ADODB.Recordset = Executar_Consulta("SELECT CD_MATERIAL, NR_QUANTIDADE_PRODUZIDA, CD_LOTE FROM DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO WHERE CD_ENTRADA = ? AND CD_ITEM = ?",
                                                                Codigo_Entrada, Codigo_Item)
            ' When the item no longer exists, the recordset is closed and the existing consumption
            ' is left untouched.
            If Rst_Item.EOF Then
                Rst_Item.Close()
                Exit Sub
            End If
            Dim Codigo_Material As Long = CLng(Rst_Item.Fields("CD_MATERIAL").Value)
            ' A non-numeric produced quantity counts as 0, which makes both quantity and cost
            ' totals 0.
            Dim Quantidade_Produzida As Double = If(IsNumeric(Rst_Item.Fields("NR_QUANTIDADE_PRODUZIDA").Value), CDbl(Rst_Item.Fields("NR_QUANTIDADE_PRODUZIDA").Value), 0)
            ' Nothing here means no lot. The insert then writes NULL and binds no value for
            ' CD_LOTE.
            Dim Codigo_Lote As Object = If(IsNumeric(Rst_Item.Fields("CD_LOTE").Value), CObj(CLng(Rst_Item.Fields("CD_LOTE").Value)), Nothing)
            Rst_Item.Close()

            frm_Principal.st_Status.Text = "Aguarde... Excluindo Consumo Anterior."
            Application.DoEvents()
            ' The previous consumption is deleted before the sheet is read. A sheet with no
            ' production rows leaves the item with no consumption and the warning below.
            Executar_Consulta("DELETE FROM DBO.TBL_ORDEM_PRODUCAO_CONSUMO WHERE CD_ENTRADA = ? AND CD_ITEM_PRODUZIDO = ?", Codigo_Entrada, Codigo_Item)

            ' Only sheet rows flagged X_USADO_PRODUCAO = 1 become consumption.
            Dim Rst_Ficha As ADODB.Recordset = Executar_Consulta("SELECT * FROM DBO.SEL_MATERIAIS_FICHA_TECNICA WHERE X_USADO_PRODUCAO = 1 AND CD_MATERIAL = ?", Codigo_Material)
            ' CD_ITEM of the consumption restarts at 1 for each produced item. Gerados only
            ' decides which message is shown.
            Dim Numero_Item As Integer = 1
            Dim Gerados As Integer = 0
            Do While Not Rst_Ficha.EOF
                Dim Material_Ficha As Object = Rst_Ficha.Fields("CD_MATERIAL_FICHA_TECNICA").Value
                ' A non-numeric sheet quantity counts as 1. A table rule replaces it with the
                ' rule's result for the produced quantity, which is passed as text.
                Dim Quantidade As Double = If(IsNumeric(Rst_Ficha.Fields("NR_QUANTIDADE").Value), CDbl(Rst_Ficha.Fields("NR_QUANTIDADE").Value), 1)
                If Not IsDBNull(Rst_Ficha.Fields("DS_REGRA_TABELA").Value) Then
                    Quantidade = CDbl(Get_Regra_Consumo_Sem_Tabela(CStr(Material_Ficha), CStr(Rst_Ficha.Fields("DS_REGRA_TABELA").Value), CStr(Quantidade_Produzida)))
                End If
                Dim Custo As Double = If(IsNumeric(Rst_Ficha.Fields("VL_CUSTO").Value), CDbl(Rst_Ficha.Fields("VL_CUSTO").Value), 0)
                ' The average cost is read per branch, Codigo_Filial. A non-numeric result is
                ' stored as 0.
                Dim Custo_Medio As String = Busca_CustoMedio(CStr(Material_Ficha), Codigo_Filial)
                Dim Almoxarifado As Object = If(IsNumeric(Rst_Ficha.Fields("CD_ALMOXARIFADO").Value), CObj(CLng(Rst_Ficha.Fields("CD_ALMOXARIFADO").Value)), Nothing)

                frm_Principal.st_Status.Text = "Aguarde... Importando Produto - " & CStr(Material_Ficha)
                Application.DoEvents()

                ' Values are listed in the column order of the INSERT. The lot and the warehouse
                ' are added only when present, matching the "?" or "NULL" chosen in the SQL, so
                ' placeholder and value counts agree.
                Dim Valores As New List(Of Object) From {Codigo_Entrada, CLng(Material_Ficha), CLng(Numero_Item), Codigo_Item}
                If Codigo_Lote IsNot Nothing Then Valores.Add(Codigo_Lote)
                If Almoxarifado IsNot Nothing Then Valores.Add(Almoxarifado)
                ' Quantity 2, sheet cost 1.5 and 10 produced give NR_QUANTIDADE_APONTADA 20 and
                ' VL_CUSTO_TOTAL_QUANTIDADE_APONTADA 30. The "_FT" columns keep the per-unit 2 and
                ' 1.5.
                Valores.AddRange({CObj(CLng(Codigo_Usuario)), CLng(Codigo_Usuario),
                                  CStr(Rst_Ficha.Fields("DS_MATERIAL_FICHA_TECNICA").Value & ""), CStr(Rst_Ficha.Fields("DS_UNIDADE").Value & ""),
                                  If(IsNumeric(Custo_Medio), CDbl(Custo_Medio), 0.0), Quantidade, Custo,
                                  Quantidade * Quantidade_Produzida, Custo * Quantidade * Quantidade_Produzida})
                Executar_Consulta("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_CONSUMO (CD_ENTRADA, CD_MATERIAL, CD_ITEM, CD_ITEM_PRODUZIDO, CD_LOTE, CD_ALMOXARIFADO, CD_USUARIO, CD_USUARIOAT, " &
                                  "DS_MATERIAL, DS_UNIDADE, VL_CUSTO_MEDIO, NR_QUANTIDADE_FT, VL_CUSTO_TOTAL_QUANTIDADE_FT, NR_QUANTIDADE_APONTADA, VL_CUSTO_TOTAL_QUANTIDADE_APONTADA) " &
                                  "VALUES (?, ?, ?, ?, " & If(Codigo_Lote IsNot Nothing, "?", "NULL") & ", " & If(Almoxarifado IsNot Nothing, "?", "NULL") & ", ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                                  Valores.ToArray())
                Numero_Item += 1
                Gerados += 1
                Rst_Ficha.MoveNext()
            Loop
            Rst_Ficha.Close()

            ' The message depends only on how many sheet rows were inserted.
            If Gerados = 0 Then
                MsgBox("Nenhum Produto de Consumo foi Lançado para Ordem de Produção.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Else
                MsgBox("Produtos de Consumo Gerados com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
