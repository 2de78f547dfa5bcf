' Handles the product and lot part of a simplified invoice item entry form. When a product code is
' typed, scanned or picked, it decides whether lot control applies and fills the lot from a
' suggested, default or matching lot. It also fills price, discount and commission from the
' customer's price table and checks the net price against a minimum. Branch settings set the
' decimal places of the quantity and unit price columns and shared fields used elsewhere. Results
' go straight into form controls and shared fields, and errors go to Trata_Erros instead of being
' thrown.
Imports System.ComponentModel
Imports ADODB
Imports CrystalDecisions.Shared
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' After the lot service adjusts the lot controls, a lot-controlled product gets its lot box
    ''' and button enabled. Unless automatic lot saving is on, the box is prefilled with the lot
    ''' number ObterIndicacaoCodigoLote returns for this customer. The lot box's own validation then
    ''' runs with the caller's sender and arguments. A product without lot control gets the controls
    ''' disabled and the error icon cleared.
    ''' </summary>
    Private Sub DefinirCodigoLoteValidacaoProduto(sender As Object, e As Object)
        Dim CodigoProduto = VerificarCodigoBarras(txt_Produto.Text)
        _loteServico.ValidarHabilitacaoLoteMaterial(CodigoProduto, lkb_Lote, txt_Lote, lblLote, btn_Lote, False)
        If _loteServico.UsaControleLote(CodigoProduto) Then
            txt_Lote.Enabled = True
            btn_Lote.Enabled = True
            ' txt_Codigo must hold an integer here, because Integer.Parse throws on empty or
            ' non-numeric text and this method has no handler.
            Dim codigoCliente As Integer = Integer.Parse(txt_Codigo.Text)
            Dim qtdLoteAberto As Integer = _loteServico.ObterIndicacaoCodigoLote(CodigoProduto, codigoCliente, Nothing, validaQuantidadeVendasAbertas)
            If GravacaoAutomaticaLote = False Then
                ' If() mixes Integer and String, so a result of 3 shows "3" and a result of 0 or
                ' less leaves the box empty.
                txt_Lote.Text = If(qtdLoteAberto > 0, qtdLoteAberto, "")
            End If
            ' The Validating handler is called directly so the lot just set is checked at once,
            ' not only when focus leaves the box.
            txt_Lote_Validating(sender, e)
        Else
            txt_Lote.Enabled = False
            btn_Lote.Enabled = False
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "",
                 Windows.Forms.ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    ''' <summary>
    ''' Turns a typed or scanned code into a material and lot. ObterListaProdutos returns the
    ''' candidate material codes for the filter built below. Each candidate is first compared with
    ''' the items already on the invoice (listaItensVenda), and one of those whose lot loads takes
    ''' priority. Otherwise the last-sale-date comparison below picks the candidate. The product and
    ''' lot boxes end up holding the chosen candidate.
    ''' </summary>
    Private Sub ObterProdutoLoteMaisAntigo(SqlPesquisaProduto As String,
                                           CodigoProduto As String,
                                           listaItensVenda As List(Of Produto))
        Dim dataPedido As Date? = Nothing
        Dim lote As String = Nothing
        Dim ordemOrdenacao As String = " ORDER BY SEL_MATERIAIS_ESTOQUE.DT_ULTIMA_COMPRA ASC"
        ' Codes of up to 10 characters that are numeric match the material code, and anything else
        ' matches barcode or identification with single quotes doubled. For example, "12345" gives
        ' " AND (CD_MATERIAL = 12345)", and "AB'1" gives " AND ( CD_CODBARRA = 'AB''1' OR
        ' CD_IDENTIFICACAO = 'AB''1')".
        Dim filtroPesquisaProduto As String = $" AND ({If(CodigoProduto.Length <= 10 AndAlso IsNumeric(CodigoProduto), $"CD_MATERIAL = {CodigoProduto}", $" CD_CODBARRA = '{CodigoProduto.Replace("'", "''")}' OR CD_IDENTIFICACAO = '{CodigoProduto.Replace("'", "''")}'")})"
        ' Column names are qualified with the view name, so the first example becomes " AND
        ' (SEL_MATERIAIS.CD_MATERIAL = 12345)".
        filtroPesquisaProduto = filtroPesquisaProduto.Replace("CD_MATERIAL", "SEL_MATERIAIS.CD_MATERIAL").Replace("CD_CODBARRA", "SEL_MATERIAIS.CD_CODBARRA").Replace("CD_IDENTIFICACAO", "SEL_MATERIAIS.CD_IDENTIFICACAO")

        Dim listaCodigosMateriais As List(Of String)

        ' Reads the company and branch invoice setting. Only a value of 1 appends the ordering,
        ' which puts candidates in oldest-last-purchase-first order.
        If CInt(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_BUSCAR_LOTE_AUTOMATICAMENTE", "TBL_NOTAS_FATURAMENTO_CONFIGURACOES",
                                 "CD_EMPRESA = " & Codigo_Empresa &
                                 " AND CD_FILIAL = " & Codigo_Filial, "", "")) = 1 Then

            listaCodigosMateriais = ObterListaProdutos(SqlPesquisaProduto, filtroPesquisaProduto & ordemOrdenacao)
        Else
            listaCodigosMateriais = ObterListaProdutos(SqlPesquisaProduto, filtroPesquisaProduto)
        End If

        ' The flag is declared outside the candidate loop, so once set it stays set for every
        ' remaining candidate.
        Dim encontradoItensVenda As Boolean = False
        For Each codigo In listaCodigosMateriais
            Dim produto As Produto

            ' Each invoice item with this candidate's code loads its lot from the invoice items
            ' table, and the first one that leaves the lot box non-empty is taken.
            If listaItensVenda.Count > 0 Then
                For Each produto In listaItensVenda
                    If codigo = produto.CodigoMaterial Then
                        CarregarDadosLote(txt_Codigo.Text, codigo, txt_Lote.Text, lblLote.Text, LotesIndisponiveis, "TBL_NOTAS_FATURAMENTO_ITENS", True, False, Nothing)
                        If Not String.IsNullOrEmpty(txt_Lote.Text) Then
                            txt_Produto.Text = codigo
                            encontradoItensVenda = True
                            ' Exit For leaves only the loop over invoice items. Later candidates
                            ' still go through this check, and a later match with a lot sets the
                            ' product box again.
                            Exit For
                        End If
                    End If
                Next
            End If

            ' With no match on the invoice items, the candidate with the earliest last sale date
            ' is kept. Once an invoice item match is found, later candidates skip this block.
            If Not encontradoItensVenda Then
                Dim dtUltimaVenda As Date?

                ' Unlike the call above, this one asks for the last sale date back, and the
                ' comparison below relies on dtUltimaVenda holding this candidate's date.
                CarregarDadosLote(txt_Codigo.Text, codigo, txt_Lote.Text, lblLote.Text, LotesIndisponiveis, "TBL_NOTAS_FATURAMENTO_ITENS", True, True, dtUltimaVenda)
                ' A later candidate replaces the one kept only with an earlier last sale. One whose
                ' date is empty never does, because a comparison with Nothing is not True.
                If dataPedido Is Nothing OrElse dataPedido > dtUltimaVenda Then
                    dataPedido = dtUltimaVenda
                    lote = txt_Lote.Text
                    txt_Produto.Text = codigo
                End If
                ' Once a candidate is kept, its lot is written back into the lot box, undoing what
                ' the call above wrote for a candidate that lost the comparison. While nothing is
                ' kept, the product box is restored to the code as typed.
                If lote IsNot Nothing Then
                    txt_Lote.Text = lote
                Else
                    txt_Produto.Text = CodigoProduto
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Lot priority for the current product starts with the material's default lot, used only when
    ''' the company configuration uses lot control. Otherwise an empty lot box is cleared, with an
    ''' error message only when the box is visible. Last, if there is no default lot and the box is
    ''' still empty, the lot is loaded for codigoMaterial. The default lookup uses the product box,
    ''' while the last fallback uses the parameter.
    ''' </summary>
    Private Sub ValidaLotes(codigoMaterial As String)
        Dim codigoLotePadraoMaterial As Integer = _materialRepositorio.OterCodigoLotePadraoMaterial(txt_Produto.Text, Codigo_Empresa, Codigo_Filial)

        If codigoLotePadraoMaterial <> 0 AndAlso _configuracaoEmpresa.xUsaControleLotes Then
            txt_Lote.Text = codigoLotePadraoMaterial
            ' The label shows the description of the default lot, found by its numeric code.
            lblLote.Text = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)($"Select DS_LOTE FROM TBL_LOTES WHERE CD_LOTE = {codigoLotePadraoMaterial}")
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
        ElseIf txt_Lote.Visible AndAlso txt_Lote.Text = "" Then
            txt_Lote.Text = ""
            lblLote.Text = ""
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Não foi possível carregar o lote.",
                             Windows.Forms.ErrorIconAlignment.MiddleLeft)
        ElseIf txt_Lote.Text = "" Then
            txt_Lote.Text = ""
            lblLote.Text = ""
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "",
                             Windows.Forms.ErrorIconAlignment.MiddleLeft)
        End If

        ' This fallback reads the lot control flag straight from TBL_EMPRESAS, not from
        ' _configuracaoEmpresa. The error set above is cleared only when the load fills the lot
        ' box, so it remains when no lot is found.
        If (codigoLotePadraoMaterial = 0) AndAlso (txt_Lote.Text = "") AndAlso (CBool(RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)($"Select X_USA_CONTROLE_LOTES FROM TBL_EMPRESAS WHERE CD_EMPRESA = {Codigo_Empresa}"))) Then
            CarregarDadosLote(txt_Codigo.Text, codigoMaterial, txt_Lote.Text, lblLote.Text, LotesIndisponiveis, "TBL_NOTAS_FATURAMENTO_ITENS", True, False, Nothing)
            If Not txt_Lote.Text = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "",
                                 Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the CD_CME_SAIDA value from the product's tax grid for the destination state, or 0
    ''' when the product code isn't numeric or the grid has no numeric value. Being a String
    ''' function, the 0 comes back as "0".
    ''' </summary>
    Private Function Busca_Natureza() As String
        Dim Retorno, UF_Cliente As String
        Dim DataSet As DataSet
        Dim XNatureza_Operacao As String
        Try
            If IsNumeric(txt_Produto.Text) Then
                ' The customer's state is taken as the last two characters of the customer label,
                ' so a label ending in "- SP" gives "SP". When the invoice's NR_DESTINO_OPERACAO
                ' is 1, the branch's state replaces it.
                UF_Cliente = Strings.Right(lbl_Cliente.Text, 2)
                XNatureza_Operacao = ""
                If retornarValorConsulta(Of Int32)($"Select NR_DESTINO_OPERACAO FROM SEL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = {Lancamento.Codigo}", 0, False) = 1 Then
                    UF_Cliente = Busca_UF_Filial(Me, Codigo_Filial)
                End If
                frm_Principal.st_Status.Text = "Aguarde... Buscando Natureza Grade Tributaria Produto."
                ' DoEvents lets the status bar repaint before the grid lookup, which can be slow.
                Application.DoEvents()
                DataSet = Get_Grade_Tributaria(Me, "", txt_Cliente.Text, txt_Produto.Text, UF_Cliente, False, 0, 0)
                ' Only the first row of the first table is read, and its value must be numeric to
                ' be used.
                If DataSet.Tables.Count > 0 AndAlso
                    DataSet.Tables(0).Rows.Count > 0 AndAlso
                    IsNumeric(DataSet.Tables(0).Rows(0)("CD_CME_SAIDA").ToString()) Then

                    XNatureza_Operacao = DataSet.Tables(0).Rows(0)("CD_CME_SAIDA").ToString()
                End If
                frm_Principal.st_Status.Text = "Pronto."
                If IsNumeric(XNatureza_Operacao) Then
                    Retorno = XNatureza_Operacao
                Else
                    Retorno = 0
                End If
            Else
                Retorno = 0
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza Do Evento " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        Return Retorno
    End Function
    ''' <summary>
    ''' Does nothing until a customer code is filled. Before opening the product search, it resets
    ''' X_Retornou_Pesquisa_Produto and stores this form's name in frm_Nome. Product validation runs
    ''' afterwards whether or not the search returned anything.
    ''' </summary>
    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click
        Try
            If txt_Codigo.Text = "" Then
                Exit Sub
            End If
            X_Retornou_Pesquisa_Produto = False
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
            ValidarProduto(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads branch settings for the branch in ed_Filial and the current company into shared
    ''' fields, then sets the grid's number formats. When no row is found, it falls back to 2
    ''' decimals, zero ST methods, no sale name and an empty Ds_Renasem. When a row is found,
    ''' non-numeric decimal or warehouse values leave the earlier values in place.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial_Itens()
        Try
            Application.DoEvents()
            Dim W_R As Recordset
            W_R = New Recordset
            Dim Mysql As String
            Mysql = ""
            With W_R
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' Val turns an empty or non-numeric branch box into 0, so the query then simply
                ' finds no row.
                Mysql = "SELECT NR_CASAS_DECIMAIS_QUANTIDADES, NR_CASAS_DECIMAIS_VALOR_UNITARIO, X_USA_CONTROLE_ENTREGA, X_NOME_VENDA_MATERIAIS, NR_METODO_CALCULO_ST, NR_METODO_CALCULO_ST_BASE, NR_RENASEM, CD_ALMOXARIFADO_PADRAO, DS_ALMOXARIFADO_PADRAO FROM DBO.SEL_EMPRESAS_FILIAIS_PESQUISA WHERE CD_FILIAL = " & Val(ed_Filial.Text) & " And CD_EMPRESA = " & Codigo_Empresa
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, W_R, Mysql)
                Mysql = String.Empty
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value) Then
                        Numero_Casas_Decimais_Quantidade = .Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value
                    End If
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                        Numero_Casas_Decimais_Vl_Unitario = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                    End If
                    If .Fields("X_NOME_VENDA_MATERIAIS").Value = True Then
                        X_Nome_Venda_Produto = True
                    Else
                        X_Nome_Venda_Produto = False
                    End If
                    If Not IsDBNull(.Fields("NR_RENASEM").Value) Then
                        Ds_Renasem = .Fields("NR_RENASEM").Value
                    Else
                        Ds_Renasem = ""
                    End If
                    Nr_Metodo_Calculo_ST = .Fields("NR_METODO_CALCULO_ST").Value
                    Nr_Metodo_Calculo_ST_Base = .Fields("NR_METODO_CALCULO_ST_BASE").Value
                    If IsNumeric(.Fields("CD_ALMOXARIFADO_PADRAO").Value) Then
                        Cod_Almoxarifado_Padrao = .Fields("CD_ALMOXARIFADO_PADRAO").Value
                        Ds_Almoxarifado_Padrao = .Fields("DS_ALMOXARIFADO_PADRAO").Value
                    End If
                Else
                    Nr_Metodo_Calculo_ST = 0
                    Nr_Metodo_Calculo_ST_Base = 0
                    X_Nome_Venda_Produto = False
                    Numero_Casas_Decimais_Quantidade = 2
                    Numero_Casas_Decimais_Vl_Unitario = 2
                    Ds_Renasem = ""
                End If
                ' A count of 3 gives the format "n3", which shows 1234.5678 as 1,234.568. A count
                ' of zero leaves the column's existing format.
                If Numero_Casas_Decimais_Quantidade > 0 Then
                    dgv_Detalhamento.Columns("NR_QUANTIDADE").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Quantidade
                End If
                If Numero_Casas_Decimais_Vl_Unitario > 0 Then
                    dgv_Detalhamento.Columns("VL_UNITARIO").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario
                End If
                .Close()
                W_R = Nothing
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The unit ST value is computed by ValorUnitarioSt from the customer box and product box, not
    ''' from cdProduto.
    ''' </summary>
    Private Function ObterValorUnitarioSt(Optional cdProduto As Integer = 0) As Decimal
        Dim servicoValorSt As New ValorUnitarioSt
        Return servicoValorSt.callObterValorUnitarioStNotaFaturamento(txt_Codigo.Text, txt_Produto.Text)
    End Function
    ''' <summary>
    ''' Validation is delegated to ValidarProduto, the same routine the search button uses, with the
    ''' CancelEventArgs passed through.
    ''' </summary>
    Private Sub txt_Produto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        ValidarProduto(sender, e)
    End Sub
    ''' <summary>
    ''' Compares the net unit price with the minimum allowed. The net price is the unit price minus
    ''' the discount per unit, so a price of 10.00 with a discount of 6.00 over 3 units checks 8.
    ''' Below the minimum, a credit authorization dialog opens. A refusal marks the price box with
    ''' an error, and an approval clears it. The result is True unless an exception occurs, and a
    ''' non-numeric product skips the check.
    ''' </summary>
    Private Function Get_Valor_Minimo_Venda(Optional X_Credito As Boolean = True) As Boolean
        Dim Retorno As Boolean
        Try
            Formata_Campos()
            If Not IsNumeric(txt_Produto.Text) Then
                Return True
            End If
            If Not Verifica_Valor_Minimo(txt_Produto.Text, CStr(CDbl(txt_VlUnitario.Text) - (CDbl(txt_VlDesconto.Text) / CDbl(txt_NrQuantidade.Text))), lbl_Tabela_Preco.Text, txt_Carteira.Text, txt_FrPagto.Text, False, 0, True) Then
                frm_Chamou = Me.Name & "_Valor_Minimo_Venda"
                Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                If X_Autorizou_Credito = False Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "Valor de Venda Informado Menor que o Minimo Permitido.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If
            ' The authorization flag is reset so the next check starts as not authorized.
            X_Autorizou_Credito = False
            Retorno = True
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        Return Retorno
    End Function
    ''' <summary>
    ''' Finds the price table from the customer's own record. When that record exists but has no
    ''' numeric table, it falls back to the customer's branch price table. It looks first for an
    ''' item row matching the payment form or portfolio, and only when there is none for a row with
    ''' both empty. A row is applied only when its unit price is above zero, so a matched row priced
    ''' at zero does not fall through to the generic row.
    ''' </summary>
    Private Sub Get_Tabela_Preco()
        Dim W_R As Recordset = Nothing
        Try
            Dim P_Cod_Tabela_Preco As Long
            Dim Mysql As String
            If Not IsNumeric(txt_Produto.Text) Then
                Exit Sub
            End If
            Application.DoEvents()
            W_R = New Recordset
            With W_R
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' An empty customer box queries entity 0 instead of producing broken SQL.
                Mysql = "SELECT CD_TABELA_PRECO FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & If(String.IsNullOrEmpty(txt_Cliente.Text), "0", CStr(Val(txt_Cliente.Text)))
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, W_R, Mysql)
                Mysql = String.Empty
                If .RecordCount > 0 AndAlso Not IsNumeric(.Fields("CD_TABELA_PRECO").Value) Then
                    .Close()
                    Mysql = "SELECT CD_TABELA_PRECO FROM DBO.SEL_ENTIDADES_TABELA_PRECOS WHERE CD_FILIAL = " & Codigo_Filial & " And CD_EMPRESA = " & Codigo_Empresa & " And CD_ENTIDADE = " & If(String.IsNullOrEmpty(txt_Cliente.Text), "0", CStr(Val(txt_Cliente.Text)))
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, W_R, Mysql)
                    Mysql = String.Empty
                End If
                If .RecordCount > 0 AndAlso IsNumeric(.Fields("CD_TABELA_PRECO").Value) Then
                    P_Cod_Tabela_Preco = .Fields("CD_TABELA_PRECO").Value
                    Application.DoEvents()
                    .Close()
                    Mysql = "SELECT VL_UNITARIO, PR_COMISSAO, VL_MINIMO, PR_DESCONTO FROM DBO.SEL_TABELA_PRECOS_ITENS WHERE CD_TABELA_PRECO = " & P_Cod_Tabela_Preco & " And CD_MATERIAL = " & txt_Produto.Text & " And (CD_FORMA_PAGAMENTO = " & Val(txt_FrPagto.Text) & " Or CD_CARTEIRA = " & If(String.IsNullOrEmpty(txt_Carteira.Text), "0", CStr(Val(txt_Carteira.Text))) & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, W_R, Mysql)
                    Mysql = String.Empty
                    If .RecordCount > 0 Then
                        If CDbl(.Fields("VL_UNITARIO").Value) > 0.0 Then
                            lbl_Tabela_Preco.Text = P_Cod_Tabela_Preco
                            Cod_Tabela_Preco_Validar = P_Cod_Tabela_Preco
                            txt_VlUnitario.Text = .Fields("VL_UNITARIO").Value
                            txt_PrDesconto.Text = .Fields("PR_DESCONTO").Value
                            If CDbl(.Fields("PR_COMISSAO").Value) > 0.0 Then
                                comissao = .Fields("PR_COMISSAO").Value
                            End If
                            If CDbl(txt_PrDesconto.Text) > 0.0 Then
                                ' The discount value is unit price × quantity × percent / 100, so
                                ' 20 × 5 × 10 / 100 gives 10.
                                txt_VlDesconto.Text = (CDbl(txt_VlUnitario.Text) * CDbl(txt_NrQuantidade.Text)) * (CDbl(txt_PrDesconto.Text) / 100.0)
                            End If
                        End If
                    Else
                        Application.DoEvents()
                        .Close()
                        Mysql = "SELECT VL_UNITARIO, PR_COMISSAO, VL_MINIMO, PR_DESCONTO FROM DBO.SEL_TABELA_PRECOS_ITENS WHERE CD_TABELA_PRECO = " & P_Cod_Tabela_Preco & " And CD_MATERIAL = " & txt_Produto.Text & " And CD_FORMA_PAGAMENTO Is NULL And CD_CARTEIRA Is NULL"
                        Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, W_R, Mysql)
                        Mysql = String.Empty
                        If .RecordCount > 0 Then
                            If CDbl(.Fields("VL_UNITARIO").Value) > 0.0 Then
                                lbl_Tabela_Preco.Text = P_Cod_Tabela_Preco
                                Cod_Tabela_Preco_Validar = P_Cod_Tabela_Preco
                                txt_VlUnitario.Text = .Fields("VL_UNITARIO").Value
                                txt_PrDesconto.Text = .Fields("PR_DESCONTO").Value
                                If CDbl(.Fields("PR_COMISSAO").Value) > 0.0 Then
                                    ' The commission field changes only for a positive percentage,
                                    ' so a zero keeps the earlier value.
                                    comissao = .Fields("PR_COMISSAO").Value
                                End If
                                If CDbl(txt_PrDesconto.Text) > 0.0 Then
                                    txt_VlDesconto.Text = (CDbl(txt_VlUnitario.Text) * CDbl(txt_NrQuantidade.Text)) * (CDbl(txt_PrDesconto.Text) / 100.0)
                                End If
                            End If
                        End If
                    End If
                End If
                .Close()
                W_R = Nothing
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            ' Closes the recordset if an exception left it open. On the normal path it was already
            ' set to Nothing, so nothing happens here.
            If W_R IsNot Nothing AndAlso W_R.State = ObjectStateEnum.adStateOpen Then
                W_R.Close()
            End If
        End Try
    End Sub
End Class
