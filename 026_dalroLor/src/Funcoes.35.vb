' Helper routines for the main application module, grouped by area: pricing special conditions,
' DIFAL and FCP tax rates per product and state, per-user filter clauses for service orders and
' CRM events, message-box and status-bar helpers, and purchase and promotion lookups. Most
' database routines follow one pattern: build SQL text, open a client-side ADODB recordset on the
' shared CnBanco connection through Abrir_RecordSet, read the first or every row, close it, and on
' any exception report through Trata_Erros and return a default value. Codes typed by the user go
' through Obter_Codigo_Inteiro or Formatar_Lista_Codigos before being joined into SQL. The
' Get_Lista_* functions feed the matching Carregar_Filtro_* functions, and several routines read
' the shared Codigo_Usuario, Codigo_Empresa, Codigo_Filial and frm_Principal.
Imports dalroLor.FiltrarLookup
Imports dalroLor.FiltrarSexLookup
Imports dalroLor.ConsultaOrdemServico
Imports MRG.Controls.UI
Imports CrystalDecisions.CrystalReports.Engine
Imports ADODB
Imports System.Security.Cryptography
Imports System.Globalization
Imports Microsoft.VisualBasic.Devices
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.SqlBuilder
Imports Mivorio.Empresarial.Utilitarios.Conexoes
Imports dalroLor.TalroLixUtilitarios
Imports dalroLor.ConsultaSexLookup
Imports dalroLor.Funcoes

Partial Public Module Funcoes

#Region "Rotinas Comerciais"

    ''' <summary>
    ''' Works out a client's special price and discount for one product and writes them back through
    ''' the ByRef VlUnitario, PrDesconto and VlDesconto arguments. It first picks a payment form
    ''' (the client's general one, otherwise the one passed in), then looks for a condition by
    ''' material, then by the material's subgroup, then a catch-all row, and applies the first one
    ''' found. If nothing matches, the caller's values are left as they were.
    ''' </summary>
    Public Sub Get_Condicao_Especial(ByVal NomeFormulario As String, ByRef CodigoProduto As String, ByRef CodigoCliente As String, ByRef FormaPagamento As String, ByRef NrQuantidade As String, ByRef VlUnitario As String, ByRef PrDesconto As String, ByRef VlDesconto As String, ByRef st_Status As ToolStripStatusLabel)
        Dim MRR As ADODB.Recordset = Nothing
        Try
            Dim BuscaCodigoFormaPagamento As String = ""
            ' A non-numeric product code leaves every output untouched.
            If Not IsNumeric(CodigoProduto) Then Exit Sub
            Dim Produto As String = String.Empty
            ' Product and client are reduced to plain integer text here because both are joined
            ' directly into the SQL below.
            If Not Obter_Codigo_Inteiro(CodigoProduto, Produto) Then Exit Sub
            Dim Cliente As String = String.Empty
            If Not Obter_Codigo_Inteiro(CodigoCliente, Cliente) Then Exit Sub

            ' DoEvents lets the status label repaint while the queries run on the UI thread.
            st_Status.Text = "Aguarde... Pesquisando Condições Especiais - Fr. Pagto Geral."
            Application.DoEvents()
            'Verifica Condição Especial - Forma pagto Geral.
            BuscaCodigoFormaPagamento = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, NomeFormulario, "CD_FORMA_PAGAMENTO", "SEL_ENTIDADES_CONDICOES_ESPECIAIS", "CD_ENTIDADE = " & Cliente & " AND X_GERAL_CONDICAO_ESPECIAL = 1", "", "")
            ' With no general condition, only the payment form the caller passed is checked; if
            ' that form is not an integer, the value stays non-numeric and the routine exits
            ' below.
            If Not IsNumeric(BuscaCodigoFormaPagamento) Then
                st_Status.Text = "Aguarde... Pesquisando se Cliente Possui Condições Especiais."
                Application.DoEvents()
                Dim Forma As String = String.Empty
                If Obter_Codigo_Inteiro(FormaPagamento, Forma) Then
                    BuscaCodigoFormaPagamento = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, NomeFormulario, "CD_FORMA_PAGAMENTO", "TBL_ENTIDADES_CONDICOES_ESPECIAIS", "(CD_ENTIDADE = " & Cliente & ") AND (CD_FORMA_PAGAMENTO = " & Forma & ")", "", "")
                End If
            End If
            ' No special condition exists for this client and payment form, so prices are not
            ' changed.
            If Not IsNumeric(BuscaCodigoFormaPagamento) Then Exit Sub

            st_Status.Text = "Aguarde... Condições Especiais Produto."
            Application.DoEvents()
            MRR = New ADODB.Recordset
            With MRR
                .ActiveConnection = CnBanco
                ' A client-side cursor is needed so RecordCount gives the real row count used in
                ' the checks below; server-side cursors can report -1.
                .CursorLocation = CursorLocationEnum.adUseClient
                Dim Sql As String = "SELECT VL_VENDA, PR_DESCONTO FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS WHERE (CD_ENTIDADE = " & Cliente & ") AND (CD_FORMA_PAGAMENTO = " & BuscaCodigoFormaPagamento & ") AND (CD_MATERIAL = " & Produto & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, NomeFormulario, 0, MRR, Sql)
                Sql = String.Empty

                ' A row for the exact material wins over subgroup and catch-all rows.
                If .RecordCount > 0 Then
                    ' A zero VL_VENDA means the condition only grants a discount, so the caller's
                    ' unit price is kept and the discount is applied to it.
                    If CDbl(.Fields("VL_VENDA").Value) > 0 Then
                        VlUnitario = CStr(.Fields("VL_VENDA").Value)
                    End If
                    PrDesconto = CStr(.Fields("PR_DESCONTO").Value)
                    ' The discount amount is price × quantity × percent / 100; for example, unit
                    ' 12.5, quantity 4 and 10 percent give 5.
                    VlDesconto = CStr((CDbl(VlUnitario) * CDbl(NrQuantidade) * CDbl(.Fields("PR_DESCONTO").Value)) / 100)
                Else
                    'Verifica Grupo
                    st_Status.Text = "Aguarde... Pesquisando SubGrupo - Condições Especiais."
                    Application.DoEvents()
                    ' Subgroup rows are only tried when the material has no row of its own.
                    Dim Busca_Codigo_SubGrupo As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, NomeFormulario, "CD_SUBGRUPO", "TBL_MATERIAIS", "CD_MATERIAL = " & Produto, "", "")
                    If IsNumeric(Busca_Codigo_SubGrupo) Then
                        ' The recordset must be closed before Abrir_RecordSet reopens it with the
                        ' new query.
                        If .State = 1 Then .Close()
                        Sql = "SELECT VL_VENDA, PR_DESCONTO FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS WHERE (CD_ENTIDADE = " & Cliente & ") AND (CD_FORMA_PAGAMENTO = " & BuscaCodigoFormaPagamento & ") AND (CD_SUBGRUPO = " & Busca_Codigo_SubGrupo & ")"
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, NomeFormulario, 0, MRR, Sql)
                        Sql = String.Empty
                    End If
                        ' If the subgroup is not numeric, the recordset still holds the empty
                        ' material query, so control always reaches the catch-all branch.
                        If IsNumeric(Busca_Codigo_SubGrupo) AndAlso .RecordCount > 0 Then
                            If CDbl(.Fields("VL_VENDA").Value) > 0 Then
                                VlUnitario = CStr(.Fields("VL_VENDA").Value)
                            End If
                            PrDesconto = CStr(.Fields("PR_DESCONTO").Value)
                            VlDesconto = CStr((CDbl(VlUnitario) * CDbl(NrQuantidade) * CDbl(.Fields("PR_DESCONTO").Value)) / 100)
                        Else
                            ' The recordset may still be open from the material or subgroup query
                            ' and is closed before the catch-all query.
                            If .State = 1 Then .Close()
                            ' This fallback takes rows with neither subgroup nor material, which
                            ' cover every product for this payment form, with or without a subgroup.
                            Sql = "SELECT VL_VENDA, PR_DESCONTO FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS WHERE (CD_ENTIDADE = " & Cliente & ") AND (CD_FORMA_PAGAMENTO = " & BuscaCodigoFormaPagamento & ") AND (CD_SUBGRUPO IS NULL AND CD_MATERIAL IS NULL)"
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, NomeFormulario, 0, MRR, Sql)
                            ' When even the catch-all finds nothing, the outputs are left
                            ' unchanged.
                            If .RecordCount > 0 Then
                                If CDbl(.Fields("VL_VENDA").Value) > 0 Then
                                    VlUnitario = CStr(.Fields("VL_VENDA").Value)
                                End If
                                PrDesconto = CStr(.Fields("PR_DESCONTO").Value)
                                VlDesconto = CStr((CDbl(VlUnitario) * CDbl(NrQuantidade) * CDbl(.Fields("PR_DESCONTO").Value)) / 100)
                            End If
                        End If
                End If
                .Close()
            End With
            MRR = Nothing
            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' State 1 is the ADO open state; the recordset is closed before the error is reported
            ' so the connection is not left with an open cursor.
            If MRR IsNot Nothing AndAlso MRR.State = 1 Then MRR.Close()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, NomeFormulario)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True and the canonical decimal text of an integer, or False and an empty string. For
    ''' example, " 0042 " gives "42", "-7" gives "-7", and "12.5" or "" gives False.
    ''' </summary>
    Private Function Obter_Codigo_Inteiro(ByVal valor As Object, ByRef codigo As String) As Boolean
        Dim numero As Long
        ' The invariant culture and NumberStyles.Integer allow only surrounding spaces, an
        ' optional sign and digits, so nothing else reaches the SQL text.
        If Long.TryParse(Trim(Convert.ToString(valor)), NumberStyles.Integer, CultureInfo.InvariantCulture, numero) Then
            codigo = numero.ToString(CultureInfo.InvariantCulture)
            Return True
        End If
        codigo = String.Empty
        Return False
    End Function

    ''' <summary>
    ''' Turns a list separated by ';' or ',' into comma-separated integers for an SQL IN clause; for
    ''' example, "1; 02,,3" becomes "1,2,3".
    ''' </summary>
    Private Function Formatar_Lista_Codigos(ByVal codigos As String) As String
        Dim itens As New List(Of String)
        For Each item As String In codigos.Split(New Char() {";"c, ","c}, StringSplitOptions.RemoveEmptyEntries)
            ' Long.Parse throws on any non-integer or overflowing item, so one bad entry aborts
            ' the caller's query inside the caller's Try.
            itens.Add(Long.Parse(Trim(item), NumberStyles.Integer, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture))
        Next
        Return String.Join(",", itens)
    End Function
    ''' <summary>
    ''' Método que busca a alíquota interna de Icms Difal salvo no cadastro de materiais para o Estado pesquisado.
    ''' </summary>
    ''' <param name="CodProduto">código do produto</param>
    ''' <param name="dsUF">Nome do Estado</param>
    ''' <returns>Retorna uma string com o valor da alíquota AL_ICMS_DIFAL_INTERNA</returns>
    Public Function Get_Aliquota_ICMS_DIFAL_Detalhamento_Produto(ByVal CodProduto, ByVal dsUF) As String
        ' "0" is returned when the product code is invalid, no row exists or an error occurs.
        Dim PrIcms As String = CStr(0)
        Try
            Dim Sql As String = String.Empty
            Dim MRR As New Recordset
            With MRR
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                If .State = 1 Then .Close()
                Dim Produto As String = String.Empty
                ' An invalid product code returns "0" before any query is opened.
                If Not Obter_Codigo_Inteiro(CodProduto, Produto) Then Return PrIcms
                ' Single quotes in the state name are doubled so the value stays inside the SQL
                ' string literal.
                Sql = "SELECT AL_ICMS_DIFAL_INTERNA FROM dbo.SEL_MATERIAIS_ALIQUOTA_UF_DIFAL_FCP WHERE CD_MATERIAL = " & Produto & " AND DS_UF = '" & Replace(Convert.ToString(dsUF), "'", "''") & "' "
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, String.Empty, 0, MRR, Sql)
                Sql = String.Empty
                If .RecordCount > 0 Then
                    ' The decimal point is replaced with a comma, so callers receive the rate in
                    ' comma-decimal form, such as "4,5".
                    PrIcms = Replace(CStr(.Fields("AL_ICMS_DIFAL_INTERNA").Value), ".", ",")
                End If
                .Close()
            End With
            MRR = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
        Return PrIcms
    End Function
    ''' <summary>
    ''' Método que busca a alíquota de FCP cadastrado para um produto, e em um Estado pesquisado.
    ''' </summary>
    ''' <param name="CodProduto">Código do Produto</param>
    ''' <param name="dsUF">Nome do Estado</param>
    ''' <returns>Retorna um string com o valor da alíquota PR_FCP_MATERIAL</returns>
    Public Function Get_Aliquota_ICMS_DIFAL_FCP_Detalhamento_Produto(ByVal CodProduto, ByVal dsUF) As String
        ' Same flow as the DIFAL lookup above, reading PR_FCP_MATERIAL instead: "0" by default and
        ' comma as the decimal separator.
        Dim PrIcms As String = CStr(0)
        Try
            Dim Sql As String = String.Empty
            Dim MRR As New Recordset
            With MRR
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                If .State = 1 Then .Close()
                Dim Produto As String = String.Empty
                If Not Obter_Codigo_Inteiro(CodProduto, Produto) Then Return PrIcms
                Sql = "SELECT PR_FCP_MATERIAL FROM dbo.SEL_MATERIAIS_ALIQUOTA_UF_DIFAL_FCP WHERE CD_MATERIAL = " & Produto & " AND DS_UF = '" & Replace(Convert.ToString(dsUF), "'", "''") & "' "
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, String.Empty, 0, MRR, Sql)
                Sql = String.Empty
                If .RecordCount > 0 Then
                    ' Only the first matching row is read.
                    PrIcms = Replace(CStr(.Fields("PR_FCP_MATERIAL").Value), ".", ",")
                End If
                .Close()
            End With
            MRR = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
        Return PrIcms
    End Function

#End Region

#Region "Rotinas Ordem de Serviço"
    ''' <summary>
    ''' Builds a WHERE fragment that limits service orders to the statuses allowed for the current
    ''' user. An empty string means the user has no configured statuses, and callers get no filter
    ''' at all.
    ''' </summary>
    Public Function Carregar_Filtro_Situacoes_Permitidas_Ordem_Servico() As String
        Dim vlRet As String = String.Empty
        Try
            Dim lstSituacoesUsuario As List(Of Integer) = Get_Lista_Situacoes_Permitidas_Usuario_Ordem_Servico()

            If lstSituacoesUsuario.Count > 0 Then
                For i As Integer = 0 To lstSituacoesUsuario.Count - 1
                    If vlRet <> "" Then

                        vlRet = vlRet & ", "
                    End If
                    vlRet = vlRet & lstSituacoesUsuario(i).ToString
                Next
            End If

            If vlRet <> "" Then
                ' With allowed statuses 1 and 3, the result is "(CD_STATUS_SITUACAO IN (1, 3))".
                vlRet = "(CD_STATUS_SITUACAO IN (" & vlRet & "))"
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

        Return vlRet
    End Function

#End Region

#Region "Rotinas Ordem de CRM - Evento"

    ''' <summary>
    ''' Builds the user's allowed event-type filter in the same way as the service-order filter, but
    ''' the column name depends on which form asks.
    ''' </summary>
    Public Function Carregar_Filtro_Eventos_Permitidos(ByVal Formulario As String) As String
        Dim vlRet As String = String.Empty
        Try
            Dim lstTipoEventosUsuario As List(Of Integer) = Get_Lista_Eventos_Permitidos_Usuario()

            If lstTipoEventosUsuario.Count > 0 Then
                For i As Integer = 0 To lstTipoEventosUsuario.Count - 1
                    If vlRet <> "" Then

                        vlRet = vlRet & ", "
                    End If
                    vlRet = vlRet & lstTipoEventosUsuario(i).ToString
                Next
            End If

            ' frm_Clientes_Eventos filters on CD_TIPO_EVENTO, while every other form uses
            ' CD_TIPO_EVENTOS.
            If Formulario = "frm_Clientes_Eventos" Then
                If vlRet <> "" Then
                    vlRet = "(CD_TIPO_EVENTO IN (" & vlRet & "))"
                End If
            Else
                If vlRet <> "" Then
                    vlRet = "(CD_TIPO_EVENTOS IN (" & vlRet & "))"
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

        Return vlRet
    End Function

    ''' <summary>
    ''' Reads every CD_STATUS allowed for the logged-in user; an empty list means none are
    ''' configured or the query failed.
    ''' </summary>
    Public Function Get_Lista_Situacoes_Permitidas_Usuario_Ordem_Servico() As List(Of Integer)
        Dim lstSituacoes As New List(Of Integer)
        Try
            Dim Sql As String = String.Empty
            Dim MRR As New Recordset
            With MRR
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                If .State = 1 Then .Close()
                Sql = "SELECT * FROM dbo.SEL_USUARIOS_SITUACOES WHERE CD_CODUSUARIO = " & Codigo_Usuario
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, String.Empty, 0, MRR, Sql)
                Sql = String.Empty
                If .RecordCount > 0 Then
                    While Not .EOF
                        ' A null or non-integer CD_STATUS makes CInt throw, which stops the loop
                        ' and returns the values collected so far.
                        lstSituacoes.Add(CInt(.Fields("CD_STATUS").Value))
                        .MoveNext()
                    End While
                End If
                .Close()
            End With
            MRR = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
        Return lstSituacoes
    End Function

    ''' <summary>
    ''' Reads every CD_TIPO event type allowed for the logged-in user, with the same empty and error
    ''' behaviour as the status list.
    ''' </summary>
    Public Function Get_Lista_Eventos_Permitidos_Usuario() As List(Of Integer)
        Dim lstTipoEventos As New List(Of Integer)
        Try
            Dim Sql As String = String.Empty
            Dim MRR As New Recordset
            With MRR
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                If .State = 1 Then .Close()
                Sql = "SELECT * FROM dbo.SEL_USUARIOS_TIPO_EVENTOS WHERE CD_CODUSUARIO = " & Codigo_Usuario
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, String.Empty, 0, MRR, Sql)
                Sql = String.Empty
                If .RecordCount > 0 Then
                    While Not .EOF
                        ' A null or non-integer CD_TIPO throws here, so the list is cut short at
                        ' that row.
                        lstTipoEventos.Add(CInt(.Fields("CD_TIPO").Value))
                        .MoveNext()
                    End While
                End If
                .Close()
            End With
            MRR = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
        Return lstTipoEventos
    End Function

#End Region
    ''' <summary>
    ''' Função de Atualziar Menu de Status
    ''' </summary>
    ''' <param name="Ds_Status">Descrição do Status a ser atualizado.</param>
    Public Sub Atualizar_Menu_Status(ByRef Ds_Status As String)
        ' DoEvents forces the label to repaint immediately during long operations on the UI
        ' thread.
        frm_Principal.st_Status.Text = Ds_Status
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Exibe uma Mensagem de Alerta(Sinal de Exclamação)
    ''' </summary>
    ''' <param name="mensagem">Mensagem a ser exibida</param>
    Public Sub MsgBoxExclamation(ByVal mensagem As String)
        ' The application title is used as the caption, as in the other message helpers.
        MsgBox(mensagem, vbExclamation, My.Application.Info.Title)
    End Sub
    ''' <summary>
    ''' Exibe uma Mensagem primária do tipo Informação.
    ''' </summary>
    ''' <param name="mensagem">Mensagem a ser exibida</param>
    Public Sub MsgBoxInformation(ByVal mensagem As String)
        MsgBox(mensagem, vbInformation, My.Application.Info.Title)
    End Sub
    ''' <summary>
    ''' Limpa as mensagens de erro.
    ''' </summary>
    Public Sub LimparMensagensProvider()
        ' Clears every error marker shown by the main form's ErrorProvider.
        frm_Principal.ErrorProvider.Clear()
    End Sub
    ''' <summary>
    ''' Exibe uma MsgBox semelhante ao do Javascript com SIM e Não como possíveis resposta
    ''' </summary>
    ''' <param name="mensagem">Mensagem a ser exibida</param>
    ''' <returns>Boolean - True Sendo à Resposta = Sim / False é o Não</returns>
    ''' <remarks>Exemplo de uso:
    ''' <example>If MsgBoxYesNo("Deseja continuar?") Then... </example>
    ''' </remarks>
    Public Function MsgBoxYesNo(ByVal mensagem As String, Optional defaultButton As MsgBoxStyle? = Nothing) As Boolean
        ' Returns True only when the user clicks Yes; closing the dialog or clicking No gives
        ' False.
        Dim resposta As MsgBoxResult
        If (defaultButton IsNot Nothing) Then
            ' 36 is vbYesNo (4) plus vbQuestion (32); adding DefaultButton2 (256) gives 292, which
            ' makes No the default button.
            resposta = MsgBox(mensagem, CType(36 + defaultButton, MsgBoxStyle), My.Application.Info.Title)
        Else
            resposta = MsgBox(mensagem, vbYesNo + vbQuestion, My.Application.Info.Title)
        End If

        Dim vlRet As Boolean = resposta = MsgBoxResult.Yes

        Return vlRet
    End Function

#Region "Projeção Faturamento"
    ''' <summary>
    ''' Returns a DataSet holding the most recent purchase data for one material, optionally limited
    ''' to the given companies and branches. On error, the DataSet is still returned, possibly
    ''' empty.
    ''' </summary>
    Public Function Get_Dados_Gerenciais_Compras_Faturamento(ByVal Cod_Material As Integer, ByVal Cd_Empresa As String, ByVal Cd_Filial As String) As DataSet

        Dim dsTemp As New DataSet
        Dim MRR As New ADODB.Recordset
        Dim Sql As String = String.Empty

        Dim whr As String = ""

        Try

            frm_Principal.st_Status.Text = "Aguarde... Carregando dados do Material - " & Cod_Material
            Application.DoEvents()

            ' Only rows flagged X_EXIBIR_REL_FATURAMENTO = 1 are considered.
            whr = " WHERE CD_MATERIAL = " & Cod_Material & " AND X_EXIBIR_REL_FATURAMENTO = 1 "

            ' Cd_Empresa and Cd_Filial may hold several codes such as "1;2"; a blank value means
            ' no restriction.
            If Trim(Cd_Empresa) <> "" Then whr = whr & " AND  CD_EMPRESA IN (" & Formatar_Lista_Codigos(Cd_Empresa) & ") "
            If Trim(Cd_Filial) <> "" Then whr = whr & " AND CD_FILIAL IN (" & Formatar_Lista_Codigos(Cd_Filial) & ") "

            ' TOP 1 with descending date, then descending CD_ENTRADA, keeps only the latest
            ' purchase; on the same date, the higher entry code wins.
            Set_Data_Pesquisa("SELECT TOP 1 DT_ULTIMA_COMPRA_GERAL, VL_TOTAL_ULTIMA_COMPRA_GERAL, VL_UNITARIO_ULTIMA_COMPRA_GERAL, NR_QUANTIDADE_ULTIMA_COMPRA_GERAL, NR_QUANTIDADE_CONVERTIDA_ULTIMA_COMPRA, VL_UNITARIO_CONVERTIDO_ULTIMA_COMPRA FROM DBO.SRE_REL_FATURAMENTO_DADOS_GERENCIAIS_COMPRAS  " & whr & "  ORDER BY DT_ULTIMA_COMPRA_GERAL DESC, CD_ENTRADA DESC", dsTemp, "SRE_REL_FATURAMENTO_DADOS_GERENCIAIS_COMPRAS")


            Sql = String.Empty
            frm_Principal.st_Status.Text = "Pronto."

            Return dsTemp

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name)
            Return dsTemp
        End Try
    End Function

    ''' <summary>
    ''' Returns the budget code linked to a service order, or an empty string when none exists or
    ''' the query fails.
    ''' </summary>
    Public Function Verifica_Orcamento_Viculado_Ordem_Servico(codigoOrdemServico As Integer) As String
        Dim CodigoOrcamento As String = ""

        Try
            Dim Sql As String = String.Empty
            Dim MRR As New Recordset
            With MRR
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                If .State = 1 Then .Close()
                Sql = "SELECT CD_ORCAMENTO FROM dbo.TBL_ORCAMENTOS WHERE CD_ORDEM_SERVICO = " & codigoOrdemServico
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, String.Empty, 0, MRR, Sql)
                Sql = String.Empty
                If .RecordCount > 0 Then
                    ' With several linked budgets, only the first row is used, and the query sets
                    ' no order.
                    CodigoOrcamento = CStr(.Fields("CD_ORCAMENTO").Value)
                End If
                .Close()
            End With
            MRR = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
        Return CodigoOrcamento
    End Function
#End Region

    ''' <summary>
    ''' Finds a promotion for a product whose start and end dates exactly match the given dates,
    ''' optionally within one branch, and returns its CD_ID or an empty string.
    ''' </summary>
    Public Function Pesquisa_Produto_Promocao(dataInicio As Date, dataFinal As Date, codigoProduto As Integer, codigoFilial As String) As String
        Dim CodigoId As String = ""

        Try
            Dim Sql As String = String.Empty
            Dim MRR As New Recordset
            With MRR
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                If .State = 1 Then .Close()
                ' Only the date part is sent, in yyyy-MM-dd form, so any time of day in the
                ' arguments is ignored.
                Sql = "SELECT CD_MATERIAL, CD_ID FROM dbo.TBL_MATERIAIS_PROMOCAO WHERE DT_INICIO = CONVERT(DATETIME,'" + Format(dataInicio, "yyyy-MM-dd") + "', 102) And DT_FIM = CONVERT(DATETIME,'" + Format(dataFinal, "yyyy-MM-dd") + "', 102) And CD_MATERIAL = " & codigoProduto
                If codigoFilial <> "" Then
                    Dim Filial As String = String.Empty
                    ' A non-integer branch code returns an empty id without querying.
                    If Not Obter_Codigo_Inteiro(codigoFilial, Filial) Then Return CodigoId
                    Sql = Sql + " And CD_FILIAL = " & Filial
                End If
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, String.Empty, 0, MRR, Sql)
                Sql = String.Empty
                If .RecordCount > 0 Then
                    ' Only the first matching promotion's id is returned.
                    CodigoId = CStr(.Fields("CD_ID").Value)
                End If
                .Close()
            End With
            MRR = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

        ' Any error is reported and also ends here with an empty id.
        Return CodigoId
    End Function

    ''' <summary>
    ''' Returns the X_ATIVO flag of a note series in the current company and branch; a non-integer
    ''' series code gives False without querying.
    ''' </summary>
    Function Valida_Serie_Inativa(codigoSerie As String) As Boolean

        Dim Serie As String = String.Empty
        If Not Obter_Codigo_Inteiro(codigoSerie, Serie) Then Return False

        ' Codigo_Empresa and Codigo_Filial are the shared current company and branch, joined into
        ' the query as they are.
        Return retornarValorConsulta(Of Boolean)("SELECT X_ATIVO FROM SEL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE CD_SERIE = " & Serie & " AND CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, False, False)

    End Function
End Module
