' Counter-order form logic for the item entry fields: it checks and fills lot data for the current
' product, works out the ICMS rate for an item, and copies the order's seller onto every saved
' item. PopulaObjetoProduto turns the text boxes into a Produto. BuscarLoteDisponivel passes that
' Produto to the shared stock check for this order's items table, and RetornarCamposLote writes
' lot results back to the screen. Both lot paths share the form-level produto and
' Codigo_Item_Pesquisado. Database reads and writes go through shared helpers and the open
' connection, with progress shown in the main form's status bar.
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Negocios.Faturamento

Partial Public Class frm_Pedidos_Balcao
    Inherits System.Windows.Forms.Form

#Region "Atributos"

#End Region

    ''' <summary>
    ''' Adds an error-provider message only when the material uses lot control and no lot was
    ''' entered; it does not block anything itself. TryParse leaves the value at 0 on empty or
    ''' non-numeric text, so "abc" counts as missing just like a blank box.
    ''' </summary>
    Private Sub ValidarCampoLote()
        Dim codigoMaterial As Integer
        Dim codigoLote As Integer

        Integer.TryParse(txt_Produto.Text, codigoMaterial)
        Integer.TryParse(txt_Lote.Text, codigoLote)

        If _loteServico.UsarControleLoteMaterial(codigoMaterial) AndAlso codigoLote = 0 Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Código do lote é obrigatório", ErrorIconAlignment.MiddleLeft)
        End If

    End Sub

    ''' <summary>
    ''' Fills the object passed in and returns that same instance. CDbl throws if the quantity box
    ''' is not numeric, so callers need a valid quantity first.
    ''' </summary>
    Private Function PopulaObjetoProduto(ByRef produto As Produto) As Produto
        produto.CodigoLancamento = txt_Codigo.Text
        produto.CodigoMaterial = txt_Produto.Text
        produto.NumeroQuantidade = CDbl(txt_NrQuantidade.Text)
        ' A non-numeric lot is stored as "0", the same value ValidarCampoLote treats as no lot.
        produto.CodigoLote = If(IsNumeric(txt_Lote.Text), txt_Lote.Text, "0")
        produto.DescricaoLote = If(lbl_Lote.Text <> "", lbl_Lote.Text, "")
        ' The lot's stock and the quantity already used by this lot in TBL_PEDIDOS_ITENS come from
        ' lookups, not from the screen.
        produto.QuantidadeLote = Funcoes.BuscarQuantidadeLote(txt_Produto.Text, txt_Lote.Text)
        produto.SomaQuantidadeItemLote = Funcoes.BuscarQuantidadePorLoteItem(txt_Codigo.Text, txt_Produto.Text, txt_Lote.Text, "TBL_PEDIDOS_ITENS")

        Return produto
    End Function

    ''' <summary>
    ''' Redisplays the quantity with Numero_Casas_Decimais_Quantidade decimals. For example, 2.5
    ''' with 3 decimals shows as "2.500", using the current culture's separators.
    ''' </summary>
    Private Sub RetornarCamposLote(ByRef produto As Produto)
        txt_NrQuantidade.Text = Convert.ToDouble(produto.NumeroQuantidade).ToString("N" & Numero_Casas_Decimais_Quantidade)


        ' Lot details are reloaded from the current text boxes after the quantity is reformatted.
        Funcoes.CarregarDadosLote(txt_Codigo.Text, txt_Produto.Text, txt_Lote.Text, lbl_Lote.Text, LotesIndisponiveis, "TBL_PEDIDOS_ITENS", True, False, Nothing)

        ' Because the parameter is ByRef, the caller's reference is cleared too. Clearing it here,
        ' together with the searched-item code, ends the current lot lookup.
        produto = Nothing
        Codigo_Item_Pesquisado = 0
    End Sub

    Private Sub BuscarLoteDisponivel()

        ' Assigns the form-level produto, which RetornarCamposLote later clears.
        produto = PopulaObjetoProduto(New Produto)

        ' The stock check is limited to the current order's rows through the CD_PEDIDO filter
        ' built from lbl_Cod.
        Funcoes.VerificaEstoqueDisponivelLote(produto, Codigo_Item_Pesquisado, "TBL_PEDIDOS_ITENS", $"CD_PEDIDO = {lbl_Cod.Text}")

        ' A nonzero NumeroQuantidadeOld from the stock check replaces the typed quantity before
        ' the fields are reformatted.
        If produto.NumeroQuantidadeOld <> 0 Then
            txt_NrQuantidade.Text = produto.NumeroQuantidadeOld
        Else
            txt_NrQuantidade.Text = txt_NrQuantidade.Text
        End If
        Formata_Campos()

    End Sub

    ''' <summary>
    ''' The rate is returned through the ByRef Al_ICMS as text. If the CME code is not numeric, it
    ''' exits and leaves Al_ICMS untouched. Otherwise a non-numeric incoming value is first reset to
    ''' "0".
    ''' </summary>
    Private Sub Get_Aliquota_ICMS(ByVal Cod_CME As String, ByRef Al_ICMS As String)
        Try
            Dim Cod_UF_Cliente As String = ""
            Dim Cod_UF_Empresa As String = ""
            Dim Determina_ISENCAO_ICMS As Long = 0
            Dim Entidade_Contribuinte As Boolean = False
            Dim Al_ICMS_Entidade As String = ""
            Dim Al_ICMS_Detalhamento As String = ""

            If IsNumeric(Cod_CME) = False Then Exit Sub

            If IsNumeric(Al_ICMS) = False Then
                Al_ICMS = CStr(0)
            End If

            'Buscando UF do Cliente
            Cod_UF_Cliente = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_UF", "SEL_CLIENTES", "CD_ENTIDADE = " & Val(txt_Cliente.Text), "", "")

            'Buscando UF da Empresa
            Cod_UF_Empresa = frm_Principal.st_UF.Text

            Determina_ISENCAO_ICMS = 0

            ' DoEvents lets the status label repaint before the blocking lookup.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Inscrição Estadual da Entidade."
            Application.DoEvents()

            'Buscadando Inscrição Estadual da Entidade do Lançamento.
            Al_ICMS_Entidade = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_IE", "TBL_ENTIDADES", "CD_ENTIDADE = " & Val(txt_Cliente.Text), "", "")

            'Verificando se a Entidade é Isenta.
            If Al_ICMS_Entidade = "ISENTO" Then
                ' 0 means the entity's state registration reads "ISENTO", and 1 means any other
                ' value. This flag decides which CME column is read and, later, which rate column
                ' is read.
                Determina_ISENCAO_ICMS = 0
            Else
                Determina_ISENCAO_ICMS = 1
            End If

            'Determinando ISENÇÃO de ICMS quando Entidade for Contribuinte Especial e não possuir alíquota de ICMS no CME.
            'Verificando se a Entidade é Contribuinte ao ICMS
            If IsNumeric(Cod_CME) Then

                Entidade_Contribuinte = False

                'Testando se cliente é Contribuinte ICMS
                If Determina_ISENCAO_ICMS = 1 Then
                    ' The CME flag is converted to Boolean. When it is false, the rate is forced
                    ' to "0" and the method ends early, skipping the status reset to "Pronto."
                    Entidade_Contribuinte = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_ICMS_CONTRIBUINTE", "TBL_CME", "CD_CME = " & Cod_CME, "", "")
                Else
                    Entidade_Contribuinte = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_ICMS_NAO_CONTRIBUINTE", "TBL_CME", "CD_CME = " & Cod_CME, "", "")
                End If

                If Entidade_Contribuinte = False Then
                    Al_ICMS = CStr(0)
                    Exit Sub
                End If

            End If

            ' When the filial/entity check passes, the material's in-state rate is tried first. A
            ' zero or negative rate then falls back to the filial's in-state rate for this order.
            If Verifica_UF_Filial_Entidade(Codigo_Filial, CInt(txt_Cliente.Text)) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Material."
                Application.DoEvents()
                'Aliquota Dentro do Material
                Al_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO_UF", "TBL_MATERIAIS", "CD_MATERIAL = " & Val(txt_Produto.Text), "", "")

                'Aliquota do Material menor ou igual a 0
                If CDbl(Al_ICMS) <= 0 Then

                    ' This repeats the outer check with the same arguments, so the fallback
                    ' normally takes the filial in-state branch.
                    If Verifica_UF_Filial_Entidade(Codigo_Filial, CInt(txt_Cliente.Text)) Then
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Filial."
                        Application.DoEvents()
                        'Aliquota Dentro da UF da Filial
                        Al_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_PEDIDOS", "CD_PEDIDO = " & lbl_Cod.Text, "", "")
                    Else
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Fora UF Filial."
                        Application.DoEvents()

                        ' Entities that are not "ISENTO" get the out-of-state rate from the
                        ' client-state view, while exempt ones get that view's in-state rate.
                        If Determina_ISENCAO_ICMS = 1 Then
                            'Aliquota Fora da UF da Filial
                            Al_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_CLIENTE_PEDIDOS", "CD_PEDIDO = " & lbl_Cod.Text, "", "")
                        Else
                            'Aliquota Dentro da UF da Filial
                            Al_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_PEDIDOS", "CD_PEDIDO = " & lbl_Cod.Text, "", "")
                        End If

                    End If

                End If

            Else

                'Aliquota do Material menor ou igual a 0
                If CDbl(Al_ICMS) <= 0 Then

                    ' Here the material rate is never looked up. The fallback only runs if the
                    ' incoming or reset Al_ICMS is zero or negative, and a positive value passed
                    ' in by the caller is kept.
                    If Verifica_UF_Filial_Entidade(Codigo_Filial, CInt(txt_Cliente.Text)) Then
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Dentro UF Filial."
                        Application.DoEvents()
                        'Aliquota Dentro da UF da Filial
                        Al_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_PEDIDOS", "CD_PEDIDO = " & lbl_Cod.Text, "", "")
                    Else
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota Fora UF Filial."
                        Application.DoEvents()

                        If Determina_ISENCAO_ICMS = 1 Then
                            'Aliquota Fora da UF da Filial
                            Al_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_CLIENTE_PEDIDOS", "CD_PEDIDO = " & lbl_Cod.Text, "", "")
                        Else
                            'Aliquota Dentro da UF da Filial
                            Al_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_PEDIDOS", "CD_PEDIDO = " & lbl_Cod.Text, "", "")
                        End If

                    End If

                End If

            End If

            'Trocar a Aliquota Dentro do Estado Cliente pela Aliquota Ordem de Venda na TBL_FILIAL_DETALHAMENTO
            If Cod_UF_Cliente = Cod_UF_Empresa Then

                ' When the client and company are in the same state, a numeric rate from the
                ' filial details overrides whatever the branches above chose.
                Al_ICMS_Detalhamento = Get_ICMS_Detalhamento_Empresa_Filial(txt_Produto.Text)

                If IsNumeric(Al_ICMS_Detalhamento) Then
                    Al_ICMS = Al_ICMS_Detalhamento
                End If

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' On any error, Al_ICMS keeps whatever value it had reached, and the error goes to
            ' Trata_Erros.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the order's seller on every item row, sending one UPDATE per item code. It needs both a
    ''' numeric order code and a numeric seller code, or it does nothing.
    ''' </summary>
    Private Sub Atualiza_Vendedor_Item()
        Dim RsDescPag As New ADODB.Recordset
        Try
            If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

            'Impedindo que seja atualizado sem que antes seja pesquisado o vendedor.
            If IsNumeric(txt_Vendedor.Text) = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Buscando Vendedor dos Produtos."
            Application.DoEvents()

            Dim Sql As String = ""

            'Carregar os itens ao grid.
            With RsDescPag
                .ActiveConnection = ConexaoBd.CnBanco
                ' The client-side cursor makes RecordCount reliable for the empty check below.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                If .State = 1 Then .Close()

                Sql = "SELECT CD_ITEM FROM DBO.TBL_PEDIDOS_ITENS WHERE (CD_PEDIDO = " & lbl_Cod.Text & ")"

                .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)

                ' Resets the shared searched-item code before the items are touched.
                Codigo_Pesquisado = 0
                Sql = String.Empty

                If .RecordCount > 0 Then

                    While Not .EOF = True

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Vendedor dos Produtos."
                        Application.DoEvents()

                        ' Values are joined straight into the SQL text, so both codes must already
                        ' be numeric, as the guards above check.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_ITENS SET CD_VENDEDOR = " & txt_Vendedor.Text & " WHERE CD_PEDIDO = " & lbl_Cod.Text & " AND CD_ITEM = " & .Fields("CD_ITEM").Value)

                        .MoveNext()

                    End While

                End If

                ' After the updates, the item entry is reset and focus moves to the portfolio
                ' field when it is enabled.
                Call Novo_Itens(0)
                If txt_Carteira.Enabled = True Then txt_Carteira.Focus()

                .Close()
                RsDescPag = Nothing

            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        Finally
            ' The Finally block runs whether or not an error occurred, so Fechar_Recordset gets
            ' the recordset on both paths.
            Fechar_Recordset(RsDescPag)
        End Try
    End Sub

End Class
