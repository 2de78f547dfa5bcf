' Fills in the CME code and description on an Impostos_Produtos object, and loads the commission
' value into the form's comissao field. The CME lookup tries up to four sources in order: the
' material for the current company, the material itself, its subgroup and the branch. It stops
' trying further sources once Cod_CME holds a numeric value. At every step it reads the in-state
' columns when the product's UF matches the branch UF and the out-of-state columns otherwise. The
' commission lookup asks Funcoes for the seller's rate first and falls back to the material's own
' percentage.
Imports System.Reflection
Imports Mivorio.Empresarial.DBO
Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works by changing the object it is given and returns nothing. Cod_CME and Ds_CME are only
    ''' overwritten when the chosen column is numeric, so a value already on the object survives if
    ''' no source has one. A non-numeric Produto skips every lookup.
    ''' </summary>
    Private Sub Busca_Natureza_Impostos_Produtos(ByVal Impostos_Produtos As Impostos_Produtos)
        Dim RecSel As ADODB.Recordset = Nothing
        Try
            Application.DoEvents()

            Dim SQL As String
            ' Starts as "0" and changes only when the SEL_MATERIAIS step runs and finds a row.
            ' Otherwise the subgroup step below queries with this default.
            Dim CD_SubGrupo As String = 0
            Dim Codigo_Material As String = Impostos_Produtos.Produto

            RecSel = New ADODB.Recordset
            RecSel.ActiveConnection = CnBanco
            RecSel.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ' The material code is pasted into the SQL without quotes, so every query depends on
            ' this numeric check.
            If IsNumeric(Codigo_Material) = True Then
                With RecSel
                    If .State = 1 Then .Close()

                    SQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF " & _
                          "FROM DBO.SEL_MATERIAIS_CME_EMPRESA " & _
                          "WHERE CD_MATERIAL = " & Codigo_Material & _
                          " AND CD_EMPRESA = " & Codigo_Empresa

                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, RecSel, SQL)

                    SQL = String.Empty


                    ' The company-specific row is always tried first. It runs even when Cod_CME
                    ' already holds a number, and it replaces that number if it finds one.
                    If .RecordCount > 0 Then
                        ' Example: with UF "SP" and a branch in "SP", CD_CME_DUF is read. With UF
                        ' "RJ", CD_CME_FUF is read instead. The same choice is repeated in every
                        ' later step.
                        If Impostos_Produtos.UF = Ds_UF_Filial Then
                            If IsNumeric(.Fields("CD_CME_DUF").Value) = True Then
                                Impostos_Produtos.Cod_CME = .Fields("CD_CME_DUF").Value
                                Impostos_Produtos.Ds_CME = .Fields("DS_CME_DUF").Value
                            End If
                        Else
                            If IsNumeric(.Fields("CD_CME_FUF").Value) = True Then
                                Impostos_Produtos.Cod_CME = .Fields("CD_CME_FUF").Value
                                Impostos_Produtos.Ds_CME = .Fields("DS_CME_FUF").Value
                            End If
                        End If
                    End If

                End With

                ' Second source, the general material record. It also supplies the subgroup for
                ' the next step.
                If IsNumeric(Impostos_Produtos.Cod_CME) = False Then
                    With RecSel
                        If .State = 1 Then .Close()

                        SQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF, CD_SUBGRUPO " & _
                              "FROM DBO.SEL_MATERIAIS " & _
                              "WHERE CD_MATERIAL = " & Codigo_Material

                        Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, RecSel, SQL)

                        SQL = String.Empty


                        If .RecordCount > 0 Then
                            ' Appending "" turns a DBNull subgroup into an empty string, so the
                            ' assignment cannot fail on null.
                            CD_SubGrupo = .Fields("CD_SUBGRUPO").Value & ""

                            If Impostos_Produtos.UF = Ds_UF_Filial Then
                                If IsNumeric(.Fields("CD_CME_DUF").Value) = True Then
                                    Impostos_Produtos.Cod_CME = .Fields("CD_CME_DUF").Value
                                    Impostos_Produtos.Ds_CME = .Fields("DS_CME_DUF").Value
                                End If
                            Else
                                If IsNumeric(.Fields("CD_CME_FUF").Value) = True Then
                                    Impostos_Produtos.Cod_CME = .Fields("CD_CME_FUF").Value
                                    Impostos_Produtos.Ds_CME = .Fields("DS_CME_FUF").Value
                                End If
                            End If
                        End If

                    End With
                End If

                ' Third source, the material's subgroup. It is reached only if neither material
                ' query produced a numeric code.
                If IsNumeric(Impostos_Produtos.Cod_CME) = False Then
                    With RecSel
                        If .State = 1 Then .Close()

                        SQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF " & _
                              "FROM DBO.SEL_MATERIAIS_SUBGRUPO " & _
                              "WHERE CD_SUBGRUPO = " & CodigoOuNulo(CD_SubGrupo)

                        Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, RecSel, SQL)

                        SQL = String.Empty

                        If .RecordCount > 0 Then
                            If Impostos_Produtos.UF = Ds_UF_Filial Then
                                If IsNumeric(.Fields("CD_CME_DUF").Value) = True Then
                                    Impostos_Produtos.Cod_CME = .Fields("CD_CME_DUF").Value
                                    Impostos_Produtos.Ds_CME = .Fields("DS_CME_DUF").Value
                                End If
                            Else
                                If IsNumeric(.Fields("CD_CME_FUF").Value) = True Then
                                    Impostos_Produtos.Cod_CME = .Fields("CD_CME_FUF").Value
                                    Impostos_Produtos.Ds_CME = .Fields("DS_CME_FUF").Value
                                End If
                            End If
                        End If

                    End With
                End If

                ' Last source, the branch defaults, keyed by Codigo_Filial rather than by the
                ' material. If this also fails, Cod_CME is left as it was.
                If IsNumeric(Impostos_Produtos.Cod_CME) = False Then
                    With RecSel
                        If .State = 1 Then .Close()

                        SQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF " & _
                              "FROM DBO.SEL_EMPRESAS_FILIAIS " & _
                              "WHERE CD_FILIAL = " & Codigo_Filial

                        Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, RecSel, SQL)

                        SQL = String.Empty

                        If .RecordCount > 0 Then
                            If Impostos_Produtos.UF = Ds_UF_Filial Then
                                If IsNumeric(.Fields("CD_CME_DUF").Value) = True Then
                                    Impostos_Produtos.Cod_CME = .Fields("CD_CME_DUF").Value
                                    Impostos_Produtos.Ds_CME = .Fields("DS_CME_DUF").Value
                                End If
                            Else
                                If IsNumeric(.Fields("CD_CME_FUF").Value) = True Then
                                    Impostos_Produtos.Cod_CME = .Fields("CD_CME_FUF").Value
                                    Impostos_Produtos.Ds_CME = .Fields("DS_CME_FUF").Value
                                End If
                            End If
                        End If

                    End With
                End If
            End If

            ' The recordset is reused for all four queries, so it is closed only once, here at the
            ' end.
            If RecSel.State = 1 Then RecSel.Close()
            RecSel = Nothing

            Application.DoEvents()

        Catch Ex As Exception
            ' Errors are reported and swallowed. The caller gets the object with whatever fields
            ' had been set before the failure.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
            If RecSel IsNot Nothing AndAlso RecSel.State = 1 Then RecSel.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Resets the form-level comissao to 0 before each lookup, so a rate from a previous call can
    ''' never carry over.
    ''' </summary>
    Private Sub BuscarComissao()
        comissao = 0
        comissao = Funcoes.Get_Comissao_Vendedor_Produto_Servico(txt_Vendedor.Text, comissao, False)

        ' Zero or a negative value from the seller lookup counts as "no rate". Example: the seller
        ' gives 0 and product "123" parses, so NR_PERCENTUAL_COMISSAO of material 123 is used.
        If comissao <= 0 Then
            Dim Codigo_Produto As Long
            ' A product code that does not parse leaves the seller result, possibly 0, in
            ' comissao. A code that does parse is formatted into the query as a number.
            If Long.TryParse(txt_Produto.Text, Codigo_Produto) Then
                comissao = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Decimal)(String.Format("SELECT NR_PERCENTUAL_COMISSAO FROM TBL_MATERIAIS WHERE CD_MATERIAL = {0}  ", Codigo_Produto))
            End If
        End If

    End Sub

End Class
