' Works out a product's fiscal nature code (Cod_CME/Ds_CME) and its ICMS rates for the
' requisition, passing results back through the form's shared fields rather than return values.
' Get_Impostos clears those fields, takes the client's state from lbl_Cliente and prefers the
' first row of the tax grid. When no grid row exists, it falls back to Busca_Natureza,
' Get_Aliquota_ICMS and Funcoes.Validar_Reducao. Busca_Natureza tries four sources in a fixed
' order: company-specific material, material, material subgroup, then branch. Since it reads
' Ds_UF_Entidade, that field must be set before it runs.
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.Utilitarios
Imports MRG.Controls.UI
Imports Mivorio.ViaCep

Partial Public Class frm_Requisicao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stops at the first source whose chosen code column is numeric; if none qualifies, Cod_CME
    ''' and Ds_CME keep whatever the caller left in them.
    ''' </summary>
    Private Sub Busca_Natureza(ByVal Cod_Produto As String)
        Dim Recordset1 As Recordset = Nothing
        Dim Recordset2 As Recordset = Nothing
        Dim Recordset3 As Recordset = Nothing
        Dim Recordset4 As Recordset = Nothing
        Dim Falhou As Boolean = False
        Try
            Dim sSql As String
            Dim MyUF As String = frm_Principal.st_UF.Text
            ' Declared As String but set from 0, so it holds "0"; if the material query finds no
            ' row, the subgroup query runs with CD_SUBGRUPO = 0.
            Dim COD_GRUPO As String = 0

            frm_Principal.st_Status.Text = "Aguarde... Buscando Natureza - Conforme Configurações."
            System.Windows.Forms.Application.DoEvents()

            ' A non-numeric product skips every query, and the product code is concatenated
            ' directly into the SQL text below.
            If IsNumeric(Cod_Produto) Then
                Recordset1 = New Recordset
                With Recordset1
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    sSql = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS_CME_EMPRESA WHERE CD_MATERIAL = " & Cod_Produto & " AND CD_EMPRESA = " & Codigo_Empresa
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Recordset1, sSql)
                    sSql = String.Empty

                    If .RecordCount > 0 Then
                        ' Matching states select the DUF columns, otherwise the FUF columns; e.g.
                        ' main form UF "SP" with client "SP" reads CD_CME_DUF, while client "RJ"
                        ' reads CD_CME_FUF.
                        If Ds_UF_Entidade = MyUF Then
                            ' Only the current (first) row is read; a null or non-numeric code
                            ' makes the method fall through to the next source instead of failing.
                            If IsNumeric(.Fields("CD_CME_DUF").Value) Then
                                Cod_CME = .Fields("CD_CME_DUF").Value
                                Ds_CME = .Fields("DS_CME_DUF").Value
                                .Close()
                                Recordset1 = Nothing
                                ' Leaving here still runs the Finally block, so the status is
                                ' reset to "Pronto." on an early return too.
                                Exit Sub
                            End If
                        Else
                            If IsNumeric(.Fields("CD_CME_FUF").Value) Then
                                Cod_CME = .Fields("CD_CME_FUF").Value
                                Ds_CME = .Fields("DS_CME_FUF").Value
                                .Close()
                                Recordset1 = Nothing
                                Exit Sub
                            End If
                        End If
                    End If
                End With

                Recordset2 = New Recordset
                With Recordset2
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    sSql = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF, CD_SUBGRUPO FROM DBO.SEL_MATERIAIS WHERE CD_MATERIAL = " & Cod_Produto
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Recordset2, sSql)
                    sSql = String.Empty

                    If .RecordCount > 0 Then
                        ' The subgroup is captured before the state test, so the subgroup level
                        ' can use it even when this row has no usable code.
                        COD_GRUPO = .Fields("CD_SUBGRUPO").Value
                        If Ds_UF_Entidade = MyUF Then
                            If IsNumeric(.Fields("CD_CME_DUF").Value) Then
                                Cod_CME = .Fields("CD_CME_DUF").Value
                                Ds_CME = .Fields("DS_CME_DUF").Value
                                .Close()
                                Recordset2 = Nothing
                                Exit Sub
                            End If
                        Else
                            If IsNumeric(.Fields("CD_CME_FUF").Value) Then
                                Cod_CME = .Fields("CD_CME_FUF").Value
                                Ds_CME = .Fields("DS_CME_FUF").Value
                                .Close()
                                Recordset2 = Nothing
                                Exit Sub
                            End If
                        End If
                    End If
                End With

                Recordset3 = New Recordset
                With Recordset3
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' Third level: the subgroup found on the material row, or "0" when that row
                    ' was missing.
                    sSql = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = " & COD_GRUPO
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Recordset3, sSql)
                    sSql = String.Empty

                    If .RecordCount > 0 Then
                        If Ds_UF_Entidade = MyUF Then
                            If IsNumeric(.Fields("CD_CME_DUF").Value) Then
                                Cod_CME = .Fields("CD_CME_DUF").Value
                                Ds_CME = .Fields("DS_CME_DUF").Value
                                .Close()
                                Recordset3 = Nothing
                                Exit Sub
                            End If
                        Else
                            If IsNumeric(.Fields("CD_CME_FUF").Value) Then
                                Cod_CME = .Fields("CD_CME_FUF").Value
                                Ds_CME = .Fields("DS_CME_FUF").Value
                                .Close()
                                Recordset3 = Nothing
                                Exit Sub
                            End If
                        End If
                    End If
                End With

                Recordset4 = New Recordset
                With Recordset4
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' Last resort, keyed on the branch rather than the product.
                    sSql = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Recordset4, sSql)
                    sSql = String.Empty

                    If .RecordCount > 0 Then
                        If Ds_UF_Entidade = MyUF Then
                            If IsNumeric(.Fields("CD_CME_DUF").Value) Then
                                Cod_CME = .Fields("CD_CME_DUF").Value
                                Ds_CME = .Fields("DS_CME_DUF").Value
                                .Close()
                                Recordset4 = Nothing
                                Exit Sub
                            End If
                        Else
                            If IsNumeric(.Fields("CD_CME_FUF").Value) Then
                                Cod_CME = .Fields("CD_CME_FUF").Value
                                Ds_CME = .Fields("DS_CME_FUF").Value
                                .Close()
                                Recordset4 = Nothing
                                Exit Sub
                            End If
                        End If
                    End If
                End With
            End If

        Catch Ex As Exception
            ' Marks the failure so the Finally block leaves the error status in place.
            Falhou = True
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            ' Runs after both early exits and exceptions, closing every recordset including ones
            ' never created or already released.
            Fechar_Recordset(Recordset1)
            Fechar_Recordset(Recordset2)
            Fechar_Recordset(Recordset3)
            Fechar_Recordset(Recordset4)
            ' After a failure the status keeps the mark Trata_Erros left.
            If Not Falhou Then frm_Principal.st_Status.Text = "Pronto."
        End Try
    End Sub

    ''' <summary>
    ''' When X_Buscou_CME is True the grid's CME is ignored; because Cod_CME is cleared below, the
    ''' final check then resolves it through Busca_Natureza.
    ''' </summary>
    Private Sub Get_Impostos(X_Buscou_CME As Boolean, ByVal Cod_Produto As String)
        Try
            ' Every result field is reset first, so a non-numeric product or an exception leaves
            ' empty codes and "0" rates rather than the previous product's values.
            Cod_CME = ""
            Ds_CME = ""
            Ds_UF_Entidade = ""
            Pr_Reducao_ICMS = "0"
            Pr_Reducao_ICMSST = "0"
            Aliquota_Margem_ST = "0"
            Aliquota_ICMS = "0"
            Aliquota_ICMS_ST = "0"

            ' The last two characters of the client label are taken as the state, e.g. "CLIENTE X
            ' - MG" gives "MG"; Busca_Natureza compares this with the main form's UF.
            Ds_UF_Entidade = Strings.Right(lbl_Cliente.Text, 2)

            ' After the reset, a non-numeric product ends here with all rates at "0".
            If Not IsNumeric(Cod_Produto) Then Exit Sub

            Dim dsGrade As DataSet = Funcoes.Get_Grade_Tributaria(Me, "", txt_Cliente.Text, Cod_Produto, Ds_UF_Entidade, False, 0, 0)
            ' Counts are used as Booleans: any nonzero count is True.
            If dsGrade.Tables.Count Then
                If dsGrade.Tables(0).Rows.Count Then
                    If Not X_Buscou_CME Then
                        ' The grid code is taken only if numeric; otherwise Cod_CME stays empty
                        ' and the check at the end fills it.
                        If IsNumeric(dsGrade.Tables(0).Rows(0)("CD_CME_SAIDA").ToString) Then
                            Cod_CME = dsGrade.Tables(0).Rows(0)("CD_CME_SAIDA").ToString
                            Ds_CME = dsGrade.Tables(0).Rows(0)("DS_CME_SAIDA").ToString
                        End If
                    End If

                    ' A grid reduction above zero wins; otherwise Validar_Reducao is asked,
                    ' starting from "0".
                    If CDbl(dsGrade.Tables(0).Rows(0)("NR_PERCENTUAL_RED_ICMS").ToString) > 0 Then
                        Pr_Reducao_ICMS = dsGrade.Tables(0).Rows(0)("NR_PERCENTUAL_RED_ICMS").ToString
                    Else
                        Pr_Reducao_ICMS = Funcoes.Validar_Reducao(Me, Cod_Produto, Pr_Reducao_ICMS)
                    End If

                    ' The grid path takes rates straight from the row without Get_Aliquota_ICMS.
                    Aliquota_ICMS = dsGrade.Tables(0).Rows(0)("AL_ICMS").ToString

                    Pr_Reducao_ICMSST = dsGrade.Tables(0).Rows(0)("NR_PERCENTUAL_RED_ICMSST").ToString
                    Aliquota_Margem_ST = dsGrade.Tables(0).Rows(0)("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString
                    Aliquota_ICMS_ST = dsGrade.Tables(0).Rows(0)("AL_ICMS_SUBST").ToString

                Else
                    ' No grid row: nature, ICMS rate and reduction come from the fallback routines
                    ' instead.
                    Busca_Natureza(Cod_Produto)

                    Get_Aliquota_ICMS(Cod_Produto)

                    Pr_Reducao_ICMS = Funcoes.Validar_Reducao(Me, Cod_Produto, Pr_Reducao_ICMS)

                End If
            Else
                ' No table at all is handled the same way as an empty table.
                Busca_Natureza(Cod_Produto)

                Get_Aliquota_ICMS(Cod_Produto)

                Pr_Reducao_ICMS = Funcoes.Validar_Reducao(Me, Cod_Produto, Pr_Reducao_ICMS)

            End If

            ' Whichever path ran, a missing or non-numeric code triggers one more Busca_Natureza,
            ' which can run it twice for the same product on fallback paths.
            If Not IsNumeric(Cod_CME) Then Busca_Natureza(Cod_Produto)

        Catch Ex As Exception
            ' Fields set before the error keep their values; the rest stay at the reset defaults.
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
