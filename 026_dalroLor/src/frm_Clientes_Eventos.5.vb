' Turns a client event into a service order when its button is pressed. It checks the event and
' client codes, reads the client's default commercial codes from SEL_CLIENTES, and fills a missing
' wallet and payment form from the service order configuration of the current company and branch.
' It refuses to continue if an order already exists for this event and client. After the user
' confirms, it opens a transaction, inserts the order header by selecting from
' SEL_ENTIDADES_EVENTOS, and writes the new order id back to the event row. Status text on the
' main form, refreshed with Application.DoEvents, shows progress, and any exception cancels the
' transaction before the error goes to Trata_Erros.
Partial Public Class frm_Clientes_Eventos
    Inherits System.Windows.Forms.Form

#Region "Variaveis"
#End Region


#Region "Botoes"

    Private Sub btn_Ordem_Servico_Click(sender As Object, e As EventArgs) Handles btn_Ordem_Servico.Click
        Try
            Dim X_Carteira As String = ""
            Dim X_Forma_Pagamento As String = ""
            Dim X_Frete As String = ""
            Dim X_Vendedor As String = ""
            Dim X_Vendedor_Indicador As String = ""
            Dim X_Tabela_Preco As String = ""
            Dim X_Transportador As String = ""
            Dim X_Moeda As String = ""
            Dim IdLancamento As Long
            ' Both the event id label and the client code are concatenated straight into every
            ' query below, so a non-numeric value ends the handler silently before any query runs.
            If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            If Not IsNumeric(ed_Cliente.Text) Then Exit Sub

            ' The event type must allow order generation; otherwise the user is told and nothing
            ' is queried.
            If Not X_Permite_Gerar_Ordem Then
                MsgBox("Tipo de Evento não permite gerar Ordem de Serviço! ", vbInformation, My.Application.Info.Title)
                Exit Sub
            End If

            Dim rsDados As New ADODB.Recordset
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()
            Dim RsOrdem As ADODB.Recordset
            Dim X_sql As String

            With rsDados
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                X_sql = "SELECT * FROM DBO.SEL_CLIENTES WHERE CD_ENTIDADE = " & ed_Cliente.Text

                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rsDados, X_sql)

                X_sql = String.Empty

                If .RecordCount > 0 Then
                    ' Wallet and payment form fall back to an empty string so the configuration
                    ' lookup below can fill them. The other codes fall back to the literal text
                    ' NULL, because they are spliced unquoted into the INSERT and must read as SQL
                    ' NULL there.
                    X_Carteira = If(IsDBNull(.Fields("CD_CARTEIRA").Value) = True, "", .Fields("CD_CARTEIRA").Value)

                    X_Forma_Pagamento = If(IsDBNull(.Fields("CD_FORMA_PAGAMENTO").Value) = True, "", .Fields("CD_FORMA_PAGAMENTO").Value)

                    X_Frete = If(IsDBNull(.Fields("CD_FRETE").Value) = True, "NULL", .Fields("CD_FRETE").Value)

                    X_Vendedor = If(IsDBNull(.Fields("CD_VENDEDOR").Value) = True, "NULL", .Fields("CD_VENDEDOR").Value)

                    X_Vendedor_Indicador = If(IsDBNull(.Fields("CD_VENDEDOR_INDICADOR").Value) = True, "NULL", .Fields("CD_VENDEDOR_INDICADOR").Value)

                    X_Transportador = If(IsDBNull(.Fields("CD_TRANSPORTADOR").Value) = True, "NULL", .Fields("CD_TRANSPORTADOR").Value)

                    X_Tabela_Preco = If(IsDBNull(.Fields("CD_TABELA_PRECO").Value) = True, "NULL", .Fields("CD_TABELA_PRECO").Value)

                    X_Moeda = If(IsDBNull(.Fields("CD_MOEDA").Value) = True, "NULL", .Fields("CD_MOEDA").Value)
                    ' A client without a freight code gets the value from the budget configuration
                    ' of the current company and branch. For example, a null CD_FRETE becomes
                    ' "NULL" above, which triggers this second query on the same recordset.
                    If Not IsDBNull(X_Frete) AndAlso Trim(X_Frete) = "NULL" Then
                        .Close()
                        X_sql = "Select CD_FRETE FROM TBL_CONFIGURACOES_ORCAMENTOS where CD_EMPRESA =" & Codigo_Empresa & " And cd_filial = " & Codigo_Filial
                        Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rsDados, X_sql)
                        If .RecordCount > 0 Then X_Frete = .Fields("CD_FRETE").Value.ToString
                        X_sql = String.Empty
                        .Close()
                    End If
                End If

                ' The client recordset is released here, so the fallbacks below go through
                ' Busca_Campo_Tabela rather than this recordset.
                Fechar_Recordset(rsDados)
                rsDados = Nothing
            End With

            ' An empty wallet code is replaced by CD_CARTEIRA from
            ' TBL_CONFIGURACOES_ORDEM_SERVICO, filtered by company and branch.
            If Not IsDBNull(X_Carteira) Then
                If Trim(X_Carteira) = "" Then
                    X_Carteira = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_CARTEIRA", "TBL_CONFIGURACOES_ORDEM_SERVICO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
                End If
            Else
                X_Carteira = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_CARTEIRA", "TBL_CONFIGURACOES_ORDEM_SERVICO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
            End If

            ' An empty payment form is replaced the same way, with CD_FORMA_PAGAMENTO from the
            ' same configuration table.
            If Not IsDBNull(X_Forma_Pagamento) Then
                If Trim(X_Forma_Pagamento) = "" Then
                    X_Forma_Pagamento = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_FORMA_PAGAMENTO", "TBL_CONFIGURACOES_ORDEM_SERVICO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
                End If
            Else
                X_Forma_Pagamento = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_FORMA_PAGAMENTO", "TBL_CONFIGURACOES_ORDEM_SERVICO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
            End If

            ' If the wallet is still empty after the fallback, the user is warned and nothing is
            ' written, since the INSERT needs a value in that column.
            If Not IsDBNull(X_Carteira) Then
                If Trim(X_Carteira) = "" Then
                    MsgBox("Cliente não possui carteira cadastrada! ", vbInformation, My.Application.Info.Title)
                    Exit Sub
                End If
            Else
                MsgBox("Cliente não possui carteira cadastrada! ", vbInformation, My.Application.Info.Title)
                Exit Sub
            End If

            ' The payment form gets the same check, so both codes are present before the
            ' transaction starts.
            If Not IsDBNull(X_Forma_Pagamento) Then
                If Trim(X_Forma_Pagamento) = "" Then
                    MsgBox("Cliente não possui Forma de pagamento cadastrada! ", vbInformation, My.Application.Info.Title)
                    Exit Sub
                End If
            Else
                MsgBox("Cliente não possui Forma de pagamento cadastrada! ", vbInformation, My.Application.Info.Title)
                Exit Sub
            End If

            RsOrdem = New ADODB.Recordset
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            With RsOrdem
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' An existing TBL_ORDEM_SERVICO row for this event and client stops the handler
                ' and shows its CD_ORDEM. This keeps this handler to at most one order per event
                ' and client.
                X_sql = "SELECT CD_ORDEM FROM DBO.TBL_ORDEM_SERVICO WHERE CD_EVENTO = " & lbl_ID.Text & " AND CD_CLIENTE =  " & ed_Cliente.Text

                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RsOrdem, X_sql)

                X_sql = String.Empty


                If .RecordCount > 0 Then
                    MsgBox("Atenção! Ordem de Serviço já Gerada com essa Nota!" & vbCrLf & "Código do Lançamento da Ordem de Serviço: " & .Fields("CD_ORDEM").Value, vbExclamation, My.Application.Info.Title)
                    .Close()
                    Exit Sub
                End If

                .Close()
                RsOrdem = Nothing

            End With

            ' The default button is No (vbDefaultButton2), so pressing Enter cancels the
            ' generation.
            If MsgBox("Confirma Geração da Ordem de Serviço?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            'Transações
            Loading_Inicia(False)
            ' Nothing has been written yet, so if the transaction cannot start the handler can
            ' simply return.
            If Not Transacao_Iniciar(Me) Then Exit Sub

            Dim CD_Status_Padrao As String = ""
            Dim Status As New DataSet
            ' The initial order status comes from CD_STATUS_PADRAO in the budget configuration.
            ' When there is no row, or the value is not numeric, status "1" is used instead.
            Status = Get_Configuracoes_Orcamentos()
            If Status.Tables.Count > 0 AndAlso Status.Tables(0).Rows.Count > 0 Then
                CD_Status_Padrao = Status.Tables(0).Rows(0).Item("CD_STATUS_PADRAO").ToString
            End If

            If Not IsNumeric(CD_Status_Padrao) Then
                CD_Status_Padrao = "1"
            End If

            'Grava Cabecalho
            My.Forms.frm_Principal.st_Status.Text = "Aguarde Gerando Cabecalho OS."
            Application.DoEvents()
            ' The delivery date is the typed event date if it is a valid date, otherwise the
            ' server date from Busca_DataHora_Servidor(1). Both dates go into CONVERT with style
            ' 103, which SQL Server reads as dd/mm/yyyy.
            Dim DataAux As String = If(String.IsNullOrEmpty(txt_DtEvento.Text) Or Not IsDate(txt_DtEvento.Text), Busca_DataHora_Servidor(1), CDate(txt_DtEvento.Text))
            Dim DataAgora As String = Busca_DataHora_Servidor(1)

            'ORDEM DE SERVIÇO
            Dim strSql As String = "INSERT INTO DBO.TBL_ORDEM_SERVICO" & _
                                   "(CD_EMPRESA, " & _
                                   "CD_FILIAL, " & _
                                   "    CD_USUARIO, " & _
                                   "              CD_USUARIOAT, " & _
                                   "           CD_STATUS, " & _
                                   "                                      DT_CADASTRO, " & _
                                   "DT_ATUALIZACAO, " & _
                                   "                     DT_LANCAMENTO, " & _
                                   "                                      DT_ENTREGA, " & _
                                   "             CD_CLIENTE, " & _
                                   " DT_EMISSAO, " & _
                                   "DS_CLIENTE, " & _
                                   "  NR_TELEFONE, " & _
                                   "CD_EVENTO,  " & _
                                   " CD_FORMA_PAGAMENTO, " & _
                                   "    CD_CARTEIRA, " & _
                                   "       DS_CONTATO, " & _
                                   "                                                                        CD_VENDEDOR_INDICADOR, " & _
                                   "     CD_VENDEDOR, " & _
                                   "     CD_TABELA_PRECO, " & _
                                   "     CD_MOEDA   ) SELECT" & _
                                   vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "   " & Codigo_Empresa & "," & _
                                                         Codigo_Filial & ", " & _
                                                         Codigo_Usuario & " , " & _
                                                         Codigo_Usuario & ", " & _
                                   CD_Status_Padrao & ",    GETDATE(),   GETDATE(),      CONVERT(DATETIME, '" & DataAgora & "', 103),     CONVERT(DATETIME, '" & DataAux & "', 103),  CD_ENTIDADE, DT_EVENTO,  DS_ENTIDADE,  NR_TELEFONE, CD_EVENTO, " & _
                                   X_Forma_Pagamento & ", " & _
                                   X_Carteira & ", " & _
                                   If(txt_Contato_Digitado.Text = "", "NULL", "DS_CONTATO") & ", " & _
                                   X_Vendedor_Indicador & ", " & _
                                   X_Vendedor & ", " & _
                                   X_Tabela_Preco & ", " & _
                                   X_Moeda & " " & _
                                   "FROM DBO.SEL_ENTIDADES_EVENTOS " & _
                                   "WHERE CD_EVENTO = " & lbl_ID.Text & " AND CD_ENTIDADE = " & ed_Cliente.Text

            ' The INSERT ... SELECT takes client, event date, name, phone and event id from the
            ' SEL_ENTIDADES_EVENTOS row. DS_CONTATO is copied only when txt_Contato_Digitado has
            ' text, otherwise NULL is stored. DT_LANCAMENTO gets the server time and DT_ENTREGA
            ' gets DataAux.
            ConexaoBd.CnBanco.Execute(strSql)

            ' The identity of TBL_ORDEM_SERVICO is read right after the insert. That id then keys
            ' both the GravarMD5 call and the event update.
            IdLancamento = Busca_Identity("TBL_ORDEM_SERVICO")
            GravarMD5(String.Format("CD_ORDEM = {0}", IdLancamento), "TBL_ORDEM_SERVICO", "")

            ' Links the event to its new order, so the event row records which order it produced.
            ' The id is written as a quoted value.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ENTIDADES_EVENTOS SET CD_ORDEM_SERVICO = '" & IdLancamento & "' WHERE CD_EVENTO = " & lbl_ID.Text & " AND CD_ENTIDADE = " & ed_Cliente.Text)

            My.Forms.frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            'TRANSACOES
            If Not Transacao_Finalizar(Me) Then Exit Sub
            ' The loading indicator is closed only after the transaction has been finalized
            ' successfully.
            Loading_Fim(False)

            MsgBox("ORDEM DE SERVIÇO GERADA COM SUCESSO, CÓDIGO DE LANÇAMENTO: " & IdLancamento, vbInformation, My.Application.Info.Title)

            ' The local id is reset only after the success message has shown it.
            IdLancamento = 0

        Catch ex As Exception
            ' The rollback has its own Try so that a failure while cancelling cannot hide the
            ' original exception. Trata_Erros then reports that exception with the method name.
            Try
                Transacao_Cancelar(Me)
            Catch exCancelar As Exception
            End Try

            Trata_Erros(ex.Message() & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
