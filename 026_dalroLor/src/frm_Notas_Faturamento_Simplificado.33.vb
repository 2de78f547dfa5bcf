' Validates the product code typed on the simplified invoice form and, when a matching active,
' non-service material is found, fills the item line with its description, observations, taxes,
' unit price, warehouse and discount. ValidarProduto first loads the material through
' ObterProduto. It then runs blocking checks, and any failed check leaves the line without
' completing it. Next it builds up the text in txt_OBS and resolves the unit price through several
' layers: branch table, header price table, currency quote, special condition, average cost,
' promotion and table variation. Last it recalculates discount and taxes, handles the lot, and
' either saves the item at once or moves focus to quantity.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.Design.ViewModels.TributacaoSubstituicaoTributaria
Imports Mivorio.Empresarial.Entities.Negocios.Impostos
Imports Mivorio.Empresarial.DBO

Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

    Private Sub ValidarProduto(sender As Object, e As EventArgs)

        Try
            ' Re-validating the same code, or an empty box, does nothing, so leaving the field
            ' without a change keeps the item already loaded, including any edited price or
            ' observations.
            If Me.txt_Produto.Text = _produtoAnterior Then
                Exit Sub
            End If
            If Me.txt_Produto.Text = "" Then
                Exit Sub
            End If
            ' Clears the lot, the observation and the price-table label from the previous product,
            ' so nothing carries over when the code changes.
            Me.txt_Lote.Text = ""
            Me.lblLote.Text = ""
            Me.HabilitarCamposProduto()
            Me.txt_OBS.Text = String.Empty
            X_Editou = False
            lbl_Tabela_Preco.Text = ""
            Cod_Tabela_Preco_Validar = ""
            ' DoEvents lets the status message paint before the database lookups below block the
            ' UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
            System.Windows.Forms.Application.DoEvents()

            ' The placeholders are all the current branch code. A material matches when
            ' CD_FILIAL_MATERIAL is null, equals the branch, or holds it in a semicolon list as
            ' the last, first or middle entry. For branch 3, the values "3", "1;3", "3;5" and
            ' "1;3;5" match, and "13" does not.
            Dim titulo As String = "SELECT CD_MATERIAL,CD_CME_DUF,IM_FOTO, DS_MATERIAL, DS_MATERIAL_NF, X_LEMBRETE_VENDA_OBS, CD_IDENTIFICACAO, CD_GRADE_TRIBUTARIA, CD_GRADE_TRIBUTARIA_SUBGRUPO, X_AGROTOXICO, DS_ABREVIATURA, AL_IPI" &
                            ", VL_VENDA, NR_PERCENTUAL_RED_ICMS, NR_PERCENTUAL_COMISSAO, NR_CERTIFICADO, DS_UF_CERTIFICADO, X_CONTROLADO, DS_OBS, DS_OBSNF, " &
                            "ISNULL(X_EXIBIR_OBSERVACAO_RENASEM, 0) AS X_EXIBIR_OBSERVACAO_RENASEM, X_CALCULA_METRO_CUBICO, X_CALCULA_METRO_QUADRADO, X_CALCULA_METRO_LINEAR, X_CALCULA_QUANTIDADE_PESO, VL_VENDA_DOIS, " &
                            "CD_TIPO_ITEM, NR_PERCENTUAL_IMPOSTO_SELETIVO, NR_PERCENTUAL_COMPRA_GOVERNAMENTAL FROM DBO.SEL_MATERIAIS WHERE " &
                            "(X_SERVICO = 0) AND (CD_TIPO_ITEM <> '07') AND (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '{0}' " &
                            "OR CD_FILIAL_MATERIAL LIKE '%;{1}' OR CD_FILIAL_MATERIAL LIKE '{2};%' OR CD_FILIAL_MATERIAL LIKE '%;{2};%')"
            titulo = String.Format(titulo, Codigo_Filial, Codigo_Filial, Codigo_Filial)
            ' Keeps the text exactly as typed, because txt_Produto is overwritten with CD_MATERIAL
            ' below, and the typed length later decides whether the item is saved at once.
            Dim codigo As String = Me.txt_Produto.Text
            Dim produtos As List(Of Produto) = New List(Of Produto)

            Dim rs As Recordset
            Try
                ' frm_Chamou is set to this form's name before the lookup runs.
                frm_Chamou = Me.Name
                ' When no product is returned, the exception leaves rs unset. The whole fill-in
                ' block is then skipped, but the discount, lot and tax steps after it still run.
                rs = ObterProduto(titulo, Me.txt_Produto.Text, False, False)
            Catch ex As ProdutoNaoRetornadoException
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Produto, ex.Message, ErrorIconAlignment.MiddleLeft)
                ' A numeric code stays in the box so the user can correct it, while non-numeric
                ' text is wiped.
                If Not IsNumeric(Me.txt_Produto.Text) Then Me.txt_Produto.Text = ""
            End Try

            If Not IsNothing(rs) AndAlso rs.RecordCount > 0 Then
                Try

                    With rs

                        Me.txt_Produto.Text = !CD_MATERIAL.Value

                        ' The query already excludes type '07'. This re-checks the returned row,
                        ' zeroes the quantity and rejects the item with both a message box and the
                        ' error icon.
                        If !CD_TIPO_ITEM.Value = "07" Then
                            Me.txt_NrQuantidade.Text = 0
                            MsgBox("PRODUTO DE USO E CONSUMO, NÃO É PERMITIDO O LANÇAMENTO", MsgBoxStyle.Information, My.Application.Info.Title)
                            Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Produto, "Produto de uso e consumo, informe outro código.", ErrorIconAlignment.MiddleLeft)
                            Exit Sub
                        End If

                        ' The product must be authorised for the current client. If not, the
                        ' routine stops with nothing further filled.
                        If Not Get_Produto_Autorizado(txt_Cliente.Text,
                                                      Me.txt_Produto.Text,
                                                      txt_Produto, Me) Then Exit Sub

                        ' When the material is flagged to remind on sale, its DS_OBS text is shown
                        ' as a pop-up, provided it is not null.
                        If !X_LEMBRETE_VENDA_OBS.Value = True Then
                            If Not IsDBNull(!DS_OBS.Value) Then
                                MsgBox(!DS_OBS.Value, MsgBoxStyle.Information, My.Application.Info.Title)
                            End If
                        End If

                        ' Discount fields are reset in the comma-decimal format the form uses.
                        ' They are recalculated near the end from the percentage.
                        Me.txt_VlDesconto_Item.Text = "0,00"
                        Me.txt_PrDesconto.Text = "0,00"

                        ' If the client-specific product check fails, the product is cleared and
                        ' TbNotaFaturamento is closed before leaving. The Finally block below
                        ' still closes rs.
                        If Not Get_Entidade_Especifica(!CD_MATERIAL.Value, Me.txt_Cliente.Text) Then
                            Me.txt_Produto.Text = ""
                            TbNotaFaturamento.Close()
                            Exit Sub
                        End If

                        CarregarImagemItem(!IM_FOTO.Value)

                        ' Val turns a non-numeric client code into 0, so the lookup then runs with
                        ' CD_ENTIDADE = 0.
                        Me.Ds_UF_Entidade = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                            Me.Name,
                                                            "DS_UF",
                                                            "SEL_CLIENTES",
                                                            "CD_ENTIDADE = " & Val(Me.txt_Cliente.Text),
                                                            "",
                                                            "")

                        abreviatura = !DS_ABREVIATURA.Value

                        ' A null CD_CME_DUF falls back to Busca_Natureza.
                        cme = If(IsDBNull(!CD_CME_DUF.Value), Busca_Natureza, !CD_CME_DUF.Value)

                        aliquotaIPI = !AL_IPI.Value

                        ' X_Nome_Venda_Produto chooses between the invoice description and the
                        ' plain material description for the label.
                        Me.lblMaterial.Text = If(X_Nome_Venda_Produto, !DS_MATERIAL_NF.Value, !DS_MATERIAL.Value)

                        Me.reducaoIcms = !NR_PERCENTUAL_RED_ICMS.Value

                        ' Commission is only overwritten when the material has a positive
                        ' percentage. Otherwise the value already held by the form is kept.
                        If CDbl(!NR_PERCENTUAL_COMISSAO.Value) > 0 Then Me.comissao = !NR_PERCENTUAL_COMISSAO.Value

                        ' When the sales-portfolio setting returns 2, the second sale price column
                        ' is used as the starting unit price.
                        If Get_Valor_Venda_Carteira(9) = 2 Then
                            Me.txt_VlUnitario.Text = !VL_VENDA_DOIS.Value
                        Else
                            Me.txt_VlUnitario.Text = !VL_VENDA.Value
                        End If

                        Me.txt_Produto.Text = !CD_MATERIAL.Value

                        ' Observation fragments are appended with a trailing space. Because
                        ' txt_OBS was cleared at the start, the text is rebuilt from scratch on
                        ' each validation.
                        If Not IsDBNull(!DS_OBSNF.Value) Then
                            If Trim(!DS_OBSNF.Value) <> "" Then Me.txt_OBS.Text = Me.txt_OBS.Text & !DS_OBSNF.Value & " "
                        End If

                        If Not IsDBNull(!NR_CERTIFICADO.Value) Then
                            If Trim(!NR_CERTIFICADO.Value) <> "" Then Me.txt_OBS.Text = Me.txt_OBS.Text & "Certificado Nr. " & !NR_CERTIFICADO.Value & " " & !DS_UF_CERTIFICADO.Value & " "
                        End If

                        ' A controlled product needs the client's Federal Police licence data,
                        ' which is read from TBL_ENTIDADES_DADOS_ADICIONAIS. Licence number,
                        ' expiry and renewal protocol dates are appended to the observations
                        ' before any blocking rule is applied.
                        If !X_CONTROLADO.Value = True Then
                            Dim rs_aux As New Recordset
                            With rs_aux
                                .ActiveConnection = CnBanco
                                .CursorLocation = CursorLocationEnum.adUseClient
                            End With
                            titulo = "SELECT NR_LICENCA_PF, DT_LICENCA_PF, DT_LIBERA_VENDA_PF, DT_PROTOCOLO_PF FROM DBO.TBL_ENTIDADES_DADOS_ADICIONAIS WHERE CD_ENTIDADE = " & Val(Me.txt_Cliente.Text)
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs_aux, titulo)
                            titulo = String.Empty
                            If rs_aux.RecordCount > 0 Then
                                If Not IsDBNull(rs_aux!NR_LICENCA_PF.Value) Then
                                    Me.txt_OBS.Text = Me.txt_OBS.Text & "Licença PF. " & rs_aux!NR_LICENCA_PF.Value & " "
                                End If
                                If Not IsDBNull(rs_aux!DT_LICENCA_PF.Value) Then
                                    Me.txt_OBS.Text = Me.txt_OBS.Text & "Dt. Vencimento: " & rs_aux!DT_LICENCA_PF.Value & " "
                                End If

                                If Not IsDBNull(rs_aux!DT_PROTOCOLO_PF.Value) Then
                                    Me.txt_OBS.Text = Me.txt_OBS.Text & "Dt. Protocolo Renovação: " & rs_aux!DT_PROTOCOLO_PF.Value & " "
                                End If
                                If Not IsDBNull(rs_aux!DT_LICENCA_PF.Value) Then
                                    ' If the invoice emission date is after the licence expiry, an
                                    ' error is shown. The item is still allowed only when a
                                    ' sale-release date exists and the emission date is not after
                                    ' it. For example, expiry 01/05, release 15/05 and emission
                                    ' 10/05 clears the error and continues, while emission 20/05
                                    ' aborts.
                                    If Me.txt_DtEmissao.Text > CType(rs_aux!DT_LICENCA_PF.Value, Date) Then
                                        Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Produto, "Data de Emissão da Nota Fiscal é Maior que a Data de Licença da Polícia Federal.", ErrorIconAlignment.MiddleLeft)
                                        If Not IsDBNull(rs_aux!DT_LIBERA_VENDA_PF.Value) Then
                                            If Me.txt_DtEmissao.Text > CType(rs_aux!DT_LIBERA_VENDA_PF.Value, Date) Then
                                                rs_aux.Close()
                                                rs_aux = Nothing
                                                TbNotaFaturamento.Close()
                                                Exit Sub
                                            Else
                                                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                                            End If
                                        Else
                                            rs_aux.Close()
                                            rs_aux = Nothing
                                            TbNotaFaturamento.Close()
                                            Exit Sub
                                        End If
                                    End If
                                Else
                                    ' With no expiry date on file, the item is only blocked when
                                    ' the company setting X_Valida_Licenca_Policia_Federal is on.
                                    If Variaveis.X_Valida_Licenca_Policia_Federal Then
                                        Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Produto, "Data de Licença da Polícia Federal Inválida - Verifique Cadastro do Cliente.", ErrorIconAlignment.MiddleLeft)
                                        rs_aux.Close()
                                        rs_aux = Nothing
                                        TbNotaFaturamento.Close()
                                        Exit Sub
                                    End If
                                End If
                            Else
                                ' A client without an additional-data row follows the same rule:
                                ' it is blocked only when licence validation is enabled.
                                If Variaveis.X_Valida_Licenca_Policia_Federal Then
                                    Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Produto, "Data de Licença da Polícia Federal não Localizada - Verifique Cadastro do Cliente.", ErrorIconAlignment.MiddleLeft)
                                    rs_aux.Close()
                                    rs_aux = Nothing
                                    TbNotaFaturamento.Close()
                                    Exit Sub
                                End If
                            End If
                            ' Even with a valid licence, the specific product must be in the
                            ' client's Federal Police authorised list, or the line is aborted.
                            If Not Verifica_Produto_Autorizados_PF(Me.txt_Cliente.Text, Me.txt_Produto.Text) Then
                                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Produto, "Produto não Autorizado Polícia Federal - Verifique Cadastro do Cliente.", ErrorIconAlignment.MiddleLeft)
                                rs_aux.Close()
                                rs_aux = Nothing
                                TbNotaFaturamento.Close()
                                Exit Sub
                            End If
                            rs_aux.Close()
                            rs_aux = Nothing
                            rs_aux = Nothing

                            Dim cod_subgrupo As String
                            ' The product code is concatenated unquoted into the filter, so this
                            ' lookup works with numeric material codes.
                            cod_subgrupo = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                              Me.Name,
                                                              "CD_SUBGRUPO",
                                                              "TBL_MATERIAIS",
                                                              "CD_MATERIAL = " & Me.txt_Produto.Text,
                                                              "",
                                                              "")
                            ' When the material has a subgroup, its shipping group, risk class and
                            ' ONU number are appended to the observations.
                            If Not String.IsNullOrWhiteSpace(cod_subgrupo) Then
                                Dim rs_aux1 As New Recordset
                                With rs_aux1
                                    .ActiveConnection = CnBanco
                                    .CursorLocation = CursorLocationEnum.adUseClient
                                End With
                                titulo = "SELECT DS_GRUPO_EMBARQUE, NR_CLASSE_RISCO, NR_ONU FROM DBO.TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = " & cod_subgrupo
                                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs_aux1, titulo)
                                titulo = String.Empty
                                If rs_aux1.RecordCount > 0 Then
                                    If Not IsDBNull(rs_aux1!DS_GRUPO_EMBARQUE.Value) Then
                                        Me.txt_OBS.Text = Me.txt_OBS.Text & "Grupo Embarque. " & rs_aux1!DS_GRUPO_EMBARQUE.Value & " "
                                    End If

                                    If Not IsDBNull(rs_aux1!NR_CLASSE_RISCO.Value) Then
                                        Me.txt_OBS.Text = Me.txt_OBS.Text & "Classe Risco: " & rs_aux1!NR_CLASSE_RISCO.Value & " "
                                    End If

                                    If Not IsDBNull(rs_aux1!NR_ONU.Value) Then
                                        Me.txt_OBS.Text = Me.txt_OBS.Text & "ONU: " & rs_aux1!NR_ONU.Value & " "
                                    End If
                                End If

                                rs_aux1.Close()
                                rs_aux1 = Nothing
                                rs_aux1 = Nothing
                            End If

                            ' The monthly sales limit check applies only to controlled products.
                            ' It uses the quantity currently in the form, which may still be the
                            ' previous or default value at this point.
                            If Not Limite_Venda_Mes(Me.txt_Cliente.Text, Me.txt_Produto.Text, Me.txt_NrQuantidade.Text, Me.txt_DtEmissao.Text, 1) Then
                                Exit Sub
                            End If
                        End If

                        ' For agrochemical products, the registration, ONU, risk class and active
                        ' ingredient are appended. The material key and invoice description used
                        ' here are read from the TbNotaFaturamento recordset, not from rs.
                        If !X_AGROTOXICO.Value = True Then
                            Dim rs_aux As New Recordset
                            With rs_aux
                                .ActiveConnection = CnBanco
                                .CursorLocation = CursorLocationEnum.adUseClient
                            End With
                            titulo = "SELECT NR_REGISTRO_MIN_AGRICULTURA, NR_NUMERO_ONU, DS_SUBCLASSIFICACAO, DS_PRINCIPIO_ATIVO, NR_NUMERO_RISCO FROM DBO.TBL_MATERIAIS_AGROTOXICOS WHERE CD_MATERIAL = " & TbNotaFaturamento!CD_MATERIAL.Value
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs_aux, titulo)
                            titulo = String.Empty
                            If rs_aux.RecordCount > 0 Then
                                If Not IsDBNull(TbNotaFaturamento!DS_MATERIAL_NF.Value) Then
                                    Me.txt_OBS.Text = Me.txt_OBS.Text & TbNotaFaturamento!DS_MATERIAL_NF.Value & " "
                                End If
                                If Not IsDBNull(rs_aux!NR_NUMERO_ONU.Value) Then
                                    Me.txt_OBS.Text = Me.txt_OBS.Text & "ONU: " & rs_aux!NR_NUMERO_ONU.Value & " "
                                End If
                                If Not IsDBNull(rs_aux!NR_NUMERO_RISCO.Value) Then
                                    Me.txt_OBS.Text = Me.txt_OBS.Text & "Classe Risco: " & rs_aux!NR_NUMERO_RISCO.Value & " "
                                End If
                                If Not IsDBNull(rs_aux!DS_PRINCIPIO_ATIVO.Value) Then
                                    Me.txt_OBS.Text = Me.txt_OBS.Text & "Principio Ativo: " & rs_aux!DS_PRINCIPIO_ATIVO.Value & " "
                                End If
                                If Not IsDBNull(rs_aux!NR_REGISTRO_MIN_AGRICULTURA.Value) Then
                                    Me.txt_OBS.Text = Me.txt_OBS.Text & "Nr. RMA: " & rs_aux!NR_REGISTRO_MIN_AGRICULTURA.Value & " "
                                End If

                            End If
                            rs_aux.Close()
                            rs_aux = Nothing
                            rs_aux = Nothing
                        End If

                        ' The RENASEM registration is added only when the form holds a non-blank
                        ' one and the material asks for it. The query's ISNULL makes a null flag
                        ' count as 0.
                        If Trim(Ds_Renasem) <> "" Then
                            If !X_EXIBIR_OBSERVACAO_RENASEM.Value = True Then
                                Me.txt_OBS.Text = Me.txt_OBS.Text & "Registro Renasem: " & Ds_Renasem
                            End If
                        End If

                        ' These two percentages are stored before Get_Impostos runs, so that the
                        ' tax calculation can use them.
                        Me.PercentualImpostoSeletivo = rs("NR_PERCENTUAL_IMPOSTO_SELETIVO").Value
                        Me.PercentualCompraGovernamental = rs("NR_PERCENTUAL_COMPRA_GOVERNAMENTAL").Value

                        Get_Impostos(False)

                        Get_Reducao_ICMS_Tipo()

                        Me.X_Unidade_Inteira = Get_Unidade_Inteira(Me.txt_Produto.Text)

                        ' Price resolution starts from the branch price table. Each later step
                        ' replaces txt_VlUnitario, so the order below decides which rule wins.
                        Me.txt_VlUnitario.Text = Get_Tabela_Preco_Filial(Me.txt_Produto.Text, Me.txt_VlUnitario.Text, Me.lbl_Tabela_Preco.Text, Me.txt_FrPagto.Text, Me.txt_DtEmissao.Text, "")

                        Get_Tabela_Preco()

                        ' When a header price table code is present, the price from that table
                        ' replaces the branch price, and its code is shown in the label.
                        If IsNumeric(Me.txt_Tabela_Preco.Text) Then

                            Me.txt_VlUnitario.Text = Get_Tabela_Preco_Cabecalho_Lcto(Me.txt_Produto.Text,
                                                                                       Me.txt_VlUnitario.Text,
                                                                                       Me.txt_Tabela_Preco.Text,
                                                                                       Me.txt_FrPagto.Text,
                                                                                       Me.txt_DtEmissao.Text,
                                                                                       Me.txt_Moeda.Text,
                                                                                       Me.txt_Carteira.Text,
                                                                                       Me.txt_Cliente.Text)
                            Me.lbl_Tabela_Preco.Text = Me.txt_Tabela_Preco.Text
                        End If

                        ' Two fallbacks are read here. vlVenda is the material's base price,
                        ' defaulting to 0. valorItem is the most recent positive quote for the
                        ' selected currency, defaulting to 1 when there is no quote.
                        Dim vlVenda As Decimal = retornarValorConsulta(Of Decimal)($"SELECT VL_VENDA FROM TBL_MATERIAIS WHERE CD_MATERIAL = {txt_Produto.Text}", 0, False)
                        Dim valorItem = retornarValorConsulta(Of Decimal)($"SELECT TOP 1 VL_COTACAO FROM TBL_FINANCEIRO_MOEDAS_COTACAO WHERE VL_COTACAO > 0 AND CD_MOEDA = {Val(txt_Moeda.Text)} ORDER BY DT_COTACAO DESC", 1, False)

                        ' Numeric price table: the header price is fetched again, then
                        ' retornaCotacaoTabelaPreco may supply table-specific values. Non-numeric
                        ' text in any of the key fields is passed as 0.
                        If IsNumeric(Me.txt_Tabela_Preco.Text) Then
                            Dim v As String = Me.txt_VlUnitario.Text
                            Me.txt_VlUnitario.Text = Get_Tabela_Preco_Cabecalho_Lcto(Me.txt_Produto.Text,
                                                                                     Me.txt_VlUnitario.Text,
                                                                                     Me.txt_Tabela_Preco.Text,
                                                                                     Me.txt_FrPagto.Text,
                                                                                     Me.txt_DtEmissao.Text,
                                                                                     Me.txt_Moeda.Text,
                                                                                     Me.txt_Carteira.Text,
                                                                                     Me.txt_Cliente.Text)

                            Me.lbl_Tabela_Preco.Text = Me.txt_Tabela_Preco.Text

                            Dim vlUnitario As Decimal
                            Dim lstTbPrecos As List(Of Decimal) = New List(Of Decimal)()

                            Dim cd_tb_prc As Integer
                            If IsNumeric(Me.txt_Tabela_Preco.Text) Then
                                cd_tb_prc = CInt(Me.txt_Tabela_Preco.Text)
                            Else
                                cd_tb_prc = 0
                            End If

                            Dim cd_item_mtr As Integer
                            If Not IsNumeric(Me.txt_Produto.Text) Then
                                cd_item_mtr = 0
                            Else
                                cd_item_mtr = CInt(Me.txt_Produto.Text)
                            End If

                            Dim cd_frm_pgt_vend As Integer
                            If IsNumeric(txt_FrPagto.Text) Then
                                cd_frm_pgt_vend = CInt(txt_FrPagto.Text)
                            Else
                                cd_frm_pgt_vend = 0
                            End If

                            Dim carteiraId As String
                            If Not IsNumeric(Me.txt_Carteira.Text) Then
                                carteiraId = 0
                            Else
                                carteiraId = CInt(Me.txt_Carteira.Text)
                            End If

                            Dim moedaIdent As Integer
                            If IsNumeric(Me.txt_Moeda.Text) Then
                                moedaIdent = CInt(Me.txt_Moeda.Text)
                            Else
                                moedaIdent = 0
                            End If

                            ' busca variação e valor da moeda na tabela de preço
                            lstTbPrecos = retornaCotacaoTabelaPreco(cd_tb_prc,
                                                                         cd_item_mtr,
                                                                         cd_frm_pgt_vend,
                                                                         carteiraId,
                                                                         moedaIdent)

                            ' With two returned values, index 1 is the local unit price and index
                            ' 0 is the price in the foreign currency. With one value and a
                            ' currency set, the currency price is derived; for example, 50 with a
                            ' quote of 5 gives 10.
                            If lstTbPrecos.Count > 0 Then
                                If lstTbPrecos.Count > 1 Then
                                    txt_VlUnitario.Text = lstTbPrecos.Item(1)
                                    valorUnitarioMoeda = lstTbPrecos.Item(0)
                                Else
                                    txt_VlUnitario.Text = lstTbPrecos.Item(0)
                                    If moedaIdent > 0 Then
                                        valorUnitarioMoeda = lstTbPrecos.Item(0) / valorItem
                                    End If
                                End If
                            Else
                                ' With no table values, the base material price is used. The
                                ' currency price is that price divided by the quote when a
                                ' currency is set and the quote is positive, and it is 1 when no
                                ' currency is chosen.
                                txt_VlUnitario.Text = vlVenda

                                If moedaIdent > 0 Then
                                    If valorItem > 0 Then
                                        valorUnitarioMoeda = (Me.txt_VlUnitario.Text / valorItem)
                                    End If
                                Else
                                    valorUnitarioMoeda = 1
                                End If
                            End If

                        Else
                            ' Without a header price table, the branch table is read with an empty
                            ' table code. The currency price is derived by dividing by the latest
                            ' quote, for example 120 / 4 = 30.
                            Me.txt_VlUnitario.Text = Get_Tabela_Preco_Filial(Me.txt_Produto.Text, Me.txt_VlUnitario.Text, "", Me.txt_FrPagto.Text, Me.txt_DtEmissao.Text, "")
                            If IsNumeric(Me.txt_Moeda.Text) Then
                                If valorItem > 0 Then
                                    valorUnitarioMoeda = (Me.txt_VlUnitario.Text / valorItem)
                                End If
                            End If
                        End If

                        Get_Condicao_Especial()

                        ' When selling at average cost is enabled, the branch's average cost
                        ' replaces every price computed above. A non-numeric branch code makes
                        ' CLng throw, and the outer handler catches it.
                        If X_Preco_Venda_Custo_Medio Then
                            Me.txt_VlUnitario.Text = Busca_CustoMedio(Me.txt_Produto.Text, CLng(Me.ed_Filial.Text))
                        End If

                        ' Promotion pricing runs after average cost, so an active promotion takes
                        ' precedence. X_Produto_Promocao is read later to skip the quantity
                        ' discount for promoted items.
                        Me.txt_VlUnitario.Text = Get_Produto_Promocao(Me,
                                                                      False,
                                                                      Me.txt_Produto.Text,
                                                                      Me.txt_FrPagto.Text,
                                                                      Me.txt_DtEmissao.Text,
                                                                      txt_VlUnitario,
                                                                      X_Produto_Promocao,
                                                                      Ds_Mensagem_Promocao,
                                                                      Me.Pr_Maximo_Desconto_Promocao,
                                                                      True,
                                                                      Promocao)

                        ' A price-table variation is applied as a percentage on top of the current
                        ' price. For example, 100 with a variation of 5 becomes 105, and with -10
                        ' it becomes 90. A variation of 0 leaves the price unchanged.
                        If Trim(lbl_Tabela_Preco.Text) <> "" Then
                            Dim vlr_variacao As String = "0"
                            vlr_variacao = Get_Variacao_Tabela_Preco(Me.lbl_Tabela_Preco.Text)
                            If CDbl(vlr_variacao) <> 0 Then
                                Me.txt_VlUnitario.Text = txt_VlUnitario.Text + (txt_VlUnitario.Text * (CDbl(vlr_variacao) / 100))
                            End If
                        End If

                        ' When enabled, the identification code is joined to existing observations
                        ' with " - ", or becomes the whole observation if the box is empty.
                        If Not IsDBNull(!CD_IDENTIFICACAO.Value) Then
                            If X_Cod_Identificacao_OBS Then
                                If Trim(txt_OBS.Text) <> "" Then
                                    Me.txt_OBS.Text = Trim(Me.txt_OBS.Text) & " - " & !CD_IDENTIFICACAO.Value
                                Else
                                    Me.txt_OBS.Text = !CD_IDENTIFICACAO.Value
                                End If
                            End If
                        End If

                        ' An empty message clears any error icon left on the product field by
                        ' earlier failures.
                        Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Produto, "", ErrorIconAlignment.MiddleLeft)

                        Formata_Campos()

                        'Calcular Metros Cubicos
                        CalculaValorTotalItemValorMetragem()

                        If Me.X_Exibir_Dados_Estoque Then
                            Dim it_ds As New DataSet
                            Dim itens_estoque() As String
                            it_ds = Get_Estoque_Produto(CStr(Me.txt_Produto.Text), Codigo_Filial, "")
                        End If

                        '---- Verifica se Produto possui Carteira Autorizada ----
                        Call Get_Carteira_Autorizada_Material(txt_Produto,
                                                              Me.txt_Carteira.Text)

                        Call Get_Forma_Pagamento_Autorizada_Material(txt_Produto,
                                                                      Me.txt_FrPagto.Text)

                        ' If any area, volume, length or weight calculation flag is set, the
                        ' measurement dialog opens with frm_Nome pointing to this form. Formatting
                        ' and the item total are then recalculated from its result.
                        If !X_CALCULA_METRO_CUBICO.Value Or
                            !X_CALCULA_METRO_QUADRADO.Value Or
                            !X_CALCULA_METRO_LINEAR.Value Or
                            !X_CALCULA_QUANTIDADE_PESO.Value Then
                            frm_Nome = Me.Name
                            Centra_Pesquisa_Sem_Maximizar(frm_Calcular_Metros_Cubicos)
                            Formata_Campos()
                            'Calcular Metros Cubicos
                            CalculaValorTotalItemValorMetragem()
                        End If

                        'Carrega Vl Tabela de Preco caso tenha promocao
                        Dim dataAtual As String = Now.ToString("dd/MM/yyyy")

                        ' When a promotion object exists and today falls outside its start/end
                        ' dates, the price reverts to the material's VL_VENDA. This bypasses the
                        ' table, currency and variation adjustments above.
                        If Promocao IsNot Nothing Then
                            If dataAtual < Convert.ToDateTime(Promocao.DataInicio) OrElse dataAtual > Convert.ToDateTime(Promocao.DataFim) Then
                                txt_VlUnitario.Text = rs("VL_VENDA").Value
                            End If
                        End If

                        ' A default warehouse is looked up for this material, seller, company and
                        ' branch. A non-numeric product or seller code is passed as 0.
                        Dim almoxarifadoId As Integer = AlmoxarifadoRepositorio.
                            OterAlmoxarifadoPadraoMaterial(If(IsNumeric(txt_Produto.Text), txt_Produto.Text, 0),
                                                           If(IsNumeric(txt_Vendedor.Text), txt_Vendedor.Text, 0),
                                                           Variaveis.Codigo_Empresa,
                                                           Variaveis.Codigo_Filial)

                        ' Warehouse fields are filled only when the company uses warehouse
                        ' control. A material-specific warehouse is preferred, with the form's
                        ' default warehouse as the fallback when its code is numeric. Otherwise
                        ' the fields are left untouched.
                        If almoxarifadoId > 0 AndAlso _configuracaoEmpresa.xUsaControleAlmoxarifado Then
                            txt_Almoxarifado.Text = almoxarifadoId
                            lblAlmoxarifado.Text = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.
                                ObterInstancia.BuscarPorQuery(Of String)($"SELECT DS_ALMOXARIFADO FROM TBL_MATERIAIS_ALMOXARIFADO WHERE CD_ALMOXARIFADO = {almoxarifadoId}")

                        ElseIf _configuracaoEmpresa.xUsaControleAlmoxarifado AndAlso IsNumeric(Cod_Almoxarifado_Padrao) Then
                            txt_Almoxarifado.Text = Cod_Almoxarifado_Padrao
                            lblAlmoxarifado.Text = Ds_Almoxarifado_Padrao

                        End If

                        Me.ValidarCamposDescontoUsuario()

                        ' On the normal path rs is closed and released here. The Finally check
                        ' below closes it only when an Exit Sub or exception left it open.
                        rs.Close()
                        rs = Nothing

                    End With
                Finally
                    If rs IsNot Nothing AndAlso rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                End Try

            End If

            ' The quantity discount is skipped for promoted items, so the two discounts are not
            ' stacked.
            If X_Utiliza_Desconto_Quantidade AndAlso Not X_Produto_Promocao Then
                Get_Desconto_Quantidade(txt_Produto.Text, Me.txt_NrQuantidade.Text, Me.txt_VlUnitario.Text, Me.txt_VlDesconto, Me.txt_PrDesconto, X_Desconto_Quantidade)
            End If

            ' The lot service decides whether the lot controls are enabled for this product,
            ' including when the lookup failed.
            _loteServico.ValidarHabilitacaoLoteMaterial(txt_Produto.Text, lkb_Lote, txt_Lote, lblLote, btn_Lote, True)

            ' The item discount value is derived from the percentage and the line total. For
            ' example, a total of 200 at 5% gives 10. A zero percentage or zero total forces both
            ' fields to 0.
            If Me.txt_PrDesconto.Text > 0.0 Then

                If Me.ed_VlTotal_Item.Text > 0.0 Then
                    Me.txt_VlDesconto_Item.Text = Me.ed_VlTotal_Item.Text * (Me.txt_PrDesconto.Text / 100)
                Else
                    Me.txt_VlDesconto_Item.Text = 0
                    Me.txt_PrDesconto.Text = 0
                End If
            Else
                Me.txt_VlDesconto_Item.Text = 0
                Me.txt_PrDesconto.Text = 0
            End If

            ' The lot code is only validated when the lot box is visible for this product.
            If txt_Lote.Visible Then
                DefinirCodigoLoteValidacaoProduto(sender, e)
            End If

            ' Taxes are recalculated after price, discount and lot are settled, so the final
            ' values reflect them.
            Get_Impostos(True)

            Formata_Campos()

            ' Typed input longer than seven characters saves the item right away with the quantity
            ' already in the form. A shorter code moves the cursor to quantity for manual entry.
            If codigo.Length > 7 Then
                GravarItens()
            Else
                txt_NrQuantidade.Focus()
            End If

            ' When no numeric seller is set, a seller code is fetched and its Validating handler
            ' is run directly, so its side effects happen as if the user had left that field.
            If Not IsNumeric(txt_Vendedor.Text) Then
                txt_Vendedor.Text = BuscarCodigoVendedor()
                Me.txt_Vendedor_Validating(New Object, New CancelEventArgs())
            End If

        Catch ex As Exception
            ' Every exception in the routine is reported together with the method name and this
            ' form's name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
