' Works out the tax figures a pre-sale item needs and loads the current user's discount ceiling.
' Results are kept in form-level string fields rather than returned. Get_Impostos is the entry
' point: it resets those fields, reads the client's state from the current TbNFEntrada row and
' takes rates from the grid that Funcoes.Get_Grade_Tributaria returns. When the grid yields
' nothing, it falls back to Busca_Natureza, which resolves the operation code through a chain of
' tables, and then to Get_Aliquota_ICMS, which needs that code to be set already. Progress appears
' in frm_Principal's status bar, and errors go to Trata_Erros.
Imports System.Data.SqlClient

Imports ADODB
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Imports MRG.Controls.UI

Imports System.Drawing
Imports System.Windows.Forms

Imports Microsoft.VisualBasic

Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Xml.Serialization

Imports Mivorio.ViaCep
Imports Mivorio.Empresarial.Repositorio

Partial Public Class frm_Pre_Venda
    Inherits System.Windows.Forms.Form

#Region " Declaracoes e Objetos "

    ''' <summary>
    ''' Tax results shared by Get_Impostos, Busca_Natureza and Get_Aliquota_ICMS, held as strings
    ''' and reset by Get_Impostos at the start of each calculation.
    ''' </summary>
    Dim Al_PIS As String
    Dim Al_COFINS As String
    ''' <summary>
    ''' Get_Aliquota_ICMS checks the TBL_CME contributor flags only when this holds a numeric code,
    ''' and Get_Impostos treats a non-numeric value as not yet found.
    ''' </summary>
    Dim Cod_CME As String
    Dim Ds_CME As String
    ''' <summary>
    ''' The client's state, taken from TbNFEntrada; Busca_Natureza compares it with the branch state
    ''' to choose between the DUF and FUF columns.
    ''' </summary>
    Dim Ds_UF_Entidade As String
    Dim Pr_Reducao_ICMS As String
    Dim Pr_Reducao_ICMSST As String
    Dim Aliquota_Margem_ST As String
    Dim Aliquota_ICMS As String
    Dim Aliquota_ICMS_ST As String

#End Region

#Region " Funções "

#Region " Aliquotas + Impostos da Nota de Entrada "

    ''' <summary>
    ''' Sets Aliquota_ICMS for a product and refreshes the fields through Formata_Campos. It checks
    ''' the CME contributor flag, the client's state registration, the material's own rate and the
    ''' pre-sale state view in turn, then lets the company/branch detail override the result for
    ''' same-state sales.
    ''' </summary>
    Private Sub Get_Aliquota_ICMS(ByVal Cod_Produto As String)
        Try
            ' A non-numeric product code returns without touching Aliquota_ICMS or the status bar.
            If IsNumeric(Cod_Produto) = False Then
                Exit Sub
            End If

            Dim Tem_Inscricao_Estadual As Long = 0
            ' CLng raises when the client box is not numeric, and the Catch reports it through
            ' Trata_Erros.
            Dim Cod_Cliente As Long = CLng(txt_Cliente.Text)
            Dim Cod_UF_Cliente As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_UF", "SEL_CLIENTES", "CD_ENTIDADE = " & Cod_Cliente.ToString(), "", "")
            Dim Ds_UF_Filial As String = frm_Principal.st_UF.Text

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Inscrição Estadual da Entidade."
            Application.DoEvents()

            ' A client whose NR_IE reads exactly "ISENTO" is treated as a non-contributor (0); any
            ' other returned value counts as a contributor (1), which later selects AL_ICMS_FORA
            ' instead of AL_ICMS_DENTRO.
            If Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_IE", "TBL_ENTIDADES", "CD_ENTIDADE = " & Cod_Cliente.ToString(), "", "") = "ISENTO" Then
                Tem_Inscricao_Estadual = 0
            Else
                Tem_Inscricao_Estadual = 1
            End If

            ' The CME flag applies only once Busca_Natureza or the tax grid has set a numeric
            ' Cod_CME; otherwise the lookup proceeds as for a taxed operation.
            If IsNumeric(Cod_CME) = True Then
                Dim X_ICMS As Boolean = False
                If Tem_Inscricao_Estadual = 1 Then
                    X_ICMS = CBool(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_ICMS_CONTRIBUINTE", "TBL_CME", "CD_CME = " & Cod_CME, "", ""))
                Else
                    X_ICMS = CBool(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_ICMS_NAO_CONTRIBUINTE", "TBL_CME", "CD_CME = " & Cod_CME, "", ""))
                End If

                ' When the operation is marked as not taxing this kind of client, the rate becomes
                ' 0 and the fields are refreshed, skipping every lookup below and the same-state
                ' override.
                If X_ICMS = False Then
                    Aliquota_ICMS = 0
                    Formata_Campos()
                    Exit Sub
                End If
            End If

            ' On True, the material's own in-state rate is tried first; a non-numeric value is
            ' turned into 0 so the test below can fall back.
            If Funcoes.Verifica_UF_Filial_Entidade(CInt(Variaveis.Codigo_Filial), CInt(txt_Cliente.Text)) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Material."
                Application.DoEvents()

                Aliquota_ICMS = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO_UF", "TBL_MATERIAIS", "CD_MATERIAL = " & Cod_Produto, "", "")

                If Not IsNumeric(Aliquota_ICMS) Then
                    Aliquota_ICMS = 0
                End If

                ' Only a zero or negative material rate falls through to the pre-sale view keyed
                ' by lbl_Cod; the helper is evaluated again here, and a False answer selects the
                ' out-of-state column.
                If Aliquota_ICMS <= 0 Then
                    If Funcoes.Verifica_UF_Filial_Entidade(CInt(Variaveis.Codigo_Filial), CInt(txt_Cliente.Text)) = True Then
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Filial."
                        Application.DoEvents()

                        Aliquota_ICMS = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_PRE_VENDA", "CD_PRE_VENDA = " & lbl_Cod.Text, "", "")
                    Else
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Fora UF Filial."
                        Application.DoEvents()

                        ' Contributors get AL_ICMS_FORA and exempt clients AL_ICMS_DENTRO, so a
                        ' client with NR_IE "ISENTO" receives the in-state rate even here.
                        If Tem_Inscricao_Estadual = 1 Then
                            Aliquota_ICMS = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_CLIENTE_PRE_VENDA", "CD_PRE_VENDA = " & lbl_Cod.Text, "", "")
                        Else
                            Aliquota_ICMS = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_PRE_VENDA", "CD_PRE_VENDA = " & lbl_Cod.Text, "", "")
                        End If
                    End If
                End If
            Else
                ' No material rate is read on this branch, so the test uses whatever Aliquota_ICMS
                ' already holds (Get_Impostos resets it to "0" first); a positive value left from
                ' earlier is kept.
                If Aliquota_ICMS <= 0 Then
                    If Funcoes.Verifica_UF_Filial_Entidade(CInt(Variaveis.Codigo_Filial), CInt(txt_Cliente.Text)) = True Then
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Filial."
                        Application.DoEvents()

                        Aliquota_ICMS = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_PRE_VENDA", "CD_PRE_VENDA = " & lbl_Cod.Text, "", "")
                    Else
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Fora UF Filial."
                        Application.DoEvents()

                        If Tem_Inscricao_Estadual = 1 Then
                            Aliquota_ICMS = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_CLIENTE_PRE_VENDA", "CD_PRE_VENDA = " & lbl_Cod.Text, "", "")
                        Else
                            Aliquota_ICMS = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_PRE_VENDA", "CD_PRE_VENDA = " & lbl_Cod.Text, "", "")
                        End If
                    End If
                End If
            End If

            ' When the client and branch states match, a numeric rate from
            ' Funcoes.Get_ICMS_Detalhamento_Empresa_Filial replaces the one found above: a view
            ' rate of 12 with a helper result of "18" ends as 18, while a non-numeric result keeps
            ' 12.
            If Cod_UF_Cliente = Ds_UF_Filial Then
                Dim Aliquota_ICMS_Aux As String = Funcoes.Get_ICMS_Detalhamento_Empresa_Filial(Cod_Produto)

                If IsNumeric(Aliquota_ICMS_Aux) = True Then
                    Aliquota_ICMS = Aliquota_ICMS_Aux
                End If
            End If

            ' Reached only when no CME flag cut the method short; an exception skips it and leaves
            ' the last "Aguarde..." message in the status bar.
            Formata_Campos()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Resolves Cod_CME and Ds_CME by checking four sources in order (company-specific material
    ''' view, material, subgroup, branch) and stopping at the first whose chosen column holds a
    ''' numeric code. Ds_UF_Entidade must be set before the call, because it decides between
    ''' in-state (DUF) and out-of-state (FUF) columns. When no source matches, both fields keep
    ''' their earlier values.
    ''' </summary>
    Private Sub Busca_Natureza(ByVal Cod_Produto As String)
        Try
            Dim Ds_UF_Filial As String = frm_Principal.st_UF.Text

            frm_Principal.st_Status.Text = "Aguarde... Buscando Natureza - Conforme Configurações."
            Application.DoEvents()

            Dim sSql As String
            ' Stays 0 when the material has no row or a null subgroup, so the subgroup query still
            ' runs with CD_SUBGRUPO = 0.
            Dim CD_SUBGRUPO As String = 0

            If IsNumeric(Cod_Produto) = True Then
                Dim TbMaterial As New ADODB.Recordset
                Dim TbSubGrupo As ADODB.Recordset
                Dim TbGrupoEmpresa As ADODB.Recordset
                Dim TbEmpresaFilial As ADODB.Recordset

                With TbMaterial
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    sSql = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS_CME_EMPRESA" &
                           " WHERE CD_MATERIAL = " & Cod_Produto &
                           " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbMaterial, sSql)

                    sSql = String.Empty

                    If .RecordCount > 0 Then
                        ' This same-state test repeats at every level: entity "SP" with branch
                        ' "SP" reads CD_CME_DUF, while entity "RJ" reads CD_CME_FUF.
                        If Ds_UF_Entidade = Ds_UF_Filial Then
                            If IsNumeric(.Fields("CD_CME_DUF").Value) = True Then
                                Cod_CME = .Fields("CD_CME_DUF").Value
                                Ds_CME = .Fields("DS_CME_DUF").Value

                                .Close()
                                TbMaterial = Nothing
                                ' Each early exit closes its recordset but leaves the "Buscando
                                ' Natureza" message showing, because "Pronto." is set only when
                                ' the cascade runs to its end.
                                Exit Sub
                            End If
                        Else
                            If IsNumeric(.Fields("CD_CME_FUF").Value) = True Then
                                Cod_CME = .Fields("CD_CME_FUF").Value
                                Ds_CME = .Fields("DS_CME_FUF").Value

                                .Close()
                                TbMaterial = Nothing
                                Exit Sub
                            End If
                        End If
                    End If
                    ' A missing row or a non-numeric code at this level falls through to the next
                    ' source.
                    .Close()
                End With

                TbSubGrupo = New ADODB.Recordset
                With TbSubGrupo
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    sSql = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF, CD_SUBGRUPO FROM DBO.SEL_MATERIAIS" &
                           " WHERE CD_MATERIAL = " & Cod_Produto

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbSubGrupo, sSql)

                    sSql = String.Empty

                    If .RecordCount > 0 Then
                        ' The subgroup is captured before the CME test so the subgroup query can
                        ' use it when this level has no code.
                        If Not IsDBNull(.Fields("CD_SUBGRUPO").Value) Then CD_SUBGRUPO = .Fields("CD_SUBGRUPO").Value

                        If Ds_UF_Entidade = Ds_UF_Filial Then
                            If IsNumeric(.Fields("CD_CME_DUF").Value) = True Then
                                Cod_CME = .Fields("CD_CME_DUF").Value
                                Ds_CME = .Fields("DS_CME_DUF").Value

                                .Close()
                                TbSubGrupo = Nothing
                                Exit Sub
                            End If
                        Else
                            If IsNumeric(.Fields("CD_CME_FUF").Value) = True Then
                                Cod_CME = .Fields("CD_CME_FUF").Value
                                Ds_CME = .Fields("DS_CME_FUF").Value

                                .Close()
                                TbSubGrupo = Nothing
                                Exit Sub
                            End If
                        End If
                    End If
                    .Close()
                End With

                ' Subgroup-level defaults, keyed by the subgroup read from the material row.
                TbGrupoEmpresa = New ADODB.Recordset
                With TbGrupoEmpresa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    sSql = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS_SUBGRUPO" &
                           " WHERE CD_SUBGRUPO = " & CD_SUBGRUPO

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbGrupoEmpresa, sSql)

                    sSql = String.Empty

                    If .RecordCount > 0 Then
                        If Ds_UF_Entidade = Ds_UF_Filial Then
                            If IsNumeric(.Fields("CD_CME_DUF").Value) = True Then
                                Cod_CME = .Fields("CD_CME_DUF").Value
                                Ds_CME = .Fields("DS_CME_DUF").Value

                                .Close()
                                TbGrupoEmpresa = Nothing
                                Exit Sub
                            End If
                        Else
                            If IsNumeric(.Fields("CD_CME_FUF").Value) = True Then
                                Cod_CME = .Fields("CD_CME_FUF").Value
                                Ds_CME = .Fields("DS_CME_FUF").Value

                                .Close()
                                TbGrupoEmpresa = Nothing
                                Exit Sub
                            End If
                        End If
                    End If
                    .Close()
                End With

                ' Last resort: branch-level defaults for Variaveis.Codigo_Filial.
                TbEmpresaFilial = New ADODB.Recordset
                With TbEmpresaFilial
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    sSql = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_EMPRESAS_FILIAIS" &
                           " WHERE CD_FILIAL = " & Variaveis.Codigo_Filial

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbEmpresaFilial, sSql)

                    sSql = String.Empty

                    If .RecordCount > 0 Then
                        If Ds_UF_Entidade = Ds_UF_Filial Then
                            If IsNumeric(.Fields("CD_CME_DUF").Value) = True Then
                                Cod_CME = .Fields("CD_CME_DUF").Value
                                Ds_CME = .Fields("DS_CME_DUF").Value

                                .Close()
                                TbEmpresaFilial = Nothing
                                Exit Sub
                            End If
                        Else
                            If IsNumeric(.Fields("CD_CME_FUF").Value) = True Then
                                Cod_CME = .Fields("CD_CME_FUF").Value
                                Ds_CME = .Fields("DS_CME_FUF").Value

                                .Close()
                                TbEmpresaFilial = Nothing
                                Exit Sub
                            End If
                        End If
                    End If
                    .Close()
                End With
            End If

            ' Also reached when the product code is not numeric, in which case no query runs.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Recalculates every tax field for a product, first from the tax grid and otherwise through
    ''' Busca_Natureza and Get_Aliquota_ICMS. With X_Buscou_CME True, the grid's CD_CME_SAIDA is not
    ''' taken; since Cod_CME has just been cleared, the final check then fills it through
    ''' Busca_Natureza.
    ''' </summary>
    Private Sub Get_Impostos(ByVal X_Buscou_CME As Boolean,
                             ByVal Cod_Produto As String)
        Try
            ' Because the reset happens before the numeric check, an invalid product code still
            ' leaves every field empty or zero.
            Cod_CME = ""
            Ds_CME = ""
            Ds_UF_Entidade = ""
            Pr_Reducao_ICMS = "0"
            Pr_Reducao_ICMSST = "0"
            Aliquota_Margem_ST = "0"
            Aliquota_ICMS = "0"
            Aliquota_ICMS_ST = "0"
            Al_PIS = 0
            Al_COFINS = 0
            ' Reads the current row of TbNFEntrada, so that recordset must be open and positioned
            ' before the call.
            Ds_UF_Entidade = TbNFEntrada.Fields("DS_UF_CLIENTE").Value

            If IsNumeric(Cod_Produto) = False Then
                Exit Sub
            End If

            Dim ds As DataSet = Funcoes.Get_Grade_Tributaria(Me, "", Me.txt_Cliente.Text, Cod_Produto, Ds_UF_Entidade, False, 0, 0)

            If ds.Tables.Count > 0 Then
                If ds.Tables(0).Rows.Count > 0 Then
                    If X_Buscou_CME = False Then
                        If IsNumeric(ds.Tables(0).Rows(0).Item("CD_CME_SAIDA").ToString) = True Then
                            Cod_CME = ds.Tables(0).Rows(0).Item("CD_CME_SAIDA").ToString
                            Ds_CME = ds.Tables(0).Rows(0).Item("DS_CME_SAIDA").ToString
                        End If
                    End If

                    Aliquota_ICMS = ds.Tables(0).Rows(0).Item("AL_ICMS").ToString
                    Aliquota_ICMS_ST = ds.Tables(0).Rows(0).Item("AL_ICMS_SUBST").ToString
                    Aliquota_Margem_ST = ds.Tables(0).Rows(0).Item("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString

                    ' A positive grid reduction is used as it stands; otherwise
                    ' Funcoes.Validar_Reducao decides, starting from "0". A blank grid value makes
                    ' CDbl raise, and the Catch reports it with the fields not yet assigned still
                    ' at their reset values.
                    If CDbl(ds.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMS").ToString) > 0 Then
                        Pr_Reducao_ICMS = ds.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMS").ToString
                    Else
                        Pr_Reducao_ICMS = Funcoes.Validar_Reducao(Me, Cod_Produto, Pr_Reducao_ICMS)
                    End If

                    Pr_Reducao_ICMSST = ds.Tables(0).Rows(0).Item("NR_PERCENTUAL_RED_ICMSST").ToString

                    ' PIS and COFINS are replaced only by positive grid values, so a grid value of
                    ' 0 leaves the reset "0" in place.
                    If CDbl(ds.Tables(0).Rows(0).Item("AL_PIS").ToString) > 0 Then
                        Al_PIS = ds.Tables(0).Rows(0).Item("AL_PIS").ToString
                    End If

                    If CDbl(ds.Tables(0).Rows(0).Item("AL_COFINS").ToString) > 0 Then
                        Al_COFINS = ds.Tables(0).Rows(0).Item("AL_COFINS").ToString
                    End If
                Else
                    ' Busca_Natureza must run before Get_Aliquota_ICMS, because the latter reads
                    ' Cod_CME to check the CME contributor flags.
                    Call Busca_Natureza(Cod_Produto)
                    Call Get_Aliquota_ICMS(Cod_Produto)

                    Pr_Reducao_ICMS = Funcoes.Validar_Reducao(Me, Cod_Produto, Pr_Reducao_ICMS)
                End If
            Else
                Call Busca_Natureza(Cod_Produto)
                Call Get_Aliquota_ICMS(Cod_Produto)

                Pr_Reducao_ICMS = Funcoes.Validar_Reducao(Me, Cod_Produto, Pr_Reducao_ICMS)
            End If

            ' Covers a grid row without a numeric CD_CME_SAIDA and the X_Buscou_CME case; on the
            ' fallback paths it repeats a cascade that has already run.
            If IsNumeric(Cod_CME) = False Then
                Call Busca_Natureza(Cod_Produto)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Configuracoes do Usuário "

    ''' <summary>
    ''' Loads the current user's maximum discount for sales into Pr_Maximo_Desconto_Usuario.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Usuario()
        ' Declared outside the Try so the Catch can close it.
        Dim Tb_Usuario As New ADODB.Recordset
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações do Usuário."
            Application.DoEvents()

            Dim sSql As String

            With Tb_Usuario
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                sSql = "SELECT PR_MAXIMO_DESCONTO_SAIDAS FROM DBO.TBL_USUARIOS" &
                       " WHERE CD_CODUSUARIO = " & Variaveis.Codigo_Usuario

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Usuario, sSql)

                sSql = String.Empty

                ' When the user has no row, this field access raises; the Catch then closes the
                ' recordset and reports the error, and the status bar keeps its loading message.
                Pr_Maximo_Desconto_Usuario = .Fields("PR_MAXIMO_DESCONTO_SAIDAS").Value

                .Close()
                Tb_Usuario = Nothing
            End With
        Catch ex As Exception
            Fechar_Recordset(Tb_Usuario)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region


#End Region

End Class
