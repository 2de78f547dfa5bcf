' Checks whether a sold product is controlled by the Polícia Federal or by the Army and, if so,
' checks the client's licence for it. Failures are flagged on the product control, and licence and
' shipping details are appended to an optional observation control. Each step opens a client-side
' ADODB recordset on the shared ConexaoBd.CnBanco connection through Procedures.Abrir_RecordSet,
' reads the current row and closes it. Both public functions start out returning True and switch
' to False when a rule fails or an exception is caught. Any exception is reported through
' Trata_Erros. Text codes from the controls pass through Literal_Codigo_Sql before they are
' concatenated into SQL, and the status bar plus DoEvents keep the form repainting between
' queries.
Imports dalroLor.ConexaoBd
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Bd
Imports System.Runtime.Remoting
Imports ADODB
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.UI.Conversores
Imports System.Globalization

Partial Public Module Funcoes

    ''' <summary>
    ''' Trims the text, parses it as a Long with invariant culture and returns its canonical digits,
    ''' so " 0042 " becomes "42" and only an optional minus sign and digits reach the SQL text.
    ''' Empty or non-numeric text throws FormatException and values beyond the Long range throw
    ''' OverflowException; in both callers that exception lands in their Catch and makes them return
    ''' False.
    ''' </summary>
    Private Function Literal_Codigo_Sql(ByVal Valor As String) As String
        Return Long.Parse(Valor.Trim(), NumberStyles.Integer, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' The controls hold the client code, quantity, emission date and product code, and these are
    ''' read directly. txt_OBS_Produto may be Nothing, in which case no observation text is written.
    ''' A product whose material row is missing, or whose X_CONTROLADO is not True, is skipped
    ''' entirely and the result stays True.
    ''' </summary>
    Public Function Verifica_Produto_Controlado_Policia_Federal(ByVal Formulario As System.Windows.Forms.Form, ByVal txt_Cliente As Control, ByVal txt_NrQuantidade As Control, ByVal txt_OBS_Produto As Control, ByVal txt_DtEmissao As Control, ByVal txt_Produto As Control) As Boolean
        Dim Rst_Produto_Empresa As New ADODB.Recordset
        Dim rst_Produto_Policia_Federal As ADODB.Recordset = Nothing
        Dim rst_Produto_Grupo_Embarque As ADODB.Recordset = Nothing
        Dim XSQL As String = ""
        ' Nothing below sets the result back to True, so once any rule turns it False it stays
        ' False for the rest of the call.
        Verifica_Produto_Controlado_Policia_Federal = True

        Try
            dalroLor.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresas."
            System.Windows.Forms.Application.DoEvents()
            With Rst_Produto_Empresa
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
            End With
            XSQL = " SELECT X_CONTROLADO FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = " & Literal_Codigo_Sql(txt_Produto.Text)
            Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Formulario.Name, 0, Rst_Produto_Empresa, XSQL)
            XSQL = ""
            With Rst_Produto_Empresa
                If .RecordCount > 0 Then
                    If .Fields("X_CONTROLADO").Value = True Then
                        ' XValida starts at 1 and is handed to Limite_Venda_Mes. The branches
                        ' below treat 1 as "run every licence check", 2 as "run only the
                        ' authorisation and missing-licence checks", and any other value as "skip
                        ' the licence checks".
                        Dim XValida As Integer = 1
                        dalroLor.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Informações Polícia Federal - Produto Controlado."
                        System.Windows.Forms.Application.DoEvents()

                        rst_Produto_Policia_Federal = New ADODB.Recordset
                        With rst_Produto_Policia_Federal
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        End With
                        ' Reads the client's Polícia Federal licence number, expiry date,
                        ' sale-release date and renewal protocol date. Only the recordset's
                        ' current row is used below.
                        XSQL = "SELECT NR_LICENCA_PF, DT_LICENCA_PF, DT_LIBERA_VENDA_PF, DT_PROTOCOLO_PF FROM DBO.TBL_ENTIDADES_DADOS_ADICIONAIS WHERE CD_ENTIDADE = " & Literal_Codigo_Sql(txt_Cliente.Text)
                        Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Formulario.Name, 0, rst_Produto_Policia_Federal, XSQL)
                        XSQL = ""

                        'VERIFICA LIMITE DE VENDA NO MÊS
                        Limite_Venda_Mes(txt_Cliente.Text, txt_Produto.Text, txt_NrQuantidade.Text, txt_DtEmissao.Text, XValida)

                        With rst_Produto_Policia_Federal
                            ' A client with no additional-data row is handled by the ElseIf at the
                            ' end of this If, not here.
                            If .RecordCount > 0 Then
                                'AUTORIZADO MOSTRA ALERTA NO PRODUTO
                                If XValida = 1 OrElse XValida = 2 Then
                                    ' This runs before the expiry checks, so an unauthorised
                                    ' product already makes the result False even if the licence
                                    ' dates are fine.
                                    If Not Verifica_Produto_Autorizados_PF(txt_Cliente.Text, txt_Produto.Text) Then
                                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Produto não Autorizado Polícia Federal - Verifique Cadastro do Cliente.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                                        Verifica_Produto_Controlado_Policia_Federal = False
                                    End If
                                End If
                                If XValida = 1 Then
                                    'OBSERVAÇÃO
                                    If Not txt_OBS_Produto Is Nothing AndAlso txt_OBS_Produto.Text.IndexOf("Licença PF. ") < 0 Then
                                        If Not IsDBNull(.Fields("NR_LICENCA_PF").Value) Then
                                            txt_OBS_Produto.Text = txt_OBS_Produto.Text & "Licença PF. " & .Fields("NR_LICENCA_PF").Value & " "
                                        End If
                                        If Not IsDBNull(.Fields("DT_LICENCA_PF").Value) Then
                                            txt_OBS_Produto.Text = txt_OBS_Produto.Text & "Dt. Vencimento: " & .Fields("DT_LICENCA_PF").Value & " "
                                        End If
                                        If Not IsDBNull(.Fields("DT_PROTOCOLO_PF").Value) Then
                                            txt_OBS_Produto.Text = txt_OBS_Produto.Text & "Dt. Protocolo Renovação: " & .Fields("DT_PROTOCOLO_PF").Value & " "
                                        End If
                                    End If
                                    'VALIDA LICENCA
                                    If Not IsDBNull(.Fields("DT_LICENCA_PF").Value) Then
                                        ' CDate parses the emission text with the current culture,
                                        ' and text it cannot read throws into the Catch. Worked
                                        ' example: emission 10/05, licence expiry 30/04, release
                                        ' date 15/05. The emission is after expiry, so the expiry
                                        ' error is set. It is not after the release date, so the
                                        ' result is left unchanged.
                                        If CDate(txt_DtEmissao.Text) > CDate(.Fields("DT_LICENCA_PF").Value) Then
                                            Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Data de Emissão da Nota Fiscal é Maior que a Data de Licença da Polícia Federal.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                                            If Not IsDBNull(.Fields("DT_LIBERA_VENDA_PF").Value) Then
                                                ' Here the emission falls on or before the release
                                                ' date, so the sale is still allowed. Provider_Erro
                                                ' is called again for the same control, with an
                                                ' empty message while the result is still True, or
                                                ' with the authorisation message if an earlier check
                                                ' already failed.
                                                If Not CDate(txt_DtEmissao.Text) > CDate(.Fields("DT_LIBERA_VENDA_PF").Value) Then
                                                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, If(Verifica_Produto_Controlado_Policia_Federal, "", "Produto não Autorizado Polícia Federal - Verifique Cadastro do Cliente."), System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                                                Else
                                                    Verifica_Produto_Controlado_Policia_Federal = False
                                                End If
                                            Else
                                                ' An expired licence with no release date fails
                                                ' outright.
                                                Verifica_Produto_Controlado_Policia_Federal = False
                                            End If
                                        End If
                                    ElseIf Variaveis.X_Valida_Licenca_Policia_Federal Then
                                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Data de Licença da Polícia Federal Inválida - Verifique Cadastro do Cliente.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                                        Verifica_Produto_Controlado_Policia_Federal = False
                                    End If
                                End If
                            ElseIf XValida = 1 OrElse XValida = 2 Then
                                If Variaveis.X_Valida_Licenca_Policia_Federal Then
                                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Data de Licença da Polícia Federal não Localizada - Verifique Cadastro do Cliente.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                                    Verifica_Produto_Controlado_Policia_Federal = False
                                End If
                            End If
                            'GRUPO EMBARQUE
                            .Close()
                        End With
                        rst_Produto_Policia_Federal = Nothing

                        dalroLor.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Informações Sub-Grupo - Produto Controlado."
                        System.Windows.Forms.Application.DoEvents()
                        ' The subgroup lookup runs for every controlled product whatever XValida
                        ' is, so the shipping-group text below is added even when the licence
                        ' checks were skipped.
                        Dim XCODIGO_SUBGRUPO As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Formulario.Name, "CD_SUBGRUPO", "TBL_MATERIAIS", "CD_MATERIAL = " & Literal_Codigo_Sql(txt_Produto.Text), "", "")
                        rst_Produto_Grupo_Embarque = New ADODB.Recordset
                        With rst_Produto_Grupo_Embarque
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        End With
                        ' An empty subgroup code is replaced by "0" so that Literal_Codigo_Sql
                        ' does not throw. The query then just looks for subgroup 0.
                        XSQL = "SELECT DS_GRUPO_EMBARQUE, NR_CLASSE_RISCO, NR_ONU FROM DBO.TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = " & Literal_Codigo_Sql(If(XCODIGO_SUBGRUPO = "", "0", XCODIGO_SUBGRUPO))
                        Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Formulario.Name, 0, rst_Produto_Grupo_Embarque, XSQL)
                        XSQL = ""
                        With rst_Produto_Grupo_Embarque
                            ' The "Grupo Embarque. " marker plays the same role as the licence
                            ' marker, blocking a second append of the shipping group, hazard class
                            ' and UN number when the function runs again for the same observation.
                            If Not txt_OBS_Produto Is Nothing AndAlso txt_OBS_Produto.Text.IndexOf("Grupo Embarque. ") < 0 AndAlso .RecordCount > 0 Then
                                'OBSERVAÇÃO
                                If Not IsDBNull(.Fields("DS_GRUPO_EMBARQUE").Value) Then
                                    txt_OBS_Produto.Text = txt_OBS_Produto.Text & "Grupo Embarque. " & .Fields("DS_GRUPO_EMBARQUE").Value & " "
                                End If
                                If Not IsDBNull(.Fields("NR_CLASSE_RISCO").Value) Then
                                    txt_OBS_Produto.Text = txt_OBS_Produto.Text & "Classe Risco: " & .Fields("NR_CLASSE_RISCO").Value & " "
                                End If
                                If Not IsDBNull(.Fields("NR_ONU").Value) Then
                                    txt_OBS_Produto.Text = txt_OBS_Produto.Text & "ONU: " & .Fields("NR_ONU").Value & " "
                                End If
                            End If
                            .Close()
                        End With
                        rst_Produto_Grupo_Embarque = Nothing
                    End If
                End If
                ' The first recordset is closed here only on the normal path. On an exception, the
                ' Catch closes it instead.
                .Close()
            End With
            Rst_Produto_Empresa = Nothing
        Catch ex As System.Exception
            ' All three variables go to Fechar_Recordset, including ones still Nothing because the
            ' exception came before their creation, and ones already set to Nothing after a normal
            ' close.
            Fechar_Recordset(rst_Produto_Grupo_Embarque)
            Fechar_Recordset(rst_Produto_Policia_Federal)
            Fechar_Recordset(Rst_Produto_Empresa)
            Verifica_Produto_Controlado_Policia_Federal = False
            ' The message carries the exception text plus this method's name, and it is reported
            ' against the calling form's name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Formulario.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Follows the same flow as the Polícia Federal check, using the Army flag X_CONTROLE_EXERCITO,
    ''' the Army licence columns, LimiteVendaMesExercito, VerificaProdutoAutorizadoExercito and the
    ''' switch Variaveis.XValidaLicencaExercito. There is no shipping-group step. The licence
    ''' recordset is local to the inner block, and the Catch closes no recordset.
    ''' </summary>
    Public Function VerificaProdutoControladoExercito(ByVal Formulario As System.Windows.Forms.Form, ByVal txt_Cliente As Control, ByVal txt_NrQuantidade As Control, ByVal txt_OBS_Produto As Control, ByVal txt_DtEmissao As Control, ByVal txt_Produto As Control) As Boolean
        Dim Rst_Produto_Empresa As New ADODB.Recordset
        Dim XSQL As String = ""
        VerificaProdutoControladoExercito = True

        Try
            dalroLor.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresas."
            System.Windows.Forms.Application.DoEvents()
            With Rst_Produto_Empresa
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
            End With
            XSQL = " SELECT X_CONTROLE_EXERCITO FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = " & Literal_Codigo_Sql(txt_Produto.Text)
            Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Formulario.Name, 0, Rst_Produto_Empresa, XSQL)
            XSQL = ""
            With Rst_Produto_Empresa
                If .RecordCount > 0 Then
                    If .Fields("X_CONTROLE_EXERCITO").Value = True Then
                        ' Same meaning as in the Polícia Federal check: 1 runs every licence
                        ' check, 2 runs only authorisation and missing-licence checks, and other
                        ' values skip them.
                        Dim xValida As Integer = 1
                        dalroLor.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Informações Exército - Produto Controlado."
                        System.Windows.Forms.Application.DoEvents()

                        Dim rst_Produto_Exercito As New ADODB.Recordset
                        With rst_Produto_Exercito
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        End With
                        ' Reads the Army licence number, validity date, sale-release date and
                        ' renewal protocol date for the client code, after the same numeric
                        ' normalisation.
                        XSQL = "SELECT NR_LICENCA_EXERCITO, DT_VALIDADE_LICENCA_EXERCITO, DT_LIBERA_VENDA_EXERCITO, DT_PROTOCOLO_EXERCITO FROM DBO.TBL_ENTIDADES_DADOS_ADICIONAIS WHERE CD_ENTIDADE = " & Literal_Codigo_Sql(txt_Cliente.Text)
                        Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Formulario.Name, 0, rst_Produto_Exercito, XSQL)
                        XSQL = ""

                        'VERIFICA LIMITE DE VENDA NO MÊS
                        LimiteVendaMesExercito(txt_Cliente.Text, txt_Produto.Text, txt_NrQuantidade.Text, txt_DtEmissao.Text, xValida)

                        With rst_Produto_Exercito
                            If .RecordCount > 0 Then
                                'AUTORIZADO MOSTRA ALERTA NO PRODUTO
                                If xValida = 1 OrElse xValida = 2 Then
                                    ' Authorisation is checked before the dates, so an
                                    ' unauthorised product fails even with a valid licence.
                                    If Not VerificaProdutoAutorizadoExercito(txt_Cliente.Text, txt_Produto.Text) Then
                                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Produto não Autorizado Exercito - Verifique Cadastro do Cliente.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                                        VerificaProdutoControladoExercito = False
                                    End If
                                End If
                                If xValida = 1 Then
                                    'OBSERVAÇÃO
                                    If Not txt_OBS_Produto Is Nothing AndAlso txt_OBS_Produto.Text.IndexOf("Licença Exército. ") < 0 Then
                                        If Not IsDBNull(.Fields("NR_LICENCA_EXERCITO").Value) Then
                                            txt_OBS_Produto.Text = txt_OBS_Produto.Text & "Licença Exército. " & .Fields("NR_LICENCA_EXERCITO").Value & " "
                                        End If
                                        If Not IsDBNull(.Fields("DT_VALIDADE_LICENCA_EXERCITO").Value) Then
                                            txt_OBS_Produto.Text = txt_OBS_Produto.Text & "Dt. Vencimento Exército: " & .Fields("DT_VALIDADE_LICENCA_EXERCITO").Value & " "
                                        End If
                                        If Not IsDBNull(.Fields("DT_PROTOCOLO_EXERCITO").Value) Then
                                            txt_OBS_Produto.Text = txt_OBS_Produto.Text & "Dt. Protocolo Renovação Exército: " & .Fields("DT_PROTOCOLO_EXERCITO").Value & " "
                                        End If
                                    End If
                                    'VALIDA LICENCA
                                    If Not IsDBNull(.Fields("DT_VALIDADE_LICENCA_EXERCITO").Value) Then
                                        ' Same comparison as the Polícia Federal check. For
                                        ' example, an emission on 10/05 against an Army validity
                                        ' of 30/04 sets the expiry error and then looks at the
                                        ' release date.
                                        If CDate(txt_DtEmissao.Text) > CDate(rst_Produto_Exercito.Fields("DT_VALIDADE_LICENCA_EXERCITO").Value) Then
                                            Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Data de Emissão da Nota Fiscal é Maior que a Data de Licença do Exército.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                                            If Not IsDBNull(.Fields("DT_LIBERA_VENDA_EXERCITO").Value) Then
                                                ' An emission on or before the release date keeps
                                                ' the result unchanged. Unlike the Polícia Federal
                                                ' check, Provider_Erro is always called here with an
                                                ' empty message, even if authorisation already
                                                ' failed.
                                                If Not CDate(txt_DtEmissao.Text) > CDate(.Fields("DT_LIBERA_VENDA_EXERCITO").Value) Then
                                                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                                                Else
                                                    VerificaProdutoControladoExercito = False
                                                End If
                                            Else
                                                VerificaProdutoControladoExercito = False
                                            End If
                                        End If
                                    ElseIf Variaveis.XValidaLicencaExercito Then
                                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Data de Licença do Exercito Inválida - Verifique Cadastro do Cliente.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                                        VerificaProdutoControladoExercito = False
                                    End If
                                End If
                            ElseIf xValida = 1 OrElse xValida = 2 Then
                                If Variaveis.XValidaLicencaExercito Then
                                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Data de Licença do Exercito não Localizada - Verifique Cadastro do Cliente.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                                    VerificaProdutoControladoExercito = False
                                End If
                            End If
                            .Close()
                        End With
                        rst_Produto_Exercito = Nothing
                    End If
                End If
                ' Closes the material recordset on the normal path. A product with no material row
                ' still reaches this line and returns True.
                .Close()
            End With
            Rst_Produto_Empresa = Nothing
        Catch ex As System.Exception
            ' The Catch only marks the result False and reports the error. Recordsets opened
            ' before the exception are not passed to Fechar_Recordset here.
            VerificaProdutoControladoExercito = False
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Formulario.Name, Nothing)
        End Try
    End Function

End Module
