Imports ADODB

Partial Public Class frm_Auditoria_MFD
    Inherits System.Windows.Forms.Form

    ''' <summary>Item column pairs compared by X_Tem_Diferenca: ECF grid column, system grid column.</summary>
    Private Shared ReadOnly ColunasItensComparadas As String(,) = {
        {"CD_ITEM", "CD_ITEM_S"}, {"CD_MATERIAL", "CD_MATERIAL_S"}, {"NR_QUANTIDADE", "NR_QUANTIDADE_S"},
        {"VL_UNITARIO", "VL_UNITARIO_S"}, {"VL_TOTAL", "VL_TOTAL_S"}, {"CD_SITUACAO_TRIBUTARIA", "DS_SITTRIBUTARIA"},
        {"VL_BASE_ICMS", "VL_BASE_ICMS_S"}, {"AL_ICMS", "AL_ICMS_S"}, {"VL_DESCONTO_ITEM", "VL_DESCONTO_ITEM_S"},
        {"VL_ACRESCIMO_ITEM", "VL_ACRESCIMO_ITEM_S"}, {"X_CANCELADO", "X_CANCELADO_S"}}

    ''' <summary>Paints red each system-item cell whose value differs from the ECF item it is paired with.</summary>
    Private Sub Destaca_Coluna_Divergente(ByVal linhaEcf As Integer, ByVal linhaSistema As Integer)
        For i As Integer = 0 To ColunasItensComparadas.GetUpperBound(0)
            Dim valorEcf As Object = dgv_Pesquisa_Itens.Rows(linhaEcf).Cells(ColunasItensComparadas(i, 0)).Value
            Dim celulaSistema As DataGridViewCell = dgv_Sistema_Itens.Rows(linhaSistema).Cells(ColunasItensComparadas(i, 1))
            Dim iguais As Boolean = Convert.ToString(valorEcf) = Convert.ToString(celulaSistema.Value)
            celulaSistema.Style.BackColor = If(iguais, Color.White, Color.Red)
        Next
    End Sub

    ''' <summary>
    ''' An item sold on the ECF but cancelled in the system has just been re-billed (Faturar_Item):
    ''' its stock movement (origin 44, cupom fiscal) is calculated again for the item's line.
    ''' </summary>
    Private Sub Atualizar_Estoque_Item_Faturado(ByVal Cd_Pdv As String, ByVal Cd_Item As Object, ByVal Nr_Quantidade As String, ByVal Cd_Material As String)
        Dim tbPdv As Recordset = Nothing
        Try
            Call Atualizar_Menu_Status("Aguarde... Atualizando Estoque do Item " & Convert.ToString(Cd_Item) & " (Qtde " & Nr_Quantidade & ").")

            tbPdv = Executar_Consulta("SELECT P.CD_PDV, I.CD_ID, P.DT_LANCAMENTO, P.CD_FILIAL, P.CD_EMPRESA, I.CD_MATERIAL " &
                                      "FROM DBO.TBL_PDV P INNER JOIN DBO.TBL_PDV_ITENS I ON P.CD_PDV = I.CD_PDV " &
                                      "WHERE P.CD_PDV = ? AND I.CD_ITEM = ?", CLng(Cd_Pdv), CLng(Cd_Item))

            If Not tbPdv.EOF Then
                Dim material As Long = If(IsNumeric(Cd_Material), CLng(Cd_Material), CLng(tbPdv!CD_MATERIAL.Value))
                ' Same call as the cancellation path; all arguments are numbers or a yyMMdd date.
                CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & CLng(tbPdv!CD_EMPRESA.Value) & ", 44, " & CLng(tbPdv!CD_PDV.Value) & ", " &
                                CLng(tbPdv!CD_ID.Value) & ", '" & Format(tbPdv!DT_LANCAMENTO.Value, "yyMMdd") & "', " &
                                CLng(tbPdv!CD_FILIAL.Value) & ", " & material)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        Finally
            If tbPdv IsNot Nothing AndAlso tbPdv.State = ObjectStateEnum.adStateOpen Then tbPdv.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Brings the system cupom (TBL_PDV) in line with the ECF reading in TMP_PDV_AUDITORIA_CAT:
    ''' header values (date, total, discount, surcharge), then the items (Verificar_Itens). A cupom
    ''' cancelled on the ECF has its stock cancelled and all items flagged cancelled. A cupom still
    ''' open (CD_STATUS 1, as Inserir_Cupom_Sistema writes it) gets its financial entries and
    ''' seller commission and is marked sold (CD_STATUS 2), so running it twice posts them once.
    ''' </summary>
    Private Sub Corrigir_Cupom(ByVal Nr_Cupom As String, ByVal Cd_Pdv As String)
        Dim tbEcf As Recordset = Nothing
        Dim tbSistema As Recordset = Nothing
        Try
            If Not IsNumeric(Cd_Pdv) Then Exit Sub

            Call Atualizar_Menu_Status("Aguarde... Corrigindo Cupom " & Nr_Cupom & ".")

            tbEcf = Executar_Consulta("SELECT TOP 1 * FROM DBO.TMP_PDV_AUDITORIA_CAT WHERE NR_CUPOM = ? AND CD_USUARIO = ?", Nr_Cupom, CLng(Codigo_Usuario))
            If tbEcf.EOF Then Exit Sub

            tbSistema = Executar_Consulta("SELECT CD_STATUS, CD_FORMA_PAGAMENTO, CD_CLIENTE, CD_EMPRESA, CD_FILIAL, CD_VENDEDOR FROM DBO.TBL_PDV WHERE CD_PDV = ?", CLng(Cd_Pdv))
            If tbSistema.EOF Then Exit Sub

            Dim cancelado As Boolean = Trim(Convert.ToString(tbEcf!DS_STATUS.Value)) = "CANCELADO"
            Dim totalCupom As Double = Val(Replace(Convert.ToString(tbEcf!VL_TOTAL_CUPOM.Value), ",", "."))

            ' Header values as read from the ECF.
            Dim cabecalho As New Command
            cabecalho.ActiveConnection = CnBanco
            cabecalho.CommandType = CommandTypeEnum.adCmdText
            cabecalho.CommandText = "UPDATE DBO.TBL_PDV SET VL_TOTAL_CUPOM = ?, VL_DESCONTO = ?, VL_ACRESCIMO = ?, DT_CUPOM_FISCAL = ?, CD_USUARIOAT = ? WHERE CD_PDV = ?"
            cabecalho.Parameters.Append(cabecalho.CreateParameter("", DataTypeEnum.adDouble, ParameterDirectionEnum.adParamInput, 0, totalCupom))
            cabecalho.Parameters.Append(cabecalho.CreateParameter("", DataTypeEnum.adDouble, ParameterDirectionEnum.adParamInput, 0, Val(Replace(Convert.ToString(tbEcf!VL_DESCONTO.Value), ",", "."))))
            cabecalho.Parameters.Append(cabecalho.CreateParameter("", DataTypeEnum.adDouble, ParameterDirectionEnum.adParamInput, 0, Val(Replace(Convert.ToString(tbEcf!VL_ACRESCIMO.Value), ",", "."))))
            cabecalho.Parameters.Append(cabecalho.CreateParameter("", DataTypeEnum.adDBTimeStamp, ParameterDirectionEnum.adParamInput, 0, CDate(tbEcf!DT_CUPOM_FISCAL.Value)))
            cabecalho.Parameters.Append(cabecalho.CreateParameter("", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 0, CInt(Codigo_Usuario)))
            cabecalho.Parameters.Append(cabecalho.CreateParameter("", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 0, CInt(Cd_Pdv)))
            cabecalho.Execute()

            ' Items first, so a cancellation below also reaches items just inserted from the ECF.
            Verificar_Itens(Nr_Cupom, Cd_Pdv)

            If cancelado Then
                Cancelar_Estoque(Cd_Pdv)
                CnBanco.Execute("UPDATE DBO.TBL_PDV_ITENS SET X_CANCELADO = 1 WHERE CD_PDV = " & CLng(Cd_Pdv))
                Call GravarMD5("CD_PDV = " & CLng(Cd_Pdv), "TBL_PDV_ITENS", "")
            ElseIf CInt(tbSistema!CD_STATUS.Value) = 1 Then
                Dim dados As New Dictionary(Of String, String) From {
                    {"CD_FORMA_PGTO", Convert.ToString(tbSistema!CD_FORMA_PAGAMENTO.Value)},
                    {"CD_CLIENTE", Convert.ToString(tbSistema!CD_CLIENTE.Value)},
                    {"VL_TOTAL", CStr(totalCupom)},
                    {"CD_EMPRESA", Convert.ToString(tbSistema!CD_EMPRESA.Value)},
                    {"CD_FILIAL", Convert.ToString(tbSistema!CD_FILIAL.Value)},
                    {"CD_VENDEDOR", Convert.ToString(tbSistema!CD_VENDEDOR.Value)}}
                Gerar_Financeiro(Cd_Pdv, dados)
                Get_Comissoes_Vendedor(Cd_Pdv, Convert.ToString(tbSistema!CD_VENDEDOR.Value))
                CnBanco.Execute("UPDATE DBO.TBL_PDV SET CD_STATUS = 2 WHERE CD_PDV = " & CLng(Cd_Pdv))
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        Finally
            If tbEcf IsNot Nothing AndAlso tbEcf.State = ObjectStateEnum.adStateOpen Then tbEcf.Close()
            If tbSistema IsNot Nothing AndAlso tbSistema.State = ObjectStateEnum.adStateOpen Then tbSistema.Close()
        End Try
    End Sub

End Class
