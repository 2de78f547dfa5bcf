' Loads, totals and formats a pre-sale record on this form. Localizar copies the header row chosen
' by Codigo_Pesquisado into the form's controls. It then calls Carrega_Totais_NF, which reads
' counts and money sums keyed by lbl_Cod.Text, so that label must already hold the code. Novo
' prepares the screen for a new entry and can offer to save first. Formata_Campos runs last in
' both Novo and Carrega_Totais_NF: it puts defaults in non-numeric fields and reformats
' quantities, prices and totals. Each method writes progress to frm_Principal's status bar and
' sends exceptions to Trata_Erros.
Partial Public Class frm_Pre_Venda_Simplificado
    Inherits System.Windows.Forms.Form

    Private Sub Localizar()

        Try

            ' Zero means no code was requested, and it is also the value left behind by the
            ' previous lookup.
            If Codigo_Pesquisado = 0 Then Exit Sub

            Type_Cast(Me)

            If TbCabecalho Is Nothing Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."

            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()

            Loading_Inicia(False)

            With TbCabecalho

                ' State 1 is ADO's adStateOpen, and ADO raises an error when Open is called on a
                ' recordset that is already open, so the object is closed first and then reused.
                If .State = 1 Then .Close()

                Loading_Principal(True)

                Dim Consulta As String = "SELECT * FROM DBO.SEL_PDV_PRE_VENDA WHERE (CD_PRE_VENDA = " & Codigo_Pesquisado & ")"

                ' Passing Missing.Value as the connection argument makes ADO use the recordset's
                ' existing ActiveConnection, so TbCabecalho must already carry one.
                .Open(Consulta, System.Reflection.Missing.Value, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                ' The code is cleared right after the query, even if no row comes back, so each
                ' code set by the caller is used by one lookup only.
                Codigo_Pesquisado = 0

                Consulta = String.Empty

                If .RecordCount > 0 Then

                    ' Each column is copied only when it passes its IsNumeric, IsDate or IsDBNull
                    ' test. A null or malformed value leaves the control's earlier text in place
                    ' instead of raising an error.
                    If IsNumeric(.Fields("CD_PRE_VENDA").Value) Then txt_Codigo.Text = .Fields("CD_PRE_VENDA").Value

                    If IsNumeric(.Fields("CD_PRE_VENDA").Value) Then lbl_Cod.Text = .Fields("CD_PRE_VENDA").Value

                    If IsNumeric(.Fields("CD_VENDEDOR").Value) Then txt_Vendedor.Text = .Fields("CD_VENDEDOR").Value

                    If IsNumeric(.Fields("CD_CARTEIRA").Value) Then txt_Carteira.Text = .Fields("CD_CARTEIRA").Value

                    If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value

                    If IsNumeric(.Fields("CD_STATUS").Value) Then ed_Status.Text = .Fields("CD_STATUS").Value

                    If IsNumeric(.Fields("CD_CLIENTE").Value) Then txt_Cliente.Text = .Fields("CD_CLIENTE").Value

                    If IsNumeric(.Fields("VL_DESCONTO").Value) Then txt_VlDesconto.Text = .Fields("VL_DESCONTO").Value

                    If Not IsDBNull(.Fields("DS_OBSERVACOES").Value) Then txt_OBS.Text = .Fields("DS_OBSERVACOES").Value

                    If IsDate(.Fields("DT_EMISSAO").Value) Then txt_DtEmissao.Text = .Fields("DT_EMISSAO").Value

                    If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value

                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                    If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value

                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                    If Not IsDBNull(.Fields("CD_TABELA_PRECO").Value) Then txt_Tabela_Preco.Text = .Fields("CD_TABELA_PRECO").Value
                    If Not IsDBNull(.Fields("CD_TABELA_PRECO").Value) Then lbl_Tabela_Preco_Cabecalho.Text = .Fields("DS_TABELA_PRECO").Value

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."

                    Application.DoEvents()

                    If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value

                    If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                    If Not IsDBNull(.Fields("DS_VENDEDOR").Value) Then lbl_Vendedor.Text = .Fields("DS_VENDEDOR").Value

                    If Not IsDBNull(.Fields("DS_CARTEIRA").Value) Then lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value

                    If Not IsDBNull(.Fields("DS_FORMA_PAGAMENTO").Value) Then lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value

                    If Not IsDBNull(.Fields("DS_STATUS").Value) Then lbl_Status.Text = .Fields("DS_STATUS").Value

                    ' Builds one line, for example "<name>  CNPJ: <cnpj>  INSC. ESTADUAL: <ie>  -
                    ' <city>/<uf>". Only DS_CLIENTE is tested for null before the line is built.
                    If Not IsDBNull(.Fields("DS_CLIENTE").Value) Then lbl_Cliente.Text = .Fields("DS_CLIENTE").Value & "  CNPJ: " & .Fields("NR_CPFCNPJ_CLIENTE").Value & "  INSC. ESTADUAL: " & .Fields("NR_IE_CLIENTE").Value & "  -  " & .Fields("DS_CIDADE_CLIENTE").Value & "/" & .Fields("DS_UF_CLIENTE").Value

                    ' mostra o limite de credito 
                    lbl_Cliente.Text = lbl_Cliente.Text & Get_Limite_Credito_Extenso(txt_Cliente.Text)

                Else
                    ' When no row is found, only the loading indicator is ended. The totals, grid,
                    ' buttons and "Pronto." status below do not run.
                    Loading_Fim(False)

                    Exit Sub
                End If
            End With

            Loading_Principal(False)

            If Me.ActiveControl Is Nothing = False Then txt_DescCampo = Me.ActiveControl.Text

            ' Must come after the field copy, because the totals query takes its key from
            ' lbl_Cod.Text.
            Carrega_Totais_NF()

            Carrega_Grid_Itens()

            Controla_Botoes(4)

            ConfigurarLabelToolTipSaldoFlex(txt_Vendedor.Text, lbkSaldoVendedor,
                                     toolTipParaLabel)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As System.Exception

            ' The report joins the exception text with the name of the method that caught it,
            ' found through reflection.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name(),
                            Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' With Comando 0, nothing happens if Novo is disabled, and the user may be offered a save
    ''' first. With Comando 2, the header recordset is closed. Every value then goes through the
    ''' same reset steps below.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."

            Application.DoEvents()

            ' antes de deixar preparar uma nova tela, verifica
            ' se realmente nao tem nada pendente de gravacao, em 
            ' especial em relacao ao que foi digitado pelo usuario

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub

                If btn_Editar.Enabled = False Then
                    ' A Yes answer calls Gravar(0) before the reset. A No answer goes on to the
                    ' reset without saving.
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(0)
                End If

            End If

            ' The nested single-line If closes the recordset only when Comando is 2 and the
            ' recordset is open.
            If Comando = 2 Then If TbCabecalho.State = 1 Then TbCabecalho.Close()

            Type_Cast(Me)

            Formata_Campos()

            Controla_Botoes(1)

            Controla_Botoes_Itens(1)

            Set_Informacoes_Extras(Me, -1, New Opcoes_Informacoes_Extras(True))

            ' The current row index is reset before the item grid is reloaded for the new entry.
            Linha_Atual = 0

            Carrega_Grid_Itens()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As System.Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name(),
                            Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every numeric field and form variable that is empty or non-numeric gets 0, or 1 for the
    ''' quantity, before formatting. This keeps the CDbl calls and the multiplication below from
    ''' failing on text.
    ''' </summary>
    Private Sub Formata_Campos()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."

            Application.DoEvents()

            If Not IsNumeric(ed_NrItens.Text) Then ed_NrItens.Text = 0
            If Not IsNumeric(ed_VlTotalNF.Text) Then ed_VlTotalNF.Text = 0
            If Not IsNumeric(ed_VlDesconto_Itens.Text) Then ed_VlDesconto_Itens.Text = 0
            If Not IsNumeric(ed_VlProdutos.Text) Then ed_VlProdutos.Text = 0

            If Not IsNumeric(txt_VlDesconto.Text) Then txt_VlDesconto.Text = 0

            If Not IsNumeric(ed_VlTotal_Descontos.Text) Then ed_VlTotal_Descontos.Text = 0

            If Not IsNumeric(Pr_Maximo_Desconto_Usuario) Then Pr_Maximo_Desconto_Usuario = 0

            If Not IsNumeric(Pr_Desconto) Then Pr_Desconto = 0

            If Not IsNumeric(txt_VlDesconto_Item.Text) Then txt_VlDesconto_Item.Text = 0

            If Not IsNumeric(txt_PrDesconto_Item.Text) Then txt_PrDesconto_Item.Text = 0

            If Not IsNumeric(txt_VlUnitario.Text) Then txt_VlUnitario.Text = 0
            ' The quantity defaults to 1, so a fresh line's total equals its unit price instead of
            ' zero.
            If Not IsNumeric(txt_NrQuantidade.Text) Then txt_NrQuantidade.Text = 1

            ' The setting picks how many decimals the quantity shows. For example, 3 turns 1234.5
            ' into "1,234.500" where comma is the group separator. A value outside 0 to 7 leaves
            ' the text unformatted.
            Select Case Me.Numero_Casas_Decimais_Quantidade
                Case 0
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#0")
                Case 1
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#0.0")
                Case 2
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,##0.00")
                Case 3
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,###0.000")
                Case 4
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,####0.0000")
                Case 5
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#####0.00000")
                Case 6
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,######0.000000")
                Case 7
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#######0.0000000")
            End Select

            ' A whole-unit item overrides the decimal format with "#0", for example 2.6 becomes
            ' "3". If the quantity box has focus, Shift+End is sent to select from the caret to
            ' the end of the text.
            If Me.X_Unidade_Inteira = True Then
                txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#0")
                If Me.ActiveControl.Name = txt_NrQuantidade.Name Then SendKeys.Send("+{END}")
            End If

            ' Unit price follows the same 0 to 7 decimal scheme as quantity, using its own
            ' setting.
            Select Case Me.Numero_Casas_Decimais_Vl_Unitario
                Case 0
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#0")
                Case 1
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#0.0")
                Case 2
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,##0.00")
                Case 3
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,###0.000")
                Case 4
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,####0.0000")
                Case 5
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#####0.00000")
                Case 6
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,######0.000000")
                Case 7
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#######0.0000000")
            End Select

            ' Multiplies the two formatted strings through VB's implicit string-to-number
            ' conversion. For example, "2" times "10.50" gives 21, which the next line shows as
            ' "21.00".
            ed_VlTotal.Text = (txt_NrQuantidade.Text * txt_VlUnitario.Text)

            ' The "Standard" named format always shows two decimals with group separators,
            ' whatever decimal settings were used above.
            ed_VlTotal.Text = Format(ed_VlTotal.Text, "Standard")

            txt_VlDesconto_Item.Text = Format(txt_VlDesconto_Item.Text, "Standard")

            txt_PrDesconto_Item.Text = Format(txt_PrDesconto_Item.Text, "Standard")

            ed_VlTotalNF.Text = Format(ed_VlTotalNF.Text, "Standard")

            ed_VlDesconto_Itens.Text = Format(ed_VlDesconto_Itens.Text, "Standard")
            ed_VlProdutos.Text = Format(ed_VlProdutos.Text, "Standard")

            txt_VlDesconto.Text = Format(txt_VlDesconto.Text, "Standard")

            ed_VlTotal_Descontos.Text = Format(ed_VlTotal_Descontos.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As System.Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name(),
                            Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' ISNULL in the query turns missing sums into 0, so the CDbl conversions below never receive
    ''' DBNull.
    ''' </summary>
    Private Sub Carrega_Totais_NF()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais da Pré-Venda."

            Application.DoEvents()

            Loading_Inicia(False)

            With TbCabecalho_Total

                If .State = 1 Then .Close()

                Dim Consulta As String = "SELECT ISNULL(NR_ITENS, 0) AS NR_ITENS, " &
                    "ISNULL(VL_DESCONTO, 0) AS VL_DESCONTO, ISNULL(VL_DESCONTO_ITEM, 0) AS VL_DESCONTO_ITEM, " &
                    "ISNULL(VL_TOTAL, 0) AS VL_TOTAL FROM DBO.TBL_PDV_PRE_VENDA WHERE (CD_PRE_VENDA = " & lbl_Cod.Text & ")"

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name(), Me.Name, 0,
                                TbCabecalho_Total, Consulta)

                Consulta = String.Empty

            End With

            With TbCabecalho_Total

                .Requery()

                ' The item discount is also kept in a form-level variable for other code on the
                ' form.
                Vl_Desconto_Itens = .Fields("VL_DESCONTO_ITEM").Value

                ed_NrItens.Text = .Fields("NR_ITENS").Value
                ed_VlProdutos.Text = .Fields("VL_TOTAL").Value

                ed_VlDesconto_Itens.Text = CDbl(.Fields("VL_DESCONTO_ITEM").Value)

                ' Net total equals products minus header discount minus item discounts. For
                ' example, 100 − 5 − 3 = 92, and the next line shows total discounts of 5 + 3 = 8.
                ed_VlTotalNF.Text = CDbl(.Fields("VL_TOTAL").Value) - CDbl(.Fields("VL_DESCONTO").Value) - CDbl(.Fields("VL_DESCONTO_ITEM").Value)
                ed_VlTotal_Descontos.Text = CDbl(.Fields("VL_DESCONTO").Value) + CDbl(.Fields("VL_DESCONTO_ITEM").Value)
            End With

            ' Formata_Campos reformats these raw numbers with "Standard". It ends by setting the
            ' status to "Pronto.", replacing the message set at the start of this method.
            Formata_Campos()

            ' Pairs with the Loading_Inicia(False) call at the start of this method. It is skipped
            ' if an exception jumps to the handler.
            Loading_Fim(False)

        Catch ex As System.Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name(),
                            Me.Name, Nothing)
        End Try

    End Sub

End Class
