' Validates the product code typed on the invoice item form and, when an active non-service
' product is found for the current branch, fills the item's description, unit, IPI and ICMS
' reduction rates, commission, price and observation text from it. A chain of gates follows:
' customer authorization, customer-specific products, army and federal police licences for
' controlled goods, and the monthly sale limit. When any gate fails, it closes the open
' recordsets, ends the loading indicator and returns. Products that pass go on to tax,
' price-table, commission, stock, warehouse and armament setup, with an optional measurement
' dialog. Even when ObterProduto returns Nothing, the handler still recomputes the discount
' against the item total. It then replaces unit price, discount value and percentage with the
' index returned by _itemLancamentoServico, formats the fields and recalculates the total.
Imports ADODB
Imports Infragistics
Imports SpeedGrid
Imports MRG.Controls.UI
Imports System.Data.SqlClient
Imports System.Net.Http
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.Utilitarios.Funcoes_de_Data
Imports Mivorio.Framework.UI.Extensions
Imports Mivorio.Framework.UI.Implementacao
Imports Mivorio.Framework.UI.Interfaces
Imports Mivorio.Framework.UI
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Framework
Imports Mivorio.Framework.Validation
Imports Mivorio.Framework.Notificacoes
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Estoques
Imports Mivorio.Empresarial.Negocios.Fiscal
Imports Mivorio.Framework.UI.Complementos
Imports Mivorio.Empresarial.Negocios.Usuarios
Imports Mivorio.Empresarial.Negocios.Vendas.NotasFiscais


Partial Public Class frm_Notas_Faturamento_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validating handler for the product code box; setting e.Cancel to True keeps focus in the
    ''' box, and only the product-not-found path and whatever DefinirCodigoLoteValidacaoProduto does
    ''' with e can set it here.
    ''' </summary>
    Private Sub txt_Produto_Validating(ByVal sender As Object, _
                                          ByVal e As System.ComponentModel.CancelEventArgs)

        ' Declared outside the Try so the outer Catch can still close the recordset if any later
        ' step throws.
        Dim rs_Itens As Recordset = Nothing

        Try

            'VERIFICA SE CODIGO DO MATERIAL FOI PREENCHIDO
            If txt_Produto.Text.Trim.Equals("") Then
                ' An empty code only shows the error icon and clears the description; e.Cancel is
                ' not set on this path, and none of the lookups below run.
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Material é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Produto.Text = ""
            Else

                ' If the text still equals the value held in Variaveis.txt_DescCampo, the handler
                ' returns before anything on the form is cleared or looked up.
                If txt_Produto.Text = Variaveis.txt_DescCampo Then Exit Sub

                ' The observation box is rebuilt from scratch for each product, because every
                ' block below appends to it with a trailing space.
                txt_OBS.Text = String.Empty

            ' Resets the edit flag and any price table chosen for the previous product, so
            ' AtualizarValorUnitarioConformeTabelaPreco starts from an empty table code.
            X_Editou = False : lbl_Tabela_Preco.Text = "" : lbl_Tabela_Preco_Nome.Text = "" : Cod_Tabela_Preco_Validar = "" : txt_CME.Text = ""
            ' DoEvents lets the status text repaint before the database query blocks the UI
            ' thread.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material." : Application.DoEvents()

                ' The branch filter accepts a product that has no branch, one whose branch matches
                ' exactly, or one whose semicolon-separated list contains the branch. For example,
                ' with branch 3, the value "1;3" matches '%;{1}', "1;3;5" matches '%;{2};%' and
                ' "3;5" matches '{2};%'. The
                ' query never returns service items, type '07' items or inactive products.
                Dim Sql As String = "SELECT CD_MATERIAL, " & _
                                               "DS_MATERIAL, " & _
                                               "DS_MATERIAL_NF, " & _
                                               "X_LEMBRETE_VENDA_OBS, " & _
                                               "CD_IDENTIFICACAO, " & _
                                               "CD_GRADE_TRIBUTARIA, " & _
                                               "CD_GRADE_TRIBUTARIA_SUBGRUPO, " & _
                                               "X_AGROTOXICO, " & _
                                               "DS_ABREVIATURA, " & _
                                               "AL_IPI, " & _
                                               "VL_VENDA, " & _
                                               "NR_PERCENTUAL_RED_ICMS, " & _
                                               "NR_PERCENTUAL_COMISSAO, " & _
                                               "NR_CERTIFICADO, " & _
                                               "DS_UF_CERTIFICADO, " & _
                                               "X_CONTROLADO, " & _
                                               "DS_OBS, " & _
                                               "DS_OBSNF, " & _
                                               "ISNULL(X_EXIBIR_OBSERVACAO_RENASEM, 0) AS X_EXIBIR_OBSERVACAO_RENASEM, " & _
                                               "X_CALCULA_METRO_CUBICO, " & _
                                               "X_CALCULA_METRO_QUADRADO, " & _
                                               "X_CALCULA_METRO_LINEAR, " & _
                                               "X_CALCULA_QUANTIDADE_PESO, " & _
                                               "VL_VENDA_DOIS, " & _
                                               "CD_TIPO_ITEM, " & _
                                               "CD_CONTROLE_ARMAMENTO, " & _
                                               "X_RETEM_PIS_COFINS, " & _
                                               "NR_PERCENTUAL_RET_PIS, " & _
                                               "NR_PERCENTUAL_RET_COFINS, " & _
                                               "NR_PERCENTUAL_IMPOSTO_SELETIVO, " & _
                                               "NR_PERCENTUAL_COMPRA_GOVERNAMENTAL, " & _
                                               "X_CONTROLE_EXERCITO " & _
                                        "FROM   DBO.SEL_MATERIAIS " & _
                                        "WHERE  (X_SERVICO = 0) AND (CD_TIPO_ITEM <> '07') AND (X_ATIVO = 1) " & _
                                        "AND    (CD_FILIAL_MATERIAL IS NULL OR " & _
                                               "CD_FILIAL_MATERIAL = '{0}' OR " & _
                                               "CD_FILIAL_MATERIAL LIKE '%;{1}' OR " & _
                                               "CD_FILIAL_MATERIAL LIKE '{2};%' OR CD_FILIAL_MATERIAL LIKE '%;{2};%')"

                ' The same branch code fills all three placeholders, so {0}, {1} and {2} in the
                ' filter always compare against one value.
                Sql = String.Format(Sql, Variaveis.Codigo_Filial, Variaveis.Codigo_Filial, Variaveis.Codigo_Filial)

                Try
                    ' ObterProduto signals a missing product by throwing
                    ' ProdutoNaoRetornadoException; a Nothing result without an exception skips
                    ' straight to the discount and formatting steps further down.
                    rs_Itens = ObterProduto(Sql, txt_Produto.Text, False, False)
                Catch ex As ProdutoNaoRetornadoException
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, ex.Message, ErrorIconAlignment.MiddleLeft)
                    ' Cancelling keeps the cursor in the code box, and the box is emptied so the
                    ' user retypes. This exit happens before Loading_Inicia, so there is no
                    ' indicator to close.
                    e.Cancel = True
                    txt_Produto.Text = ""
                    Exit Sub
                End Try

                ' From here on, every early return calls Loading_Fim(False) so the indicator
                ' started here is always ended.
                Loading_Inicia(False)

                If Not IsNothing(rs_Itens)

                    With rs_Itens

                        ' Replaces the typed text with the stored CD_MATERIAL of the returned row,
                        ' so every later lookup and call uses the canonical code.
                        txt_Produto.Text = CType(.Fields("CD_MATERIAL").Value, String)

                        If CType(.Fields("CD_TIPO_ITEM").Value, String) = "07" Then
                            txt_NrQuantidade.Text = 0

                            MsgBox("PRODUTO DE USO E CONSUMO, NÃO É PERMITIDO O LANÇAMENTO", MsgBoxStyle.Information, My.Application.Info.Title)

                            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Produto de uso e consumo, informe outro código.", ErrorIconAlignment.MiddleLeft)
                            rs_Itens.Close() : rs_Itens = Nothing
                            Loading_Fim(False)
                            Exit Sub
                        End If

                        ' Get_Produto_Autorizado receives the textbox and the form, so it can show
                        ' its own feedback. On False the handler stops with the product fields
                        ' only partly filled and e.Cancel unset.
                        If Not Get_Produto_Autorizado(ed_Cliente.Text, txt_Produto.Text, txt_Produto, Me) Then
                            rs_Itens.Close() : rs_Itens = Nothing
                            Loading_Fim(False)
                            Exit Sub
                        Else
                            ' The sales reminder is shown only when the flag is set and DS_OBS is
                            ' not null; an empty DS_OBS still pops an empty message box.
                            If CType(.Fields("X_LEMBRETE_VENDA_OBS").Value, Boolean) = True Then

                                If Not IsDBNull(.Fields("DS_OBS").Value) Then
                                    MsgBox(.Fields("DS_OBS").Value, MsgBoxStyle.Information, My.Application.Info.Title)
                                End If

                            End If
                        End If

                        ' Both discount boxes are zeroed before the new price is loaded; the real
                        ' discount is recalculated near the end of the handler.
                        txt_VlDesconto.Text = "0,00"

                        txt_PrDesconto.Text = "0,00"


                        ' Checks the material against the customer on the parent invoice form. On
                        ' failure the code and description are blanked so no half-filled item
                        ' remains.
                        If Not Get_Entidade_Especifica(CStr(.Fields("CD_MATERIAL").Value), frm_Notas_Faturamento.txt_Cliente.Text) Then
                            txt_Produto.Text = ""
                            lbl_Produto.Text = ""

                            rs_Itens.Close() : rs_Itens = Nothing

                            Loading_Fim(False)
                            Exit Sub
                        End If

                        ' When X_Nome_Venda_Produto is on, the invoice description DS_MATERIAL_NF
                        ' is preferred, falling back to DS_MATERIAL when it is null.
                        If X_Nome_Venda_Produto AndAlso Not IsDBNull(.Fields("DS_MATERIAL_NF").Value) Then
                            lbl_Produto.Text = .Fields("DS_MATERIAL_NF").Value
                        Else
                            lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                        End If

                        lbl_Unidade.Text = .Fields("DS_ABREVIATURA").Value
                        txt_AliquotaIPI.Text = .Fields("AL_IPI").Value

                        txt_PrReducao.Text = .Fields("NR_PERCENTUAL_RED_ICMS").Value
                        If CDbl(.Fields("NR_PERCENTUAL_COMISSAO").Value) > 0 Then
                            txt_PrComissao.Text = .Fields("NR_PERCENTUAL_COMISSAO").Value
                        End If

                        ' Get_Valor_Venda_Carteira(8) returning 2 selects the second sale price
                        ' VL_VENDA_DOIS; any other result uses VL_VENDA.
                        If Get_Valor_Venda_Carteira(8) = 2 Then
                            txt_VlUnitario.Text = .Fields("VL_VENDA_DOIS").Value
                        Else
                            txt_VlUnitario.Text = .Fields("VL_VENDA").Value
                        End If
                        txt_Produto.Text = .Fields("CD_MATERIAL").Value

                        ' Each observation fragment ends with a space so the next one can be
                        ' appended directly. For example, DS_OBSNF "Lote A" and certificate 123
                        ' with UF "SP" produce "Lote A Certificado Nr. 123 SP ".
                        If IsDBNull(.Fields("DS_OBSNF").Value) = False Then
                            If Trim(CType(.Fields("DS_OBSNF").Value, String)) <> "" Then
                                txt_OBS.Text = txt_OBS.Text & .Fields("DS_OBSNF").Value & " "
                            End If
                        End If
                        If IsDBNull(.Fields("NR_CERTIFICADO").Value) = False Then
                            If Trim(CType(.Fields("NR_CERTIFICADO").Value, String)) <> "" Then
                                txt_OBS.Text = txt_OBS.Text & "Certificado Nr. " & .Fields("NR_CERTIFICADO").Value & " " & .Fields("DS_UF_CERTIFICADO").Value & " "
                            End If
                        End If

                        ' For army-controlled products the licence checks run only when
                        ' xVerificarLimiteProdutoExercitoAntesDataVencimentoExercito is on;
                        ' otherwise only the status text changes.
                        If CType(rs_Itens.Fields("X_CONTROLE_EXERCITO").Value, Boolean) = True Then
                            st_Status.Text = "Aguarde... Pesquisando Informações Exército - Produto Controlado." : Application.DoEvents()

                            If Variaveis.xVerificarLimiteProdutoExercitoAntesDataVencimentoExercito = True Then
                                Dim rs_Exercito As Recordset = New Recordset
                                With rs_Exercito
                                    .ActiveConnection = CnBanco
                                    .CursorLocation = CursorLocationEnum.adUseClient
                                End With

                                ' Val turns a non-numeric customer code into 0, so the query then
                                ' simply finds no row for that value.
                                Sql = "SELECT NR_LICENCA_EXERCITO, DT_VALIDADE_LICENCA_EXERCITO, DT_LIBERA_VENDA_EXERCITO, DT_PROTOCOLO_EXERCITO " & _
                                      "FROM   DBO.TBL_ENTIDADES_DADOS_ADICIONAIS " & _
                                      "WHERE  CD_ENTIDADE = " & Val(frm_Notas_Faturamento.txt_Cliente.Text)

                                ' The client-side cursor set above is what makes RecordCount
                                ' return the real row count checked below.
                                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs_Exercito, Sql)
                                Sql = String.Empty

                                If rs_Exercito.RecordCount > 0 Then

                                    If IsDBNull(rs_Exercito.Fields("NR_LICENCA_EXERCITO").Value) = False Then
                                        txt_OBS.Text = txt_OBS.Text & "Licença Exército. " & rs_Exercito.Fields("NR_LICENCA_EXERCITO").Value & " "
                                    End If
                                    If IsDBNull(rs_Exercito.Fields("DT_VALIDADE_LICENCA_EXERCITO").Value) = False Then
                                        txt_OBS.Text = txt_OBS.Text & "Dt. Vencimento Exército: " & rs_Exercito.Fields("DT_VALIDADE_LICENCA_EXERCITO").Value & " "
                                    End If
                                    If IsDBNull(rs_Exercito.Fields("DT_PROTOCOLO_EXERCITO").Value) = False Then
                                        txt_OBS.Text = txt_OBS.Text & "Dt. Protocolo Renovação Exército: " & rs_Exercito.Fields("DT_PROTOCOLO_EXERCITO").Value & " "
                                    End If

                                    ' Once the licence has expired, an error is shown, and the
                                    ' item may still pass only if a release date exists that is on
                                    ' or after the emission date. With validity on day 10 and
                                    ' release on day 20, emission on day 15 passes and clears the
                                    ' error, while emission on day 25 stops the handler.
                                    If IsDBNull(rs_Exercito.Fields("DT_VALIDADE_LICENCA_EXERCITO").Value) = False Then
                                        If CDate(frm_Notas_Faturamento.txt_DtEmissao.Text) > CDate(rs_Exercito.Fields("DT_VALIDADE_LICENCA_EXERCITO").Value) Then
                                            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Data de Emissão da Nota Fiscal é Maior que a Data de Licença do Exército.", ErrorIconAlignment.MiddleLeft)

                                            If IsDBNull(rs_Exercito.Fields("DT_LIBERA_VENDA_EXERCITO").Value) = False Then
                                                If CDate(frm_Notas_Faturamento.txt_DtEmissao.Text) <= CDate(rs_Exercito.Fields("DT_LIBERA_VENDA_EXERCITO").Value) Then
                                                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                                                Else
                                                    rs_Exercito.Close() : rs_Exercito = Nothing
                                                    rs_Itens.Close() : rs_Itens = Nothing
                                                    Loading_Fim(False)
                                                    Exit Sub
                                                End If
                                            Else
                                                rs_Exercito.Close() : rs_Exercito = Nothing
                                                rs_Itens.Close() : rs_Itens = Nothing
                                                Loading_Fim(False)
                                                Exit Sub
                                            End If
                                        End If
                                    Else
                                        If Variaveis.XValidaLicencaExercito = True Then
                                            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Data de Licença do Exército Inválida - Verifique o Cadastro do Cliente.", ErrorIconAlignment.MiddleLeft)
                                            rs_Exercito.Close() : rs_Exercito = Nothing

                                            rs_Itens.Close() : rs_Itens = Nothing

                                            Loading_Fim(False)
                                            Exit Sub
                                        End If
                                    End If
                                Else
                                    If Variaveis.XValidaLicencaExercito = True Then
                                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Data de Licença do Exército não Localizada - Verifique o Cadastro do Cliente.", ErrorIconAlignment.MiddleLeft)
                                        rs_Exercito.Close() : rs_Exercito = Nothing

                                        rs_Itens.Close() : rs_Itens = Nothing

                                        Loading_Fim(False)
                                        Exit Sub
                                    End If
                                End If

                                ' Even with valid dates, the product must be on the customer's
                                ' army-authorized list. Both branches close rs_Exercito, so it
                                ' never stays open past this point.
                                If Not VerificaProdutoAutorizadoExercito(ed_Cliente.Text, txt_Produto.Text) Then
                                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Produto não Autorizado Exército - Verifique Cadastro do Cliente.", ErrorIconAlignment.MiddleLeft)
                                    rs_Exercito.Close() : rs_Exercito = Nothing
                                    rs_Itens.Close() : rs_Itens = Nothing
                                    Loading_Fim(False)
                                    Exit Sub
                                Else
                                    rs_Exercito.Close() : rs_Exercito = Nothing
                                End If
                            End If
                        End If

                        ' The federal police block follows the same date rules as the army block,
                        ' but it is not gated by a setting. It also adds subgroup data and
                        ' enforces the monthly sale limit.
                        If CType(.Fields("X_CONTROLADO").Value, Boolean) = True Then
                            st_Status.Text = "Aguarde... Pesquisando Informações Polícia Federal - Produto Controlado." : Application.DoEvents()

                            Dim rs_Pf As Recordset = New Recordset
                            With rs_Pf
                                .ActiveConnection = CnBanco
                                .CursorLocation = CursorLocationEnum.adUseClient
                            End With

                            Sql = "SELECT NR_LICENCA_PF, DT_LICENCA_PF, DT_LIBERA_VENDA_PF, DT_PROTOCOLO_PF FROM DBO.TBL_ENTIDADES_DADOS_ADICIONAIS WHERE CD_ENTIDADE = " & Val(frm_Notas_Faturamento.txt_Cliente.Text)

                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs_Pf, Sql)
                            Sql = String.Empty

                            If rs_Pf.RecordCount > 0 Then

                                If IsDBNull(rs_Pf.Fields("NR_LICENCA_PF").Value) = False Then
                                    txt_OBS.Text = txt_OBS.Text & "Licença PF. " & rs_Pf.Fields("NR_LICENCA_PF").Value & " "
                                End If

                                If IsDBNull(rs_Pf.Fields("DT_LICENCA_PF").Value) = False Then
                                    txt_OBS.Text = txt_OBS.Text & "Dt. Vencimento: " & rs_Pf.Fields("DT_LICENCA_PF").Value & " "
                                End If

                                If IsDBNull(rs_Pf.Fields("DT_PROTOCOLO_PF").Value) = False Then
                                    txt_OBS.Text = txt_OBS.Text & "Dt. Protocolo Renovação: " & rs_Pf.Fields("DT_PROTOCOLO_PF").Value & " "
                                End If

                                ' Same rule as the army licence: emission after DT_LICENCA_PF is
                                ' allowed only when DT_LIBERA_VENDA_PF exists and is not before
                                ' the emission date, in which case the error icon is cleared.
                                If IsDBNull(rs_Pf.Fields("DT_LICENCA_PF").Value) = False Then
                                    If CDate(frm_Notas_Faturamento.txt_DtEmissao.Text) > CDate(rs_Pf.Fields("DT_LICENCA_PF").Value) Then

                                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Data de Emissão da Nota Fiscal é Maior que a Data de Licença da Polícia Federal.", ErrorIconAlignment.MiddleLeft)

                                        If IsDBNull(rs_Pf.Fields("DT_LIBERA_VENDA_PF").Value) = False Then
                                            If CDate(frm_Notas_Faturamento.txt_DtEmissao.Text) <= CDate(rs_Pf.Fields("DT_LIBERA_VENDA_PF").Value) Then
                                                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                                            Else
                                                rs_Pf.Close() : rs_Pf = Nothing

                                                rs_Itens.Close() : rs_Itens = Nothing


                                                Loading_Fim(False)
                                                Exit Sub
                                            End If
                                        Else
                                            rs_Pf.Close() : rs_Pf = Nothing
                                            rs_Itens.Close() : rs_Itens = Nothing
                                            Loading_Fim(False)
                                            Exit Sub
                                        End If

                                    End If
                                Else
                                    If Variaveis.X_Valida_Licenca_Policia_Federal = True Then
                                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Data de Licença da Polícia Federal Inválida - Verifique Cadastro do Cliente.", ErrorIconAlignment.MiddleLeft)
                                        rs_Pf.Close() : rs_Pf = Nothing
                                        rs_Itens.Close() : rs_Itens = Nothing
                                        Loading_Fim(False)
                                        Exit Sub
                                    End If
                                End If
                            Else
                                If Variaveis.X_Valida_Licenca_Policia_Federal = True Then
                                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Data de Licença da Polícia Federal não Localizada - Verifique Cadastro do Cliente.", ErrorIconAlignment.MiddleLeft)
                                    rs_Pf.Close() : rs_Pf = Nothing
                                    rs_Itens.Close() : rs_Itens = Nothing
                                    Loading_Fim(False)
                                    Exit Sub
                                End If
                            End If

                            ' Product authorization for the police licence is checked after the
                            ' dates, and rs_Pf is closed on both outcomes.
                            If Not Verifica_Produto_Autorizados_PF(ed_Cliente.Text, txt_Produto.Text) Then
                                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Produto não Autorizado Polícia Federal - Verifique Cadastro do Cliente.", ErrorIconAlignment.MiddleLeft)
                                rs_Pf.Close() : rs_Pf = Nothing
                                rs_Itens.Close() : rs_Itens = Nothing
                                Loading_Fim(False)
                                Exit Sub
                            Else
                                rs_Pf.Close() : rs_Pf = Nothing
                            End If

                            st_Status.Text = "Aguarde... Pesquisando Informações Sub-Grupo - Produto Controlado." : Application.DoEvents()
                            ' Reads the product's subgroup code; Val of an empty result gives 0,
                            ' so the subgroup query then returns whatever row, if any, has code 0.
                            Dim X_Codigo_SubGrupo As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_SUBGRUPO", "TBL_MATERIAIS", "CD_MATERIAL = " & rs_Itens.Fields("CD_MATERIAL").Value, "", "")

                            Dim rs_Subgrupo As Recordset = New Recordset
                            With rs_Subgrupo
                                .ActiveConnection = CnBanco
                                .CursorLocation = CursorLocationEnum.adUseClient
                            End With
                            Sql = "SELECT DS_GRUPO_EMBARQUE, NR_CLASSE_RISCO, NR_ONU FROM DBO.TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = " & Val(X_Codigo_SubGrupo)
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs_Subgrupo, Sql)
                             Sql = String.Empty
                            ' Shipping group, risk class and UN number are appended only when
                            ' present, in that order.
                            If rs_Subgrupo.RecordCount > 0 Then
                                If IsDBNull(rs_Subgrupo.Fields("DS_GRUPO_EMBARQUE").Value) = False Then
                                    txt_OBS.Text = txt_OBS.Text & "Grupo Embarque. " & rs_Subgrupo.Fields("DS_GRUPO_EMBARQUE").Value & " "
                                End If
                                If IsDBNull(rs_Subgrupo.Fields("NR_CLASSE_RISCO").Value) = False Then
                                    txt_OBS.Text = txt_OBS.Text & "Classe Risco: " & rs_Subgrupo.Fields("NR_CLASSE_RISCO").Value & " "
                                End If

                                If IsDBNull(rs_Subgrupo.Fields("NR_ONU").Value) = False Then
                                    txt_OBS.Text = txt_OBS.Text & "ONU: " & rs_Subgrupo.Fields("NR_ONU").Value & " "
                                End If
                            End If

                            rs_Subgrupo.Close() : rs_Subgrupo = Nothing

                            ' The limit check uses the quantity currently in txt_NrQuantidade and
                            ' the invoice emission date, both as text. The trailing 1 is passed
                            ' through unchanged.
                            Dim Cliente As String = frm_Notas_Faturamento.txt_Cliente.Text
                            Dim Produto As String = txt_Produto.Text
                            Dim qtd As String = txt_NrQuantidade.Text
                            Dim dt As String = frm_Notas_Faturamento.txt_DtEmissao.Text

                            ' On a failed monthly limit the recordset is closed and the handler
                            ' returns. Limite_Venda_Mes is left to show any message.
                            If Not Limite_Venda_Mes(Cliente, Produto, qtd, dt, 1) Then
                                rs_Itens.Close() : rs_Itens = Nothing
                                Loading_Fim(False)
                                Exit Sub
                            End If

                        End If

                        ' For agrochemicals, the invoice description is appended first, then UN
                        ' number, risk number, active ingredient and registry number, each only
                        ' when not null and only if a row exists in TBL_MATERIAIS_AGROTOXICOS.
                        If CType(.Fields("X_AGROTOXICO").Value, Boolean) = True Then

                            Dim rs_Agrotoxico As Recordset = New Recordset
                            With rs_Agrotoxico
                                .ActiveConnection = CnBanco
                                .CursorLocation = CursorLocationEnum.adUseClient
                            End With
                            Sql = "SELECT NR_REGISTRO_MIN_AGRICULTURA, NR_NUMERO_ONU, DS_SUBCLASSIFICACAO, DS_PRINCIPIO_ATIVO, NR_NUMERO_RISCO FROM DBO.TBL_MATERIAIS_AGROTOXICOS WHERE CD_MATERIAL = " & rs_Itens.Fields("CD_MATERIAL").Value

                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs_Agrotoxico, Sql)
                             Sql = String.Empty

                            If rs_Agrotoxico.RecordCount > 0 Then

                                If IsDBNull(rs_Itens.Fields("DS_MATERIAL_NF").Value) = False Then
                                    txt_OBS.Text = txt_OBS.Text & rs_Itens.Fields("DS_MATERIAL_NF").Value & " "
                                End If

                                If IsDBNull(rs_Agrotoxico.Fields("NR_NUMERO_ONU").Value) = False Then
                                    txt_OBS.Text = txt_OBS.Text & "ONU: " & rs_Agrotoxico.Fields("NR_NUMERO_ONU").Value & " "
                                End If

                                If IsDBNull(rs_Agrotoxico.Fields("NR_NUMERO_RISCO").Value) = False Then
                                    txt_OBS.Text = txt_OBS.Text & "Classe Risco: " & rs_Agrotoxico.Fields("NR_NUMERO_RISCO").Value & " "
                                End If

                                If IsDBNull(rs_Agrotoxico.Fields("DS_PRINCIPIO_ATIVO").Value) = False Then
                                    txt_OBS.Text = txt_OBS.Text & "Principio Ativo: " & rs_Agrotoxico.Fields("DS_PRINCIPIO_ATIVO").Value & " "
                                End If

                                If IsDBNull(rs_Agrotoxico.Fields("NR_REGISTRO_MIN_AGRICULTURA").Value) = False Then
                                    txt_OBS.Text = txt_OBS.Text & "Nr. RMA: " & rs_Agrotoxico.Fields("NR_REGISTRO_MIN_AGRICULTURA").Value & " "
                                End If

                            End If

                            rs_Agrotoxico.Close() : rs_Agrotoxico = Nothing

                        End If

                        ' The query wraps X_EXIBIR_OBSERVACAO_RENASEM in ISNULL, so this
                        ' comparison never sees DBNull. Unlike the other fragments, the Renasem
                        ' text is appended without a trailing space.
                        If Trim(Ds_Renasem) <> "" Then
                            If .Fields("X_EXIBIR_OBSERVACAO_RENASEM").Value = True Then
                                txt_OBS.Text &= "Registro Renasem: " & Ds_Renasem
                            End If
                        End If

                        ' Both rates are stored on the form before the tax routines below run, so
                        ' any of them reading these fields sees this product's values.
                        PercentualImpostoSeletivo = .Fields("NR_PERCENTUAL_IMPOSTO_SELETIVO").Value
                        PercentualCompraGovernamental = .Fields("NR_PERCENTUAL_COMPRA_GOVERNAMENTAL").Value

                        ' Taxes, sales order, ICMS reduction type and FCI number are loaded in
                        ' this order after the product fields are filled, since they work from the
                        ' code now in txt_Produto.
                        Call Get_Impostos(False)
                        Call Get_Venda_Ordem()
                        Call Get_Reducao_ICMS_Tipo()
                        Call Get_NroFCI()

                        ' Recomputed per product; the flag is replaced each time a new code is
                        ' validated.
                        X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)

                        ' The price table may overwrite the unit price loaded earlier, and the
                        ' seller commission is then derived from the seller code and the current
                        ' commission box.
                        AtualizarValorUnitarioConformeTabelaPreco()
                        txt_PrComissao.Text = Get_Comissao_Vendedor_Produto_Servico(txt_Vendedor.Text, txt_PrComissao.Text, False)

                        ' The identification code goes at the end of the observation, joined with
                        ' " - " after trimming. For example, "Lote A " becomes "Lote A - X1"; with
                        ' an empty observation, it becomes just the code.
                        If Not IsDBNull(.Fields("CD_IDENTIFICACAO").Value) Then
                            If X_Cod_Identificacao_OBS = True Then
                                If Trim(txt_OBS.Text) <> "" Then
                                    txt_OBS.Text = Trim(txt_OBS.Text) & " - " & .Fields("CD_IDENTIFICACAO").Value
                                Else
                                    txt_OBS.Text = .Fields("CD_IDENTIFICACAO").Value
                                End If
                            End If
                        End If

                        ' Clears any leftover error icon now that every gate has passed.
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)

                        ' The total is computed before formatting here. At the end of the handler
                        ' the two calls run in the opposite order.
                        Call CalculaValorTotalItemValorMetragem()
                        Call Formata_Campos()

                        ' Stock is shown only from the first row of the first table, with five
                        ' decimal places and group separators from the current culture; when no
                        ' row comes back, the label keeps its previous text.
                        If X_Exibir_Dados_Estoque Then
                            Dim Ds_Estoque As New DataSet
                            Ds_Estoque = Get_Estoque_Produto(txt_Produto.Text, Variaveis.Codigo_Filial, "")
                            If Ds_Estoque.Tables.Count > 0 Then
                                If Ds_Estoque.Tables(0).Rows.Count > 0 Then
                                    lbl_Estoque.Text = "Estoque Disponível: " & Format(CDbl(Ds_Estoque.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString), "#,#####0.00000")
                                End If
                            End If
                        End If

                        ' These two calls receive the product textbox together with the invoice's
                        ' portfolio and payment form; their results are not examined here.
                        Call Get_Carteira_Autorizada_Material(txt_Produto, frm_Notas_Faturamento.txt_Carteira.Text)
                        Call Get_Forma_Pagamento_Autorizada_Material(txt_Produto, frm_Notas_Faturamento.txt_FrPagto.Text)

                        ' Any one of the four measurement flags opens the measurement dialog. Or
                        ' on the field values evaluates all four.
                        If .Fields("X_CALCULA_METRO_CUBICO").Value Or .Fields("X_CALCULA_METRO_QUADRADO").Value Or .Fields("X_CALCULA_METRO_LINEAR").Value Or .Fields("X_CALCULA_QUANTIDADE_PESO").Value Then

                            ' The calling form's name is placed in the shared Variaveis.frm_Nome
                            ' before the dialog opens, and the fields are formatted and the total
                            ' recalculated after it closes.
                            Variaveis.frm_Nome = Me.Name

                            Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Calcular_Metros_Cubicos)
                            Call Formata_Campos()
                            Call CalculaValorTotalItemValorMetragem()

                        End If

                        ' Receives this handler's sender and event arguments, so it can also
                        ' cancel the validation.
                        DefinirCodigoLoteValidacaoProduto(sender, e)

                        ' Non-numeric product or seller codes are passed as 0 to the
                        ' default-warehouse lookup.
                        Dim almoxarifadoPadrao As Integer = AlmoxarifadoRepositorio.OterAlmoxarifadoPadraoMaterial(If(IsNumeric(txt_Produto.Text), txt_Produto.Text, 0), If(IsNumeric(txt_Vendedor.Text), txt_Vendedor.Text, 0), Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)

                        txt_Almoxarifado.Text = ""
                        lbl_Almoxarifado.Text = ""

                        ' Priority order: the material's own default warehouse when greater than
                        ' 0, then the form's Cod_Almoxarifado_Padrao when numeric, otherwise both
                        ' boxes stay blank.
                        If almoxarifadoPadrao > 0 Then
                            txt_Almoxarifado.Text = almoxarifadoPadrao
                            lbl_Almoxarifado.Text = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)(String.Format("SELECT DS_ALMOXARIFADO FROM TBL_MATERIAIS_ALMOXARIFADO WHERE CD_ALMOXARIFADO = {0}", almoxarifadoPadrao))
                        ElseIf IsNumeric(Cod_Almoxarifado_Padrao) Then
                            txt_Almoxarifado.Text = Cod_Almoxarifado_Padrao
                            lbl_Almoxarifado.Text = Ds_Almoxarifado_Padrao
                        End If

                        If Not String.IsNullOrEmpty(txt_Almoxarifado.Text) Then
                            ' A warehouse the current user may not use is cleared, whichever of
                            ' the two sources filled it.
                            If Not (New UsuarioServico(Variaveis.Codigo_Usuario)).ValidarPermissaoAlmoxarifado(txt_Almoxarifado.Text) Then
                                lbl_Almoxarifado.Text = ""
                                txt_Almoxarifado.Text = ""
                            End If
                        End If

                        ' The armament panel shows only for ControleArmamento.Controlado, and
                        ' ammunition forces the delivered quantity to "0".
                        pnlArmamento.Visible = (.Fields("CD_CONTROLE_ARMAMENTO").Value = Mivorio.Empresarial.BD.Enumeradores.ControleArmamento.Controlado)

                        If .Fields("CD_CONTROLE_ARMAMENTO").Value = Mivorio.Empresarial.BD.Enumeradores.ControleArmamento.Municao Then
                            txt_NrQuantidade_Entregue.Text = "0"
                        End If

                        ' Retention rates change only when the product retains PIS/COFINS, and
                        ' each one applies only if the form's matching flag is set. For example,
                        ' with retemPis True, retemCofins False and a PIS rate of 0.65, PIS
                        ' becomes 0.65 and COFINS 0.
                        If rs_Itens.Fields("X_RETEM_PIS_COFINS").Value = True Then
                            Me.nr_Percentual_Retencao_Pis = If(Me.retemPis, CDec(rs_Itens.Fields("NR_PERCENTUAL_RET_PIS").Value), 0.0)
                            Me.nr_Percentual_Retencao_Cofins = If(Me.retemCofins, CDec(rs_Itens.Fields("NR_PERCENTUAL_RET_COFINS").Value), 0.0)
                        End If

                        ' Closes the product recordset and drops the reference, so the outer Catch
                        ' does not try to close it again.
                        .Close() : rs_Itens = Nothing

                    End With

                End If

            ' Also runs when ObterProduto returned Nothing, ending the indicator started at
            ' Loading_Inicia.
            Loading_Fim(False)

            ' The quantity discount is looked up only when the feature is on and the product is
            ' not on promotion; it writes into both discount boxes.
            If Variaveis.X_Utiliza_Desconto_Quantidade = True AndAlso X_Produto_Promocao = False Then Get_Desconto_Quantidade(txt_Produto.Text, txt_NrQuantidade.Text, txt_VlUnitario.Text, txt_VlDesconto, txt_PrDesconto, X_Desconto_Quantidade)

            ' The discount value is the item total times the percentage. For a total of 200 and
            ' 5%, the value is 10. A zero total resets both boxes to 0.
            If CDbl(txt_PrDesconto.Text) > 0 Then
                If CDbl(ed_VlTotal.Text) > 0 Then
                    txt_VlDesconto.Text = CDbl(ed_VlTotal.Text) * (CDbl(txt_PrDesconto.Text) / 100)
                Else
                    txt_VlDesconto.Text = 0
                    txt_PrDesconto.Text = 0

                End If
            Else : txt_VlDesconto.Text = 0
                txt_PrDesconto.Text = 0
            End If


            ' The discount value is recomputed from the total instead of taken from the box. The
            ' returned percentage, discount value and sale price then replace all three fields.
            Dim indice As Mivorio.Empresarial.Entities.Financeiro.RetornoValoresIndice = _
                _itemLancamentoServico.CalcularIndiceValor(
                    CDbl(txt_VlUnitario.Text),
                    CDbl(ed_VlTotal.Text) * (CDbl(txt_PrDesconto.Text) / 100), _
                    CDbl(txt_PrDesconto.Text), _
                    frm_Notas_Faturamento.txt_FrPagto.Text
                )
            txt_PrDesconto.Text = indice.PercentualDesconto
            txt_VlDesconto.Text = indice.ValorDesconto
            txt_VlUnitario.Text = indice.ValorVenda

            If Not IsNothing(rs_Itens) Then
                Call Get_Impostos(True)
            End If

            ' Formatting runs before the total here, the reverse of the order used after the
            ' product fields were filled.
            Call Formata_Campos()
            Call CalculaValorTotalItemValorMetragem()

            End If

        Catch ex As Exception
            ' State 1 is ADODB's open state, so only an open recordset is closed before the error
            ' is reported.
            If rs_Itens IsNot Nothing AndAlso rs_Itens.State = 1 Then rs_Itens.Close()
            ' Reports the message with this method's name, obtained by reflection, and the form
            ' name.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & (System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

End Class
