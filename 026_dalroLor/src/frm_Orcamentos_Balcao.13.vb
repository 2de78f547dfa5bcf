' Loads one saved line back into the form's item editing controls, selected by the code in lbl_Cod
' plus the item number in Codigo_Pesquisado. Localizar_Itens first asks TBL_MATERIAIS whether the
' code in txt_Produto has X_SERVICO set. It then reads the line from SEL_ORCAMENTOS_ITENS or
' SEL_ORCAMENTOS_SERVICOS into the shared TbItens recordset and copies its columns into text boxes
' and labels. Material lines also get a minimum-price and stock summary in lbl_Estoque. Both paths
' end by formatting the fields and snapshotting the screen into Vetor_Dados_Atual_Itens and
' Vetor_Dados_Anterior_Itens, while frm_Principal's status bar reports each stage.
Imports dalroLor.FuncoesExclusivasBalcao
Imports dalroLor.Bibliotecas
Imports dalroLor.Estoque
Imports Mivorio.Design.Balcao
Imports dalroLor.CondicoesPagamento
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports Mivorio.Empresarial
Imports dalroLor.Orcamentos
Imports Mivorio.Zenlerex
Imports dalroLor.RepresentantesComissao
Imports Mivorio.Empresarial.Repositorios
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.QSolicitacao

Partial Public Class frm_Orcamentos_Balcao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Codigo_Pesquisado, lbl_Cod.Text and a numeric txt_Produto.Text must be set beforehand. Any
    ''' exception raised along the way, including a failed CLng conversion of txt_Produto, jumps to
    ''' the Catch at the end and goes to Trata_Erros, which skips every remaining step.
    ''' </summary>
    Private Sub Localizar_Itens()
        Try
            ' A zero item number means nothing was picked, so the method returns before touching
            ' the status bar or the loading indicator.
            If Codigo_Pesquisado = 0 Then Exit Sub

            ' DoEvents lets the form repaint, so the status text appears before the blocking
            ' database calls that follow.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim Comando As String = ""

            ' A False result selects the material path and any other result reads the line as a
            ' service. The decision uses the code already typed in txt_Produto, so that box must
            ' hold the item's code before the call.
            If Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_SERVICO", "TBL_MATERIAIS", "CD_MATERIAL = " & CLng(txt_Produto.Text).ToString(), "", "") = False Then
                ' rs is another reference to TbItens, so the state checks and field reads below
                ' see whatever Abrir_RecordSet opens on it. Closing it first when State is 1
                ' (open) lets the same object take the new query.
                Dim rs As ADODB.Recordset = TbItens
                If rs.State = 1 Then
                    rs.Close()
                End If

                ' Both keys are concatenated into the SQL text unquoted, so lbl_Cod.Text and
                ' Codigo_Pesquisado must hold numeric codes for the WHERE clause to parse.
                Comando = "SELECT CD_ID, CD_ITEM, CD_USUARIO, CD_USUARIOAT, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, CD_TABELA_PRECO_ENTIDADE, CD_TABELA_PRECO, DS_TABELA_PRECO, CD_MATERIAL, CD_TIPO_EMBALAGEM, DS_TIPO_EMBALAGEM, VL_CUSTO_DIGITADO, " & _
                            "NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_DESCONTO, PR_DESCONTO, PR_COMISSAO, DT_CADASTRO, DT_ATUALIZACAO, DS_MOTIVO_VL_UNITARIO, DS_LOGIN, DS_LOGINAT, DS_UNIDADE, " & _
                            "DS_MATERIAL, X_PROMOCAO, CD_ALMOXARIFADO, NR_INDICADOR_DESCONTO, NR_ALTURA_ITEM, NR_LARGURA_ITEM, VL_M2, VL_M2_CALCULADO, NR_METRO_QUADRADO_MINIMO, DS_DESCONTO_CASCATA, CD_OBRA, DS_OBRA, " & _
                            "CD_LOTE, DS_LOTE, CodigoPontoRetirada, DescricaoPontoRetirada " & _
                            "FROM DBO.SEL_ORCAMENTOS_ITENS WHERE (CD_ORCAMENTO = " & lbl_Cod.Text & ")" & _
                            " AND (CD_ITEM = " & Codigo_Pesquisado & ")"
                ' A successful open ends the loop through Exit Do. After an error the open is
                ' retried as long as Get_DeadLock returns True, and a False return leaves the loop
                ' with the recordset unopened, which the State check below handles.
                Do
                    Try
                        Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 1, TbItens, Comando)
                        Exit Do
                    Catch ex As Exception
                        If Get_DeadLock(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, ex.Message & vbCrLf & "Comando: " & Comando) = False Then Exit Do
                    End Try
                Loop
                ' Cleared right after the query whether or not it opened, so a later call without
                ' a fresh selection stops at the zero check at the top.
                Codigo_Pesquisado = Nothing
                Comando = String.Empty
                ' Abrir_RecordSet has already reported a failed open, which leaves the recordset closed.
                If rs.State <> 1 Then Loading_Fim(False) : frm_Principal.st_Status.Text = "Pronto." : Exit Sub

                ' Each guarded copy writes only when the column holds a number, a date or non-null
                ' text. Otherwise the control keeps what it already showed, so values from a
                ' previously loaded item can remain on screen.
                If IsNumeric(rs.Fields("CD_ID").Value) Then lbl_ID.Text = rs.Fields("CD_ID").Value
                If IsNumeric(rs.Fields("CD_ITEM").Value) Then ed_Item.Text = rs.Fields("CD_ITEM").Value
                If IsNumeric(rs.Fields("CD_MATERIAL").Value) Then txt_Produto.Text = rs.Fields("CD_MATERIAL").Value
                If IsNumeric(rs.Fields("NR_QUANTIDADE").Value) Then txt_NrQuantidade.Text = rs.Fields("NR_QUANTIDADE").Value
                If IsNumeric(rs.Fields("VL_UNITARIO").Value) Then txt_VlUnitario.Text = TbItens.Fields("VL_UNITARIO").Value
                If IsNumeric(rs.Fields("VL_TOTAL").Value) Then ed_VlTotal.Text = rs.Fields("VL_TOTAL").Value
                If IsNumeric(rs.Fields("VL_DESCONTO").Value) Then txt_VlDesconto_Item.Text = rs.Fields("VL_DESCONTO").Value
                If IsNumeric(rs.Fields("PR_DESCONTO").Value) Then txt_PrDesconto_Item.Text = rs.Fields("PR_DESCONTO").Value
                If IsNumeric(rs.Fields("VL_CUSTO_DIGITADO").Value) Then txt_VlCusto.Text = rs.Fields("VL_CUSTO_DIGITADO").Value
                If IsNumeric(rs.Fields("PR_COMISSAO").Value) Then txt_PrComissao.Text = rs.Fields("PR_COMISSAO").Value
                If IsNumeric(rs.Fields("CD_TABELA_PRECO").Value) Then lbl_Tabela_Preco.Text = rs.Fields("CD_TABELA_PRECO").Value
                If IsNumeric(rs.Fields("CD_TABELA_PRECO_ENTIDADE").Value) Then Cod_Tabela_Preco_Validar = rs.Fields("CD_TABELA_PRECO_ENTIDADE").Value
                If IsNumeric(rs.Fields("CD_TIPO_EMBALAGEM").Value) Then txt_Tipo_Embalagem.Text = rs.Fields("CD_TIPO_EMBALAGEM").Value
                If IsDate(rs.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = rs.Fields("DT_CADASTRO").Value
                If IsDate(rs.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = rs.Fields("DT_ATUALIZACAO").Value
                If IsNumeric(rs.Fields("CD_OBRA").Value) Then txt_obra_item.Text = rs.Fields("CD_OBRA").Value
                If IsDBNull(rs.Fields("DS_OBRA").Value) = False Then lbl_obra_item.Text = rs.Fields("DS_OBRA").Value

                ' Lot code and description travel as a pair: a numeric code fills both controls,
                ' and anything else blanks both so no earlier lot remains.
                If IsNumeric(rs.Fields("CD_LOTE").Value) Then
                    txtLote.Text = rs.Fields("CD_LOTE").Value
                    lblLote.Text = rs.Fields("DS_LOTE").Value
                Else
                    txtLote.Text = ""
                    lblLote.Text = ""
                End If

                ' The pickup point follows the same pairing as the lot: both controls are filled
                ' from a numeric code or both are blanked.
                If IsNumeric(rs.Fields("CodigoPontoRetirada").Value) Then
                    txt_PontoRetirada.Text = rs.Fields("CodigoPontoRetirada").Value
                    lbl_PontoRetirada.Text = rs.Fields("DescricaoPontoRetirada").Value
                Else
                    txt_PontoRetirada.Text = ""
                    lbl_PontoRetirada.Text = ""
                End If

                ' The reason box and its label are shown only when the line stores a reason for
                ' its unit price; otherwise they are emptied and hidden.
                If IsDBNull(rs.Fields("DS_MOTIVO_VL_UNITARIO").Value) = False Then
                    txt_Motivo_VlUnitario.Text = rs.Fields("DS_MOTIVO_VL_UNITARIO").Value
                    txt_Motivo_VlUnitario.Visible = True
                    lab_Motivo_VlUnitario.Visible = True
                Else
                    txt_Motivo_VlUnitario.Text = ""
                    txt_Motivo_VlUnitario.Visible = False
                    lab_Motivo_VlUnitario.Visible = False
                End If

                ' Kept in the form-level Nr_Indicador_Desconto rather than in a control.
                Nr_Indicador_Desconto = rs.Fields("NR_INDICADOR_DESCONTO").Value

                'Exibindo a descrição dos descontos por cascata quando o produto estiver em modo de atualização
                If IsDBNull(rs.Fields("DS_DESCONTO_CASCATA").Value) = False Then lbl_PrDesconto_Cascata_Item.Text = rs.Fields("DS_DESCONTO_CASCATA").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If IsDBNull(rs.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = rs.Fields("DS_LOGIN").Value
                If IsDBNull(rs.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = rs.Fields("DS_LOGINAT").Value
                If IsDBNull(rs.Fields("DS_UNIDADE").Value) = False Then lbl_Unidade.Text = rs.Fields("DS_UNIDADE").Value
                If IsDBNull(rs.Fields("DS_MATERIAL").Value) = False Then lbl_Produto.Text = rs.Fields("DS_MATERIAL").Value
                If IsDBNull(rs.Fields("DS_TABELA_PRECO").Value) = False Then lbl_Tabela_Preco_Nome.Text = "Venda Tabela de Preço: " & rs.Fields("DS_TABELA_PRECO").Value
                If IsDBNull(rs.Fields("DS_TIPO_EMBALAGEM").Value) = False Then lbl_Tipo_Embalagem.Text = rs.Fields("DS_TIPO_EMBALAGEM").Value
                If IsNumeric(rs.Fields("NR_ALTURA_ITEM").Value) Then lbl_NrAltura.Text = rs.Fields("NR_ALTURA_ITEM").Value
                If IsNumeric(rs.Fields("NR_LARGURA_ITEM").Value) Then lbl_NrLargura.Text = rs.Fields("NR_LARGURA_ITEM").Value
                If IsNumeric(rs.Fields("VL_M2").Value) Then lbl_NrMetro_Quadrado.Text = rs.Fields("VL_M2").Value
                If IsNumeric(rs.Fields("VL_M2_CALCULADO").Value) Then lbl_NrMetro_Quadrado_Calculado.Text = rs.Fields("VL_M2_CALCULADO").Value
                ' Kept in Nr_Metro_Quadrado_Minimo_Produto, while height, width and area values go
                ' to labels.
                If IsNumeric(rs.Fields("NR_METRO_QUADRADO_MINIMO").Value) Then Nr_Metro_Quadrado_Minimo_Produto = rs.Fields("NR_METRO_QUADRADO_MINIMO").Value

                frm_Principal.st_Status.Text = "Aguarde... Buscando Valor de Venda Mínimo."
                Application.DoEvents()

                ' Finds the minimum sale value by matching txt_Produto either as the material code
                ' or as a barcode. Single quotes are doubled so the text stays a valid SQL string
                ' literal.
                Dim Vl_Minimo_Venda As String = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "VL_MINIMO_VENDA", "TBL_MATERIAIS", "(CD_MATERIAL = " & CLng(txt_Produto.Text).ToString() & " OR CD_CODBARRA = '" & txt_Produto.Text.Replace("'", "''") & "')", "", "")

                frm_Principal.st_Status.Text = "Aguarde... Buscando Estoque Disponível."
                Application.DoEvents()

                ' The stock service returns its total as a string, and an empty result is printed
                ' as 0 in the summary below.
                Dim Qt_Estoque_Verifica As String = _estoqueServico.ObterEstoqueTotal(CInt(txt_Produto.Text))
                ' Example: a minimum of 12.5 and a total stock of "1234.5" print "Vl. Mín. Venda:
                ' 12.50000 Estoq. Atual: 1,234.50", with separators following the current culture.
                lbl_Estoque.Text = "Vl. Mín. Venda: " & Format(CDbl(Vl_Minimo_Venda), "#,#####0.00000") & " Estoq. Atual: " & Format(CDbl(IIf(String.IsNullOrEmpty(Qt_Estoque_Verifica), 0, Qt_Estoque_Verifica)), "Standard")

                Dim Tb_Estoque As New DataSet
                ' Only the first row of the first table is used. With no table or no rows, the
                ' summary keeps just the minimum value and the total stock.
                Tb_Estoque = Get_Estoque_Produto(txt_Produto.Text, Codigo_Filial, "")
                If Tb_Estoque.Tables.Count > 0 Then
                    If Tb_Estoque.Tables(0).Rows.Count > 0 Then
                        ' Available and allowed stock are both computed as NR_ESTOQUE minus
                        ' NR_QUANTIDADE_ORCAMENTO, so they print the same figure. Example: 50 in
                        ' stock with 12 pending prints "Estoq. Disp.: 38.0000000 Orçam. Pend.: 12
                        ' Estoq. Permitido: 38.0000000".
                        lbl_Estoque.Text = lbl_Estoque.Text & " Estoq. Disp.: " & Format(CDbl(Tb_Estoque.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString) - CDbl(Tb_Estoque.Tables(0).Rows(0).Item("NR_QUANTIDADE_ORCAMENTO").ToString), "#,#######0.0000000") & " Orçam. Pend.: " & Tb_Estoque.Tables(0).Rows(0).Item("NR_QUANTIDADE_ORCAMENTO").ToString & " Estoq. Permitido: " & Format(CDbl(Tb_Estoque.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString) - CDbl(Tb_Estoque.Tables(0).Rows(0).Item("NR_QUANTIDADE_ORCAMENTO").ToString), "#,#######0.0000000")
                    End If
                End If
                ' Drops only the local alias; TbItens itself stays open on the loaded row.
                rs = Nothing
            Else
                ' Service path: the same alias on TbItens, but this view has no lot, pickup-point,
                ' price-reason, cascade-discount or packaging columns.
                Dim rs As ADODB.Recordset = TbItens
                If rs.State = 1 Then
                    rs.Close()
                End If

                Comando = "SELECT CD_ORCAMENTO, CD_ID, CD_USUARIO, CD_USUARIOAT, CD_TABELA_PRECO_ENTIDADE, CD_TABELA_PRECO, DS_TABELA_PRECO, CD_CME, DS_CME, CD_ITEM, CD_SERVICO, DS_SERVICO," & _
                            " DS_UNIDADE, DS_LOGIN, DS_LOGINAT," & _
                            " VL_CUSTO_DIGITADO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL," & _
                            " AL_ISS, PR_COMISSAO, DT_CADASTRO, DT_ATUALIZACAO, NR_ALTURA_ITEM, NR_LARGURA_ITEM, VL_M2, VL_M2_CALCULADO, NR_METRO_QUADRADO_MINIMO, VL_DESCONTO, PR_DESCONTO, CD_OBRA, DS_OBRA" & _
                            " FROM DBO.SEL_ORCAMENTOS_SERVICOS" & _
                            " WHERE (CD_ORCAMENTO = " & lbl_Cod.Text & ")" & _
                            " AND (CD_ITEM = " & Codigo_Pesquisado & ")"
                ' Unlike the material path, this open runs once with no deadlock retry.
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 1, TbItens, Comando)
                Codigo_Pesquisado = Nothing
                Comando = String.Empty
                ' A failed open returns early and resets only the loading indicator and the status
                ' text.
                If rs.State <> 1 Then Loading_Fim(False) : frm_Principal.st_Status.Text = "Pronto." : Exit Sub

                If IsNumeric(rs.Fields("CD_ID").Value) Then lbl_ID.Text = rs.Fields("CD_ID").Value
                If IsNumeric(rs.Fields("CD_ITEM").Value) Then ed_Item.Text = rs.Fields("CD_ITEM").Value
                If IsNumeric(rs.Fields("CD_SERVICO").Value) Then txt_Produto.Text = rs.Fields("CD_SERVICO").Value
                If IsNumeric(rs.Fields("NR_QUANTIDADE").Value) Then txt_NrQuantidade.Text = rs.Fields("NR_QUANTIDADE").Value
                If IsNumeric(rs.Fields("VL_UNITARIO").Value) Then txt_VlUnitario.Text = rs.Fields("VL_UNITARIO").Value
                If IsNumeric(rs.Fields("VL_TOTAL").Value) Then ed_VlTotal.Text = rs.Fields("VL_TOTAL").Value
                If IsNumeric(rs.Fields("VL_CUSTO_DIGITADO").Value) Then txt_VlCusto.Text = rs.Fields("VL_CUSTO_DIGITADO").Value
                If IsNumeric(rs.Fields("PR_COMISSAO").Value) Then txt_PrComissao.Text = rs.Fields("PR_COMISSAO").Value
                If IsNumeric(rs.Fields("CD_TABELA_PRECO").Value) Then lbl_Tabela_Preco.Text = rs.Fields("CD_TABELA_PRECO").Value
                If IsNumeric(rs.Fields("CD_TABELA_PRECO_ENTIDADE").Value) Then Cod_Tabela_Preco_Validar = rs.Fields("CD_TABELA_PRECO_ENTIDADE").Value

                If IsNumeric(rs.Fields("VL_DESCONTO").Value) Then txt_VlDesconto_Item.Text = rs.Fields("VL_DESCONTO").Value
                If IsNumeric(rs.Fields("PR_DESCONTO").Value) Then txt_PrDesconto_Item.Text = rs.Fields("PR_DESCONTO").Value

                If IsDate(rs.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = rs.Fields("DT_CADASTRO").Value
                If IsDate(rs.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = rs.Fields("DT_ATUALIZACAO").Value

                If IsNumeric(rs.Fields("CD_OBRA").Value) Then txt_obra_item.Text = rs.Fields("CD_OBRA").Value
                If IsDBNull(rs.Fields("DS_OBRA").Value) = False Then lbl_obra_item.Text = rs.Fields("DS_OBRA").Value

                ' Service lines carry no lot or pickup point, so these controls are blanked to
                ' clear anything left from a material line loaded earlier.
                txtLote.Text = ""
                lblLote.Text = ""
                txt_PontoRetirada.Text = ""
                lbl_PontoRetirada.Text = ""

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If IsNumeric(rs.Fields("NR_ALTURA_ITEM").Value) Then lbl_NrAltura.Text = rs.Fields("NR_ALTURA_ITEM").Value
                If IsNumeric(rs.Fields("NR_LARGURA_ITEM").Value) Then lbl_NrLargura.Text = rs.Fields("NR_LARGURA_ITEM").Value
                If IsNumeric(rs.Fields("VL_M2").Value) Then lbl_NrMetro_Quadrado.Text = rs.Fields("VL_M2").Value
                If IsNumeric(rs.Fields("VL_M2_CALCULADO").Value) Then lbl_NrMetro_Quadrado_Calculado.Text = rs.Fields("VL_M2_CALCULADO").Value
                If IsNumeric(rs.Fields("NR_METRO_QUADRADO_MINIMO").Value) Then Nr_Metro_Quadrado_Minimo_Produto = rs.Fields("NR_METRO_QUADRADO_MINIMO").Value

                If IsDBNull(rs.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = rs.Fields("DS_LOGIN").Value
                If IsDBNull(rs.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = rs.Fields("DS_LOGINAT").Value
                If IsDBNull(rs.Fields("DS_SERVICO").Value) = False Then lbl_Produto.Text = rs.Fields("DS_SERVICO").Value
                If IsDBNull(rs.Fields("DS_UNIDADE").Value) = False Then lbl_Unidade.Text = rs.Fields("DS_UNIDADE").Value
                If IsDBNull(rs.Fields("DS_TABELA_PRECO").Value) = False Then lbl_Tabela_Preco_Nome.Text = "Venda Tabela de Preço: " & rs.Fields("DS_TABELA_PRECO").Value

                rs = Nothing
            End If

            ' Common tail for both paths.
            Loading_Fim(False)

            If txt_Produto.Enabled = True Then
                txt_Produto.Focus()
            End If

            ' Txt_DescCampo takes the text of whichever control holds focus after the focus move
            ' above, which is txt_Produto when that box is enabled.
            If Not Me.ActiveControl Is Nothing Then
                Txt_DescCampo = Me.ActiveControl.Text
            End If

            ' Clears validation markers left from earlier input before Formata_Campos reformats
            ' the loaded values.
            frm_Principal.ErrorProvider.Clear()
            Formata_Campos()

            ' Both ReDim results are replaced right away by the array that
            ' Carrega_Vetor_Dados_Tela returns.
            ReDim Vetor_Dados_Atual_Itens(0)
            ReDim Vetor_Dados_Anterior_Itens(0)
            Vetor_Dados_Atual_Itens = Carrega_Vetor_Dados_Tela(Me)
            ' Array assignment copies the reference, so both names point at one snapshot of the
            ' freshly loaded screen rather than at two separate copies.
            Vetor_Dados_Anterior_Itens = Vetor_Dados_Atual_Itens

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The method name comes from reflection, so the error text names this routine even if
            ' it is renamed.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
