' Adjusts one tax column across the items of the purchase entry open in frm_NotaFiscal_Entrada.
' The user picks a tax in cmb_Impostos and types a value. btn_Executar runs Formata_Campos to
' normalise the text, then Atualiza_Valores. Atualiza_Valores checks the value against the entry's
' on-screen total, reads every item's current tax and total, and adds each item's share to its
' VL_AJUSTE_ column with one parameterised UPDATE per item. It then calls GravarMD5 and
' SP_TOTAL_COMPRAS_NOTAFISCAL_ENTRADA and closes the form. It reads lbl_Cod and the total boxes of
' frm_NotaFiscal_Entrada directly, so that form must have an entry loaded.
Imports ADODB
Imports System.ComponentModel

''' <summary>
''' Tax adjustment of the purchase entry open in frm_NotaFiscal_Entrada, as frm_Outras_Notas_Ajuste
''' does for other notes: the value typed (negative to lower) is spread over the entry's items in
''' proportion to the chosen tax (or to the items' value when the tax is still zero) in their
''' VL_AJUSTE_ column, and the entry's totals are recalculated.
''' </summary>
Public Class frm_NotaFiscal_Entrada_Ajuste

    Private Sub Carrega_Imagens()
        bar_Menu.ImageList = frm_Principal.img_Menus
        btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
        btn_Executar.Image = frm_Principal.img_Menus.Images.Item(20)
        btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
    End Sub

    Private Sub Formata_Campos()
        ' Any non-numeric text, including an empty box, becomes 0, so the CDbl below cannot fail.
        ' Standard then shows two decimals with group separators in the current culture's symbols.
        If Not IsNumeric(txt_Valor.Text) Then txt_Valor.Text = 0
        txt_Valor.Text = Format(CDbl(txt_Valor.Text), "Standard")
    End Sub

    Private Sub frm_NotaFiscal_Entrada_Ajuste_Load(sender As Object, e As EventArgs) Handles Me.Load
        cmb_Impostos.Items.Clear()
        cmb_Impostos.Items.AddRange(New Object() {"BASE ICMS", "BASE ICMS SUBSTITUIÇÃO", "ICMS", "ICMS SUBSTITUIÇÃO", "BASE IPI", "IPI"})
        cmb_Impostos.SelectedIndex = 0
        txt_Valor.Text = "0,00"
    End Sub

    Private Sub frm_NotaFiscal_Entrada_Ajuste_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Carrega_Imagens()
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Configuracoes_Formulario(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_NotaFiscal_Entrada_Ajuste_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' Character 27 is Esc, which closes the window without adjusting anything.
        If Asc(e.KeyChar) = 27 Then Me.Close()
    End Sub

    Private Sub txt_Valor_GotFocus(sender As Object, e As EventArgs) Handles txt_Valor.GotFocus
        ComFocus(Me, txt_Valor, "Informe o Valor.", 0)
    End Sub

    Private Sub txt_Valor_LostFocus(sender As Object, e As EventArgs) Handles txt_Valor.LostFocus
        SemFocus(Me, txt_Valor, 1)
    End Sub

    Private Sub txt_Valor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Valor.KeyPress
        ' The minus sign is let through unchanged so that a negative adjustment can be typed.
        ' Every other key is filtered by NumerosD with the box's current text.
        If e.KeyChar <> "-" Then e.KeyChar = Convert.ToChar(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Valor_Validating(sender As Object, e As CancelEventArgs) Handles txt_Valor.Validating
        Formata_Campos()
    End Sub

    Private Sub btn_Executar_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click
        ' Formatting first turns stray text into 0, so Atualiza_Valores always receives a number
        ' it can convert.
        Formata_Campos()
        Atualiza_Valores()
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

    Private Sub Atualiza_Valores()
        Try
            Dim Valor As Double = CDbl(txt_Valor.Text)
            ' A zero adjustment is refused. Negative values pass here and are checked against the
            ' current total further down.
            If Valor = 0 Then
                MsgBox("O Valor Informado deve ser maior que zero. Favor Corrigir!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                txt_Valor.Focus()
                Exit Sub
            End If
            ' lbl_Cod of the entry form holds the open entry's code. Without a numeric code there
            ' is nothing to adjust.
            If Not IsNumeric(frm_NotaFiscal_Entrada.lbl_Cod.Text) Then
                MsgBox("Nenhum Registro Ativo.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If

            ' The adjustment column, the entry's current total of that tax and its name.
            Dim Campo_Ajuste As String, Total_Atual As TextBox, Descricao As String
            ' The index follows the order of the items added in the Load handler. Any other index
            ' falls to the last case, IPI.
            Select Case cmb_Impostos.SelectedIndex
                Case 0 : Campo_Ajuste = "VL_AJUSTE_BASE_ICMS" : Total_Atual = frm_NotaFiscal_Entrada.ed_VlBase_ICMS : Descricao = "da BASE DO ICMS"
                Case 1 : Campo_Ajuste = "VL_AJUSTE_BASE_ICMS_SUBST" : Total_Atual = frm_NotaFiscal_Entrada.ed_VlBase_ICMS_Subst : Descricao = "da BASE DO ICMS SUBSTITUIÇÃO"
                Case 2 : Campo_Ajuste = "VL_AJUSTE_ICMS" : Total_Atual = frm_NotaFiscal_Entrada.ed_VlICMS : Descricao = "do ICMS"
                Case 3 : Campo_Ajuste = "VL_AJUSTE_ICMS_SUBST" : Total_Atual = frm_NotaFiscal_Entrada.ed_VlICMS_Subst : Descricao = "do ICMS SUBSTITUIÇÃO"
                Case 4 : Campo_Ajuste = "VL_AJUSTE_BASE_IPI" : Total_Atual = frm_NotaFiscal_Entrada.ed_VlIPI : Descricao = "da BASE DE IPI"
                Case Else : Campo_Ajuste = "VL_AJUSTE_IPI" : Total_Atual = frm_NotaFiscal_Entrada.ed_VlIPI : Descricao = "do IPI"
            End Select

            ' A reduction may not exceed what the entry currently shows. With a total of 50,00,
            ' -60 is refused and -50 is accepted.
            If Valor < 0 AndAlso CDbl(Total_Atual.Text) < Valor * -1 Then
                MsgBox("Valor " & Descricao & " abaixo do Permitido. Favor Corrigir!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                txt_Valor.Focus()
                Exit Sub
            End If

            If MsgBox("Confirma Atualização ?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens do Lançamento."
            Application.DoEvents()

            Dim Codigo_Entrada As Long = CLng(frm_NotaFiscal_Entrada.lbl_Cod.Text)
            ' The item's own tax column is the adjustment column without the AJUSTE_ part. For
            ' example, VL_AJUSTE_ICMS_SUBST gives VL_ICMS_SUBST.
            Dim Campo_Imposto As String = Replace(Campo_Ajuste, "VL_AJUSTE_", "VL_")
            Dim Itens As Recordset = Executar_Consulta("SELECT CD_ITEM, ISNULL(" & Campo_Imposto & ", 0) AS VL_IMPOSTO, ISNULL(VL_TOTAL, 0) AS VL_TOTAL " &
                                                       "FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE CD_ENTRADA = ?", Codigo_Entrada)
            ' Each array holds the item code, current tax and item total. All rows are read into
            ' memory and the recordset is closed before any UPDATE runs.
            Dim Lista As New List(Of Double())
            Do While Not Itens.EOF
                Lista.Add({CDbl(Itens.Fields("CD_ITEM").Value), CDbl(Itens.Fields("VL_IMPOSTO").Value), CDbl(Itens.Fields("VL_TOTAL").Value)})
                Itens.MoveNext()
            Loop
            Itens.Close()

            ' The proportion base comes from the items' tax column in the database. Total_Produtos
            ' comes from the entry form's screen.
            Dim Total_Imposto As Double = Lista.Sum(Function(i) i(1))
            Dim Total_Produtos As Double = CDbl(frm_NotaFiscal_Entrada.ed_VlProdutos.Text)

            frm_Principal.st_Status.Text = "Aguarde... Ajustando Valores."
            Application.DoEvents()

            For Each Item_Ajuste As Double() In Lista
                Dim Valor_Item As Double
                ' An item with tax gets its share as a percentage rounded to two decimals. Three
                ' items with tax 30 each make a total of 90, so each gets 33.33 % and 100,00
                ' becomes 33,33 per item, summing to 99,99.
                If Item_Ajuste(1) > 0 Then
                    Valor_Item = Valor * CDbl(Format(Item_Ajuste(1) / Total_Imposto * 100, "Standard")) / 100
                ElseIf Lista.Count = 1 Then
                    Valor_Item = Valor
                ElseIf Total_Imposto <= 0 Then
                    Valor_Item = If(Total_Produtos > 0, Valor * (Item_Ajuste(2) / Total_Produtos * 100) / 100, Valor / Lista.Count)
                Else
                    Valor_Item = 0
                End If

                Dim Comando As New ADODB.Command
                Comando.ActiveConnection = ConexaoBd.CnBanco
                Comando.CommandType = CommandTypeEnum.adCmdText
                ' The share is added to what the column already holds, with NULL counted as 0.
                ' Running the adjustment twice therefore accumulates both values.
                Comando.CommandText = "UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS SET " & Campo_Ajuste & " = ISNULL(" & Campo_Ajuste & ", 0) + ? WHERE CD_ENTRADA = ? AND CD_ITEM = ?"
                Comando.Parameters.Append(Comando.CreateParameter("", DataTypeEnum.adDouble, ParameterDirectionEnum.adParamInput, 0, Valor_Item))
                Comando.Parameters.Append(Comando.CreateParameter("", DataTypeEnum.adBigInt, ParameterDirectionEnum.adParamInput, 0, Codigo_Entrada))
                Comando.Parameters.Append(Comando.CreateParameter("", DataTypeEnum.adBigInt, ParameterDirectionEnum.adParamInput, 0, CLng(Item_Ajuste(0))))
                Comando.Execute()
            Next
            ' Runs once, after every item row has been updated, with the filter on this entry's
            ' items.
            GravarMD5("CD_ENTRADA = " & Codigo_Entrada, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS", "")

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais."
            Application.DoEvents()
            ' The totals are recalculated only after the item adjustments are written, so the
            ' procedure sees the new values.
            Executar_Consulta("EXEC SP_TOTAL_COMPRAS_NOTAFISCAL_ENTRADA ?", Codigo_Entrada)

            frm_Principal.st_Status.Text = "Comando Executado Com Sucesso."
            ' The window closes only on success. An exception goes to Trata_Erros and leaves the
            ' window open.
            Me.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
