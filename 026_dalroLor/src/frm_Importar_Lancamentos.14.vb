' Loads one issued invoice into the import form and stages its items for import, driven by the
' code held in Codigo_Pesquisado. The header row from SEL_NOTAS_EMITIDAS fills the customer,
' carrier, wallet, payment, seller and freight controls, and the freight box's Validating handler
' is then run. If a header was found, the invoice's item rows are copied into
' TMP_IMPORTAR_LANCAMENTOS under the current user, and the rows are renumbered and the grid
' reloaded. Codigo_Pesquisado is cleared once the header query has opened, so each set code is
' used for one search.
Imports System.ComponentModel

Imports ADODB

Imports Mivorio.Funcoes

Partial Public Class frm_Importar_Lancamentos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Callers set Codigo_Pesquisado first; zero means no invoice was chosen, and the method
    ''' returns without touching the form.
    ''' </summary>
    Public Sub Get_Outras_Notas()

        Try

            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            st_Pesquisa.Text = "Aguarde... Buscando Outas Notas."

            ' Lets the status text repaint before the UI thread blocks on the database queries.
            System.Windows.Forms.Application.DoEvents()

            Dim rst_Registro As New ADODB.Recordset
            Dim strSql As String = ""

            ' A client-side cursor is used so RecordCount holds the real row count, which the
            ' header test below relies on.
            With rst_Registro
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The code is spliced into the SQL text; for example, code 1234 gives WHERE (CD_NOTA =
            ' 1234).
            strSql = "SELECT *  FROM DBO.SEL_NOTAS_EMITIDAS " &
                          "WHERE (CD_NOTA = " & CStr(Codigo_Pesquisado) & ")"

            rst_Registro.Open(strSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

            ' Cleared as soon as the query opens. If the open itself throws, control jumps to the
            ' Catch before either reset, and the code stays set.
            Codigo_Pesquisado = 0
            strSql = String.Empty

            ' Captured before the recordset is closed and released, because the item step further
            ' down needs the result after RecordCount can no longer be read.
            Dim x_Cabecalho As Boolean = rst_Registro.RecordCount > 0
            If rst_Registro.RecordCount > 0 Then

                ' These fields are assigned without a DBNull check, unlike the carrier, phone and
                ' seller fields.
                txt_Cliente.Text = rst_Registro.Fields("CD_ENTIDADE").Value

                lbl_Cliente.Text = rst_Registro.Fields("DS_ENTIDADE").Value

                ' Carrier fields are only written when present. An invoice without a carrier
                ' clears the boxes.
                If Not (IsDBNull(rst_Registro.Fields("CD_TRANSPORTADOR").Value)) Then
                    txt_Transportador.Text = rst_Registro.Fields("CD_TRANSPORTADOR").Value
                Else
                    txt_Transportador.Text = ""
                End If

                If Not (IsDBNull(rst_Registro.Fields("DS_TRANSPORTADOR").Value)) Then
                    lbl_Transportador.Text = rst_Registro.Fields("DS_TRANSPORTADOR").Value
                Else
                    lbl_Transportador.Text = ""
                End If

                ' Shown as city and state joined by a slash, for example a city and "SP" give
                ' "City/SP".
                lbl_Cidade.Text = rst_Registro.Fields("DS_CIDADE_ENTIDADE").Value & "/" & rst_Registro.Fields("DS_UF_ENTIDADE").Value

                lbl_CNPJ.Text = rst_Registro.Fields("NR_CPFCNPJ_ENTIDADE").Value

                ' IIf evaluates both branches, which works here because reading a null Value only
                ' returns DBNull and does not raise.
                lbl_Telefone.Text = IIf(IsDBNull(rst_Registro.Fields("NR_TELEFONE_ENTIDADE").Value), "", rst_Registro.Fields("NR_TELEFONE_ENTIDADE").Value)

                lbl_Codigo.Text = rst_Registro.Fields("CD_NOTA").Value

                lbl_DtEmissao.Text = rst_Registro.Fields("DT_EMISSAO").Value

                txt_Carteira.Text = rst_Registro.Fields("CD_CARTEIRA").Value

                lbl_Carteira.Text = rst_Registro.Fields("DS_CARTEIRA").Value

                txt_FrPagto.Text = rst_Registro.Fields("CD_FORMA_PAGAMENTO").Value

                lbl_FrPagto.Text = rst_Registro.Fields("DS_FORMA_PAGAMENTO").Value

                txt_Vendedor.Text = IIf(IsDBNull(rst_Registro.Fields("CD_VENDEDOR").Value), "", rst_Registro.Fields("CD_VENDEDOR").Value)

                lbl_Vendedor.Text = IIf(IsDBNull(rst_Registro.Fields("DS_VENDEDOR").Value), "", rst_Registro.Fields("DS_VENDEDOR").Value)

                If Not (IsDBNull(rst_Registro.Fields("CD_TRANSPORTADOR_REDESPACHO").Value)) Then
                    txt_Transportador_Redespacho.Text = rst_Registro.Fields("CD_TRANSPORTADOR_REDESPACHO").Value
                Else
                    txt_Transportador_Redespacho.Text = ""
                End If

                If Not (IsDBNull(rst_Registro.Fields("DS_TRANSPORTADOR_REDESPACHO").Value)) Then
                    lbl_Transportador_Redespacho.Text = rst_Registro.Fields("DS_TRANSPORTADOR_REDESPACHO").Value
                Else
                    lbl_Transportador_Redespacho.Text = ""
                End If

                txt_Frete.Text = rst_Registro.Fields("CD_FRETE").Value

                ' Cleared before the freight handler runs below.
                txt_DescCampo = ""

                frm_Principal.st_Status.Text = "Definindo Tipo de Frete."

                ' The Validating handler is called directly with a fresh CancelEventArgs, so the
                ' freight-type logic runs as though the user had left the box. Any Cancel it sets
                ' is not read here.
                Dim _e As New System.ComponentModel.CancelEventArgs()

                txt_Frete_Validating(Me, _e)

            End If

            rst_Registro.Close()

            rst_Registro = Nothing

            ' Items are staged only when a header was loaded and the invoice number shown is
            ' numeric, because that text is placed straight into the INSERT and count filters.
            If x_Cabecalho AndAlso IsNumeric(lbl_Codigo.Text) Then

                st_Pesquisa.Text = "Aguarde... Buscando Itens da Nota."

                System.Windows.Forms.Application.DoEvents()

                ' When the invoice has no item rows, nothing is inserted, and the grid is neither
                ' renumbered nor reloaded.
                If Busca_Count("TBL_NOTAS_EMITIDAS_ITENS", "CD_NOTA = " & lbl_Codigo.Text) > 0 Then

                    ' The columns are matched by position. The invoice number goes to
                    ' CD_LANCAMENTO, and CD_ITEM fills both CD_ITEM and CD_ITEM_CADASTRO. CD_NOTA
                    ' becomes CD_IMPORTACAO, and AL_PIS and AL_COFINS go to PR_PIS and PR_COFINS.
                    ' DS_INFO_ADICIONAL_NFE goes to DS_OBS, and every row is stamped with
                    ' Codigo_Usuario. Adding a column needs a matching entry at the same place in
                    ' both lists.
                    CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                           "(CD_LANCAMENTO, " &
                                           "         CD_ITEM, " &
                                           "CD_ITEM_CADASTRO, " &
                                           "   CD_VENDEDOR, " &
                                           "        CD_CME, " &
                                           "         DS_CME, " &
                                           "        CD_LOTE, " &
                                           "CD_ALMOXARIFADO, " &
                                           "     CD_MATERIAL, " &
                                           "      CD_USUARIO, " &
                                           "  NR_QUANTIDADE, " &
                                           "     VL_UNITARIO, " &
                                           "        VL_TOTAL, " &
                                           "     DS_MATERIAL, " &
                                           "     DS_UNIDADE, " &
                                           "  CD_IMPORTACAO, " &
                                           "         AL_ICMS, " &
                                           "          AL_IPI, " &
                                           "          PR_PIS, " &
                                           "       PR_COFINS, " &
                                           "       PR_REDUCAO, " &
                                           "           DS_OBS, " &
                                           "       X_PROMOCAO, " &
                                           "CD_NOME_PROMOCAO, " &
                                           "DT_INICIO_PROMOCAO, " &
                                           "  DT_FIM_PROMOCAO, " &
                                           "NR_ITEM_ORDEM_COMPRA, " &
                                           "DS_PEDIDO_COMPRA_NFE, " &
                                           "       AL_FCP, " &
                                           "          AL_FCP_ST) " &
                                      "SELECT " & lbl_Codigo.Text & ", " &
                                                  "CD_ITEM, " &
                                                  "CD_ITEM, " &
                                                  "CD_VENDEDOR, " &
                                                  "CD_CME, " &
                                                  "DS_CME, " &
                                                  "CD_LOTE, " &
                                                  "CD_ALMOXARIFADO, " &
                                                  "CD_MATERIAL, " &
                                                  CStr(Codigo_Usuario) & ", " &
                                                  "NR_QUANTIDADE, " &
                                                  "VL_UNITARIO, " &
                                                  "VL_TOTAL, " &
                                                  "DS_MATERIAL, " &
                                                  "DS_UNIDADE, " &
                                                  "CD_NOTA, " &
                                                  "AL_ICMS, " &
                                                  "AL_IPI, " &
                                                  "AL_PIS, " &
                                                  "AL_COFINS, " &
                                                  "PR_REDUCAO, " &
                                                  "DS_INFO_ADICIONAL_NFE, " &
                                                  "X_PROMOCAO, " &
                                                  "CD_NOME_PROMOCAO, " &
                                                  "DT_INICIO_PROMOCAO, " &
                                                  "DT_FIM_PROMOCAO, " &
                                                  "NR_ITEM_ORDEM_COMPRA, " &
                                                  "DS_PEDIDO_COMPRA_NFE, " &
                                                  "AL_FCP, " &
                                                  "AL_FCP_ST " &
                                             "FROM DBO.SEL_NOTAS_EMITIDAS_ITENS " &
                                            "WHERE CD_NOTA = " & lbl_Codigo.Text)

                    ' Renumbering runs before the grid load, so the grid shows the adjusted item
                    ' numbers.
                    Ajusta_NrItens()

                    Carrega_Grid()

                End If

            End If

            ' Reset again so the code is clear on every path that reaches here, including the one
            ' where no header was found.
            Codigo_Pesquisado = 0

            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception
            ' The error message is tagged with this method's name and the form's name before being
            ' passed to the shared error handler. The status text keeps its last "Aguarde..."
            ' message in that case.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " &
                        System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
