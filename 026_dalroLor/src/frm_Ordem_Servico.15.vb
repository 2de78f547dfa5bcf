' Looks up tax data for a service item on the service-order form: the ISS rate of the current
' branch, and a CME code with its description. The CME lookup tries three sources in order: the
' company/branch parameter view, the material record, then the material's subgroup. It stops at
' the first one that yields a numeric code. Each tier reads the DUF or FUF column pair according
' to Verifica_UF_Filial_Entidade for the current branch and the client typed in txt_Cliente.
' Results come back through ByRef parameters, and every recordset is released in a Finally block.
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Ordem_Servico
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads AL_ISS for the pair of the global Variaveis.Codigo_Filial and the given service code,
    ''' passing the query to Repositorio.BuscarPorQuery typed as Decimal.
    ''' </summary>
    Private Function ObterAliquotaIssFilial(ByVal codigoServico As Integer) As Decimal

        Return Repositorio.BuscarPorQuery(Of Decimal)(String.Format("SELECT AL_ISS FROM TBL_MATERIAIS_SERVICOS_ALIQUOTA_ISS_FILIAL WHERE CD_FILIAL = {0} AND CD_SERVICO = {1}", Variaveis.Codigo_Filial, codigoServico))

    End Function

    'Busca CME do serviço na empresa, no produto ou no subgrupo
    Private Sub Busca_Natureza(ByVal Cod_Servico As Long, ByRef Cod_CME As String, ByRef Ds_CME As String)

        ' Only the first recordset is created up front; the other two start as Nothing so the
        ' Finally block can pass all three to Fechar_Recordset however far the method got.
        Dim rsCme = New Recordset
        Dim rsCme_Padrao As Recordset = Nothing
        Dim rsCme_Produto As Recordset = Nothing

        Try

            If Not IsNumeric(Cod_Servico) Then Exit Sub

            Dim strSql As String = ""

            With rsCme
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes ADO report the real RecordCount, which each tier
                ' tests before reading fields.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            'SELECT PARA O ITEM, VERIFICA SE EXISTE NATUREZA PARAMETRIZADA PARA A EMPRESA E FILIAL
            strSql = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF " &
                     "FROM DBO.SEL_MATERIAIS_CME_EMPRESA " &
                     "WHERE CD_MATERIAL = " & Cod_Servico & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa & "AND CD_FILIAL = " & Variaveis.Codigo_Filial

            Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rsCme, strSql)

            strSql = ""

            ' No matching row for this company and branch skips straight to the material-level
            ' tier.
            If rsCme.RecordCount > 0 Then

                ' When the check returns True, the DUF columns are read; otherwise the FUF columns
                ' are read. The same choice is repeated in every tier.
                If Verifica_UF_Filial_Entidade(Variaveis.Codigo_Filial, txt_Cliente.Text) Then

                    ' Only a numeric code counts as a hit; a Null or non-numeric value falls
                    ' through to the next tier, even though the row exists.
                    If IsNumeric(rsCme.Fields("CD_CME_DUF").Value) Then

                        Cod_CME = rsCme.Fields("CD_CME_DUF").Value
                        Ds_CME = rsCme.Fields("DS_CME_DUF").Value
                        ' Only this first tier clears Variaveis.txt_DescCampo on a hit; the later
                        ' tiers leave it untouched.
                        Variaveis.txt_DescCampo = ""
                        rsCme.Close()
                        rsCme = Nothing
                        ' Exit Sub inside Try still runs the Finally block.
                        Exit Sub

                    End If

                Else

                    If IsNumeric(rsCme.Fields("CD_CME_FUF").Value) Then

                        Cod_CME = rsCme.Fields("CD_CME_FUF").Value
                        Ds_CME = rsCme.Fields("DS_CME_FUF").Value
                        Variaveis.txt_DescCampo = ""
                        rsCme.Close()
                        rsCme = Nothing
                        Exit Sub

                    End If

                End If

            End If

            ' Reached when the company tier gave no usable code; the recordset is released before
            ' the next query.
            Fechar_Recordset(rsCme)
            rsCme = Nothing

            rsCme_Padrao = New Recordset

            With rsCme_Padrao

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

            End With

            'SELECT PARA ITEM PRODUTO OU SERVICO, VERIFICA SE EXISTE NATUREZA NO PRODUTO
            strSql = "SELECT CD_CME_DUF, CD_CME_FUF " &
                     "FROM DBO.TBL_MATERIAIS " &
                     "WHERE CD_MATERIAL = " & Cod_Servico & ""

            Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rsCme_Padrao, strSql)

            strSql = ""

            ' TBL_MATERIAIS holds only codes, so on a hit the description is fetched separately
            ' from TBL_CME. Example: material 500 with CD_CME_FUF = 12 and the check False gives
            ' Cod_CME "12", and Ds_CME is read from TBL_CME where CD_CME = 12.
            If rsCme_Padrao.RecordCount > 0 Then

                If Verifica_UF_Filial_Entidade(Variaveis.Codigo_Filial, txt_Cliente.Text) Then

                    If IsNumeric(rsCme_Padrao.Fields("CD_CME_DUF").Value) Then

                        Cod_CME = rsCme_Padrao.Fields("CD_CME_DUF").Value
                        Ds_CME = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_CME", "TBL_CME", "CD_CME = " & Cod_CME, "", "")
                        rsCme_Padrao.Close()
                        rsCme_Padrao = Nothing
                        Exit Sub

                    End If

                Else

                    If IsNumeric(rsCme_Padrao.Fields("CD_CME_FUF").Value) Then

                        Cod_CME = rsCme_Padrao.Fields("CD_CME_FUF").Value
                        Ds_CME = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_CME", "TBL_CME", "CD_CME = " & Cod_CME, "", "")
                        rsCme_Padrao.Close()
                        rsCme_Padrao = Nothing
                        Exit Sub

                    End If

                End If

            End If

            Fechar_Recordset(rsCme_Padrao)
            rsCme_Padrao = Nothing

            rsCme_Produto = New Recordset

            With rsCme_Produto

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

            End With

            'SELECT PARA ITEM PRODUTO OU SERVICO SEM NATUREZA, VERIFICA SE EXISTE NATUREZA NO SUBGRUPO
            strSql = "SELECT dbo.TBL_MATERIAIS.CD_MATERIAL, dbo.TBL_MATERIAIS_SUBGRUPO.CD_CME_DUF, dbo.TBL_MATERIAIS_SUBGRUPO.CD_CME_FUF " &
                     "FROM dbo.TBL_MATERIAIS INNER JOIN " &
                     "dbo.TBL_MATERIAIS_SUBGRUPO ON dbo.TBL_MATERIAIS.CD_SUBGRUPO = dbo.TBL_MATERIAIS_SUBGRUPO.CD_SUBGRUPO " &
                     "WHERE dbo.TBL_MATERIAIS.CD_MATERIAL = " & Cod_Servico & ""

            ' The last tier takes the codes from the subgroup joined to the material through
            ' CD_SUBGRUPO; a material without a matching subgroup returns no row.
            Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rsCme_Produto, strSql)

            strSql = ""

            If rsCme_Produto.RecordCount > 0 Then

                If Verifica_UF_Filial_Entidade(Variaveis.Codigo_Filial, txt_Cliente.Text) Then

                    If IsNumeric(rsCme_Produto.Fields("CD_CME_DUF").Value) Then

                        Cod_CME = rsCme_Produto.Fields("CD_CME_DUF").Value
                        Ds_CME = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_CME", "TBL_CME", "CD_CME = " & Cod_CME, "", "")
                        rsCme_Produto.Close()
                        rsCme_Produto = Nothing
                        Exit Sub

                    End If

                Else

                    If IsNumeric(rsCme_Produto.Fields("CD_CME_FUF").Value) Then

                        Cod_CME = rsCme_Produto.Fields("CD_CME_FUF").Value
                        Ds_CME = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_CME", "TBL_CME", "CD_CME = " & Cod_CME, "", "")
                        rsCme_Produto.Close()
                        rsCme_Produto = Nothing
                        Exit Sub

                    End If

                End If

            End If

            ' When all three tiers miss, Cod_CME and Ds_CME keep whatever values the caller passed
            ' in.
            Fechar_Recordset(rsCme_Produto)
            rsCme_Produto = Nothing

        Catch ex As Exception

            ' The error is reported with the method name and not rethrown, so the caller continues
            ' with the ByRef values as they stood when the failure happened.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        Finally

            Fechar_Recordset(rsCme)
            Fechar_Recordset(rsCme_Padrao)
            Fechar_Recordset(rsCme_Produto)

        End Try

    End Sub

End Class
