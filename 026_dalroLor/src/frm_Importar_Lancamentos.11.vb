' Turns a selected sales order, together with the lines the current user has staged in
' TMP_IMPORTAR_LANCAMENTOS, into a new quote. Control runs in this order: form validation and
' confirmation, reading the quote settings and statuses, copying the header from TBL_PEDIDOS into
' TBL_ORCAMENTOS, and fetching the new identity. It then walks the staged rows, sending each one
' to the quote items or quote services. When a new source order code shows up, that order is
' finalized and its discount, freight and other amounts are added to the quote. At the end,
' installments are copied when only one source order is involved, totals and tax bases are
' recalculated, and the new code is left in Codigo_Pesquisado. Shared state lives in outer fields
' such as Cod_CME, the Aliquota_* values, Al_PIS and Al_COFINS, which are set here for the
' calculations that follow.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.FileIO
Imports System.Reflection
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Design.ViewModels
Imports dalroLor.BD

Partial Public Class frm_Importar_Lancamentos
    Inherits System.Windows.Forms.Form

#Region " Gera Orçamentos "

    ''' <summary>
    ''' Builds one quote from the order whose code is shown in lbl_Codigo plus the staged rows of
    ''' Codigo_Usuario. No result is returned; the caller reads Codigo_Pesquisado.
    ''' </summary>
    Private Sub Gera_Orcamentos()

        ' Any exception raised in the steps below, including a CInt, CLng or CBool conversion of
        ' bad text, ends the method in the Catch at the bottom.
        Try

            ' Without a numeric order code the method exits silently. That code is concatenated
            ' into the header SELECT and passed through CInt for the installment copy, so it must
            ' be a number.
            If Not IsNumeric(lbl_Codigo.Text) Then
                Exit Sub
            End If

            ' Each required code is checked one after another. A failure only flags its control
            ' through Provider_Erro and does not exit, so every missing field is marked in one
            ' pass before the single check further down.
            If Not IsNumeric(txt_Cliente.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Carteira.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_FrPagto.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Vendedor.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Frete.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            'Não Verificar se não Gerar Produto
            If X_Natureza_Produto.Checked = False Then

                ' The product nature code must be typed only when X_Natureza_Produto is unchecked.
                ' When it is checked, the code is looked up for each material from TBL_MATERIAIS
                ' inside the item loop.
                If Not IsNumeric(txt_CME.Text) Then

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza de Estoque é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If

            End If

            'Não Verificar se não Gerar Serviço
            If X_Natureza_Servico.Checked = False Then

                ' Same rule for services: txt_CME_Servico is required only while
                ' X_Natureza_Servico is unchecked.
                If Not IsNumeric(txt_CME_Servico.Text) Then

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Servico, "Código da Natureza de Estoque do Serviço é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If

            End If

            ' Verifica_ErrorProvider returning True means some control on this form still carries
            ' an error. The user is warned, focus moves to a flagged control, and the method
            ' leaves before any database write.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then

                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub

            End If

            '***********************************************************************************************
            '*** Confirma Processamento
            '***********************************************************************************************
            If MsgBox("Confirma Importação do Pedido?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                ' DefaultButton2 makes No the default answer, so pressing Enter cancels. Nothing
                ' has been written yet at this point.
                Exit Sub
            End If
            '***********************************************************************************************
            Dim XCD_Status_Padrao As String = ""
            ' Feeds CD_STATUS_SITUACAO of the new header. If it stays empty or is not numeric, the
            ' insert writes NULL instead.
            Dim Cd_Status_Rg_Atualizada As String = ""
            Dim Ds_Sql As DataSet = New DataSet

            ' Only the first row of the first table is read. CBool converts the text of each flag
            ' column, so a value that is neither a boolean word nor a number, such as the empty
            ' text of a NULL column, throws and ends in the Catch.
            Ds_Sql = Get_Configuracoes_Orcamentos()

            If Ds_Sql.Tables.Count > 0 Then
                If Ds_Sql.Tables(0).Rows.Count > 0 Then

                    XCD_Status_Padrao = Ds_Sql.Tables(0).Rows(0).Item("CD_STATUS_PADRAO").ToString
                    X_Exportar_Obs_Item_Orcamento = CBool(Ds_Sql.Tables(0).Rows(0).Item("X_EXPORTAR_OBS_ITEM").ToString)
                    X_Regra_OBS_Gerar_NF = CBool(Ds_Sql.Tables(0).Rows(0).Item("X_ATUALIZA_REGRA_OBS_GERAR_NF").ToString)
                    Cd_Status_Rg_Atualizada = Ds_Sql.Tables(0).Rows(0).Item("CD_STATUS_SITUACAO").ToString
                End If
            End If

            ' Falls back to status "1" when the settings have no row or CD_STATUS_PADRAO is not
            ' numeric.
            If Not IsNumeric(XCD_Status_Padrao) Then
                XCD_Status_Padrao = "1"
            End If

            '***********************************************************************************************
            '*** Define o Status de Finalização do Pedido
            '***********************************************************************************************
            Dim Cd_Status_Finalizada As String = ""
            ' Only the order import (cmb_Tipo index 0) looks up a finalization status. Any other
            ' index keeps the empty value and later gets the "2" fallback.
            If cmb_Tipo.SelectedIndex = 0 Then

                frm_Principal.st_Status.Text = "Buscando Status de Finalização."
                ' DoEvents lets the status bar repaint while this method holds the UI thread. It
                ' also lets other queued UI input run before the next database call.
                Application.DoEvents()

                ' A count of zero rows flagged X_FINALIZACAO = 1 stops the import. Without this
                ' stop, source orders would later be updated to a status that does not exist.
                If Busca_Count("TBL_STATUS_GLOBAL", "X_FINALIZACAO = 1") <= 0 Then

                    MsgBox("Nenhum Status de Finalização Configurado!" & vbCrLf &
                           "Verifique o Cadastro de Status Global." & vbCrLf &
                           "[Menu / Faturamento / Cadastros / Status]", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    Exit Sub

                End If

                ' Reads CD_STATUS from a TBL_STATUS_GLOBAL row with X_FINALIZACAO = 1. This is the
                ' status written to every source order handled in the loop.
                Cd_Status_Finalizada = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name,
                                                        Me.Name,
                                                        "CD_STATUS",
                                                        "TBL_STATUS_GLOBAL",
                                                        "X_FINALIZACAO = 1", "", "")

            End If

            ' If the lookup returned nothing numeric, or cmb_Tipo is not 0, status "2" is used
            ' when source orders are updated.
            If Not IsNumeric(Cd_Status_Finalizada) Then
                Cd_Status_Finalizada = "2"
            End If
            '***********************************************************************************************

            st_Pesquisa.Text = "Aguarde... Gerando Dados do Orçamento - Cabeçalho."
            ' Repaints the progress text before the header insert.
            Application.DoEvents()

            ' The header is copied only for the order import. The INSERT ... SELECT reads the
            ' lbl_Codigo order and mixes its columns with values from the form.
            If cmb_Tipo.SelectedIndex = 0 Then

                ' Branch, company, dates, quantities, weights and CD_OBRA come from the order.
                ' Payment form, wallet, freight, seller, client and status come from the form or
                ' the settings. CD_ORIGEM_DADOS is fixed at 4 and DS_IMPOSTOS at 'A COMBINAR'.
                ' DT_ENTREGA falls back to DT_EMISSAO and DS_VALIDADE to '30 Dias'. A blank
                ' txt_Transportador becomes NULL; otherwise CLng normalizes it, so "0012" is
                ' written as 12 and non-numeric text throws.
                CnBanco.Execute("INSERT INTO DBO.TBL_ORCAMENTOS (" &
                                   "CD_FILIAL, " &
                                   "CD_EMPRESA, " &
                                   "CD_FORMA_PAGAMENTO, " &
                                   "CD_CARTEIRA, " &
                                   "CD_STATUS_SITUACAO, " &
                                   "CD_FRETE, " &
                                   "CD_USUARIO, " &
                                   "CD_USUARIOAT, " &
                                   "CD_STATUS, " &
                                   "CD_VENDEDOR, " &
                                   "CD_VENDEDOR_INDICADOR, " &
                                   "CD_ORIGEM_DADOS, " &
                                   "DT_EMISSAO, " &
                                   "DT_ENTREGA, " &
                                   "DT_CADASTRO, " &
                                   "DT_ATUALIZACAO, " &
                                   "CD_ENTIDADE, " &
                                   "CD_TRANSPORTADOR, " &
                                   "CD_PRAZO_ENTREGA, " &
                                   "DS_IMPOSTOS, " &
                                   "DS_VALIDADE, " &
                                   "NR_QUANTIDADE, " &
                                   "NR_PESO_BRUTO, " &
                                   "NR_PESO_LIQUIDO, " &
                                   "CD_OBRA" &
                                   ")" &
                                "SELECT " &
                                   "CD_FILIAL, " &
                                   "CD_EMPRESA, " &
                                   txt_FrPagto.Text & ", " &
                                   txt_Carteira.Text & ", " &
                                   If(IsNumeric(Cd_Status_Rg_Atualizada), Cd_Status_Rg_Atualizada, "NULL") & ", " &
                                   txt_Frete.Text & ", " &
                                   Codigo_Usuario & ", " &
                                   Codigo_Usuario & ", " &
                                   XCD_Status_Padrao & ", " &
                                   txt_Vendedor.Text & ", " &
                                   "CD_VENDEDOR_INDICADOR, " &
                                   "4, " &
                                   "DT_EMISSAO, " &
                                   "ISNULL(DT_ENTREGA, DT_EMISSAO), " &
                                   "GETDATE(), " &
                                   "GETDATE(), " &
                                   txt_Cliente.Text & ", " &
                                   If(Trim(txt_Transportador.Text) = "", "NULL", CLng(txt_Transportador.Text).ToString) &
                                   ", ISNULL(CD_PRAZO_ENTREGA, NULL), " &
                                   "'A COMBINAR', " &
                                   "ISNULL(DS_VALIDADE, '30 Dias'), " &
                                   "NR_QUANTIDADE, " &
                                   "NR_PESO_BRUTO, " &
                                   "NR_PESO_LIQUIDO, " &
                                   "CD_OBRA " &
                                   "FROM DBO.TBL_PEDIDOS WHERE CD_PEDIDO = " & lbl_Codigo.Text)

            End If

            ' Busca_Identity fetches the code generated for TBL_ORCAMENTOS. It must run right
            ' after the header insert so it returns this quote's code. Everything below is keyed
            ' on that string.
            Dim Cd_Orcamento As String = Busca_Identity("TBL_ORCAMENTOS")

            ' Records the MD5 for the new header row. The same call is repeated after every later
            ' UPDATE of that header so the stored hash follows its current contents.
            Procedures.GravarMD5($"CD_ORCAMENTO = {Cd_Orcamento}", "TBL_ORCAMENTOS", "")

            ' Cd_Importacao holds the source order code of the previous row, Cd_Importacao_Ref
            ' builds the list of order codes for the observation text, and XQt_Pedido counts how
            ' many times the code changed.
            Dim Cd_Importacao As String = ""
            Dim Cd_Importacao_Ref As String = ""
            Dim XQt_Pedido As Long = 0
            Dim Rst_Importar_Lancamentos As New ADODB.Recordset
            Dim Rst_Itens As New ADODB.Recordset

            Rst_Itens.ActiveConnection = CnBanco
            Rst_Itens.CursorLocation = 3

            ' Rows are processed only when a numeric quote code came back, since every item insert
            ' and update below embeds it in SQL.
            If IsNumeric(Cd_Orcamento) Then

                With Rst_Importar_Lancamentos

                    .ActiveConnection = CnBanco
                    ' CursorLocation 3 is ADO's client-side cursor, which makes RecordCount and
                    ' MoveFirst available on the opened set.
                    .CursorLocation = 3

                    Dim Comando_Sql As String
                    ' Reads only the rows staged by the current user. There is no ORDER BY, so
                    ' items are numbered in whatever order the server returns the rows.
                    Comando_Sql = "SELECT CD_LANCAMENTO, CD_MATERIAL, CD_ITEM, " &
                                  "CD_IMPORTACAO, " &
                                  "DS_OBS, " &
                                  "X_SERVICO " &
                                  "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                  "WHERE (CD_USUARIO = " & Codigo_Usuario & ")"
                    ' Opens the staging rows into the recordset using the text built above.
                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Importar_Lancamentos, Comando_Sql)

                    ' Clears the command text once the recordset is open.
                    Comando_Sql = String.Empty

                    ' With no staged rows, no items are written and the loop is skipped. The
                    ' header row created above remains.
                    If .RecordCount > 0 Then

                        ' Products and services are numbered separately, starting at 1. For
                        ' example, the rows product, service, product become items 1 and 2 and
                        ' service 1.
                        Dim Cd_Item As Integer = 1
                        Dim Cd_Item_Servico As Integer = 1

                        .MoveFirst()

                        ' Cod_CME starts as the typed product nature. When X_Natureza_Produto is
                        ' checked it is replaced for each product, and the replaced value carries
                        ' into the following rows.
                        Cod_CME = txt_CME.Text
                        Ds_CME = lbl_CME.Text

                        ' Vl_Desconto is reused for both the discount amount and the discount
                        ' percentage of each source order.
                        Dim Vl_Desconto As String = ""
                        Dim Vl_Frete As String = ""
                        Dim Vl_Outras As String = ""

                        Do While Not .EOF

                            'Buscar Aliquota ICMS da Importação
                            Select Case cmb_Tipo.SelectedIndex
                                ' For the order import, a row tied to an order gets ICMS, ISS,
                                ' INSS, IRRF and CSLL reset to "0,00", while PIS and COFINS are
                                ' read per row. For any other cmb_Tipo index, none of these rates
                                ' are assigned here.
                                Case 0

                                    If IsNumeric(.Fields("CD_IMPORTACAO").Value) Then

                                        Aliquota_ICMS = "0,00"
                                        Aliquota_ISS = "0,00"
                                        Aliquota_INSS = "0,00"
                                        Aliquota_IRRF = "0,00"
                                        Aliquota_CSLL = "0,00"
                                        Aliquota_ICMS = "0,00"
                                        ' Reads PR_PIS and PR_COFINS from the staging row that
                                        ' matches the import code, item and user. These values are
                                        ' then written into the item's AL_PIS and AL_COFINS.
                                        Al_PIS = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name,
                                                            Me.Name,
                                                            "PR_PIS",
                                                            "TMP_IMPORTAR_LANCAMENTOS",
                                                            "CD_IMPORTACAO = " & .Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Rst_Importar_Lancamentos.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")
                                        Al_COFINS = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name,
                                                            Me.Name,
                                                            "PR_COFINS",
                                                            "TMP_IMPORTAR_LANCAMENTOS",
                                                            "CD_IMPORTACAO = " & .Fields("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Rst_Importar_Lancamentos.Fields("CD_ITEM").Value & " AND CD_USUARIO = " & Codigo_Usuario, "", "")

                                    Else
                                        ' A row without an import code gets zero for every rate.
                                        Aliquota_ICMS = "0,00"
                                        Aliquota_ISS = "0,00"
                                        Aliquota_INSS = "0,00"
                                        Aliquota_IRRF = "0,00"
                                        Aliquota_CSLL = "0,00"
                                        Al_PIS = "0"
                                        Al_COFINS = "0"

                                    End If

                            End Select

                            '***********************************************************************************************
                            '*** Processa Item
                            '***********************************************************************************************
                            st_Pesquisa.Text = "Aguarde... Gravando Itens."
                            ' Repaints the progress text before writing the row.
                            Application.DoEvents()

                            ' X_SERVICO False sends the row to the product items; any other value
                            ' sends it to the quote services.
                            If Rst_Importar_Lancamentos.Fields("X_SERVICO").Value = False Then

                                ' Copies the staging line column by column into
                                ' TBL_ORCAMENTOS_ITENS. Only the quote code, the sequential item
                                ' number, the users, the timestamps and the PIS/COFINS rates come
                                ' from code. CDbl followed by Replace gives SQL a dot decimal:
                                ' under a comma-decimal culture, "1,65" becomes 1.65, which prints
                                ' as "1,65" and is sent as "1.65".
                                CnBanco.Execute("INSERT INTO DBO.TBL_ORCAMENTOS_ITENS (" &
                                "CD_ORCAMENTO, " &
                                    "CD_ITEM, " &
                                    "CD_MATERIAL, " &
                                    "CD_USUARIO, " &
                                    "CD_USUARIOAT, " &
                                    "CD_LOTE, " &
                                    "CD_ALMOXARIFADO, " &
                                    "DT_CADASTRO, " &
                                    "DT_ATUALIZACAO, " &
                                    "DT_ENTREGA, " &
                                    "DS_OBS, " &
                                    "AL_ICMS, " &
                                    "AL_PIS, " &
                                    "AL_COFINS, " &
                                    "AL_IPI, " &
                                    "NR_QUANTIDADE, " &
                                    "VL_UNITARIO, " &
                                    "VL_TOTAL, " &
                                    "VL_ICMS, " &
                                    "VL_IPI, " &
                                    "PR_DESCONTO, " &
                                    "VL_DESCONTO, " &
                                    "DS_MATERIAL, " &
                                    "DS_UNIDADE, " &
                                    "X_PROMOCAO, " &
                                    "CD_NOME_PROMOCAO, " &
                                    "DT_INICIO_PROMOCAO, " &
                                    "DT_FIM_PROMOCAO, " &
                                    "Al_ICMS_SUBST, " &
                                    "AL_MARGEM_SUBST, " &
                                    "VL_BASE_ICMS_SUBST, " &
                                    "VL_ICMS_SUBST," &
                                    "PR_REDUCAO," &
                                    "NR_ALTURA, " &
                                    "NR_COMPRIMENTO, " &
                                    "NR_ESPESSURA, " &
                                    "NR_LARGURA, " &
                                    "NR_LARGURA_ITEM, " &
                                    "NR_QUANTIDADE_METRAGEM, " &
                                    "NR_INDICE_PESO, " &
                                    "NR_CORTE, " &
                                    "NR_DENSIDADE, " &
                                    "AL_CBS, " &
                                    "AL_IBS_ESTADUAL, " &
                                    "AL_IBS_MUNICIPAL, " &
                                    "AL_IMPOSTO_SELETIVO, " &
                                    "AL_REDUCAO_IBS_ESTADUAL, " &
                                    "AL_REDUCAO_IBS_MUNICIPAL, " &
                                    "AL_REDUCAO_CBS, " &
                                    "VL_BASE_CBS, " &
                                    "VL_BASE_IBS_ESTADUAL, " &
                                    "VL_BASE_IBS_MUNICIPAL, " &
                                    "VL_BASE_IMPOSTO_SELETIVO, " &
                                    "VL_CBS, " &
                                    "VL_IBS_ESTADUAL, " &
                                    "VL_IBS_MUNICIPAL, " &
                                    "VL_IMPOSTO_SELETIVO" &
                                    ")" &
                                "SELECT " &
                                   Cd_Orcamento & ", " &
                                   Cd_Item & ", " &
                                   "CD_MATERIAL, " &
                                   Codigo_Usuario & ", " &
                                   Codigo_Usuario & ", " &
                                   "CD_LOTE, " &
                                   "CD_ALMOXARIFADO, " &
                                   "GETDATE(), " &
                                   "GETDATE(), " &
                                   "DT_ENTREGA, " &
                                   "DS_OBS, " &
                                   "AL_ICMS, " &
                                   Replace(CDbl(Al_PIS), ",", ".") & " , " &
                                   Replace(CDbl(Al_COFINS), ",", ".") & " ," &
                                   "AL_IPI, " &
                                   "NR_QUANTIDADE, " &
                                   "VL_UNITARIO, " &
                                   "VL_TOTAL, " &
                                   "VL_ICMS, " &
                                   "VL_IPI, " &
                                   "PR_DESCONTO, " &
                                   "VL_DESCONTO, " &
                                   "DS_MATERIAL, " &
                                    "DS_UNIDADE, " &
                                    "X_PROMOCAO, " &
                                    "CD_NOME_PROMOCAO, " &
                                    "DT_INICIO_PROMOCAO, " &
                                    "DT_FIM_PROMOCAO, " &
                                    "Al_ICMS_SUBST, " &
                                    "AL_MARGEM_SUBST, " &
                                    "VL_BASE_ICMS_SUBST, " &
                                    "VL_ICMS_SUBST," &
                                    "PR_REDUCAO," &
                                    "NR_ALTURA, " &
                                    "NR_COMPRIMENTO, " &
                                    "NR_ESPESSURA, " &
                                    "NR_LARGURA, " &
                                    "NR_LARGURA_ITEM, " &
                                    "NR_QUANTIDADE_METRAGEM, " &
                                    "NR_INDICE_PESO, " &
                                    "NR_CORTE, " &
                                    "NR_DENSIDADE, " &
                                    "AL_CBS, " &
                                    "AL_IBS_ESTADUAL, " &
                                    "AL_IBS_MUNICIPAL, " &
                                    "AL_IMPOSTO_SELETIVO, " &
                                    "AL_REDUCAO_IBS_ESTADUAL, " &
                                    "AL_REDUCAO_IBS_MUNICIPAL, " &
                                    "AL_REDUCAO_CBS, " &
                                    "VL_BASE_CBS, " &
                                    "VL_BASE_IBS_ESTADUAL, " &
                                    "VL_BASE_IBS_MUNICIPAL, " &
                                    "VL_BASE_IMPOSTO_SELETIVO, " &
                                    "VL_CBS, " &
                                    "VL_IBS_ESTADUAL, " &
                                    "VL_IBS_MUNICIPAL, " &
                                    "VL_IMPOSTO_SELETIVO " &
                                   "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                   "WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ITEM = " & Rst_Importar_Lancamentos.Fields("CD_ITEM").Value &
                                   "")

                                ' Atualiza_Registro_D4 receives the staging row's CD_ITEM, not the
                                ' new sequential Cd_Item. It is called again below after the FCP
                                ' calculation.
                                Call Atualiza_Registro_D4(Cd_Orcamento, Rst_Importar_Lancamentos.Fields("CD_ITEM").Value, "ORCAMENTO_ITEM", False, 0)

                                If X_Natureza_Produto.Checked = True Then

                                    ' The Boolean from Verifica_UF_Filial_Entidade, based on the
                                    ' branch and the client, picks which of the material's two
                                    ' nature columns is read: True reads CD_CME_DUF, False reads
                                    ' CD_CME_FUF.
                                    Dim Verifica_Estado As Boolean = Verifica_UF_Filial_Entidade(Codigo_Filial, txt_Cliente.Text)

                                    ' Re-reads the material of this staging row. If no row
                                    ' matches, it yields 0.
                                    Dim Cd_Material = retornarValorConsulta(Of Integer)(
                                        $"SELECT CD_MATERIAL FROM TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = {Codigo_Usuario} AND CD_ITEM = {Rst_Importar_Lancamentos.Fields("CD_ITEM").Value}", 0, False)

                                    If Verifica_Estado = True Then

                                        ' The Integer result is stored in the string Cod_CME. A
                                        ' missing value comes back as 0, which becomes "0" and
                                        ' still passes the empty check below.
                                        Cod_CME = retornarValorConsulta(Of Integer)($"SELECT CD_CME_DUF FROM TBL_MATERIAIS WHERE CD_MATERIAL = {Cd_Material}", 0, False)

                                    Else

                                        Cod_CME = retornarValorConsulta(Of Integer)($"SELECT CD_CME_FUF FROM TBL_MATERIAIS WHERE CD_MATERIAL = {Cd_Material}", 0, False)

                                    End If

                                End If

                                ' FCP and FCP-ST are calculated only when a nature code is
                                ' present. ToInteger turns non-numeric text into 0. The new quote
                                ' item number Cd_Item identifies the item being taxed.
                                If Not Cod_CME = "" Then

                                    _fcpServico.CalcularImpostosFcpFcpSt(Cd_Orcamento, Cd_Item, CInt(Rst_Importar_Lancamentos.Fields("CD_MATERIAL").Value), ToInteger(Cod_CME, 0), txt_Cliente.Text, Mivorio.Empresarial.Negocios.Fcp.[Enum].OrigemLancamento.Orcamento, False)
                                    ' Called again after the FCP step, with the same arguments as
                                    ' after the insert.
                                    Call Atualiza_Registro_D4(Cd_Orcamento, Rst_Importar_Lancamentos.Fields("CD_ITEM").Value, "ORCAMENTO_ITEM", False, 0)

                                End If

                                '***********************************************************************************************************

                                CnBanco.Execute("SP_TOTAL_ORCAMENTOS " & Cd_Orcamento)

                                ' Totals run just above and volumes run here after every product,
                                ' so the header reflects the items written so far. Services
                                ' trigger neither procedure.
                                CnBanco.Execute("SP_CALCULA_VOLUMES_ORCAMENTOS " & Cd_Orcamento)


                                ' Advances only the product numbering, keeping it separate from
                                ' the service numbering.
                                Cd_Item += 1

                            Else
                                '***********************************************************************************************
                                '*** Processa Serviços
                                '***********************************************************************************************
                                CnBanco.Execute("INSERT INTO DBO.TBL_ORCAMENTOS_SERVICOS (" &
                                "CD_ORCAMENTO, " &
                                    "CD_ITEM, " &
                                    "CD_SERVICO, " &
                                    "CD_USUARIO, " &
                                    "CD_USUARIOAT, " &
                                    "DT_CADASTRO, " &
                                    "DT_ATUALIZACAO, " &
                                    "DS_OBS, " &
                                    "NR_QUANTIDADE, " &
                                    "VL_UNITARIO, " &
                                    "VL_TOTAL, " &
                                    "AL_ISS, " &
                                    "VL_ISS, " &
                                    "DS_SERVICO, " &
                                    "DS_UNIDADE" &
                                    ")" &
                                "SELECT " &
                                   Cd_Orcamento & ", " &
                                   Cd_Item_Servico & ", " &
                                   "CD_MATERIAL, " &
                                   Codigo_Usuario & ", " &
                                   Codigo_Usuario & ", " &
                                   "GETDATE(), " &
                                   "GETDATE(), " &
                                   "DS_OBS, " &
                                   "NR_QUANTIDADE, " &
                                   "VL_UNITARIO, " &
                                   "VL_TOTAL, " &
                                   "AL_ISS, " &
                                   "VL_ISS, " &
                                   "DS_MATERIAL, " &
                                   "'UN' " &
                                   "FROM DBO.TMP_IMPORTAR_LANCAMENTOS " &
                                   "WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ITEM = " & Rst_Importar_Lancamentos.Fields("CD_ITEM").Value &
                                   "")

                                ' The service insert above maps CD_MATERIAL to CD_SERVICO and
                                ' DS_MATERIAL to DS_SERVICO and fixes the unit as 'UN'. The
                                ' staging CD_ITEM is then passed with "ORCAMENTO_SERVICO".
                                Call Atualiza_Registro_D4(Cd_Orcamento, Rst_Importar_Lancamentos.Fields("CD_ITEM").Value, "ORCAMENTO_SERVICO", False, 0)

                                ' Advances only the service numbering.
                                Cd_Item_Servico += 1

                            End If
                            '***********************************************************************************************

                            If cmb_Tipo.SelectedIndex = 0 Then

                                ' Order-level work runs only for the order import and only on rows
                                ' that carry a numeric source order code.
                                If IsNumeric(.Fields("CD_IMPORTACAO").Value) Then

                                    ' Runs once each time the code differs from the previous
                                    ' row's. Consecutive rows of one order are handled once, so
                                    ' the amounts of one order are not added twice in a row.
                                    If Cd_Importacao <> .Fields("CD_IMPORTACAO").Value.ToString Then

                                        ' The source order then gets the finalization status, and
                                        ' its header amounts are summed into the quote.
                                        Cd_Importacao = .Fields("CD_IMPORTACAO").Value

                                        st_Pesquisa.Text = "Aguarde... Atualizando Status do Orçamento."
                                        ' Repaints the progress text before the status update.
                                        Application.DoEvents()

                                        '***********************************************************************************************
                                        '*** Atualiza Status do Pedido
                                        '***********************************************************************************************
                                        CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET CD_STATUS = " & Cd_Status_Finalizada & " WHERE CD_PEDIDO = " & Cd_Importacao)

                                        st_Pesquisa.Text = "Aguarde... Buscando Valor do Desconto."
                                        Application.DoEvents()

                                        ' Reads the order's discount amount. Only a positive
                                        ' numeric value is added. For example, source orders with
                                        ' discounts 10 and 5 raise the quote's VL_DESCONTO by 15.
                                        Vl_Desconto = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name,
                                                            Me.Name,
                                                            "VL_DESCONTO",
                                                            "TBL_PEDIDOS",
                                                            "CD_PEDIDO = " & Cd_Importacao, "", "")

                                        If IsNumeric(Vl_Desconto) Then
                                            If CDbl(Vl_Desconto) > 0 Then

                                                st_Pesquisa.Text = "Aguarde... Atualizando Valor do Desconto."
                                                Application.DoEvents()
                                                ' Adds to the current column value instead of
                                                ' overwriting it, so amounts from several orders
                                                ' accumulate. Replace sends a dot decimal.
                                                CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET VL_DESCONTO = VL_DESCONTO + " & Replace(CDbl(Vl_Desconto), ",", ".") & " WHERE CD_ORCAMENTO = " & Cd_Orcamento)
                                                GravarMD5($"CD_ORCAMENTO = {Cd_Orcamento}", "TBL_ORCAMENTOS", "")

                                            End If
                                        End If

                                        st_Pesquisa.Text = "Aguarde... Buscando % do Desconto."
                                        Application.DoEvents()

                                        ' Percentages are also added: orders with 5% and 3% raise
                                        ' PR_DESCONTO by 8.
                                        Vl_Desconto = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name,
                                                                    Me.Name,
                                                                    "PR_DESCONTO",
                                                                    "TBL_PEDIDOS",
                                                                    "CD_PEDIDO = " & Cd_Importacao, "", "")

                                        If IsNumeric(Vl_Desconto) Then
                                            If CDbl(Vl_Desconto) > 0 Then

                                                st_Pesquisa.Text = "Aguarde... Atualizando % do Desconto."
                                                Application.DoEvents()
                                                CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET PR_DESCONTO = PR_DESCONTO + " & Replace(CDbl(Vl_Desconto), ",", ".") & " WHERE CD_ORCAMENTO = " & Cd_Orcamento)
                                                GravarMD5($"CD_ORCAMENTO = {Cd_Orcamento}", "TBL_ORCAMENTOS", "")

                                            End If
                                        End If

                                        st_Pesquisa.Text = "Aguarde... Buscando Valor de Frete."
                                        Application.DoEvents()

                                        ' Freight is added under the same positive-only rule as
                                        ' the discount.
                                        Vl_Frete = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name,
                                                        Me.Name,
                                                        "VL_FRETE",
                                                        "TBL_PEDIDOS",
                                                        "CD_PEDIDO = " & Cd_Importacao, "", "")

                                        If IsNumeric(Vl_Frete) Then
                                            If CDbl(Vl_Frete) > 0 Then

                                                st_Pesquisa.Text = "Aguarde... Atualizando Valor de Frete."
                                                Application.DoEvents()
                                                CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET VL_FRETE = VL_FRETE + " & Replace(CDbl(Vl_Frete), ",", ".") & " WHERE CD_ORCAMENTO = " & Cd_Orcamento)
                                                GravarMD5($"CD_ORCAMENTO = {Cd_Orcamento}", "TBL_ORCAMENTOS", "")

                                            End If
                                        End If

                                        st_Pesquisa.Text = "Aguarde... Buscando Valor de Outras."
                                        Application.DoEvents()

                                        ' Other charges are added under the same rule.
                                        Vl_Outras = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name,
                                            Me.Name,
                                            "VL_OUTRAS",
                                            "TBL_PEDIDOS",
                                            "CD_PEDIDO = " & Cd_Importacao, "", "")

                                        If IsNumeric(Vl_Outras) Then
                                            If CDbl(Vl_Outras) > 0 Then

                                                st_Pesquisa.Text = "Aguarde... Atualizando Valor de Outras."
                                                Application.DoEvents()
                                                CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET VL_OUTRAS = VL_OUTRAS + " & Replace(CDbl(Vl_Outras), ",", ".") & " WHERE CD_ORCAMENTO = " & Cd_Orcamento)
                                                GravarMD5($"CD_ORCAMENTO = {Cd_Orcamento}", "TBL_ORCAMENTOS", "")

                                            End If
                                        End If

                                        ' Builds the order list: the first order gives "101", a
                                        ' second one turns it into "101, 102".
                                        XQt_Pedido += 1

                                        If XQt_Pedido = 1 Then
                                            Cd_Importacao_Ref = Cd_Importacao
                                        Else
                                            Cd_Importacao_Ref += ", " & Cd_Importacao

                                        End If

                                    End If

                                End If

                            End If

                            Application.DoEvents()
                            .MoveNext()

                        Loop

                        ' After the loop, the observation text is written only for the order
                        ' import.
                        Select Case cmb_Tipo.SelectedIndex
                            Case 0
                                '***********************************************************************************************
                                '*** Atualiza Observações
                                '***********************************************************************************************
                                If XQt_Pedido > 1 Then
                                    ' Plural wording when more than one order was counted. With
                                    ' one or zero counts the singular wording is used, followed by
                                    ' whatever list was built.
                                    Cd_Importacao_Ref = "Pedidos Importados Nrs.: " + Cd_Importacao_Ref
                                Else
                                    Cd_Importacao_Ref = "Pedido Importado Nr.: " + Cd_Importacao_Ref
                                End If

                                st_Pesquisa.Text = "Aguarde... Atualizando Observações."
                                Application.DoEvents()

                                ' Mid keeps at most 500 characters of the reference. The text is
                                ' placed in front of the existing DS_OBS with a space between;
                                ' NULL observations are treated as empty.
                                CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET DS_OBS = '" & Mid(Cd_Importacao_Ref, 1, 500) & " ' + ISNULL(DS_OBS, '') WHERE CD_ORCAMENTO = " & Cd_Orcamento)
                                GravarMD5($"CD_ORCAMENTO = {Cd_Orcamento}", "TBL_ORCAMENTOS", "")


                        End Select

                    End If

                    ' Closes the staging recordset and releases the reference before installments
                    ' and totals run.
                    .Close()
                    Rst_Importar_Lancamentos = Nothing

                End With

            End If

            ' Cd_Importacao is numeric only if the order import saw at least one row tied to a
            ' source order.
            If IsNumeric(Cd_Importacao) Then

                '***********************************************************************************************
                '*** Processa e Copia Parcelas
                '***********************************************************************************************
                If Busca_Count_Agrupado("CD_IMPORTACAO", "TMP_IMPORTAR_LANCAMENTOS", "CD_USUARIO = " & Codigo_Usuario & " AND CD_IMPORTACAO IS NOT NULL") > 1 Then

                    ' Installments are copied only when the staged rows reference no more than one
                    ' source order, counted by grouping on CD_IMPORTACAO. With several orders the
                    ' user is warned and the quote is kept without installments.
                    MsgBox("As Parcelas Financeiras não podem ser Importadas!" & vbCrLf &
                           "Foram Selecionados mais de um Lançamento.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Else

                    ' Repaints the progress text before generating installments.
                    st_Pesquisa.Text = "Aguarde... Gerando Parcelas."
                    Application.DoEvents()

                    '***********************************************************************************************
                    Dim pagamentoLancamentoServico = New Mivorio.Empresarial.Negocios.Faturamento.PagamentoLancamentoServico(
                              Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Pedido,
                              Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento.Receber,
                              CInt(lbl_Codigo.Text)
                                                  )

                    ' Copies the receivable installments of the lbl_Codigo order onto the new
                    ' quote. CInt requires both codes to be numeric.
                    pagamentoLancamentoServico.CopiarPagamentos(
                                        Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Orcamento,
                                        CInt(Cd_Orcamento),
                                        False)

                End If

            End If

            ' Final recalculation after every row, services included, has been written.
            frm_Principal.st_Status.Text = "Aguarde... Calculando Totais."
            Application.DoEvents()

            ' Recomputes the totals for the quote.
            CnBanco.Execute("SP_TOTAL_ORCAMENTOS " & Cd_Orcamento)

            ' Applies the tax rules for this quote using type argument 5.
            Verifica_Regra_Impostos(Me, Cd_Orcamento, 5)

            '***********************************************************************************************
            Dim lancamentoImpostoServico = New Mivorio.Empresarial.Servico.RegrasImpostoServico.LancamentoImpostoServico(Mivorio.Empresarial.Enumerador.TipoLancamentoImpostoServico.Orcamento)

            ' Generates the service tax calculation bases. The header totals are then computed for
            ' the client in txt_Cliente.
            lancamentoImpostoServico.GerarBaseCalculoImpostosServicos(CInt(Cd_Orcamento))
            '***********************************************************************************************

            _reformaTributariaServico.CalcularTotaisCabecalho("TBL_ORCAMENTOS", Cd_Orcamento, txt_Cliente.Text)

            ' Codigo_Pesquisado carries the new quote code to the caller after the form closes.
            ' Because Cd_Orcamento is cleared here, the hash calls below use Codigo_Pesquisado.
            Codigo_Pesquisado = Cd_Orcamento
            Cd_Orcamento = String.Empty
            ' Close does not stop this method. The lines below still run and record hashes for the
            ' header, items and services.
            Me.Close()

            GravarMD5($"CD_ORCAMENTO = {Codigo_Pesquisado}", "TBL_ORCAMENTOS", "")
            GravarMD5($"CD_ORCAMENTO = {Codigo_Pesquisado}", "TBL_ORCAMENTOS_ITENS", "")
            GravarMD5($"CD_ORCAMENTO = {Codigo_Pesquisado}", "TBL_ORCAMENTOS_SERVICOS", "")

            ' Shown only after every step above has finished without an exception.
            MsgBox("IMPORTAÇÃO GERADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

        Catch ex As Exception
            ' Passes the message plus the method name to Trata_Erros along with the form name. No
            ' database work already executed is rolled back here.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
