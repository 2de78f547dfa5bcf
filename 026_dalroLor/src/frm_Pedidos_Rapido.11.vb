' Fills the quick-order header from a customer's stored defaults, and checks stock of consumables
' for the order shown in the form. Get_Dados_Padrao_Cliente works in two passes. It first reads
' the customer view and fills wallet, payment, carrier, forwarding carrier, salesperson, currency
' and freight, running some lookups and validation handlers along the way. It then overwrites
' those fields from the per-entity configuration dataset and loads the delivery address.
' Tem_Estoque_Produto_Consumo walks each item of the order in lbl_Cod and the item's production
' technical-sheet rows, comparing each required quantity with the available stock at
' Codigo_Filial. Both methods query through the shared CnBanco connection with Abrir_RecordSet,
' show progress in frm_Principal's status bar and pass exceptions to Trata_Erros.
Imports ADODB
Imports System.Data.OleDb
Imports System.Reflection
Imports Mivorio.Empresarial.Entities

Partial Public Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Because the configuration pass runs after the customer-record pass, a numeric code in the
    ''' configuration dataset always wins over the one taken from SEL_CLIENTES.
    ''' </summary>
    Private Sub Get_Dados_Padrao_Cliente()

        Try

            ' The customer code goes straight into the WHERE clause and is later passed to CInt,
            ' so a blank or non-numeric entry returns before any field is touched.
            If Not IsNumeric(txt_Cliente.Text) Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Padrão."
            ' DoEvents lets the status text repaint before the blocking queries start.
            Application.DoEvents()

            Dim rst As New Recordset
            Dim Sql As String
            Dim ds_config As DataSet

            ' These hold the raw wallet and payment codes from the customer record; the check
            ' before the address lookup uses them to decide whether ValidarConfiguracoesPedidos
            ' runs.
            Dim Aux_Carteira As Object
            Dim Aux_Forma_Pagamento As Object

            With rst
                .ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount return the real row count, which every
                ' branch below tests.
                .CursorLocation = CursorLocationEnum.adUseClient
                Sql = "SELECT CD_FRETE, CD_CARTEIRA, DS_CARTEIRA, DS_OBS_NF, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, " &
                      "CD_MOEDA, CD_TABELA_PRECO, DS_MOEDA, CD_TRANSPORTADOR, CD_TRANSPORTADOR_REDESPACHO, CD_VENDEDOR, X_ATIVO FROM DBO.SEL_CLIENTES " &
                      "WHERE CD_ENTIDADE  = " & txt_Cliente.Text

                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, Sql)
                Sql = String.Empty

                If .RecordCount > 0 Then

                    ' These are captured before validation, so the final check still sees what the
                    ' customer record held even if the textbox is cleared below.
                    Aux_Carteira = .Fields("CD_CARTEIRA").Value
                    Aux_Forma_Pagamento = .Fields("CD_FORMA_PAGAMENTO").Value

                    If Not IsDBNull(.Fields("CD_TABELA_PRECO").Value) Then
                        txt_Tabela_Preco.Text = .Fields("CD_TABELA_PRECO").Value
                    End If

                    If Not IsDBNull(.Fields("DS_OBS_NF").Value) Then
                        txt_OBS.Text = .Fields("DS_OBS_NF").Value
                    End If

                    ClienteAtivo = .Fields("X_ATIVO").Value

                    '------------------------------------------------
                    ' Carteira.
                    '------------------------------------------------
                    If IsNumeric(.Fields("CD_CARTEIRA").Value) AndAlso ValidarCarteira(CInt(.Fields("CD_CARTEIRA").Value)) > 0 Then

                        txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                        lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        txt_Carteira.Text = ""
                        lbl_Carteira.Text = ""
                    End If

                    '------------------------------------------------
                    ' Forma de Pagamento.
                    '------------------------------------------------
                    If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) AndAlso ValidarFormaDePagamento(CInt(.Fields("CD_FORMA_PAGAMENTO").Value)) > 0 Then

                        txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                        lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)

                    Else
                        txt_FrPagto.Text = ""
                        lbl_FrPagto.Text = ""
                    End If

                    ' The carrier name lookup below is keyed off this textbox, so a non-numeric
                    ' code here also leaves the label blank.
                    If IsNumeric(.Fields("CD_TRANSPORTADOR").Value) Then

                        txt_Transportador.Text = .Fields("CD_TRANSPORTADOR").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", ErrorIconAlignment.MiddleLeft)

                    Else
                        txt_Transportador.Text = ""
                        lbl_Transportador.Text = ""
                    End If

                    ' The name lookup only matches entities flagged X_TRANSPORTADOR = 1. When no
                    ' row matches, the label keeps whatever text it already had, because it is
                    ' only written inside the RecordCount check.
                    If IsNumeric(txt_Transportador.Text) Then

                        Dim rst_Busca_Transp As New ADODB.Recordset

                        With rst_Busca_Transp

                            .ActiveConnection = CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient


                            ' This reads the code from the customer recordset rather than the
                            ' textbox; the two hold the same value, since the textbox was just
                            ' filled from that field.
                            Sql = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = " & rst.Fields("CD_TRANSPORTADOR").Value & ") AND (X_TRANSPORTADOR = 1)"

                            Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Busca_Transp, Sql)
                            Sql = String.Empty

                            If .RecordCount > 0 Then

                                If Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then
                                    lbl_Transportador.Text = .Fields("DS_ENTIDADE").Value
                                Else
                                    lbl_Transportador.Text = ""
                                End If
                            End If

                            .Close()
                            rst_Busca_Transp = Nothing

                        End With

                    Else
                        lbl_Transportador.Text = ""
                    End If

                    ' The forwarding carrier follows exactly the same copy-then-lookup steps as
                    ' the main carrier, using its own textbox and label.
                    If IsNumeric(.Fields("CD_TRANSPORTADOR_REDESPACHO").Value) Then

                        txt_Transportador_Redespacho.Text = .Fields("CD_TRANSPORTADOR_REDESPACHO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador_Redespacho, "", ErrorIconAlignment.MiddleLeft)

                    Else
                        txt_Transportador_Redespacho.Text = ""
                        lbl_Transportador_Redespacho.Text = ""
                    End If

                    If IsNumeric(txt_Transportador_Redespacho.Text) Then

                        Dim rst_Busca_Transp As New ADODB.Recordset

                        With rst_Busca_Transp

                            .ActiveConnection = CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient


                            Sql = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = " & rst.Fields("CD_TRANSPORTADOR_REDESPACHO").Value & ") AND (X_TRANSPORTADOR = 1)"

                            Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Busca_Transp, Sql)
                            Sql = String.Empty

                            If .RecordCount > 0 Then

                                If Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then
                                    lbl_Transportador_Redespacho.Text = .Fields("DS_ENTIDADE").Value
                                Else
                                    lbl_Transportador_Redespacho.Text = ""
                                End If
                            End If

                            .Close()
                            rst_Busca_Transp = Nothing

                        End With

                    Else
                        lbl_Transportador_Redespacho.Text = ""
                    End If

                    '---------------------------------------------------------
                    ' Vendedor Interno / Código/ Login do Usuário.
                    '---------------------------------------------------------
                    If CodigoVendedorInternoConfigUsuario > 0 Then

                        frm_Chamou = Me.Name
                        ObterVendedorInternoConfiguracaoDoUsuario()
                        Me.txt_Vendedor_Validating(Me, New System.ComponentModel.CancelEventArgs())

                    Else
                        ' Without a user-level salesperson, the customer's own code is used and
                        ' its name is fetched from TBL_ENTIDADES with no role filter, unlike the
                        ' carrier lookups.
                        If IsNumeric(.Fields("CD_VENDEDOR").Value) Then

                            txt_Vendedor.Text = .Fields("CD_VENDEDOR").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)

                            Dim rst_Vend As New Recordset
                            With rst_Vend
                                .ActiveConnection = CnBanco
                                .CursorLocation = CursorLocationEnum.adUseClient
                                Sql = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor.Text

                                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Vend, Sql)
                                Sql = String.Empty

                                If .RecordCount > 0 Then

                                    lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value

                                Else
                                    lbl_Vendedor.Text = ""
                                End If
                                .Close()
                                rst_Vend = Nothing
                            End With

                        Else
                            txt_Vendedor.Text = ""
                        End If
                    End If

                    If Not IsDBNull(.Fields("DS_MOEDA").Value) Then
                        lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                    Else
                        lbl_Moeda.Text = ""
                    End If

                    ' The freight code falls back in order: the record's CD_FRETE, then a numeric
                    ' value already in the box, then Cod_Frete_Padrao, then 1. For example, a null
                    ' CD_FRETE, an empty box and a non-numeric Cod_Frete_Padrao give 1.
                    If IsNumeric(.Fields("CD_FRETE").Value) Then
                        txt_Frete.Text = .Fields("CD_FRETE").Value
                    End If

                    If Not IsNumeric(txt_Frete.Text) Then
                        If IsNumeric(Cod_Frete_Padrao) Then
                            txt_Frete.Text = Cod_Frete_Padrao
                        Else
                            txt_Frete.Text = 1
                        End If
                    End If

                    ' txt_DescCampo is reset just before the freight Validating handler runs.
                    txt_DescCampo = ""

                    frm_Principal.st_Status.Text = "Definindo Tipo de Frete."
                    Dim EVENTO As New System.ComponentModel.CancelEventArgs
                    ' Calling the handler directly fills the freight-dependent fields as if the
                    ' user had tabbed out of the box.
                    Call txt_Frete_Validating(Me, EVENTO)

                End If
                .Close()
                rst = Nothing
            End With

            ' ####################################
            ' Notas Complementares - Dados Padrões
            ' ####################################

            ds_config = New DataSet

            ' Only the first row of the first table is used. Each code/description pair is
            ' overwritten only when the code is numeric, and ToString turns a DBNull description
            ' into an empty label. This pass runs no Validating handlers.
            ds_config = Get_Configuracoes_Padrao_Entidade(txt_Cliente.Text)

            If ds_config.Tables.Count > 0 Then

                If ds_config.Tables(0).Rows.Count > 0 Then

                    If IsNumeric(ds_config.Tables(0).Rows(0).Item("CD_CARTEIRA").ToString) Then

                        txt_Carteira.Text = ds_config.Tables(0).Rows(0).Item("CD_CARTEIRA").ToString
                        lbl_Carteira.Text = ds_config.Tables(0).Rows(0).Item("DS_CARTEIRA").ToString

                    End If

                    If IsNumeric(ds_config.Tables(0).Rows(0).Item("CD_FORMA_PAGAMENTO").ToString) Then

                        txt_FrPagto.Text = ds_config.Tables(0).Rows(0).Item("CD_FORMA_PAGAMENTO").ToString
                        lbl_FrPagto.Text = ds_config.Tables(0).Rows(0).Item("DS_FORMA_PAGAMENTO").ToString

                    End If

                    If IsNumeric(ds_config.Tables(0).Rows(0).Item("CD_FRETE").ToString) Then

                        txt_Frete.Text = ds_config.Tables(0).Rows(0).Item("CD_FRETE").ToString
                        lbl_Frete.Text = ds_config.Tables(0).Rows(0).Item("DS_FRETE").ToString

                    End If

                    If IsNumeric(ds_config.Tables(0).Rows(0).Item("CD_TRANSPORTADOR").ToString) Then

                        txt_Transportador.Text = ds_config.Tables(0).Rows(0).Item("CD_TRANSPORTADOR").ToString
                        lbl_Transportador.Text = ds_config.Tables(0).Rows(0).Item("DS_TRANSPORTADOR").ToString

                    End If

                    ' Unlike the first pass, which only sets the currency label, this pass also
                    ' fills txt_Moeda.
                    If IsNumeric(ds_config.Tables(0).Rows(0).Item("CD_MOEDA").ToString) Then

                        txt_Moeda.Text = ds_config.Tables(0).Rows(0).Item("CD_MOEDA").ToString
                        lbl_Moeda.Text = ds_config.Tables(0).Rows(0).Item("DS_MOEDA").ToString

                    End If

                    '---------------------------------------------------------
                    ' Vendedor Interno / Código/ Login do Usuário.
                    '---------------------------------------------------------
                    If CodigoVendedorInternoConfigUsuario > 0 Then

                        frm_Chamou = Me.Name
                        ObterVendedorInternoConfiguracaoDoUsuario()
                        Me.txt_Vendedor_Validating(Me, New System.ComponentModel.CancelEventArgs())

                    Else

                        If IsNumeric(ds_config.Tables(0).Rows(0).Item("CD_VENDEDOR").ToString) Then

                            txt_Vendedor.Text = ds_config.Tables(0).Rows(0).Item("CD_VENDEDOR").ToString
                            lbl_Vendedor.Text = ds_config.Tables(0).Rows(0).Item("DS_VENDEDOR").ToString

                        End If

                    End If

                    ' The price table label is set only in this pass; the first pass writes just
                    ' txt_Tabela_Preco.
                    If IsNumeric(ds_config.Tables(0).Rows(0).Item("CD_TABELA_PRECO").ToString) Then

                        txt_Tabela_Preco.Text = ds_config.Tables(0).Rows(0).Item("CD_TABELA_PRECO").ToString
                        lbl_Tabela_Preco.Text = ds_config.Tables(0).Rows(0).Item("DS_TABELA_PRECO").ToString

                    End If

                End If

            End If

            ' This test uses the customer-record values captured earlier, not the final textbox
            ' contents. It still runs when the configuration dataset later supplied numeric codes.
            If Not IsNumeric(Aux_Carteira) OrElse Not IsNumeric(Aux_Forma_Pagamento) Then
                ValidarConfiguracoesPedidos(Me)
            End If

            ds_config = Nothing

            ' Codigo_Pesquisado is read right after this call. A value of zero or less leaves the
            ' delivery-address box empty, while the label always gets whatever
            ' ObterDescricaoEnderecoEntrega returns.
            Call Get_Endereco_Entrega(txt_Cliente.Text, Me)
            lblEnderecoEntrega.Text = _funcoesGenericasEnderecoEntrega.ObterDescricaoEnderecoEntrega(Codigo_Pesquisado, CInt(txt_Cliente.Text))
            txtEnderecoEntrega.Text = If(Codigo_Pesquisado <= 0, "", Codigo_Pesquisado)

        Catch Ex As Exception
            ' On an exception, fields already filled before the failure stay as they are; only the
            ' message and method name are reported.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The result starts as True, so an order with no items, or items with no production
    ''' technical-sheet rows, passes. It turns False on the first component short of stock or on any
    ''' exception.
    ''' </summary>
    Private Function Tem_Estoque_Produto_Consumo() As Boolean

        Tem_Estoque_Produto_Consumo = True

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando estoque de Produtos de Consumo."
            Application.DoEvents()

            Dim rst_Pedidos_Itens As New ADODB.Recordset
            Dim Sql As String = String.Empty
            Dim Codigo_Material As String = ""
            Dim Quantidade As String = ""

            With rst_Pedidos_Itens

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                If .State = 1 Then
                    .Close()
                End If

                ' The order code comes from lbl_Cod; only items of the order currently shown on
                ' the form are checked.
                Sql = "SELECT * FROM DBO.SEL_PEDIDOS_ITENS WHERE (CD_PEDIDO = " & lbl_Cod.Text & ")"

                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Pedidos_Itens, Sql)

                If .RecordCount > 0 Then

                    Do While Not .EOF

                        Codigo_Material = ""
                        Quantidade = ""

                        Dim rst As New ADODB.Recordset

                        With rst

                            .ActiveConnection = CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient
                            ' Only technical-sheet rows marked X_USADO_PRODUCAO = 1 are checked,
                            ' so a material without such rows adds no requirement.
                            Sql = "SELECT * FROM DBO.SEL_MATERIAIS_FICHA_TECNICA WHERE X_USADO_PRODUCAO = 1 AND CD_MATERIAL = " & rst_Pedidos_Itens.Fields("CD_MATERIAL").Value

                            Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, Sql)
                            Sql = String.Empty

                            If .RecordCount > 0 Then

                                .MoveFirst()

                                Do While Not .EOF

                                    ' A non-numeric NR_QUANTIDADE counts as 1. When
                                    ' DS_REGRA_TABELA has a value, the quantity from
                                    ' Get_Regra_Consumo_Sem_Tabela replaces it.
                                    Quantidade = IIf(IsNumeric(.Fields("NR_QUANTIDADE").Value), .Fields("NR_QUANTIDADE").Value, 1)

                                    If Not IsDBNull(.Fields("DS_REGRA_TABELA").Value) Then
                                        Quantidade = Get_Regra_Consumo_Sem_Tabela(.Fields("CD_MATERIAL_FICHA_TECNICA").Value, .Fields("DS_REGRA_TABELA").Value, Codigo_Material)
                                    End If

                                    ' Available stock is read per component for the current
                                    ' Codigo_Filial, and the test uses a strict greater-than. For
                                    ' example, needing 3 with 2 available fails, while needing 2
                                    ' with 2 available passes.
                                    If CDbl(Quantidade) > CDbl(Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name,
                                                                    "NR_ESTOQUE_DISPONIVEL",
                                                                    "TBL_MATERIAIS_ESTOQUE",
                                                                    "CD_FILIAL = " & Codigo_Filial & " AND CD_MATERIAL = " & .Fields("CD_MATERIAL_FICHA_TECNICA").Value,
                                                                    "", "")) Then

                                        Tem_Estoque_Produto_Consumo = False

                                        MsgBox("Atenção! Existe Produto de Consumo sem estoque." & vbNewLine & "Ordem de Produção não foi gerada. ", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                        ' Exit Do only leaves the component loop, so the False
                                        ' result is checked again after the inner recordset closes
                                        ' to stop the item loop. Only one warning is ever shown.
                                        Exit Do

                                    End If

                                    .MoveNext()

                                Loop

                            End If
                            .Close()
                            rst = Nothing

                        End With

                        If Not Tem_Estoque_Produto_Consumo Then
                            Exit Do
                        Else
                            ' The outer recordset advances only while stock is sufficient; once a
                            ' shortage is found, the loop exits before moving on.
                            .MoveNext()
                        End If

                    Loop

                End If
                rst_Pedidos_Itens.Close()
                rst_Pedidos_Itens = Nothing

            End With

        Catch Ex As Exception
            ' Any error during the check counts as insufficient stock, so the function never
            ' returns True after a failure.
            Tem_Estoque_Produto_Consumo = False
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function


End Class
