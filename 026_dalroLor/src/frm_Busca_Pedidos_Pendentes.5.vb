' Turns the pending order selected in the grid into a sales invoice and, depending on the
' temporary lines, into an additional issued note, a production order with stock recalculation, or
' a fractioning entry. One long click handler does all of it. It checks the company's billing
' flowchart and the order status, copies the order items into TMP_IMPORTAR_LANCAMENTOS for the
' current user, opens a transaction and builds every document from those temporary rows. Several
' local recordset variables point at the same object, so reopening one reopens the others. Work
' after Transacao_Finalizar runs outside the transaction, and any exception leads to a cancel
' attempt and to Trata_Erros.
Imports ADODB

Partial Public Class frm_Busca_Pedidos_Pendentes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole billing flow synchronously on the UI thread. Every early exit is an Exit Sub,
    ''' and frm_Principal.st_Status is the only progress feedback. Validations and the
    ''' temporary-table load come first, and documents are written between Transacao_Iniciar and
    ''' Transacao_Finalizar. The tax update, payment copy, volumes and form opening run only when
    ''' the commit call returned True.
    ''' </summary>
    Private Sub btn_Gerar_Nota_Fiscal_Click(sender As Object, e As EventArgs) Handles btn_Gerar_Nota_Fiscal.Click
        Try

            ' With no rows there is no CurrentRow to read. Every lookup below reads CD_STATUS,
            ' CD_PEDIDO or DS_CLIENTE from dgv_Pesquisa.CurrentRow, so the handler stops before
            ' touching the database.
            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            ' Each status text is followed by Application.DoEvents so the text repaints during the
            ' long synchronous run. DoEvents also processes pending user input, so the grid
            ' selection read again later through CurrentRow is assumed not to change meanwhile.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Fluxograma para Faturamento."
            Application.DoEvents()
            ' A result of zero or less for the company's rows in
            ' TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO means there is no billing flowchart. The handler
            ' warns, resets the status and stops before any write.
            Dim tBuscaFluxogramaFaturamento As Long = Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO", "CD_EMPRESA = " & Codigo_Empresa)
            If tBuscaFluxogramaFaturamento <= 0 Then
                MsgBox("Fluxograma para Faturamento de Pedidos não Configurado!" & vbNewLine & "Processo não Pode Continuar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                ' The status text is reset only on this early exit. The refusal and confirmation
                ' exits further down leave the last message in place.
                frm_Principal.st_Status.Text = "Pronto."
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Item de Status de Pedido."
            Application.DoEvents()
            ' tItemFaturar is the flowchart CD_ITEM whose CD_STATUS equals the selected order's
            ' current status, that is, the order's position in the company's flowchart.
            Dim tItemFaturar As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_ITEM", "TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO", "CD_EMPRESA = " & Codigo_Empresa & " And CD_STATUS  = " & dgv_Pesquisa.CurrentRow.Cells("CD_STATUS").Value, "", "")

            frm_Principal.st_Status.Text = "Aguarde... Buscando Item Finalização Fluxograma do Pedido."
            Application.DoEvents()
            ' The item required for billing is the count of flowchart rows minus one. With five
            ' rows for the company, tFinalizacao becomes 4; the Long result is stored as text and
            ' turned back into a number by CDbl below. It names the next-to-last item only when
            ' items are numbered 1 to n.
            Dim tFinalizacao As String = Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO", "CD_EMPRESA = " & Codigo_Empresa) - 1

            frm_Principal.st_Status.Text = "Verificando se Status Permite Faturamento Fluxograma do Pedido."
            Application.DoEvents()
            ' Billing is refused unless the order sits exactly at that item or its DS_STATUS reads
            ' PARCIAL. With five rows, an order at item 4 passes and one at item 2 fails unless
            ' partial. VB's And evaluates both sides, and the partial test is an exact match on
            ' the text PARCIAL.
            If CDbl(tItemFaturar) <> CDbl(tFinalizacao) And dgv_Pesquisa.CurrentRow.Cells("DS_STATUS").Value <> "PARCIAL" Then
                ' The refusal message names the expected status. It is read from the
                ' SEL_EMPRESAS_FLUXOGRAMA_FATURAMENTO view for item tFinalizacao, so the user sees
                ' which status the order must reach.
                Dim tStatusDescricao As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_STATUS", "SEL_EMPRESAS_FLUXOGRAMA_FATURAMENTO", "CD_EMPRESA = " & Codigo_Empresa & " And CD_ITEM = " & tFinalizacao, "", "")
                MsgBox("Status do Pedido não Permite Gerar Faturamento." & vbNewLine & "Para Faturar o Pedido o Status deve ser igual à [ " & tStatusDescricao & " ]", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Answering No ends the handler with nothing written yet. The prompt shows the order
            ' number and client from the current grid row so the user can check the selection.
            If MsgBox("Confirma Faturar Pedido Nr.: " & dgv_Pesquisa.CurrentRow.Cells("CD_PEDIDO").Value & "?" & vbNewLine & vbNewLine & "CLIENTE: " & dgv_Pesquisa.CurrentRow.Cells("DS_CLIENTE").Value, MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' tPedido freezes the selected order number. The discount, freight, extra values,
            ' production note, volumes and the final CD_PEDIDO update read through it. Other
            ' queries read dgv_Pesquisa.CurrentRow again and rely on the selection being
            ' unchanged.
            Dim tPedido As Long = dgv_Pesquisa.CurrentRow.Cells("CD_PEDIDO").Value

            frm_Principal.st_Status.Text = "Aguarde... Buscando Número de Volumes."
            Application.DoEvents()
            ' NR_QUANTIDADE of the order header is kept as text and later written as the invoice
            ' volume count when it is greater than zero. Rows in TBL_PEDIDOS_ITENS_VOLUMES can
            ' still replace it afterwards with their own sum.
            Dim tVolumes As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_QUANTIDADE", "TBL_PEDIDOS", "CD_PEDIDO = " & dgv_Pesquisa.CurrentRow.Cells("CD_PEDIDO").Value, "", "")

            frm_Principal.st_Status.Text = "Aguarde... Buscando Valor Outras."
            Application.DoEvents()
            ' This first read of VL_FRETE, and the VL_OUTRAS read after it, are overwritten by
            ' fresh reads inside the per-order loop before use. Only those later values reach the
            ' invoice.
            Dim tValorFrete As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "VL_FRETE", "TBL_PEDIDOS", "CD_PEDIDO = " & dgv_Pesquisa.CurrentRow.Cells("CD_PEDIDO").Value, "", "")

            frm_Principal.st_Status.Text = "Aguarde... Buscando Valor Frete."
            Application.DoEvents()
            Dim tValorOutras As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "VL_OUTRAS", "TBL_PEDIDOS", "CD_PEDIDO = " & dgv_Pesquisa.CurrentRow.Cells("CD_PEDIDO").Value, "", "")

            'Limpando Tabela Temporária.
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()
            ' Rows left in TMP_IMPORTAR_LANCAMENTOS by an earlier run for the same CD_USUARIO are
            ' removed first. Every later query filters the temporary table only by user and would
            ' otherwise mix old lines into this invoice. This delete and the copy below run before
            ' Transacao_Iniciar is called.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario)

            'Buscando Itens do Pedido.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Itens do Pedido."
            Application.DoEvents()
            ' The copy runs only when the order has items. An order without items leaves the
            ' temporary table empty: the invoice header is still created, but the item, production
            ' and fractioning branches find no rows.
            If Busca_Count("TBL_PEDIDOS_ITENS", "CD_PEDIDO = " & dgv_Pesquisa.CurrentRow.Cells("CD_PEDIDO").Value) > 0 Then
                ' Each order item becomes one temporary row. CD_LANCAMENTO gets the order number
                ' as a literal, CD_USUARIO the current user, and CD_IMPORTACAO the item's
                ' CD_PEDIDO, which later drives the per-order status, discount and commission
                ' steps. DS_PEDIDO_COMPRA from the view lands in DS_PEDIDO_COMPRA_NFE. The column
                ' and select lists are positional, so both must change together.
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO, " &
                                                                                          "CD_ITEM, CD_CME, DS_CME, CD_LOTE, CD_MATERIAL, " &
                                                                                          "CD_USUARIO, " &
                                                                                          "NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, CD_IMPORTACAO, AL_ICMS, AL_IPI, NR_FCI, PR_REDUCAO, " &
                                                                                          "VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, PR_COMISSAO, VL_COMISSAO, DS_OBS, CD_TIPO_EMBALAGEM, CD_TIPO_DOCUMENTO, " &
                                                                                          "CD_ENTIDADE_VENDA_ORDEM, NR_ITEM_ORDEM_COMPRA, DS_PEDIDO_COMPRA_NFE, AL_FCP, AL_FCP_ST, VL_BASE_CBS, VL_CBS, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_IBS_MUNICIPAL)" &
                              "SELECT                                " & dgv_Pesquisa.CurrentRow.Cells("CD_PEDIDO").Value & ", CD_ITEM, CD_CME, DS_CME, CD_LOTE, CD_MATERIAL, " & Codigo_Usuario & ", NR_QUANTIDADE, " &
                              "VL_UNITARIO, VL_TOTAL, DS_MATERIAL, DS_UNIDADE, CD_PEDIDO, " &
                              "AL_ICMS, AL_IPI, NR_FCI, PR_REDUCAO, " &
                              "VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, PR_COMISSAO, VL_COMISSAO, DS_OBS, " &
                              "CD_TIPO_EMBALAGEM, CD_TIPO_DOCUMENTO, " &
                              "CD_ENTIDADE_VENDA_ORDEM, NR_ITEM_ORDEM_COMPRA, DS_PEDIDO_COMPRA, " &
                              "AL_FCP, AL_FCP_ST, VL_BASE_CBS, VL_CBS, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_IBS_MUNICIPAL " &
                              "FROM DBO.SEL_PEDIDOS_ITENS WHERE CD_PEDIDO = " & dgv_Pesquisa.CurrentRow.Cells("CD_PEDIDO").Value)
            End If

            ' lPodeInserirImportacao turns True once an invoice line has been written. The
            ' production-order and fractioning block runs only while it is still False.
            Dim lPodeInserirImportacao As Boolean = False
            ' rDbSoma is the recordset that the invoice, import and other-note passes all reopen.
            ' rPesquisa, rPesquisaImportacao and rPesquisaOutras are later assigned to it as
            ' references, not copies.
            Dim rDbSoma As New ADODB.Recordset
            Dim rPesquisaNat As New ADODB.Recordset
            rDbSoma.ActiveConnection = ConexaoBd.CnBanco
            ' Client-side cursors are used for every recordset in this handler. Under ADO they
            ' report a usable RecordCount, and each RecordCount > 0 test below depends on that.
            rDbSoma.CursorLocation = CursorLocationEnum.adUseClient

            rPesquisaNat.ActiveConnection = ConexaoBd.CnBanco
            rPesquisaNat.CursorLocation = CursorLocationEnum.adUseClient

            ' When Transacao_Iniciar returns False the handler stops. The temporary rows written
            ' above remain for this user until the next run deletes them.
            If Not Transacao_Iniciar(Me) Then Exit Sub

            'Gerando Cabeçalho Nota Fiscal.
            frm_Principal.st_Status.Text = "Aguarde... Gerando Cabeçalho Nota Fiscal."
            Application.DoEvents()

            ' The invoice header is copied from SEL_PEDIDOS for the selected order, with CD_STATUS
            ' fixed at 1 and company, branch and user taken from the session values. CONVERT style
            ' 112 yields an eight-digit year-month-day text, so taking ten characters keeps it
            ' whole. The VL_BASE_* and VL_* tax columns come straight from the order.
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO (" &
                                  "   CD_EMPRESA, " &
                                  "            CD_FILIAL, " &
                                  "        CD_CLIENTE, " &
                                  " CD_STATUS, " &
                                  "    CD_CARTEIRA, " &
                                  " CD_FORMA_PAGAMENTO, " &
                                  "    CD_FRETE, " &
                                  "    CD_VENDEDOR, " &
                                  "    CD_TRANSPORTADOR, " &
                                  "CD_TRANSPORTADOR_REDESPACHO, " &
                                  "    CD_USUARIO, " &
                                  "            CD_USUARIOAT, " &
                                  "      DT_EMISSAO, " &
                                  "                                        DT_CADASTRO, " &
                                  "DT_ATUALIZACAO, " &
                                  " CD_MOEDA, " &
                                  " VL_COTACAO, " &
                                  " NR_ORDEM_COMPRA, " &
                                  " DS_OBS, " &
                                  "                           VL_BASE_CBS, VL_CBS, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_IBS_MUNICIPAL)" &
                               "SELECT                                " & Codigo_Empresa & ", " &
                               "            " & Codigo_Filial & ", " &
                               "        CD_CLIENTE, " &
                               " 1, " &
                               "        CD_CARTEIRA, " &
                               " CD_FORMA_PAGAMENTO, " &
                               "    CD_FRETE, " &
                               "    CD_VENDEDOR, " &
                               "    CD_TRANSPORTADOR, " &
                               "    CD_TRANSPORTADOR_REDESPACHO, " &
                               "    " & Codigo_Usuario & ", " &
                               "            " & Codigo_Usuario & ", " &
                               "      SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), " &
                               "  GETDATE(),   GETDATE(),      " &
                               "CD_MOEDA, " &
                               "VL_COTACAO, " &
                               "NR_ORDEM_COMPRA, " &
                               "DS_OBS + 'Pedido Nr. ' CD_PEDIDO, " &
                               " VL_BASE_CBS, VL_CBS, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_IBS_MUNICIPAL FROM DBO.SEL_PEDIDOS WHERE CD_PEDIDO = " & dgv_Pesquisa.CurrentRow.Cells("CD_PEDIDO").Value)

            ' tCodigoNota receives what Busca_Identity returns for TBL_NOTAS_FATURAMENTO. It keys
            ' the items, the header updates and Codigo_Pesquisado, and the item part below runs
            ' only when it is numeric.
            Dim tCodigoNota As String = Busca_Identity("TBL_NOTAS_FATURAMENTO")

            ' tImportacao tracks the last order number taken from CD_IMPORTACAO. It starts empty,
            ' so the first temporary row counts as a change, and later it gates both the
            ' commission copy and the payment copy.
            Dim tImportacao As String = ""
            Dim tSQL As String = ""

            '-- Prepara os Itens
            If IsNumeric(tCodigoNota) Then
                ' Reading through rPesquisa and reopening through rDbSoma act on the same
                ' recordset, so the Abrir_RecordSet call below fills rPesquisa as well.
                Dim rPesquisa As Recordset = rDbSoma
                Dim tOrdem As String = ""
                ' OrdemAlfabetica decides the loop order, and since iItem is numbered in loop
                ' order it also decides the invoice item numbers. The default is by CD_IMPORTACAO;
                ' alphabetical order sorts by DS_MATERIAL.
                If OrdemAlfabetica = False Then
                    tOrdem = " ORDER BY CD_IMPORTACAO"
                Else
                    tOrdem = " ORDER BY DS_MATERIAL"
                End If
                ' Only this user's temporary rows are read, and {1} carries the ORDER BY chosen
                ' above. With user code 7 and alphabetical order, the statement ends in WHERE
                ' (CD_USUARIO = 7) ORDER BY DS_MATERIAL.
                tSQL = String.Format("SELECT CD_LANCAMENTO, CD_ITEM, " &
                                "CD_IMPORTACAO, CD_TIPO_DOCUMENTO, " &
                                "NR_QUANTIDADE, VL_UNITARIO, " &
                                "DS_MATERIAL, CD_MATERIAL, X_SERVICO, VL_TOTAL, DS_UNIDADE FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                       "WHERE (CD_USUARIO = {0}) {1}", Codigo_Usuario, tOrdem)

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rDbSoma, tSQL)
                tSQL = String.Empty

                ' With no temporary rows, the item loop and the grouping pass are skipped and the
                ' header stays without lines.
                If rPesquisa.RecordCount > 0 Then
                    ' iItem is the invoice line number. It starts at 1, is written as CD_ITEM of
                    ' each line, and also picks the order item whose vendor is copied.
                    Dim iItem As Integer = 1
                    rPesquisa.MoveFirst()

                    Dim tNat As String = ""
                    Dim tCta As String = ""

                    ' The client and branch states are read once per invoice, through the invoice
                    ' key. They are compared inside the loop to choose between the material's _DUF
                    ' and _FUF nature columns.
                    Dim tUfCliente As String = Busca_UF_Cliente(tCodigoNota)
                    Dim tUfFilial As String = Busca_UF_Filial(tCodigoNota)

                    Dim tVendedor As String = ""

                    Dim rConvertendoRotas As New ADODB.Recordset
                    rConvertendoRotas.ActiveConnection = ConexaoBd.CnBanco
                    rConvertendoRotas.CursorLocation = CursorLocationEnum.adUseClient

                    ' Each pass writes one invoice line from the current temporary row. A
                    ' configuration gap found inside cancels the transaction before the handler
                    ' leaves, so Transacao_Finalizar is never reached for a partial invoice.
                    Do While Not rPesquisa.EOF = True
                        frm_Principal.st_Status.Text = "Aguarde... Natureza Estoque."
                        Application.DoEvents()

                        'Verificando Natureza de Estoque.
                        tNat = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & rPesquisa.Fields("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & rPesquisa.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & rDbSoma.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                        ' The nature code and description are first taken from the temporary row
                        ' for this user with the same material, CD_IMPORTACAO and CD_ITEM. These
                        ' are the CD_CME and DS_CME the order item carried.
                        tCta = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & rPesquisa.Fields("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & rPesquisa.Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & rDbSoma.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                        ' When the order item has no numeric nature, the material's defaults from
                        ' SEL_MATERIAIS are used instead. rPesquisaNat is closed first if still
                        ' open, because Abrir_RecordSet reopens the same object on every pass.
                        If Not IsNumeric(tNat) Then
                            If rPesquisaNat.State = 1 Then rPesquisaNat.Close()
                            tSQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & rDbSoma.Fields("CD_MATERIAL").Value & ")"
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rPesquisaNat, tSQL)
                            tSQL = String.Empty

                            ' When client and branch share a state, the _DUF pair is used;
                            ' otherwise the _FUF pair. A DBNull column yields an empty string,
                            ' which the next check rejects.
                            If tUfCliente = tUfFilial Then
                                If Not IsDBNull(rPesquisaNat.Fields("CD_CME_DUF").Value) Then
                                    tNat = rPesquisaNat.Fields("CD_CME_DUF").Value
                                Else
                                    tNat = ""
                                End If

                                If Not IsDBNull(rPesquisaNat.Fields("DS_CME_DUF").Value) Then
                                    tCta = rPesquisaNat.Fields("DS_CME_DUF").Value
                                Else
                                    tCta = ""
                                End If
                            Else
                                If Not IsDBNull(rPesquisaNat.Fields("CD_CME_FUF").Value) Then
                                    tNat = rPesquisaNat.Fields("CD_CME_FUF").Value
                                Else
                                    tNat = ""
                                End If

                                If Not IsDBNull(rPesquisaNat.Fields("DS_CME_FUF").Value) Then
                                    tCta = rPesquisaNat.Fields("DS_CME_FUF").Value
                                Else
                                    tCta = ""
                                End If
                            End If

                            rPesquisaNat.Close()
                        End If

                        ' Still no numeric nature means neither the order item nor the material
                        ' supplies one. The transaction is cancelled, the message names the
                        ' product to configure, and the handler leaves before Transacao_Finalizar.
                        If Not IsNumeric(tNat) Then
                            Transacao_Cancelar(Me)
                            MsgBox("Natureza do Estoque do Produto: " & rPesquisa.Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Produtos!" & vbNewLine & "Favor Verificar Configurações.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            ' Closing rPesquisa closes rDbSoma as well, since both name the same
                            ' recordset.
                            rPesquisa.Close() : rDbSoma = Nothing
                            Exit Sub
                        End If

                        ' Get_Aliquota_ICMS_Nota gives the shared Aliquota_ICMS used by the insert
                        ' below. The fallback "0,00" is written with a comma because CDbl parses
                        ' it in the decimal-comma culture the formatting relies on.
                        If IsNumeric(rPesquisa.Fields("CD_IMPORTACAO").Value) Then
                            Aliquota_ICMS = Get_Aliquota_ICMS_Nota(rPesquisa.Fields("CD_MATERIAL").Value, tCodigoNota, tNat)
                        Else
                            Aliquota_ICMS = "0,00"
                        End If

                        frm_Principal.st_Status.Text = "Aguarde... Buscando Vendedor."
                        Application.DoEvents()
                        ' The vendor is looked up in TBL_PEDIDOS_ITENS by the running iItem, not
                        ' by the temporary row's CD_ITEM. It therefore belongs to the order item
                        ' at the same position in loop order, and with alphabetical ordering that
                        ' position can differ from the item number.
                        tVendedor = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_VENDEDOR", "TBL_PEDIDOS_ITENS", "CD_PEDIDO = " & dgv_Pesquisa.CurrentRow.Cells("CD_PEDIDO").Value & " AND CD_ITEM = " & iItem, "", "")

                        Dim tDescricaoProdutoNotaFiscal As String = String.Empty
                        ' The product text comes from the material record's DescricaoNf when
                        ' BuscarValidacaoNomeVendaProdutoNfe returns True for the branch,
                        ' otherwise from the DS_MATERIAL the order item carried. If() evaluates
                        ' only the chosen branch, so BuscarMaterial runs only when the first case
                        ' applies.
                        tDescricaoProdutoNotaFiscal =
                                If(_repositorioFilial.BuscarValidacaoNomeVendaProdutoNfe(Codigo_Filial),
                                _repositorioMaterial.BuscarMaterial(rDbSoma.Fields("CD_MATERIAL").Value).DescricaoNf,
                                rDbSoma.Fields("DS_MATERIAL").Value)

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                        Application.DoEvents()
                        ' The line is built from the temporary row matching this user and the
                        ' current CD_ITEM, with the invoice key, iItem, vendor, material, nature
                        ' and Aliquota_ICMS spliced in. Numbers pass through CDbl and Replace so
                        ' the decimal comma becomes a point, e.g. a quantity of 12,5 is written as
                        ' 12.5. Texts go through EscaparTextoSql inside quotes, and positions {0}
                        ' to {15} must stay aligned with the column list.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_ITENS (CD_LANCAMENTO,   CD_ITEM,   CD_VENDEDOR,    CD_MATERIAL,         CD_USUARIO,       CD_USUARIOAT,     CD_CME,     DS_CME,    CD_TIPO_EMBALAGEM, CD_LOTE, NR_QUANTIDADE,                                   AL_ICMS,                                 PR_REDUCAO, AL_IPI, VL_UNITARIO,                                  VL_TOTAL,                                   DS_MATERIAL,          DS_UNIDADE,                   DS_INFO_ADICIONAL_NFE, PR_COMISSAO, VL_COMISSAO, DT_ATUALIZACAO, NR_FICHA_IMPORTACAO, CD_ENTIDADE_VENDA_ORDEM, NR_ITEM_ORDEM_COMPRA, DS_PEDIDO_COMPRA_NFE, AL_FCP, AL_FCP_ST,                                                                                                                                     VL_BASE_CBS, VL_CBS, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_IBS_MUNICIPAL)" &
                                      String.Format("SELECT                                     {0}, {1}, {2}, {3}, {4}, {5}, {6}, '{7}', CD_TIPO_EMBALAGEM, CD_LOTE, {8}, {9}, PR_REDUCAO, AL_IPI, {10}, {11}, '{12}', '{13}',  DS_OBS,                PR_COMISSAO, VL_COMISSAO, GETDATE(),                NR_FCI   , CD_ENTIDADE_VENDA_ORDEM, NR_ITEM_ORDEM_COMPRA, DS_PEDIDO_COMPRA_NFE, AL_FCP, AL_FCP_ST,    VL_BASE_CBS, VL_CBS, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_IBS_MUNICIPAL FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = {14} AND CD_ITEM = {15}",
                                      tCodigoNota,
                                      iItem,
                                      tVendedor,
                                      rDbSoma.Fields("CD_MATERIAL").Value,
                                      Codigo_Usuario,
                                      Codigo_Usuario,
                                      tNat, EscaparTextoSql(tCta),
                                      Replace(CDbl(rDbSoma.Fields("NR_QUANTIDADE").Value), ",", "."),
                                      Replace(CDbl(Aliquota_ICMS), ",", "."),
                                      Replace(CDbl(rDbSoma.Fields("VL_UNITARIO").Value), ",", "."),
                                      Replace(CDbl(rDbSoma.Fields("VL_TOTAL").Value), ",", "."),
                                      EscaparTextoSql(tDescricaoProdutoNotaFiscal),
                                      EscaparTextoSql(rDbSoma.Fields("DS_UNIDADE").Value),
                                      Codigo_Usuario,
                                      rDbSoma.Fields("CD_ITEM").Value))

                        ' Failures of Lei_Transparencia_Itens are swallowed so they cannot abort
                        ' the invoice. The line already inserted stays and numbering continues.
                        Try
                            Lei_Transparencia_Itens(Me, "", tCodigoNota, iItem)
                        Catch
                        End Try

                        System.Windows.Forms.Application.DoEvents()
                        iItem += 1
                        rPesquisa.MoveNext()

                        lPodeInserirImportacao = True
                    Loop

                    frm_Principal.st_Status.Text = "Aguarde... Verificando Agrupamento."
                    Application.DoEvents()
                    Dim rPesquisaAgrupa As New ADODB.Recordset
                    Dim tProduto As Long = 0

                    With rPesquisaAgrupa
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    If rPesquisaAgrupa.State = 1 Then rPesquisaAgrupa.Close()
                    ' This invoice's lines are summed per material: quantities are added and the
                    ' unit price is averaged as SUM divided by COUNT. Two lines of 3 at 10,00 and
                    ' 5 at 12,00 give a quantity of 8 and a unit price of 11,00.
                    tSQL = "SELECT CD_MATERIAL, SUM(NR_QUANTIDADE) AS NR_QUANTIDADE, SUM(VL_UNITARIO) / COUNT(CD_MATERIAL) AS VL_UNITARIO FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS " &
                                                    "WHERE (CD_LANCAMENTO = " & tCodigoNota & ") GROUP BY CD_MATERIAL"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rPesquisaAgrupa, tSQL)
                    tSQL = String.Empty
                    ' With no grouped rows nothing is merged; the recordset is still closed after
                    ' the block.
                    If rPesquisaAgrupa.RecordCount <> 0 Then
                        ' iPosicao counts grouped rows from 1 and is used as the CD_ITEM of the
                        ' line to delete. tProduto holds the previous grouped row's material and
                        ' starts at 0, so the first row never matches.
                        Dim iPosicao As Long = 1
                        Do While Not rPesquisaAgrupa.EOF
                            ' Lines are merged only when the current grouped material equals the
                            ' previous one. Every line of that material is then overwritten with
                            ' the summed quantity, the averaged price and their product as total,
                            ' e.g. 8 times 11,00 gives 88,00.
                            If tProduto <> 0 And tProduto = rPesquisaAgrupa.Fields("CD_MATERIAL").Value Then
                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Agrupamento."
                                Application.DoEvents()
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS SET NR_QUANTIDADE = " & Replace(CDbl(rPesquisaAgrupa.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " &
                                                                                                             "VL_UNITARIO = " & Replace(CDbl(rPesquisaAgrupa.Fields("VL_UNITARIO").Value), ",", ".") & ", " &
                                                                                                             "VL_TOTAL = " & Replace(CDbl(rPesquisaAgrupa.Fields("NR_QUANTIDADE").Value) * CDbl(rPesquisaAgrupa.Fields("VL_UNITARIO").Value), ",", ".") & " " &
                                                                                                             "WHERE CD_LANCAMENTO = " & tCodigoNota & " AND CD_MATERIAL = " & rPesquisaAgrupa.Fields("CD_MATERIAL").Value)

                                frm_Principal.st_Status.Text = "Aguarde... Excluindo Produto Duplicado."
                                Application.DoEvents()
                                ' After the merge, the line of that material whose CD_ITEM equals
                                ' the current grouped position is deleted, and the merged values
                                ' stay on the remaining lines.
                                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = " & tCodigoNota & " AND CD_MATERIAL = " & rPesquisaAgrupa.Fields("CD_MATERIAL").Value & " AND CD_ITEM = " & iPosicao)
                            End If

                            tProduto = rPesquisaAgrupa.Fields("CD_MATERIAL").Value
                            iPosicao += 1
                            rPesquisaAgrupa.MoveNext()
                        Loop
                    End If
                    rPesquisaAgrupa.Close() : rPesquisaAgrupa = Nothing
                End If

                ' Setting rPesquisa to Nothing only drops this reference. rDbSoma still holds the
                ' recordset and is reopened next.
                rPesquisa = Nothing

                Dim rPesquisaImportacao As Recordset = rDbSoma
                ' rPesquisaImportacao is again the same recordset as rDbSoma. It is closed if open
                ' because Abrir_RecordSet reopens it through rDbSoma.
                If rPesquisaImportacao.State = 1 Then rPesquisaImportacao.Close()
                ' Sorting by CD_IMPORTACAO puts rows of the same order next to each other, and the
                ' change test in the loop relies on that. Rows 15, 15, 15 are handled as one
                ' order. An unsorted 15, 16, 15 would run the status, discount, freight and
                ' extra-value updates for order 15 twice.
                tSQL = "SELECT CD_LANCAMENTO, CD_ITEM, CD_IMPORTACAO, CD_TIPO_DOCUMENTO, NR_QUANTIDADE, DS_MATERIAL, CD_MATERIAL, X_SERVICO FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ") ORDER BY CD_IMPORTACAO"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rDbSoma, tSQL)
                tSQL = String.Empty

                If rPesquisaImportacao.RecordCount > 0 Then
                    Dim tDesconto As String = ""

                    rPesquisaImportacao.MoveFirst()
                    Do While Not rPesquisaImportacao.EOF
                        ' A new order number starts a block of header updates, and the comparison
                        ' is on text. A DBNull CD_IMPORTACAO gives an empty ToString, so a leading
                        ' row without one matches the initial empty tImportacao and is skipped.
                        If tImportacao <> rPesquisaImportacao.Fields("CD_IMPORTACAO").Value.ToString Then
                            tImportacao = rPesquisaImportacao.Fields("CD_IMPORTACAO").Value

                            'Atualizando Status do Pedido.
                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Pedido."
                            Application.DoEvents()
                            ' With a flowchart configured, the order moves to the status of the
                            ' flowchart's highest CD_ITEM minus one. Without a flowchart, it moves
                            ' to the CD_STATUS of a TBL_STATUS_GLOBAL row flagged X_FINALIZACAO =
                            ' 1.
                            If Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO", "CD_EMPRESA = " & Codigo_Empresa) > 0 Then
                                frm_Principal.st_Status.Text = "Buscando Item Finalização Fluxograma do Pedido."
                                Application.DoEvents()
                                ' Here the finishing item is the highest CD_ITEM minus one, e.g. a
                                ' highest item of 6 gives 5. The CD_STATUS of that flowchart row
                                ' is then written to the order.
                                Dim tItem As String = Busca_MaxItem("CD_ITEM", "TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO", "CD_EMPRESA = " & Codigo_Empresa) - 1

                                frm_Principal.st_Status.Text = "Buscando Status Finalização Fluxograma do Pedido."
                                Application.DoEvents()
                                Dim tStatusItem As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_STATUS", "TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_ITEM  = " & tItem, "", "")

                                frm_Principal.st_Status.Text = "Buscando Fluxograma para Faturamento do Pedido."
                                Application.DoEvents()
                                ' The update targets the order number from CD_IMPORTACAO. It
                                ' equals tPedido because the temporary rows were copied from the
                                ' selected order with CD_PEDIDO in CD_IMPORTACAO.
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET CD_STATUS = " & tStatusItem & " WHERE CD_PEDIDO = " & tImportacao)
                            Else
                                frm_Principal.st_Status.Text = "Buscando Status de Finalização."
                                Application.DoEvents()
                                ' Without a flowchart, a finishing status in TBL_STATUS_GLOBAL is
                                ' mandatory. Its absence cancels the transaction that already
                                ' holds the invoice header and lines.
                                If Busca_Count("TBL_STATUS_GLOBAL", "X_FINALIZACAO = 1") <= 0 Then
                                    Transacao_Cancelar(Me)
                                    MsgBox("Nenhum Status de de Finalização Configurado!" & vbNewLine & "Verifique o Cadastro de Status Global.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    Exit Sub
                                End If
                                Dim tStatus As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_STATUS", "TBL_STATUS_GLOBAL", "X_FINALIZACAO = 1", "", "")
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET CD_STATUS = " & tStatus & " WHERE CD_PEDIDO = " & tImportacao)
                            End If

                            'Inserindo Desconto.
                            frm_Principal.st_Status.Text = "Aguarde... Buscando Valor do Desconto."
                            Application.DoEvents()
                            ' Discount, freight and extra values are re-read from TBL_PEDIDOS by
                            ' tPedido. Each is added to the invoice header only when numeric and
                            ' greater than zero, so a discount of 25,50 adds 25.50 to VL_DESCONTO.
                            ' These run once per distinct CD_IMPORTACAO, which is what keeps the
                            ' sort above from adding them twice.
                            tDesconto = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "VL_DESCONTO", "TBL_PEDIDOS", "CD_PEDIDO = " & tPedido, "", "")
                            If IsNumeric(tDesconto) Then
                                If tDesconto > 0 Then
                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Valor do Desconto."
                                    Application.DoEvents()
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET VL_DESCONTO = VL_DESCONTO + " & Replace(CDbl(tDesconto), ",", ".") & " WHERE CD_LANCAMENTO = " & tCodigoNota)
                                End If
                            End If

                            'Inserindo Frete.
                            frm_Principal.st_Status.Text = "Aguarde... Buscando Valor do Frete."
                            Application.DoEvents()
                            ' Reassigning tValorFrete replaces the value read before the
                            ' transaction. The freight added to the invoice is the one stored on
                            ' the order at this moment.
                            tValorFrete = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "VL_FRETE", "TBL_PEDIDOS", "CD_PEDIDO = " & tPedido, "", "")
                            If IsNumeric(tValorFrete) Then
                                If tValorFrete > 0 Then
                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Valor do Frete."
                                    Application.DoEvents()
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET VL_FRETE = VL_FRETE + " & Replace(CDbl(tValorFrete), ",", ".") & " WHERE CD_LANCAMENTO = " & tCodigoNota)
                                End If
                            End If

                            'Inserindo Outras.
                            frm_Principal.st_Status.Text = "Aguarde... Buscando Outros Valores."
                            Application.DoEvents()
                            ' VL_OUTRAS follows the same pattern: it is read by tPedido and added
                            ' to the header only when positive.
                            tValorOutras = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "VL_OUTRAS", "TBL_PEDIDOS", "CD_PEDIDO = " & tPedido, "", "")
                            If IsNumeric(tValorOutras) Then
                                If tValorOutras > 0 Then
                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Outros Valores."
                                    Application.DoEvents()
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET VL_OUTRAS = VL_OUTRAS + " & Replace(CDbl(tValorOutras), ",", ".") & " WHERE CD_LANCAMENTO = " & tCodigoNota)
                                End If
                            End If

                            'Gerando Observação.
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = DS_OBS + ' " & tImportacao & " ' WHERE CD_LANCAMENTO = " & tCodigoNota)
                        End If

                        rPesquisaImportacao.MoveNext()
                    Loop
                End If

                rPesquisaImportacao = Nothing

            End If

            ' The commission block runs only when an order number was processed above. tImportacao
            ' then holds the last CD_IMPORTACAO seen, which is the selected order.
            Dim rPesquisaComissoes As ADODB.Recordset

            '-- Verifica se Existe Comissão a Ser Incluído.
            If IsNumeric(tImportacao) Then
                rPesquisaComissoes = New ADODB.Recordset
                frm_Principal.st_Status.Text = "Aguarde... Verificando Comissão Agrupada."
                Application.DoEvents()
                With rPesquisaComissoes
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                ' All commission rows of that order are read. With none, nothing is inserted and
                ' the recordset is simply closed.
                tSQL = "SELECT * FROM DBO.TBL_PEDIDOS_ITENS_COMISSOES WHERE (CD_PEDIDO = " & tImportacao & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rPesquisaComissoes, tSQL)
                tSQL = String.Empty
                If rPesquisaComissoes.RecordCount > 0 Then
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Comissão Agrupada."
                    Application.DoEvents()

                    rPesquisaComissoes.MoveFirst()
                    Do While Not rPesquisaComissoes.EOF
                        ' Each order commission is copied one to one under the invoice key:
                        ' CD_ITEM keeps its value and CD_ITEM_PEDIDO lands in CD_ITEM_VENDA.
                        ' PR_COMISSAO is used as text with its comma replaced, so 2,5 becomes 2.5
                        ' without a CDbl round-trip.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES (" &
                                            "    CD_LANCAMENTO, " &
                                            "          CD_USUARIO, " &
                                            "             CD_USUARIOAT, " &
                                            "            CD_ITEM, " &
                                            "                          CD_ITEM_VENDA, " &
                                            "                      DT_ATUALIZACAO, CD_VENDEDOR, " &
                                            "                         PR_COMISSAO)" &
                                            "VALUES                                                (" & tCodigoNota & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & rPesquisaComissoes.Fields("CD_ITEM").Value & ", " & rPesquisaComissoes.Fields("CD_ITEM_PEDIDO").Value & ", GETDATE(), " &
                                               rPesquisaComissoes.Fields("CD_VENDEDOR").Value & ", " & Replace(rPesquisaComissoes.Fields("PR_COMISSAO").Value, ",", ".") & ")")

                        System.Windows.Forms.Application.DoEvents()
                        rPesquisaComissoes.MoveNext()
                    Loop
                End If
                rPesquisaComissoes.Close()
                rPesquisaComissoes = Nothing
                rPesquisaComissoes = Nothing
            End If

            'Numero de Volumes.
            If tVolumes > 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Outros Valores/Volumes."
                Application.DoEvents()
                ' The order's NR_QUANTIDADE becomes the invoice volume count only when greater
                ' than zero. Volume rows of the order can overwrite it later with their own sum.
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_QUANTIDADE = " & Replace(CDbl(tVolumes), ",", ".") & " WHERE CD_LANCAMENTO = " & tCodigoNota)
            End If

            'Setando o Cliente.
            Codigo_Pesquisado = tCodigoNota

            '-- Verificando se Existe Outras Notas Fiscals a Serem Lançadas.
            Dim lGerouRegistro As Boolean = False

            '-- Inserindo Cabeçalho Outras NF
            If Busca_Count("TMP_IMPORTAR_LANCAMENTOS", "CD_USUARIO = " & Codigo_Usuario & " AND CD_TIPO_DOCUMENTO IS NOT NULL") > 0 Then
                ' tMod holds the document type of the first temporary row that has one. The
                ' CD_CARTEIRA and CD_FORMA_PAGAMENTO for the other note are read from that type.
                Dim tMod As Long, tCart As String, tForm As String

                'Inserindo Cabeçalho Outras Notas Fiscais
                '-- Buscando Carteira e Forma de Pagamento.
                tMod = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_TIPO_DOCUMENTO", "TMP_IMPORTAR_LANCAMENTOS", "CD_USUARIO = " & Codigo_Usuario & " AND CD_TIPO_DOCUMENTO IS NOT NULL", "", "")
                tCart = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_CARTEIRA", "TBL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO = " & tMod, "", "")
                tForm = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_FORMA_PAGAMENTO", "TBL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO = " & tMod, "", "")

                ' Both values must be numeric on the document type. Either one missing cancels the
                ' transaction that also holds the sales invoice, and the message names the type to
                ' fix.
                If Not IsNumeric(tCart) Then
                    Transacao_Cancelar(Me)
                    MsgBox("Carteira não Configurada no Cadastro de Tipo de Documento!" & vbNewLine & "Favor Verificar o Tipo de Documento: " & tMod, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                If Not IsNumeric(tForm) Then
                    Transacao_Cancelar(Me)
                    MsgBox("Forma de Pagamento não Configurada no Cadastro de Tipo de Documento!" & vbNewLine & "Favor Verificar o Tipo de Documento: " & tMod, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                frm_Principal.st_Status.Text = "Aguarde... Gerando Cabeçalho Outras NF."
                Application.DoEvents()
                ' The other-note header copies client, freight, vendor and carriers from
                ' SEL_PEDIDOS, with CD_STATUS 1 and a fixed CD_TIPODOCUMENTO of 5. That value is
                ' replaced by the first temporary row's document type once the lines are written,
                ' and both dates use the eight-digit style 112 text.
                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS (" &
                                       "   CD_EMPRESA, " &
                                       "            CD_FILIAL, " &
                                       "        CD_ENTIDADE, " &
                                       " CD_STATUS, " &
                                       " CD_TIPODOCUMENTO, " &
                                       "    CD_CARTEIRA, " &
                                       "    CD_FORMA_PAGAMENTO, " &
                                       "     CD_FRETE, " &
                                       " CD_VENDEDOR, " &
                                       " CD_TRANSPORTADOR, " &
                                       " CD_TRANSPORTADOR_REDESPACHO, " &
                                       "    CD_USUARIO, " &
                                       "            CD_USUARIOAT, " &
                                       "      DT_EMISSAO, " &
                                       "                                  DT_LANCAMENTO, " &
                                       "                                       DT_CADASTRO, DT_ATUALIZACAO, DS_OBS)" &
                                    "SELECT                             " & Codigo_Empresa & ", " &
                                    "            " & Codigo_Filial & ", " &
                                    "CD_CLIENTE,   " &
                                    "1, " &
                                    "        5,                " & tCart & ", " &
                                                 tForm & ", " &
                                    "CD_FRETE, " &
                                    "CD_VENDEDOR, " &
                                    "CD_TRANSPORTADOR, " &
                                    "CD_TRANSPORTADOR_REDESPACHO, " &
                                    "    " & Codigo_Usuario & ", " &
                                    "" & Codigo_Usuario & ", " &
                                    "      SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), " &
                                    "    SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10),   GETDATE(),   GETDATE(),      DS_OBS + 'Pedido Nr. ' CD_PEDIDO FROM DBO.SEL_PEDIDOS WHERE CD_PEDIDO = " & dgv_Pesquisa.CurrentRow.Cells("CD_PEDIDO").Value)

                ' From here on, tCodigoNota holds the new TBL_NOTAS_EMITIDAS key, while
                ' Codigo_Pesquisado still keeps the sales invoice key. Every later use of
                ' tCodigoNota, including AtualizarImpostos and the final message, sees this new
                ' value.
                tCodigoNota = Busca_Identity("TBL_NOTAS_EMITIDAS")
                ' Clearing tImportacao also makes the payment copy after the commit skip, since
                ' that step runs only when tImportacao is numeric.
                tImportacao = ""
                tSQL = ""

                '-- Prepara os Itens.
                If IsNumeric(tCodigoNota) Then
                    ' lGerouRegistro only records that an other-note key was obtained, for the
                    ' final summary message.
                    lGerouRegistro = True
                    Dim rPesquisaOutras As Recordset = rDbSoma
                    If rPesquisaOutras.State = 1 Then rPesquisaOutras.Close()
                    ' Only temporary rows with a document type feed the other note, sorted by
                    ' CD_IMPORTACAO, and the shared recordset is reopened with them.
                    tSQL = "SELECT CD_LANCAMENTO, CD_ITEM, " &
                                   "CD_IMPORTACAO, CD_TIPO_DOCUMENTO, " &
                                   "NR_QUANTIDADE, DS_MATERIAL, CD_MATERIAL, X_SERVICO FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                           "WHERE (CD_USUARIO = " & Codigo_Usuario & ") AND CD_TIPO_DOCUMENTO IS NOT NULL ORDER BY CD_IMPORTACAO"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rDbSoma, tSQL)
                    tSQL = String.Empty

                    If rPesquisaOutras.RecordCount > 0 Then
                        ' iItem restarts at 1 because the other note numbers its own lines
                        ' independently of the invoice.
                        Dim iItem As Integer = 1

                        rPesquisaOutras.MoveFirst()
                        Dim tNat As String = "", tCta As String = ""
                        ' The state comparison for this note uses the _Outras lookups keyed by the
                        ' other-note key.
                        Dim tUfCliente As String = Busca_UF_Cliente_Outras(tCodigoNota)
                        Dim tUfFilial As String = Busca_UF_Filial_Outras(tCodigoNota)
                        Dim tVendedor As String = ""

                        Dim rBuscaUfFora As New ADODB.Recordset
                        rBuscaUfFora.ActiveConnection = ConexaoBd.CnBanco
                        rBuscaUfFora.CursorLocation = CursorLocationEnum.adUseClient

                        ' These hold the technical-sheet component and the derived line values.
                        ' They are kept as strings and converted with CDbl where used.
                        Dim tProduto As String = ""
                        Dim tDescricao As String = ""
                        Dim tUnidade As String = ""
                        Dim vQuantidade As String = CStr(0)
                        Dim vValor As String = CStr(0)
                        Dim vTotal As String = CStr(0)
                        Dim Quantidade_Prod As String = CStr(0)

                        ' Each pass writes one other-note line from the current row. As in the
                        ' invoice pass, configuration gaps cancel the transaction and leave.
                        Do While Not rPesquisaOutras.EOF = True
                            frm_Principal.st_Status.Text = "Aguarde... Natureza Estoque Outras NF."
                            Application.DoEvents()
                            'Verificando Natureza de Estoque.
                            tNat = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_CME", "TBL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO = " & rPesquisaOutras.Fields("CD_TIPO_DOCUMENTO").Value, "", "")
                            ' Here the nature comes from the document type's CD_CME, and its
                            ' description from TBL_CME. Only when that is not numeric does the
                            ' material's _DUF or _FUF fallback apply, chosen by state as in the
                            ' invoice pass.
                            tCta = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_CME", "TBL_CME", "CD_CME = " & tNat, "", "")
                            If Not IsNumeric(tNat) Then

                                If rPesquisaNat.State = 1 Then rPesquisaNat.Close()
                                tSQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & rDbSoma.Fields("CD_MATERIAL").Value & ")"
                                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rPesquisaNat, tSQL)
                                tSQL = String.Empty

                                If tUfCliente = tUfFilial Then
                                    If Not IsDBNull(rPesquisaNat.Fields("CD_CME_DUF").Value) Then
                                        tNat = rPesquisaNat.Fields("CD_CME_DUF").Value
                                    Else
                                        tNat = ""
                                    End If

                                    If Not IsDBNull(rPesquisaNat.Fields("DS_CME_DUF").Value) Then
                                        tCta = rPesquisaNat.Fields("DS_CME_DUF").Value
                                    Else
                                        tCta = ""
                                    End If
                                Else
                                    If Not IsDBNull(rPesquisaNat.Fields("CD_CME_FUF").Value) Then
                                        tNat = rPesquisaNat.Fields("CD_CME_FUF").Value
                                    Else
                                        tNat = ""
                                    End If

                                    If Not IsDBNull(rPesquisaNat.Fields("DS_CME_FUF").Value) Then
                                        tCta = rPesquisaNat.Fields("DS_CME_FUF").Value
                                    Else
                                        tCta = ""
                                    End If
                                End If

                                rPesquisaNat.Close()
                            End If

                            ' A missing nature cancels the transaction, closes the shared
                            ' recordset and leaves.
                            If Not IsNumeric(tNat) Then
                                Transacao_Cancelar(Me)
                                MsgBox("Natureza do Estoque do Produto: " & rPesquisaOutras.Fields("DS_MATERIAL").Value & " não está Configurado no Cadastro de Produtos!" & vbNewLine & "Favor Verificar Configurações.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                rPesquisaOutras.Close() : rDbSoma = Nothing
                                Exit Sub
                            End If

                            ' Rows linked to an order are written for a component of the
                            ' material's technical sheet. tProduto is the component flagged
                            ' X_PRODUTO_NF = 0, and Quantidade_Prod is the NR_QUANTIDADE of the
                            ' row flagged X_PRODUTO_NF = 1, both limited to X_USADO_PRODUCAO = 0.
                            If IsNumeric(rPesquisaOutras.Fields("CD_IMPORTACAO").Value) Then
                                frm_Principal.st_Status.Text = "Aguarde... Buscando Produto Ficha Técnica Outras NF."
                                Application.DoEvents()
                                tProduto = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_MATERIAL_FICHA_TECNICA", "TBL_MATERIAIS_FICHA_TECNICA", "X_PRODUTO_NF = 0 AND X_USADO_PRODUCAO = 0 AND CD_MATERIAL = " & rPesquisaOutras.Fields("CD_MATERIAL").Value, "", "")
                                Quantidade_Prod = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_QUANTIDADE", "TBL_MATERIAIS_FICHA_TECNICA", "X_PRODUTO_NF = 1 AND X_USADO_PRODUCAO = 0 AND CD_MATERIAL = " & rPesquisaOutras.Fields("CD_MATERIAL").Value, "", "")
                                ' Quantidade_Prod is the divisor for the line quantity.
                                ' Non-numeric, zero or negative values fall back to 1, so the
                                ' division below is never by zero.
                                If Not IsNumeric(Quantidade_Prod) Then
                                    Quantidade_Prod = 1
                                Else
                                    If Quantidade_Prod <= 0 Then
                                        Quantidade_Prod = 1
                                    End If
                                End If

                                ' Without a numeric component the line cannot be written; the
                                ' transaction is cancelled and the message points to the product's
                                ' technical sheet.
                                If Not IsNumeric(tProduto) Then
                                    Transacao_Cancelar(Me)
                                    MsgBox("Nenhum Produto configurado para gerar Nota Fiscal na Ficha Técnica do Produto: " & rPesquisaOutras.Fields("DS_MATERIAL").Value & vbNewLine & "Favor Verificar a Ficha Técnica do Produto.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    Exit Sub
                                End If

                                frm_Principal.st_Status.Text = "Aguarde... Buscando Alíquota ICMS Outras NF."
                                Application.DoEvents()
                                ' ICMS is computed for the component, not the ordered material,
                                ' and passes True as the extra argument. The IPI rate and sale
                                ' price also come from the component's TBL_MATERIAIS row.
                                Aliquota_ICMS = Get_Aliquota_ICMS_Nota(tProduto, tCodigoNota, tNat, True)

                                'Buscando Alíquota IPI.
                                Aliquota_IPI = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "AL_IPI", "TBL_MATERIAIS", "CD_MATERIAL = " & tProduto, "", "")
                                Vl_Venda = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "VL_VENDA", "TBL_MATERIAIS", "CD_MATERIAL = " & tProduto, "", "")
                            Else
                                'Buscando Alíquota ICMS.
                                Aliquota_ICMS = "0,00"
                                ' Rows without a numeric CD_IMPORTACAO get zero rates and a zero
                                ' price. These are written with a decimal comma so CDbl reads them
                                ' in the same culture as the invoice pass.
                                Aliquota_IPI = "0,00"
                                Vl_Venda = "0,00"
                            End If

                            frm_Principal.st_Status.Text = "Aguarde... Buscando Vendedor."
                            Application.DoEvents()
                            ' The vendor is again taken from the order item at position iItem.
                            tVendedor = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_VENDEDOR", "TBL_PEDIDOS_ITENS", "CD_PEDIDO = " & dgv_Pesquisa.CurrentRow.Cells("CD_PEDIDO").Value & " AND CD_ITEM = " & iItem, "", "")

                            frm_Principal.st_Status.Text = "Aguarde... Buscando Valores da Ficha Técnica Outras NF."
                            Application.DoEvents()

                            If rPesquisaNat.State = 1 Then rPesquisaNat.Close()
                            ' Description and unit come from the technical-sheet row joining the
                            ' ordered material and the chosen component. The fields are read
                            ' without a RecordCount check, so a missing row raises an error that
                            ' reaches the outer Catch and cancels the transaction.
                            tSQL = "SELECT NR_QUANTIDADE, VL_CUSTO, DS_MATERIAL_FICHA_TECNICA, DS_UNIDADE FROM DBO.SEL_MATERIAIS_FICHA_TECNICA WHERE (CD_MATERIAL = " & rDbSoma.Fields("CD_MATERIAL").Value & ") AND X_USADO_PRODUCAO = 0 AND (CD_MATERIAL_FICHA_TECNICA = " & tProduto & ")"
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rPesquisaNat, tSQL)
                            tSQL = String.Empty

                            tDescricao = rPesquisaNat.Fields("DS_MATERIAL_FICHA_TECNICA").Value
                            tUnidade = rPesquisaNat.Fields("DS_UNIDADE").Value
                            ' The line quantity is the ordered quantity divided by
                            ' Quantidade_Prod, and the total is that quantity times the
                            ' component's sale price. 10 ordered with 4 per sheet gives 2.5, and
                            ' at 8,00 a total of 20,00.
                            vQuantidade = CStr(rDbSoma.Fields("NR_QUANTIDADE").Value / CDbl(Quantidade_Prod))

                            vValor = CStr(CDbl(Vl_Venda))
                            vTotal = CStr(CDbl(vQuantidade) * CDbl(vValor))

                            rPesquisaNat.Close()

                            frm_Principal.st_Status.Text = "Aguarde... Gravando Itens Outras NF."
                            Application.DoEvents()
                            ' CD_MATERIAL gets the component, not the ordered material. Lot,
                            ' packaging and DS_OBS come from the temporary row for this user and
                            ' CD_ITEM, and PR_REDUCAO is fixed at 0. Format positions {0} to {16}
                            ' must follow the column list.
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_ITENS (CD_NOTA,            CD_ITEM,   CD_VENDEDOR,    CD_MATERIAL,         CD_USUARIO,       CD_USUARIOAT,     CD_CME,    DS_CME,     CD_TIPO_EMBALAGEM, CD_LOTE, NR_QUANTIDADE,                                  AL_ICMS,                                  PR_REDUCAO,  AL_IPI,                                  VL_UNITARIO,                                  VL_TOTAL,                                     DS_MATERIAL,       DS_UNIDADE,                   DS_INFO_ADICIONAL_NFE, DT_ATUALIZACAO)" &
                                                                           String.Format("SELECT                                  {0},    {1}, {2}, {3}, {4}, {5}, {6}, '{7}', CD_TIPO_EMBALAGEM, CD_LOTE, {8}, {9}, 0,           {10}, {11}, {12}, '{13}', '{14}', DS_OBS,                GETDATE()          FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = {15} AND CD_ITEM = {16}",
                                                                          tCodigoNota, iItem,
                                                                          tVendedor,
                                                                          tProduto,
                                                                          Codigo_Usuario,
                                                                          Codigo_Usuario,
                                                                          tNat,
                                                                          EscaparTextoSql(tCta),
                                                                      Replace(CDbl(vQuantidade), ",", "."),
                                                                      Replace(CDbl(Aliquota_ICMS), ",", "."),
                                                                      Replace(CDbl(Aliquota_IPI), ",", "."),
                                                                      Replace(CDbl(vValor), ",", "."),
                                                                      Replace(CDbl(vTotal), ",", "."),
                                                                      EscaparTextoSql(tDescricao),
                                                                      EscaparTextoSql(tUnidade),
                                                                      Codigo_Usuario,
                                                                      rDbSoma.Fields("CD_ITEM").Value))

                            System.Windows.Forms.Application.DoEvents()
                            iItem += 1
                            rPesquisaOutras.MoveNext()
                        Loop
                    End If

                    'Atualizando Tipo de Documento.
                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Tipo de Documento."
                    Application.DoEvents()
                    ' Back on the first row, its CD_TIPO_DOCUMENTO replaces the fixed 5 in the
                    ' other-note header.
                    rPesquisaOutras.MoveFirst()
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET CD_TIPODOCUMENTO = " & rPesquisaOutras.Fields("CD_TIPO_DOCUMENTO").Value & " WHERE CD_NOTA = " & tCodigoNota)

                    rPesquisaOutras = Nothing
                End If
            End If

            'OP
            Dim lOrdemProducao As Boolean = False, tOP As String = ""
            ' lOrdemProducao and lFracionamento, with the tOP and tFracionamento keys, only feed
            ' the final message. Each flag is set when its header key comes back numeric.
            Dim lFracionamento As Boolean = False, tFracionamento As String = ""

            ' Production and fractioning run only when no sales invoice line was written above,
            ' that is, when the invoice key was not numeric or no temporary rows existed. With a
            ' written invoice this whole block is skipped.
            If Not lPodeInserirImportacao Then
                ' An OP header is created only when temporary rows without a document type remain
                ' for this user.
                If Busca_Count("TMP_IMPORTAR_LANCAMENTOS", "CD_USUARIO = " & Codigo_Usuario & " AND CD_TIPO_DOCUMENTO IS NULL") > 0 Then
                    'Inserindo Cabeçalho OP
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Cabeçalho Ordem de Produção."
                    Application.DoEvents()
                    ' The OP header takes client, order, delivery and issue dates from
                    ' SEL_PEDIDOS. It starts with CD_STATUS 1 and records the order number from
                    ' tPedido in DS_OBS.
                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO (   CD_USUARIO, " &
                                                                  "           CD_USUARIOAT, " &
                                                                  "           CD_EMPRESA, " &
                                                                  "           CD_FILIAL, " &
                                                                  "           CD_STATUS, " &
                                                                  "           CD_CLIENTE, " &
                                                                  "           CD_PEDIDO, " &
                                                                  "           DS_OBS, " &
                                                                  "           DT_ENTREGA, " &
                                                                  "           DT_ENTRADA, " &
                                                                  "           DT_CADASTRO, " &
                                                                  "           DT_ATUALIZACAO)" &
                                       "Select                             " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Codigo_Empresa & ", " & Codigo_Filial & ", 1,         " &
                                               "CD_CLIENTE, CD_PEDIDO, 'IMPORTADO PEDIDO NR. " & tPedido & "', DT_ENTREGA, DT_EMISSAO,  GETDATE(),   GETDATE() FROM DBO.SEL_PEDIDOS WHERE CD_PEDIDO = " & dgv_Pesquisa.CurrentRow.Cells("CD_PEDIDO").Value)

                    tOP = Busca_Identity("TBL_ORDEM_PRODUCAO")

                    If IsNumeric(tOP) Then
                        lOrdemProducao = True
                        Dim tNomeProduto As String = ""
                        Dim rItensPedidos As New ADODB.Recordset

                        With rItensPedidos
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient
                        End With

                        tSQL = "SELECT * FROM DBO.SEL_PEDIDOS_ITENS WHERE CD_PEDIDO = " & dgv_Pesquisa.CurrentRow.Cells("CD_PEDIDO").Value
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rItensPedidos, tSQL)
                        tSQL = String.Empty
                        If rItensPedidos.RecordCount > 0 Then
                            frm_Principal.st_Status.Text = "Aguarde... Gravando Itens a Produzir OP."
                            Application.DoEvents()

                            Dim iItem As Long = 1
                            ' tNomeProduto is read once, from the first order item's
                            ' NR_QUANTIDADE, before the loop moves. It is later written as the
                            ' produced quantity of every technical-sheet row added to this OP.
                            tNomeProduto = rItensPedidos.Fields("NR_QUANTIDADE").Value

                            Do While Not rItensPedidos.EOF = True
                                ' Each order item becomes a produced-product row numbered from 1,
                                ' with NULL as lot when the order item has none. The quantity gets
                                ' the same CDbl and comma-to-point conversion as elsewhere.
                                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO (    CD_ENTRADA, " &
                                                                                             "                 CD_MATERIAL, " &
                                                                                             "                        CD_ITEM, " &
                                                                                             "        CD_LOTE, " &
                                                                                             "                                                                           CD_USUARIO, " &
                                                                                             "            CD_USUARIOAT, " &
                                                                                             "            DS_MATERIAL, " &
                                                                                             "                           DS_UNIDADE, " &
                                                                                             "                         NR_QUANTIDADE_PRODUZIDA, " &
                                                                                             "                                    DT_CADASTRO, DT_ATUALIZACAO)" &
                                   "VALUES                                               (" & tOP & ", " & rItensPedidos.Fields("CD_MATERIAL").Value & ", " & iItem & ", " & IIf(IsDBNull(rItensPedidos.Fields("CD_LOTE").Value), "NULL", rItensPedidos.Fields("CD_LOTE").Value) & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", '" & EscaparTextoSql(rItensPedidos.Fields("DS_MATERIAL").Value) & "', '" & EscaparTextoSql(rItensPedidos.Fields("DS_UNIDADE").Value) & "', " & Replace(CDbl(rItensPedidos.Fields("NR_QUANTIDADE").Value), ",", ".") & ", GETDATE(),   GETDATE())")

                                iItem += 1
                                rItensPedidos.MoveNext()
                            Loop
                        Else
                            ' An order without items cancels the transaction that holds the OP
                            ' header and leaves.
                            Transacao_Cancelar(Me)
                            Exit Sub
                        End If
                        rItensPedidos.Close() : rItensPedidos = Nothing
                        rItensPedidos = Nothing

                        '--
                        Dim tProduto As String = "", tLote As String = ""
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto a Produzir."
                        Application.DoEvents()
                        Dim rPesquisaMateriaPrima As New ADODB.Recordset

                        With rPesquisaMateriaPrima
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient
                        End With

                        ' The produced rows just written are read back. With a client cursor this
                        ' is a snapshot, so rows inserted into the same table while iterating do
                        ' not appear in it.
                        tSQL = "SELECT CD_MATERIAL, CD_ITEM, CD_LOTE, NR_QUANTIDADE_PRODUZIDA FROM DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO WHERE CD_ENTRADA = " & tOP
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rPesquisaMateriaPrima, tSQL)
                        tSQL = String.Empty
                        If rPesquisaMateriaPrima.RecordCount > 0 Then

                            Do While Not rPesquisaMateriaPrima.EOF
                                tProduto = rPesquisaMateriaPrima.Fields("CD_MATERIAL").Value
                                Dim rNat As String = rPesquisaMateriaPrima.Fields("NR_QUANTIDADE_PRODUZIDA").Value
                                ' tLote keeps the CD_ITEM of the produced row being visited. After
                                ' the loop it holds the last row's item, and that value is written
                                ' as CD_ITEM_PRODUZIDO of every consumption row.
                                tLote = rPesquisaMateriaPrima.Fields("CD_ITEM").Value

                                ' Only numeric material codes are expanded into technical-sheet
                                ' rows.
                                If IsNumeric(tProduto) Then
                                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ficha Técnica."
                                    Application.DoEvents()

                                    Dim rPesquisaFicha As New ADODB.Recordset

                                    With rPesquisaFicha
                                        .ActiveConnection = ConexaoBd.CnBanco
                                        .CursorLocation = CursorLocationEnum.adUseClient
                                    End With

                                    ' For each produced material, the technical-sheet rows flagged
                                    ' X_PRODUTO_NF = 1 and X_USADO_PRODUCAO = 0 are added as
                                    ' further produced rows of the same OP.
                                    tSQL = "SELECT * FROM DBO.SEL_MATERIAIS_FICHA_TECNICA WHERE X_PRODUTO_NF = 1 AND X_USADO_PRODUCAO = 0 AND CD_MATERIAL = " & tProduto
                                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rPesquisaFicha, tSQL)
                                    tSQL = String.Empty
                                    If rPesquisaFicha.RecordCount > 0 Then
                                        '-- Grava os Itens
                                        frm_Principal.st_Status.Text = "Aguarde... Gravando Itens de Consumo OP."
                                        Application.DoEvents()

                                        rPesquisaFicha.MoveFirst()

                                        ' Numbering continues after the rows already in the OP:
                                        ' with 2 produced rows, the first sheet row gets item 3.
                                        ' It is recomputed per produced material, so each material
                                        ' continues after the rows added before it.
                                        Dim iItemOP As Integer = Busca_Count("TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO", "CD_ENTRADA  = " & tOP) + 1
                                        Dim tNat As String = ""
                                        Do While Not rPesquisaFicha.EOF = True
                                            tNat = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_INDICE", "TBL_MATERIAIS", "CD_MATERIAL = " & rPesquisaFicha.Fields("CD_MATERIAL_FICHA_TECNICA").Value, "", "")
                                            If Not IsNumeric(tNat) Then
                                                tNat = 1
                                            Else
                                                If tNat <= 0 Then tNat = 1
                                            End If

                                            frm_Principal.st_Status.Text = "Aguarde... Buscando Custo Médio do Produto - " & rPesquisaFicha.Fields("CD_MATERIAL_FICHA_TECNICA").Value
                                            Application.DoEvents()
                                            'Função para Pesquisar o Valor do último Movimento de Entrada de Estoque do Produto.
                                            Replace(Busca_CustoMedio(rPesquisaFicha.Fields("CD_MATERIAL_FICHA_TECNICA").Value, Codigo_Filial), ",", ".")

                                            frm_Principal.st_Status.Text = "Aguarde... Importando Produto - " & rPesquisaFicha.Fields("CD_MATERIAL_FICHA_TECNICA").Value
                                            Application.DoEvents()

                                            ' Sheet rows reuse the lot of the produced row they
                                            ' came from and take tNomeProduto as quantity.
                                            ' Description and unit come from the sheet.
                                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO (    CD_ENTRADA, " &
                                                                                                    "                 CD_MATERIAL, " &
                                                                                                    "                                      CD_ITEM, " &
                                                                                                    "        CD_LOTE, " &
                                                                                                    "                                                                                                                CD_USUARIO, " &
                                                                                                    "            CD_USUARIOAT, " &
                                                                                                    "            DS_MATERIAL, " &
                                                                                                    "                                         DS_UNIDADE, " &
                                                                                                    "                                       NR_QUANTIDADE_PRODUZIDA, " &
                                                                                                    "                                                DT_CADASTRO, DT_ATUALIZACAO)" &
                                   "VALUES                                               (" & tOP & ", " & rPesquisaFicha.Fields("CD_MATERIAL_FICHA_TECNICA").Value & ", " & iItemOP & ", " & IIf(IsDBNull(rPesquisaMateriaPrima.Fields("CD_LOTE").Value), "NULL", rPesquisaMateriaPrima.Fields("CD_LOTE").Value) & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", '" & EscaparTextoSql(rPesquisaFicha.Fields("DS_MATERIAL_FICHA_TECNICA").Value) & "', '" & EscaparTextoSql(rPesquisaFicha.Fields("DS_UNIDADE").Value) & "', " & Replace(CDbl(tNomeProduto), ",", ".") & ", GETDATE(),   GETDATE())")

                                            iItemOP = iItemOP + 1
                                            rPesquisaFicha.MoveNext()
                                        Loop
                                    End If

                                    rPesquisaFicha.Close() : rPesquisaFicha = Nothing
                                    rPesquisaFicha = Nothing
                                End If

                                rPesquisaMateriaPrima.MoveNext()
                            Loop
                        Else
                            tProduto = ""
                            tLote = ""

                        End If

                        'Excluindo o Produto Trocado.
                        frm_Principal.st_Status.Text = "Aguarde... Excluindo Produto de Remessa."
                        Application.DoEvents()
                        ' The produced row numbered 1 is deleted here. Once consumption is
                        ' written, the row numbered 2 is renumbered to 1, so item 1 ends up being
                        ' the row originally written second.
                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO WHERE CD_ENTRADA = " & tOP & " AND CD_ITEM = 1")

                        'Buscando Itens do Pedido.
                        Dim rPedidosItens As New ADODB.Recordset

                        With rPedidosItens
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient
                        End With

                        tSQL = "SELECT * FROM DBO.SEL_PEDIDOS_ITENS WHERE CD_PEDIDO = " & dgv_Pesquisa.CurrentRow.Cells("CD_PEDIDO").Value
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rPedidosItens, tSQL)
                        tSQL = String.Empty
                        If rPedidosItens.RecordCount > 0 Then
                            frm_Principal.st_Status.Text = "Aguarde... Gravando Itens do Pedido para Consumo OP."
                            Application.DoEvents()
                            ' iItemOPP starts at the value Busca_MaxItem returns for this OP's
                            ' consumption rows and grows by one after each insert.
                            Dim iItemOPP As Long = Busca_MaxItem("CD_ITEM", "TBL_ORDEM_PRODUCAO_CONSUMO", "CD_ENTRADA = " & tOP)
                            Dim tNat As String = ""

                            Do While Not rPedidosItens.EOF
                                ' The material's NR_INDICE divides the quantity for
                                ' NR_QUANTIDADE_APONTADA. A non-numeric, zero or negative index
                                ' becomes 1.
                                tNat = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_INDICE", "TBL_MATERIAIS", "CD_MATERIAL = " & rPedidosItens.Fields("CD_MATERIAL").Value, "", "")
                                If Not IsNumeric(tNat) Then
                                    tNat = 1
                                Else
                                    If tNat <= 0 Then tNat = 1
                                End If

                                ' By position, VL_CUSTO_MEDIO and VL_CUSTO_TOTAL_QUANTIDADE_FT
                                ' both get the average cost and NR_QUANTIDADE_FT the ordered
                                ' quantity. NR_QUANTIDADE_APONTADA gets quantity over index, and
                                ' VL_CUSTO_TOTAL_QUANTIDADE_APONTADA cost times quantity. Cost
                                ' 2,00, quantity 12 and index 3 give 2, 12, 2, 4 and 24, and
                                ' Busca_CustoMedio runs three times per row.
                                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_CONSUMO (    CD_ENTRADA, " &
                                                                                       "                 CD_MATERIAL, " &
                                                                                       "                        CD_ITEM, " &
                                                                                       "         CD_ITEM_PRODUZIDO, " &
                                                                                       "        CD_LOTE, " &
                                                                                       "                                                                           CD_USUARIO, " &
                                                                                       "            CD_USUARIOAT, " &
                                                                                       "            DS_MATERIAL, " &
                                                                                       "                           DS_UNIDADE, " &
                                                                                       "                         VL_CUSTO_MEDIO, " &
                                                                                       "                                                                                NR_QUANTIDADE_FT, " &
                                                                                       "                                               VL_CUSTO_TOTAL_QUANTIDADE_FT, " &
                                                                                       "                                                                                  NR_QUANTIDADE_APONTADA, " &
                                                                                       "                                                           VL_CUSTO_TOTAL_QUANTIDADE_APONTADA)" &
                                                       "VALUES                                     (" & tOP & ", " & rPedidosItens.Fields("CD_MATERIAL").Value & ", " & iItemOPP & ", " & tLote & ", " & IIf(IsDBNull(rPedidosItens.Fields("CD_LOTE").Value), "NULL", rPedidosItens.Fields("CD_LOTE").Value) & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", '" & EscaparTextoSql(rPedidosItens.Fields("DS_MATERIAL").Value) & "', '" & EscaparTextoSql(rPedidosItens.Fields("DS_UNIDADE").Value) & "', " & Replace(CDbl(Busca_CustoMedio(rPedidosItens.Fields("CD_MATERIAL").Value, Codigo_Filial)), ",", ".") & ", " & Replace(CDbl(rPedidosItens.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " & Replace(CDbl(Busca_CustoMedio(rPedidosItens.Fields("CD_MATERIAL").Value, Codigo_Filial)), ",", ".") & ", " & Replace(CDbl(rPedidosItens.Fields("NR_QUANTIDADE").Value) / CDbl(tNat), ",", ".") & ", " & Replace(CDbl(Busca_CustoMedio(rPedidosItens.Fields("CD_MATERIAL").Value, Codigo_Filial)) * CDbl(rPedidosItens.Fields("NR_QUANTIDADE").Value), ",", ".") & ")")

                                iItemOPP += 1
                                rPedidosItens.MoveNext()
                            Loop
                        Else
                            Transacao_Cancelar(Me)
                            Exit Sub
                        End If
                        rPedidosItens.Close() : rPedidosItens = Nothing
                        rPedidosItens = Nothing

                        rPesquisaMateriaPrima.Close() : rPesquisaMateriaPrima = Nothing
                        rPesquisaMateriaPrima = Nothing

                        frm_Principal.st_Status.Text = "Aguarde... Zerando Quantidade Produto Produzido OP."
                        Application.DoEvents()
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO SET CD_ITEM = 1 WHERE CD_ENTRADA  = " & tOP & " AND CD_ITEM = 2")
                    End If

                    '-- Excluindo o Produto Fracionado no Consuno da OP.
                    If Busca_Count("TMP_IMPORTAR_LANCAMENTOS", "CD_USUARIO = " & Codigo_Usuario & " AND CD_TIPO_DOCUMENTO IS NULL") > 0 Then

                        ' For each temporary row, the technical-sheet component flagged
                        ' X_PRODUTO_NF = 1 is removed from this OP's consumption rows.
                        Dim rImportacao As New ADODB.Recordset

                        With rImportacao
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient
                        End With

                        tSQL = "SELECT * FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Codigo_Usuario
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rImportacao, tSQL)
                        tSQL = String.Empty
                        If rImportacao.RecordCount > 0 Then
                            rImportacao.MoveFirst()
                            Dim iItemOP As Integer = Busca_Count("TBL_ORDEM_PRODUCAO_CONSUMO", "CD_ENTRADA  = " & tOP) + 1
                            Dim tProduto As String = ""

                            Do While Not rImportacao.EOF = True
                                frm_Principal.st_Status.Text = "Aguarde... Buscando Produto Ficha Técnica Outras NF."
                                Application.DoEvents()
                                tProduto = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_MATERIAL_FICHA_TECNICA", "TBL_MATERIAIS_FICHA_TECNICA", "X_PRODUTO_NF = 1 AND X_USADO_PRODUCAO = 0 AND CD_MATERIAL = " & rImportacao.Fields("CD_MATERIAL").Value, "", "")
                                frm_Principal.st_Status.Text = "Aguarde... Excluindo Produto de Remessa."
                                Application.DoEvents()
                                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_ORDEM_PRODUCAO_CONSUMO WHERE CD_ENTRADA = " & tOP & " AND CD_MATERIAL = " & tProduto)

                                rImportacao.MoveNext()
                            Loop
                        End If
                        rImportacao.Close() : rImportacao = Nothing
                        rImportacao = Nothing
                    End If

                    ' CD_STATUS 2 is written to the OP header once its rows are complete, before
                    ' the stock procedures run.
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORDEM_PRODUCAO SET CD_STATUS = 2 WHERE CD_ENTRADA = " & tOP)

                    'Calculando o Custo Total da Produção e Atualizando.
                    frm_Principal.st_Status.Text = "Aguarde... Calculando Valor do Custo Produção."
                    Application.DoEvents()
                    ' The OP's total consumption cost is the sum of
                    ' VL_CUSTO_TOTAL_QUANTIDADE_APONTADA and is stored on produced row 1 only. A
                    ' non-numeric sum leaves that column untouched.
                    Dim tValorOP As String = Sum_Campo_Tabela("VL_CUSTO_TOTAL_QUANTIDADE_APONTADA", "TBL_ORDEM_PRODUCAO_CONSUMO", "CD_ENTRADA = " & tOP)
                    If IsNumeric(tValorOP) Then
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Valor Custo Produção."
                        Application.DoEvents()
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO SET VL_TOTAL_CUSTO_CONSUMO = " & Replace(CDbl(tValorOP), ",", ".") & " WHERE CD_ENTRADA = " & tOP & " AND CD_ITEM = 1")
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Estoque - Produto Produzido."
                    Application.DoEvents()

                    Dim rPesquisaCompra As New ADODB.Recordset

                    With rPesquisaCompra
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    ' The stock date is DT_FINALIZACAO when the branch's
                    ' TBL_CONFIGURACOES_ORDEM_PRODUCAO row has X_CALCULAR_ESTOQUE_DATA_FINALIZACAO
                    ' = 1, otherwise DT_ENTRADA. The LEFT JOIN with COALESCE makes a branch
                    ' without configuration fall back to DT_ENTRADA.
                    Dim tSQLPesquisaCompra As New System.Text.StringBuilder
                    tSQLPesquisaCompra.Append("SELECT ORDEM_PRODUCAO.CD_ENTRADA, ORDEM_PRODUCAO.CD_FILIAL, ORDEM_PRODUCAO.CD_EMPRESA, ")
                    tSQLPesquisaCompra.Append("       (CASE ")
                    tSQLPesquisaCompra.Append("           WHEN (COALESCE(CONFIG_ORDEM_PRODUCAO.X_CALCULAR_ESTOQUE_DATA_FINALIZACAO, 0) = 1) THEN ORDEM_PRODUCAO.DT_FINALIZACAO ")
                    tSQLPesquisaCompra.Append("           ELSE ORDEM_PRODUCAO.DT_ENTRADA ")
                    tSQLPesquisaCompra.Append("       END) AS DT_ENTRADA, ")
                    tSQLPesquisaCompra.Append("       OP_PRODUTO_PRODUZIDO.CD_MATERIAL, OP_PRODUTO_PRODUZIDO.CD_ID, OP_PRODUTO_PRODUZIDO.CD_LOTE ")
                    tSQLPesquisaCompra.Append("  FROM DBO.TBL_ORDEM_PRODUCAO ORDEM_PRODUCAO ")
                    tSQLPesquisaCompra.Append("  JOIN DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO OP_PRODUTO_PRODUZIDO ")
                    tSQLPesquisaCompra.Append("    ON ORDEM_PRODUCAO.CD_ENTRADA = OP_PRODUTO_PRODUZIDO.CD_ENTRADA ")
                    tSQLPesquisaCompra.Append("  LEFT JOIN TBL_CONFIGURACOES_ORDEM_PRODUCAO CONFIG_ORDEM_PRODUCAO ")
                    tSQLPesquisaCompra.Append("    ON ORDEM_PRODUCAO.CD_EMPRESA = CONFIG_ORDEM_PRODUCAO.CD_EMPRESA ")
                    tSQLPesquisaCompra.Append("   AND ORDEM_PRODUCAO.CD_FILIAL = CONFIG_ORDEM_PRODUCAO.CD_FILIAL ")
                    tSQLPesquisaCompra.Append(String.Format("WHERE ORDEM_PRODUCAO.CD_ENTRADA = {0} ", tOP))
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rPesquisaCompra, tSQLPesquisaCompra.ToString)
                    If rPesquisaCompra.RecordCount > 0 Then
                        Do While Not rPesquisaCompra.EOF
                            ' PROCEDURE_CALCULA_ESTOQUE is called once per produced row. Its
                            ' arguments are company, the constant 4, OP key, the row's CD_ID, the
                            ' date as six-digit yyMMdd text, branch and material.
                            ConexaoBd.CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & rPesquisaCompra.Fields("CD_EMPRESA").Value & ", 4," & rPesquisaCompra.Fields("CD_ENTRADA").Value & ", " & rPesquisaCompra.Fields("CD_ID").Value & ", '" & Format(rPesquisaCompra.Fields("DT_ENTRADA").Value, "yyMMdd") & "', " & rPesquisaCompra.Fields("CD_FILIAL").Value & ", " & rPesquisaCompra.Fields("CD_MATERIAL").Value)

                            ' The lot procedure runs only for produced rows whose CD_LOTE is
                            ' numeric; rows with a NULL lot skip it.
                            If IsNumeric(rPesquisaCompra.Fields("CD_LOTE").Value) Then
                                ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_LOTES " & rPesquisaCompra.Fields("CD_LOTE").Value & ", " & rPesquisaCompra.Fields("CD_MATERIAL").Value)
                            End If

                            rPesquisaCompra.MoveNext()
                        Loop
                    End If
                    rPesquisaCompra.Close()
                    rPesquisaCompra = Nothing
                    rPesquisaCompra = Nothing

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Estoque - Consumo."
                    Application.DoEvents()

                    Dim rPesquisaCompraDemais As New ADODB.Recordset

                    With rPesquisaCompraDemais
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    Dim tSQLPesquisaCompraDemais As New System.Text.StringBuilder
                    tSQLPesquisaCompraDemais.Append("SELECT ORDEM_PRODUCAO.CD_ENTRADA, ORDEM_PRODUCAO.CD_FILIAL, ORDEM_PRODUCAO.CD_EMPRESA, ")
                    tSQLPesquisaCompraDemais.Append("       (CASE ")
                    tSQLPesquisaCompraDemais.Append("           WHEN (COALESCE(CONFIG_ORDEM_PRODUCAO.X_CALCULAR_ESTOQUE_DATA_FINALIZACAO, 0) = 1) THEN ORDEM_PRODUCAO.DT_FINALIZACAO ")
                    tSQLPesquisaCompraDemais.Append("           ELSE ORDEM_PRODUCAO.DT_ENTRADA ")
                    tSQLPesquisaCompraDemais.Append("       END) AS DT_ENTRADA, ")
                    tSQLPesquisaCompraDemais.Append("       ORDEM_PRODUCAO_CONSUMO.CD_ID, ORDEM_PRODUCAO_CONSUMO.CD_MATERIAL ")
                    tSQLPesquisaCompraDemais.Append("  FROM DBO.TBL_ORDEM_PRODUCAO ORDEM_PRODUCAO ")
                    tSQLPesquisaCompraDemais.Append("  JOIN DBO.TBL_ORDEM_PRODUCAO_CONSUMO ORDEM_PRODUCAO_CONSUMO ")
                    tSQLPesquisaCompraDemais.Append("    ON ORDEM_PRODUCAO.CD_ENTRADA = ORDEM_PRODUCAO_CONSUMO.CD_ENTRADA ")
                    tSQLPesquisaCompraDemais.Append("  LEFT JOIN TBL_CONFIGURACOES_ORDEM_PRODUCAO CONFIG_ORDEM_PRODUCAO ")
                    tSQLPesquisaCompraDemais.Append("    ON ORDEM_PRODUCAO.CD_EMPRESA = CONFIG_ORDEM_PRODUCAO.CD_EMPRESA ")
                    tSQLPesquisaCompraDemais.Append("   AND ORDEM_PRODUCAO.CD_FILIAL = CONFIG_ORDEM_PRODUCAO.CD_FILIAL ")
                    tSQLPesquisaCompraDemais.Append(String.Format("WHERE ORDEM_PRODUCAO.CD_ENTRADA = {0} ", tOP))
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rPesquisaCompraDemais, tSQLPesquisaCompraDemais.ToString)
                    If rPesquisaCompraDemais.RecordCount > 0 Then
                        Do While Not rPesquisaCompraDemais.EOF
                            ' Consumption rows go through the same procedure with the constant 46
                            ' and the same date choice, with no lot recalculation.
                            ConexaoBd.CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & rPesquisaCompraDemais.Fields("CD_EMPRESA").Value & ", 46," & rPesquisaCompraDemais.Fields("CD_ENTRADA").Value & ", " & rPesquisaCompraDemais.Fields("CD_ID").Value & ", '" & Format(rPesquisaCompraDemais.Fields("DT_ENTRADA").Value, "yyMMdd") & "', " & rPesquisaCompraDemais.Fields("CD_FILIAL").Value & ", " & rPesquisaCompraDemais.Fields("CD_MATERIAL").Value)
                            rPesquisaCompraDemais.MoveNext()
                        Loop
                    End If
                    rPesquisaCompraDemais.Close()
                    rPesquisaCompraDemais = Nothing
                    rPesquisaCompraDemais = Nothing
                End If

                ' Fractioning is considered whenever this user has temporary rows, under the same
                ' no-invoice-line condition as the OP.
                If Busca_Count("TMP_IMPORTAR_LANCAMENTOS", "CD_USUARIO = " & Codigo_Usuario) > 0 Then
                    Dim lProdutoFracionado As Boolean = False
                    Dim tProduto As String = "", tDescricao As String = "", tUnidade As String = ""
                    Dim rProdutos As New ADODB.Recordset

                    With rProdutos
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    tSQL = "SELECT * FROM DBO.SEL_PEDIDOS_ITENS WHERE CD_PEDIDO = " & dgv_Pesquisa.CurrentRow.Cells("CD_PEDIDO").Value
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rProdutos, tSQL)
                    tSQL = String.Empty
                    If rProdutos.RecordCount > 0 Then
                        '-- verificar se tem Produto a Ser Fracionada.
                        Do While Not rProdutos.EOF
                            '-- Verifica se o Material tem Material de Origem.
                            frm_Principal.st_Status.Text = "Aguarde... Buscando Produto Principal Ficha Técnica."
                            Application.DoEvents()
                            tProduto = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_MATERIAL_FICHA_TECNICA", "TBL_MATERIAIS_FICHA_TECNICA", "X_PRODUTO_NF = 1 AND X_USADO_PRODUCAO = 0 AND CD_MATERIAL = " & rProdutos.Fields("CD_MATERIAL").Value, "", "")

                            frm_Principal.st_Status.Text = "Aguarde... Verificando se Produto é Fracionado."
                            Application.DoEvents()
                            ' lProdutoFracionado becomes True as soon as any order item's sheet
                            ' component has a numeric CD_MATERIAL_FRACIONADO in TBL_MATERIAIS. It
                            ' is never reset inside the loop.
                            If IsNumeric(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_MATERIAL_FRACIONADO", "TBL_MATERIAIS", "CD_MATERIAL = " & tProduto, "", "")) Then
                                lProdutoFracionado = True
                            End If
                            rProdutos.MoveNext()
                        Loop
                    End If

                    rProdutos.Close() : rProdutos = Nothing
                    If lProdutoFracionado Then
                        '-- Gera Entrada e Saida de Produtos a Fracionar.
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Cabeçalho Fracionamento."
                        Application.DoEvents()
                        ' The fractioning header takes the server date from
                        ' Busca_DataHora_Servidor, formatted as yyyy/MM/dd and converted with
                        ' style 102. It starts with CD_STATUS 1 until it is set to 2 after the
                        ' entry and exit passes.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FRACIONAMENTO_PRODUCAO (   CD_USUARIO, " &
                                                                             "            CD_USUARIOAT, " &
                                                                             "            CD_EMPRESA, " &
                                                                             "            CD_FILIAL, " &
                                                                             "            CD_STATUS, " &
                                                                             "            DS_OBS, " &
                                                                             "                           DT_LANCAMENTO, " &
                                                                             "                                    DT_CADASTRO, DT_ATUALIZACAO)" &
                                                    "SELECT                                     " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Codigo_Empresa & ", " & Codigo_Filial & ", 1,         " &
                                                            "'IMPORTADO PEDIDO NR.' CD_PEDIDO, CONVERT(DATETIME, '" & Format(Busca_DataHora_Servidor(1), "yyyy/MM/dd") & "', 102), GETDATE(),   GETDATE() FROM DBO.SEL_PEDIDOS WHERE CD_PEDIDO = " & dgv_Pesquisa.CurrentRow.Cells("CD_PEDIDO").Value)

                        tFracionamento = Busca_Identity("TBL_FRACIONAMENTO_PRODUCAO")

                        ' Entry and exit rows are written only when the fractioning key is
                        ' numeric, and lFracionamento is set only then.
                        If IsNumeric(tFracionamento) Then
                            lFracionamento = True
                            Dim rItensPedidos As New ADODB.Recordset

                            With rItensPedidos
                                .ActiveConnection = ConexaoBd.CnBanco
                                .CursorLocation = CursorLocationEnum.adUseClient
                            End With

                            tSQL = "SELECT * FROM DBO.SEL_PEDIDOS_ITENS WHERE CD_PEDIDO = " & dgv_Pesquisa.CurrentRow.Cells("CD_PEDIDO").Value
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rItensPedidos, tSQL)
                            tSQL = String.Empty
                            If rItensPedidos.RecordCount > 0 Then
                                '-- Verificar se tem Produto a Ser Fracionada.
                                Dim iItem As Long = 1

                                Do While Not rItensPedidos.EOF
                                    frm_Principal.st_Status.Text = "Aguarde... Verificando se Produto é Fracionado."
                                    Application.DoEvents()
                                    tProduto = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_MATERIAL_FICHA_TECNICA", "TBL_MATERIAIS_FICHA_TECNICA", "X_PRODUTO_NF = 1 AND X_USADO_PRODUCAO = 0 AND CD_MATERIAL = " & rItensPedidos.Fields("CD_MATERIAL").Value, "", "")
                                    ' Only items whose sheet component has a fractioned material
                                    ' produce an entry row. The entry is for the component itself,
                                    ' numbered from 1 by iItem.
                                    If IsNumeric(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_MATERIAL_FRACIONADO", "TBL_MATERIAIS", "CD_MATERIAL = " & tProduto, "", "")) Then
                                        tDescricao = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_MATERIAL", "TBL_MATERIAIS", "CD_MATERIAL = " & tProduto, "", "")
                                        tUnidade = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_ABREVIATURA", "SEL_MATERIAIS", "CD_MATERIAL = " & tProduto, "", "")

                                        frm_Principal.st_Status.Text = "Aguarde... Gravando Fracionamento Entrada."
                                        Application.DoEvents()
                                        ' The entry cost is the component's average cost, and the
                                        ' total is that cost times the ordered quantity, so 10 at
                                        ' 3,00 gives 30,00.
                                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FRACIONAMENTO_PRODUCAO_ENTRADA (   " &
                                                              " CD_FRACIONAMENTO, " &
                                                              "         CD_MATERIAL, " &
                                                              "                     CD_ITEM, " &
                                                              "        CD_LOTE, " &
                                                              "                                                                           CD_USUARIO, " &
                                                              "            CD_USUARIOAT, " &
                                                              "           DS_MATERIAL, " &
                                                              "                     DS_UNIDADE, " &
                                                              "                             NR_QUANTIDADE, " &
                                                              "                             VL_CUSTO_UNITARIO, " &
                                                              "                                                     VL_CUSTO_TOTAL, " &
                                                              "                                                             DT_CADASTRO, DT_ATUALIZACAO)" &
                                "VALUES                                             (" & tFracionamento & ", " & tProduto & ", " & iItem & ", " & IIf(IsDBNull(rItensPedidos.Fields("CD_LOTE").Value), "NULL", rItensPedidos.Fields("CD_LOTE").Value) & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", '" & EscaparTextoSql(tDescricao) & "', '" & EscaparTextoSql(tUnidade) & "', " & Replace(CDbl(rItensPedidos.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " & Replace(CDbl(Busca_CustoMedio(tProduto, Codigo_Filial)), ",", ".") & ", " & Replace(CDbl(Busca_CustoMedio(tProduto, Codigo_Filial)) * CDbl(rItensPedidos.Fields("NR_QUANTIDADE").Value), ",", ".") & ", GETDATE(),   GETDATE())")
                                        iItem += 1
                                    End If

                                    rItensPedidos.MoveNext()
                                Loop
                            Else
                                ' An order without items cancels the transaction holding the
                                ' fractioning header and leaves.
                                Transacao_Cancelar(Me)
                                Exit Sub
                            End If

                            ' The item list is closed and read again from the start for the exit
                            ' pass.
                            rItensPedidos.Close()

                            'Gravando Fracionamento Saída.
                            If rItensPedidos.State = 1 Then rItensPedidos.Close()
                            tSQL = "SELECT * FROM DBO.SEL_PEDIDOS_ITENS WHERE CD_PEDIDO = " & dgv_Pesquisa.CurrentRow.Cells("CD_PEDIDO").Value
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rItensPedidos, tSQL)
                            tSQL = String.Empty
                            ' iItemSaida numbers exit rows from 1, independently of the entry
                            ' numbering, counting only items that have a fractioned material.
                            If rItensPedidos.RecordCount > 0 Then
                                Dim iItemSaida As Long = 1
                                Dim tProdutoFracionado As String = "", tDescricaoFracionado As String = "", tUnidadeFracionado As String = "", tDensidade As String = ""

                                Do While Not rItensPedidos.EOF
                                    frm_Principal.st_Status.Text = "Aguarde... Verificando se Produto é Fracionado."
                                    Application.DoEvents()
                                    tProduto = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_MATERIAL_FICHA_TECNICA", "TBL_MATERIAIS_FICHA_TECNICA", "X_PRODUTO_NF = 1 AND X_USADO_PRODUCAO = 0 AND CD_MATERIAL = " & rItensPedidos.Fields("CD_MATERIAL").Value, "", "")
                                    ' The exit row is for the fractioned material. Its quantity is
                                    ' the ordered quantity divided by the component's
                                    ' NR_DENSIDADE, so 10 with density 0,8 gives 12.5.
                                    tProdutoFracionado = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_MATERIAL_FRACIONADO", "TBL_MATERIAIS", "CD_MATERIAL = " & tProduto, "", "")
                                    tDensidade = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_DENSIDADE", "TBL_MATERIAIS", "CD_MATERIAL = " & tProduto, "", "")
                                    If IsNumeric(tProdutoFracionado) Then
                                        tDescricaoFracionado = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_MATERIAL", "TBL_MATERIAIS", "CD_MATERIAL = " & tProdutoFracionado, "", "")
                                        tUnidadeFracionado = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_ABREVIATURA", "SEL_MATERIAIS", "CD_MATERIAL = " & tProdutoFracionado, "", "")

                                        frm_Principal.st_Status.Text = "Aguarde... Gravando Fracionamento Saída."
                                        Application.DoEvents()
                                        ' VL_CUSTO_TOTAL multiplies the fractioned material's
                                        ' average cost by the undivided ordered quantity, e.g. 10
                                        ' at 2,00 gives 20,00. A non-numeric density makes CDbl
                                        ' throw, and the outer Catch cancels the transaction.
                                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FRACIONAMENTO_PRODUCAO_SAIDA (    CD_FRACIONAMENTO, " &
                                                              "         CD_MATERIAL, " &
                                                              "               CD_ITEM, " &
                                                              "        CD_LOTE, " &
                                                              "                                                                           CD_USUARIO, " &
                                                              "            CD_USUARIOAT, " &
                                                              "           DS_MATERIAL, " &
                                                              "                DS_UNIDADE, " &
                                                              "                        NR_QUANTIDADE, " &
                                                              "                                                                       VL_CUSTO_UNITARIO, " &
                                                              "                                                                   VL_CUSTO_TOTAL, " &
                                                              "                                                                                                         DT_CADASTRO, DT_ATUALIZACAO)" &
                                "VALUES                                           (" & tFracionamento & ", " & tProdutoFracionado & ", " & iItemSaida & ", " & IIf(IsDBNull(rItensPedidos.Fields("CD_LOTE").Value), "NULL", rItensPedidos.Fields("CD_LOTE").Value) & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", '" & EscaparTextoSql(tDescricaoFracionado) & "', '" & EscaparTextoSql(tUnidadeFracionado) & "', " & Replace(CDbl(rItensPedidos.Fields("NR_QUANTIDADE").Value) / CDbl(tDensidade), ",", ".") & ", " & Replace(CDbl(Busca_CustoMedio(tProdutoFracionado, Codigo_Filial)), ",", ".") & ", " & Replace(CDbl(Busca_CustoMedio(tProdutoFracionado, Codigo_Filial)) * CDbl(rItensPedidos.Fields("NR_QUANTIDADE").Value), ",", ".") & ", GETDATE(),   GETDATE())")
                                        iItemSaida += 1
                                    End If

                                    rItensPedidos.MoveNext()
                                Loop
                            Else
                                Transacao_Cancelar(Me)
                                Exit Sub
                            End If

                            rItensPedidos.Close()
                            rItensPedidos = Nothing
                        End If

                        'Atualizando o Status para Finalizado.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FRACIONAMENTO_PRODUCAO SET CD_STATUS = 2 WHERE CD_FRACIONAMENTO = " & tFracionamento)


                        'Atualizando Estoque - Fracionamento Entrada.
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Estoque - Fracionamento Entrada."
                        Application.DoEvents()

                        Dim rPesquisaCompra As New ADODB.Recordset

                        With rPesquisaCompra
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient
                        End With
                        ' Entry rows are joined to their header to get company, branch and
                        ' DT_LANCAMENTO for the stock call.
                        tSQL = "SELECT DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_FRACIONAMENTO, " &
                                      "DBO.TBL_FRACIONAMENTO_PRODUCAO_ENTRADA.CD_ID, " &
                                      "DBO.TBL_FRACIONAMENTO_PRODUCAO_ENTRADA.CD_LOTE, " &
                                      "DBO.TBL_FRACIONAMENTO_PRODUCAO.DT_LANCAMENTO, " &
                                      "DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_FILIAL, " &
                                      "DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_EMPRESA, " &
                                      "DBO.TBL_FRACIONAMENTO_PRODUCAO_ENTRADA.CD_MATERIAL " &
                               "FROM DBO.TBL_FRACIONAMENTO_PRODUCAO INNER JOIN " &
                                      "DBO.TBL_FRACIONAMENTO_PRODUCAO_ENTRADA ON " &
                                      "DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_FRACIONAMENTO = DBO.TBL_FRACIONAMENTO_PRODUCAO_ENTRADA.CD_FRACIONAMENTO " &
                               "WHERE(DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_FRACIONAMENTO = " & tFracionamento & ")"

                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rPesquisaCompra, tSQL)
                        tSQL = String.Empty
                        If rPesquisaCompra.RecordCount > 0 Then
                            Do While Not rPesquisaCompra.EOF
                                ' Each entry row calls PROCEDURE_CALCULA_ESTOQUE with the constant
                                ' 5 and the date as yyMMdd. The lot procedure follows when CD_LOTE
                                ' is numeric.
                                ConexaoBd.CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & rPesquisaCompra.Fields("CD_EMPRESA").Value & ", 5," & rPesquisaCompra.Fields("CD_FRACIONAMENTO").Value & ", " & rPesquisaCompra.Fields("CD_ID").Value & ", '" & Format(rPesquisaCompra.Fields("DT_LANCAMENTO").Value, "yyMMdd") & "', " & rPesquisaCompra.Fields("CD_FILIAL").Value & ", " & rPesquisaCompra.Fields("CD_MATERIAL").Value)

                                If IsNumeric(rPesquisaCompra.Fields("CD_LOTE").Value) Then
                                    ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_LOTES " & rPesquisaCompra.Fields("CD_LOTE").Value & ", " & rPesquisaCompra.Fields("CD_MATERIAL").Value)
                                End If

                                rPesquisaCompra.MoveNext()
                            Loop
                        End If
                        rPesquisaCompra.Close()
                        rPesquisaCompra = Nothing
                        rPesquisaCompra = Nothing

                        'Atualizando Estoque - Fracionamento Saída.
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Estoque - Fracionamento Saída."
                        Application.DoEvents()

                        Dim rPesquisaCompraDemais As New ADODB.Recordset

                        With rPesquisaCompraDemais
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient
                        End With
                        tSQL = "SELECT DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_FRACIONAMENTO, " &
                                      "DBO.TBL_FRACIONAMENTO_PRODUCAO_SAIDA.CD_ID, " &
                                      "DBO.TBL_FRACIONAMENTO_PRODUCAO.DT_LANCAMENTO, " &
                                      "DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_FILIAL, " &
                                      "DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_EMPRESA, " &
                                      "DBO.TBL_FRACIONAMENTO_PRODUCAO_SAIDA.CD_MATERIAL " &
                               "FROM DBO.TBL_FRACIONAMENTO_PRODUCAO INNER JOIN " &
                                      "DBO.TBL_FRACIONAMENTO_PRODUCAO_SAIDA ON " &
                                      "DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_FRACIONAMENTO = DBO.TBL_FRACIONAMENTO_PRODUCAO_SAIDA.CD_FRACIONAMENTO " &
                               "WHERE(DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_FRACIONAMENTO = " & tFracionamento & ")"

                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rPesquisaCompraDemais, tSQL)
                        tSQL = String.Empty
                        If rPesquisaCompraDemais.RecordCount > 0 Then
                            Do While Not rPesquisaCompraDemais.EOF
                                ' Exit rows use the constant 47. The exit query selects no
                                ' CD_LOTE, so there is no lot recalculation.
                                ConexaoBd.CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & rPesquisaCompraDemais.Fields("CD_EMPRESA").Value & ", 47," & rPesquisaCompraDemais.Fields("CD_FRACIONAMENTO").Value & ", " & rPesquisaCompraDemais.Fields("CD_ID").Value & ", '" & Format(rPesquisaCompraDemais.Fields("DT_LANCAMENTO").Value, "yyMMdd") & "', " & rPesquisaCompraDemais.Fields("CD_FILIAL").Value & ", " & rPesquisaCompraDemais.Fields("CD_MATERIAL").Value)

                                rPesquisaCompraDemais.MoveNext()
                            Loop
                        End If
                        rPesquisaCompraDemais.Close()
                        rPesquisaCompraDemais = Nothing
                        rPesquisaCompraDemais = Nothing
                    End If
                End If
            End If

            ' When Transacao_Finalizar returns False the handler ends. The tax update, payment
            ' copy, volumes and opening of the invoice form happen only after it returns True.
            If Not Transacao_Finalizar(Me) Then Exit Sub

            If IsNumeric(tCodigoNota) Then
                ' AtualizarImpostos receives tCodigoNota as an Integer. When an other note was
                ' generated, that is the TBL_NOTAS_EMITIDAS key.
                Me.AtualizarImpostos(CInt(tCodigoNota))
            End If

            'Caso tenha tido comissão faz o encontro de contas.
            If IsNumeric(tImportacao) Then
                ' Payments registered on the order (origin Pedido, type Receber, order
                ' tImportacao) are copied to origin NotaFiscal under tCodigoNota. This runs only
                ' while tImportacao is numeric, so it is skipped when the other-note branch
                ' cleared it.
                Dim tipo As Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento = Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento.Receber
                Dim origem As Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento = Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Pedido
                Dim servicoPagamento As New Mivorio.Empresarial.Negocios.Faturamento.PagamentoLancamentoServico(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia,
                                                                                            origem,
                                                                                            tipo,
                                                                                            CInt(tImportacao))
                servicoPagamento.CopiarPagamentos(Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.NotaFiscal,
                                                  CInt(tCodigoNota), False)
            End If

            ' The success message appears before the volume and order-number updates below, which
            ' run after the commit.
            MsgBox("IMPORTAÇÃO GERADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

            'Inserindo Numero de Volumes no Cabeçalho.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Volumes."
            Application.DoEvents()
            Dim rPesqVolumes As New ADODB.Recordset
            With rPesqVolumes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            ' Volumes are read by tPedido. When rows exist, they replace the invoice's
            ' NR_QUANTIDADE and weights and append a Volumes list to DS_OBS.
            tSQL = "SELECT * FROM DBO.TBL_PEDIDOS_ITENS_VOLUMES WHERE CD_PEDIDO = " & tPedido
            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rPesqVolumes, tSQL)
            tSQL = String.Empty
            If rPesqVolumes.RecordCount > 0 Then
                Dim tVol As String = "", nVol As String = CStr(0), nPesoBruto As String = CStr(0), nPesoLiquido As String = CStr(0)
                Do While Not rPesqVolumes.EOF = True
                    ' Each row appends its kind, the quantity in parentheses and a comma to tVol,
                    ' e.g. CAIXA (2),PALETE (1), and the trailing comma is cut afterwards.
                    tVol &= rPesqVolumes.Fields("DS_ESPECIE_VOLUME").Value & " (" & rPesqVolumes.Fields("NR_QUANTIDADE_VOLUME").Value & ")" & ","
                    ' nVol and the weight totals are Strings, but adding a Double makes VB add
                    ' numerically and store the sum back as text: 0 plus 2 gives 2, then plus 1
                    ' gives 3.
                    nVol += CDbl(rPesqVolumes.Fields("NR_QUANTIDADE_VOLUME").Value)
                    nPesoBruto += CDbl(rPesqVolumes.Fields("NR_PESO_BRUTO_VOLUME").Value)
                    nPesoLiquido += CDbl(rPesqVolumes.Fields("NR_PESO_LIQUIDO_VOLUME").Value)
                    rPesqVolumes.MoveNext()
                Loop
                ' Taking Len minus one characters drops the final comma, and a space is appended,
                ' so the text ends in PALETE (1) followed by a space.
                tVol = Mid(tVol, 1, Len(tVol) - 1) & " "

                'Inserindo Volumes na OBS.
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Observação da Nota Fiscal."
                Application.DoEvents()
                ' The update targets Codigo_Pesquisado, the sales invoice key, not tCodigoNota.
                ' ISNULL lets text be appended to an empty DS_OBS, and EscaparTextoSql doubles
                ' quotes in the volume kinds.
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_QUANTIDADE = " & Replace(CDbl(nVol), ",", ".") & ", NR_PESO_BRUTO = " & Replace(CDbl(nPesoBruto), ",", ".") & ", NR_PESO_LIQUIDO = " & Replace(CDbl(nPesoLiquido), ",", ".") & ", DS_OBS = ISNULL(DS_OBS, '') + 'Volumes: " & EscaparTextoSql(tVol) & "' WHERE CD_LANCAMENTO = " & Variaveis.Codigo_Pesquisado)
            End If

            '-- Salva o Numero do Pedido no Campo Cd_Pedido.
            rPesqVolumes.Close() : rPesqVolumes = Nothing
            rPesqVolumes = Nothing

            ' A positive Codigo_Pesquisado gets the order number stored on the invoice. frm_Nome
            ' is set to CHAMOU_CADASTRO before frm_Notas_Faturamento is passed to CentraMDIFilho
            ' with frm_Principal.
            If Codigo_Pesquisado > 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Código de Pedido na Nota Fiscal."
                Application.DoEvents()
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_PEDIDO = " & tPedido & " WHERE CD_LANCAMENTO = " & Codigo_Pesquisado)
                Variaveis.frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Notas_Faturamento)
            End If

            '-- Mostrando Mensagem.
            Dim tMsg As String = ""

            ' The summary lists only documents whose keys came back numeric. When the text stays
            ' empty, no second message is shown.
            If lGerouRegistro = True Then
                tMsg = tMsg & "Foi Gerado um Lançamento em Outras Notas Fiscais: " & tCodigoNota & vbNewLine
            End If

            If lOrdemProducao = True Then
                tMsg = tMsg & "Foi Gerado um Lançamento em Ordem de Producao: " & tOP & vbNewLine
            End If

            If lFracionamento = True Then
                tMsg = tMsg & "Foi Gerado um Lançamento de Fracionamento de Estoque: " & tFracionamento
            End If

            If Not Trim(tMsg) = "" Then
                MsgBox(tMsg, MsgBoxStyle.Information, My.Application.Info.Title)
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Transacao_Cancelar runs inside its own Try, so a failure while cancelling does not
            ' replace the original error that is passed to Trata_Erros with the method name.
            Try
                Transacao_Cancelar(Me)
            Catch
            End Try
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Nothing and DBNull become an empty string; anything else goes through CStr and every single
    ''' quote is doubled, so D'AGUA becomes D''AGUA. Only quotes are changed, and the caller still
    ''' writes the enclosing quotes around the result.
    ''' </summary>
    Private Shared Function EscaparTextoSql(valor As Object) As String
        If valor Is Nothing OrElse IsDBNull(valor) Then Return String.Empty
        Return CStr(valor).Replace("'", "''")
    End Function

End Class
