' Fills fields on the service billing form by querying the database through the shared ADO
' connection CnBanco. Each query runs through Abrir_RecordSet on a client-side cursor, and any
' exception goes to Trata_Erros. Busca_Natureza finds a CME code for the service by trying sources
' in a fixed order: ObterCodigoNatureza first, then three recordset lookups. At each recordset
' level it compares Busca_UF_Cliente with Busca_UF_Filial to choose between the _DUF and _FUF
' columns. The other routines load the header entity's seller and a company setting that is kept
' in Usa_Controle_Natureza_Estoque.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports System.ComponentModel
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.DBO

Partial Public Class frm_Notas_Faturamento_Servicos
    Inherits System.Windows.Forms.Form

#Region "Funções Anteriores"
    ''' <summary>
    ''' Returns the branch UF tied to the launch in ed_Lancamento, or an empty string after
    ''' reporting any error to Trata_Erros.
    ''' </summary>
    Private Function Busca_UF_Filial() As String
        Try
            st_Status.Text = "Aguarde... Buscando UF Filial."
            Application.DoEvents()

            Dim cryRs As New ADODB.Recordset
            Dim cryRs1 As ADODB.Recordset
            Dim strSQL As String

            ' Both variables point to the same Recordset object, so the connection and cursor set
            ' through cryRs1 apply to the cryRs that Abrir_RecordSet opens.
            cryRs1 = cryRs

            cryRs1.ActiveConnection = CnBanco
            cryRs1.CursorLocation = CursorLocationEnum.adUseClient

            ' Val turns empty or non-numeric launch text into 0, so the query still runs and
            ' simply matches that value.
            strSQL = "SELECT DS_UF FROM DBO.SEL_PESQUISA_UF_FILIAL_NOTA_FATURAMENTO " &
                "WHERE (CD_LANCAMENTO = " & Val(Me.ed_Lancamento.Text) & ")"
            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, cryRs, strSQL)

            strSQL = String.Empty
            Try
                ' Only the first row is read; with no row, reading the field raises an error,
                ' which the outer Catch turns into an empty string.
                Busca_UF_Filial = cryRs1.Fields!DS_UF.Value
            Finally
                ' The Finally closes the recordset on both success and failure, before the outer
                ' Catch runs.
                cryRs1.Close()
            End Try

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Sets txt_CME from the first source that gives a numeric code: ObterCodigoNatureza, then the
    ''' company/branch view, then the material row, then the material's subgroup; it always ends by
    ''' validating txt_CME, unless the service code is non-numeric or an error is caught.
    ''' </summary>
    Private Sub Busca_Natureza()
        Try
            Dim materialCodigo = txt_Servico.Text

            ' A non-numeric service code leaves the routine at once, so no validation runs and the
            ' status text is not changed.
            If Not IsNumeric(materialCodigo) Then
                Exit Sub
            End If

            ' CInt raises an error on non-numeric client text; that error is handled by the Catch
            ' below, which skips every later lookup.
            Dim cmeCodigo = ObterCodigoNatureza(CInt(ed_Cliente.Text), Codigo_Filial, Codigo_Empresa, CInt(materialCodigo))

            ' A code found here goes straight to txt_CME_Validating and the "Pronto." status at the end.
            If cmeCodigo IsNot Nothing Then
                txt_CME.Text = cmeCodigo
                GoTo Atribui_CME_Campos_Tela
            End If

            Dim strSQL As String = ""
            Dim Recset_CME_Empresa As ADODB.Recordset

            '--------------------------------------------------------------------------------------------------------------------------------------------------
            ' Busca CME Customizado para Empresa Filial para o Material
            '--------------------------------------------------------------------------------------------------------------------------------------------------
            Recset_CME_Empresa = New ADODB.Recordset
            Dim Rc_Nat_Comp As ADODB._Recordset = Recset_CME_Empresa

            Rc_Nat_Comp.ActiveConnection = CnBanco
            Rc_Nat_Comp.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ' The branch comes from ed_Filial on the frm_Notas_Faturamento_NFSe form, not from
            ' Codigo_Filial; non-numeric text there puts NULL into the branch comparison instead
            ' of a number.
            strSQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS_CME_EMPRESA " &
                $"WHERE CD_MATERIAL = {materialCodigo} AND CD_EMPRESA = {Codigo_Empresa} AND " &
                $"(CD_FILIAL = {If(IsNumeric(frm_Notas_Faturamento_NFSe.ed_Filial.Text), Val(frm_Notas_Faturamento_NFSe.ed_Filial.Text).ToString(), "NULL")} OR CD_FILIAL Is NULL)"

            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Recset_CME_Empresa, strSQL)

            '-------------------------------------------------------------------------------------------------
            strSQL = String.Empty
            '--------------------------------------------------------------------------------------------------
            If Rc_Nat_Comp.RecordCount > 0 Then
                ' Both UF lookups run again at each level; for example, client "SP" with branch
                ' "SP" takes CD_CME_DUF, and client "RJ" with branch "SP" takes CD_CME_FUF. Two
                ' empty results from failed lookups also count as equal.
                If Busca_UF_Cliente() = Busca_UF_Filial() Then ' MESMA UF
                    If IsNumeric(Rc_Nat_Comp.Fields!CD_CME_DUF.Value) Then
                        txt_CME.Text = Rc_Nat_Comp.Fields!CD_CME_DUF.Value
                        lbl_CME.Text = Rc_Nat_Comp.Fields!DS_CME_DUF.Value

                        ' At this level Tab is sent only while txt_CME is enabled, and the
                        ' description comes straight from the view's DS_CME columns.
                        If txt_CME.Enabled = True Then
                            SendKeys.Send("{TAB}")
                        End If

                        ' Only this level clears txt_DescCampo before jumping to validation.
                        txt_DescCampo = ""

                        Rc_Nat_Comp.Close()
                        Recset_CME_Empresa = Nothing

                        GoTo Atribui_CME_Campos_Tela
                    End If
                Else ' UF DIFERENTE
                    If IsNumeric(Rc_Nat_Comp.Fields!CD_CME_FUF.Value) Then
                        txt_CME.Text = Rc_Nat_Comp.Fields!CD_CME_FUF.Value
                        lbl_CME.Text = Rc_Nat_Comp.Fields!DS_CME_FUF.Value

                        If txt_CME.Enabled = True Then
                            SendKeys.Send("{TAB}")
                        End If

                        txt_DescCampo = ""

                        Rc_Nat_Comp.Close()
                        Recset_CME_Empresa = Nothing
                        GoTo Atribui_CME_Campos_Tela
                    End If
                End If
            End If
            'Fim busca CME Customizado para Empresa Filial

            '------------------------------------------------------------------------------------------------
            'Busca CME do Material
            '------------------------------------------------------------------------------------------------

            Dim Rs_Nat_Comp_Bs As ADODB.Recordset
            ' This is reached when the view returned no row or the chosen column was not numeric,
            ' so the recordset is closed before the next source is tried.
            Rc_Nat_Comp.Close()
            Rc_Nat_Comp = Nothing

            Rs_Nat_Comp_Bs = New ADODB.Recordset
            Dim Rc_Nat_Comp_Bs As ADODB._Recordset = Rs_Nat_Comp_Bs

            Rc_Nat_Comp_Bs.ActiveConnection = CnBanco
            Rc_Nat_Comp_Bs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            ' Second level: the codes stored on the material record itself.
            strSQL = "Select CD_CME_DUF, CD_CME_FUF FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = " & materialCodigo & ""
            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rs_Nat_Comp_Bs, strSQL)
            strSQL = String.Empty

            '-------------------------------------------------------------------------------------------------------------------
            If Rc_Nat_Comp_Bs.RecordCount > 0 Then
                If Busca_UF_Cliente() = Busca_UF_Filial() Then  ' MESMA UF
                    If IsNumeric(Rc_Nat_Comp_Bs.Fields!CD_CME_DUF.Value) Then
                        txt_CME.Text = Rc_Nat_Comp_Bs.Fields!CD_CME_DUF.Value
                        ' At this level the description is fetched from TBL_CME only when txt_CME
                        ' is disabled, while Tab is sent in every case.
                        If txt_CME.Enabled = False Then
                            lbl_CME.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_CME", "TBL_CME", "CD_CME = " & txt_CME.Text, "", "")
                        End If
                        SendKeys.Send("{TAB}")
                        Rc_Nat_Comp_Bs.Close()
                        Rs_Nat_Comp_Bs = Nothing
                        GoTo Atribui_CME_Campos_Tela
                    End If
                Else
                    If IsNumeric(Rc_Nat_Comp_Bs.Fields!CD_CME_FUF.Value) Then
                        txt_CME.Text = Rc_Nat_Comp_Bs.Fields!CD_CME_FUF.Value
                        If txt_CME.Enabled = False Then
                            lbl_CME.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_CME", "TBL_CME", "CD_CME = " & txt_CME.Text, "", "")
                        End If
                        SendKeys.Send("{TAB}")
                        Rc_Nat_Comp_Bs.Close()
                        Rs_Nat_Comp_Bs = Nothing
                        GoTo Atribui_CME_Campos_Tela
                    End If
                End If
            End If

            'Fim Busca CME do Material
            '----------------------------------------------------------------------------------------------------------------------------------------------------
            'Busca CME Subgrupo
            '---------------------------------------------------------------------------------------------------------------------------------------------------
            Dim Rs_Nat_Comp_SubG As ADODB.Recordset
            Rc_Nat_Comp_Bs.Close()
            Rc_Nat_Comp_Bs = Nothing

            Rs_Nat_Comp_SubG = New ADODB.Recordset
            Dim Rc_Nat_Comp_SubG As ADODB._Recordset = Rs_Nat_Comp_SubG

            Rc_Nat_Comp_SubG.ActiveConnection = CnBanco
            Rc_Nat_Comp_SubG.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            ' Third level: the inner join returns no row when the material's subgroup has no match
            ' in TBL_MATERIAIS_SUBGRUPO, and the routine then falls through with no code.
            strSQL = "Select dbo.TBL_MATERIAIS.CD_MATERIAL, dbo.TBL_MATERIAIS_SUBGRUPO.CD_CME_DUF, " &
                     "dbo.TBL_MATERIAIS_SUBGRUPO.CD_CME_FUF FROM dbo.TBL_MATERIAIS " &
                     "INNER JOIN dbo.TBL_MATERIAIS_SUBGRUPO On dbo.TBL_MATERIAIS.CD_SUBGRUPO = dbo.TBL_MATERIAIS_SUBGRUPO.CD_SUBGRUPO " &
                     "WHERE dbo.TBL_MATERIAIS.CD_MATERIAL = " & materialCodigo & ""
            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rs_Nat_Comp_SubG, strSQL)
            strSQL = String.Empty

            '-------------------------------------------------------------------------------------------------------------------
            If Rc_Nat_Comp_SubG.RecordCount > 0 Then
                If Busca_UF_Cliente() = Busca_UF_Filial() Then  ' MESMA UF
                    If IsNumeric(Rc_Nat_Comp_SubG.Fields!CD_CME_DUF.Value) Then
                        txt_CME.Text = Rc_Nat_Comp_SubG.Fields!CD_CME_DUF.Value
                        If txt_CME.Enabled = False Then
                            lbl_CME.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_CME", "TBL_CME", "CD_CME = " & txt_CME.Text, "", "")
                        End If
                        SendKeys.Send("{TAB}")
                        Rc_Nat_Comp_SubG.Close()
                        Rs_Nat_Comp_SubG = Nothing
                        GoTo Atribui_CME_Campos_Tela
                    End If
                Else
                    If IsNumeric(Rc_Nat_Comp_SubG.Fields!CD_CME_FUF.Value) Then
                        txt_CME.Text = Rc_Nat_Comp_SubG.Fields!CD_CME_FUF.Value
                        If txt_CME.Enabled = False Then
                            lbl_CME.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_CME", "TBL_CME", "CD_CME = " & txt_CME.Text, "", "")
                        End If
                        SendKeys.Send("{TAB}")
                        Rc_Nat_Comp_SubG.Close()
                        Rs_Nat_Comp_SubG = Nothing
                        GoTo Atribui_CME_Campos_Tela
                    End If
                End If
            End If
            ' No source gave a numeric code, so txt_CME keeps whatever it held before and is still
            ' validated below.
            Rc_Nat_Comp_SubG.Close()
            Rc_Nat_Comp_SubG = Nothing
            '------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
Atribui_CME_Campos_Tela:
            ' The handler is called directly with a fresh CancelEventArgs, and any Cancel flag it
            ' sets is not read here.
            txt_CME_Validating(Me, New System.ComponentModel.CancelEventArgs)
            st_Status.Text = "Pronto."
            Application.DoEvents()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento:  " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Gets the output CME from the tax grid for the launch; otherwise it reads the
    ''' company/branch/material table, choosing the column by comparing the client's state with the
    ''' branch entity's state.
    ''' </summary>
    Private Function ObterCodigoNatureza(codigoCliente As Integer, codigoFilial As Integer, codigoEmpresa As Integer, codigoMaterial As Integer) As Integer?
        ' CInt raises an error on a non-numeric launch number, and that error reaches the caller's
        ' Catch.
        Dim natureza = New BuscaGradeTributariaServico(_contexto, OrigemPagamento.VendaDuplicata, CInt(ed_Lancamento.Text), Nothing).Buscar(codigoMaterial)
        ' A grid result with CodigoCmeSaida equal to 0 counts as no result, and the table query
        ' below is used instead.
        If Not IsNothing(natureza) AndAlso natureza.CodigoCmeSaida <> 0 Then
            Return natureza.CodigoCmeSaida
        End If

        Dim cliente = _entidadeServico.BuscarEntidadeCidade(codigoCliente)
        ' The branch's own entity code is needed because the state is read from entities, not from
        ' the branch row.
        Dim codigoEntidadeFilial = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)($"SELECT CD_ENTIDADE FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {codigoFilial}")

        Dim filial = _entidadeServico.BuscarEntidadeCidade(codigoEntidadeFilial)

        Dim campoCmeUf = If(cliente.CodigoEstado = filial.CodigoEstado, "CD_CME_DUF", "CD_CME_FUF")

        ' Unlike the view query in Busca_Natureza, this needs an exact match on CD_FILIAL and uses
        ' Codigo_Filial; a Nothing result sends Busca_Natureza on to its recordset levels.
        Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer?)($"SELECT {campoCmeUf} FROM TBL_MATERIAIS_CME_EMPRESA WHERE CD_EMPRESA = {codigoEmpresa} AND CD_FILIAL = {codigoFilial} AND CD_MATERIAL = {codigoMaterial}")
    End Function
#End Region

#Region "Funções Refatoradas"
    ''' <summary>
    ''' Fills txt_Vendedor and lbl_Vendedor with the seller of the header entity, but only when that
    ''' seller may work in the current branch.
    ''' </summary>
    Private Sub Get_Vendedor_Cliente()
        Try
            Dim cryRs As New ADODB.Recordset
            Dim cryRs1 As ADODB.Recordset
            Dim strSQL As String

            cryRs1 = cryRs

            cryRs1.ActiveConnection = CnBanco
            cryRs1.CursorLocation = CursorLocationEnum.adUseClient

            ' For branch 5 the filter accepts NULL, '5', and lists such as '3;5' or '5;8'.
            ' Matching is by whole list entries, so '3;51' is not accepted.
            strSQL = "SELECT DBO.TBL_ENTIDADES.CD_ENTIDADE, DBO.TBL_ENTIDADES.CD_VENDEDOR, TBL_ENTIDADES_1.DS_ENTIDADE " &
                "FROM DBO.TBL_ENTIDADES INNER JOIN DBO.TBL_ENTIDADES AS TBL_ENTIDADES_1 " &
                "ON DBO.TBL_ENTIDADES.CD_VENDEDOR = TBL_ENTIDADES_1.CD_ENTIDADE " &
                "WHERE (DBO.TBL_ENTIDADES.CD_ENTIDADE = " & Val(Me.Dados_Cabecalho.Cod_Entidade.Text) & ") AND " &
                "(TBL_ENTIDADES_1.DS_FILIAIS_ACESSO IS NULL OR TBL_ENTIDADES_1.DS_FILIAIS_ACESSO = '" & Codigo_Filial & "' " &
                "OR ';' + TBL_ENTIDADES_1.DS_FILIAIS_ACESSO + ';' " &
                "LIKE '%;" & Codigo_Filial & ";%')"
            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, cryRs, strSQL)
            strSQL = String.Empty

            ' With no matching row, both seller fields keep their earlier values; with several
            ' rows, only the first is used.
            If cryRs1.RecordCount > 0 Then
                txt_Vendedor.Text = cryRs1.Fields!CD_VENDEDOR.Value
                lbl_Vendedor.Text = cryRs1.Fields!DS_ENTIDADE.Value
            End If
            cryRs1.Close()
            cryRs = Nothing
            cryRs1 = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Reads the company flag and stores it as 1 or 0 in Usa_Controle_Natureza_Estoque for other
    ''' code to check.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()
        Try
            st_Status.Text = "Aguarde... Carregando Configurações Empresa."
            Application.DoEvents()

            Dim cryRs As New ADODB.Recordset
            Dim cryRs1 As ADODB.Recordset
            Dim strSQL As String

            cryRs1 = cryRs

            cryRs1.ActiveConnection = CnBanco
            cryRs1.CursorLocation = CursorLocationEnum.adUseClient

            strSQL = "SELECT X_NATUREZA_ESTOQUE_USUARIO FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & Codigo_Empresa
            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, cryRs, strSQL)
            strSQL = String.Empty

            ' Only a stored true value gives 1; any other value that compares as not true gives 0.
            If cryRs1.Fields!X_NATUREZA_ESTOQUE_USUARIO.Value = True Then
                Me.Usa_Controle_Natureza_Estoque = 1
            Else
                Me.Usa_Controle_Natureza_Estoque = 0
            End If

            cryRs1.Close()
            cryRs = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
