' Turns a counter quote into a production order, and adds small form helpers. Gera_Ordem_Producao
' refuses a quote that already has an order. Otherwise it inserts the order header and one
' produced-item row per quote item in a single transaction on CnBanco, and commits. If the company
' flag is set, it then adds consumption rows from each produced material's technical sheet,
' outside that transaction. The quote code in lbl_Cod.Text ties every query, insert and log entry
' together. The button handlers wrap note generation in a recursive disable/enable of the form, or
' start service-order generation.
Imports System.Net.Mail
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Linq
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.ServicosBancarios
Imports Mivorio.PequenasEmpresas
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos
Imports Mivorio.Empresarial.IntegracaoDUIMP

Partial Public Class frm_Orcamentos_Balcao
    Inherits System.Windows.Forms.Form

    Private Sub Gera_Ordem_Producao()
        ' Set just after BeginTrans and cleared after every commit or rollback, so the catch block
        ' and the final commit act only on a transaction that is still open.
        Dim Transacao_Aberta As Boolean = False
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando se o Orçamento já gerou Ordem de Produção."
            ' DoEvents lets the status bar repaint before the blocking query runs; the same
            ' pattern recurs before each slow step below.
            Application.DoEvents()
            Dim Rst As New ADODB.Recordset
            Dim Sql, Codigo_Gerado As String
            Rst.ActiveConnection = CnBanco
            Rst.CursorLocation = CursorLocationEnum.adUseClient
            ' CLng raises an error for a non-numeric quote code, which goes to the catch block
            ' before any transaction exists.
            Sql = "SELECT CD_ENTRADA, CD_ORCAMENTO FROM DBO.TBL_ORDEM_PRODUCAO WHERE CD_ORCAMENTO = " & CLng(lbl_Cod.Text)
            Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, Sql)
            Sql = String.Empty
            ' The client-side cursor set above gives RecordCount the real row count. A server-side
            ' cursor can report -1, which would let a duplicate order through.
            If Rst.RecordCount > 0 Then
                ' The duplicate check runs outside the transaction, and no transaction is open
                ' here, so an early exit needs no rollback.
                MsgBox("Atenção! Ordem de Produção Já Gerada." & vbNewLine & "Código da Ordem de Produção: " & Rst.Fields("CD_ENTRADA").Value, vbExclamation, My.Application.Info.Title)
                Rst.Close()
                Rst = Nothing
                Exit Sub
            End If
            Rst.Close()
            Rst = Nothing
            'FINALIZA A VERIFICAÇÃO DA EXISTENCIA DA ORDEM DE PRODUÇÃO

            'FAZ A ORDEM DE PRODUÇÃO
            frm_Principal.st_Status.Text = "Aguarde... Gerando Ordem de Produção."
            Application.DoEvents()
            Dim Cmd_Ordem As New ADODB.Command
            Cmd_Ordem.ActiveConnection = CnBanco
            Cmd_Ordem.CommandType = CommandTypeEnum.adCmdText
            ' The three ? placeholders are filled by position, in the order CD_CLIENTE,
            ' CD_ORCAMENTO, DS_OBS. DT_ENTREGA and DT_ENTRADA both take the delivery date,
            ' formatted yyyy/MM/dd and read back with CONVERT style 102.
            Cmd_Ordem.CommandText = "INSERT INTO DBO.TBL_ORDEM_PRODUCAO " &
                            "(    CD_USUARIO, " &
                            "    CD_USUARIOAT, " &
                            "    CD_EMPRESA, " &
                            "    CD_FILIAL, " &
                            "    CD_ORIGEM_DADOS," &
                            "CD_STATUS," &
                            "CD_CLIENTE, " &
                            "     CD_ORCAMENTO, " &
                            "     DS_OBS, " &
                            "     DT_ENTREGA, " &
                            "     DT_ENTRADA, " &
                            "     DT_CADASTRO, " &
                            "     DT_ATUALIZACAO" &
                            ")" &
                            "VALUES " &
                            "(" & Codigo_Usuario & ", " &
                            "    " & Codigo_Usuario & ", " &
                            "    " & Codigo_Empresa & ", " &
                            "    " & Codigo_Filial & ", " &
                            "18," &
                            "1," &
                            "    ?, " &
                            "    ?, " &
                            "    ?, CONVERT(DATETIME, '" & Format(CDate(txt_DtEntrega.Text), "yyyy/MM/dd") & "',102), CONVERT(DATETIME, '" & Format(CDate(txt_DtEntrega.Text), "yyyy/MM/dd") & "',102),  GETDATE(),   GETDATE())"
            ' The append order must match the placeholder order above, because the parameters are
            ' unnamed.
            Adiciona_Parametro_Texto(Cmd_Ordem, txt_Cliente.Text)
            Adiciona_Parametro_Texto(Cmd_Ordem, lbl_Cod.Text)
            ' With observation "Urgent" and quote 125, DS_OBS becomes "Urgent IMPORTADO ORCAMENTO
            ' NR. 125". A blank observation gives only "IMPORTADO ORCAMENTO NR. 125". Trim is used
            ' only for the blank test, so non-blank text keeps its own spaces.
            Adiciona_Parametro_Texto(Cmd_Ordem, IIf(Trim(txt_OBS.Text) = "", "", txt_OBS.Text & " ") & "IMPORTADO ORCAMENTO NR. " & lbl_Cod.Text)
            ' The transaction starts after the command is fully built, so a failure while binding
            ' parameters never leaves a transaction open.
            CnBanco.BeginTrans()
            Transacao_Aberta = True
            Cmd_Ordem.Execute()
            Cmd_Ordem = Nothing

            ' The value returned here becomes CD_ENTRADA of every child row. If it is not numeric,
            ' the item and consumption steps are skipped and the header is committed alone by the
            ' final commit.
            Codigo_Gerado = Busca_Identity("TBL_ORDEM_PRODUCAO")
            'FINALIZA CRIACAO DA ORDEM DE PRODUCAO

            'SE A ORDEM DE PRODUCAO FOI CRIADA DE FORMA CORRETA COMECA A GERAR OS ITENS PRODUZIDOS
            If IsNumeric(Codigo_Gerado) = True Then
                'INICIA INSERCAO DE ITENS PRODUZIDOS NA ORDEM DE PRODUCAO
                Dim Rst_Itens_Orcamento As New ADODB.Recordset
                Rst_Itens_Orcamento.ActiveConnection = CnBanco
                Rst_Itens_Orcamento.CursorLocation = CursorLocationEnum.adUseClient
                Sql = "SELECT * FROM DBO.SEL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = " & CLng(lbl_Cod.Text)
                Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Itens_Orcamento, Sql)
                Sql = String.Empty
                If Rst_Itens_Orcamento.RecordCount > 0 Then
                    ' CD_ITEM numbers the produced items from 1 in the order the view returns
                    ' them; a quote with three items gives 1, 2 and 3.
                    Dim Contar_Itens As Long = 1
                    Do While Not Rst_Itens_Orcamento.EOF = True
                        ' A null lot or warehouse is written as SQL NULL. Text fields have single
                        ' quotes doubled. Each quantity goes through CDbl and has its comma
                        ' replaced by a dot, so a decimal-comma value like 2,5 becomes the literal
                        ' 2.5. Both the produced and requested quantities take the quote's
                        ' NR_QUANTIDADE.
                        CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO" &
                                                     "(    CD_ENTRADA, " &
                                                     "    CD_MATERIAL, " &
                                                     "    CD_ITEM, " &
                                                     "    CD_LOTE, " &
                                                     "    CD_USUARIO, " &
                                                     "    CD_USUARIOAT, " &
                                                     "    DS_MATERIAL, " &
                                                     "    DS_UNIDADE, " &
                                                     "    NR_QUANTIDADE_PRODUZIDA, " &
                                                     "    NR_QUANTIDADE_SOLICITADA, " &
                                                     "    DT_CADASTRO, " &
                                                     "    DT_ATUALIZACAO, " &
                                                     "    CD_ALMOXARIFADO" &
                                                     ")" &
                                                      "VALUES " &
                                                      "(" & Codigo_Gerado & ", " &
                                                      "" & Rst_Itens_Orcamento.Fields("CD_MATERIAL").Value & ", " &
                                                      "" & Contar_Itens & ", " &
                                                      "" & IIf(IsDBNull(Rst_Itens_Orcamento.Fields("CD_LOTE").Value) = True, "NULL", Rst_Itens_Orcamento.Fields("CD_LOTE").Value) & ", " &
                                                      "" & Codigo_Usuario & ", " &
                                                      "" & Codigo_Usuario & ", " &
                                                      "'" & Replace(Convert.ToString(Rst_Itens_Orcamento.Fields("DS_MATERIAL").Value), "'", "''") & "', " &
                                                      "'" & Replace(Convert.ToString(Rst_Itens_Orcamento.Fields("DS_UNIDADE").Value), "'", "''") & "', " &
                                                      "" & Replace(CDbl(Rst_Itens_Orcamento.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " &
                                                      "" & Replace(CDbl(Rst_Itens_Orcamento.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " &
                                                      " GETDATE(),   GETDATE(), " & IIf(IsDBNull(Rst_Itens_Orcamento.Fields("CD_ALMOXARIFADO").Value) = True, "NULL", Rst_Itens_Orcamento.Fields("CD_ALMOXARIFADO").Value) & ")")
                        Contar_Itens += 1
                        Rst_Itens_Orcamento.MoveNext()
                    Loop
                Else
                    ' A quote with no items undoes the order header inserted above.
                    ' It also skips the consumption step, the log and the success message.
                    CnBanco.RollbackTrans()
                    Transacao_Aberta = False
                    MsgBox("Atenção! Orçamento sem Itens. Ordem de Produção não Gerada.", vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If
                Rst_Itens_Orcamento.Close()
                Rst_Itens_Orcamento = Nothing
                ' This commit closes the transaction once all produced items are in. The
                ' consumption inserts that follow each commit on their own, so a later error does
                ' not undo the order.
                CnBanco.CommitTrans()
                Transacao_Aberta = False
                'FINALIZA INSERCAO DE ITENS PRODUZIDOS NA ORDEM PRODUCAO

                'inicia processo de inserção dos produtos de consumo na ordem de producao
                'INICIO GERAÇÃO DO CONSUMO DA ORDEM DE PRODUÇÃO
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando se Empresa Gera Consumo Automático."
                Application.DoEvents()
                ' The company's X_GERA_MSG_CONSUMO_OP field decides whether consumption is
                ' generated. A value CBool cannot convert raises an error after the commit, so the
                ' order and its items stay.
                If CBool(Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "X_GERA_MSG_CONSUMO_OP", "TBL_EMPRESAS", "CD_EMPRESA = " & Codigo_Empresa, "", "")) Then
                    Dim Produto_Produzido, Quantidade_Produto_Produzido, CD_ITEM_PRODUZIDO As String
                    Produto_Produzido = ""
                    Quantidade_Produto_Produzido = ""
                    CD_ITEM_PRODUZIDO = ""
                    'BUSCO OS PRODUTOS PRODUZIDOS
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto a Produzir."
                    Application.DoEvents()
                    Dim Rst_Produto_Produzido As New ADODB.Recordset
                    Rst_Produto_Produzido.ActiveConnection = CnBanco
                    Rst_Produto_Produzido.CursorLocation = CursorLocationEnum.adUseClient
                    ' Reads back the rows just inserted instead of reusing the quote items, so the
                    ' CD_ITEM values stored in consumption match the produced-item rows exactly.
                    Sql = "SELECT CD_MATERIAL, CD_ITEM, NR_QUANTIDADE_PRODUZIDA FROM DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO WHERE CD_ENTRADA = " & Codigo_Gerado
                    Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Produto_Produzido, Sql)
                    Sql = String.Empty
                    If Rst_Produto_Produzido.RecordCount > 0 Then
                        Do While Not Rst_Produto_Produzido.EOF = True
                            Produto_Produzido = Rst_Produto_Produzido.Fields("CD_MATERIAL").Value
                            Quantidade_Produto_Produzido = Rst_Produto_Produzido.Fields("NR_QUANTIDADE_PRODUZIDA").Value
                            CD_ITEM_PRODUZIDO = Rst_Produto_Produzido.Fields("CD_ITEM").Value
                            ' Only a numeric material code is looked up in the technical sheet;
                            ' any other produced row is skipped without consumption.
                            If IsNumeric(Produto_Produzido) = True Then
                                'Verifica a Existência de Ficha Técnica
                                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ficha Técnica."
                                Application.DoEvents()
                                Dim Rst_Item_Ficha_Tecnica As New ADODB.Recordset
                                Rst_Item_Ficha_Tecnica.ActiveConnection = CnBanco
                                Rst_Item_Ficha_Tecnica.CursorLocation = CursorLocationEnum.adUseClient
                                Sql = "SELECT * FROM DBO.SEL_MATERIAIS_FICHA_TECNICA WHERE CD_MATERIAL = " & Produto_Produzido
                                Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Item_Ficha_Tecnica, Sql)
                                Sql = String.Empty
                                If Rst_Item_Ficha_Tecnica.RecordCount > 0 Then
                                    Rst_Item_Ficha_Tecnica.MoveFirst()
                                    ' Numbering continues after the consumption rows this order
                                    ' already has. If the first produced item's sheet gave rows 1
                                    ' to 3, the second item's sheet starts at 4. The count is
                                    ' taken again for each produced item.
                                    Dim Contador_Item_Ficha_Tecnica As Integer = CInt(Busca_Count("TBL_ORDEM_PRODUCAO_CONSUMO", "CD_ENTRADA  = " & Codigo_Gerado) + 1)
                                    Do While Not Rst_Item_Ficha_Tecnica.EOF = True
                                        frm_Principal.st_Status.Text = "Aguarde... Buscando Custo Médio do Produto - " & Rst_Item_Ficha_Tecnica.Fields("CD_MATERIAL_FICHA_TECNICA").Value
                                        Application.DoEvents()
                                        ' Average cost is looked up per sheet material and filial.
                                        ' The comma is replaced by a dot so the value fits the SQL
                                        ' literal below.
                                        Dim Custo_Medio As String = Replace(Busca_CustoMedio(CStr(Rst_Item_Ficha_Tecnica.Fields("CD_MATERIAL_FICHA_TECNICA").Value), Codigo_Filial), ",", ".")
                                        frm_Principal.st_Status.Text = "Aguarde... Importando Produto - " & Rst_Item_Ficha_Tecnica.Fields("CD_MATERIAL_FICHA_TECNICA").Value
                                        Application.DoEvents()
                                        ' The FT columns hold the sheet's per-unit quantity and
                                        ' VL_CUSTO. The "apontada" columns multiply both by the
                                        ' produced quantity. Example: sheet quantity 0,5, cost 2
                                        ' and produced quantity 4 give 0.5, 2, 2 and 8.
                                        CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_CONSUMO " &
                                           "(    CD_ENTRADA, " &
                                           "    CD_MATERIAL, " &
                                           "    CD_ITEM, " &
                                           "    CD_ITEM_PRODUZIDO, " &
                                           "    CD_USUARIO, " &
                                           "    CD_USUARIOAT, " &
                                           "    DS_MATERIAL, " &
                                           "    DS_UNIDADE, " &
                                           "    VL_CUSTO_MEDIO, " &
                                           "    NR_QUANTIDADE_FT, " &
                                           "    VL_CUSTO_TOTAL_QUANTIDADE_FT, " &
                                           "    NR_QUANTIDADE_APONTADA, " &
                                           "    VL_CUSTO_TOTAL_QUANTIDADE_APONTADA, " &
                                           "    CD_ALMOXARIFADO " &
                                           ")" &
                                           "VALUES " &
                                           "(" & Codigo_Gerado & ", " &
                                           "" & Rst_Item_Ficha_Tecnica.Fields("CD_MATERIAL_FICHA_TECNICA").Value & ", " &
                                           "" & Contador_Item_Ficha_Tecnica & ", " &
                                           "" & CD_ITEM_PRODUZIDO & ", " &
                                           "" & Codigo_Usuario & ", " &
                                           "" & Codigo_Usuario & ", " &
                                           "'" & Replace(Convert.ToString(Rst_Item_Ficha_Tecnica.Fields("DS_MATERIAL_FICHA_TECNICA").Value), "'", "''") & "', " &
                                           "'" & Replace(Convert.ToString(Rst_Item_Ficha_Tecnica.Fields("DS_UNIDADE").Value), "'", "''") & "', " &
                                           "" & Custo_Medio & ", " &
                                           "" & Replace(CDbl(Rst_Item_Ficha_Tecnica.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " &
                                           "" & Replace(CDbl(Rst_Item_Ficha_Tecnica.Fields("VL_CUSTO").Value), ",", ".") & ", " &
                                           "" & Replace(CDbl(Rst_Item_Ficha_Tecnica.Fields("NR_QUANTIDADE").Value * Quantidade_Produto_Produzido), ",", ".") & ", " &
                                           "" & Replace(CDbl(Rst_Item_Ficha_Tecnica.Fields("VL_CUSTO").Value * Quantidade_Produto_Produzido), ",", ".") & ", " & IIf(IsDBNull(Rst_Item_Ficha_Tecnica.Fields("CD_ALMOXARIFADO").Value) = True, "NULL", Rst_Item_Ficha_Tecnica.Fields("CD_ALMOXARIFADO").Value) & ")")
                                        Contador_Item_Ficha_Tecnica += 1
                                        Rst_Item_Ficha_Tecnica.MoveNext()
                                    Loop
                                End If
                                ' Closed whether or not the sheet had rows, since it is opened
                                ' anew for each produced item.
                                Rst_Item_Ficha_Tecnica.Close()
                                Rst_Item_Ficha_Tecnica = Nothing
                                'Finaliza Verificação da Ficha Técnica do Produto Produzido e Inserção no Consumo
                            End If
                            Rst_Produto_Produzido.MoveNext()
                        Loop
                    Else
                        Produto_Produzido = ""
                        Quantidade_Produto_Produzido = ""
                        CD_ITEM_PRODUZIDO = ""
                    End If
                    Rst_Produto_Produzido.Close()
                    Rst_Produto_Produzido = Nothing
                    ' Counts every consumption row of the order. Zero only triggers a warning: the
                    ' order is kept and the success message still follows.
                    Dim Valida_Insercao_Item_Consumo As Long = Busca_Count("TBL_ORDEM_PRODUCAO_CONSUMO", "CD_ENTRADA  = " & Codigo_Gerado)
                    If Valida_Insercao_Item_Consumo <= 0 Then
                        MsgBox("Nenhum Produto de Consumo foi Lançado para Ordem de Produção.", vbExclamation, My.Application.Info.Title)
                    End If
                End If
                'FINAL GERAÇÃO DO CONSUMO NA ORDEM DE PRODUÇÃO
            End If
            ' The transaction is still open here only when the identity value was not numeric.
            ' Every other path has already committed or exited.
            If Transacao_Aberta Then CnBanco.CommitTrans() : Transacao_Aberta = False
            ' The log entry is keyed by the quote code against TBL_ORCAMENTOS, not by the new
            ' order code.
            Gravar_Log_Manual(CLng(lbl_Cod.Text), "TBL_ORCAMENTOS", "", "GEROU ORDEM DE PRODUCAO - FUNCAO: " & Reflection.MethodInfo.GetCurrentMethod.Name, "", Me)
            MsgBox("Ordem de Produção Gerado com Sucesso." & vbNewLine & "Código da Ordem de Produção: " & Codigo_Gerado, vbInformation, My.Application.Info.Title)
        Catch ex As Exception
            ' Any failure lands here, including date and code conversions. The header and produced
            ' items are undone; consumption rows written before the error stay in the database.
            If Transacao_Aberta Then CnBanco.RollbackTrans()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Appends an unnamed input text parameter, so the call order fixes which ? it fills. Math.Max
    ''' keeps the declared size at least 1, so an empty value still gets a positive size.
    ''' </summary>
    Private Sub Adiciona_Parametro_Texto(ByVal Cmd As ADODB.Command, ByVal Valor As String)
        Cmd.Parameters.Append(Cmd.CreateParameter("", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(1, Valor.Length), Valor))
    End Sub

    ''' <summary>
    ''' The whole form, down to nested controls, is disabled while Gera_Nota_Venda runs, so no
    ''' second click or edit can start during it.
    ''' </summary>
    Private Sub btn_Nota_Click(sender As Object, e As EventArgs) Handles btn_Nota.Click
        DesabilitarInteracao(Me)
        Gera_Nota_Venda()
        HabilitarInteracao(Me)
    End Sub

    ''' <summary>
    ''' Recursion walks every descendant, because a container's Controls holds only its direct
    ''' children.
    ''' </summary>
    Public Sub DesabilitarInteracao(ByVal controle As Control)
        controle.Enabled = False
        For Each ctrl As Control In controle.Controls
            Me.DesabilitarInteracao(ctrl)
        Next
    End Sub

    ''' <summary>
    ''' Sets every descendant to Enabled = True, whatever its state was before the matching disable.
    ''' </summary>
    Public Sub HabilitarInteracao(ByVal controle As Control)
        controle.Enabled = True
        For Each ctrl As Control In controle.Controls
            Me.HabilitarInteracao(ctrl)
        Next
    End Sub

    ''' <summary>
    ''' Delegates directly, without the disable/enable wrapping used for the note button.
    ''' </summary>
    Private Sub btn_Gerar_Ordem_Servico_Click(sender As Object, e As EventArgs) Handles btn_Gerar_Ordem_Servico.Click
        Gerar_Ordem_Servico()
    End Sub

End Class
