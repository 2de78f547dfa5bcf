' Checks the product typed into the exchange-item form and fills its product, unit, price, tax and
' stock fields. A numeric entry is looked up in the materials view by code, barcode or
' identification for the current branch, with a second lookup through linked identification codes
' when enabled. The found row is checked against the client before labels and tax fields are set,
' and then Get_Impostos and Get_Reducao_ICMS run. A non-numeric entry opens the material search
' form instead, and both paths end by showing stock from Get_Estoque_Produto.
Imports Microsoft.VisualBasic
Imports System.Math
Imports CrystalDecisions
Imports System.Net.Mail
Imports dalroLor.Funcoes
Partial Public Class frm_Pedidos_Troca_Item
    Inherits System.Windows.Forms.Form

    ' Variaveis

    Private Function ValidarProduto()
        ' The cursor is client-side, so RecordCount is valid right after opening and can be tested
        ' for zero below.
        Dim rs As New ADODB.Recordset()
        Try
            If IsNumeric(txt_Produto.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                ' DoEvents lets the status text repaint before the query blocks the form.
                Application.DoEvents()

                Dim sSQL As String

                With rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' The typed text is compared unquoted with CD_MATERIAL and quoted with barcode
                    ' and identification. CD_FILIAL_MATERIAL is either null, meaning every branch,
                    ' or a semicolon-separated list, and the four patterns match the branch as the
                    ' whole value or as the last, first or middle entry: branch 3 matches "1;3"
                    ' through LIKE '%;3'. Services, item type 07 and inactive materials are
                    ' excluded.
                    sSQL = "SELECT CD_MATERIAL, DS_MATERIAL, DS_MATERIAL_NF, NR_ALTURA_MINIMA, NR_LARGURA_MINIMA, NR_METRO_QUADRADO_MINIMO, " +
                           "CD_IDENTIFICACAO, X_AGROTOXICO, DS_ABREVIATURA, VL_MINIMO_VENDA, VL_VENDA_DOIS, VL_CUSTO_GERENCIAL, AL_IPI, " +
                           "VL_VENDA, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_PERCENTUAL_RED_ICMS, NR_PERCENTUAL_COMISSAO, NR_CERTIFICADO, " +
                           "DS_UF_CERTIFICADO, X_CONTROLADO, X_LEMBRETE_VENDA_OBS, DS_OBS, DS_OBSNF, X_CALCULA_METRO_QUADRADO, X_CALCULA_METRO_CUBICO " +
                           "FROM DBO.SEL_MATERIAIS " +
                           "WHERE X_SERVICO = 0 AND (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "') " +
                                "AND (CD_TIPO_ITEM <> '07') AND (X_ATIVO = 1) " +
                                "AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR " +
                                "CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR " +
                                "CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, sSQL)

                    sSQL = ""

                    ' The retry runs only when the linked-identification option is on and the
                    ' first query found nothing. It adds the extra conditions from
                    ' Get_Materiais_Codigo_Identificacao inside the same OR group.
                    If X_Pesquisa_Cod_Identificacao_Vinculado = True Then
                        If .RecordCount = 0 Then

                            ' The recordset must be closed before Abrir_RecordSet reopens it with
                            ' the second query.
                            If .State = 1 Then
                                .Close()
                            End If

                            sSQL = "SELECT CD_MATERIAL, DS_MATERIAL, DS_MATERIAL_NF, NR_ALTURA_MINIMA, NR_LARGURA_MINIMA, NR_METRO_QUADRADO_MINIMO, " +
                               "CD_IDENTIFICACAO, X_AGROTOXICO, DS_ABREVIATURA, VL_MINIMO_VENDA, VL_VENDA_DOIS, VL_CUSTO_GERENCIAL, AL_IPI, " +
                               "VL_VENDA, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_PERCENTUAL_RED_ICMS, NR_PERCENTUAL_COMISSAO, NR_CERTIFICADO, " +
                               "DS_UF_CERTIFICADO, X_CONTROLADO, X_LEMBRETE_VENDA_OBS, DS_OBS, DS_OBSNF, X_CALCULA_METRO_QUADRADO, X_CALCULA_METRO_CUBICO " +
                               "FROM DBO.SEL_MATERIAIS " +
                               "WHERE X_SERVICO = 0 AND (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "'" & Funcoes.Get_Materiais_Codigo_Identificacao(txt_Produto.Text, False, False) & ") " +
                                    "AND (CD_TIPO_ITEM <> '07') AND (X_ATIVO = 1) " +
                                    "AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR " +
                                    "CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR " +
                                    "CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"

                            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, sSQL)

                            sSQL = ""
                        End If
                    End If

                    ' This checks whichever query ran last. An empty result shows the error beside
                    ' the code box and rejects the product.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        .Close()
                        Return False
                    End If

                    ' The reminder note is shown before the client check, so it also appears for
                    ' products that are then rejected.
                    If .Fields("X_LEMBRETE_VENDA_OBS").Value = True Then
                        If IsDBNull(.Fields("DS_OBS").Value) = False Then
                            MsgBox(.Fields("DS_OBS").Value, MsgBoxStyle.Information, My.Application.Info.Title)
                        End If
                    End If

                    ' If the product is not allowed for the client in ed_Cliente, the code and
                    ' label are cleared and the entry fails.
                    If Funcoes.Get_Entidade_Especifica(.Fields("CD_MATERIAL").Value, ed_Cliente.Text) = False Then
                        txt_Produto.Text = ""
                        lbl_Produto.Text = ""
                        rs.Close()
                        rs = Nothing
                        Return False
                    End If

                    If X_Nome_Venda_Produto = True Then
                        lbl_Produto.Text = .Fields("DS_MATERIAL_NF").Value
                    Else
                        lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                    End If
                    lbl_Produto.Text = lbl_Produto.Text + "  Vl. Venda Dois: " + Format(CDbl(.Fields("VL_VENDA_DOIS").Value), "#,#######0.0000000")
                    lbl_Produto.Text = lbl_Produto.Text + "  Vl. Custo Gerencial: " + Format(CDbl(.Fields("VL_CUSTO_GERENCIAL").Value), "#,######0.00000")
                    lbl_Unidade.Text = .Fields("DS_ABREVIATURA").Value
                    ed_VlUnitario.Text = .Fields("VL_VENDA").Value

                    ' The box is overwritten with CD_MATERIAL, so a barcode or identification
                    ' entry becomes the material code. The stock lookup below relies on that code.
                    txt_Produto.Text = .Fields("CD_MATERIAL").Value
                    ' The IPI rate and ICMS reduction are loaded before Get_Impostos and
                    ' Get_Reducao_ICMS run, so both work with this product's values.
                    txt_AliquotaIPI.Text = .Fields("AL_IPI").Value
                    txt_PrReducao.Text = .Fields("NR_PERCENTUAL_RED_ICMS").Value
                    Get_Impostos(False)

                    Call Get_Reducao_ICMS()

                    ' An empty message clears any earlier error on the code box.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    Call Formata_Campos()

                    ' The label starts with the minimum sale price, and the stock figures are
                    ' appended after it.
                    lbl_Estoque.Text = "Vl. Mínimo Venda: " + Format(CDbl(.Fields("VL_MINIMO_VENDA").Value), "#,######0.00000")

                    Dim ds As New DataSet()
                    ds = Get_Estoque_Produto(txt_Produto.Text, Codigo_Filial, "")

                    If ds.Tables.Count > 0 Then
                        If ds.Tables(0).Rows.Count > 0 Then
                            ' Only the first stock row is used. Permitted stock is available stock
                            ' minus pending orders, so 50 and 12 give 38.
                            lbl_Estoque.Text = lbl_Estoque.Text + "   Estoque Disponível: " + ds.Tables(0).Rows(0)("NR_ESTOQUE").ToString() + "   Pedidos Pendentes: " + ds.Tables(0).Rows(0)("NR_QUANTIDADE_PEDIDOS").ToString() +
                                     "  Estoque Permitido: " + Format(CDbl(ds.Tables(0).Rows(0)("NR_ESTOQUE").ToString()) - CDbl(ds.Tables(0).Rows(0)("NR_QUANTIDADE_PEDIDOS").ToString()), "#,#######0.0000000")
                        End If
                    End If

                    .Close()
                End With
                rs = Nothing
                Return True
            End If
            ' This branch handles a non-numeric but non-empty entry, which is treated as a search
            ' term.
            If txt_Produto.Text <> "" Then

                Variaveis.frm_Nome = Me.Name
                Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

                ' If the box is still not numeric after the search form closes, the entry is
                ' rejected.
                If IsNumeric(txt_Produto.Text) = False Then
                    txt_Produto.Text = ""
                    lbl_Produto.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    Return False
                End If

                ' This path recalculates taxes and stock only. The description, unit and price are
                ' not reloaded from the materials view.
                Get_Impostos(False)

                Call Get_Reducao_ICMS()

                Dim ds As New DataSet()
                ds = Get_Estoque_Produto(txt_Produto.Text, Codigo_Filial, "")

                If ds.Tables.Count > 0 Then
                    If ds.Tables(0).Rows.Count > 0 Then
                        ' Here the stock text replaces the whole label, so no minimum sale price
                        ' is shown.
                        lbl_Estoque.Text = "   Estoque Disponível: " + ds.Tables(0).Rows(0)("NR_ESTOQUE").ToString() + "   Pedidos Pendentes: " + ds.Tables(0).Rows(0)("NR_QUANTIDADE_PEDIDOS").ToString() +
                                     "  Estoque Permitido: " + Format(CDbl(ds.Tables(0).Rows(0)("NR_ESTOQUE").ToString()) - CDbl(ds.Tables(0).Rows(0)("NR_QUANTIDADE_PEDIDOS").ToString()), "#,#######0.0000000")
                    End If
                End If

            Else
                ' An empty box clears the description and flags the code as required.
                lbl_Produto.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Return False
            End If

            Return True

        Catch ex As Exception
            ' Any error is passed to Trata_Erros with the method name. The function then ends
            ' without a Return, so it returns Nothing.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function


End Class
