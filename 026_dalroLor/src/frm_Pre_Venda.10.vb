' Builds a service invoice from a pre-sale (pedido de pré-venda) and handles a few form events.
' Gera_Nota_Venda_Servicos reads the current user's rows in TMP_IMPORTAR_LANCAMENTOS, writes one
' TBL_NOTAS_FATURAMENTO header, then one TBL_NOTAS_FATURAMENTO_SERVICOS row per service line,
' running the tax procedure after each row. FormatarCodigo turns text-box codes into SQL-ready
' integers for those statements. The invoice id is handed back through
' Variaveis.Codigo_Pesquisado. The client link and price-table handlers share the same
' module-level variables and helper routines used across the form.
Imports ADODB
Imports System.Reflection
Imports System.Globalization
Imports nMivorio.Tools
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Mivorio.Empresarial.Entities.Contabilidade

Partial Public Class frm_Pre_Venda
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the tax classification for a CME nature code; codes that convert to zero or less
    ''' return Nothing without calling the service.
    ''' </summary>
    Private Function ObterClassificacaoTributaria(ByVal codigoNaturezaCme As String) As ClassificacaoTributaria

        If (codigoNaturezaCme.ToInt() <= 0) Then Return Nothing

        Return _classificacaoTributariaServico.ObterClassificacaoTributaria(codigoNaturezaCme.ToInt())

    End Function

    ''' <summary>
    ''' Normalises a numeric code for concatenation into SQL, e.g. " 0042" becomes "42".
    ''' NumberStyles.Integer accepts surrounding whitespace and a leading sign. Empty or non-numeric
    ''' text raises FormatException, and values outside the Long range raise OverflowException; the
    ''' caller's Catch handles both.
    ''' </summary>
    Private Function FormatarCodigo(ByVal valorEntrada As String) As String
        Return Long.Parse(valorEntrada, NumberStyles.Integer, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Returns a quoted SQL literal, or NULL when the input is blank. The VB "&lt;&gt; Nothing"
    ''' comparison treats Nothing and "" alike, so an empty default also gives "NULL".
    ''' </summary>
    Private Function FormatarTexto(ByVal valorEntrada As String, Optional ByVal valorPadrao As String = Nothing) As String

        If String.IsNullOrWhiteSpace(valorEntrada) Then

            If valorPadrao <> Nothing Then
                Return String.Format("'{0}'", valorPadrao)
            Else
                Return "NULL"
            End If

        Else
            Return String.Format("'{0}'", valorEntrada)
        End If

    End Function
    ''' <summary>
    ''' Returns True with Codigo_Pesquisado = 0 when the user has no service rows to import. Returns
    ''' True with the new invoice id when the invoice is built. Returns False when the pre-sale code
    ''' is not numeric, no default series exists, or a service has no CME. Any exception is reported
    ''' through Trata_Erros, and the function then returns Boolean's default, False.
    ''' </summary>
    Private Function Gera_Nota_Venda_Servicos() As Boolean
        Dim rst_Nota_Tmp As ADODB.Recordset = Nothing
        Dim rst_Buscas As ADODB.Recordset = Nothing
        Try
            If IsNumeric(lbl_Cod.Text) = False Then
                Gera_Nota_Venda_Servicos = False
                Exit Function
            End If

            Dim Sql As String = ""
            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existem Serviço a Importar."
            Application.DoEvents()
            ' Only rows flagged as services and owned by this user count. Without any, nothing is
            ' written.
            If Busca_Count("TMP_IMPORTAR_LANCAMENTOS", "X_SERVICO = 1 AND CD_USUARIO = " & Codigo_Usuario) <= 0 Then
                Codigo_Pesquisado = 0
                Return True
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Série NF-e."
            Application.DoEvents()
            ' The invoice series must come from the company/branch billing configuration, because
            ' the header insert puts it in unquoted.
            Dim Codigo_Serie_NFE_Config As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_SERIE_PADRAO_NF", "TBL_NOTAS_FATURAMENTO_CONFIGURACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
            If IsNumeric(Codigo_Serie_NFE_Config) = False Then
                MsgBox("Nota Fiscal de Serviço não pode ser Gerada!" & vbNewLine & "Não Existe Nenhuma Série para NF-e Cadastrado. Verifique as Configurações de Faturamento." & vbNewLine & "[Menu / Faturamento / Configurações]", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Return False
            End If

            ' These are String variables seeded with the integer 0, so they start as "0".
            Dim Cd_UF_Filial As String = 0
            Dim Cd_UF_Entidade_Fat As String = 0
            Dim Aliquota_Reducao_BC As String = 0, Valor_Desconto_PIS As String = 0, Valor_Desconto_COFINS As String = 0
            Dim Cd_Configuracao_Faturamento As String = 0, Cd_CME As String = 0, Ds_CME As String = 0

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()
            'Limpando Tabela Temporária TMP_IMPORTAR_LANCAMENTOS
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS " & _
                       "WHERE X_SERVICO = 0 AND CD_USUARIO = " & Codigo_Usuario)

            'Verifica Importações que Contém Observações para Itens
            Verifica_Importa_Obs_Item(Me, 1)

            'Conforme Inclusão de Itens na Nota de Serviço terá que ser Ajustado para TMP_IMPORTAR_LANCAMENTOS
            'Os Números de Itens dos Materiais para que Fique em Sequência.
            Ajusta_NrItens()

            Dim Ds_UF_Empresa As String = frm_Principal.st_UF.Text
            Cd_CME = ""
            Ds_CME = ""

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados da Nota Fiscal."
            Application.DoEvents()
            Dim Nr_Ind_Pres As Integer = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "NR_IND_PRES", "TBL_NOTAS_FATURAMENTO_CONFIGURACOES", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")

            ' Origin 19, status 1 and freight 0 are fixed. The emission date uses CONVERT style
            ' 112 (yyyymmdd), and SUBSTRING 1–10 keeps all 8 characters. The observation doubles
            ' single quotes and gets the pre-sale number appended, e.g. "urgente - Pre Venda Nr.
            ' 315".
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO (    CD_EMPRESA,             CD_FILIAL,             CD_CLIENTE,               CD_ORIGEM_DADOS, CD_STATUS,    CD_PRE_VENDA,            CD_CARTEIRA,                  CD_FORMA_PAGAMENTO,          CD_FRETE,  CD_VENDEDOR,                  CD_USUARIO,             CD_USUARIOAT,           CD_SERIE_NF,      DT_EMISSAO,                                         DT_CADASTRO, DT_ATUALIZACAO, DS_OBS, NR_IND_PRES)" & _
                       "VALUES                                (" & Codigo_Empresa & ", " & Codigo_Filial & ", " & FormatarCodigo(txt_Cliente.Text) & ",  19,              1,        " & lbl_Cod.Text & ", " & FormatarCodigo(txt_Carteira.Text) & ", " & FormatarCodigo(txt_FrPagto.Text) & ", " & 0 & ", " & FormatarCodigo(txt_Vendedor.Text) & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Codigo_Serie_NFE_Config & ", SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), GETDATE(),   GETDATE(), '" & Replace(txt_OBS.Text, "'", "''") & " - Pre Venda Nr. " & lbl_Cod.Text & "', " & Nr_Ind_Pres & ")")
            ' The header's identity value keys every later insert, update and MD5 call. The loop
            ' only runs when it is numeric.
            Dim Codigo_Nota_Fiscal_New As String = Busca_Identity("TBL_NOTAS_FATURAMENTO")

            ' The header checksum is recorded right after the insert and again after each DS_OBS
            ' change below.
            GravarMD5(String.Format("CD_LANCAMENTO = {0}", Codigo_Nota_Fiscal_New), "TBL_NOTAS_FATURAMENTO", "")

            Dim Cd_IMPORTACAO_Select As String = ""

            If IsNumeric(Codigo_Nota_Fiscal_New) Then
                rst_Nota_Tmp = New ADODB.Recordset
                rst_Buscas = New ADODB.Recordset
                ' This is the same Recordset object as rst_Nota_Tmp, not a copy. Fields read
                ' through either name come from the current row, and closing one closes both.
                Dim rst_Nota_Marcados As ADODB.Recordset = rst_Nota_Tmp

                rst_Buscas.ActiveConnection = ConexaoBd.CnBanco
                rst_Buscas.CursorLocation = CursorLocationEnum.adUseClient

                rst_Nota_Marcados.ActiveConnection = ConexaoBd.CnBanco
                rst_Nota_Marcados.CursorLocation = CursorLocationEnum.adUseClient

                ' ORDER BY CD_IMPORTACAO groups rows of the same import together, which the change
                ' check on Cd_IMPORTACAO_Select depends on.
                Sql = "SELECT CD_LANCAMENTO, CD_ITEM, CD_IMPORTACAO, CD_TIPO_DOCUMENTO, DS_MATERIAL, CD_MATERIAL, X_SERVICO FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ") ORDER BY CD_IMPORTACAO"

                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Nota_Tmp, Sql)
                Sql = String.Empty

                If rst_Nota_Marcados.RecordCount > 0 Then

                    ' Item numbers start at 1 and advance only after a service row is inserted.
                    ' Three service rows get items 1, 2 and 3.
                    Dim Nr_Item As Integer = 1
                    rst_Nota_Marcados.MoveFirst()

                    Do While Not rst_Nota_Marcados.EOF
                        If rst_Nota_Tmp.Fields("X_SERVICO").Value = True Then

                            ' The CME code and description stored on the temporary row take
                            ' priority. The material registry is consulted only when that code is
                            ' not numeric.
                            Cd_CME = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & rst_Nota_Tmp.Fields("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & rst_Nota_Marcados.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & rst_Nota_Tmp.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Variaveis.Codigo_Usuario, "", "")
                            Ds_CME = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & rst_Nota_Tmp.Fields("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & rst_Nota_Marcados.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & rst_Nota_Tmp.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Variaveis.Codigo_Usuario, "", "")


                            If IsNumeric(Cd_CME) = False Then
                                With rst_Buscas
                                    If .State = 1 Then .Close()

                                    Sql = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & rst_Nota_Tmp.Fields("CD_MATERIAL").Value & ")"
                                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Buscas, Sql)
                                    Sql = String.Empty

                                    ' The "DUF" columns apply when Ds_UF_Entidade equals the
                                    ' company state shown on the main form; otherwise the "FUF"
                                    ' columns are used. A DBNull column yields "" and leads to the
                                    ' error below.
                                    If Ds_UF_Entidade = Ds_UF_Empresa Then
                                        If Not IsDBNull(.Fields("CD_CME_DUF").Value) Then
                                            Cd_CME = .Fields("CD_CME_DUF").Value
                                        Else
                                            Cd_CME = ""
                                        End If
                                        If Not IsDBNull(.Fields("DS_CME_DUF").Value) Then
                                            Ds_CME = .Fields("DS_CME_DUF").Value
                                        Else
                                            Ds_CME = ""
                                        End If
                                    Else
                                        If Not IsDBNull(.Fields("CD_CME_FUF").Value) Then
                                            Cd_CME = .Fields("CD_CME_FUF").Value
                                        Else
                                            Cd_CME = ""
                                        End If
                                        If Not IsDBNull(.Fields("DS_CME_FUF").Value) Then
                                            Ds_CME = .Fields("DS_CME_FUF").Value
                                        Else
                                            Ds_CME = ""
                                        End If
                                    End If

                                    .Close()
                                End With
                            End If

                            ' This check runs after the fallback, so it rejects only services with
                            ' no usable CME anywhere. On this path the header inserted above stays
                            ' in the table and Codigo_Pesquisado is not updated.
                            If IsNumeric(Cd_CME) = False Then
                                MsgBox("Natureza do Estoque do Serviço: " & rst_Nota_Marcados.Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Serviços!" & _
                                       vbNewLine & "Favor Verificar Configurações.", vbExclamation + vbOKOnly, My.Application.Info.Title)

                                rst_Nota_Marcados.Close()
                                ' rst_Nota_Tmp is Nothing here, so the Finally block only closes
                                ' rst_Buscas.
                                rst_Nota_Tmp = Nothing

                                Return False
                            End If

                        End If

                        ' The three lookups each overwrite Cd_Configuracao_Faturamento, which is
                        ' not read later. Both branches leave the three "0,00" strings that feed
                        ' the AL_IRRF, AL_INSS and AL_CSLL columns.
                        If IsNumeric(rst_Nota_Marcados.Fields("CD_IMPORTACAO").Value) Then


                            Cd_Configuracao_Faturamento = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & rst_Nota_Marcados.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & rst_Nota_Tmp.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Variaveis.Codigo_Usuario, "", "")
                            Cd_Configuracao_Faturamento = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "Al_ICMS_SUBST", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & rst_Nota_Marcados.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & rst_Nota_Tmp.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Variaveis.Codigo_Usuario, "", "")
                            Cd_Configuracao_Faturamento = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "AL_MARGEM_SUBST", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & rst_Nota_Marcados.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & rst_Nota_Tmp.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Variaveis.Codigo_Usuario, "", "")
                            Aliquota_Reducao_BC = "0,00"
                            Valor_Desconto_COFINS = "0,00"
                            Valor_Desconto_PIS = "0,00"

                        Else
                            Aliquota_Reducao_BC = "0,00"
                            Valor_Desconto_COFINS = "0,00"
                            Valor_Desconto_PIS = "0,00"
                        End If


                        If rst_Nota_Tmp.Fields("X_SERVICO").Value = True Then

                            frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
                            Application.DoEvents()

                            ' Copies quantity, prices, ISS rate and texts from the user's
                            ' temporary row with this CD_ITEM, and sets the ISS base equal to
                            ' VL_TOTAL. CDbl parses each "0,00" string, and Replace swaps any
                            ' decimal comma for a dot so the SQL literal is numeric.
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_SERVICOS (CD_LANCAMENTO,          CD_ITEM,                 CD_VENDEDOR,              CD_SERVICO,      CD_USUARIO,             CD_USUARIOAT,           CD_CME,           DS_CME,      NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_BASE_ISS, AL_ISS,     AL_IRRF,                                        AL_INSS,                                        AL_CSLL,                                    DS_SERVICO,  DS_UNIDADE, DS_INFO_ADICIONAL_NFE, DT_ATUALIZACAO)" &
                                   "SELECT                                      " & Codigo_Nota_Fiscal_New & ", " & Nr_Item & ", " & FormatarCodigo(txt_Vendedor.Text) & ", CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Cd_CME & ", '" & Replace(Ds_CME, "'", "''") & "', NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_TOTAL,    AL_ISS, " & Replace(CDbl(Valor_Desconto_COFINS), ",", ".") & ", " & Replace(CDbl(Aliquota_Reducao_BC), ",", ".") & ", " & Replace(CDbl(Valor_Desconto_PIS), ",", ".") & ", DS_MATERIAL, DS_UNIDADE, DS_OBS,                GETDATE() FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ITEM = " & rst_Nota_Tmp.Fields("CD_ITEM").Value & "")

                            ' Receives the invoice and the item number just inserted, so it must
                            ' run before Nr_Item advances.
                            Lei_Transparencia_Servicos(Me, "", Codigo_Nota_Fiscal_New, Nr_Item)

                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Impostos."
                            Application.DoEvents()

                            ' The tax procedure receives the number of the item just inserted;
                            ' the counter advances after it.
                            ConexaoBd.CnBanco.Execute("EXEC SP_CALCULA_IMPOSTOS_NOTAS_FATURAMENTO_SERVICOS " & Codigo_Nota_Fiscal_New & ", " & Nr_Item & ", " & Cd_CME & ", " & rst_Nota_Tmp.Fields("CD_MATERIAL").Value)

                            Nr_Item = Nr_Item + 1
                        End If

                        ' The header observation is extended once per distinct import. With rows
                        ' from imports 7, 7 and 9, the carteira/pagamento/vendedor text is
                        ' appended twice.
                        If IsNumeric(rst_Nota_Marcados.Fields("CD_IMPORTACAO").Value) Then
                            If Cd_IMPORTACAO_Select <> rst_Nota_Marcados.Fields("CD_IMPORTACAO").Value.ToString Then
                                Cd_IMPORTACAO_Select = rst_Nota_Marcados.Fields("CD_IMPORTACAO").Value

                                Dim Importa_Obs_CFOP2 As String = ""
                                Importa_Obs_CFOP2 = Importa_Obs_CFOP2 & "Carteira: " & lbl_Carteira.Text & " "
                                Importa_Obs_CFOP2 = Importa_Obs_CFOP2 & "Forma de Pagamento: " & lbl_FrPagto.Text & " "
                                Importa_Obs_CFOP2 = Importa_Obs_CFOP2 & "Vendedor: " & lbl_Vendedor.Text & " "

                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
                                Application.DoEvents()

                                ' The text always holds the literal labels, so the trimmed string
                                ' is never empty and the update runs for each new import.
                                If Trim(Importa_Obs_CFOP2) <> "" Then
                                    ' The leading and trailing spaces separate successive appended
                                    ' blocks inside DS_OBS.
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = DS_OBS + ' " & Replace(Importa_Obs_CFOP2, "'", "''") & " ' WHERE CD_LANCAMENTO = " & Codigo_Nota_Fiscal_New & "")
                                    GravarMD5(String.Format("CD_LANCAMENTO = {0}", Codigo_Nota_Fiscal_New), "TBL_NOTAS_FATURAMENTO", "")
                                End If

                            End If
                        End If

                        Application.DoEvents()
                        rst_Nota_Marcados.MoveNext()
                    Loop

                End If
                ' Closing through one alias closes the shared recordset; the names are then
                ' released so Finally finds Nothing.
                rst_Nota_Marcados.Close() : rst_Nota_Tmp = Nothing
                rst_Buscas = Nothing
                rst_Nota_Marcados = Nothing
            End If

            ' Callers read the new invoice id from this shared variable; it is a non-numeric value
            ' if the identity lookup returned one.
            Variaveis.Codigo_Pesquisado = Codigo_Nota_Fiscal_New

            Return True
        Catch ex As Exception
            ' After reporting, control falls out of the Try and the function returns False.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            ' Runs on every exit, including the early Returns, so recordsets still assigned are
            ' closed.
            Fechar_Recordset(rst_Nota_Tmp)
            Fechar_Recordset(rst_Buscas)
        End Try
    End Function

    ''' <summary>
    ''' Marks that the client registry is being opened from this form. The typed client code is
    ''' passed on only when it is numeric.
    ''' </summary>
    Private Sub lkb_Cliente_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Cliente.LinkClicked
        '============================================================================
        'Controle para quando chamar o cadastro de clientes esteja cadastrando.
        '============================================================================
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        ' A non-numeric entry leaves Codigo_Pesquisado as it was.
        If IsNumeric(txt_Cliente.Text) Then Variaveis.Codigo_Pesquisado = txt_Cliente.Text

        Get_Tela_Padrao(0)
    End Sub

    Private Sub txt_Tabela_Preco_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tabela_Preco.GotFocus
        ' The hint text is passed to ComFocus, and SemFocus below is the matching lost-focus call
        ' with the same mode 1.
        ComFocus(Me, txt_Tabela_Preco, "Código da Tabela de Preços.", 1)
    End Sub

    Private Sub txt_Tabela_Preco_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tabela_Preco.LostFocus
        SemFocus(Me, txt_Tabela_Preco, 1)
    End Sub
    Private Sub txt_Tabela_Preco_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Tabela_Preco.KeyDown
        Try
            ' The key configured in Variaveis.Cd_Campo_Pesq opens the price-table search just as
            ' clicking its button does.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Tabela_Preco_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Tabela_Preco_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tabela_Preco.KeyPress
        ' The typed character is passed to Numeros by its character code, and the returned code
        ' replaces it before the text box sees it.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
