' Builds a services invoice from a pre-sale and holds several small handlers of the simplified
' pre-sale form. Gera_Nota_Venda_Servicos reads the current user's rows in
' TMP_IMPORTAR_LANCAMENTOS and inserts one TBL_NOTAS_FATURAMENTO header. It then inserts one
' TBL_NOTAS_FATURAMENTO_SERVICOS item per service row, running the tax procedure after each one,
' and leaves the new header code in the shared Codigo_Pesquisado. The link handlers pass values to
' other screens through module-level state (frm_Nome, frm_Chamou, Codigo_Pesquisado), which has to
' be set before the other screen is called. CodigoNumerico and FormatarTexto turn typed text into
' literals for the SQL strings built by concatenation.
Imports nMivorio.Tools
Imports System.Reflection
Imports System.Globalization
Imports Mivorio.Empresarial.Entities.Contabilidade
Imports Mivorio.Empresarial.Negocios.Contabilidade

Partial Public Class frm_Pre_Venda_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns Nothing without calling the service when the code converts to zero or less.
    ''' Otherwise it passes the converted integer to _classificacaoTributariaServico.
    ''' </summary>
    Private Function ObterClassificacaoTributaria(codigoNaturezaCme As String) As ClassificacaoTributaria
        If codigoNaturezaCme.ToInt <= 0 Then Return Nothing
        Return _classificacaoTributariaServico.ObterClassificacaoTributaria(codigoNaturezaCme.ToInt())
    End Function

    ''' <summary>
    ''' Wraps text in single quotes for use inside an SQL string, so abc becomes 'abc'. Empty or
    ''' whitespace-only input yields the quoted default when one is given, and otherwise the bare
    ''' keyword NULL, so the column receives a database null.
    ''' </summary>
    Private Function FormatarTexto(valorEntrada As String, Optional valorPadrao As String = Nothing) As String
        If String.IsNullOrWhiteSpace(valorEntrada) Then
            Return If(valorPadrao <> Nothing, String.Format("'{0}'", valorPadrao), "NULL")
        End If
        Return String.Format("'{0}'", valorEntrada)
    End Function

    ''' <summary>
    ''' Normalises a code typed in a text box into a plain integer literal. Trim plus
    ''' NumberStyles.Integer accepts an optional sign, and the invariant culture adds no group
    ''' separators, so " 0042 " becomes "42". Empty or non-numeric text throws FormatException, and
    ''' values beyond the Long range throw OverflowException.
    ''' </summary>
    Private Function CodigoNumerico(valorEntrada As String) As String
        Return Long.Parse(Trim(valorEntrada), NumberStyles.Integer, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Returns True when there is nothing to import or when the invoice was written. Returns False
    ''' for a non-numeric pre-sale code, a missing default series, a service with no nature, or any
    ''' exception, because the Catch falls through to the Boolean default. Codigo_Pesquisado
    ''' receives 0 in the first case and the new header code on success.
    ''' </summary>
    Private Function Gera_Nota_Venda_Servicos() As Boolean
        Dim Codigo_Serie_NF As String
        Dim Destino_Operacao As String
        Dim Solicitado_Por As String
        Dim Origem_Dados As String
        Dim Pre_Venda As String
        Dim Sql_Where As String
        Dim Msg_Erro As String
        Dim tblTemp As ADODB.Recordset = Nothing
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Return False
            Else
                Msg_Erro = ""
                Sql_Where = ""
                frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Serviço a Importar."
                Application.DoEvents()

                ' Having no service rows counts as success. No header is created and
                ' Codigo_Pesquisado is reset to 0.
                If Busca_Count("TMP_IMPORTAR_LANCAMENTOS", "X_SERVICO = 1 AND CD_USUARIO = " & Codigo_Usuario) <= 0 Then
                    Codigo_Pesquisado = 0
                    Return True
                End If

                frm_Principal.st_Status.Text = "Aguarde... Buscando Série NF-e."
                Application.DoEvents()

                ' The series must be numeric because it is concatenated unquoted into CD_SERIE_NF
                ' of the header.
                Codigo_Serie_NF = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, "CD_SERIE_PADRAO_NF", "TBL_NOTAS_FATURAMENTO_CONFIGURACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")

                If Not IsNumeric(Codigo_Serie_NF) Then
                    MsgBox("Nota Fiscal de Serviço não pode ser Gerada!" & vbNewLine & "Não Existe Nenhuma Série para NF-e Cadastrado. Verifique as Configurações de Faturamento." & vbNewLine & "[Menu / Faturamento / Configurações]", vbExclamation, My.Application.Info.Title)
                    Return False
                End If

                ' These rates are typed as String, so the initial 0 becomes "0" through implicit
                ' conversion.
                Dim iNR_CST_ICMS As String = 0
                Dim iNR_CSOSN_ICMS As String = 0
                Dim dbVL_ICMS As String = 0
                Dim dbVL_ICMS_SUBST As String
                Dim dbVL_PIS As String = 0
                Dim dbVL_COFINS As String = 0
                Dim Codigo_Natureza_CST_ICMS As String = 0
                Dim Descricao_Natureza_CST_ICMS As String = 0
                Dim Codigo_Natureza_CST_IPI As String = 0

                frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
                Application.DoEvents()

                'Limpa a tabela temporária.
                CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE X_SERVICO = 0 AND CD_USUARIO = " & Codigo_Usuario)

                Verifica_Importa_Obs_Item(Me, 1)
                Ajusta_NrItens()

                frm_Principal.st_Status.Text = "Aguarde... Buscando UF Entidade."
                Application.DoEvents()

                ' Each code goes through CodigoNumerico before any header is inserted. An empty or
                ' non-numeric field therefore throws into the Catch, and the method returns False
                ' without writing a header.
                Dim Codigo_Cliente = CodigoNumerico(txt_Cliente.Text)
                Dim Codigo_Carteira = CodigoNumerico(txt_Carteira.Text)
                Dim Codigo_FrPagto = CodigoNumerico(txt_FrPagto.Text)
                Dim Codigo_Vendedor = CodigoNumerico(txt_Vendedor.Text)

                ' The customer state is compared with the company state taken from the main form's
                ' status bar. When a temp row has no nature, equal states select the DUF fields of
                ' the material and different states select the FUF fields.
                Dim ufEntidade = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, "DS_UF", "SEL_CLIENTES", "CD_ENTIDADE = " & Codigo_Cliente, "", "")
                Dim ufEmpresa = frm_Principal.st_UF.Text
                Dim Codigo_CME = ""
                Dim Descricao_CME = ""

                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados da Nota Fiscal."
                Application.DoEvents()

                ' CInt throws when NR_IND_PRES is not numeric, and this happens before the header
                ' exists. The header below uses fixed origin 19, status 1 and freight 1. CONVERT
                ' style 112 yields yyyymmdd, which is eight characters, so SUBSTRING 1 to 10 keeps
                ' all of it. Single quotes in the observation are doubled and the pre-sale number
                ' is appended, so OBS Paid on pre-sale 57 is stored as 'Paid - Pre Venda Nr. 57'.
                Dim ind_pres = CInt(Busca_Campo_Tabela(MethodInfo.GetCurrentMethod.Name, Name, "NR_IND_PRES", "TBL_NOTAS_FATURAMENTO_CONFIGURACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", ""))
                'Cria o cabeçalho.
                CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO " &
                                "(    CD_EMPRESA,             CD_FILIAL,             CD_CLIENTE,               CD_ORIGEM_DADOS, CD_STATUS,    CD_PRE_VENDA,            CD_CARTEIRA, " &
                                "                 CD_FORMA_PAGAMENTO,          CD_FRETE,  CD_VENDEDOR,                  CD_USUARIO,             CD_USUARIOAT,           CD_SERIE_NF,      " &
                                "DT_EMISSAO,                                         DT_CADASTRO, DT_ATUALIZACAO, DS_OBS, NR_IND_PRES)" &
                                "VALUES                                " &
                                "(" & Codigo_Empresa & ", " & Codigo_Filial & ", " & Codigo_Cliente & ",  19,              1,        " & lbl_Cod.Text & ", " & Codigo_Carteira & ", " & Codigo_FrPagto & ", " & 1 & ", " & Codigo_Vendedor & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Codigo_Serie_NF & ", SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), GETDATE(),   GETDATE(), '" & Replace(txt_OBS.Text, "'", "''") & " - Pre Venda Nr. " & lbl_Cod.Text & "', " & ind_pres & ")")

                ' Busca_Identity supplies the generated CD_LANCAMENTO. GravarMD5 runs on that
                ' header row now and again after each later update to it.
                Dim Codigo As String = CStr(Busca_Identity("TBL_NOTAS_FATURAMENTO"))
                GravarMD5($"CD_LANCAMENTO = {Codigo}", "TBL_NOTAS_FATURAMENTO", "")
                Dim Codigo_Importacao_Old = ""

                ' When the identity is not numeric, no items are written. The method still returns
                ' True and stores that value in Codigo_Pesquisado.
                If IsNumeric(Codigo) Then

                    tblTemp = New ADODB.Recordset
                    ' A second recordset is reused for the material lookups. It is closed before
                    ' each reopen and after each use.
                    Dim tblTemp_OLD = New ADODB.Recordset
                    tblTemp_OLD.ActiveConnection = CnBanco
                    tblTemp_OLD.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    With tblTemp
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                        ' Sorting by CD_IMPORTACAO keeps rows of one import together, so the
                        ' observation block below runs once per import code.
                        Origem_Dados = "SELECT CD_LANCAMENTO, CD_ITEM, CD_IMPORTACAO, CD_TIPO_DOCUMENTO, DS_MATERIAL, CD_MATERIAL, X_SERVICO " &
                                        "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                        "WHERE (CD_USUARIO = " & Codigo_Usuario & ") " &
                                        "ORDER BY CD_IMPORTACAO"

                        Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Name, 0, tblTemp, Origem_Dados)
                        Origem_Dados = String.Empty

                        If .RecordCount > 0 Then
                            ' seq numbers the invoice items and advances only on service rows.
                            ' Items therefore run 1, 2, 3 even when non-service rows lie between
                            ' them.
                            Dim seq = 1
                            Call .MoveFirst()

                            While Not .EOF

                                If .Fields("X_SERVICO").Value = True Then

                                    ' The nature is first looked up on the temp row itself,
                                    ' matched by material, import, item and user.
                                    Codigo_CME = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod.Name, Name, "CD_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & .Fields("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & .Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & .Fields("CD_ITEM").Value &
                                                " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                    Descricao_CME = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod.Name, Name, "DS_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & .Fields("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & .Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & .Fields("CD_ITEM").Value &
                                                " AND CD_USUARIO = " & Codigo_Usuario, "", "")

                                    ' Falls back to the material registry when the temp row holds
                                    ' no numeric nature. A null registry field becomes an empty
                                    ' string, which then fails the numeric check below.
                                    If Not IsNumeric(Codigo_CME) Then
                                        With tblTemp_OLD
                                            If .State = ADODB.ObjectStateEnum.adStateOpen Then
                                                Call .Close()
                                            End If
                                            Origem_Dados = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF " &
                                                            "FROM DBO.SEL_MATERIAIS " &
                                                            "WHERE (CD_MATERIAL = " & tblTemp.Fields("CD_MATERIAL").Value & ")"
                                            Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Name, 0, tblTemp_OLD, Origem_Dados)
                                            Origem_Dados = String.Empty

                                            If ufEntidade = ufEmpresa Then

                                                If Not IsDBNull(.Fields("CD_CME_DUF").Value) Then
                                                    Codigo_CME = .Fields("CD_CME_DUF").Value
                                                Else
                                                    Codigo_CME = ""
                                                End If

                                                If Not IsDBNull(.Fields("DS_CME_DUF").Value) Then
                                                    Descricao_CME = .Fields("DS_CME_DUF").Value
                                                Else
                                                    Descricao_CME = ""
                                                End If
                                            Else
                                                If Not IsDBNull(.Fields("CD_CME_FUF").Value) Then
                                                    Codigo_CME = .Fields("CD_CME_FUF").Value
                                                Else
                                                    Codigo_CME = ""
                                                End If

                                                If Not IsDBNull(.Fields("DS_CME_FUF").Value) Then
                                                    Descricao_CME = .Fields("DS_CME_FUF").Value
                                                Else
                                                    Descricao_CME = ""
                                                End If
                                            End If

                                            Call .Close()
                                        End With
                                    End If

                                    ' When neither place gives a numeric nature, the item cannot
                                    ' be inserted, so the recordset is closed and the method stops
                                    ' with False. Rows inserted earlier in this call are not
                                    ' removed here.
                                    If Not IsNumeric(Codigo_CME) Then
                                        MsgBox("Natureza do Estoque do Serviço: " & .Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Serviços!" & vbNewLine & "Favor Verificar Configurações.", vbExclamation, My.Application.Info.Title)
                                        Call .Close()
                                        tblTemp = Nothing
                                        Return False
                                    End If

                                End If

                                If IsNumeric(.Fields("CD_IMPORTACAO").Value) Then

                                    dbVL_ICMS = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod.Name, Name, "AL_ICMS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & .Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & .Fields("CD_ITEM").Value &
                                                    " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                    dbVL_ICMS_SUBST = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod.Name, Name, "Al_ICMS_SUBST", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & .Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & .Fields("CD_ITEM").Value &
                                                    " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                    dbVL_PIS = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod.Name, Name, "AL_MARGEM_SUBST", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & .Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & .Fields("CD_ITEM").Value &
                                                    " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                    dbVL_ICMS = "0,00"
                                    dbVL_COFINS = "0,00"
                                    dbVL_PIS = "0,00"
                                Else
                                    dbVL_ICMS = "0,00"
                                    dbVL_COFINS = "0,00"
                                    dbVL_PIS = "0,00"
                                End If

                                If .Fields("X_SERVICO").Value = True Then
                                    frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
                                    Application.DoEvents()

                                    ' Copies this user's temp row with the current CD_ITEM into
                                    ' item seq of the new header, and also uses VL_TOTAL as the
                                    ' ISS base. AL_IRRF, AL_INSS and AL_CSLL take dbVL_COFINS,
                                    ' dbVL_ICMS and dbVL_PIS in that order. Each value goes
                                    ' through CDbl and then has its comma turned into a dot, so a
                                    ' comma-decimal 2,5 reaches SQL as 2.5. With the "0,00" values
                                    ' set above, all three are written as 0.
                                    CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_SERVICOS " &
                                                    "(CD_LANCAMENTO,          CD_ITEM,                 CD_VENDEDOR,              " &
                                                    "CD_SERVICO,      CD_USUARIO,             CD_USUARIOAT,           CD_CME,           " &
                                                    "DS_CME,      NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_BASE_ISS, AL_ISS,     AL_IRRF,                " &
                                                    "                        AL_INSS,                                        AL_CSLL,                                    DS_SERVICO,  DS_UNIDADE, DS_INFO_ADICIONAL_NFE, DT_ATUALIZACAO)" &
                                                    "SELECT                                      " & Codigo & ", " & seq & ", " & Codigo_Vendedor & ", CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Codigo_CME & ", '" & Replace(Descricao_CME, "'", "''") & "', NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_TOTAL,    AL_ISS, " & Replace(CStr(CDbl(dbVL_COFINS)), ",", ".") & ", " & Replace(CStr(CDbl(dbVL_ICMS)), ",", ".") & ", " & Replace(CStr(CDbl(dbVL_PIS)), ",", ".") & ", DS_MATERIAL, DS_UNIDADE, DS_OBS, " & "               GETDATE() " &
                                                    "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                                    "WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ITEM = " & .Fields("CD_ITEM").Value & "")

                                    ' Both this call and the procedure below use the header code
                                    ' and the seq just inserted, so they must run before seq is
                                    ' advanced.
                                    Call Lei_Transparencia_Servicos(Me, "", Codigo, CStr(seq))

                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Impostos."
                                    Application.DoEvents()

                                    ' The tax procedure receives the header, the item number, the
                                    ' chosen nature code and the material, so it depends on the
                                    ' item row inserted just above.
                                    CnBanco.Execute("EXEC SP_CALCULA_IMPOSTOS_NOTAS_FATURAMENTO_SERVICOS " & Codigo & ", " & seq &
                                                    ", " & Codigo_CME & ", " & .Fields("CD_MATERIAL").Value)

                                    seq = seq + 1
                                End If

                                ' Runs on the first row of each new numeric import code. Because
                                ' the rows are sorted by that code, each import appends its text
                                ' to the header once.
                                If IsNumeric(.Fields("CD_IMPORTACAO").Value) AndAlso Codigo_Importacao_Old <> .Fields("CD_IMPORTACAO").Value.ToString Then
                                    Codigo_Importacao_Old = .Fields("CD_IMPORTACAO").Value
                                    Dim Lcto_Obs = ""
                                    Lcto_Obs = Lcto_Obs & "Carteira: " & lbl_Carteira.Text & " "
                                    Lcto_Obs = Lcto_Obs & "Forma de Pagamento: " & lbl_FrPagto.Text & " "
                                    Lcto_Obs = Lcto_Obs & "Vendedor: " & lbl_Vendedor.Text & " "

                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
                                    Application.DoEvents()

                                    If Trim(Lcto_Obs) <> "" Then
                                        ' The carteira, payment and seller captions are appended
                                        ' to the existing DS_OBS with quotes doubled, and
                                        ' GravarMD5 is called again because the header row
                                        ' changed.
                                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                                                        "SET DS_OBS = DS_OBS + ' " & Replace(Lcto_Obs, "'", "''") & " ' " &
                                                        "WHERE CD_LANCAMENTO = " & Codigo)
                                        GravarMD5($"CD_LANCAMENTO = {Codigo}", "TBL_NOTAS_FATURAMENTO", "")
                                    End If
                                End If

                                Application.DoEvents()

                                Call .MoveNext()

                            End While
                        End If

                        Call .Close()
                        tblTemp = Nothing
                        tblTemp_OLD = Nothing
                    End With
                End If

                ' The new header code is left in the shared Codigo_Pesquisado.
                Codigo_Pesquisado = Codigo

                Return True
            End If

        Catch ex As Exception
            ' Closes the main recordset and reports through Trata_Erros. No Return follows, so the
            ' function yields False.
            Fechar_Recordset(tblTemp)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Sets the shared caller values before calling Get_Tela_Padrao(0). Codigo_Pesquisado keeps its
    ''' previous value when the customer field is not numeric.
    ''' </summary>
    Private Sub lkb_Cliente_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Cliente.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Name
        If IsNumeric(txt_Cliente.Text) Then
            Codigo_Pesquisado = txt_Cliente.Text
        End If
        Get_Tela_Padrao(0)
    End Sub

    ''' <summary>
    ''' While X_Usa_Desconto_Valor is set, the item and general discount fields are locked.
    ''' Otherwise they are unlocked and the general discount is reset to "0,00".
    ''' </summary>
    Private Sub Usar_Desconto_Vinculado_Forma_Pagamento()
        Try
            If X_Usa_Desconto_Valor Then
                txt_VlDesconto_Item.Enabled = False
                txt_PrDesconto_Item.Enabled = False
                txt_VlDesconto.Enabled = False
            Else
                txt_VlDesconto_Item.Enabled = True
                txt_PrDesconto_Item.Enabled = True
                txt_VlDesconto.Enabled = True
                txt_VlDesconto.Text = "0,00"
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the current error text of txt_Produto before frm_Materiais opens modally, so the text
    ''' can be restored when the field comes back equal to txt_DescCampo. A different numeric code
    ''' is validated by calling txt_Produto_Validating directly with a fresh CancelEventArgs,
    ''' because setting Text alone does not raise Validating.
    ''' </summary>
    Private Sub lkb_Produto_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Produto.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Name
        If IsNumeric(txt_Produto.Text) Then
            Codigo_Pesquisado = txt_Produto.Text
        End If
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Produto))
        CentraMDIFilho_Modal(frm_Materiais)
        If txt_Produto.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, txt_Provider, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        Else
            If IsNumeric(txt_Produto.Text) Then
                Dim C As New System.ComponentModel.CancelEventArgs()
                txt_Produto_Validating(Me, C)
                txt_Produto.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' ComFocus and SemFocus are called in pairs on focus entry and exit with the same mode 1. Only
    ''' the entry call receives the hint text.
    ''' </summary>
    Private Sub txt_Tabela_Preco_GotFocus(sender As Object, e As EventArgs) Handles txt_Tabela_Preco.GotFocus
        Call ComFocus(Me, txt_Tabela_Preco, "Código da Tabela de Preços.", 1)
    End Sub

    Private Sub txt_Tabela_Preco_LostFocus(sender As Object, e As EventArgs) Handles txt_Tabela_Preco.LostFocus
        Call SemFocus(Me, txt_Tabela_Preco, 1)
    End Sub
End Class
