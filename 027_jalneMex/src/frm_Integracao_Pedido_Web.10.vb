' Works out tax data for order items while a web order is integrated. Busca_Natureza picks the
' operation code and description for a material through a four-step fallback, and
' Get_Aliquota_ICMS picks the ICMS rate from the material or from the order. Both choose between
' the same-state and interstate path by comparing states: Busca_Natureza compares against the
' company state shown on the main form, and Get_Aliquota_ICMS asks Verifica_UF_Filial_Entidade,
' which compares the branch state with the client's. Results go back through ByRef parameters,
' each step writes progress to the shared status bar, and exceptions go to Trata_Erros instead of
' reaching the caller.
Partial Public Class frm_Integracao_Pedido_Web
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills four ByRef outputs with ICMS data for one material on one order. All four are first
    ''' reset to zero, stored as the text "0" since they are strings. An early exit or a caught
    ''' exception therefore leaves them at zero or at whatever was assigned before the failure.
    ''' </summary>
    Private Sub Get_Aliquota_ICMS(ByVal Cod_CME As String, ByVal Cod_Cliente As String, ByVal Cd_Material As String, ByVal Cd_Pedido As String, ByRef Pr_Reducao_ICMS As String, ByRef Aliquota_ICMS As String, ByRef Aliquota_ICMS_ST As String, ByRef Aliquota_Margem_ST As String)
        Try
            Dim r_Objeto_Busca_Tabela_Orcamento As String
            Dim IE_Filial As Boolean
            Dim Conta_Integracao_Entrada_Saida As Long

            Conta_Integracao_Entrada_Saida = 0 'BUSCA NATUREZA DE ENTRADA OU SAIDA
            Pr_Reducao_ICMS = 0
            Aliquota_ICMS = 0
            Aliquota_ICMS_ST = 0
            Aliquota_Margem_ST = 0

            Variaveis.st_Status.Text = "Busca Alíquota de ICMS"
            Application.DoEvents()

            ' The client code is looked up in the CC table. Any value found marks the flow as
            ' entry (1), and not finding one marks it as exit (0). This flag later chooses which
            ' nature field and which order field are read.
            r_Objeto_Busca_Tabela_Orcamento = Busca_Campo_Tabela(Me.Name, Constantes.CBanco, Constantes.CTabela_CC, Constantes.CCampo_Condic + Cod_Cliente, "")
            If r_Objeto_Busca_Tabela_Orcamento = Constantes.gCampo_Nao_Encontrado Then 'BUSCA NOTA DE ENTRADA OU SAIDA
                Conta_Integracao_Entrada_Saida = 0 'BUSCA NOTA DE ENTRADA OU SAIDA
            Else
                Conta_Integracao_Entrada_Saida = 1 'BUSCA NOTA DE ENTRADA OU SAIDA
            End If

            ' A non-numeric or empty Cod_CME skips the nature check entirely and goes straight to
            ' the rate lookup.
            If IsNumeric(Cod_CME) Then
                IE_Filial = False
                If Conta_Integracao_Entrada_Saida = 1 Then 'NOTA FISCAL DE ENTRADA
                    ' The entry or exit nature field is read according to the flag, and the
                    ' returned text is converted to Boolean. A value converting to False zeroes
                    ' the outputs and leaves, while text that cannot convert raises an error
                    ' caught below.
                    IE_Filial = Busca_Campo_Tabela(Me.Name, Constantes.CCampo_Natureza_Entrada, Constantes.CTabela_CNaturezas, Constantes.CCampo_CodNatureza + Cod_CME, "")
                Else
                    IE_Filial = Busca_Campo_Tabela(Me.Name, Constantes.CCampo_Natureza_Saida, Constantes.CTabela_CNaturezas, Constantes.CCampo_CodNatureza + Cod_CME, "")
                End If
                If IE_Filial = False Then 'SE A NOTATUREZA FOR A OPERAÇÃO É DE UMA FILIAL/ESTABELECIMENTO OU UMA ENTIDADE.
                    Pr_Reducao_ICMS = 0
                    Aliquota_ICMS = 0
                    Aliquota_ICMS_ST = 0
                    Aliquota_Margem_ST = 0
                    Exit Sub
                End If
            End If

            ' The branch text box and the client code are passed to Integer parameters, so
            ' non-numeric text raises a conversion error that ends in the Catch below.
            If Verifica_UF_Filial_Entidade(txt_Filial.Text, Cod_Cliente) = True Then 'BUSCARÁ A ALIQUOTA DE ICMS NO QUAL É INTERNO PARA O ESTADO.
                Variaveis.st_Status.Text = "Busca Alíquota de ICMS do Produto (Filial/Entidade)"
                Application.DoEvents()
                ' Same-state case: the material's own ICMS rate is tried first, and a result of
                ' zero or less falls back to the order.
                Aliquota_ICMS = Busca_Campo_Tabela(Me.Name, Constantes.CCampo_Aliquota_ICMS, Constantes.CTabela_Material, Constantes.CCampo_CodMaterial + Cd_Material, "") 'ALIQUOTA DE ICMS
                If Aliquota_ICMS <= 0 Then 'ICMS DO PEDIDO.
                    ' This repeats the check with the same branch and client as the outer test, so
                    ' here the budgeted field of the order table is what is normally read.
                    If Verifica_UF_Filial_Entidade(txt_Filial.Text, Cod_Cliente) = True Then
                        Variaveis.st_Status.Text = "Busca Aliq. ICMS do Pedido MENOR que zero, portanto pegará o valor que está no Pedido á ser faturado."
                        Application.DoEvents()
                        Aliquota_ICMS = Busca_Campo_Tabela(Me.Name, Constantes.CCampo_LanOrc_Orcado, Constantes.CTabela_Pedido, Constantes.CCampo_Cod_Pedido + Cd_Pedido, "")
                    Else
                        Variaveis.st_Status.Text = "Busca Aliq. ICMS do Pedido MENOR que zero, portanto BUSCARÁ o valor da Venda do Pedido á ser faturado."
                        Application.DoEvents()
                        If Conta_Integracao_Entrada_Saida = 1 Then 'NOTA FISCAL DE ENTRADA
                            Aliquota_ICMS = Busca_Campo_Tabela(Me.Name, Constantes.CCampo_LanOrc_Compra, Constantes.CTabela_Pedido_Venda, Constantes.CCampo_Cod_Pedido + Cd_Pedido, "")
                        Else 'NOTA FISCAL DE SAÍDA
                            Aliquota_ICMS = Busca_Campo_Tabela(Me.Name, Constantes.CCampo_LanOrc_Orcado, Constantes.CTabela_Pedido_Venda, Constantes.CCampo_Cod_Pedido + Cd_Pedido, "")
                        End If
                    End If
                End If
            Else 'BUSCARÁ A ALIQUOTA DE ICMS NO QUAL É INTERESTADUAL.
                ' In the interstate branch Aliquota_ICMS is still zero from the reset above, so
                ' this test always passes. With differing states the sales-order table is read,
                ' taking the purchase field for an entry flow and the budgeted field for an exit
                ' flow.
                If Aliquota_ICMS <= 0 Then 'ICMS DO PEDIDO.
                    If Verifica_UF_Filial_Entidade(txt_Filial.Text, Cod_Cliente) = True Then
                        Variaveis.st_Status.Text = "Busca Aliq. ICMS do Pedido MENOR que zero, portanto pegará o valor que está no Pedido á ser faturado."
                        Application.DoEvents()
                        Aliquota_ICMS = Busca_Campo_Tabela(Me.Name, Constantes.CCampo_LanOrc_Orcado, Constantes.CTabela_Pedido, Constantes.CCampo_Cod_Pedido + Cd_Pedido, "")
                    Else
                        Variaveis.st_Status.Text = "Busca Aliq. ICMS do Pedido MENOR que zero, portanto BUSCARÁ o valor da Venda do Pedido á ser faturado."
                        Application.DoEvents()
                        If Conta_Integracao_Entrada_Saida = 1 Then 'NOTA FISCAL DE ENTRADA
                            Aliquota_ICMS = Busca_Campo_Tabela(Me.Name, Constantes.CCampo_LanOrc_Compra, Constantes.CTabela_Pedido_Venda, Constantes.CCampo_Cod_Pedido + Cd_Pedido, "")
                        Else 'NOTA FISCAL DE SAÍDA
                            Aliquota_ICMS = Busca_Campo_Tabela(Me.Name, Constantes.CCampo_LanOrc_Orcado, Constantes.CTabela_Pedido_Venda, Constantes.CCampo_Cod_Pedido + Cd_Pedido, "")
                        End If
                    End If
                End If
            End If
        Catch Ex As Exception
            ' The error is reported with this method's name attached and is not rethrown. The
            ' caller gets the outputs as they stood when the failure happened.
            Trata_Erros(Ex.Message + ": " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Resolves the operation code (Cod_CME) and its description for a material by trying four
    ''' sources in order, stopping at the first whose code is numeric. The sources are the
    ''' material's setting for the current company, the material's default movement, the movement
    ''' table for that movement code, and the branch defaults. When the client state equals the
    ''' company state, Cod_CMOELC is used, otherwise Cod_CMOEIC; the description comes from
    ''' Ds_CMOELC in both cases. If no source yields a numeric code, the ByRef outputs keep what the
    ''' caller passed in.
    ''' </summary>
    Private Sub Busca_Natureza(ByVal Cd_Material As String, ByVal Ds_UF_Entidade As String, ByRef Cod_CME As String, ByRef Ds_CME As String)
        Try
            Dim LanFis_Integracao As ADODB.Recordset
            Dim sSQL As String
            Dim codMovimentacao As String
            Dim Ds_UF_Empresa As String

            Variaveis.st_Status.Text = "Buscando operação de Orçamento para nota fiscal com as informações enviadas."
            Application.DoEvents()

            codMovimentacao = 0
            Ds_UF_Empresa = frm_Principal.st_UF.Text

            ' Only a numeric material code is placed into the SQL text. Anything else skips all
            ' four lookups and just clears the status.
            If IsNumeric(Cd_Material) Then
                LanFis_Integracao = New ADODB.Recordset
                With LanFis_Integracao
                    .ActiveConnection = Variaveis.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Step 1 reads the per-company setting. CLng on the company text box throws
                    ' for non-numeric text, which lands in the Catch.
                    sSQL = "SELECT Cod_CMOELC, Cod_CMOEIC, Ds_CMOELC FROM TAB_PRODUTOS_NAT_OPER LEFT JOIN TAB_COD_MOV_ELETRONICO " _
                    & "ON TAB_COD_MOV_ELETRONICO.Cd_Cod_Mov = TAB_PRODUTOS_NAT_OPER.Cd_Movimentacao " _
                    & "WHERE Cd_Material = " & Cd_Material & " AND Cd_Empresa = " & CLng(txt_Empresa.Text)
                    .Open(sSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                    sSQL = ""
                    ' With a client-side cursor RecordCount is exact, so zero rows moves on to the
                    ' next step. Only the first row returned is examined.
                    If .RecordCount > 0 Then
                        If Ds_UF_Entidade = Ds_UF_Empresa Then
                            If IsNumeric(.Fields("Cod_CMOELC").Value) Then
                                ' A match closes and releases the recordset before leaving, so the
                                ' status text set at the start stays on screen.
                                Cod_CME = .Fields("Cod_CMOELC").Value
                                Ds_CME = .Fields("Ds_CMOELC").Value
                                .Close()
                                LanFis_Integracao = Nothing
                                Exit Sub
                            End If
                        Else
                            If IsNumeric(.Fields("Cod_CMOEIC").Value) Then
                                Cod_CME = .Fields("Cod_CMOEIC").Value
                                Ds_CME = .Fields("Ds_CMOELC").Value
                                .Close()
                                LanFis_Integracao = Nothing
                                Exit Sub
                            End If
                        End If
                    End If
                    .Close()
                End With
                'Parte 2
                LanFis_Integracao = New ADODB.Recordset
                With LanFis_Integracao
                    .ActiveConnection = Variaveis.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Step 2 reads the material's own movement code. Cd_Movimentacao is saved even
                    ' when no usable code is found, because step 3 filters on it.
                    sSQL = "SELECT Cd_Movimentacao, Cod_CMOELC, Cod_CMOEIC, Ds_CMOELC FROM TAB_Materiais LEFT JOIN TAB_COD_MOV_ELETRONICO " _
                    & "ON TAB_COD_MOV_ELETRONICO.Cd_Cod_Mov = TAB_Materiais.Cd_Movimentacao " _
                    & "WHERE Cd_Material = " & Cd_Material
                    .Open(sSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                    sSQL = ""
                    If .RecordCount > 0 Then
                        codMovimentacao = .Fields("Cd_Movimentacao").Value
                        If Ds_UF_Entidade = Ds_UF_Empresa Then
                            If IsNumeric(.Fields("Cod_CMOELC").Value) Then
                                Cod_CME = .Fields("Cod_CMOELC").Value
                                Ds_CME = .Fields("Ds_CMOELC").Value
                                .Close()
                                LanFis_Integracao = Nothing
                                Exit Sub
                            End If
                        Else
                            If IsNumeric(.Fields("Cod_CMOEIC").Value) Then
                                Cod_CME = .Fields("Cod_CMOEIC").Value
                                Ds_CME = .Fields("Ds_CMOELC").Value
                                .Close()
                                LanFis_Integracao = Nothing
                                Exit Sub
                            End If
                        End If
                    End If
                    .Close()
                End With
                'Parte 3
                LanFis_Integracao = New ADODB.Recordset
                With LanFis_Integracao
                    .ActiveConnection = Variaveis.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Step 3 queries the movement table with the code saved in step 2. If step 2
                    ' returned no row, codMovimentacao is still "0" and the filter becomes
                    ' Cd_Cod_Mov = 0.
                    sSQL = "SELECT Cod_CMOELC, Cod_CMOEIC,Ds_CMOELC FROM TAB_COD_MOV_ELETRONICO WHERE Cd_Cod_Mov = " & codMovimentacao
                    .Open(sSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                    sSQL = ""
                    If .RecordCount > 0 Then
                        If Ds_UF_Entidade = Ds_UF_Empresa Then
                            If IsNumeric(.Fields("Cod_CMOELC").Value) Then
                                Cod_CME = .Fields("Cod_CMOELC").Value
                                Ds_CME = .Fields("Ds_CMOELC").Value
                                .Close()
                                LanFis_Integracao = Nothing
                                Exit Sub
                            End If
                        Else
                            If IsNumeric(.Fields("Cod_CMOEIC").Value) Then
                                Cod_CME = .Fields("Cod_CMOEIC").Value
                                Ds_CME = .Fields("Ds_CMOELC").Value
                                .Close()
                                LanFis_Integracao = Nothing
                                Exit Sub
                            End If
                        End If
                    End If
                    .Close()
                End With
                'Parte 4
                LanFis_Integracao = New ADODB.Recordset
                With LanFis_Integracao
                    .ActiveConnection = Variaveis.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Step 4, the last resort, reads the branch defaults for the branch text box
                    ' converted with CLng.
                    sSQL = "SELECT Cod_CMOELC, Cod_CMOEIC, Ds_CMOELC FROM TAB_FILIAIS WHERE Cd_Filial = " & CLng(txt_Filial.Text)
                    .Open(sSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                    sSQL = ""
                    If .RecordCount > 0 Then
                        If Ds_UF_Entidade = Ds_UF_Empresa Then
                            If IsNumeric(.Fields("Cod_CMOELC").Value) Then
                                Cod_CME = .Fields("Cod_CMOELC").Value
                                Ds_CME = .Fields("Ds_CMOELC").Value
                                .Close()
                                LanFis_Integracao = Nothing
                                Exit Sub
                            End If
                        Else
                            If IsNumeric(.Fields("Cod_CMOEIC").Value) Then
                                Cod_CME = .Fields("Cod_CMOEIC").Value
                                Ds_CME = .Fields("Ds_CMOELC").Value
                                .Close()
                                LanFis_Integracao = Nothing
                                Exit Sub
                            End If
                        End If
                    End If
                    .Close()
                End With
            End If
            ' Reached only when no step matched, so the status is cleared only on this path.
            Variaveis.st_Status.Text = ""
            Application.DoEvents()
        Catch Ex As Exception
            Trata_Erros(Ex.Message + ": " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the branch and the entity resolve to the same state abbreviation in
    ''' TAB_UF. The branch state comes from TAB_FILIAIS.Cd_Estado and the entity state from
    ''' TAB_Entidades.Cd_Grupo. Any failure, including a missing row, is reported, and the function
    ''' returns its default False, so an unresolved location counts as interstate.
    ''' </summary>
    Public Function Verifica_UF_Filial_Entidade(ByVal Cd_Filial As Integer, ByVal Cd_Entidade As Integer) As Boolean
        ' Declared outside the Try so the Catch can close it through Fechar_Recordset.
        Dim Ds_UF As ADODB.Recordset = Nothing
        Try
            Variaveis.st_Status.Text = "Verificando as origens de Filial e Entidade"
            Application.DoEvents()

            Dim sSQL As String
            Dim Ds_UF_Filial As String
            Dim Ds_UF_Entidade As String

            Ds_UF = New ADODB.Recordset
            sSQL = ""
            Ds_UF_Filial = ""
            Ds_UF_Entidade = ""

            ' One recordset serves both queries, so it has to be closed before it is reopened with
            ' the second statement.
            With Ds_UF
                .ActiveConnection = Variaveis.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                sSQL = "SELECT Ds_UF FROM TAB_UF WHERE CD_UF = (SELECT Cd_Estado FROM TAB_FILIAIS WHERE Cd_Filial = " & Cd_Filial & " )"
                .Open(sSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                sSQL = ""
                ' Only the first row is read. An empty result raises an error on this field
                ' access, which goes to the Catch.
                Ds_UF_Filial = .Fields("Ds_UF").Value
                .Close()
                sSQL = "SELECT Ds_UF FROM TAB_UF WHERE CD_UF = ( SELECT Cd_Grupo FROM TAB_Entidades WHERE Cd_Entidade = " & Cd_Entidade & " )"
                .Open(sSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                sSQL = ""
                Ds_UF_Entidade = .Fields("Ds_UF").Value
                .Close()
                Ds_UF = Nothing
            End With

            ' The abbreviations are compared as text exactly as read. For example, "SP" for both
            ' sides gives True, while "SP" against "RJ" gives False.
            If Ds_UF_Entidade = Ds_UF_Filial Then
                Verifica_UF_Filial_Entidade = True
            Else
                Verifica_UF_Filial_Entidade = False
            End If
        Catch Ex As Exception
            Fechar_Recordset(Ds_UF)
            Trata_Erros(Ex.Message + ": " + System.Reflection.MethodBase.GetCurrentMethod().Name, "")
        End Try
    End Function

End Class
