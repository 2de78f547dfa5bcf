' Loads one order, whose code the caller puts in the shared Variaveis.Codigo_Pesquisado, into this
' import form. The order header from SEL_PEDIDOS fills the screen fields. The order's item rows
' and service rows are then copied into the TMP_IMPORTAR_LANCAMENTOS staging table, tagged with
' the current user. After each copy, Ajusta_NrItens and Carrega_Grid run. The calling form's name
' in frm_Importar, together with cmb_Tipo, decides what follows: enabling partial import and
' asking about partial quantities, or repricing staged items at average cost. Codigo_Pesquisado is
' consumed, so it is reset to zero once the query has run.
Imports System.ComponentModel
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports Microsoft.Office.Interop
Imports System.Data.SqlClient
Imports MRG2.Controle
Imports MRG2
Imports Mivorio.Empresarial.TalsaRo
Imports System.Runtime.InteropServices
Imports Newtonsoft.Json
Imports System.Web
Imports System.Net.Http
Imports Microsoft.Win32

Partial Public Class frm_Importar_Lancamentos
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Codigo_Pesquisado is the only input. Screen controls and form fields such as Nr_Ordem_Compra
    ''' and txt_OBS are added to rather than cleared, so loading a second order builds on what the
    ''' first one left.
    ''' </summary>
    Public Sub Get_Pedidos()
        ' Declared outside the Try so the Catch block can close it if the failure happens while it
        ' is open.
        Dim rst01 As ADODB.Recordset = Nothing
        Try
            ' Zero means no order was chosen, and the screen and staging table stay untouched.
            If Variaveis.Codigo_Pesquisado = 0 Then Exit Sub

            st_Pesquisa.Text = "Aguarde... Buscando Pedido."
            ' Lets the status label repaint before the blocking database work that follows.
            Application.DoEvents()

            rst01 = New ADODB.Recordset
            Dim Motivo As String = ""
            Dim Pedido_Encontrado As Boolean = False

            With rst01
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes RecordCount hold the real row count, which the
                ' found/not-found test relies on.
                .CursorLocation = CursorLocationEnum.adUseClient
                Motivo = "SELECT * FROM DBO.SEL_PEDIDOS WHERE (CD_PEDIDO = " & Variaveis.Codigo_Pesquisado & ")"
                .Open(Motivo, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' Cleared right after the query opens, so a repeated call with no new selection
                ' exits at the guard above.
                Variaveis.Codigo_Pesquisado = 0
                Motivo = String.Empty
                ' When no row matches, the screen keeps its previous contents, and the steps below
                ' are skipped.
                If .RecordCount > 0 Then
                    Pedido_Encontrado = True
                    txt_Cliente.Text = .Fields("CD_CLIENTE").Value
                    lbl_Cliente.Text = .Fields("DS_CLIENTE").Value
                    ' Optional fields are copied only when not null, so a null leaves whatever an
                    ' earlier load put in that control.
                    If Not IsDBNull(.Fields("CD_MOEDA").Value) Then
                        txt_Moeda.Text = .Fields("CD_MOEDA").Value
                    End If
                    If Not IsDBNull(.Fields("DS_MOEDA").Value) Then
                        lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                    End If
                    If Not IsDBNull(.Fields("CD_TRANSPORTADOR").Value) Then
                        txt_Transportador.Text = .Fields("CD_TRANSPORTADOR").Value
                    End If
                    If Not IsDBNull(.Fields("DS_TRANSPORTADOR").Value) Then
                        lbl_Transportador.Text = .Fields("DS_TRANSPORTADOR").Value
                    End If

                    ' City and state are joined with a slash; for example, city X and state Y
                    ' display as "X/Y".
                    lbl_Cidade.Text = .Fields("DS_CIDADE_ENTIDADE").Value & "/" & .Fields("DS_UF_ENTIDADE").Value
                    lbl_CNPJ.Text = .Fields("NR_CPFCNPJ_ENTIDADE").Value
                    lbl_Telefone.Text = IIf(IsDBNull(.Fields("NR_TELEFONE_ENTIDADE").Value), "", .Fields("NR_TELEFONE_ENTIDADE").Value)

                    lbl_Codigo.Text = .Fields("CD_PEDIDO").Value
                    lbl_DtEmissao.Text = .Fields("DT_EMISSAO").Value

                    txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                    lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                    txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                    lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                    txt_Vendedor.Text = .Fields("CD_VENDEDOR").Value
                    lbl_Vendedor.Text = .Fields("DS_VENDEDOR").Value

                    If Not IsDBNull(.Fields("CD_TRANSPORTADOR_REDESPACHO").Value) Then
                        txt_Transportador_Redespacho.Text = .Fields("CD_TRANSPORTADOR_REDESPACHO").Value
                    End If
                    If Not IsDBNull(.Fields("DS_TRANSPORTADOR_REDESPACHO").Value) Then
                        lbl_Transportador_Redespacho.Text = .Fields("DS_TRANSPORTADOR_REDESPACHO").Value
                    End If
                    txt_Frete.Text = .Fields("CD_FRETE").Value

                    ' Kept in a form field instead of on screen, for use by other members of this
                    ' form.
                    _codigoItemEnderecoEntrega = .Fields("NR_ITEM_ENDERECO_ENTREGA_NF").Value

                    ' The work code is copied only when numeric; null or non-numeric values leave
                    ' txt_Obra as it was.
                    If IsNumeric(.Fields("CD_OBRA").Value) Then txt_Obra.Text = .Fields("CD_OBRA").Value
                    If Not IsDBNull(.Fields("DS_OBRA").Value) Then
                        lbl_Obra.Text = .Fields("DS_OBRA").Value
                    End If

                    ' Purchase-order numbers build up across loaded orders. An existing "A1" plus
                    ' this order's "B2" gives "A1 - B2".
                    If Not IsDBNull(.Fields("NR_ORDEM_COMPRA").Value) Then
                        If Trim(Nr_Ordem_Compra) = "" Then
                            Nr_Ordem_Compra = .Fields("NR_ORDEM_COMPRA").Value
                        Else
                            Nr_Ordem_Compra = Nr_Ordem_Compra & " - " & .Fields("NR_ORDEM_COMPRA").Value
                        End If
                    End If


                    ' The order's note is appended after a space when the box already has text.
                    ' The Carteira, Forma de Pagamento and Vendedor suffixes read the labels
                    ' filled above, so those assignments must come first. Without a note, the
                    ' suffixes are still appended, even to an empty box.
                    If Not IsDBNull(.Fields("DS_OBS").Value) Then
                        If Trim(txt_OBS.Text) = "" Then
                            txt_OBS.Text = .Fields("DS_OBS").Value
                            If X_OBS_Carteira_NF = True Then
                                txt_OBS.Text = txt_OBS.Text & " " & "Carteira: " & lbl_Carteira.Text & " "
                            End If
                            If X_OBS_FrPagto_NF = True Then
                                txt_OBS.Text = txt_OBS.Text & " " & "Forma de Pagamento: " & lbl_FrPagto.Text & " "
                            End If
                            If X_OBS_Vendedor_NF = True Then
                                txt_OBS.Text = txt_OBS.Text & " " & "Vendedor: " & lbl_Vendedor.Text
                            End If
                        Else
                            txt_OBS.Text = txt_OBS.Text & " " & .Fields("DS_OBS").Value
                            If X_OBS_Carteira_NF = True Then
                                txt_OBS.Text = txt_OBS.Text & " " & "Carteira: " & lbl_Carteira.Text & " "
                            End If
                            If X_OBS_FrPagto_NF = True Then
                                txt_OBS.Text = txt_OBS.Text & " " & "Forma de Pagamento: " & lbl_FrPagto.Text & " "
                            End If
                            If X_OBS_Vendedor_NF = True Then
                                txt_OBS.Text = txt_OBS.Text & " " & "Vendedor: " & lbl_Vendedor.Text
                            End If
                        End If
                    Else
                        If X_OBS_Carteira_NF = True Then
                            txt_OBS.Text = txt_OBS.Text & " " & "Carteira: " & lbl_Carteira.Text & " "
                        End If
                        If X_OBS_FrPagto_NF = True Then
                            txt_OBS.Text = txt_OBS.Text & " " & "Forma de Pagamento: " & lbl_FrPagto.Text & " "
                        End If
                        If X_OBS_Vendedor_NF = True Then
                            txt_OBS.Text = txt_OBS.Text & " " & "Vendedor: " & lbl_Vendedor.Text
                        End If
                    End If

                    txt_OBS.Text = txt_OBS.Text

                    ' The document type is set only when its code is numeric.
                    If IsNumeric(.Fields("CD_TIPO_DOCUMENTO").Value) Then
                        txt_TipoDoc.Text = .Fields("CD_TIPO_DOCUMENTO").Value
                        lbl_TipoDoc.Text = .Fields("DS_TIPO_DOCUMENTO").Value
                    End If

                    ' Caps the accumulated purchase-order text at its first 100 characters; a
                    ' 130-character chain loses its last 30.
                    Nr_Ordem_Compra = Mid(Nr_Ordem_Compra, 1, 100)

                    Variaveis.txt_DescCampo = ""
                    frm_Principal.st_Status.Text = "Definindo Tipo de Frete."
                    ' Runs the freight field's validation directly, with a fresh CancelEventArgs,
                    ' so the freight type follows the CD_FRETE just loaded. txt_DescCampo is
                    ' cleared beforehand.
                    Call txt_Frete_Validating(Me, New System.ComponentModel.CancelEventArgs())
                End If
                ' Closed whether or not a row was found; rst01 is then released, so the Catch
                ' check finds nothing open.
                .Close()
            End With

            rst01 = Nothing

            ' Items and services load only when the searched order was found and a numeric order
            ' code is on screen.
            If Pedido_Encontrado AndAlso IsNumeric(lbl_Codigo.Text) Then

                '//Itens do Pedido
                st_Pesquisa.Text = "Aguarde... Buscando Itens do Pedido."
                Application.DoEvents()

                ' The insert is skipped when Busca_Count reports no item rows for this order.
                If Busca_Count("TBL_PEDIDOS_ITENS", "CD_PEDIDO = " & lbl_Codigo.Text) > 0 Then
                    Dim cmdItens As New ADODB.Command
                    With cmdItens
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CommandType = CommandTypeEnum.adCmdText
                        ' Copies every item row, with the order code as CD_LANCAMENTO and as
                        ' CD_IMPORTACAO, and the current user in CD_USUARIO. All four quantity
                        ' columns take VL_M2_CALCULADO when it is positive, else NR_QUANTIDADE;
                        ' for example, 12.5 and 3 put 12.5 in each. X_Nome_Venda_Produto picks
                        ' DS_MATERIAL_NF or DS_MATERIAL as the description.
                        .CommandText = "INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO,          CD_ITEM, CD_ITEM_CADASTRO, CD_VENDEDOR,                CD_SERIE_NF, CD_TIPO_PEDIDO, CD_TIPO_DOCUMENTO_TIPO_PEDIDO, CD_TIPO_DOCUMENTO, CD_VENDEDOR_INDICADOR, CD_TABELA_PRECO, PR_COMISSAO, CD_ENTIDADE_VENDA_ORDEM, CD_CME, DS_CME, CD_LOTE, CD_ALMOXARIFADO, CD_MATERIAL,     CD_USUARIO,         NR_QUANTIDADE,                                                             NR_QUANTIDADE_FATURADA,                                                    NR_QUANTIDADE_SALDO,                                                       NR_QUANTIDADE_FATURAR,                                                     VL_UNITARIO, VL_TOTAL,     DS_MATERIAL,                                                           DS_UNIDADE, CD_IMPORTACAO, AL_ICMS, PR_PIS, PR_COFINS, AL_ICMS_ANTIGA, Al_ICMS_SUBST, AL_MARGEM_SUBST, AL_IPI, VL_ICMS, VL_IPI, PR_REDUCAO, PR_REDUCAO_ST, DS_OBS,DS_OBSNF, CD_TIPO_EMBALAGEM, PR_DESCONTO, VL_DESCONTO, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, CD_ORIGEM, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, NR_FCI, DT_ENTREGA, NR_ITEM_ORDEM_COMPRA, DS_PEDIDO_COMPRA_NFE, VL_BASE_ICMS_SUBST, VL_ICMS_SUBST, CD_OBRA, VL_FCP_ICMS, AL_FCP, AL_FCP_ST, NR_QUANTIDADE_METRAGEM, NR_LARGURA, NR_ESPESSURA, NR_INDICE_PESO, NR_ALTURA, NR_COMPRIMENTO, NR_CORTE, NR_DENSIDADE, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO)" & _
                                  "SELECT                                " & lbl_Codigo.Text & ", CD_ITEM, CD_ITEM,        ?, CD_SERIE_NF, CD_TIPO_PEDIDO, CD_TIPO_DOCUMENTO_TIPO_PEDIDO, CD_TIPO_DOCUMENTO, CD_VENDEDOR_INDICADOR, CD_TABELA_PRECO, PR_COMISSAO, CD_ENTIDADE_VENDA_ORDEM, CD_CME, DS_CME, CD_LOTE, CD_ALMOXARIFADO, CD_MATERIAL, " & Variaveis.Codigo_Usuario & ", CASE WHEN VL_M2_CALCULADO > 0 THEN VL_M2_CALCULADO ELSE NR_QUANTIDADE END, CASE WHEN VL_M2_CALCULADO > 0 THEN VL_M2_CALCULADO ELSE NR_QUANTIDADE END, CASE WHEN VL_M2_CALCULADO > 0 THEN VL_M2_CALCULADO ELSE NR_QUANTIDADE END, CASE WHEN VL_M2_CALCULADO > 0 THEN VL_M2_CALCULADO ELSE NR_QUANTIDADE END, VL_UNITARIO, VL_TOTAL, " & IIf(X_Nome_Venda_Produto, "DS_MATERIAL_NF", "DS_MATERIAL") & ", DS_UNIDADE, CD_PEDIDO,     AL_ICMS, AL_PIS, AL_COFINS, AL_ICMS_ANTIGA, Al_ICMS_SUBST, AL_MARGEM_SUBST, AL_IPI, VL_ICMS, VL_IPI, PR_REDUCAO, PR_REDUCAO_ST, DS_OBS,DS_OBSNF, CD_TIPO_EMBALAGEM, PR_DESCONTO, VL_DESCONTO, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, CD_ORIGEM, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, NR_FCI, DT_ENTREGA, NR_ITEM_ORDEM_COMPRA, DS_PEDIDO_COMPRA, VL_BASE_ICMS_SUBST, VL_ICMS_SUBST    , CD_OBRA, VL_FCP_ICMS, AL_FCP, AL_FCP_ST, NR_QUANTIDADE_METRAGEM, NR_LARGURA, NR_ESPESSURA, NR_INDICE_PESO, NR_ALTURA, NR_COMPRIMENTO, NR_CORTE, NR_DENSIDADE, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO FROM DBO.SEL_PEDIDOS_ITENS WHERE CD_PEDIDO = " & lbl_Codigo.Text
                        ' Binds the single placeholder in the SELECT, so every copied item takes
                        ' the vendor on screen, not its own. Math.Max keeps the declared size at 1
                        ' or more when txt_Vendedor is empty.
                        .Parameters.Append(.CreateParameter("CD_VENDEDOR", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(Len(txt_Vendedor.Text), 1), txt_Vendedor.Text))
                        .Execute()
                    End With
                    cmdItens = Nothing

                    ' Runs after each insert batch and before the grid reload, so the grid shows
                    ' the adjusted rows.
                    Call Ajusta_NrItens()
                    Call Carrega_Grid()

                End If

                '//Serviços do pedido
                st_Pesquisa.Text = "Aguarde... Buscando Serviços do Pedido."
                Application.DoEvents()

                ' Services follow the same pattern as items but are counted and copied
                ' independently, so an order may contribute items, services, both or neither.
                If Busca_Count("TBL_PEDIDOS_SERVICOS", "CD_PEDIDO = " & lbl_Codigo.Text) > 0 Then
                    ' Service rows keep their own vendor, map CD_SERVICO and DS_SERVICO into the
                    ' material columns, and use NR_QUANTIDADE as both the quantity and the
                    ' quantity to bill. X_SERVICO is set to 1, which the later X_SERVICO = 0
                    ' filter excludes.
                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO,          CD_IMPORTACAO, CD_TIPO_PEDIDO, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_ITEM, CD_ITEM_CADASTRO, CD_CME, DS_CME, CD_MATERIAL,    CD_USUARIO,         NR_QUANTIDADE,NR_QUANTIDADE_FATURAR, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, AL_ISS, AL_IRRF, AL_INSS, AL_CSLL, VL_ISS, X_SERVICO, CD_OBRA, DS_INFO_ADICIONAL_NFE)" & _
                                  "SELECT                                " & lbl_Codigo.Text & ", CD_PEDIDO,     CD_TIPO_PEDIDO, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_ITEM, CD_ITEM,          CD_CME, DS_CME, CD_SERVICO, " & Variaveis.Codigo_Usuario & ", NR_QUANTIDADE,NR_QUANTIDADE,         VL_UNITARIO, VL_TOTAL, DS_SERVICO,  DS_UNIDADE, AL_ISS, AL_IRRF, AL_INSS, AL_CSLL, VL_ISS, 1,         CD_OBRA, DS_INFO_ADICIONAL_NFE FROM DBO.SEL_PEDIDOS_SERVICOS WHERE CD_PEDIDO = " & lbl_Codigo.Text)

                    Call Ajusta_NrItens()
                    Call Carrega_Grid()

                End If

                ' Runs whenever the order was found, even if neither insert ran.
                Call Verifica_Importa_Obs_Item(Me, 1)

                ' frm_Importar holds the calling form's name and picks the follow-up work.
                Select Case frm_Importar

                    Case "frm_Notas_Faturamento", "frm_Notas_Faturamento_NFSe", "frm_Busca_Pedidos_Pendentes", "frm_Busca_Orcamentos_Pendentes"

                        Select Case cmb_Tipo.Text

                            ' For orders, partial import becomes available, defaults to its first
                            ' option, and X_Atualiza_Quantidades_Parciais starts as False.
                            Case "PEDIDOS"

                                Dim Qtde_Parcial_Importada As Long = 0

                                cmb_Importar_Parcial.Enabled = True
                                lab_Importar_Parcial.Enabled = True
                                cmb_Importar_Parcial.SelectedIndex = 0

                                X_Atualiza_Quantidades_Parciais = False

                                If frm_Importar = "frm_Busca_Pedidos_Pendentes" Then

                                    st_Pesquisa.Text = "Aguarde... Limpando Tabelas Temporárias."
                                    Application.DoEvents()

                                    ' Counts this order's item and service billing rows with
                                    ' CD_STATUS_NF = 2; the service count goes into
                                    ' Qtde_Parcial_Importada.
                                    Dim Qtde_Itens_Parciais_Importados As Long = Busca_Count("SEL_PEDIDOS_ITENS_FATURAMENTO", "CD_STATUS_NF = 2 AND CD_PEDIDO = " & lbl_Codigo.Text)
                                    Qtde_Parcial_Importada = Busca_Count("SEL_PEDIDOS_SERVICOS_FATURAMENTO", "CD_STATUS_NF = 2 AND CD_PEDIDO = " & lbl_Codigo.Text)

                                    ' If either count is positive, the user is asked, with No as
                                    ' the default button. Only Yes switches the combo to its
                                    ' second option.
                                    If Qtde_Itens_Parciais_Importados > 0 Or Qtde_Parcial_Importada > 0 Then
                                        If MsgBox("Existem Quantidades Parciais Importadas! Deseja Atualizar as Quantidades?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                            cmb_Importar_Parcial.SelectedIndex = 1
                                        End If
                                    End If

                                    ' Stock is fetched and the grid reloaded only for
                                    ' frm_Busca_Pedidos_Pendentes, after any choice about partial
                                    ' quantities.
                                    Call Get_Estoque()
                                    Call Carrega_Grid()

                                End If

                            ' Other document types, such as budgets, cannot be imported partially.
                            Case Else

                                cmb_Importar_Parcial.Enabled = False
                                lab_Importar_Parcial.Enabled = False

                        End Select

                    Case Else

                        ' Outside the four listed forms, the partial-import controls are disabled,
                        ' except for frm_Outras_Notas, which keeps their current state.
                        If frm_Importar <> "frm_Outras_Notas" Then cmb_Importar_Parcial.Enabled = False
                        If frm_Importar <> "frm_Outras_Notas" Then lab_Importar_Parcial.Enabled = False
                        ' Repricing by average cost happens only when this setting is on and the
                        ' caller is frm_Outras_Notas.
                        If X_Custo_Medido_Outras_NF = True Then

                            Select Case frm_Importar

                                Case "frm_Outras_Notas"

                                    st_Pesquisa.Text = "Aguarde... Verificando Dados Importados."
                                    Application.DoEvents()

                                    Dim rst02 As New Recordset
                                    Dim CustoMedio As String

                                    With rst02

                                        .ActiveConnection = ConexaoBd.CnBanco
                                        .CursorLocation = CursorLocationEnum.adUseClient
                                        ' Covers every non-service staging row of the current
                                        ' user, including rows left from earlier loads, not only
                                        ' this order's.
                                        Motivo = "SELECT CD_ID, CD_MATERIAL FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (X_SERVICO = 0) AND (CD_USUARIO = " & Variaveis.Codigo_Usuario & ")"
                                        .Open(Motivo, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                                        ' Cleared again, matching the reset after the first query.
                                        Variaveis.Codigo_Pesquisado = 0
                                        Motivo = String.Empty

                                        If .RecordCount > 0 Then
                                            Do Until .EOF

                                                ' Busca_CustoMedio yields a string for the material
                                                ' and the current filial. Non-numeric results become
                                                ' 0, and a zero or negative cost leaves the staged
                                                ' price unchanged.
                                                CustoMedio = Funcoes.Busca_CustoMedio(.Fields("CD_MATERIAL").Value, Variaveis.Codigo_Filial)

                                                If Not IsNumeric(CustoMedio) Then
                                                    CustoMedio = 0
                                                End If

                                                If CustoMedio > 0 Then

                                                    st_Pesquisa.Text = "Aguarde... Atualizando Valor Unitário - Custo Médio."
                                                    Application.DoEvents()

                                                    ' Sets the unit price to the cost and computes the
                                                    ' total in SQL as quantity times cost; quantity 4 at
                                                    ' cost 12.5 gives 50. Replacing comma with dot keeps
                                                    ' the SQL decimal literal valid when the culture
                                                    ' writes 12,5.
                                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_IMPORTAR_LANCAMENTOS SET VL_UNITARIO = " & Replace(CDbl(CustoMedio), ",", ".") & ", VL_TOTAL = NR_QUANTIDADE * " & Replace(CDbl(CustoMedio), ",", ".") & " WHERE CD_ID = " & .Fields("CD_ID").Value)

                                                End If

                                                .MoveNext()

                                            Loop
                                        End If

                                        .Close()

                                    End With

                                    rst02 = Nothing

                            End Select

                        End If

                End Select

            End If

            ' Reached whether or not the order was found, ending with a ready status.
            Variaveis.Codigo_Pesquisado = 0
            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception
            ' On failure, an open recordset is closed before the error is reported with this
            ' method's name. The status text is not reset to "Pronto." on this path.
            If rst01 IsNot Nothing AndAlso rst01.State <> ObjectStateEnum.adStateClosed Then rst01.Close()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
