' Fills the item fields of the simplified invoicing form from database rules. Special client
' conditions set the unit price, the discount percentage and the item discount value. The tax
' routines read the tax grid for the client and product and copy the ICMS, ICMS-ST, margin and
' reduction figures into CamposCalculoInterno. Get_Impostos drives the tax path: it calls
' BuscarReducoesICMSGradeTributariaNatureza, which builds its SQL from the form-level cme, and
' then the five Obter setters. These methods share form fields such as cme, reducaoIcms,
' reducaoIcmsSt, aliquotaIcmsSubs and margemSt, so the order in which they run decides which
' values reach the setters.
Imports MRG.CONTROLS.UI.LoadingCircle
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Linq.Expressions
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos
Imports Mivorio.SuporteOnline

Imports ADODB
Imports MRG.Controls.UI


Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks for a special condition in up to three tiers, most specific first: the material, then
    ''' the material's subgroup, then a general row that sets neither. The first tier that returns
    ''' rows sets the unit price (only when VL_VENDA is above zero), the discount percentage and the
    ''' item discount value.
    ''' </summary>
    Private Sub Get_Condicao_Especial()
        Dim Rst_Rec As Recordset = Nothing
        Try
            Dim CD_FORMA_PAGAMENTO_RECALCULO As String

            ' Both codes are concatenated into the SQL below, so non-numeric text ends the method
            ' before any query runs.
            If Not IsNumeric(txt_Produto.Text) Then Exit Sub
            If Not IsNumeric(txt_Cliente.Text) Then Exit Sub

            CD_FORMA_PAGAMENTO_RECALCULO = ""

            ' The payment form comes first from a client-wide special condition, the row flagged
            ' X_GERAL_CONDICAO_ESPECIAL = 1.
            If Not String.IsNullOrEmpty(txt_Cliente.Text) Then _
                CD_FORMA_PAGAMENTO_RECALCULO = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FORMA_PAGAMENTO", "SEL_ENTIDADES_CONDICOES_ESPECIAIS", "CD_ENTIDADE = " & txt_Cliente.Text & " And X_GERAL_CONDICAO_ESPECIAL = 1", "", "")

            ' Without a client-wide condition, the payment form typed in txt_FrPagto is used, but
            ' only if the client has special-condition rows for that form; otherwise the IsNumeric
            ' test below exits.
            If Not IsNumeric(CD_FORMA_PAGAMENTO_RECALCULO) Then

                Application.DoEvents()

                If Not IsNumeric(txt_FrPagto.Text) Then Exit Sub

                CD_FORMA_PAGAMENTO_RECALCULO = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FORMA_PAGAMENTO", "TBL_ENTIDADES_CONDICOES_ESPECIAIS", "(CD_ENTIDADE = " & txt_Cliente.Text & ") And (CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & ")", "", "")

            End If

            If Not IsNumeric(CD_FORMA_PAGAMENTO_RECALCULO) Then Exit Sub

            ' A client-side cursor is used so that RecordCount gives the row count tested below.
            Rst_Rec = New Recordset
            Dim Comando_SQL As String

            With Rst_Rec
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Comando_SQL = "SELECT VL_VENDA, PR_DESCONTO " &
                              "FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS " &
                              "WHERE (CD_ENTIDADE = " & txt_Cliente.Text & ") And (CD_FORMA_PAGAMENTO = " & CD_FORMA_PAGAMENTO_RECALCULO & ") And (CD_MATERIAL = " & txt_Produto.Text & ")"  'CD_MATERIAL

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Rec, Comando_SQL)

                Comando_SQL = String.Empty

                If .RecordCount > 0 Then

                    If CDbl(.Fields("VL_VENDA").Value) > 0 Then txt_VlUnitario.Text = .Fields("VL_VENDA").Value
                    txt_PrDesconto.Text = .Fields("PR_DESCONTO").Value

                    ' The discount value is unit price × quantity × percentage / 100, using the
                    ' unit price just written; for example, 12.50 × 4 × 10 / 100 = 5.00. CDbl
                    ' throws on a blank quantity, which sends control to the Catch.
                    txt_VlDesconto_Item.Text = CDbl(txt_VlUnitario.Text) * CDbl(txt_NrQuantidade.Text) * CDbl(.Fields("PR_DESCONTO").Value) / 100

                Else

                    Application.DoEvents()

                    With Rst_Rec

                        ' No row matched the material, so the product's subgroup is tried. If the
                        ' subgroup code isn't numeric, the subgroup query is skipped and the guard
                        ' below sends control to the general tier.
                        Dim cdSubgrupoMaterial As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_SUBGRUPO", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")
                        If (IsNumeric(cdSubgrupoMaterial)) Then

                            ' The recordset is closed before Abrir_RecordSet reopens it with a new
                            ' query; State 1 is adStateOpen.
                            If (.State = 1) Then .Close()
                            Comando_SQL = "SELECT VL_VENDA, PR_DESCONTO " &
                                      "FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS " &
                                      "WHERE (CD_ENTIDADE = " & txt_Cliente.Text & ") And (CD_FORMA_PAGAMENTO = " & CD_FORMA_PAGAMENTO_RECALCULO & ") And (CD_SUBGRUPO = " & cdSubgrupoMaterial & ")"
                            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Rec, Comando_SQL)

                            Comando_SQL = String.Empty

                        End If
                            If IsNumeric(cdSubgrupoMaterial) AndAlso .RecordCount > 0 Then

                                If CDbl(.Fields("VL_VENDA").Value) > 0 Then txt_VlUnitario.Text = .Fields("VL_VENDA").Value
                                txt_PrDesconto.Text = .Fields("PR_DESCONTO").Value

                                txt_VlDesconto_Item.Text = CDbl(txt_VlUnitario.Text) * CDbl(txt_NrQuantidade.Text) * CDbl(.Fields("PR_DESCONTO").Value) / 100


                            Else

                                If (.State = 1) Then .Close()
                                ' Last tier: a condition for the client and payment form that
                                ' names neither a subgroup nor a material, so it applies to any
                                ' product.
                                Comando_SQL = "SELECT VL_VENDA, PR_DESCONTO " &
                                              "FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS " &
                                              "WHERE (CD_ENTIDADE = " & txt_Cliente.Text & ") And (CD_FORMA_PAGAMENTO = " & CD_FORMA_PAGAMENTO_RECALCULO & ") And (CD_SUBGRUPO Is NULL And CD_MATERIAL Is NULL)"
                                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Rec, Comando_SQL)

                                If .RecordCount > 0 Then

                                    If CDbl(.Fields("VL_VENDA").Value) > 0 Then txt_VlUnitario.Text = .Fields("VL_VENDA").Value
                                    txt_PrDesconto.Text = .Fields("PR_DESCONTO").Value

                                    txt_VlDesconto_Item.Text = CDbl(txt_VlUnitario.Text) * CDbl(txt_NrQuantidade.Text) * CDbl(.Fields("PR_DESCONTO").Value) / 100

                                End If
                            End If

                    End With

                End If

                ' Closes whichever query was opened last. The early exits above skip both this and
                ' Formata_Campos.
                .Close()

            End With

            Rst_Rec = Nothing

            Formata_Campos()

        Catch ex As Exception
            ' On error the recordset may still be open, so it is closed before the error is
            ' reported.
            If Rst_Rec IsNot Nothing AndAlso Rst_Rec.State = 1 Then Rst_Rec.Close()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Looks up an ICMS reduction by the product's material type and the branch state Ds_UF_Filial.
    ''' It writes reducaoIcms only when a matching row is counted; otherwise reducaoIcms keeps
    ''' whatever it held.
    ''' </summary>
    Private Sub Get_Reducao_ICMS_Tipo()

        Dim Cd_Tipo_Material As String
        Dim X_Reducao_Inter As String
        Dim Conta_Reducao As Long

        Try

            If Not IsNumeric(txt_Produto.Text) Then Exit Sub

            Application.DoEvents()

            Cd_Tipo_Material = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_TIPO", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")

            Application.DoEvents()

            X_Reducao_Inter = ""

            X_Reducao_Inter = Ds_UF_Filial

            If IsNumeric(Cd_Tipo_Material) Then

                Application.DoEvents()

                ' Counting first means reducaoIcms is assigned only when at least one row exists
                ' for this type and state.
                Conta_Reducao = Busca_Count("TBL_MATERIAIS_TIPOS_ALIQUOTAS_REDUCAO", "CD_TIPO = " & Cd_Tipo_Material & " And DS_UF = '" & X_Reducao_Inter & "'")

                If Conta_Reducao > 0 Then

                    Application.DoEvents()

                    reducaoIcms = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_RED_ICMS", "TBL_MATERIAIS_TIPOS_ALIQUOTAS_REDUCAO", "CD_TIPO = " & Cd_Tipo_Material & " AND DS_UF = '" & X_Reducao_Inter & "'", "", "")

                End If

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Sets reducaoIcms and reducaoIcmsSt from the object the repository returns for the grid
    ''' query, and sets both to Nothing when the query returns nothing. The result is read
    ''' late-bound, so the property names must match the column aliases in
    ''' RetornarSqlPesquisaGradeTributariaNatureza.
    ''' </summary>
    Public Sub BuscarReducoesICMSGradeTributariaNatureza()

        Dim result As Object = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(RetornarSqlPesquisaGradeTributariaNatureza())

        If Not result Is Nothing Then
            reducaoIcms = result.PercentualReducaoICMS
            reducaoIcmsSt = result.PercentualReducaoICMSST
        Else
            reducaoIcms = Nothing
            reducaoIcmsSt = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Builds the tax-grid query for outgoing CME cme, using 0 when cme is not positive. For
    ''' example, cme = 12 gives CD_CME_SAIDA = 12, while cme = -1 gives CD_CME_SAIDA = 0. The query
    ''' is filtered to the current branch and company from Variaveis.
    ''' </summary>
    Public Function RetornarSqlPesquisaGradeTributariaNatureza() As String

        Dim sql As New Text.StringBuilder

        sql.AppendLine("SELECT NR_PERCENTUAL_RED_ICMS as PercentualReducaoICMS, ")
        sql.AppendLine("       NR_PERCENTUAL_RED_ICMSST as PercentualReducaoICMSST ")
        sql.AppendLine(String.Format("FROM TBL_GRADE_TRIBUTARIA_ITENS WHERE CD_CME_SAIDA = {0}", If(cme > 0, cme, 0)))
        sql.AppendLine(String.Format("AND CD_FILIAL = {0} AND CD_EMPRESA = {1}", Variaveis.Codigo_Filial, Variaveis.Codigo_Empresa))

        Return sql.ToString()

    End Function

    ''' <summary>
    ''' X_Buscou_CME tells whether cme was already chosen; when it is False, the grid's CD_CME_SAIDA
    ''' and DS_CME_SAIDA replace cme and descricaoCme.
    ''' </summary>
    Private Sub Get_Impostos(ByVal X_Buscou_CME As Boolean)
        'Objetivo: Busca aliquotas de pis, cofins, iss e icms (se nao foi encontrado regra)

        Try

            If Not IsNumeric(txt_Produto.Text) Then Exit Sub

            ' PIS and COFINS are reset to 0 so that a grid without positive rates leaves them at
            ' zero rather than at earlier values.
            Al_PIS = 0
            Al_COFINS = 0

            Ds_Grade_Tributaria = Get_Grade_Tributaria(Me, "", txt_Cliente.Text, txt_Produto.Text, Ds_UF_Entidade, False, 0, 0)

            ' Cleared here, so the observation text is rebuilt from this call's grid row only.
            Ds_OBS_Grade_Tributaria = ""

            ' The reductions are looked up with cme as it stands before this call, and again
            ' further down when the grid's CD_CME_SAIDA replaces it.
            BuscarReducoesICMSGradeTributariaNatureza()

            If Ds_Grade_Tributaria.Tables.Count > 0 Then

                If Ds_Grade_Tributaria.Tables(0).Rows.Count > 0 Then

                    If Not X_Buscou_CME Then
                        If IsNumeric(Ds_Grade_Tributaria.Tables(0).Rows(0).Item("CD_CME_SAIDA").ToString) Then
                            cme = CInt(Ds_Grade_Tributaria.Tables(0).Rows(0).Item("CD_CME_SAIDA").ToString)
                            descricaoCme = Ds_Grade_Tributaria.Tables(0).Rows(0).Item("DS_CME_SAIDA").ToString
                            BuscarReducoesICMSGradeTributariaNatureza()
                        End If
                    End If

                    ' Only the first row of the first table is read.
                    margemSt = Ds_Grade_Tributaria.Tables(0).Rows(0).Item("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString
                    aliquotaIcms = Ds_Grade_Tributaria.Tables(0).Rows(0).Item("AL_ICMS").ToString
                    aliquotaIcmsSubs = Ds_Grade_Tributaria.Tables(0).Rows(0).Item("AL_ICMS_SUBST").ToString

                    ' A DBNull or empty column becomes "" through ToString, and CDbl("") throws,
                    ' sending control to the Catch.
                    If CDbl(Ds_Grade_Tributaria.Tables(0).Rows(0).Item("AL_PIS").ToString) > 0 Then
                        Al_PIS = Ds_Grade_Tributaria.Tables(0).Rows(0).Item("AL_PIS").ToString
                    End If

                    If CDbl(Ds_Grade_Tributaria.Tables(0).Rows(0).Item("AL_COFINS").ToString) > 0 Then
                        Al_COFINS = Ds_Grade_Tributaria.Tables(0).Rows(0).Item("AL_COFINS").ToString
                    End If

                    ' The row's observation is added to Ds_OBS_Grade_Tributaria only if it isn't
                    ' already contained. Because that field was just cleared, it ends up holding
                    ' at most this row's text.
                    If Not Trim(Ds_Grade_Tributaria.Tables(0).Rows(0).Item("DS_OBSERVACOES").ToString) = "" Then

                        If Ds_OBS_Grade_Tributaria.ToString.IndexOf(Ds_Grade_Tributaria.Tables(0).Rows(0).Item("DS_OBSERVACOES").ToString) < 0 Then

                            If Trim(Ds_OBS_Grade_Tributaria) = "" Then
                                Ds_OBS_Grade_Tributaria = Ds_Grade_Tributaria.Tables(0).Rows(0).Item("DS_OBSERVACOES").ToString
                            Else
                                Ds_OBS_Grade_Tributaria = Ds_OBS_Grade_Tributaria & ", " & Ds_Grade_Tributaria.Tables(0).Rows(0).Item("DS_OBSERVACOES").ToString
                            End If

                        End If

                    End If

                    ' When Ds_OBS_Grade_Tributaria is empty, Contains returns True, so txt_OBS is
                    ' left unchanged. Otherwise the text is appended with a comma separator unless
                    ' it is already present.
                    If Not txt_OBS.Text.Contains(Ds_OBS_Grade_Tributaria) Then
                        If Trim(txt_OBS.Text) = "" Then
                            txt_OBS.Text = Ds_OBS_Grade_Tributaria
                        Else
                            txt_OBS.Text = txt_OBS.Text & ", " & Ds_OBS_Grade_Tributaria
                        End If
                    End If

                Else

                    ' With no grid row, the ICMS rate comes from Get_Aliquota_ICMS instead.
                    Call Get_Aliquota_ICMS()

                End If

            Else

                Call Get_Aliquota_ICMS()

            End If

            ' The setters run on every pass that raises no error, including the no-grid path. Any
            ' field not assigned in this call passes on the value left by earlier calls or by
            ' other methods such as Bloqueia_Aliquota_ICMS.
            ObterAliquotaIcmsStInterno(aliquotaIcmsSubs)
            ObterAliquotaMargemStInterno(margemSt)
            ObterReducaoIcms(reducaoIcms)
            ObterReducaoIcmsSt(reducaoIcmsSt)
            ObterAliquotaIcms(aliquotaIcms)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Each Obter method copies one value into the matching CamposCalculoInterno field; calling one
    ''' without an argument stores 0.
    ''' </summary>
    Private Sub ObterAliquotaIcmsStInterno(Optional aliquotaIcmsSt As Decimal = 0)
        CamposCalculoInterno.aliquotaIcmsStGradeTributaria = aliquotaIcmsSt
    End Sub

    Private Sub ObterAliquotaMargemStInterno(Optional aliquotaMargemSt As Decimal = 0)
        CamposCalculoInterno.aliquotaMargemStGradeTributaria = aliquotaMargemSt
    End Sub

    Private Sub ObterReducaoIcms(Optional reducaoIcms As Decimal = 0)
        CamposCalculoInterno.reducaoIcmsGradeTributaria = reducaoIcms
    End Sub

    Private Sub ObterReducaoIcmsSt(Optional reducaoIcmsSt As Decimal = 0)
        CamposCalculoInterno.reducaoIcmsStGradeTributaria = reducaoIcmsSt
    End Sub

    Private Sub ObterAliquotaIcms(Optional aliquotaIcms As Decimal = 0)
        CamposCalculoInterno.aliquotaIcmsGradeTributaria = aliquotaIcms
    End Sub

    ''' <summary>
    ''' Uses TBL_CME for the current cme. When its X_SITTRIBUTARIA flag is false, aliquotaIcmsSubs
    ''' and margemSt are cleared, so a later pass through the setters carries no ST rate or margin.
    ''' </summary>
    Private Sub Bloqueia_Aliquota_ICMS()
        Dim Tipo_IE As Long
        Dim X_ICMS_Contrib As Boolean

        Try

            If Not IsNumeric(cme) Then Exit Sub

            Tipo_IE = 0

            Application.DoEvents()

            ' A client whose NR_IE is the literal ISENTO gets Tipo_IE 0. Any other value, or a
            ' non-numeric client code, gives Tipo_IE 1.
            If IsNumeric(txt_Cliente.Text) AndAlso Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_IE", "TBL_ENTIDADES", "CD_ENTIDADE = " & txt_Cliente.Text, "", "") = "ISENTO" Then
                Tipo_IE = 0
            Else
                Tipo_IE = 1
            End If

            If Tipo_IE = 1 Then
                'Contribuinte
                X_ICMS_Contrib = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_ICMS_CONTRIBUINTE", "TBL_CME", "CD_CME = " & cme, "", "")
            Else
                'Nao Contribuinte
                X_ICMS_Contrib = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_ICMS_NAO_CONTRIBUINTE", "TBL_CME", "CD_CME = " & cme, "", "")
            End If

            Dim X_ST As Boolean

            ' The lookup result is converted to Boolean implicitly; a value that can't be
            ' converted raises an error, which the Catch reports.
            X_ST = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_SITTRIBUTARIA", "TBL_CME", "CD_CME = " & cme, "", "")

            If Not X_ST Then
                aliquotaIcmsSubs = Nothing
                margemSt = Nothing
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
