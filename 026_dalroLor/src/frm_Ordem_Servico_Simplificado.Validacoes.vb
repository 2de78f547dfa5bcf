''' <summary>
''' The checks that every item of the service order is authorised for the chosen wallet and payment method,
''' as the order screen (frm_Pedidos) makes them: each refused item is listed in one message and the
''' field is marked; and the lookup of the service type typed.
''' </summary>
Partial Public Class frm_Ordem_Servico_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>The order screen that opened the product or service details, set just before it opens them.</summary>
    Friend FormularioDeOrigem As Form

    ''' <summary>
    ''' Returns True when at least one item of the order is refused for the wallet in txt_Carteira,
    ''' so True means a problem was found. With no numeric order code in lbl_Cod, Exit Function
    ''' leaves the default False. An exception also returns False, after Trata_Erros.
    ''' </summary>
    Private Function Verificar_Itens_Autorizados_Carteira() As Boolean
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Function
            ' Retorno starts False and turns True inside the loop, so a single refused item is
            ' enough to make the whole result True.
            Dim Retorno As Boolean = False
            ' Aviso begins with this header line and gets one more line for each refused item. It
            ' is shown only when Retorno ends True.
            Dim Aviso As String = "Carteira não autorizada para materiais na lista." & vbCrLf

            Busca_DataHora_Servidor(1)

            Dim Tb_Temp As New ADODB.Recordset
            Dim Sql As String = ""

            ' DoEvents lets the screen handle pending messages before the query blocks it.
            Application.DoEvents()
            With Tb_Temp
                .ActiveConnection = CnBanco
                ' A client-side cursor is what makes RecordCount below give the real row count
                ' instead of -1.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' Reads every item of the order in lbl_Cod. CD_ITEM and DS_MATERIAL are used only
                ' to build the message.
                Sql = "SELECT CD_ITEM, CD_MATERIAL, DS_MATERIAL  " & _
                      "FROM DBO.TBL_ORDEM_SERVICO_ITENS WHERE CD_ORDEM = " & lbl_Cod.Text

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Temp, Sql)
                Sql = ""
                ' An order with no items skips the loop and returns False with no message.
                If .RecordCount > 0 Then
                    Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    While Not .EOF
                        ' Each item is checked by its material code against the wallet code as
                        ' typed. The loop always runs to the end, so every refused item is
                        ' collected rather than stopping at the first.
                        If Not X_Carteira_Autorizada_Material(Me, .Fields("CD_MATERIAL").Value, txt_Carteira.Text) Then
                            ' For item 3 with material 120 "PARAFUSO" the added line is " Item: 3
                            ' Cód Material: 120 Material: PARAFUSO", followed by a line break.
                            Aviso = Aviso + (" Item: " & .Fields("CD_ITEM").Value & " Cód Material: " & .Fields("CD_MATERIAL").Value & " Material: " & .Fields("DS_MATERIAL").Value & vbCrLf)
                            Retorno = True
                        End If
                        .MoveNext()
                    End While
                End If
                ' The recordset is closed in both the empty and the filled case, before any
                ' message box opens.
                .Close()
            End With

            Tb_Temp = Nothing

            If Retorno Then
                MsgBox(Aviso, MsgBoxStyle.Information, My.Application.Info.Title)
                ' The mark goes on txt_Carteira with the header text of Aviso only, without the
                ' item list.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Carteira não autorizada para materiais na lista.", ErrorIconAlignment.MiddleLeft)
            End If
            Return Retorno
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Works like Verificar_Itens_Autorizados_Carteira, but for the payment method in txt_FrPagto
    ''' through X_Forma_Pagamento_Autorizada_Material. True again means at least one item was
    ''' refused; a missing order code or an exception returns False.
    ''' </summary>
    Private Function Verificar_Itens_Autorizados_Fr_Pgto() As Boolean
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Function
            Dim Retorno As Boolean = False
            Dim Aviso As String = "Forma de Pagamento não autorizada para materiais na lista." & vbCrLf

            Busca_DataHora_Servidor(1)

            Dim Tb_Temp As New ADODB.Recordset
            Dim Sql As String = ""

            Application.DoEvents()
            With Tb_Temp
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Sql = "SELECT CD_ITEM, CD_MATERIAL, DS_MATERIAL  " & _
                      "FROM  DBO.TBL_ORDEM_SERVICO_ITENS WHERE CD_ORDEM = " & lbl_Cod.Text

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Temp, Sql)
                Sql = ""
                If .RecordCount > 0 Then
                    Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    While Not .EOF
                        ' Each material is tested against the payment method code as typed in
                        ' txt_FrPagto.
                        If Not X_Forma_Pagamento_Autorizada_Material(Me, .Fields("CD_MATERIAL").Value, txt_FrPagto.Text) Then
                            Aviso = Aviso + (" Item: " & .Fields("CD_ITEM").Value & " Cód Material: " & .Fields("CD_MATERIAL").Value & " Material: " & .Fields("DS_MATERIAL").Value & vbCrLf)
                            Retorno = True
                        End If
                        .MoveNext()
                    End While
                End If
                .Close()
            End With

            Tb_Temp = Nothing

            If Retorno Then
                MsgBox(Aviso, MsgBoxStyle.Information, My.Application.Info.Title)
                ' The mark goes on txt_FrPagto, carrying only the header line of Aviso.
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Forma de Pagamento não autorizada para materiais na lista.", ErrorIconAlignment.MiddleLeft)
            End If
            Return Retorno
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Looks up the service type typed, shows its name and applies its settings to the screen; an
    ''' unknown code keeps the focus in the field.
    ''' </summary>
    Private Sub txt_Tipo_Atendimento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo_Atendimento.Validating
        Try
            ' When the text equals txt_DescCampo, nothing is looked up and the field keeps its
            ' value.
            If txt_Tipo_Atendimento.Text = txt_DescCampo Then Exit Sub

            ' Only a numeric code is looked up. Anything else empties both the field and the label
            ' without an error, so the field can still be left.
            If IsNumeric(txt_Tipo_Atendimento.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo de Atendimento."
                Application.DoEvents()

                ' The code enters the filter through CLng, so "12" gives "CD_TIPO_ATENDIMENTO =
                ' 12". An empty string coming back is read as no record.
                Dim Descricao As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_TIPO_ATENDIMENTO", "TBL_TIPO_ATENDIMENTO", "CD_TIPO_ATENDIMENTO = " & CLng(txt_Tipo_Atendimento.Text), "", "")

                If Descricao = "" Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Atendimento, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Tipo_Atendimento.Text = Descricao
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Atendimento, "", ErrorIconAlignment.MiddleLeft)
                    ' The type's settings are loaded only after a description is found, never for
                    ' an unknown code.
                    Carrega_Configuracoes_Tipo_Atendimento(CLng(txt_Tipo_Atendimento.Text))
                End If

                ' The status bar returns to "Pronto." whether or not the code was found.
                frm_Principal.st_Status.Text = "Pronto."
            Else
                txt_Tipo_Atendimento.Text = ""
                lbl_Tipo_Atendimento.Text = ""
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' The nature (CME) of a material for the client: the tax grid's outgoing nature when it has
    ''' one, else the material's nature in or out of the state, else the tax reform's, as the counter
    ''' order (frm_Pedidos_Balcao) finds it.
    ''' </summary>
    Private Function ObterCodigoNatureza(codigoCliente As Integer, codigoFilial As Integer, codigoEmpresa As Integer, codigoMaterial As Integer) As Integer

        ' The tax grid is looked up for this service order (txt_Codigo through CInt) and this
        ' material. There is no Try here, so a non-numeric order code or a failing lookup throws
        ' to the caller.
        Dim dadosGradeTributaria = New Mivorio.Empresarial.Negocios.Faturamento.BuscaGradeTributariaServico(_contexto, Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.OrdemServico, CInt(txt_Codigo.Text), Nothing).Buscar(codigoMaterial)

        ' The grid wins only when it exists and its outgoing nature is set and non-zero. A stored
        ' 0 converts to False and falls through to the material's nature.
        If Not IsNothing(dadosGradeTributaria) AndAlso dadosGradeTributaria.CodigoCmeSaida IsNot Nothing AndAlso dadosGradeTributaria.CodigoCmeSaida Then
            Return dadosGradeTributaria.CodigoCmeSaida
        End If
        ' The client's city and the city of the branch's entity are both fetched so that their
        ' states can be compared.
        Dim cidadeCliente = _entidadeServico.BuscarEntidadeCidade(codigoCliente)
        Dim codigoEntidadeEmpresa = Repositorio.BuscarPorQuery(Of Integer)($"SELECT CD_ENTIDADE FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {codigoFilial}")
        Dim cidadeEmpresa = _entidadeServico.BuscarEntidadeCidade(codigoEntidadeEmpresa)
        ' The same state picks column CD_CME_DUF and a different state picks CD_CME_FUF. A client
        ' and a branch in one state therefore read the first column.
        Dim campoNatureza As String = If(cidadeCliente.CodigoEstado = cidadeEmpresa.CodigoEstado, "CD_CME_DUF", "CD_CME_FUF")
        Dim codigoNatureza = Repositorio.BuscarPorQuery(Of Integer)($"SELECT {campoNatureza} FROM TBL_MATERIAIS_CME_EMPRESA WHERE CD_EMPRESA = {codigoEmpresa} AND CD_FILIAL = {codigoFilial} AND CD_MATERIAL = {codigoMaterial}")
        ' A value of 0 or less from the material table hands the choice to the tax reform service,
        ' whose answer is returned as it is.
        If Not IsNumeric(codigoNatureza) OrElse codigoNatureza <= 0 Then
            codigoNatureza = _reformaTributariaServico.BuscarNatureza(codigoCliente, codigoFilial, codigoMaterial)
        End If
        Return Convert.ToInt32(codigoNatureza)
    End Function

    ''' <summary>The next four are the service order's own (frm_Ordem_Servico), on the same fields of this screen.</summary>
    Public Function PreencherObjetoValidarFormaPagamento() As Mivorio.Empresarial.Entities.Faturamento.Parametros.RetornoValidacaoFormaPagamento
        Dim ordemServico As New Mivorio.Empresarial.Entities.Faturamento.OrdemServico.OrdemServico

        ' The discount text goes through CDbl; the totals and payment method are also read
        ' straight from the screen fields.
        ordemServico.ValorDesconto = CDbl(txt_VlDesconto.Text)
        ' A client field that is not numeric sends entity 0.
        ordemServico.CodigoEntidade = If(IsNumeric(txt_Cliente.Text), txt_Cliente.Text, 0)
        ordemServico.ValorMateriais = ed_VlProdutos.Text
        ordemServico.ValorServicos = ed_VlServicos.Text
        ordemServico.CodigoEmpresa = Codigo_Empresa
        ordemServico.CodigoFilial = Codigo_Filial
        ' The payment method must be numeric, because Convert.ToInt32 throws otherwise and this
        ' function has no Try.
        ordemServico.CodigoFormaPagamento = Convert.ToInt32(txt_FrPagto.Text)
        ' An order that has no code yet is sent as 0.
        ordemServico.Codigo = If(IsNumeric(txt_Codigo.Text), Convert.ToInt32(txt_Codigo.Text), 0)

        ' This also replaces _lancamentoValidacoes with a validator built on this same order
        ' object, so later use of that field sees the values read here. Each call builds it again.
        _lancamentoValidacoes = New Mivorio.Empresarial.Negocios.Faturamento.LancamentoFormaPagamentoValidacoesServico(Repositorio, Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.OrdemServico, ordemServico)

        ' The returned parameters always carry the OrdemServico origin, the logged user and the
        ' Inclusao operation, whatever state the order is in.
        Return New Mivorio.Empresarial.Entities.Faturamento.Parametros.RetornoValidacaoFormaPagamento With {
            .Lancamento = ordemServico,
            .OrigemPagamento = Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.OrdemServico,
            .CodigoUsuarioLogado = Codigo_Usuario,
            .Operacao = Mivorio.Empresarial.Entities.Faturamento.Enumeradores.OperacaoLancamento.Inclusao
        }
    End Function

    ''' <summary>
    ''' Returns the Funrural rate as text. The result is "0" when the nature code is not numeric,
    ''' when the nature has no Funrural flag, or when any step fails. Otherwise it is the client's
    ''' own rate when above zero, or else the company's rate for a legal or a natural person.
    ''' </summary>
    Private Function Get_Aliquota_Funrural(Cd_CME As String) As String

        Try
            If Not IsNumeric(Cd_CME) Then Return "0"
            Dim Aliquota As String = "0"

            Application.DoEvents()

            ' The X_FUNRURAL column of the nature is converted to Boolean on assignment.
            Dim X_Funrural As Boolean = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_FUNRURAL", "TBL_CME", "CD_CME = " & Cd_CME, "", "")
            Dim X_Tipo_Pessoa As String = "", X_Aliquota_Cli As String = "0"
            Dim TB_Clientes As New ADODB.Recordset
            Dim SQL As String = vbNullString

            With TB_Clientes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' CLng needs a numeric client. A blank client throws here, and the Catch then
                ' returns "0".
                SQL = "SELECT NR_CPFCNPJ, AL_FUNRURAL FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & CLng(Me.txt_Cliente.Text)

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TB_Clientes, SQL)

                SQL = vbNullString

                ' With no client row, the person type stays empty and the client rate stays "0",
                ' so the company's natural-person rate is used.
                If .RecordCount > 0 Then
                    X_Tipo_Pessoa = .Fields("NR_CPFCNPJ").Value
                    X_Aliquota_Cli = .Fields("AL_FUNRURAL").Value
                End If

                .Close()
                TB_Clientes = Nothing
            End With

            If Not X_Funrural Then
                Aliquota = CStr(0)
            Else
                ' A client rate above zero overrides the company rate; a client rate of 1.5
                ' returns "1.5".
                If X_Aliquota_Cli <= 0 Then
                    ' 18 characters is the length of a CNPJ written with its mask
                    ' (00.000.000/0000-00), so such clients take AL_FUNRURAL_PJ. A masked CPF has
                    ' 14 characters and takes AL_FUNRURAL.
                    If Len(X_Tipo_Pessoa) = 18 Then
                        Aliquota = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_FUNRURAL_PJ", "TBL_IMPOSTOS", "CD_EMPRESA = " & Codigo_Empresa, "", "")
                    Else
                        Aliquota = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_FUNRURAL", "TBL_IMPOSTOS", "CD_EMPRESA = " & Codigo_Empresa, "", "")
                    End If
                Else
                    Aliquota = X_Aliquota_Cli
                End If
            End If

            Return Aliquota
        Catch Ex As Exception
            ' Any error, including one from the lookups, gives "0" with no message.
            Return "0"
        End Try

    End Function

    ''' <summary>
    ''' Returns the client's freight code from TBL_ENTIDADES, or "1" when the lookup gives an empty
    ''' string. codigoCliente enters the filter exactly as passed.
    ''' </summary>
    Private Function BuscaTipoFreteCliente(codigoCliente As String) As String
        Dim codFrete As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_FRETE", "TBL_ENTIDADES", "CD_ENTIDADE = " & codigoCliente, "", "")

        If codFrete <> "" Then
            Return codFrete
        Else
            Return "1"
        End If
    End Function

    ''' <summary>
    ''' Only origem is read. With 1 the payment method's suggested discount is applied; any other
    ''' value runs only the minimum-sale check.
    ''' </summary>
    Private Sub Get_Verifica_Percentual_Desconto_FrPagto(Optional X_Verifica_Valor As Boolean = False,
                                                         Optional X_Verifica_Percentual As Boolean = False,
                                                         Optional origem As Integer = 0)
        Try
            ' Without a numeric payment method, nothing is checked and the status bar is not
            ' touched.
            If Not IsNumeric(txt_FrPagto.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Desconto Forma de Pagamento."

            Application.DoEvents()

            Dim Tb_FormasPagto As New ADODB.Recordset
            Dim SQL As String = ""

            With Tb_FormasPagto
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                If .State = 1 Then .Close()

                ' Only payment methods flagged X_SOMENTE_VENDA = 1 return a row. Any other method
                ' leaves the discount fields untouched.
                SQL = "SELECT VL_MAXIMO_DESCONTO, " & "PR_MAXIMO_DESCONTO, " & "PR_DESCONTO_SUGERIDO, " & "VL_MINIMO_VENDA_PERMITIR_DESCONTO " & "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " & "WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND " & "(X_SOMENTE_VENDA = 1)"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_FormasPagto, SQL)

                SQL = vbNullString

                If .RecordCount > 0 Then
                    ' The minimum applies only when it is set above zero and the order already has
                    ' a percentage or value discount.
                    If CDbl(.Fields("VL_MINIMO_VENDA_PERMITIR_DESCONTO").Value) > 0 And (txt_PrDesconto.Text > 0 Or txt_VlDesconto.Text > 0) Then
                        ' Products 80 plus services 15 make 95. With a minimum of 100 the discount
                        ' is refused, both discount fields go to 0, and nothing further runs.
                        If (CDbl(ed_VlProdutos.Text) + CDbl(ed_VlServicos.Text)) < CDbl(.Fields("VL_MINIMO_VENDA_PERMITIR_DESCONTO").Value) Then
                            MsgBox("DESCONTO NÃO PERMITIDO!" & vbNewLine & "VALOR DE VENDA INFERIOR AO MINIMO PERMITIDO!" & vbNewLine & "Total Produtos/Serviços: " & Format(CDbl(ed_VlProdutos.Text) + CDbl(ed_VlServicos.Text), "Standard") & vbNewLine & "Valor Mínimo de Venda: " & Format(CDbl(.Fields("VL_MINIMO_VENDA_PERMITIR_DESCONTO").Value), "Standard"), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            txt_PrDesconto.Text = 0
                            txt_VlDesconto.Text = 0
                            Formata_Campos()
                            ' Closed here because Exit Sub skips the Close further down.
                            .Close()
                            frm_Principal.st_Status.Text = "Pronto."
                            Exit Sub
                        End If
                    End If
                    ' With origem 1, a suggested percentage above zero replaces the typed one, and
                    ' the value is derived from the total: 10% of 200 + 50 gives 25. A suggestion
                    ' of 0 leaves both fields as they were.
                    If origem = 1 Then
                        If CDbl(.Fields("PR_DESCONTO_SUGERIDO").Value) > 0 Then
                            txt_PrDesconto.Text = .Fields("PR_DESCONTO_SUGERIDO").Value
                            If txt_PrDesconto.Text > 0 Then
                                txt_VlDesconto.Text = (CDbl(ed_VlProdutos.Text) + CDbl(ed_VlServicos.Text)) * (txt_PrDesconto.Text / 100)
                            Else
                                txt_VlDesconto.Text = 0
                            End If
                        End If
                    End If
                    ' Formata_Campos runs whenever a row was found, after any change to the
                    ' discount fields.
                    Formata_Campos()
                End If

                .Close()
                Tb_FormasPagto = Nothing
            End With

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
