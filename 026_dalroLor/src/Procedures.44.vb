' Fills the tax fields of an order item held in an Impostos_Produtos_Pedido_FichaT object, reading
' rates from the database and writing them back into that same object.
' Get_Aliquota_Impostos_Produtos_Pedido_FichaTecnica first tries the tax grid from
' Get_Grade_Tributaria. Only when the grid yields no row does it call
' Busca_Natureza_Impostos_Produtos_Pedidos_FichaT to pick a CME code, and then it derives the ICMS
' rate and ST margin from the entity, the CME flags and the material. Busca_Natureza walks a chain
' of fallback views until a numeric CME code turns up, choosing in-state or out-of-state columns
' by comparing the order UF with the branch UF. Both methods share the global connection CnBanco
' and the company code Codigo_Empresa, and both report failures through Trata_Erros instead of
' raising them.
Imports ADODB
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.BD

Partial Public Module Procedures

    ''' <summary>
    ''' Changes Impostos_Produtos in place, and fields the method does not reach keep what the
    ''' caller passed in. This matters because later checks test the incoming Aliquota_ICMS and
    ''' Pr_Reducao_ICMS.
    ''' </summary>
    Private Sub Get_Aliquota_Impostos_Produtos_Pedido_FichaTecnica(Impostos_Produtos As Impostos_Produtos_Pedido_FichaT, Form As Form)

        Try

            Dim Ds_Dados_Grade As DataSet

            Dim Cod_UF_Filial As String

            Dim Mt_Calc_ST As Long

            Dim Mt_Calc_ST_Base As Long

            ' A non-numeric product code leaves the object untouched, since the queries below
            ' concatenate Produto into SQL as a number.
            If IsNumeric(Impostos_Produtos.Produto) = False Then Exit Try

            ' The branch UF and both ST method flags come from the same branch row, keyed by
            ' CD_FILIAL plus the global Codigo_Empresa. The UF is later compared with
            ' Impostos_Produtos.UF to tell in-state sales from out-of-state ones.
            Cod_UF_Filial = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Form.Name, "DS_UF", "SEL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Impostos_Produtos.Cod_Filial & " AND CD_EMPRESA = " & Codigo_Empresa)

            ' Mt_Calc_ST = 1 reads ST margins from the material row. Any other value uses the
            ' per-state margin view at the end of the fallback block.
            Mt_Calc_ST = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Form.Name, "NR_METODO_CALCULO_ST", "SEL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Impostos_Produtos.Cod_Filial & " AND CD_EMPRESA = " & Codigo_Empresa)

            Mt_Calc_ST_Base = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Form.Name, "NR_METODO_CALCULO_ST_BASE", "SEL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Impostos_Produtos.Cod_Filial & " AND CD_EMPRESA = " & Codigo_Empresa)

            Ds_Dados_Grade = New DataSet

            ' The grid lookup is keyed on entity, product and destination UF, and only the first
            ' row of its first table is read.
            Ds_Dados_Grade = Get_Grade_Tributaria(Form, "", Impostos_Produtos.Entidade, Impostos_Produtos.Produto, Impostos_Produtos.UF, False, 0, 0)

            Dim Encontrou As Boolean = False

            ' IPI comes straight from the material and is set on every path past the numeric
            ' check, with 0D passed as the fallback value.
            Impostos_Produtos.AL_IPI = retornarValorConsulta(Of Decimal)($"SELECT AL_IPI FROM TBL_MATERIAIS WHERE CD_MATERIAL = {Impostos_Produtos.Produto} ", 0D, False)

            If Ds_Dados_Grade.Tables.Count > 0 Then

                If Ds_Dados_Grade.Tables(0).Rows.Count > 0 Then

                    ' The CME is copied from the grid only when its code is numeric, so a blank
                    ' grid code keeps the CME the caller supplied.
                    If IsNumeric(Ds_Dados_Grade.Tables(0).Rows(0).Item("CD_CME_SAIDA").ToString) = True Then

                        Impostos_Produtos.Cod_CME = Ds_Dados_Grade.Tables(0).Rows(0).Item("CD_CME_SAIDA").ToString

                        Impostos_Produtos.Ds_CME = Ds_Dados_Grade.Tables(0).Rows(0).Item("DS_CME_SAIDA").ToString

                    End If

                    ' A positive grid reduction wins, while a zero falls back to Validar_Reducao,
                    ' which receives the current reduction and returns the value to keep. CDbl on
                    ' a blank column throws, and the outer Catch then reports it with the later
                    ' fields left unset.
                    If CDbl(Ds_Dados_Grade.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMS").ToString) > 0 Then

                        Impostos_Produtos.Pr_Reducao_ICMS = Ds_Dados_Grade.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMS").ToString

                    Else

                        Impostos_Produtos.Pr_Reducao_ICMS = Validar_Reducao(Form, Impostos_Produtos.Produto, Impostos_Produtos.Pr_Reducao_ICMS)

                    End If

                    ' ST reduction, margin, ICMS and ICMS-ST are copied even when they are zero,
                    ' unlike PIS and COFINS below.
                    Impostos_Produtos.Pr_Reducao_ICMS_ST = Ds_Dados_Grade.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMSST").ToString

                    Impostos_Produtos.Aliquota_Margem_ST = Ds_Dados_Grade.Tables(0).Rows(0).Item("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString

                    Impostos_Produtos.Aliquota_ICMS = Ds_Dados_Grade.Tables(0).Rows(0).Item("AL_ICMS").ToString

                    Impostos_Produtos.Aliquota_ICMS_ST = Ds_Dados_Grade.Tables(0).Rows(0).Item("AL_ICMS_SUBST").ToString

                    ' PIS and COFINS overwrite the object only when the grid rate is positive, so
                    ' a grid rate of 0 leaves the caller's rates in place.
                    If CDbl(Ds_Dados_Grade.Tables(0).Rows(0).Item("AL_PIS").ToString) > 0 Then

                        Impostos_Produtos.Al_PIS = Ds_Dados_Grade.Tables(0).Rows(0).Item("AL_PIS").ToString

                    End If

                    If CDbl(Ds_Dados_Grade.Tables(0).Rows(0).Item("AL_COFINS").ToString) > 0 Then

                        Impostos_Produtos.Al_COFINS = Ds_Dados_Grade.Tables(0).Rows(0).Item("AL_COFINS").ToString

                    End If

                    ' Marks the grid result as found, so the whole fallback block below is
                    ' skipped.
                    Encontrou = True

                Else

                    ' With an empty grid result, only the ICMS reduction is resolved here, and the
                    ' rates are left to the fallback block.
                    Impostos_Produtos.Pr_Reducao_ICMS = Validar_Reducao(Form, Impostos_Produtos.Produto, Impostos_Produtos.Pr_Reducao_ICMS)

                End If

            Else

                Impostos_Produtos.Pr_Reducao_ICMS = Validar_Reducao(Form, Impostos_Produtos.Produto, Impostos_Produtos.Pr_Reducao_ICMS)

            End If

            If Encontrou = False Then

                ' Must run first, because it sets Cod_CME, which the TBL_CME flag lookups below
                ' filter on.
                Busca_Natureza_Impostos_Produtos_Pedidos_FichaT(Form, Impostos_Produtos)

                Dim Cd_Tipo_Contribuicao_Tributacao As Long = 0, Ds_Contribuicao_ICMS As String = "", Cd_Tributacao As Long = 0, Cmd As String = ""

                ' The client-side cursor on the shared CnBanco gives a usable RecordCount once the
                ' recordset is opened.
                Dim Rst As New Recordset

                Try

                With Rst

                    .ActiveConnection = CnBanco

                    .CursorLocation = CursorLocationEnum.adUseClientBatch

                    Cmd = "SELECT NR_IE, CD_TRIBUTACAO FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & Impostos_Produtos.Entidade

                    ' Reads the entity's state registration and tax regime code. The Finally hands
                    ' the recordset to Fechar_Recordset even if reading the fields throws.
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, "", 0, Rst, Cmd)

                    Cmd = String.Empty

                    If .RecordCount > 0 Then

                        Ds_Contribuicao_ICMS = .Fields("NR_IE").Value.ToString()

                        Cd_Tributacao = .Fields("CD_TRIBUTACAO").Value

                    Else

                        ' An entity with no row is treated like one whose registration reads
                        ' ISENTO, and its Cd_Tributacao stays 0.
                        Ds_Contribuicao_ICMS = "ISENTO"

                    End If

                    .Close()

                End With

                Finally

                    Fechar_Recordset(Rst)

                End Try

                Rst = Nothing

                ' Only the exact text ISENTO marks a non-contributor, and any other value counts
                ' as a contributor, even an empty registration. Example: NR_IE "123456" gives type
                ' 1, so the X_ICMS_CONTRIBUINTE flag of the CME is read.
                If Ds_Contribuicao_ICMS = "ISENTO" Then

                    Cd_Tipo_Contribuicao_Tributacao = 0

                Else

                    Cd_Tipo_Contribuicao_Tributacao = 1

                End If

                Dim Erro_NF_VDA As Boolean = False

                If Cd_Tipo_Contribuicao_Tributacao = 1 Then

                    ' The CME's contributor or non-contributor flag decides whether the ICMS rate
                    ' is recomputed from the material and the order.
                    Erro_NF_VDA = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Form.Name, "X_ICMS_CONTRIBUINTE", "TBL_CME", "CD_CME = " & Impostos_Produtos.Cod_CME, "", "")

                Else

                    Erro_NF_VDA = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Form.Name, "X_ICMS_NAO_CONTRIBUINTE", "TBL_CME", "CD_CME = " & Impostos_Produtos.Cod_CME, "", "")

                End If

                If Erro_NF_VDA = True Then

                    ' For an in-state sale, the material's own in-state rate replaces
                    ' Aliquota_ICMS first, and the order-level rate is consulted only when that
                    ' result is 0 or less.
                    If Impostos_Produtos.UF = Cod_UF_Filial Then

                        Impostos_Produtos.Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Form.Name, "AL_ICMS_DENTRO_UF", "TBL_MATERIAIS", "CD_MATERIAL = " & Impostos_Produtos.Produto)

                        ' Since the UFs already match in this branch, a material rate of 0 or less
                        ' leads to the order's AL_ICMS_DENTRO from SEL_PESQUISA_UF_FILIAL_PEDIDOS.
                        If CDbl(Impostos_Produtos.Aliquota_ICMS) <= 0 Then

                            If Impostos_Produtos.UF = Cod_UF_Filial Then

                                Impostos_Produtos.Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Form.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_PEDIDOS", "CD_PEDIDO = " & Impostos_Produtos.Cod_Lancamento)

                            Else

                                If Cd_Tipo_Contribuicao_Tributacao = 1 Then

                                    Impostos_Produtos.Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Form.Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_FILIAL_PEDIDOS", "CD_PEDIDO = " & Impostos_Produtos.Cod_Lancamento)

                                Else

                                    Impostos_Produtos.Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Form.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_PEDIDOS", "CD_PEDIDO = " & Impostos_Produtos.Cod_Lancamento)

                                End If

                            End If

                        End If

                    Else

                        ' For an out-of-state sale, a positive rate carried in from the caller is
                        ' kept. Otherwise contributors get the order's AL_ICMS_FORA and
                        ' non-contributors get AL_ICMS_DENTRO. Example: differing UF, incoming
                        ' rate 0 and type 1 give AL_ICMS_FORA.
                        If CDbl(Impostos_Produtos.Aliquota_ICMS) <= 0 Then

                            If Impostos_Produtos.UF = Cod_UF_Filial Then

                                Impostos_Produtos.Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Form.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_PEDIDOS", "CD_PEDIDO = " & Impostos_Produtos.Cod_Lancamento)

                            Else

                                If Cd_Tipo_Contribuicao_Tributacao = 1 Then

                                    Impostos_Produtos.Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Form.Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_FILIAL_PEDIDOS", "CD_PEDIDO = " & Impostos_Produtos.Cod_Lancamento)

                                Else

                                    Impostos_Produtos.Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Form.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_PEDIDOS", "CD_PEDIDO = " & Impostos_Produtos.Cod_Lancamento)

                                End If

                            End If

                        End If

                    End If

                End If

                ' The flag variable is reused for the CME's ST flag, and when this flag is false
                ' the ST margin stays as passed in.
                Erro_NF_VDA = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Form.Name, "X_SITTRIBUTARIA", "TBL_CME", "CD_CME = " & Impostos_Produtos.Cod_CME)

                If Erro_NF_VDA = True Then

                    ' Mt_Calc_ST_Base does not change the outcome here, because both of its
                    ' branches apply the same margin rule.
                    If Mt_Calc_ST = 1 Then

                        If Mt_Calc_ST_Base = 1 Then

                            ' Tax regime code 4 on an in-state sale reads the material's _SIMPLES
                            ' margin, and every other combination reads the standard margin.
                            ' Example: Cd_Tributacao 4 with the order UF equal to the branch UF
                            ' gives NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES, while 4 with a
                            ' different UF gives NR_MARGEM_SITUACAO_TRIBUTARIA.
                            If Cd_Tributacao = 4 Then

                                If Impostos_Produtos.UF = Cod_UF_Filial Then

                                    Impostos_Produtos.Aliquota_Margem_ST = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Form.Name, "NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES", "TBL_MATERIAIS", "CD_MATERIAL = " & Impostos_Produtos.Produto)

                                Else

                                    Impostos_Produtos.Aliquota_Margem_ST = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Form.Name, "NR_MARGEM_SITUACAO_TRIBUTARIA", "TBL_MATERIAIS", "CD_MATERIAL = " & Impostos_Produtos.Produto)

                                End If

                            Else

                                Impostos_Produtos.Aliquota_Margem_ST = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Form.Name, "NR_MARGEM_SITUACAO_TRIBUTARIA", "TBL_MATERIAIS", "CD_MATERIAL = " & Impostos_Produtos.Produto)

                            End If

                        Else

                            If Cd_Tributacao = 4 Then

                                If Impostos_Produtos.UF = Cod_UF_Filial Then

                                    Impostos_Produtos.Aliquota_Margem_ST = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Form.Name, "NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES", "TBL_MATERIAIS", "CD_MATERIAL = " & Impostos_Produtos.Produto)

                                Else

                                    Impostos_Produtos.Aliquota_Margem_ST = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Form.Name, "NR_MARGEM_SITUACAO_TRIBUTARIA", "TBL_MATERIAIS", "CD_MATERIAL = " & Impostos_Produtos.Produto)

                                End If

                            Else

                                Impostos_Produtos.Aliquota_Margem_ST = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Form.Name, "NR_MARGEM_SITUACAO_TRIBUTARIA", "TBL_MATERIAIS", "CD_MATERIAL = " & Impostos_Produtos.Produto)

                            End If

                        End If

                    Else

                        ' The per-state margin is filtered by the destination UF, with single
                        ' quotes doubled so the value stays inside its SQL literal.
                        Impostos_Produtos.Aliquota_Margem_ST = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Form.Name, "NR_MARGEM_SITUACAO_TRIBUTARIA", "SEL_MATERIAIS_MARGEM_ST_ESTADOS", "CD_MATERIAL = " & Impostos_Produtos.Produto & " AND DS_UF = '" & Replace(Impostos_Produtos.UF, "'", "''") & "'")

                    End If

                End If

            End If

        Catch ex As Exception

            ' Errors are reported with the method and form names and then swallowed, so the caller
            ' gets a partly filled object rather than an exception.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Form.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Writes only Cod_CME and Ds_CME, always as a pair. The first lookup runs whenever the product
    ''' is numeric, and each later level runs only while Cod_CME is still non-numeric.
    ''' </summary>
    Private Sub Busca_Natureza_Impostos_Produtos_Pedidos_FichaT(Form As Form, Impostos_Produtos As Impostos_Produtos_Pedido_FichaT)

        Try

            Dim Cmd As String = "", Cd_Subgrupo As String = CStr(0)

            ' Cd_Grupo holds the product code, and Cd_Subgrupo starts as "0" and is replaced only
            ' by the SEL_MATERIAIS lookup.
            Dim Cd_Grupo As String = Impostos_Produtos.Produto

            Dim Rst As New Recordset

            With Rst

                .ActiveConnection = CnBanco

                .CursorLocation = CursorLocationEnum.adUseClientBatch

            End With

            ' The branch UF is compared at each level with the order UF: a match selects the DUF
            ' columns and a mismatch selects the FUF columns.
            Dim UF_FL As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Form.Name, "DS_UF", "SEL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Impostos_Produtos.Cod_Filial & " AND CD_EMPRESA = " & Codigo_Empresa)

            If IsNumeric(Cd_Grupo) = True Then

                With Rst

                    ' State 1 is adStateOpen, and the recordset is closed before each reuse
                    ' because an ADO recordset cannot be opened again while it is open.
                    If (.State = 1) Then

                        .Close()

                    End If

                    Cmd = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS_CME_EMPRESA WHERE CD_MATERIAL = " & Cd_Grupo & " AND CD_EMPRESA = " & Codigo_Empresa

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Form.Name, 0, Rst, Cmd)

                    Cmd = String.Empty

                    If .RecordCount > 0 Then

                        If Impostos_Produtos.UF = UF_FL Then

                            ' A non-numeric CME code at this level leaves both fields unchanged,
                            ' so a later level can still supply one.
                            If IsNumeric(.Fields("CD_CME_DUF").Value) Then

                                Impostos_Produtos.Cod_CME = .Fields("CD_CME_DUF").Value

                                Impostos_Produtos.Ds_CME = .Fields("DS_CME_DUF").Value

                            End If

                        Else

                            If IsNumeric(.Fields("CD_CME_FUF").Value) Then

                                Impostos_Produtos.Cod_CME = .Fields("CD_CME_FUF").Value

                                Impostos_Produtos.Ds_CME = .Fields("DS_CME_FUF").Value

                            End If

                        End If

                    End If

                End With

                ' IsNumeric returns a Boolean, and comparing it with 0 is true exactly when the
                ' code is not numeric.
                If IsNumeric(Impostos_Produtos.Cod_CME) = 0 Then

                    With Rst

                        If (.State = 1) Then

                            .Close()

                        End If

                        Cmd = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF, CD_SUBGRUPO FROM DBO.SEL_MATERIAIS WHERE CD_MATERIAL = " & Cd_Grupo

                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Form.Name, 0, Rst, Cmd)

                        Cmd = String.Empty

                        If .RecordCount > 0 Then

                            ' Concatenating an empty string turns a Null subgroup into "", which
                            ' Val later reads as 0.
                            Cd_Subgrupo = .Fields("CD_SUBGRUPO").Value & ""

                            If Impostos_Produtos.UF = UF_FL Then

                                If IsNumeric(.Fields("CD_CME_DUF").Value) Then

                                    Impostos_Produtos.Cod_CME = .Fields("CD_CME_DUF").Value

                                    Impostos_Produtos.Ds_CME = .Fields("DS_CME_DUF").Value

                                End If

                            Else

                                If IsNumeric(.Fields("CD_CME_FUF").Value) Then

                                    Impostos_Produtos.Cod_CME = .Fields("CD_CME_FUF").Value

                                    Impostos_Produtos.Ds_CME = .Fields("DS_CME_FUF").Value

                                End If

                            End If

                        End If

                    End With

                End If

                If IsNumeric(Impostos_Produtos.Cod_CME) = 0 Then

                    With Rst

                        If (.State = 1) Then

                            .Close()

                        End If

                        ' If the material lookup found no row, Cd_Subgrupo is still "0" and the
                        ' query asks for subgroup 0.
                        Cmd = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = " & Val(Cd_Subgrupo)

                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Form.Name, 0, Rst, Cmd)

                        Cmd = String.Empty

                        If .RecordCount > 0 Then

                            If Impostos_Produtos.UF = UF_FL Then

                                If IsNumeric(.Fields("CD_CME_DUF").Value) Then

                                    Impostos_Produtos.Cod_CME = .Fields("CD_CME_DUF").Value

                                    Impostos_Produtos.Ds_CME = .Fields("DS_CME_DUF").Value

                                End If

                            Else

                                If IsNumeric(.Fields("CD_CME_FUF").Value) Then

                                    Impostos_Produtos.Cod_CME = .Fields("CD_CME_FUF").Value

                                    Impostos_Produtos.Ds_CME = .Fields("DS_CME_FUF").Value

                                End If

                            End If

                        End If

                    End With

                End If

                If IsNumeric(Impostos_Produtos.Cod_CME) = 0 Then

                    With Rst

                        If (.State = 1) Then

                            .Close()

                        End If

                        ' As the last fallback, the branch row's own CME pair is used, with the
                        ' same DUF/FUF choice as the other levels.
                        Cmd = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Impostos_Produtos.Cod_Filial & " AND CD_EMPRESA = " & Codigo_Empresa

                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Form.Name, 0, Rst, Cmd)

                        Cmd = String.Empty

                        If .RecordCount > 0 Then

                            If Impostos_Produtos.UF = UF_FL Then

                                If IsNumeric(.Fields("CD_CME_DUF").Value) Then

                                    Impostos_Produtos.Cod_CME = .Fields("CD_CME_DUF").Value

                                    Impostos_Produtos.Ds_CME = .Fields("DS_CME_DUF").Value

                                End If

                            Else

                                If IsNumeric(.Fields("CD_CME_FUF").Value) Then

                                    Impostos_Produtos.Cod_CME = .Fields("CD_CME_FUF").Value

                                    Impostos_Produtos.Ds_CME = .Fields("DS_CME_FUF").Value

                                End If

                            End If

                        End If

                    End With

                End If

            End If

            ' Closes the recordset if a level left it open; the shared connection is not closed
            ' here.
            With Rst

                If .State = ObjectStateEnum.adStateOpen Then .Close()

            End With

            Rst = Nothing

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Form.Name)

        End Try

    End Sub

End Module
