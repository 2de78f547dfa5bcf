' Prepares note generation for budgets and checks stock for a purchase request, sharing state
' through module variables. Verifica_Origem sets which note, item and installment tables and which
' key column later steps use, along with the X_Gerar_Outras flag. Validar_Estoque_Solicitacao
' totals the request's item quantities per material, warehouse and origin branch. It clears this
' user's TMP_VALIDACAO_ESTOQUE rows and calls Verifica_Estoque_Material for each total. A
' non-blank txt_DescCampo afterwards means the check failed. Both routines write to
' frm_Principal's status bar and call DoEvents so the text repaints during the work.
Imports ADODB
Imports dalroLor.Variaveis
Imports dalroLor.Procedures
Imports dalroLor.ConexaoBd
Imports System.Reflection

Partial Public Class frm_Orcamentos_Gerar_Dados_Automaticos
    Inherits System.Windows.Forms.Form

#Region "Variaveis Modulares"

#End Region

#Region "Verifica Origem"

    Private Sub Verifica_Origem(ByVal Origem As String)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Origem Lançamento."
            Application.DoEvents()
            ' Only the exact value "NFV" selects the billing tables keyed by CD_LANCAMENTO. Any
            ' other origin, empty included, selects the issued-note tables keyed by CD_NOTA and
            ' sets X_Gerar_Outras.
            If Origem = "NFV" Then

                Ds_Tabela_Parcela_Gerar_NF = "TBL_NOTAS_FATURAMENTO_PARCELAS"
                Ds_Tabela_Item_Gerar_NF = "TBL_NOTAS_FATURAMENTO_ITENS"
                Ds_Tabela_Gerar_NF = "TBL_NOTAS_FATURAMENTO"
                Ds_Campo_Gerar_NF = "CD_LANCAMENTO"
                X_Gerar_Outras = False

            Else

                Ds_Tabela_Parcela_Gerar_NF = "TBL_NOTAS_EMITIDAS_PARCELAS"
                Ds_Tabela_Item_Gerar_NF = "TBL_NOTAS_EMITIDAS_ITENS"
                Ds_Tabela_Gerar_NF = "TBL_NOTAS_EMITIDAS"
                Ds_Campo_Gerar_NF = "CD_NOTA"
                X_Gerar_Outras = True

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    Private Sub Excluir_Lancamentos_Gerados()
        Try

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Valida Estoque Solicitação"

    Private Function Validar_Estoque_Solicitacao(ByVal Cod_Solicitacao As String) As Boolean
        Try
            ' Order matters: a non-numeric code returns False before any query. A numeric code
            ' with X_Valida_Estoque off returns True without touching the database; for example,
            ' "12" with the flag off gives True.
            If Not IsNumeric(Cod_Solicitacao) Then
                Validar_Estoque_Solicitacao = False
                Exit Function
            ElseIf Not X_Valida_Estoque Then
                Validar_Estoque_Solicitacao = True
                Exit Function
            End If
            ' Cleared first because the result below treats any non-blank value as failure, so
            ' text left from an earlier call would otherwise fail this request.
            txt_DescCampo = ""
            frm_Principal.st_Status.Text = "Aguarde... Verificando Estoque."
            Application.DoEvents()
            Dim Rst_Itens_Solicitacao As New Recordset
            Dim StrSql As String = ""
            With Rst_Itens_Solicitacao
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' Items are grouped so each material, warehouse and origin-branch pair is checked
                ' once. For example, two rows of material 5 in warehouse 1 with quantities 3 and 4
                ' become one row of 7. A null warehouse becomes 0, and CME and lot are always
                ' passed as 0.
                StrSql = "SELECT SUM(NR_QUANTIDADE) AS NR_QUANTIDADE, CD_MATERIAL, " & _
                            "0 AS CD_CME, " & _
                            "0 AS CD_LOTE, " & _
                            "ISNULL(CD_ALMOXARIFADO,0) AS CD_ALMOXARIFADO, " & _
                            "CD_FILIAL_ORIGEM " & _
                            "FROM DBO.SEL_COMPRAS_SOLICITACAO_ITENS " & _
                            "WHERE CD_SOLICITACAO = " & Cod_Solicitacao & " " & _
                            "GROUP BY CD_MATERIAL, CD_ALMOXARIFADO, CD_FILIAL_ORIGEM"
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Itens_Solicitacao, StrSql)
                StrSql = String.Empty
                If .RecordCount > 0 Then
                    frm_Principal.st_Status.Text = "Aguarde... Limpando Dados Temporários."
                    Application.DoEvents()
                    ' This user's temporary rows are deleted only when the request has at least
                    ' one item, right before the per-material checks.
                    CnBanco.Execute("DELETE FROM DBO.TMP_VALIDACAO_ESTOQUE WHERE CD_USUARIO = " & Codigo_Usuario)
                    While Not .EOF
                        Call Verifica_Estoque_Material(.Fields("CD_CME").Value, .Fields("CD_MATERIAL").Value, .Fields("CD_FILIAL_ORIGEM").Value, .Fields("NR_QUANTIDADE").Value, .Fields("CD_LOTE").Value, .Fields("CD_ALMOXARIFADO").Value, False, False, 0, False)
                        .MoveNext()
                    End While
                End If
                .Close()
            End With
            Rst_Itens_Solicitacao = Nothing
            If Trim(txt_DescCampo) <> "" Then
                Validar_Estoque_Solicitacao = False
                Exit Function
            End If
            Validar_Estoque_Solicitacao = True
        Catch ex As Exception
            ' After an exception the function returns its default value False, so an error counts
            ' as a failed stock check.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

#End Region

End Class
