' Part of the simplified pre-sale form: it adds a product to the pre-sale, shows, reopens and
' deletes item rows, renumbers imported lines and works out the ICMS rate for a product. The
' pre-sale code in lbl_Cod ties the steps together. Adding a product saves the header first if it
' has no code yet, and deletes, discounts, imports and the ICMS view lookups are all keyed on that
' code. Writes go straight through the shared CnBanco connection. Each handler reports progress in
' the main form's status bar and sends any exception to Trata_Erros.
Imports ADODB
Imports Mivorio.Empresarial.Entities.Comum_2
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Negocios
Imports CrystalDecisions.CrystalReports.Engine
Imports AutoMapper
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Entities
Imports __Entidades = Mivorio.Empresarial.Entities.Comum_2
Imports _Enums = Mivorio.Empresarial.Entities.Enums
Imports calviFen.IntegracaoContabil.Core.Entidades
Imports nMivorio.Bibliotecas.Utilitarios
Imports Mivorio.Empresarial.IntegracaoDeskManager
Imports nMivorio.ServicosBancarios
Imports nMivorio.ServicosBancarios.Remessa
Imports calviFen.DeclaracaoImportacao
Imports dalroLor_DDA
Imports jalneMex
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.IntegracaoNps
Imports Mivorio.Empresarial.IntegracaoNfseNotaFacil
Imports Mivorio.Empresarial.Utilitarios
Imports __Entities = Mivorio.Empresarial.Entities.Enums
Imports Mivorio.Empresarial.IntegracaoDUIMP

Partial Public Class frm_Pre_Venda_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resolves the unit price by running a chain of lookups that each overwrite txt_VlUnitario, so
    ''' a later step wins over an earlier one. The order is branch price table, header price table,
    ''' average cost when enabled, promotion, then the table variation percent.
    ''' </summary>
    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click
        Try
            ' This flag is reset before the search and read further down. The variation step only
            ' runs if something in the calls between sets it to True.
            Me.X_Retornou_Pesquisa_Produto = False
            If txt_Cliente.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                txt_Produto.Text = ""
                lbl_Produto.Text = ""
                Exit Sub
            End If
            ' A product can only be attached to a saved header, so Gravar(0) is tried first. The
            ' second check stops here if saving still gave no numeric code.
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
            End If
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ' Clears the price table shown from the previous product. Because of this, the branch
            ' price lookup below receives an empty table code.
            lbl_Tabela_Preco.Text = ""
            lbl_Tabela_Preco_Nome.Text = ""
            Cod_Tabela_Preco_Validar = ""
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
            Call DefinirCodigoLoteValidacaoProduto(sender)
            If Not Get_Produto_Autorizado(txt_Cliente.Text, txt_Produto.Text, txt_Produto, Me) Then
                Exit Sub
            End If
            X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)
            txt_VlUnitario.Text = Get_Tabela_Preco_Filial(txt_Produto.Text, txt_VlUnitario.Text, lbl_Tabela_Preco.Text, txt_FrPagto.Text, txt_DtEmissao.Text, "")
            Call Get_Tabela_Preco()
            ' A numeric header price table takes precedence. Its price replaces the branch price,
            ' and its code becomes the table shown for the item.
            If IsNumeric(txt_Tabela_Preco.Text) Then
                txt_VlUnitario.Text = Get_Tabela_Preco_Cabecalho_Lcto(txt_Produto.Text, txt_VlUnitario.Text, txt_Tabela_Preco.Text, Me.txt_FrPagto.Text, Me.txt_DtEmissao.Text, "", Me.txt_Carteira.Text, "")
                Me.lbl_Tabela_Preco.Text = Me.txt_Tabela_Preco.Text
            End If
            If X_Preco_Venda_Custo_Medio Then
                txt_VlUnitario.Text = Busca_CustoMedio(txt_Produto.Text, Codigo_Filial)
            End If
            ' The price built so far is passed in through txt_VlUnitario. Whatever the promotion
            ' lookup returns becomes the price, and it also fills the promotion flag, message and
            ' maximum discount fields.
            txt_VlUnitario.Text = Get_Produto_Promocao(Me, False, Me.txt_Produto.Text, Me.txt_FrPagto.Text, Me.txt_DtEmissao.Text, Me.txt_VlUnitario, Me.X_Produto_Promocao, Me.Ds_Mensagem_Promocao, Me.Pr_Maximo_Desconto_Promocao, True, Promocao)
            If Me.X_Retornou_Pesquisa_Produto Then
                If Trim(lbl_Tabela_Preco.Text) <> "" Then
                    Dim Al_Variacao_Tabela As String = "0"
                    Al_Variacao_Tabela = Get_Variacao_Tabela_Preco(Me.lbl_Tabela_Preco.Text)
                    ' The variation is a percentage added on top of the price. For example, a
                    ' price of 100 with a variation of 10 becomes 100 + 100 × 0.10 = 110. A
                    ' variation of 0 leaves the price untouched.
                    If CDbl(Al_Variacao_Tabela) <> 0 Then
                        txt_VlUnitario.Text = CDbl(txt_VlUnitario.Text) + (CDbl(txt_VlUnitario.Text) * (CDbl(Al_Variacao_Tabela) / 100))
                        Call Formata_Campos()
                    End If
                End If
            End If
            ' The cubic-metre calculator opens only when the form's Tag holds the string "True".
            If Me.Tag = "True" Then
                frm_Nome = Me.Name
                Centra_Pesquisa_Sem_Maximizar(frm_Calcular_Metros_Cubicos)
                Call Formata_Campos()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Paints the whole row with the promotion colour when its X_PROMOCAO cell equals 1. Other rows
    ''' keep their existing style.
    ''' </summary>
    Private Sub dgv_Detalhamento_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgv_Detalhamento.CellFormatting
        Try
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If
            If dgv_Detalhamento.Rows(e.RowIndex).Cells("X_PROMOCAO").Value = 1 Then
                dgv_Detalhamento.Rows(e.RowIndex).DefaultCellStyle.BackColor = Cor_Promocao
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the double-clicked item back into the entry fields through Localizar_Itens. It
    ''' restores the scroll position and selection afterwards, so the grid does not jump.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            With dgv_Detalhamento
                ' The first visible row is saved before Localizar_Itens runs, so it can be put
                ' back afterwards.
                iTopRow = .FirstDisplayedScrollingRowIndex
                If dgv_Detalhamento.RowCount <= 0 Then
                    Exit Sub
                End If
                Codigo_Pesquisado = CLng(dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value)
                txt_Produto.Text = dgv_Detalhamento.CurrentRow.Cells("CD_PRODUTO").Value
                Linha_Atual = dgv_Detalhamento.CurrentRow.Index
                Call Localizar_Itens()
                .FirstDisplayedScrollingRowIndex = iTopRow
                dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes an item when its delete-button cell is clicked. Clicks are ignored while btn_Editar
    ''' is enabled, and clicks in any other column stop after the status text is set.
    ''' </summary>
    Private Sub dgv_Detalhamento_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalhamento.CellContentClick
        Try
            If btn_Editar.Enabled Then Exit Sub
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If dgv_Detalhamento.Columns(e.ColumnIndex).Name = "BTN_EXCLUIR_PRODUTO" Then
                If MsgBox("Confirma Remover Produto " & dgv_Detalhamento.CurrentRow.Cells(2).Value & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
                ' Any header discount is reset to zero before the item goes, and the header
                ' recordset is requeried so it shows that. If the value discount is enabled, it is
                ' worked out again further down.
                If IsNumeric(lbl_Cod.Text) Then
                    CnBanco.Execute("UPDATE DBO.TBL_PDV_PRE_VENDA SET VL_DESCONTO = 0 WHERE CD_PRE_VENDA = " & lbl_Cod.Text)
                    txt_VlDesconto.Text = "0,00"
                    TbCabecalho.Requery()
                End If
                frm_Principal.st_Status.Text = "Aguarde... Excluindo Produto do Orçamento."
                Application.DoEvents()
                ' Both keys come from the grid's current row, so the delete removes the row the
                ' user just confirmed.
                CnBanco.Execute(String.Format("DELETE FROM DBO.TBL_PDV_PRE_VENDA_ITENS WHERE CD_PRE_VENDA = {0} AND CD_ITEM = {1}", Me.lbl_Cod.Text, Me.dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value))
                Linha_Atual = Linha_Atual - 1
                Atualiza_Item()
            Else
                Exit Sub
            End If
            Call Carrega_Grid_Itens()
            Call Carrega_Totais_NF()
            ' The value discount is a percentage of the new product total. For example, products
            ' worth 200 with a rate of 5 give a discount of 10. Commas are replaced with dots so
            ' the decimal is written in the format SQL expects.
            If X_Usa_Desconto_Valor Then
                Dim Al_Desconto As String = ""
                Al_Desconto = Get_Desconto_Valor_Forma_Pagamento(Me, Me.txt_FrPagto.Text, ed_VlProdutos.Text)
                If CDbl(Al_Desconto) > 0 Then
                    txt_VlDesconto.Text = CDbl(ed_VlProdutos.Text) * (CDbl(Al_Desconto) / 100)
                    CnBanco.Execute("UPDATE DBO.TBL_PDV_PRE_VENDA SET VL_DESCONTO = " & Replace(txt_VlDesconto.Text, ",", ".") & " WHERE CD_PRE_VENDA = " & Me.lbl_Cod.Text)
                    Call Carrega_Totais_NF()
                End If
            End If
            ' Resets the item entry fields and puts focus on the product field so the next item
            ' can be typed straight away.
            Call Novo_Itens(2)
            If txt_Produto.Enabled Then
                txt_Produto.Focus()
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The import screen opens only for a saved pre-sale. frm_Chamou records which form called it.
    ''' </summary>
    Private Sub btn_Importar_Doc_Click(sender As Object, e As EventArgs) Handles btn_Importar_Doc.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Chamou = Me.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Importar_Arquivos)
        End If
    End Sub

    Private Sub btn_Nota_Click(sender As Object, e As EventArgs) Handles btn_Nota.Click
        Call Gera_Nota_Venda()
    End Sub

    ''' <summary>
    ''' Numbers the current user's rows in TMP_IMPORTAR_LANCAMENTOS as 1, 2, 3 and so on. The order
    ''' is whatever the unordered SELECT returns, so three rows get CD_ITEM values 1, 2 and 3.
    ''' </summary>
    Private Sub Ajusta_NrItens()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Ajustando Itens."
            Application.DoEvents()
            Dim TbItens As New Recordset
            Dim S_Sql As String
            With TbItens
                .ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount available. The recordset is read-only, so
                ' each number is written through a separate UPDATE on CnBanco.
                .CursorLocation = CursorLocationEnum.adUseClient
                S_Sql = "SELECT * FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & CStr(Codigo_Usuario) & ")"
                .Open(S_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                ' Codigo_Pesquisado is cleared here as a side effect. Other code that reads it
                ' afterwards will see 0.
                Codigo_Pesquisado = 0
                S_Sql = String.Empty
                If .RecordCount > 0 Then
                    .MoveFirst()
                    Dim X_Item As Long = 1
                    Do While Not .EOF
                        CnBanco.Execute("UPDATE DBO.TMP_IMPORTAR_LANCAMENTOS SET CD_ITEM = " & CStr(X_Item) & " WHERE CD_ID = " & .Fields("CD_ID").Value)
                        X_Item += 1
                        .MoveNext()
                    Loop
                End If
            End With
            TbItens.Close()
            TbItens = Nothing
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the shared Aliquota_ICMS field for a product and exits early when the product code is
    ''' not numeric. A CME that does not charge ICMS forces the rate to 0. Otherwise the rate comes
    ''' from the material or from the pre-sale's state view, and an entry in the company/branch
    ''' detail can replace it at the end.
    ''' </summary>
    Private Sub Get_Aliquota_ICMS(ByVal Cod_Produto As String)
        Try
            If Not IsNumeric(Cod_Produto) Then Exit Sub
            Dim Cod_Cliente As Long = CLng(txt_Cliente.Text)
            Dim X_Cliente_Optante_Icms As Long = 0
            ' Uf_Empresa holds the client's DS_UF from SEL_CLIENTES. Uf_Cliente holds the text of
            ' the main form's st_UF. Only these two are compared at the end.
            Dim Uf_Empresa As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_UF", "SEL_CLIENTES", "CD_ENTIDADE = " & CStr(Cod_Cliente), "", "")
            Dim Uf_Cliente As String = frm_Principal.st_UF.Text
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Inscrição Estadual da Entidade."
            Application.DoEvents()
            ' An IE of exactly "ISENTO" marks a non-contributor (0). Any other value, including an
            ' empty one, counts as a contributor (1).
            If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_IE", "TBL_ENTIDADES", "CD_ENTIDADE = " & CStr(Cod_Cliente), "", "") = "ISENTO" Then
                X_Cliente_Optante_Icms = 0
            Else
                X_Cliente_Optante_Icms = 1
            End If
            ' With a numeric CME, the flag that matches the client's contributor status decides
            ' whether ICMS applies at all. When it is False, the rate is set to 0 and the rest of
            ' the lookup is skipped.
            If IsNumeric(Cod_CME) Then
                Dim X_Possui_Icms_Cme As Boolean = False
                If X_Cliente_Optante_Icms = 1 Then
                    X_Possui_Icms_Cme = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_ICMS_CONTRIBUINTE", "TBL_CME", "CD_CME = " & Cod_CME, "", "")
                Else
                    X_Possui_Icms_Cme = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_ICMS_NAO_CONTRIBUINTE", "TBL_CME", "CD_CME = " & Cod_CME, "", "")
                End If
                If Not X_Possui_Icms_Cme Then
                    Aliquota_ICMS = 0
                    Call Formata_Campos()
                    Exit Sub
                End If
            End If
            ' When Verifica_UF_Filial_Entidade returns True, the material's in-state rate is tried
            ' first. A missing, non-numeric or zero value falls back to the rates in the
            ' pre-sale's state view.
            If Verifica_UF_Filial_Entidade(Codigo_Filial, CInt(txt_Cliente.Text)) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Material."
                Application.DoEvents()
                Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_ICMS_DENTRO_UF", "TBL_MATERIAIS", "CD_MATERIAL = " & Cod_Produto, "", "")
                If Not IsNumeric(Aliquota_ICMS) Then Aliquota_ICMS = 0
                If CDbl(Aliquota_ICMS) <= 0 Then
                    If Verifica_UF_Filial_Entidade(Codigo_Filial, CInt(txt_Cliente.Text)) Then
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Filial."
                        Application.DoEvents()
                        Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_PRE_VENDA", "CD_PRE_VENDA = " & Me.lbl_Cod.Text, "", "")
                    Else
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Fora UF Filial."
                        Application.DoEvents()
                        If X_Cliente_Optante_Icms = 1 Then
                            Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_CLIENTE_PRE_VENDA", "CD_PRE_VENDA = " & Me.lbl_Cod.Text, "", "")
                        Else
                            Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_PRE_VENDA", "CD_PRE_VENDA = " & Me.lbl_Cod.Text, "", "")
                        End If
                    End If
                End If
            Else
                ' This branch does not look up the material. It keeps whatever positive value
                ' Aliquota_ICMS already held, and only a value of zero or less triggers a lookup
                ' in the view. There, contributors get AL_ICMS_FORA and non-contributors get
                ' AL_ICMS_DENTRO.
                If CDbl(Aliquota_ICMS) <= 0 Then
                    If Verifica_UF_Filial_Entidade(Codigo_Filial, CInt(txt_Cliente.Text)) Then
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Filial."
                        Application.DoEvents()
                        Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_PRE_VENDA", "CD_PRE_VENDA = " & Me.lbl_Cod.Text, "", "")
                    Else
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Fora UF Filial."
                        Application.DoEvents()
                        If X_Cliente_Optante_Icms = 1 Then
                            Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_CLIENTE_PRE_VENDA", "CD_PRE_VENDA = " & Me.lbl_Cod.Text, "", "")
                        Else
                            Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_PRE_VENDA", "CD_PRE_VENDA = " & Me.lbl_Cod.Text, "", "")
                        End If
                    End If
                End If
            End If
            ' When the two state strings match, a numeric rate from the company/branch detail for
            ' this product replaces the rate found above. A non-numeric result leaves that rate in
            ' place.
            If Uf_Empresa = Uf_Cliente Then
                Dim Aliquota_ICMS_Detalhamento As String = Get_ICMS_Detalhamento_Empresa_Filial(Cod_Produto)
                If IsNumeric(Aliquota_ICMS_Detalhamento) Then
                    Aliquota_ICMS = Aliquota_ICMS_Detalhamento
                End If
            End If
            Call Formata_Campos()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
