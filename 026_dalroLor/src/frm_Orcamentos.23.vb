' Turns the budget shown on the form into a service order by copying its header, material items
' and service items into the service order tables. Gerar_Ordem_Servico first checks that the
' situation status allows it, that IsLancamentoMesclado returns False and that no order already
' references the budget, then asks the user to confirm. After Transacao_Iniciar it inserts the
' header with an INSERT...SELECT, reads the new identity, loops over items and services inserting
' renumbered rows, adds FOB freight, and may finalize the budget before Transacao_Finalizar. It
' then opens the configured service order screen. Any exception lands in the Catch, which tries
' Transacao_Cancelar and reports through Trata_Erros.
Imports ADODB
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities

Partial Public Class frm_Orcamentos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Control runs through a fixed sequence of guards and then database writes. Every guard that
    ''' fails exits before Transacao_Iniciar, so nothing has been written when one of them stops the
    ''' process.
    ''' </summary>
    Private Sub Gerar_Ordem_Servico()

        Try

            ' lbl_Cod.Text is concatenated straight into the header insert and both item queries.
            ' Non-numeric text ends the routine silently before any message is shown.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' The situation check only runs when txt_Status_Situacao holds a number. An empty or
            ' non-numeric box skips the validation entirely and the process continues.
            If IsNumeric(txt_Status_Situacao.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Validação Situação Permiter Gerar Orçamento."
                Application.DoEvents()

                ' Reads the X_PERMITIR_GERAR_ORDEM_SERVICO flag of the status row matching the
                ' typed code, and CBool turns the returned value into a Boolean. A False result
                ' blocks generation with a warning.
                If Not CBool(Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "X_PERMITIR_GERAR_ORDEM_SERVICO", "TBL_STATUS_ORDEM_SERVICO", "CD_STATUS = " & txt_Status_Situacao.Text, "", "")) Then

                    MsgBox("Situação do Lançamento não Permite Gerar Ordem de Serviço!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    Exit Sub

                End If

            End If

            ' A budget flagged by IsLancamentoMesclado can never be converted, and this check
            ' happens before any database lookup for existing orders.
            If IsLancamentoMesclado() Then
                MsgBox("Orçamento Mesclado. Impossível Gerar Ordem de Serviço.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If

            ' This recordset is used only for the duplicate-order lookup and is closed on both
            ' branches below.
            Dim TRS As New ADODB.Recordset

            Dim SQL As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            ' A client-side cursor is used so that ADO reports an accurate RecordCount after
            ' opening. The test below relies on that count.
            With TRS
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim CodOrcamento As Long
            ' The duplicate lookup keys on txt_Codigo, while the inserts further down filter by
            ' lbl_Cod.Text. Both are expected to identify the same budget, and a non-numeric
            ' txt_Codigo exits silently.
            If Not Long.TryParse(txt_Codigo.Text, CodOrcamento) Then Exit Sub

            SQL = "SELECT CD_ORDEM FROM DBO.TBL_ORDEM_SERVICO WHERE CD_ORCAMENTO = " & CodOrcamento

            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TRS, SQL)

            SQL = String.Empty

            ' Any order already linked to this budget blocks generation. The message shows the
            ' CD_ORDEM of the first row returned.
            If TRS.RecordCount > 0 Then

                MsgBox("Atenção! Ordem de Serviço já Gerada com essa Nota!" & vbNewLine &
                       "Código do Lançamento da Ordem de Serviço: " & TRS.Fields("CD_ORDEM").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                TRS.Close()
                TRS = Nothing

                Exit Sub

            End If

            TRS.Close()
            TRS = Nothing

            ' DefaultButton2 makes No the default button, so pressing Enter cancels instead of
            ' generating.
            If MsgBox("Confirma Geração da Ordem de Serviço?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            Call Loading_Inicia(False)

            ' All inserts and updates below happen only after the transaction starts. If
            ' Transacao_Iniciar returns False, the method leaves before writing anything.
            If Not Transacao_Iniciar(Me) Then Exit Sub

            Dim Status As String = ""
            Dim TabelaStatus As New DataSet

            ' The default status comes from the first row of the first table returned by
            ' Get_Configuracoes_Orcamentos. With no table or no row, Status stays empty.
            TabelaStatus = Get_Configuracoes_Orcamentos()
            If TabelaStatus.Tables.Count > 0 Then
                If TabelaStatus.Tables(0).Rows.Count > 0 Then
                    Status = TabelaStatus.Tables(0).Rows(0).Item("CD_STATUS_PADRAO").ToString
                End If
            End If

            ' Fallback for the header's CD_STATUS. A NULL CD_STATUS_PADRAO becomes an empty string
            ' through ToString and is therefore replaced by "1".
            If Not IsNumeric(Status) Then Status = "1"

            frm_Principal.st_Status.Text = "Aguarde Gerando Cabecalho OS."
            Application.DoEvents()

            ' A blank or unparsable delivery date falls back to Busca_DataHora_Servidor(1).
            ' Otherwise the text is parsed as day/month/year. The value is embedded in
            ' CONVERT(DATETIME, ..., 103), SQL Server's day-first style.
            Dim DtEntrega As String = If(String.IsNullOrEmpty(txt_DtEntrega.Text) Or Not IsDate(txt_DtEntrega.Text),
           Busca_DataHora_Servidor(1), DateTime.ParseExact(txt_DtEntrega.Text, "dd/MM/yyyy", Nothing))

            ' The launch date written to DT_LANCAMENTO always comes from the server, while
            ' DT_EMISSAO in the insert is copied from the budget itself.
            Dim DtEmissao As String = Busca_DataHora_Servidor(1)

            ' A result of 0 is written to CD_TIPO_ATENDIMENTO as SQL null through the
            ' String.Format argument below.
            Dim TipoAtendimento As Integer = BuscarTipoAtendimento()

            ' Copies the header from SEL_ORCAMENTOS for the budget in lbl_Cod. Codigo_Usuario
            ' fills both user columns, CD_ORIGEM_DADOS is the literal 18, NR_TELEFONE is the
            ' literal 1, and a NULL VL_COTACAO becomes 1. String.Format applies only to the
            ' segment from "', 103)" to "CD_ORCAMENTO = ", filling {0} with the service type;
            ' lbl_Cod.Text is appended after the formatted text.
            SQL = "INSERT INTO DBO.TBL_ORDEM_SERVICO" &
                   "(CD_EMPRESA, CD_FILIAL,     CD_USUARIO,             " &
                   " CD_USUARIOAT,           CD_STATUS,             " &
                   " CD_ORIGEM_DADOS, CD_STATUS_SITUACAO, DT_CADASTRO, " &
                   "DT_ATUALIZACAO,                                   " &
                   "DT_LANCAMENTO,                                       " &
                   "DT_ENTREGA,   CD_CLIENTE, CD_CARTEIRA, CD_FORMA_PAGAMENTO, " &
                   "DT_EMISSAO, DS_CLIENTE,  DS_OBS, NR_TELEFONE,      " &
                   "VL_TOTAL, NR_ITENS, CD_ORCAMENTO, CD_TABELA_PRECO, VL_COTACAO, " &
                   "            VL_DESCONTO,       PR_DESCONTO, CD_VENDEDOR, CD_TIPO_ATENDIMENTO)" &
                    "SELECT							   CD_EMPRESA, CD_FILIAL, " & Codigo_Usuario & " , " & Codigo_Usuario & ", " & Status & ", 18, " &
                    "             CD_STATUS_SITUACAO, GETDATE(),   GETDATE(), " &
                    "     CONVERT(DATETIME, '" & DtEmissao & "', 103), " &
                    "    CONVERT(DATETIME, '" & DtEntrega & String.Format("', 103),  CD_ENTIDADE, CD_CARTEIRA, CD_FORMA_PAGAMENTO, " &
                    "DT_EMISSAO, DS_ENTIDADE, DS_OBS, 1 AS NR_TELEFONE, " &
                    "VL_TOTAL, NR_ITENS, CD_ORCAMENTO, CD_TABELA_PRECO, " &
                    "ISNULL(VL_COTACAO, 1), " &
                    " VL_DESCONTO,       PR_DESCONTO, CD_VENDEDOR, {0} FROM DBO.SEL_ORCAMENTOS " &
                    "WHERE CD_ORCAMENTO = ", If(TipoAtendimento = 0, "null", TipoAtendimento)) & lbl_Cod.Text

            CnBanco.Execute(SQL)

            ' The identity of the header just inserted is read right after the insert. CodOS is
            ' the key that ties every item row, service row and the freight update to this order.
            Dim CodOS As Long = Busca_Identity("TBL_ORDEM_SERVICO")

            ' GravarMD5 is called for the new header here and called again for the same row after
            ' the freight update changes it.
            GravarMD5($"CD_ORDEM = {CodOS}", "TBL_ORDEM_SERVICO", "")

            frm_Principal.st_Status.Text = "Aguarde Gerando Itens da OS."
            Application.DoEvents()

            Dim Itens As New ADODB.Recordset

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código da Entidade da Filial."
            Application.DoEvents()

            Dim CodEntidade As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                                          Me.Name, "CD_ENTIDADE",
                                                          "TBL_EMPRESAS_FILIAIS",
                                                          "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens Orcamento."
            Application.DoEvents()

            ' This also uses a client cursor so that the RecordCount test below reflects the real
            ' number of budget items.
            With Itens
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            SQL = "SELECT CD_ITEM, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, DS_OBS, " &
                  "NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, CD_DEPARTAMENTO, CD_SUBDEPARTAMENTO, " &
                  "VL_DESCONTO, PR_DESCONTO, CD_VENDEDOR, VL_DESCONTO_RATEADO, CD_TABELA_PRECO, " &
                  "PR_COMISSAO, NR_ALTURA, NR_COMPRIMENTO, NR_ESPESSURA, NR_LARGURA, NR_LARGURA_ITEM, " &
                  "NR_QUANTIDADE_METRAGEM, NR_INDICE_PESO, NR_CORTE, NR_DENSIDADE " &
                  "FROM DBO.SEL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = " & lbl_Cod.Text

            ' No connection argument is passed, so ADO opens the query on the ActiveConnection
            ' assigned above.
            Itens.Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

            SQL = String.Empty

            ' A budget with no material items skips the loop, but the recordset is still closed
            ' afterwards.
            If Itens.RecordCount > 0 Then

                ' CD_ITEM is renumbered from 1 in the order the rows come back instead of being
                ' copied. For example, budget items 3, 7 and 9 become 1, 2 and 3 in the order.
                Dim Contador As Long = 1

                While Not Itens.EOF

                    frm_Principal.st_Status.Text = "Aguarde... Gravando Itens da OS"
                    Application.DoEvents()

                    ' Text fields have single quotes doubled, and `& ""` turns DBNull into an
                    ' empty string. Nullable codes are written as NULL. Numbers go through CDbl,
                    ' then a comma is replaced by a dot so that "12,5" becomes 12.5 in SQL.
                    ' CD_TECNICO receives the budget's CD_VENDEDOR. VL_CUSTO_MEDIO comes from the
                    ' current company and branch stock, and is NULL when no stock row exists. A
                    ' DBNull in any CDbl field raises an exception, which sends control to the
                    ' Catch.
                    SQL = "INSERT INTO DBO.TBL_ORDEM_SERVICO_ITENS(" &
                          "   CD_ORDEM, " &
                          "            CD_USUARIO, " &
                          "            CD_USUARIOAT, " &
                          "          CD_ITEM, " &
                          "         CD_MATERIAL, " &
                          "                          DS_MATERIAL, " &
                          "DS_UNIDADE, " &
                          "                         DS_OBS, " &
                          "                                                                                     CD_DEPARTAMENTO, " &
                          "                                                                                  CD_SUBDEPARTAMENTO, " &
                          "                                                                                 DT_CADASTRO, " &
                          " DT_ATUALIZACAO, " &
                          "    NR_QUANTIDADE, " &
                                                    "                                                  VL_UNITARIO, " &
                                                    "                                                  VL_TOTAL, " &
                                                    "                                                  CD_TECNICO, " &
                                                    "                                                                                                           VL_CUSTO_MEDIO, " &
                                                    "                                                                                                                                                           VL_DESCONTO, " &
                                                    "                                               PR_DESCONTO, " &
                                                    "                                                       VL_DESCONTO_RATEADO, " &
                                                    "                                                               CD_TABELA_PRECO, " &
                                                    "                                                                                   PR_COMISSAO, " &
                                                    "                             NR_ALTURA, " &
                                                    "                                                      NR_COMPRIMENTO, " &
                                                    "                                                                       NR_ESPESSURA, " &
                                                    "                              NR_LARGURA, " &
                                                    "                                                                 NR_QUANTIDADE_METRAGEM, " &
                                                    "                                                                                    NR_INDICE_PESO, " &
                                                    "                           NR_CORTE, " &
                                                    "                                                                    NR_DENSIDADE)" &
                                                    "VALUES " &
                                          "        (" & CodOS & ",  " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Contador & ", " &
                                          "" & Itens.Fields("CD_MATERIAL").Value & ", " &
                                          "'" & Replace(Itens.Fields("DS_MATERIAL").Value & "", "'", "''") & "', " &
                                          "'" & Replace(Itens.Fields("DS_UNIDADE").Value & "", "'", "''") & "', " &
                                          "" & IIf(IsDBNull(Itens.Fields("DS_OBS").Value), "NULL", ("'" & Replace(Itens.Fields("DS_OBS").Value & "", "'", "''") & "'")) & ", " &
                                          "" & IIf(IsDBNull(Itens.Fields("CD_DEPARTAMENTO").Value), "NULL", Itens.Fields("CD_DEPARTAMENTO").Value) & ", " &
                                          "" & IIf(IsDBNull(Itens.Fields("CD_SUBDEPARTAMENTO").Value), "NULL", Itens.Fields("CD_SUBDEPARTAMENTO").Value) & ", GETDATE(),    GETDATE(),      " &
                                          "" & Replace(CDbl(Itens.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " &
                                          "" & Replace(CDbl(Itens.Fields("VL_UNITARIO").Value), ",", ".") & ", " &
                                          "" & Replace(CDbl(Itens.Fields("VL_TOTAL").Value), ",", ".") & ", " &
                                          "" & If(IsDBNull(Itens.Fields("CD_VENDEDOR").Value), "NULL", Itens.Fields("CD_VENDEDOR").Value) & ", " &
                                          "(SELECT VL_CUSTO_MEDIO FROM TBL_MATERIAIS_ESTOQUE WHERE CD_MATERIAL = " & Itens.Fields("CD_MATERIAL").Value & " AND CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa & "), " &
                                          "" & Replace(CDbl(Itens.Fields("VL_DESCONTO").Value), ",", ".") & ", " &
                                          "" & Replace(CDbl(Itens.Fields("PR_DESCONTO").Value), ",", ".") & ", " &
                                          "" & Replace(CDbl(Itens.Fields("VL_DESCONTO_RATEADO").Value), ",", ".") & ", " &
                                          "" & If(IsDBNull(Itens.Fields("CD_TABELA_PRECO").Value), "null", Itens.Fields("CD_TABELA_PRECO").Value) & ", " &
                                          "" & Replace(CDbl(Itens.Fields("PR_COMISSAO").Value), ",", ".") & ", " &
                                          "" & Replace(CDbl(Itens.Fields("NR_ALTURA").Value), ",", ".") & ", " &
                                          "" & Replace(CDbl(Itens.Fields("NR_COMPRIMENTO").Value), ",", ".") & ", " &
                                          "" & Replace(CDbl(Itens.Fields("NR_ESPESSURA").Value), ",", ".") & ", " &
                          "" & Replace(CDbl(Itens.Fields("NR_LARGURA").Value), ",", ".") & ", " &
                                          "" & Replace(CDbl(Itens.Fields("NR_QUANTIDADE_METRAGEM").Value), ",", ".") & ", " &
                                          "" & Replace(CDbl(Itens.Fields("NR_INDICE_PESO").Value), ",", ".") & ", " &
                                          "" & Replace(CDbl(Itens.Fields("NR_CORTE").Value), ",", ".") & ", " &
                          "" & Replace(CDbl(Itens.Fields("NR_DENSIDADE").Value), ",", ".") & ") "

                    ' Each item is inserted with its own statement inside the open transaction. A
                    ' failure here leaves the cancellation to the Catch block.
                    CnBanco.Execute(SQL)

                    Contador += 1

                    ' Advancing is what ends the loop. Without MoveNext, EOF would never become
                    ' True.
                    Itens.MoveNext()

                End While

            End If

            ' The material recordset is released before the service recordset is opened on the
            ' same connection.
            Itens.Close()
            Itens = Nothing

            Dim Itens_Servico As New ADODB.Recordset

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Serviços Orçamento."
            Application.DoEvents()

            With Itens_Servico
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Service lines come from SEL_ORCAMENTOS_SERVICOS and use the same budget key as the
            ' items.
            SQL = "SELECT CD_ITEM, CD_SERVICO, DS_SERVICO, DS_UNIDADE, DS_OBS, " &
                  "NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, CD_DEPARTAMENTO, CD_SUBDEPARTAMENTO, " &
                  "VL_DESCONTO, PR_DESCONTO, CD_VENDEDOR, CD_TABELA_PRECO, PR_COMISSAO " &
                  "FROM DBO.SEL_ORCAMENTOS_SERVICOS WHERE CD_ORCAMENTO = " & lbl_Cod.Text

            Itens_Servico.Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

            SQL = String.Empty

            If Itens_Servico.RecordCount > 0 Then

                ' Service numbering restarts at 1 on its own and does not continue after the
                ' material items.
                Dim ContadorServico As Long = 1

                While Not Itens_Servico.EOF

                    frm_Principal.st_Status.Text = "Aguarde... Gravando Itens da OS"
                    Application.DoEvents()

                    ' Applies the same conversions as the item insert: quotes are doubled, DBNull
                    ' codes become NULL and decimal commas become dots. CD_TECNICO again takes
                    ' CD_VENDEDOR. A DBNull in a CDbl field throws and reaches the Catch.
                    CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_SERVICO_SERVICOS(" &
                          "   CD_ORDEM, " &
                          "            CD_USUARIO, " &
                          "            CD_USUARIOAT, " &
                          "          CD_ITEM, " &
                          "         CD_SERVICO, " &
                          "                          DS_SERVICO, " &
                          "                         DS_OBS, " &
                          "                                                                                     CD_DEPARTAMENTO, " &
                          "                                                                                  CD_SUBDEPARTAMENTO, " &
                          "                                                                                 DT_CADASTRO, DT_ATUALIZACAO, " &
                          "                                                                                    NR_QUANTIDADE, " &
                                                    "                                                                                  VL_UNITARIO, " &
                                                    "                                                                                  VL_TOTAL, " &
                                                    "                                                                                  CD_TECNICO, " &
                                                    "                                                  VL_DESCONTO, " &
                                                    "                                                  PR_DESCONTO, " &
                                                    "                                                  CD_TABELA_PRECO, " &
                                                    "                                                                             PR_COMISSAO)" &
                                                    "VALUES " &
                          "        (" & CodOS & ",  " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & ContadorServico & ", " & Itens_Servico.Fields("CD_SERVICO").Value & ", " &
                          "'" & Replace(Itens_Servico.Fields("DS_SERVICO").Value & "", "'", "''") & "', " &
                          "" & IIf(IsDBNull(Itens_Servico.Fields("DS_OBS").Value), "NULL", ("'" & Replace(Itens_Servico.Fields("DS_OBS").Value & "", "'", "''") & "'")) & ", " &
                          "" & IIf(IsDBNull(Itens_Servico.Fields("CD_DEPARTAMENTO").Value), "NULL", Itens_Servico.Fields("CD_DEPARTAMENTO").Value) & ", " &
                          "" & IIf(IsDBNull(Itens_Servico.Fields("CD_SUBDEPARTAMENTO").Value), "NULL", Itens_Servico.Fields("CD_SUBDEPARTAMENTO").Value) & ", GETDATE(),   GETDATE(),      " &
                          "" & Replace(CDbl(Itens_Servico.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " &
                          "" & Replace(CDbl(Itens_Servico.Fields("VL_UNITARIO").Value), ",", ".") & ", " &
                          "" & Replace(CDbl(Itens_Servico.Fields("VL_TOTAL").Value), ",", ".") & ", " &
                          "" & If(IsDBNull(Itens_Servico.Fields("CD_VENDEDOR").Value), "NULL", Itens_Servico.Fields("CD_VENDEDOR").Value) & ", " &
                          "" & Replace(CDbl(Itens_Servico.Fields("VL_DESCONTO").Value), ",", ".") & ", " &
                          "" & Replace(CDbl(Itens_Servico.Fields("PR_DESCONTO").Value), ",", ".") & ", " &
                          "" & If(IsDBNull(Itens_Servico.Fields("CD_TABELA_PRECO").Value), "null", Itens_Servico.Fields("CD_TABELA_PRECO").Value) & ", " &
                          "" & Replace(CDbl(Itens_Servico.Fields("PR_COMISSAO").Value), ",", ".") & ")")

                    ' The counter is advanced before MoveNext, so each service row gets the next
                    ' sequential CD_ITEM.
                    ContadorServico += 1

                    Itens_Servico.MoveNext()

                End While

            End If

            Itens_Servico.Close()
            Itens_Servico = Nothing

            'Verificando se existe valores de Frete FOB.
            If CDbl(txtValorFreteFOB.Text) > 0 Then

                ' CDbl on txtValorFreteFOB raises an exception when the box is blank or
                ' non-numeric, which cancels the whole generation. Only a positive value reaches
                ' this update.
                frm_Principal.st_Status.Text = "Atualizando Valor do Frete FOB."
                Application.DoEvents()

                'Atualizando Valor Frete FOB.
                CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET VL_FRETE_FOB = VL_FRETE_FOB + " & Replace(CDbl(txtValorFreteFOB.Text), ",", ".") & " WHERE CD_ORDEM = " & CodOS)

                ' The header hash is recalculated because the freight update changed the row
                ' hashed after the insert.
                GravarMD5($"CD_ORDEM = {CodOS}", "TBL_ORDEM_SERVICO", "")

            End If

            ' This success text is shown before the commit, which still follows below.
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' A per-company, per-branch setting decides whether the budget is finalized as well.
            ' When it is set, ed_Status becomes 2 and its Validating handler runs before
            ' Transacao_Finalizar, so the status change happens before the commit.
            Dim finalizar As Boolean = Repositorio.BuscarPorQuery(Of Boolean)($"SELECT X_FINALIZAR_ORCAMENTO_GERAR_ORDEM_SERVICO FROM TBL_CONFIGURACOES_ORCAMENTOS WHERE CD_EMPRESA = {Codigo_Empresa} AND CD_FILIAL = {Codigo_Filial}")
            If finalizar Then
                ed_Status.Text = 2
                ed_Status_Validating(Me, e)
            End If

            ' When the commit reports failure, the method leaves without the success message and
            ' without opening the service order screen.
            If Not Transacao_Finalizar(Me) Then Exit Sub

            Call Loading_Fim(False)

            MsgBox("ORDEM DE SERVIÇO GERADA COM SUCESSO, CÓDIGO DE LANÇAMENTO: " & CodOS, vbInformation, My.Application.Info.Title)

            ' Codigo_Pesquisado and frm_Nome are shared values that are set to the new order
            ' before the service order screen is opened.
            Codigo_Pesquisado = CodOS

            If Codigo_Pesquisado > 0 Then

                frm_Nome = "CHAMOU_CADASTRO"

                frm_Principal.st_Status.Text = "Aguarde... Verificando Tela de Ordem Serviço Padrão."
                Application.DoEvents()

                ' The screen to open comes from NR_TELA_ORDEM_SERVICO_ABRIR for the current
                ' company and branch.
                Dim TelaOS As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_TELA_ORDEM_SERVICO_ABRIR", "TBL_CONFIGURACOES_ORDEM_SERVICO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")

                ' Only 1 selects the simplified screen. A value of 0, any other number, or a
                ' non-numeric or empty value opens frm_Ordem_Servico.
                If IsNumeric(TelaOS) Then

                    Select Case TelaOS

                        Case 0

                            ' Disposing a live default instance means the next reference to
                            ' frm_Ordem_Servico creates a new form, which CentraMDIFilho then
                            ' shows inside frm_Principal.
                            If Not frm_Ordem_Servico.IsDisposed Then frm_Ordem_Servico.Dispose()

                            CentraMDIFilho(frm_Principal, frm_Ordem_Servico, 1)

                        Case 1

                            ' The same dispose-then-recreate step applies to the simplified
                            ' screen.
                            If Not frm_Ordem_Servico_Simplificado.IsDisposed Then frm_Ordem_Servico_Simplificado.Dispose()

                            CentraMDIFilho(frm_Principal, frm_Ordem_Servico_Simplificado, 1)

                        Case Else

                            If Not frm_Ordem_Servico.IsDisposed Then frm_Ordem_Servico.Dispose()

                            CentraMDIFilho(frm_Principal, frm_Ordem_Servico, 1)

                    End Select

                Else

                    If Not frm_Ordem_Servico.IsDisposed Then frm_Ordem_Servico.Dispose()

                    CentraMDIFilho(frm_Principal, frm_Ordem_Servico, 1)

                End If

                ' After the screen opens, hashes are written for the header, item and service rows
                ' of the new order, filtered by its CD_ORDEM.
                GravarMD5($"CD_ORDEM = {Codigo_Pesquisado}", "TBL_ORDEM_SERVICO", "")
                GravarMD5($"CD_ORDEM = {Codigo_Pesquisado}", "TBL_ORDEM_SERVICO_ITENS", "")
                GravarMD5($"CD_ORDEM = {Codigo_Pesquisado}", "TBL_ORDEM_SERVICO_SERVICOS", "")

            End If

            CodOS = 0

        Catch ex As Exception

            ' The cancellation has its own Try so that a failure while cancelling cannot stop the
            ' original error from being reported. That second exception is discarded.
            Try
                Call Transacao_Cancelar(Me)
            Catch ex2 As Exception

            End Try

            ' The report carries the original exception message plus this method's name, obtained
            ' through reflection.
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
