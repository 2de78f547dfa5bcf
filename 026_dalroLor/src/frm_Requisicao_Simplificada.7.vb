' Works out the ICMS tax data for one product on the simplified requisition form and stores it in
' shared form fields: Cod_CME, Ds_CME, Ds_UF_Entidade, the ICMS and ICMS ST rates, their
' reductions and the ST margin. Get_Impostos is the entry point. It clears those fields, takes the
' entity's UF from the client label and asks Get_Grade_Tributaria for a tax grid row. When the
' grid returns no row, it falls back to Busca_Natureza, which picks a CME from a cascade of
' tables, and then to Get_Aliquota_ICMS, which picks a rate. The order matters: Busca_Natureza
' compares Ds_UF_Entidade, and Get_Aliquota_ICMS reads the Cod_CME that Busca_Natureza sets.
' Errors are passed to Trata_Erros, not rethrown, so the fields keep whatever values they had
' reached.
Imports dalroLor.Funcoes
Imports dalroLor.ConexaoBd
Imports dalroLor.Procedures
Imports dalroLor.Variaveis
Imports dalroLor.Const_Mivorio

Partial Public Class frm_Requisicao_Simplificada
    Inherits System.Windows.Forms.Form

    'Variaveis para validar cfop/cst

    Private Sub Get_Aliquota_ICMS(Cod_Produto)

        ' Sets Aliquota_ICMS using three things: the entity's contributor status, the CME's
        ' taxation flag, and whether the branch and the entity share a UF.
        Try

            ' A non-numeric product leaves Aliquota_ICMS untouched and skips Formata_Campos.
            If Not IsNumeric(Cod_Produto) Then Exit Sub

            Dim Contribuinte As Long
            Dim X_Contrib As String

            Contribuinte = 0

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Inscrição Estadual da Entidade."
            Application.DoEvents()

            Dim Cd_Entidade As Long
            ' The entity code is put into the filter only after it parses as a whole number. Any
            ' other text gives an empty X_Contrib, which is treated as a contributor below.
            If Long.TryParse(txt_Cliente.Text, Cd_Entidade) Then
                X_Contrib = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_IE", "TBL_ENTIDADES", "CD_ENTIDADE = " & Cd_Entidade.ToString(System.Globalization.CultureInfo.InvariantCulture))
            Else
                X_Contrib = String.Empty
            End If
            ' Only the exact text "ISENTO" marks a non-contributor. Empty, null-like or any other
            ' registration value counts as a contributor.
            If X_Contrib = "ISENTO" Then
                Contribuinte = 0
            Else
                Contribuinte = 1
            End If

            ' The CME taxation check runs only when Busca_Natureza or the tax grid has already
            ' left a numeric Cod_CME.
            If IsNumeric(Cod_CME) Then

                Dim X_TRIBUTADO As Boolean = False
                If Contribuinte = 1 Then
                    ' The CME row holds separate flags for contributors and non-contributors, and
                    ' the one read here matches the status found above.
                    X_TRIBUTADO = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_ICMS_CONTRIBUINTE", "TBL_CME", "CD_CME = " & Cod_CME)
                Else
                    X_TRIBUTADO = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_ICMS_NAO_CONTRIBUINTE", "TBL_CME", "CD_CME = " & Cod_CME)
                End If

                ' When the CME does not tax ICMS, the rate is forced to 0 and the fields are
                ' reformatted before leaving. This skips every UF-based lookup below.
                If X_TRIBUTADO = False Then ' NAO TRIBUTA ICMS NA CME

                    Aliquota_ICMS = 0
                    Formata_Campos()

                    Exit Sub

                End If

            End If

            ' Same-UF path: the material's own in-state rate is tried first.
            If Verifica_UF_Filial_Entidade(txt_Filial.Text, txt_Cliente.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Material."
                Application.DoEvents()

                Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO_UF", "TBL_MATERIAIS", "CD_MATERIAL = " & Cod_Produto)
                ' A null or non-numeric result becomes 0, so the comparison below always works on
                ' a number.
                If Not IsNumeric(Aliquota_ICMS) Then Aliquota_ICMS = 0

                ' A zero or negative material rate falls back to the order-based views, which are
                ' keyed by the order code in lbl_Cod.
                If Aliquota_ICMS <= 0 Then

                    If Verifica_UF_Filial_Entidade(txt_Filial.Text, txt_Cliente.Text) Then

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Filial."
                        Application.DoEvents()

                        Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_PEDIDOS", "CD_PEDIDO = " & lbl_Cod.Text)

                    Else

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Fora UF Filial."
                        Application.DoEvents()

                        ' Across UFs, contributors get the client view's AL_ICMS_FORA and
                        ' non-contributors get its AL_ICMS_DENTRO.
                        If Contribuinte = 1 Then
                            Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_CLIENTE_PEDIDOS", "CD_PEDIDO = " & lbl_Cod.Text)
                        Else
                            Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_PEDIDOS", "CD_PEDIDO = " & lbl_Cod.Text)
                        End If

                    End If

                End If

            Else

                ' Different-UF path: a lookup happens only when Aliquota_ICMS is not already
                ' positive. Get_Impostos resets it to "0", so a call from there always looks it
                ' up.
                If Aliquota_ICMS <= 0 Then

                    If Verifica_UF_Filial_Entidade(txt_Filial.Text, txt_Cliente.Text) Then

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Filial."
                        Application.DoEvents()

                        Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_PEDIDOS", "CD_PEDIDO = " & lbl_Cod.Text)

                    Else

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Fora UF Filial."
                        Application.DoEvents()

                        If Contribuinte = 1 Then
                            Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_CLIENTE_PEDIDOS", "CD_PEDIDO = " & lbl_Cod.Text)
                        Else
                            Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_PEDIDOS", "CD_PEDIDO = " & lbl_Cod.Text)
                        End If

                    End If

                End If

            End If

            ' Every path that gets past the product check reformats the fields, including the
            ' early exit for an untaxed CME above.
            Formata_Campos()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' The exception is reported with the method name and form name and is not rethrown, so
            ' the caller carries on with any partly updated rate.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Finds the CME for the product by trying four sources in turn: material per company,
    ''' material, material subgroup, then branch. The first numeric CME found wins and ends the
    ''' method.
    ''' </summary>
    Private Sub Busca_Natureza(Cod_Produto As String)

        Try

            ' The branch UF comes from the main form's status bar. It is compared with
            ' Ds_UF_Entidade, which Get_Impostos sets before calling here.
            Dim UF_FILIAL As String = frm_Principal.st_UF.Text

            frm_Principal.st_Status.Text = "Aguarde... Buscando Natureza - Conforme Configurações."
            Application.DoEvents()

            Dim SQL As String

            ' Holds the material's subgroup code, used later as the subgroup filter. If no
            ' material row is found it stays 0, so the subgroup query filters on 0.
            Dim X_CFOP_SAIDA As String = 0

            Dim RsCME As ADODB.Recordset

            Dim RsMaterial As ADODB.Recordset
            Dim RsSubGrupo As ADODB.Recordset
            Dim RsFilial As ADODB.Recordset

            'Por material padrao
            If IsNumeric(Cod_Produto) Then

                RsCME = New ADODB.Recordset

                With RsCME
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Cod_Produto is known to be numeric at this point, which is why it is
                    ' concatenated straight into the filter.
                    SQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS_CME_EMPRESA WHERE CD_MATERIAL = " & Cod_Produto & " AND CD_EMPRESA = " & Codigo_Empresa
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, RsCME, SQL)
                    SQL = String.Empty

                    If .RecordCount > 0 Then

                        ' Entity and branch in the same UF read the DUF columns, otherwise the FUF
                        ' columns. For example, an entity ending in "PR" with a branch UF of "PR"
                        ' takes CD_CME_DUF.
                        If Ds_UF_Entidade = UF_FILIAL Then

                            If IsNumeric(.Fields("CD_CME_DUF").Value) Then
                                Cod_CME = .Fields("CD_CME_DUF").Value
                                Ds_CME = .Fields("DS_CME_DUF").Value
                                ' Each recordset is closed before Exit Sub, because no Finally
                                ' block closes it later.
                                .Close()
                                RsCME = Nothing
                                Exit Sub
                            End If

                        Else

                            If IsNumeric(.Fields("CD_CME_FUF").Value) Then
                                Cod_CME = .Fields("CD_CME_FUF").Value
                                Ds_CME = .Fields("DS_CME_FUF").Value
                                .Close()
                                RsCME = Nothing
                                Exit Sub
                            End If

                        End If

                    End If
                    ' Reached when there is no row or no numeric CME for the chosen UF column. The
                    ' next source is then tried.
                    .Close()
                End With

                'POR MATERIAL SAIDA - SE NAO ACHOU COD CME POR MATERIAL PADRAO
                RsMaterial = New ADODB.Recordset

                With RsMaterial
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    SQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF, CD_SUBGRUPO FROM DBO.SEL_MATERIAIS WHERE CD_MATERIAL = " & Cod_Produto
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, RsMaterial, SQL)
                    SQL = String.Empty

                    If .RecordCount > 0 Then

                        ' The subgroup is read before the UF test, so the subgroup lookup can use
                        ' it even when this material row has no usable CME.
                        X_CFOP_SAIDA = .Fields("CD_SUBGRUPO").Value

                        If Ds_UF_Entidade = UF_FILIAL Then

                            If IsNumeric(.Fields("CD_CME_DUF").Value) Then
                                Cod_CME = .Fields("CD_CME_DUF").Value
                                Ds_CME = .Fields("DS_CME_DUF").Value
                                .Close()
                                RsMaterial = Nothing
                                Exit Sub
                            End If

                        Else

                            If IsNumeric(.Fields("CD_CME_FUF").Value) Then
                                Cod_CME = .Fields("CD_CME_FUF").Value
                                Ds_CME = .Fields("DS_CME_FUF").Value
                                .Close()
                                RsMaterial = Nothing
                                Exit Sub
                            End If

                        End If

                    End If
                    .Close()
                End With

                'POR GRUPO APOS VERIFICAR MATERIAL SAIDA
                RsSubGrupo = New ADODB.Recordset

                With RsSubGrupo
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' A non-numeric or null subgroup value would make this filter invalid. The
                    ' resulting error goes to the Catch block.
                    SQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = " & X_CFOP_SAIDA
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, RsSubGrupo, SQL)
                    SQL = String.Empty

                    If .RecordCount > 0 Then

                        If Ds_UF_Entidade = UF_FILIAL Then

                            If IsNumeric(.Fields("CD_CME_DUF").Value) Then
                                Cod_CME = .Fields("CD_CME_DUF").Value
                                Ds_CME = .Fields("DS_CME_DUF").Value
                                .Close()
                                RsSubGrupo = Nothing
                                Exit Sub
                            End If

                        Else

                            If IsNumeric(.Fields("CD_CME_FUF").Value) Then
                                Cod_CME = .Fields("CD_CME_FUF").Value
                                Ds_CME = .Fields("DS_CME_FUF").Value
                                .Close()
                                RsSubGrupo = Nothing
                                Exit Sub
                            End If

                        End If

                    End If
                    .Close()
                End With

                'POR FILIAL
                RsFilial = New ADODB.Recordset

                With RsFilial
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The branch level filters by the global Codigo_Filial, not by the branch text
                    ' box on this form.
                    SQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, RsFilial, SQL)
                    SQL = String.Empty

                    If .RecordCount > 0 Then

                        If Ds_UF_Entidade = UF_FILIAL Then

                            If IsNumeric(.Fields("CD_CME_DUF").Value) Then
                                Cod_CME = .Fields("CD_CME_DUF").Value
                                Ds_CME = .Fields("DS_CME_DUF").Value
                                .Close()
                                RsFilial = Nothing
                                Exit Sub
                            End If

                        Else

                            If IsNumeric(.Fields("CD_CME_FUF").Value) Then
                                Cod_CME = .Fields("CD_CME_FUF").Value
                                Ds_CME = .Fields("DS_CME_FUF").Value
                                .Close()
                                RsFilial = Nothing
                                Exit Sub
                            End If

                        End If

                    End If
                    .Close()
                End With

            End If

            ' Only reached when no level found a CME or the product code was not numeric. A
            ' successful lookup exits earlier and leaves the "Aguarde..." status text in place.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Fills all the tax fields for one product. The tax grid is the preferred source, with the
    ''' older CME and rate lookups used as a fallback. X_Buscou_CME True stops the grid's CME from
    ''' being used.
    ''' </summary>
    Private Sub Get_Impostos(X_Buscou_CME As Boolean, Cod_Produto As String)

        Try ' Vai buscar a aliquota e as regras de icms do cadastro do produto e da entidade 

            ' Clearing the fields first stops values from a previous product carrying over. It
            ' also lets Get_Aliquota_ICMS's "<= 0" checks trigger its lookups.
            Cod_CME = ""
            Ds_CME = ""
            Ds_UF_Entidade = ""
            Pr_Reducao_ICMS = "0"
            Pr_Reducao_ICMSST = "0"
            Aliquota_Margem_ST = "0"
            Aliquota_ICMS = "0"
            Aliquota_ICMS_ST = "0"

            ' The UF is assumed to be the last two characters of the client label. For example, a
            ' label ending in "SC" gives "SC".
            Ds_UF_Entidade = Microsoft.VisualBasic.Right(lbl_Cliente.Text, 2)

            ' A non-numeric product leaves every field at its cleared value, with Cod_CME empty.
            If Not IsNumeric(Cod_Produto) Then Exit Sub

            Dim Ds As DataSet = Get_Grade_Tributaria(Me, "", txt_Cliente.Text, Cod_Produto, Ds_UF_Entidade, False, 0, 0)

            If Ds.Tables.Count > 0 Then

                If Ds.Tables(0).Rows.Count > 0 Then

                    ' When X_Buscou_CME is True, Cod_CME stays empty after the clearing above. The
                    ' check at the end then fills it through Busca_Natureza.
                    If X_Buscou_CME = False Then

                        If IsNumeric(Ds.Tables(0).Rows(0)("CD_CME_SAIDA").ToString) Then

                            Cod_CME = Ds.Tables(0).Rows(0)("CD_CME_SAIDA").ToString
                            Ds_CME = Ds.Tables(0).Rows(0)("DS_CME_SAIDA").ToString

                        End If

                    End If

                    ' The grid's ICMS reduction is used only when it is numeric and greater than
                    ' zero. Otherwise Validar_Reducao is asked, starting from the current "0".
                    If IsNumeric(Ds.Tables(0).Rows(0)("NR_PERCENTUAL_RED_ICMS").ToString) AndAlso Ds.Tables(0).Rows(0)("NR_PERCENTUAL_RED_ICMS").ToString > 0 Then

                        Pr_Reducao_ICMS = Ds.Tables(0).Rows(0)("NR_PERCENTUAL_RED_ICMS").ToString

                    Else

                        Pr_Reducao_ICMS = Validar_Reducao(Me, Cod_Produto, Pr_Reducao_ICMS)

                    End If

                    ' Grid values are copied as text without checks. Non-numeric ones are turned
                    ' into "0" at the end of the method.
                    Aliquota_ICMS = Ds.Tables(0).Rows(0)("AL_ICMS").ToString

                    Pr_Reducao_ICMSST = Ds.Tables(0).Rows(0)("NR_PERCENTUAL_RED_ICMSST").ToString
                    Aliquota_Margem_ST = Ds.Tables(0).Rows(0)("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString
                    Aliquota_ICMS_ST = Ds.Tables(0).Rows(0)("AL_ICMS_SUBST").ToString

                Else

                    ' No grid row: the CME comes from Busca_Natureza, then the rate from
                    ' Get_Aliquota_ICMS, which depends on that CME, then the reduction from
                    ' Validar_Reducao.
                    Call Busca_Natureza(Cod_Produto)
                    Call Get_Aliquota_ICMS(Cod_Produto)
                    Pr_Reducao_ICMS = Validar_Reducao(Me, Cod_Produto, Pr_Reducao_ICMS)

                End If

            Else

                Call Busca_Natureza(Cod_Produto)
                Call Get_Aliquota_ICMS(Cod_Produto)
                Pr_Reducao_ICMS = Validar_Reducao(Me, Cod_Produto, Pr_Reducao_ICMS)

            End If

            ' Covers a grid row that had no numeric CME, or one that was skipped, by running the
            ' CME cascade.
            If Not IsNumeric(Cod_CME) Then Call Busca_Natureza(Cod_Produto)

            ' These final checks leave every rate, reduction and margin as a numeric string, with
            ' "0" used when a source gave null or text.
            If Not IsNumeric(Pr_Reducao_ICMS) Then Pr_Reducao_ICMS = "0"

            If Not IsNumeric(Pr_Reducao_ICMSST) Then Pr_Reducao_ICMSST = "0"
            If Not IsNumeric(Aliquota_Margem_ST) Then Aliquota_Margem_ST = "0"

            If Not IsNumeric(Aliquota_ICMS) Then Aliquota_ICMS = "0"
            If Not IsNumeric(Aliquota_ICMS_ST) Then Aliquota_ICMS_ST = "0"

        Catch Ex As Exception

            ' Errors are reported through Trata_Erros. Fields set before the failure keep their
            ' new values, and the rest keep their cleared values.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub


End Class
