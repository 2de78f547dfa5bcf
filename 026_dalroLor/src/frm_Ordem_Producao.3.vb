' Finalizes the production order shown on the form in two stages. First it runs a chain of checks,
' and any failed check shows a message and leaves the method: order status, produced items,
' pending child orders, stock, consumption, and lot or warehouse entries. Only then does it write
' the finalized status and date and compute consumption and aggregated costs. After that it reruns
' the stock procedures for produced and consumed items, applies markup, replacement cost and
' accounting, and reloads the record. Every step keys on the order code in lbl_Cod.Text,
' concatenated into SQL run on the shared CnBanco connection. Progress is reported through
' frm_Principal.st_Status.
Imports MRG.Controls.UI
Imports Mivorio.Empresarial.Servico
Imports dalroLor.Procedures
Imports dalroLor.Funcoes
Imports System.Text
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Entities.Materiais
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Processos
Imports Mivorio.Empresarial.Negocios.Processos.OrdemProducao
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.Entities.Processos.OrdemProducao
Imports Mivorio.Empresarial.Repositorio.Processos.OrdemProducao
Imports Mivorio.Empresarial.Negocios.Processos.OrdemProducao.Interface
Imports dalroLor.Exportacao.Exportacao
Imports Mivorio.Empresarial.Exportacao.Interface

Partial Public Class frm_Ordem_Producao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each validation below ends with Exit Sub, so nothing is written unless every enabled check
    ''' passes. The write phase starts at the status UPDATE. From there on, everything runs against
    ''' the order that has already been marked finalized.
    ''' </summary>
    Private Sub Finaliza_Ordem_Producao()
        Try
            ' The order code is later concatenated into every SQL statement and converted with
            ' CInt and CLng. Leaving quietly when the label is not numeric, for example when no
            ' order is loaded, stops those statements from being built at all.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            '
            If ed_Status.Text = 2 Then
                ' Status 2 is the value the UPDATE further down writes, so a second finalization
                ' of the same order is refused here.
                MsgBox("A ORDEM DE PRODUÇÃO JÁ ESTA FINALIZADA.", vbCritical, My.Application.Info.Title)
                Exit Sub
            End If
            '
            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Produto Produzido."
            ' DoEvents lets the status bar repaint before the blocking query that follows. The
            ' same pattern is repeated before each long step.
            Application.DoEvents()
            '
            If Busca_Count("TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO", "CD_ENTRADA = " & lbl_Cod.Text) <= 0 Then
                ' An order with no row in the produced-products table cannot be finalized, because
                ' the cost and stock steps below are all driven by those rows.
                MsgBox("Nenhum Produto a ser Produzido foi Lançado.", vbInformation, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se exitem Ordens vinculadas pendentes não finalizadas."
            Application.DoEvents()

            ' Child orders are looked up by txt_Codigo.Text. If any come back pending,
            ' finalization is refused and the message names them.
            Dim ordensFilhas = _ordemProducaoServico.BuscarOrdensFilhasPendentes(txt_Codigo.Text)
            If ordensFilhas.Count = 1 Then
                ' A single pending child gets a singular message built from its ToString value.
                MsgBox("A ordem " & ordensFilhas.Item(0).ToString & " não está finalizada." & vbCrLf &
                 "Finalize todas as ordens derivadas desta ordem antes de finalizá-la!",
                 vbInformation, My.Application.Info.Title)
                Exit Sub
            ElseIf ordensFilhas.Count > 1 Then
                ' The pending codes are joined with ", ". For example, children 15, 17 and 21
                ' produce "15, 17, 21". The first element is assigned without a separator, so the
                ' list never starts with a comma.
                Dim stringOrdens As String = ""
                For i As Integer = 0 To ordensFilhas.Count - 1
                    If stringOrdens = "" Then
                        stringOrdens = ordensFilhas(i)
                        Continue For
                    Else
                        stringOrdens &= ", " & ordensFilhas(i)
                        Continue For
                    End If
                Next
                MsgBox("As ordens " & stringOrdens & " não estão finalizadas." & vbCrLf &
                "Finalize todas as ordens derivadas desta ordem antes de finalizá-la!",
                 vbInformation, My.Application.Info.Title)
                Exit Sub
            End If

            'CHAMAR FUNÇÃO DO SERVIÇO DE VALIDAÇÃO DA ORD. PRODUÇÃO ANTES DE DAR A BAIXA
            If X_Valida_Estoque Then

                ' This runs only when X_Valida_Estoque is set. Any EstoqueExcessao raised inside
                ' the Try is caught at the bottom and its message shown, so finalization stops
                ' there.
                ValidarEstoqueAlmocarifadoLoteItemConsumoOP(txt_Codigo.Text)

                Dim servicoMaterial As New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
                Dim servicoBuscaMaterial As New BuscaMaterialConsumoEstoqueNegativoServico(RepositorioBaseEmpresarial.ObterInstancia)
                ' This returns a consumed material for the order, or Nothing. When it returns
                ' Nothing, the stock-balance check below is skipped.
                Dim entidadeMaterialConsumo = servicoBuscaMaterial.Buscar(txt_Codigo.Text)

                If entidadeMaterialConsumo IsNot Nothing Then
                    ' The stock balance is read for the material and warehouse pair that was
                    ' returned. A balance of zero or less blocks finalization. A balance of 0.5
                    ' passes.
                    Dim saldoEstoqueMaterial As Decimal = servicoMaterial.ObterNumeroEstoqueMaterial(entidadeMaterialConsumo.CodigoMaterial, entidadeMaterialConsumo.CodigoAlmoxarifado).NumeroEstoque

                    If saldoEstoqueMaterial <= 0 Then
                        ' Buscar is called a second time here, so the entity passed to the warning
                        ' comes from a fresh lookup and is not the one just tested.
                        RetornarAvisoEstoqueNegativo(saldoEstoqueMaterial, servicoBuscaMaterial.Buscar(txt_Codigo.Text))
                        Exit Sub
                    End If
                End If

                ' This takes the first consumed item with CodigoLote = 0, meaning an item with no
                ' lot, or Nothing when every item has a lot.
                Dim produtoConsumidoSemLote As MaterialConsumo = (From itemProdutoConsumo As MaterialConsumo In servicoMaterial.ObterListaMaterialConsumo(txt_Codigo.Text)
                    Where itemProdutoConsumo.CodigoLote = 0
                ).FirstOrDefault

                ' The lot-less item blocks finalization only when BuscarTipoMaterial returns False
                ' for its material. The Else branch runs both when no lot-less item exists and
                ' when BuscarTipoMaterial returns True, so the lot check always follows in those
                ' cases.
                If produtoConsumidoSemLote IsNot Nothing AndAlso Not _ordemProducaoServico.BuscarTipoMaterial(produtoConsumidoSemLote.CodigoMaterial) Then
                    Dim quantidadeDisponivel As Decimal = servicoMaterial.BuscarQuantidadeDisponivel(produtoConsumidoSemLote.CodigoMaterial, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)
                    RetornarAvisoEstoqueNegativo(quantidadeDisponivel, produtoConsumidoSemLote)
                    Exit Sub
                Else
                    ' An item with a lot is flagged when its lot stock is at or below zero, or
                    ' below the quantity recorded against it. For example, lot stock 3 with 5
                    ' recorded is flagged, and lot stock 8 with 5 recorded passes.
                    ' RetornaQuantidadeEstoque is called twice for each item.
                    Dim produtoConsumidoComLote As MaterialConsumo = (From itemProdutoConsumo As MaterialConsumo In New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia).ObterListaMaterialConsumo(txt_Codigo.Text)
                                     Where itemProdutoConsumo.CodigoLote <> 0 AndAlso (RetornaQuantidadeEstoque(itemProdutoConsumo.CodigoMaterial, itemProdutoConsumo.CodigoLote) <= 0 _
                               Or RetornaQuantidadeEstoque(itemProdutoConsumo.CodigoMaterial, itemProdutoConsumo.CodigoLote) < itemProdutoConsumo.NumeroQuantidadeApontada)
                                     ).FirstOrDefault

                    If produtoConsumidoComLote IsNot Nothing Then
                        ' The warning shows the lot balance read through ObterNumeroEstoqueLote
                        ' for the current company and branch. This is not the value
                        ' RetornaQuantidadeEstoque used in the filter.
                        Dim quantidadeDisponivel As Decimal = servicoMaterial.ObterNumeroEstoqueLote(produtoConsumidoComLote.CodigoMaterial, produtoConsumidoComLote.CodigoLote, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)
                        RetornarAvisoEstoqueNegativo(quantidadeDisponivel, produtoConsumidoComLote)
                        Exit Sub
                    End If
                End If

            End If

            Dim Ls_Sql As String
            Ls_Sql = ""
            '
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando se Empresa Baixa Consumo Estoque."
            ' The company flag X_GERA_MSG_CONSUMO_OP decides whether consumption is checked at
            ' all. CBool raises an error if the returned value cannot be converted, and the
            ' generic handler at the end catches it.
            Application.DoEvents()
            '
            If CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_GERA_MSG_CONSUMO_OP", "TBL_EMPRESAS", "CD_EMPRESA = " & Variaveis.Codigo_Empresa, "", "")) Then
                '
                frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Produto Consumo."
                Application.DoEvents()
                '
                If X_Validar_Produto_Consumo Then
                    '
                    Dim Rc_Produtos_Consumo As ADODB.Recordset
                    ' Tb and Rc variables name the same Recordset object throughout this method,
                    ' so closing or reading through either one affects both.
                    Dim TbProdutos_Consumo As ADODB.Recordset
                    Rc_Produtos_Consumo = New ADODB.Recordset
                    TbProdutos_Consumo = Rc_Produtos_Consumo
                    With TbProdutos_Consumo
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        ' This lists produced items of the order that no consumption row
                        ' references through CD_ITEM_PRODUZIDO. For example, items 1 and 2 are
                        ' produced and consumption exists only for item 1, so only item 2 is
                        ' returned.
                        Ls_Sql = "SELECT CD_MATERIAL, DS_MATERIAL FROM DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO WHERE CD_ENTRADA = " & lbl_Cod.Text & " AND CD_ITEM NOT IN(SELECT CD_ITEM_PRODUZIDO FROM DBO.TBL_ORDEM_PRODUCAO_CONSUMO WHERE CD_ENTRADA = " & lbl_Cod.Text & ") ORDER BY CD_MATERIAL"
                    End With
                    '
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rc_Produtos_Consumo, Ls_Sql)
                    '
                    Ls_Sql = vbNullString
                    '
                    If TbProdutos_Consumo.RecordCount > 0 Then
                        '
                        Dim Ls_Msg As String = "EXISTEM PRODUTOS SEM CONSUMO LANÇADO" & " PARA PRODUÇÃO!" & vbNewLine & vbNewLine
                        '
                        Do While Not TbProdutos_Consumo.EOF
                            ' Format pads the material code to nine digits. For example, 1234
                            ' becomes "000001234". Every item found is listed before the single
                            ' message is shown.
                            Ls_Msg = Ls_Msg & Format(CDbl(TbProdutos_Consumo.Fields("CD_MATERIAL").Value), "000000000") & " - " & TbProdutos_Consumo.Fields("DS_MATERIAL").Value & vbNewLine
                            TbProdutos_Consumo.MoveNext()
                        Loop
                        MsgBox(Ls_Msg, vbExclamation, My.Application.Info.Title)
                        TbProdutos_Consumo.Close()
                        Rc_Produtos_Consumo = Nothing
                        Exit Sub
                    End If
                    TbProdutos_Consumo.Close()
                    Rc_Produtos_Consumo = Nothing
                    TbProdutos_Consumo = Nothing
                Else
                    ' Without the per-item check, one consumption row of any kind for the order is
                    ' enough to pass.
                    If Busca_Count("TBL_ORDEM_PRODUCAO_CONSUMO", "CD_ENTRADA = " & lbl_Cod.Text) <= 0 Then
                        MsgBox("NENHUM" & " CONSUMO FOI LANÇADO PARA PRODUÇÃO!", vbExclamation, My.Application.Info.Title)
                        Exit Sub
                    End If
                End If
            End If
            '
            Dim Ls_Pedido As String = "0"
            '
            If IsNumeric(TbOrdem_Producao.Fields("CD_PEDIDO").Value) Then Ls_Pedido = TbOrdem_Producao.Fields("CD_PEDIDO").Value
            ' This counts stock shortages found in the loop below. The loop stops at the first
            ' shortage, so the value is only ever 0 or 1. A nonzero value makes GerarOrdemCascata
            ' run when the user answers the confirmation.
            Dim Item_Sem_Estoque As Integer = 0
            '
            If Ls_Pedido > 0 Or Not X_Valida_Estoque_Somente_Pedidos Then
                'VERIFICA SALDO EM ESTOQUE - 17/12/2008
                frm_Principal.st_Status.Text = "Aguarde... Verificando Estoque."
                Application.DoEvents()
                '
                Dim Rc_Entrada_Produto As ADODB.Recordset
                ' This recordset collects consumption grouped by material, lot and substitute, so
                ' several entries of the same material and lot are checked as one summed quantity.
                Dim TbEntrada_Produto As ADODB.Recordset
                Rc_Entrada_Produto = New ADODB.Recordset
                TbEntrada_Produto = Rc_Entrada_Produto
                With TbEntrada_Produto
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' ISNULL turns a missing lot into 0 before it is passed to
                    ' Verifica_Estoque_Material_Sem_Natureza. For example, two rows of 3 and 4
                    ' units of material 10 with no lot become one row: 7 units, lot 0.
                    Ls_Sql = "SELECT SUM(NR_QUANTIDADE_APONTADA) AS NR_QUANTIDADE, CD_MATERIAL, CD_ITEM_SUBSTITUTO, ISNULL(CD_LOTE, 0) AS CD_LOTE FROM DBO.TBL_ORDEM_PRODUCAO_CONSUMO WHERE CD_ENTRADA = " & lbl_Cod.Text & " GROUP BY CD_MATERIAL, CD_LOTE, CD_ITEM_SUBSTITUTO"
                End With
                '
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rc_Entrada_Produto, Ls_Sql)
                '
                Ls_Sql = vbNullString
                '
                If TbEntrada_Produto.RecordCount > 0 Then
                    '
                    Do While Not TbEntrada_Produto.EOF
                        '
                        If Not _ordemProducaoServico.BuscarTipoMaterial(TbEntrada_Produto.Fields("CD_MATERIAL").Value) Then
                            ' When a substitute item was recorded, stock is checked against the
                            ' substitute and not the original material.
                            If Not IsDBNull(TbEntrada_Produto.Fields("CD_ITEM_SUBSTITUTO").Value) Then
                                ' The empty Then branch means enough stock, so the loop moves on.
                                ' When stock is short and X_Valida_Estoque is set, the recordset
                                ' is closed, GerarOrdemCascata runs and the method leaves without
                                ' finalizing. Otherwise the shortage is counted and the loop ends.
                                If Verifica_Estoque_Material_Sem_Natureza(TbEntrada_Produto.Fields("CD_ITEM_SUBSTITUTO").Value, ed_Filial.Text, TbEntrada_Produto.Fields("NR_QUANTIDADE").Value, TbEntrada_Produto.Fields("CD_LOTE").Value) Then
                                ElseIf X_Valida_Estoque = True Then
                                    ' The recordset is closed before leaving because the normal
                                    ' close at the end of the block is skipped by Exit Sub.
                                    TbEntrada_Produto.Close()
                                    Rc_Entrada_Produto = Nothing

                                    GerarOrdemCascata()

                                    Exit Sub
                                Else
                                    Item_Sem_Estoque = Item_Sem_Estoque + 1
                                    Exit Do
                                End If
                            Else
                                ' This is the same three-way decision as above, checked against
                                ' the original material because no substitute was recorded.
                                If Verifica_Estoque_Material_Sem_Natureza(TbEntrada_Produto.Fields("CD_MATERIAL").Value, ed_Filial.Text, TbEntrada_Produto.Fields("NR_QUANTIDADE").Value, TbEntrada_Produto.Fields("CD_LOTE").Value) Then
                                ElseIf X_Valida_Estoque = True Then
                                    TbEntrada_Produto.Close()
                                    Rc_Entrada_Produto = Nothing

                                    GerarOrdemCascata()

                                    Exit Sub
                                Else
                                    Item_Sem_Estoque = Item_Sem_Estoque + 1
                                    Exit Do
                                End If
                            End If
                        End If
                        '
                        TbEntrada_Produto.MoveNext()
                        '
                    Loop
                End If
                TbEntrada_Produto.Close()
                Rc_Entrada_Produto = Nothing
                TbEntrada_Produto = Nothing
            End If
            '
            If X_Validar_Almoxarifado = True Or X_Validar_Lote = True Then
                ' This block runs when either warehouse or lot validation is enabled. It checks
                ' produced items first, then consumed items, reusing one recordset.
                Dim Rc_Pendentes As ADODB.Recordset
                Dim TbPendentes As ADODB.Recordset
                Dim Rs_Erro As Boolean
                Rc_Pendentes = New ADODB.Recordset
                TbPendentes = Rc_Pendentes
                'SELECT PARA VERIFICAR SE FOI LANCADO LOTE/ALMOXARIFADO NOS PRODUTOS PRODUZIDOS
                Rs_Erro = False

                ' A new Recordset is not open yet, so this Close does not run on the first pass.
                ' It protects the open call if the object already holds data.
                If TbPendentes.State = ADODB.ObjectStateEnum.adStateOpen Then
                    TbPendentes.Close()
                End If

                With TbPendentes
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' This reads lot and warehouse for every produced item. A null in either
                    ' column is what the loop below treats as missing.
                    Ls_Sql = "SELECT CD_MATERIAL, DS_MATERIAL, CD_LOTE, CD_ALMOXARIFADO FROM DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO WHERE CD_ENTRADA = " & lbl_Cod.Text & " ORDER BY CD_MATERIAL"
                End With
                '
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rc_Pendentes, Ls_Sql)
                '
                Ls_Sql = vbNullString
                '
                If TbPendentes.RecordCount > 0 Then
                    Dim Ls_Tmp As String
                    Ls_Tmp = String.Empty
                    '
                    TbPendentes.MoveFirst()
                    '
                    Do While Not TbPendentes.EOF
                        ' With both validations on, the first three branches together catch any
                        ' row where the lot, the warehouse or both are null. A row is listed only
                        ' when at least one of them is missing. For example, lot 5 with a null
                        ' warehouse is listed, and lot 5 with warehouse 2 passes.
                        If X_Validar_Almoxarifado AndAlso X_Validar_Lote AndAlso IsDBNull(TbPendentes.Fields("CD_LOTE").Value) AndAlso IsDBNull(TbPendentes.Fields("CD_ALMOXARIFADO").Value) Then
                            Ls_Tmp = Ls_Tmp & Format(CDbl(TbPendentes.Fields("CD_MATERIAL").Value), "000000000") & " - " & TbPendentes.Fields("DS_MATERIAL").Value & vbNewLine
                            Rs_Erro = True
                        ElseIf X_Validar_Almoxarifado AndAlso X_Validar_Lote AndAlso IsDBNull(TbPendentes.Fields("CD_LOTE").Value) AndAlso Not IsDBNull(TbPendentes.Fields("CD_ALMOXARIFADO").Value) Then
                            Ls_Tmp = Ls_Tmp & Format(CDbl(TbPendentes.Fields("CD_MATERIAL").Value), "000000000") & " - " & TbPendentes.Fields("DS_MATERIAL").Value & vbNewLine
                            Rs_Erro = True
                        ElseIf X_Validar_Almoxarifado AndAlso X_Validar_Lote AndAlso Not IsDBNull(TbPendentes.Fields("CD_LOTE").Value) AndAlso IsDBNull(TbPendentes.Fields("CD_ALMOXARIFADO").Value) Then
                            Ls_Tmp = Ls_Tmp & Format(CDbl(TbPendentes.Fields("CD_MATERIAL").Value), "000000000") & " - " & TbPendentes.Fields("DS_MATERIAL").Value & vbNewLine
                            Rs_Erro = True
                        ElseIf X_Validar_Almoxarifado AndAlso Not X_Validar_Lote AndAlso IsDBNull(TbPendentes.Fields("CD_ALMOXARIFADO").Value) Then
                            Ls_Tmp = Ls_Tmp & Format(CDbl(TbPendentes.Fields("CD_MATERIAL").Value), "000000000") & " - " & TbPendentes.Fields("DS_MATERIAL").Value & vbNewLine
                            Rs_Erro = True
                        ElseIf Not X_Validar_Almoxarifado AndAlso X_Validar_Lote AndAlso IsDBNull(TbPendentes.Fields("CD_LOTE").Value) Then
                            Ls_Tmp = Ls_Tmp & Format(CDbl(TbPendentes.Fields("CD_MATERIAL").Value), "000000000") & " - " & TbPendentes.Fields("DS_MATERIAL").Value & vbNewLine
                            Rs_Erro = True
                        ElseIf Not Rs_Erro Then
                            Ls_Tmp = String.Empty
                        End If
                        '
                        TbPendentes.MoveNext()
                        '
                    Loop
                    '
                    If Trim(Ls_Tmp) <> String.Empty Then
                        Ls_Tmp = "EXISTEM PRODUTOS" & " PRODUZIDOS" & " SEM LOTE/ALMOXARIFADO" & " LANÇADO(S)" & " PARA PRODUÇÃO!" & vbNewLine & vbNewLine & Ls_Tmp
                        MsgBox(Ls_Tmp, vbExclamation, My.Application.Info.Title)
                        TbPendentes.Close()
                        Rc_Pendentes = Nothing
                        Exit Sub
                    End If
                End If
                '
                If TbPendentes.State = ADODB.ObjectStateEnum.adStateOpen Then
                    ' The recordset must be closed before it is reopened with the consumption
                    ' query, because the same object is reused.
                    TbPendentes.Close()
                End If

                'SELECT PARA VERIFICAR SE FOI LANCADO LOTE/ALMOXARIFADO NOS PRODUTOS CONSUMIDOS
                Ls_Sql = "SELECT CD_MATERIAL, DS_MATERIAL, CD_LOTE, CD_ALMOXARIFADO FROM DBO.TBL_ORDEM_PRODUCAO_CONSUMO WHERE CD_ENTRADA = " & lbl_Cod.Text & " ORDER BY CD_MATERIAL"
                '
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rc_Pendentes, Ls_Sql)
                '
                Ls_Sql = vbNullString
                '
                If TbPendentes.RecordCount > 0 Then
                    Dim Ls_Tmp As String = String.Empty

                    TbPendentes.MoveFirst()
                    ' Rs_Erro is reset so that a clean produced-items pass does not carry over
                    ' into the consumption pass.
                    Rs_Erro = False
                    Do While Not TbPendentes.EOF
                        If X_Validar_Almoxarifado AndAlso X_Validar_Lote AndAlso IsDBNull(TbPendentes.Fields("CD_LOTE").Value) AndAlso IsDBNull(TbPendentes.Fields("CD_ALMOXARIFADO").Value) Then
                            Ls_Tmp = Ls_Tmp & Format(CDbl(TbPendentes.Fields("CD_MATERIAL").Value), "000000000") & " - " & TbPendentes.Fields("DS_MATERIAL").Value & vbNewLine
                            Rs_Erro = True
                        ElseIf X_Validar_Almoxarifado AndAlso X_Validar_Lote AndAlso IsDBNull(TbPendentes.Fields("CD_LOTE").Value) AndAlso Not IsDBNull(TbPendentes.Fields("CD_ALMOXARIFADO").Value) Then
                            Ls_Tmp = Ls_Tmp & Format(CDbl(TbPendentes.Fields("CD_MATERIAL").Value), "000000000") & " - " & TbPendentes.Fields("DS_MATERIAL").Value & vbNewLine
                            Rs_Erro = True
                        ElseIf X_Validar_Almoxarifado AndAlso X_Validar_Lote AndAlso Not IsDBNull(TbPendentes.Fields("CD_LOTE").Value) AndAlso IsDBNull(TbPendentes.Fields("CD_ALMOXARIFADO").Value) Then
                            Ls_Tmp = Ls_Tmp & Format(CDbl(TbPendentes.Fields("CD_MATERIAL").Value), "000000000") & " - " & TbPendentes.Fields("DS_MATERIAL").Value & vbNewLine
                            Rs_Erro = True
                        ElseIf X_Validar_Almoxarifado AndAlso Not X_Validar_Lote AndAlso IsDBNull(Rc_Pendentes.Fields("CD_ALMOXARIFADO").Value) Then
                            Ls_Tmp = Ls_Tmp & Format(CDbl(TbPendentes.Fields("CD_MATERIAL").Value), "000000000") & " - " & TbPendentes.Fields("DS_MATERIAL").Value & vbNewLine
                            Rs_Erro = True
                        ElseIf Not X_Validar_Almoxarifado AndAlso X_Validar_Lote AndAlso IsDBNull(Rc_Pendentes.Fields("CD_LOTE").Value) Then
                            Ls_Tmp = Ls_Tmp & Format(CDbl(Rc_Pendentes.Fields("CD_MATERIAL").Value), "000000000") & " - " & TbPendentes.Fields("DS_MATERIAL").Value & vbNewLine
                            Rs_Erro = True
                        ElseIf Not Rs_Erro Then
                            Ls_Tmp = String.Empty
                        End If
                        '
                        TbPendentes.MoveNext()
                        '
                    Loop
                    '
                    If Trim(Ls_Tmp) <> String.Empty Then
                        Ls_Tmp = "EXISTEM PRODUTOS" & " CONSUMIDOS" & " SEM LOTE/ALMOXARIFADO" & " LANÇADO(S)" & " PARA PRODUÇÃO!" & vbNewLine & vbNewLine & Ls_Tmp
                        MsgBox(Ls_Tmp, vbExclamation, My.Application.Info.Title)
                        TbPendentes.Close()
                        Rc_Pendentes = Nothing
                        Exit Sub
                    End If
                End If
                '
                TbPendentes.Close()
                Rc_Pendentes = Nothing
                TbPendentes = Nothing
            End If

            'VERIFICA OPCAO DE COMPONENTE XBASE
            VerificarFabricacao()

            ' Answering No still runs GerarOrdemCascata when a shortage was counted, but the order
            ' is not finalized.
            If MsgBox("Confirma Finalizar Ordem de Produção?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then
                If Item_Sem_Estoque > 0 Then GerarOrdemCascata()
                Exit Sub
            End If

            ' On Yes, the cascade for a counted shortage runs before the finalization is written.
            If Item_Sem_Estoque > 0 Then GerarOrdemCascata()

            ' When the finalization date field is not a valid date, it is filled from
            ' Busca_DataHora_Servidor before the update uses it.
            If Not IsDate(txt_DtFinalizacao.Text) Then
                txt_DtFinalizacao.Text = Busca_DataHora_Servidor(1)
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status da Ordem de Produção."
            Application.DoEvents()

            ' Only the date part is written, formatted as yyyy-MM-dd, so any time in the field is
            ' dropped. This write comes before the cost and stock steps. If a later step throws,
            ' the catch does not undo it, and the order stays at status 2.
            CnBanco.Execute("UPDATE DBO.TBL_ORDEM_PRODUCAO SET CD_STATUS = 2, DT_FINALIZACAO = CONVERT(DATETIME, '" & Format(CDate(txt_DtFinalizacao.Text), "yyyy-MM-dd") & "', 102) WHERE CD_ENTRADA = " & lbl_Cod.Text)

            Dim Rc_Consumo_Entrada As ADODB.Recordset
            Dim TbSint_Produtos As ADODB.Recordset
            Rc_Consumo_Entrada = New ADODB.Recordset
            TbSint_Produtos = Rc_Consumo_Entrada
            With TbSint_Produtos
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' Consumption cost and quantity are summed per produced item. ISNULL makes an item
                ' whose sums are null come back as 0 and not NULL.
                Ls_Sql = "SELECT CD_ITEM_PRODUZIDO, ISNULL(SUM(VL_CUSTO_TOTAL_QUANTIDADE_APONTADA),0) AS VL_CUSTO_TOTAL_QUANTIDADE_APONTADA, ISNULL(SUM(NR_QUANTIDADE_APONTADA),0) AS NR_QUANTIDADE_APONTADA FROM DBO.TBL_ORDEM_PRODUCAO_CONSUMO WHERE (CD_ENTRADA = " & lbl_Cod.Text & ") GROUP BY CD_ITEM_PRODUZIDO"
            End With
            '
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rc_Consumo_Entrada, Ls_Sql)
            '
            Ls_Sql = vbNullString
            '
            If TbSint_Produtos.RecordCount > 0 Then
                '
                With TbSint_Produtos
                    Do While Not TbSint_Produtos.EOF
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Valor Custo Produção."
                        Application.DoEvents()
                        '
                        CnBanco.Execute("UPDATE DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO SET VL_TOTAL_CUSTO_CONSUMO = " & Replace(CDbl(TbSint_Produtos.Fields("VL_CUSTO_TOTAL_QUANTIDADE_APONTADA").Value), ",", ".") & ", VL_UNITARIO_CUSTO_CONSUMO = " & Replace(If(CDbl(TbSint_Produtos.Fields("NR_QUANTIDADE_APONTADA").Value) = 0, 0.0, CDbl(TbSint_Produtos.Fields("VL_CUSTO_TOTAL_QUANTIDADE_APONTADA").Value) / CDbl(TbSint_Produtos.Fields("NR_QUANTIDADE_APONTADA").Value)), ",", ".") & " WHERE CD_ENTRADA = " & lbl_Cod.Text & " AND CD_ITEM = " & TbSint_Produtos.Fields("CD_ITEM_PRODUZIDO").Value)
                        '
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Valor Custo Unitário Produção."
                        Application.DoEvents()
                        '
                        CnBanco.Execute("UPDATE DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO SET VL_UNITARIO_CUSTO_CONSUMO = " & Replace(CDbl(TbSint_Produtos.Fields("VL_CUSTO_TOTAL_QUANTIDADE_APONTADA").Value), ",", ".") & " / NR_QUANTIDADE_PRODUZIDA WHERE CD_ENTRADA = " & lbl_Cod.Text & " AND CD_ITEM = " & TbSint_Produtos.Fields("CD_ITEM_PRODUZIDO").Value)
                        '
                        TbSint_Produtos.MoveNext()
                        '
                    Loop
                End With
            End If
            TbSint_Produtos.Close()
            Rc_Consumo_Entrada = Nothing
            TbSint_Produtos = Nothing

            Dim rs As ADODB.Recordset = New ADODB.Recordset()
            Dim tb As ADODB.Recordset
            tb = rs
            tb.ActiveConnection = ConexaoBd.CnBanco
            tb.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ' Aggregated costs are summed per produced product of this order. Each product row
            ' then gets its own update through IndustriaCustosAgregados.
            Ls_Sql = "SELECT COUNT(*) AS QUANTIDADE_REGISTROS, CD_PRODUTO_PRODUZIDO, SUM(VL_CUSTO) AS VL_CUSTO FROM TBL_PRODUTO_PRODUZIDO_CUSTOS_AGREGADOS " _
                                 & "WHERE CD_ORDEM_PRODUCAO = " & lbl_Cod.Text & " " _
                                 & "GROUP BY CD_PRODUTO_PRODUZIDO"

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, Ls_Sql)
            Ls_Sql = vbNullString

            If tb.RecordCount > 0 Then
                Do While Not tb.EOF
                    Dim _industriaCustosAgregados = New IndustriaCustosAgregados(Procedures.GetConnectionString())

                    Dim _valorCusto As Decimal
                    Dim _totalProdutoProduzido As Decimal

                    _valorCusto = Decimal.Parse(CStr(tb.Fields("VL_CUSTO").Value))
                    ' The produced quantity comes back as Decimal. Convert.ToInt32 rounds it half
                    ' to even before it is passed on, so 2.5 becomes 2 and 3.5 becomes 4.
                    _totalProdutoProduzido = _industriaCustosAgregados.BuscarQuantidadeProdutoProduzido(CInt(lbl_Cod.Text), CInt(tb.Fields("CD_PRODUTO_PRODUZIDO").Value))

                    _industriaCustosAgregados.AtualizarValorCustoAgregado(CInt(lbl_Cod.Text), CInt(tb.Fields("CD_PRODUTO_PRODUZIDO").Value), _valorCusto, Convert.ToInt32(_totalProdutoProduzido))

                    tb.MoveNext()
                Loop
            End If

            tb.Close()
            rs = Nothing
            tb = Nothing

            'atualizaPrecos
            Dim itemAtualizacaoPrecos As New List(Of Item_Produzido)

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Estoque - Produto Produzido."
            Application.DoEvents()
            '
            Dim Rc_Estoque_Entrada As ADODB.Recordset
            Dim TbEstoque_Entrada As ADODB.Recordset
            Rc_Estoque_Entrada = New ADODB.Recordset
            TbEstoque_Entrada = Rc_Estoque_Entrada
            With TbEstoque_Entrada
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' The CASE picks DT_FINALIZACAO when the branch configuration flag is 1.
                ' DT_FINALIZACAO was just written by the status UPDATE, so the update must come
                ' first. The LEFT JOIN with COALESCE falls back to DT_ENTRADA when the company or
                ' branch has no configuration row.
                Dim sqlComandoLocalizar As New StringBuilder
                sqlComandoLocalizar.Append("SELECT ORDEM_PRODUCAO.CD_ENTRADA, ORDEM_PRODUCAO.CD_FILIAL, ORDEM_PRODUCAO.CD_EMPRESA, ")
                sqlComandoLocalizar.Append("       (CASE ")
                sqlComandoLocalizar.Append("           WHEN (COALESCE(CONFIG_ORDEM_PRODUCAO.X_CALCULAR_ESTOQUE_DATA_FINALIZACAO, 0) = 1) THEN ORDEM_PRODUCAO.DT_FINALIZACAO ")
                sqlComandoLocalizar.Append("           ELSE ORDEM_PRODUCAO.DT_ENTRADA ")
                sqlComandoLocalizar.Append("       END) AS DT_ENTRADA, ")
                sqlComandoLocalizar.Append("       OP_PRODUTO_PRODUZIDO.CD_ITEM, OP_PRODUTO_PRODUZIDO.CD_ID, OP_PRODUTO_PRODUZIDO.CD_ALMOXARIFADO, OP_PRODUTO_PRODUZIDO.CD_LOTE, ")
                sqlComandoLocalizar.Append("       OP_PRODUTO_PRODUZIDO.CD_MATERIAL, OP_PRODUTO_PRODUZIDO.NR_QUANTIDADE_SOLICITADA, OP_PRODUTO_PRODUZIDO.NR_QUANTIDADE_PRODUZIDA ")
                sqlComandoLocalizar.Append("  FROM DBO.TBL_ORDEM_PRODUCAO ORDEM_PRODUCAO ")
                sqlComandoLocalizar.Append("  JOIN DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO OP_PRODUTO_PRODUZIDO ")
                sqlComandoLocalizar.Append("    ON ORDEM_PRODUCAO.CD_ENTRADA = OP_PRODUTO_PRODUZIDO.CD_ENTRADA ")
                sqlComandoLocalizar.Append("  LEFT JOIN TBL_CONFIGURACOES_ORDEM_PRODUCAO CONFIG_ORDEM_PRODUCAO ")
                sqlComandoLocalizar.Append("    ON ORDEM_PRODUCAO.CD_EMPRESA = CONFIG_ORDEM_PRODUCAO.CD_EMPRESA ")
                sqlComandoLocalizar.Append("   AND ORDEM_PRODUCAO.CD_FILIAL = CONFIG_ORDEM_PRODUCAO.CD_FILIAL ")
                sqlComandoLocalizar.Append($"WHERE ORDEM_PRODUCAO.CD_ENTRADA = {lbl_Cod.Text} ")
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rc_Estoque_Entrada, sqlComandoLocalizar.ToString)
                '
                If TbEstoque_Entrada.RecordCount > 0 Then
                    Do While Not TbEstoque_Entrada.EOF

                        Dim dataFinalizacao As String
                        ' The chosen date is formatted yyyyMMdd for the procedure call below.
                        dataFinalizacao = Format(TbEstoque_Entrada.Fields("DT_ENTRADA").Value, "yyyyMMdd")
                        sqlComandoLocalizar.Append("PROCEDURE_CALCULA_ESTOQUE " & TbEstoque_Entrada.Fields("CD_EMPRESA").Value & ", 4," &
                                                                                                TbEstoque_Entrada.Fields("CD_ENTRADA").Value & ", " &
                                                                                                TbEstoque_Entrada.Fields("CD_ID").Value & ", '" &
                                                                                                dataFinalizacao & "', " &
                                                                                                TbEstoque_Entrada.Fields("CD_FILIAL").Value & ", " &
                                                                                                TbEstoque_Entrada.Fields("CD_MATERIAL").Value)

                        ' The stock procedure runs once for each produced-item row, with 4 as its
                        ' second argument. The date argument comes from the CASE above.
                        CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & TbEstoque_Entrada.Fields("CD_EMPRESA").Value & ", 4," &
                                                                       TbEstoque_Entrada.Fields("CD_ENTRADA").Value & ", " &
                                                                       TbEstoque_Entrada.Fields("CD_ID").Value & ", '" &
                                                                       dataFinalizacao & "', " &
                                                                       TbEstoque_Entrada.Fields("CD_FILIAL").Value & ", " &
                                                                       TbEstoque_Entrada.Fields("CD_MATERIAL").Value)

                        ' Lot and warehouse stock are recalculated only when the produced item has
                        ' a numeric lot or warehouse. A null value skips that call.
                        If IsNumeric(TbEstoque_Entrada.Fields("CD_LOTE").Value) Then
                            CnBanco.Execute("SP_CALCULA_ESTOQUE_LOTES " & TbEstoque_Entrada.Fields("CD_LOTE").Value & ", " & TbEstoque_Entrada.Fields("CD_MATERIAL").Value)
                        End If
                        '
                        If IsNumeric(TbEstoque_Entrada.Fields("CD_ALMOXARIFADO").Value) Then
                            CnBanco.Execute("SP_CALCULA_ESTOQUE_ALMOXARIFADO " & TbEstoque_Entrada.Fields("CD_ALMOXARIFADO").Value & ", " & TbEstoque_Entrada.Fields("CD_MATERIAL").Value)
                        End If

                        ' Each produced row adds its order, material and item to the markup list.
                        itemAtualizacaoPrecos.Add(New Item_Produzido(TbEstoque_Entrada.Fields("CD_ENTRADA").Value,
                                                                     TbEstoque_Entrada.Fields("CD_MATERIAL").Value,
                                                                     TbEstoque_Entrada.Fields("CD_ITEM").Value))

                        TbEstoque_Entrada.MoveNext()
                        '
                    Loop
                End If
            End With
            TbEstoque_Entrada.Close()
            Rc_Estoque_Entrada = Nothing
            TbEstoque_Entrada = Nothing
            '
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Estoque - Consumo."
            Application.DoEvents()
            '
            Dim Rc_Estoque_Saida As ADODB.Recordset
            Dim TbEstoque_Saida As ADODB.Recordset
            Rc_Estoque_Saida = New ADODB.Recordset
            TbEstoque_Saida = Rc_Estoque_Saida
            With TbEstoque_Saida
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Consumed items go through the same query shape as produced items, one row per
                ' consumption entry, with 46 as the procedure's second argument.
                Dim sqlComandoLocalizar As New StringBuilder
                sqlComandoLocalizar.Append("SELECT ORDEM_PRODUCAO.CD_ENTRADA, ORDEM_PRODUCAO.CD_FILIAL, ORDEM_PRODUCAO.CD_EMPRESA, ")
                sqlComandoLocalizar.Append("       (CASE ")
                sqlComandoLocalizar.Append("           WHEN (COALESCE(CONFIG_ORDEM_PRODUCAO.X_CALCULAR_ESTOQUE_DATA_FINALIZACAO, 0) = 1) THEN ORDEM_PRODUCAO.DT_FINALIZACAO ")
                sqlComandoLocalizar.Append("           ELSE ORDEM_PRODUCAO.DT_ENTRADA ")
                sqlComandoLocalizar.Append("       END) AS DT_ENTRADA, ")
                sqlComandoLocalizar.Append("       ORDEM_PRODUCAO_CONSUMO.CD_MATERIAL, ORDEM_PRODUCAO_CONSUMO.CD_ID, ORDEM_PRODUCAO_CONSUMO.CD_ITEM_SUBSTITUTO ")
                sqlComandoLocalizar.Append("  FROM DBO.TBL_ORDEM_PRODUCAO ORDEM_PRODUCAO ")
                sqlComandoLocalizar.Append("  JOIN DBO.TBL_ORDEM_PRODUCAO_CONSUMO ORDEM_PRODUCAO_CONSUMO ")
                sqlComandoLocalizar.Append("    ON ORDEM_PRODUCAO.CD_ENTRADA = ORDEM_PRODUCAO_CONSUMO.CD_ENTRADA ")
                sqlComandoLocalizar.Append("  LEFT JOIN TBL_CONFIGURACOES_ORDEM_PRODUCAO CONFIG_ORDEM_PRODUCAO ")
                sqlComandoLocalizar.Append("    ON ORDEM_PRODUCAO.CD_EMPRESA = CONFIG_ORDEM_PRODUCAO.CD_EMPRESA ")
                sqlComandoLocalizar.Append("   AND ORDEM_PRODUCAO.CD_FILIAL = CONFIG_ORDEM_PRODUCAO.CD_FILIAL ")
                sqlComandoLocalizar.Append($"WHERE ORDEM_PRODUCAO.CD_ENTRADA = {lbl_Cod.Text} ")

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rc_Estoque_Saida, sqlComandoLocalizar.ToString)
                '
                If TbEstoque_Saida.RecordCount > 0 Then
                    Do While Not TbEstoque_Saida.EOF
                        '
                        sqlComandoLocalizar.Append("PROCEDURE_CALCULA_ESTOQUE " & TbEstoque_Saida.Fields("CD_EMPRESA").Value & ", 46," &
                                                                                                    TbEstoque_Saida.Fields("CD_ENTRADA").Value & ", " &
                                                                                                    TbEstoque_Saida.Fields("CD_ID").Value & ", '" &
                                                                                                    Format(TbEstoque_Saida.Fields("DT_ENTRADA").Value, "yyMMdd") & "', " &
                                                                                                    TbEstoque_Saida.Fields("CD_FILIAL").Value & ", " &
                                                                                                    TbEstoque_Saida.Fields("CD_MATERIAL").Value)

                        ' A recorded substitute takes the place of the original material in the
                        ' stock call, matching the substitute used during validation.
                        If Not IsDBNull(TbEstoque_Saida.Fields("CD_ITEM_SUBSTITUTO").Value) Then
                            CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & TbEstoque_Saida.Fields("CD_EMPRESA").Value & ", 46," &
                                                                           TbEstoque_Saida.Fields("CD_ENTRADA").Value & ", " &
                                                                           TbEstoque_Saida.Fields("CD_ID").Value & ", '" &
                                                                           Format(TbEstoque_Saida.Fields("DT_ENTRADA").Value, "yyMMdd") & "', " &
                                                                           TbEstoque_Saida.Fields("CD_FILIAL").Value & ", " &
                                                                           TbEstoque_Saida.Fields("CD_ITEM_SUBSTITUTO").Value)
                            '
                        Else
                            CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & TbEstoque_Saida.Fields("CD_EMPRESA").Value & ", 46," &
                                                                           TbEstoque_Saida.Fields("CD_ENTRADA").Value & ", " &
                                                                           TbEstoque_Saida.Fields("CD_ID").Value & ", '" &
                                                                           Format(TbEstoque_Saida.Fields("DT_ENTRADA").Value, "yyMMdd") & "', " &
                                                                           TbEstoque_Saida.Fields("CD_FILIAL").Value & ", " &
                                                                           TbEstoque_Saida.Fields("CD_MATERIAL").Value)
                        End If

                        TbEstoque_Saida.MoveNext()
                        '
                    Loop
                End If
            End With
            TbEstoque_Saida.Close()
            Rc_Estoque_Saida = Nothing
            TbEstoque_Saida = Nothing

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Atualiza Ficha Técnica."
            Application.DoEvents()
            '
            If CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_ATUALIZA_FICHA_TECNICA_NFENTRADA", "TBL_EMPRESAS_FILIAIS", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & CLng(ed_Filial.Text), "", "")) Then
                Call Atualiza_Ficha_Tecnica()
            End If

            '******** INICIO DA VERIFICAÇÃO DO MARKUP ******

            Dim regraMarkup As String = ""
            ' The branch's minimum-markup rule is read, with "" as the fallback. Together with the
            ' form's Ds_Regra, it decides below whether markup runs.
            regraMarkup = Funcoes.retornarValorConsulta(Of String)(
                $"SELECT DS_REGRA_MARKUP_MINIMO FROM TBL_CONFIGURACOES_ORDEM_PRODUCAO WHERE CD_EMPRESA = {Variaveis.Codigo_Empresa} AND CD_FILIAL = {Variaveis.Codigo_Filial}",
                "",
                False
            )

            ' The user's markup permission value falls back to 0. The markup loop runs only when
            ' this value is 0.
            Dim NR_PERMISSAO_GERAR_MARKUP As Integer = Funcoes.retornarValorConsulta(Of Integer)(
                $"SELECT NR_PERMISSAO_GERAR_MARKUP FROM TBL_USUARIOS WHERE CD_CODUSUARIO = {Variaveis.Codigo_Usuario}",
                0,
                False
            )

            ' Markup runs when either rule text is non-blank and the permission value is 0. For
            ' example, Ds_Regra "" with regraMarkup "A" and permission 0 runs it, and permission 1
            ' skips it.
            If (Trim(Ds_Regra) <> "" _
                Or Trim(regraMarkup) <> "") _
                AndAlso NR_PERMISSAO_GERAR_MARKUP = 0 Then

                For Each item In itemAtualizacaoPrecos
                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Markup"
                    Application.DoEvents()
                    ' Gera_Markup is called once for each produced item collected in the stock
                    ' loop, and each call receives the branch rule.
                    Gera_Markup(item.CD_ENTRADA, item.CD_ITEM, item.CD_MATERIAL, lbl_Cliente.Text, regraMarkup)
                Next
            End If
            '******** FIM DA VERIFICAÇÃO DO MARKUP ******
            If X_Gerar_OP_Diferenca_Qtde_Solicitada Then
                '
                frm_Principal.st_Status.Text = "Aguarde... Verificando Divergência Qtde. À Produzir/Solicitada."
                Application.DoEvents()
                '
                If Busca_Count("TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO", "NR_QUANTIDADE_PRODUZIDA < NR_QUANTIDADE_SOLICITADA AND CD_ENTRADA = " & lbl_Cod.Text) > 0 Then
                    Call Gerar_OP_Diferenca_Solicitada()
                End If
            End If

            Dim Rc_Valor_CUP As ADODB.Recordset
            Dim Tb_Valor_CUP As ADODB.Recordset
            Rc_Valor_CUP = New ADODB.Recordset
            Tb_Valor_CUP = Rc_Valor_CUP
            With Tb_Valor_CUP
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' This reads the unit costs that the cost step just stored, keyed by
                ' txt_Codigo.Text. Grouping by cost and material gives one row per distinct pair.
                ' A material produced in two items at different unit costs yields two rows, and
                ' the later row's update wins.
                Ls_Sql = "SELECT CD_MATERIAL, VL_UNITARIO_CUSTO_CONSUMO FROM DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO WHERE CD_entrada = " & CLng(txt_Codigo.Text) & " GROUP BY VL_UNITARIO_CUSTO_CONSUMO, CD_MATERIAL "

            End With
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rc_Valor_CUP, Ls_Sql)
            '
            Ls_Sql = vbNullString
            '
            If Tb_Valor_CUP.RecordCount > 0 Then
                '
                Do While Not Tb_Valor_CUP.EOF
                    ' Rows with a null material are skipped so the UPDATE never receives an empty
                    ' WHERE value.
                    If Not IsDBNull(Tb_Valor_CUP.Fields("CD_MATERIAL").Value) Then
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando custo reposição do produto."
                        Application.DoEvents()
                        '
                        CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS SET VL_CUSTO_REPOSICAO = " & Replace(CDbl(Tb_Valor_CUP.Fields("VL_UNITARIO_CUSTO_CONSUMO").Value), ",", ".") & " WHERE CD_MATERIAL = " & Tb_Valor_CUP.Fields("CD_MATERIAL").Value & "")
                        ' GravarMD5 is called right after each material update, filtered on the
                        ' same material. Rc_Valor_CUP is the same object as Tb_Valor_CUP.
                        GravarMD5($"CD_MATERIAL = {Rc_Valor_CUP.Fields("CD_MATERIAL").Value}", "TBL_MATERIAIS", "")
                    End If
                    Tb_Valor_CUP.MoveNext()
                Loop
            End If
            Tb_Valor_CUP.Close()
            Rc_Valor_CUP = Nothing
            Tb_Valor_CUP = Nothing

            ' Accounting for the order is handled last, after every stock and cost value has been
            ' written, with True as the final argument.
            GerarExcluirContabilizacao(CInt(lbl_Cod.Text), jalneMex.Contabilizacao.OrigemContabilizacao.OrdemProducao, True)

            ' Setting Codigo_Pesquisado before Localizar makes the form reload this order, so the
            ' screen shows the new status and costs.
            Variaveis.Codigo_Pesquisado = lbl_Cod.Text
            Localizar()
        Catch ex As Mivorio.Empresarial.Entities.Excecoes.EstoqueExcessao
            ' A stock exception from any step shows only its message. Steps already written, such
            ' as the status, are not reverted.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)

        Catch ex As Exception
            ' Any other error is passed to Trata_Erros with the method name added for context.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
