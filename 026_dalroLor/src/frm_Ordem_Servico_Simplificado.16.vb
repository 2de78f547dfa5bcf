' Duplicates the service order shown on the form, with all its child rows, into a new order, and
' reports each stage on the main window's status bar. Copiar_Registro runs several checks before
' opening a transaction: an order must be loaded, the customer must pass the inactivity check, the
' user must confirm and the sale must meet the minimum value. The header is copied first. Its new
' key is kept in the shared Variaveis.Codigo_Pesquisado and becomes the order code of every child
' row copied after it. Totals are then recalculated, and payments and MD5 records are written once
' the transaction is finalized.
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento

Partial Public Class frm_Ordem_Servico_Simplificado
    Inherits System.Windows.Forms.Form

#Region "Painel Central"

#Region "Manutenções"

#Region "Copiar Registro"
    ''' <summary>
    ''' The source order code is read from lbl_Cod, and the customer, carteira and payment form come
    ''' from their text boxes. Every exit taken before Transacao_Iniciar leaves the database
    ''' untouched.
    ''' </summary>
    Private Sub Copiar_Registro()
        ' This is declared outside the Try so the Catch can close it whatever step failed. It is
        ' still Nothing if the error comes before the recordset is created.
        Dim Rst As ADODB.Recordset = Nothing
        Try
            ' Holds each SELECT text only long enough to pass it to Abrir_RecordSet, then is
            ' emptied.
            Dim Ds_Mensagem As String
            ' This status code is concatenated into the header INSERT as a bare SQL literal, so it
            ' must hold digits only.
            Dim Nr_Codigo_Status As String = ""

            'Verificar se tem registro carregado
            If Not IsNumeric(lbl_Cod.Text) Then
                ' The label holds a numeric code only while an order is loaded. Any other text,
                ' including an empty label, stops the copy here before anything is read or
                ' written.
                MsgBox("Nenhum Registro Carregado.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Verifique se o cliente informado está inativo. Se estiver retorne ao método
            If Not Funcoes.Get_Entidade_Inativa(CInt(txt_Cliente.Text), Name) Then
                ' A False result from Get_Entidade_Inativa ends the copy here. No message of its
                ' own is shown at this point.
                Exit Sub
            End If

            'Confirma Cópia
            If MsgBox("Confirma Copiar Registro Atual?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then
                ' The confirmation is asked before the minimum-value check, so a declined copy
                ' never runs that check.
                Exit Sub
            End If

            'Verifica se o valor total da venda está de acordo com o preceito legal
            If Not Funcoes.verificaValorMinimoVendaOrdemServico(CInt(lbl_Cod.Text), CInt(txt_Carteira.Text), CInt(txt_FrPagto.Text), Name) Then
                ' The source order is checked against the carteira and payment form currently on
                ' the form. A failure ends the copy before any transaction is opened.
                Exit Sub
            End If

            'Inicia a Transação
            If Not Procedures.Transacao_Iniciar(Me) Then Exit Sub

            'Obtendo os valores dos Status.
            If IsNumeric(Cod_Status_Padrao) Then
                ' For example, a Cod_Status_Padrao of "3" gives the copy status 3, while an empty
                ' or non-numeric value falls back to "1". The source order's own CD_STATUS is
                ' never carried over.
                Nr_Codigo_Status = Cod_Status_Padrao
            Else
                ' The fallback keeps Nr_Codigo_Status numeric so the INSERT text below stays valid
                ' SQL.
                Nr_Codigo_Status = "1"
            End If

            ' Each stage sets the status text and then calls DoEvents. DoEvents lets the form
            ' repaint the message while the long run of synchronous SQL keeps the UI thread busy.
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Cabeçalho."
            ' The header INSERT that follows copies the source row's columns unchanged, with some
            ' replacements. The creating and updating user become the logged-in user, and the
            ' status becomes Nr_Codigo_Status. Both timestamps become the server's GETDATE().
            ' DT_LANCAMENTO becomes the login server date formatted yyMMdd, two digits each for
            ' year, month and day. CD_ORIGEM_DADOS becomes the literal 1. Values are joined into
            ' the SQL text by position, so the column list and the SELECT list must keep the same
            ' order and count.
            System.Windows.Forms.Application.DoEvents()

            'Copiar Cabeçalho    .
            CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_SERVICO (" &
                            "CD_EMPRESA, " &
                            "CD_FILIAL, " &
                            "    CD_USUARIO, " &
                            "            CD_USUARIOAT, " &
                            "            CD_STATUS, " &
                            "    DT_CADASTRO, " &
                            "DT_ATUALIZACAO, " &
                            "CD_CLIENTE, " &
                            "CD_CARTEIRA, " &
                            "CD_FORMA_PAGAMENTO, " &
                            "DT_EMISSAO, " &
                            "CD_EQUIPAMENTO, " &
                            "CD_MARCA, " &
                            "CD_MODELO, " &
                            "DS_CLIENTE, " &
                            "DS_CONTATO, " &
                            "DS_EQUIPAMENTO, " &
                            "DS_OBS, " &
                            "DT_GARANTIA, " &
                            "DT_ENTREGA, " &
                            "HR_ENTREGA, " &
                            "NR_TELEFONE, " &
                            "NR_SERIE, " &
                            "X_ENVIAR, " &
                            "VL_TOTAL, " &
                            "NR_ITENS, " &
                            "NR_ANO_FABRICACAO, " &
                            "NR_ANO_MODELO, " &
                            "NR_PLACA, " &
                            "NR_RENAVAM, " &
                            "NR_QUILOMETRAGEM, " &
                            "HR_INICIO, " &
                            "CD_VENDEDOR, " &
                            "CD_NOTA_ENTRADA, " &
                            "NR_DOCUMENTO_ENTRADA, " &
                            "CD_ORCAMENTO, " &
                            "VL_DESCONTO, " &
                            "VL_DESCONTO_ITEM, " &
                            "CD_STATUS_SITUACAO, " &
                            "PR_DESCONTO, " &
                            "DS_OBS_INTERNA, " &
                            "VL_PRODUTOS, " &
                            "VL_SERVICOS, " &
                            "CD_TIPO_ATENDIMENTO, " &
                            "     DT_LANCAMENTO, " &
                            "                                  CD_ORIGEM_DADOS, " &
                            "CD_MOEDA, " &
                            "VL_COTACAO, " &
                            "CD_VENDEDOR_INDICADOR)" &
                            "SELECT " &
                            "                            CD_EMPRESA, " &
                            "CD_FILIAL, " &
                            "" & Variaveis.Codigo_Usuario & ", " &
                            "" & Variaveis.Codigo_Usuario & ", " &
                            "" & Nr_Codigo_Status & ", " &
                            "GETDATE(),   " &
                            "GETDATE(),      " &
                            "CD_CLIENTE, " &
                            "CD_CARTEIRA, " &
                            "CD_FORMA_PAGAMENTO, " &
                            "DT_EMISSAO, " &
                            "CD_EQUIPAMENTO, " &
                            "CD_MARCA, " &
                            "CD_MODELO, " &
                            "DS_CLIENTE, " &
                            "DS_CONTATO, " &
                            "DS_EQUIPAMENTO, " &
                            "DS_OBS, " &
                            "DT_GARANTIA, " &
                            "DT_ENTREGA, " &
                            "HR_ENTREGA, " &
                            "NR_TELEFONE, " &
                            "NR_SERIE, " &
                            "X_ENVIAR, " &
                            "VL_TOTAL, " &
                            "NR_ITENS, " &
                            "NR_ANO_FABRICACAO, " &
                            "NR_ANO_MODELO, " &
                            "NR_PLACA, " &
                            "NR_RENAVAM, " &
                            "NR_QUILOMETRAGEM, " &
                            "HR_INICIO, " &
                            "CD_VENDEDOR, " &
                            "CD_NOTA_ENTRADA, " &
                            "NR_DOCUMENTO_ENTRADA, " &
                            "CD_ORCAMENTO, " &
                            "VL_DESCONTO, " &
                            "VL_DESCONTO_ITEM, " &
                            "CD_STATUS_SITUACAO, " &
                            "PR_DESCONTO, " &
                            "DS_OBS_INTERNA, " &
                            "VL_PRODUTOS, " &
                            "VL_SERVICOS, " &
                            "CD_TIPO_ATENDIMENTO, " &
                            "'" & Format(CDate(Variaveis.Dt_Servidor_Login), "yyMMdd") & "', " &
                            "1              , " &
                            "CD_MOEDA, " &
                            "VL_COTACAO, " &
                            "CD_VENDEDOR_INDICADOR " &
                            "FROM DBO.TBL_ORDEM_SERVICO WHERE (CD_ORDEM = " & lbl_Cod.Text & ")")

            'Gera MD5
            Variaveis.Codigo_Pesquisado = Busca_Identity("TBL_ORDEM_SERVICO")
            ' Busca_Identity has just read back the new header's key into the shared
            ' Variaveis.Codigo_Pesquisado. Every child INSERT, Atualiza_Registro_D4, the totals
            ' procedure and the payment copy use that value, so nothing may overwrite it before
            ' the method ends. The header MD5 is written here and again after the totals are
            ' recalculated.
            GravarMD5($"CD_ORDEM = {Variaveis.Codigo_Pesquisado}", "TBL_ORDEM_SERVICO", "")
            ' A single recordset is reused for all eight child-table reads. Each stage closes it
            ' first if it is still open.
            Rst = New ADODB.Recordset
            Rst.ActiveConnection = CnBanco
            ' 3 is ADO's adUseClient. A client-side cursor gives a real RecordCount, which the
            ' first four stages test before looping.
            Rst.CursorLocation = 3

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Produtos."
            System.Windows.Forms.Application.DoEvents()

            'Copiando os Itens / Produtos
            With Rst
                ' State 1 is adStateOpen. Closing the recordset first lets the same object be
                ' opened with the next query.
                If .State = 1 Then .Close()
                Ds_Mensagem = "SELECT * FROM DBO.TBL_ORDEM_SERVICO_ITENS WHERE CD_ORDEM = " & lbl_Cod.Text
                ' Only the key fields of these rows are used. The actual copy is done on the
                ' server with one INSERT...SELECT per row.
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, Ds_Mensagem)
                Ds_Mensagem = String.Empty
                ' An order with no items skips the loop. None of the later stages depends on an
                ' item having been copied.
                If .RecordCount > 0 Then
                    While Not .EOF

                        ' Each pass copies the source rows whose CD_ITEM matches the current row,
                        ' under the new order code, with the item number unchanged. VL_CUSTO_MEDIO
                        ' is not taken from the source item. A scalar subquery reads the
                        ' material's current average cost for the logged-in company and branch,
                        ' and it yields NULL when no stock row matches.
                        CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_SERVICO_ITENS (CD_ORDEM, " &
                            "             CD_ITEM, " &
                            "    CD_USUARIO, " &
                            "            CD_USUARIOAT, " &
                            "      CD_MATERIAL, DS_MATERIAL, " &
                            "DS_UNIDADE, " &
                            "DT_CADASTRO, " &
                            "DT_ATUALIZACAO, " &
                            "NR_QUANTIDADE, " &
                            "VL_UNITARIO, " &
                            "VL_TOTAL, " &
                            "CD_TECNICO, " &
                            "DT_ENTREGA, " &
                            "DS_OBS, " &
                            "CD_MARCA, " &
                            "CD_MODELO, " &
                            "X_PROMOCAO, " &
                            "PR_DESCONTO, " &
                            "VL_DESCONTO, " &
                            "PR_COMISSAO, " &
                            "VL_DESCONTO_RATEADO, " &
                            "VL_CUSTO_MEDIO, " &
                            "                                                                                                                                                                                     VL_UNITARIO_MOEDA, " &
                            "VL_TOTAL_MOEDA, " &
                            "NR_ALTURA, " &
                            "NR_COMPRIMENTO, " &
                            "NR_ESPESSURA, " &
                            "NR_LARGURA, " &
                            "NR_LARGURA_ITEM, " &
                            "NR_QUANTIDADE_METRAGEM, " &
                            "NR_INDICE_PESO, " &
                            "NR_CORTE, " &
                            "NR_DENSIDADE)" &
                            "SELECT " &
                            "                             " & Variaveis.Codigo_Pesquisado & ", " &
                            "CD_ITEM, " &
                            "" & Variaveis.Codigo_Usuario & ", " &
                            "" & Variaveis.Codigo_Usuario & ", " &
                            "CD_MATERIAL, DS_MATERIAL, " &
                            "DS_UNIDADE, " &
                            "GETDATE(),   " &
                            "GETDATE(),      " &
                            "NR_QUANTIDADE, " &
                            "VL_UNITARIO, " &
                            "VL_TOTAL, " &
                            "CD_TECNICO, " &
                            "DT_ENTREGA, " &
                            "DS_OBS, " &
                            "CD_MARCA, " &
                            "CD_MODELO, " &
                            "X_PROMOCAO, " &
                            "PR_DESCONTO, " &
                            "VL_DESCONTO, " &
                            "PR_COMISSAO, " &
                            "VL_DESCONTO_RATEADO, " &
                            "(SELECT VL_CUSTO_MEDIO FROM TBL_MATERIAIS_ESTOQUE WHERE CD_MATERIAL = " & .Fields("CD_MATERIAL").Value & " AND CD_FILIAL = " & Variaveis.Codigo_Filial & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")" &
                            ", " &
                            "VL_UNITARIO_MOEDA, " &
                            "VL_TOTAL_MOEDA, " &
                            "NR_ALTURA, " &
                            "NR_COMPRIMENTO, " &
                            "NR_ESPESSURA, " &
                            "NR_LARGURA, " &
                            "NR_LARGURA_ITEM, " &
                            "NR_QUANTIDADE_METRAGEM, " &
                            "NR_INDICE_PESO, " &
                            "NR_CORTE, " &
                            "NR_DENSIDADE " &
                            "FROM DBO.TBL_ORDEM_SERVICO_ITENS WHERE (CD_ORDEM = " & lbl_Cod.Text & ") AND " &
                            "(CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                        ' Called once for each copied item, with the new order code and the
                        ' unchanged item number, before the cursor moves on.
                        Atualiza_Registro_D4(Variaveis.Codigo_Pesquisado, .Fields("CD_ITEM").Value, "ORDEM_SERVICO_ITEM", False, 0)

                        'Proximo registro
                        .MoveNext()
                    End While
                End If
            End With

            ' Services follow the same pattern as items: the rows are read from the source order,
            ' then copied one INSERT...SELECT per CD_ITEM.
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Serviços."
            System.Windows.Forms.Application.DoEvents()

            'Copiando os Serviços
            With Rst
                If .State = 1 Then .Close()
                Ds_Mensagem = "SELECT * FROM DBO.TBL_ORDEM_SERVICO_SERVICOS WHERE CD_ORDEM = " & lbl_Cod.Text
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, Ds_Mensagem)
                Ds_Mensagem = String.Empty
                If .RecordCount > 0 Then
                    While Not .EOF

                        ' The technician, start and end hours, discounts, commission and currency
                        ' values all come from the source row. Only CD_ORDEM, the two users and
                        ' the two timestamps are replaced.
                        CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_SERVICO_SERVICOS (CD_ORDEM, " &
                            "             CD_ITEM, " &
                            "    CD_USUARIO, " &
                            "            CD_USUARIOAT, " &
                            "      CD_TECNICO, CD_SERVICO, DS_SERVICO, " &
                            "DT_CADASTRO, " &
                            "DT_ATUALIZACAO, " &
                            "NR_QUANTIDADE, " &
                            "VL_UNITARIO, " &
                            "VL_TOTAL, " &
                            "DS_OBS, " &
                            "PR_DESCONTO, " &
                            "VL_DESCONTO, " &
                            "PR_COMISSAO, " &
                            "HR_FIM, " &
                            "HR_INICIO, " &
                            "VL_UNITARIO_MOEDA, " &
                            "VL_TOTAL_MOEDA)" &
                            "SELECT " &
                            "                                  " & Variaveis.Codigo_Pesquisado & ", " &
                            "CD_ITEM, " &
                            "" & Variaveis.Codigo_Usuario & ", " &
                            "" & Variaveis.Codigo_Usuario & ", " &
                            "CD_TECNICO, CD_SERVICO, DS_SERVICO, " &
                            "GETDATE(),   " &
                            "GETDATE(),      " &
                            "NR_QUANTIDADE, " &
                            "VL_UNITARIO, " &
                            "VL_TOTAL, " &
                            "DS_OBS, " &
                            "PR_DESCONTO, " &
                            "VL_DESCONTO, " &
                            "PR_COMISSAO, " &
                            "HR_FIM, " &
                            "HR_INICIO, " &
                            "VL_UNITARIO_MOEDA, " &
                            "VL_TOTAL_MOEDA FROM DBO.TBL_ORDEM_SERVICO_SERVICOS WHERE (CD_ORDEM = " & lbl_Cod.Text & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                        'Proximo registro
                        .MoveNext()
                    End While
                End If
            End With

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Matéria Prima."
            System.Windows.Forms.Application.DoEvents()

            'Copiando os Materia Primas
            With Rst
                ' The raw-material stage reopens the shared recordset on this order's
                ' TBL_ORDEM_SERVICO_MATERIA_PRIMA rows.
                If .State = 1 Then .Close()
                Ds_Mensagem = "SELECT * FROM DBO.TBL_ORDEM_SERVICO_MATERIA_PRIMA WHERE CD_ORDEM = " & lbl_Cod.Text
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, Ds_Mensagem)
                Ds_Mensagem = String.Empty
                If .RecordCount > 0 Then
                    While Not .EOF

                        ' Raw-material rows are matched by CD_ID rather than CD_ITEM, so each pass
                        ' selects exactly one source row. CD_ID is left out of the column list.
                        ' CD_ITEM, CD_ITEM_VINCULADO and CD_MATERIAL_VINCULADO are copied
                        ' unchanged, so links between rows keep the same numbers in the new order.
                        CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_SERVICO_MATERIA_PRIMA (CD_ORDEM, " &
                            "             CD_ITEM, " &
                            "    CD_USUARIO, " &
                            "            CD_USUARIOAT, " &
                            "      CD_MATERIAL, DS_MATERIAL, " &
                            "DS_UNIDADE, " &
                            "NR_QUANTIDADE, " &
                            "VL_UNITARIO, " &
                            "VL_TOTAL, " &
                            "DT_CADASTRO, " &
                            "DT_ATUALIZACAO, " &
                            "CD_LOTE, " &
                            "DS_OBS, " &
                            "CD_UNIDADE_CONVERSAO, " &
                            "NR_QUANTIDADE_CONVERTIDA, " &
                            "VL_UNITARIO_CONVERTIDO, " &
                            "DS_OBS_INTERNA, " &
                            "CD_ALMOXARIFADO, " &
                            "X_PROMOCAO, " &
                            "CD_ITEM_VINCULADO, " &
                            "CD_MATERIAL_VINCULADO)" &
                            "SELECT " &
                            "                                       " & Variaveis.Codigo_Pesquisado & ", " &
                            "CD_ITEM, " &
                            "" & Variaveis.Codigo_Usuario & ", " &
                            "" & Variaveis.Codigo_Usuario & ", " &
                            "CD_MATERIAL, DS_MATERIAL, " &
                            "DS_UNIDADE, " &
                            "NR_QUANTIDADE, " &
                            "VL_UNITARIO, " &
                            "VL_TOTAL, " &
                            "GETDATE(),   " &
                            "GETDATE(),      " &
                            "CD_LOTE, " &
                            "DS_OBS, " &
                            "CD_UNIDADE_CONVERSAO, " &
                            "NR_QUANTIDADE_CONVERTIDA, " &
                            "VL_UNITARIO_CONVERTIDO, " &
                            "DS_OBS_INTERNA, " &
                            "CD_ALMOXARIFADO, " &
                            "X_PROMOCAO, " &
                            "CD_ITEM_VINCULADO, " &
                            "CD_MATERIAL_VINCULADO " &
                            "FROM DBO.TBL_ORDEM_SERVICO_MATERIA_PRIMA WHERE (CD_ORDEM = " & lbl_Cod.Text & ") AND (CD_ID = " & .Fields("CD_ID").Value & ")")

                        'Proximo registro
                        .MoveNext()
                    End While
                End If
            End With

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Itens/Serviços."
            System.Windows.Forms.Application.DoEvents()

            'Copiando os Itens / Serviços
            With Rst
                If .State = 1 Then .Close()
                ' This table is also walked by CD_ID, one source row per pass.
                Ds_Mensagem = "SELECT * FROM DBO.TBL_ORDEM_SERVICO_ITENS_SERVICO WHERE CD_ORDEM = " & lbl_Cod.Text
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, Ds_Mensagem)
                Ds_Mensagem = String.Empty
                If .RecordCount > 0 Then
                    While Not .EOF

                        ' Unlike the other child tables here, DT_CADASTRO and DT_ATUALIZACAO are
                        ' taken from the source row rather than from GETDATE(). The two user
                        ' columns are still replaced by the logged-in user.
                        CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_SERVICO_ITENS_SERVICO (CD_ORDEM, " &
                            "             CD_ITEM, " &
                            "    CD_USUARIO, " &
                            "            CD_USUARIOAT, " &
                            "      CD_MATERIAL, CD_SERVICO, CD_ITEM_VINCULADO, " &
                            "DS_SERVICO, " &
                            "DS_UNIDADE, " &
                            "DS_MATERIAL, " &
                            "NR_QUANTIDADE, " &
                            "VL_UNITARIO, " &
                            "VL_TOTAL, " &
                            "DT_CADASTRO, " &
                            "DT_ATUALIZACAO, " &
                            "DS_OBS, " &
                            "VL_CUSTO_MATERIA_PRIMA )" &
                            "SELECT " &
                            "                                       " & Variaveis.Codigo_Pesquisado & ", " &
                            "CD_ITEM, " &
                            "" & Variaveis.Codigo_Usuario & ", " &
                            "" & Variaveis.Codigo_Usuario & ", " &
                            "CD_MATERIAL, CD_SERVICO, CD_ITEM_VINCULADO, " &
                            "DS_SERVICO, " &
                            "DS_UNIDADE, " &
                            "DS_MATERIAL, " &
                            "NR_QUANTIDADE, " &
                            "VL_UNITARIO, " &
                            "VL_TOTAL, " &
                            "DT_CADASTRO, " &
                            "DT_ATUALIZACAO, " &
                            "DS_OBS, " &
                            "VL_CUSTO_MATERIA_PRIMA " &
                            "FROM DBO.TBL_ORDEM_SERVICO_ITENS_SERVICO WHERE (CD_ORDEM = " & lbl_Cod.Text & ") AND (CD_ID = " & .Fields("CD_ID").Value & ")")

                        'Proximo registro
                        .MoveNext()
                    End While
                End If
            End With

            ' The four praticagem stages from here on skip the RecordCount test and rely on EOF
            ' alone, which also ends the loop at once when the order has none.
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registros - Manobras."
            System.Windows.Forms.Application.DoEvents()

            'Copiando as Manobras
            If Rst.State = 1 Then Rst.Close()
            ' Only CD_ITEM is selected here, because the INSERT re-reads the full row on the
            ' server.
            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, $"Select CD_ITEM from TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS where CD_ORDEM = {lbl_Cod.Text}")
            With Rst
                While Not .EOF
                    ' Each manobra keeps its CD_ITEM. The pratico, praticante and rebocador rows
                    ' copied next are selected by CD_ITEM_ORDEM and CD_ITEM, and they keep both
                    ' numbers unchanged too.
                    CnBanco.Execute($"Insert into TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS(CD_ORDEM,           CD_ITEM,CD_PRATICAGEM_NAVIO,CD_TABELA_PRECO,CD_PRATICAGEM_ARMADOR,CD_MATERIAL,NR_QUANTIDADE,VL_UNITARIO,VL_TOTAL,VL_DESCONTO,PR_DESCONTO,DT_INICIO,HR_INICIO,DT_FIM,HR_FIM,CD_PRATICAGEM_BERCO,VL_CALADO_FW,VL_CALADO_AFT,DS_OBSERVACOES,CD_USUARIO,      CD_USUARIOAT,    DT_CADASTRO,DT_ATUALIZACAO)
                                (Select                                            {Variaveis.Codigo_Pesquisado},CD_ITEM,CD_PRATICAGEM_NAVIO,CD_TABELA_PRECO,CD_PRATICAGEM_ARMADOR,CD_MATERIAL,NR_QUANTIDADE,VL_UNITARIO,VL_TOTAL,VL_DESCONTO,PR_DESCONTO,DT_INICIO,HR_INICIO,DT_FIM,HR_FIM,CD_PRATICAGEM_BERCO,VL_CALADO_FW,VL_CALADO_AFT,DS_OBSERVACOES,{Variaveis.Codigo_Usuario},{Variaveis.Codigo_Usuario},GETDATE()  ,GETDATE() from TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS where CD_ORDEM = {lbl_Cod.Text} and CD_ITEM = {.Fields("CD_ITEM").Value})")
                    .MoveNext()
                End While
            End With

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registros - Manobras - Praticos."
            System.Windows.Forms.Application.DoEvents()

            'Copiando os praticos das Manobras
            If Rst.State = 1 Then Rst.Close()
            ' These rows are identified by the pair CD_ITEM_ORDEM and CD_ITEM. Only CD_ORDEM, the
            ' users and the timestamps change in the copy.
            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, $"Select CD_ITEM_ORDEM,CD_ITEM from TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO where CD_ORDEM = {lbl_Cod.Text}")
            With Rst
                While Not .EOF
                    ' PR_PARTICIPACAO is copied as it is. For example, two prático rows at 50 each
                    ' in the source give 50 and 50 in the copy.
                    CnBanco.Execute($"Insert into TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO(CD_ORDEM,          CD_ITEM_ORDEM,CD_ITEM,CD_PRATICAGEM_PRATICO,PR_PARTICIPACAO,CD_USUARIO,      CD_USUARIOAT      ,DT_CADASTRO,DT_ATUALIZACAO)
                                 (Select                                                   {Variaveis.Codigo_Pesquisado},CD_ITEM_ORDEM,CD_ITEM,CD_PRATICAGEM_PRATICO,PR_PARTICIPACAO,{Variaveis.Codigo_Usuario},{Variaveis.Codigo_Usuario},GETDATE()  ,GETDATE() from TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO where CD_ORDEM = {lbl_Cod.Text} and CD_ITEM_ORDEM = {.Fields("CD_ITEM_ORDEM").Value} and CD_ITEM = {.Fields("CD_ITEM").Value})")
                    .MoveNext()
                End While
            End With

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registros - Manobras - Praticantes."
            System.Windows.Forms.Application.DoEvents()

            'Copiando os praticantes dos praticos dasdas Manobras
            If Rst.State = 1 Then Rst.Close()
            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, $"Select CD_ITEM_ORDEM,CD_ITEM from TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICANTE where CD_ORDEM = {lbl_Cod.Text}")
            With Rst
                While Not .EOF
                    ' Uses the same pair of keys as the praticos above, with
                    ' CD_PRATICAGEM_PRATICANTE carried over unchanged.
                    CnBanco.Execute($"Insert into TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICANTE(CD_ORDEM,           CD_ITEM_ORDEM,CD_ITEM,CD_PRATICAGEM_PRATICANTE,CD_USUARIO      ,CD_USUARIOAT    ,DT_CADASTRO,DT_ATUALIZACAO)
                                 (Select                                                       {Variaveis.Codigo_Pesquisado},CD_ITEM_ORDEM,CD_ITEM,CD_PRATICAGEM_PRATICANTE,{Variaveis.Codigo_Usuario},{Variaveis.Codigo_Usuario},GETDATE(),GETDATE() from TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICANTE where CD_ORDEM = {lbl_Cod.Text} and CD_ITEM_ORDEM = {.Fields("CD_ITEM_ORDEM").Value} and CD_ITEM = {.Fields("CD_ITEM").Value})")
                    .MoveNext()
                End While
            End With

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registros - Manobras - Rebocadores."
            System.Windows.Forms.Application.DoEvents()

            'Copiando os rebocadores das manobras
            If Rst.State = 1 Then Rst.Close()
            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, $"Select CD_ITEM_ORDEM,CD_ITEM from TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_REBOCADOR where CD_ORDEM = {lbl_Cod.Text}")
            With Rst
                While Not .EOF
                    ' Rebocador rows carry over CD_PRATICAGEM_REBOCADOR and DS_OBSERVACAO, again
                    ' matched on CD_ITEM_ORDEM and CD_ITEM.
                    CnBanco.Execute($"Insert into TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_REBOCADOR(CD_ORDEM,           CD_ITEM_ORDEM,CD_ITEM,CD_PRATICAGEM_REBOCADOR,DS_OBSERVACAO,CD_USUARIO,      CD_USUARIOAT    ,DT_CADASTRO,DT_ATUALIZACAO)
                                 (Select                                                      {Variaveis.Codigo_Pesquisado},CD_ITEM_ORDEM,CD_ITEM,CD_PRATICAGEM_REBOCADOR,DS_OBSERVACAO,{Variaveis.Codigo_Usuario},{Variaveis.Codigo_Usuario},GETDATE(),GETDATE() from TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_REBOCADOR where CD_ORDEM = {lbl_Cod.Text} and CD_ITEM_ORDEM = {.Fields("CD_ITEM_ORDEM").Value} and CD_ITEM = {.Fields("CD_ITEM").Value})")
                    .MoveNext()
                End While
            End With

            ' SP_TOTAL_ORDEM_SERVICO receives only the new order code, so it must run after every
            ' child row is in place. The totals copied into the header stand until this call.
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais."
            System.Windows.Forms.Application.DoEvents()

            'Executar a PROCEDURE para Atualizar os Valores
            CnBanco.Execute("SP_TOTAL_ORDEM_SERVICO " & Variaveis.Codigo_Pesquisado)

            'Fechar o RecordSet
            Rst.Close()
            ' The recordset is released before the transaction is finalized. From here on, the
            ' Catch passes Nothing to Fechar_Recordset.
            Rst = Nothing

            'Finaliza a Transação
            If Not Procedures.Transacao_Finalizar(Me) Then Exit Sub

            ' This runs only after Transacao_Finalizar has returned True, so it is outside the
            ' transaction opened above. The source order code is read from txt_Codigo.Text.
            Dim pagamentoFatura As New PagamentoLancamentoServico(OrigemPagamento.OrdemServico, Enumeradores.TipoPagamento.Receber, CInt(txt_Codigo.Text))
            ' Payments are copied from the source order into the new order code, with False as the
            ' third argument.
            pagamentoFatura.CopiarPagamentos(OrigemPagamento.OrdemServico, CInt(Variaveis.Codigo_Pesquisado), False)

            'Gera MD5 Proveniente de Copia de Registro
            GravarMD5($"CD_ORDEM = {Variaveis.Codigo_Pesquisado}", "TBL_ORDEM_SERVICO", "")
            ' These MD5 calls use the new order code, so they are written for the copy, after
            ' its children and totals exist.
            GravarMD5($"CD_ORDEM = {Variaveis.Codigo_Pesquisado}", "TBL_ORDEM_SERVICO_ITENS", "")
            ' The MD5 records cover the header, items and services only. The other child tables
            ' copied above get no MD5 call here.
            GravarMD5($"CD_ORDEM = {Variaveis.Codigo_Pesquisado}", "TBL_ORDEM_SERVICO_SERVICOS", "")

            'Finalizando... Informar ao usuário.
            MsgBox("Cópia Efetuada com Sucesso!", vbInformation, My.Application.Info.Title)

            'Atualizar o Browse
            Localizar()

            ' This line is reached only on success. The error path leaves the last progress
            ' message on the status bar.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Each cleanup call has its own empty Try, so a failure while closing the recordset
            ' does not prevent Transacao_Cancelar from running. Neither cleanup failure replaces
            ' the original exception reported below.
            Try
                Fechar_Recordset(Rst)
            Catch
            End Try
            Try
                ' Transacao_Cancelar is called on every path that reaches the Catch, with the same
                ' form that was passed to Transacao_Iniciar.
                Transacao_Cancelar(Me)
            Catch
            End Try
            ' The message passed on is the exception text, followed by a line naming this method,
            ' so the report shows which routine failed.
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

#End Region

#End Region

#End Region

End Class
