' Two handlers of the service-order form. One enables or disables the form's detailing and
' document-generation buttons from the flags stored for a service type. The other builds a
' requisition from the order whose code is in lbl_Cod: it rejects orders that already have a
' requisition, asks for confirmation, then inside one transaction copies the header and every
' item, runs the totals procedure and commits. It then opens the requisition screen configured for
' the current company and branch. Both read through the shared connection CnBanco and pass errors
' to Trata_Erros with the method name.
Imports ADODB

Partial Public Class frm_Ordem_Servico
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A zero type code means no type is selected, so every button is enabled. For a nonzero code
    ''' with no matching row, the text box, the label and all six buttons keep whatever state they
    ''' already had.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Tipo_Atendimento(tipoAtendimento As Long)
        Try

            Dim rst_TipoAtendimento As New ADODB.Recordset
            Dim Cmd_TipoAtendimento As String = ""

            If tipoAtendimento <> 0 Then
                With rst_TipoAtendimento
                    .ActiveConnection = CnBanco
                    ' A client-side cursor is used so that RecordCount below holds the real row
                    ' count instead of -1.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Cmd_TipoAtendimento = "SELECT * FROM DBO.SEL_TIPO_ATENDIMENTO WHERE (CD_TIPO_ATENDIMENTO = " & tipoAtendimento & ")"
                    Call Abrir_RecordSet _
                  (System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, rst_TipoAtendimento, Cmd_TipoAtendimento)
                    Cmd_TipoAtendimento = String.Empty 'Limpa Comando Sql

                    If .RecordCount > 0 Then


                        ' Each of the six buttons below mirrors one boolean column of the type
                        ' row, so adding a button means adding a column check here and an enable
                        ' line in the zero branch.
                        txt_Tipo_Atendimento.Text = .Fields("CD_TIPO_ATENDIMENTO").Value
                        lbl_Tipo_Atendimento.Text = .Fields("DS_TIPO_ATENDIMENTO").Value
                        If .Fields("X_EXIBIR_DETALHAMENTO_SERVICOS").Value = False Then
                            btn_Detalhamento_Itens.Enabled = False
                        Else
                            btn_Detalhamento_Itens.Enabled = True
                        End If

                        If .Fields("X_EXIBIR_DETALHAMENTO_PECAS_PRODUTOS").Value = False Then
                            btn_Detalhamento_Produtos.Enabled = False
                        Else
                            btn_Detalhamento_Produtos.Enabled = True
                        End If

                        If .Fields("X_EXIBIR_DETALHAMENTO_MATERIA_PRIMA").Value = False Then
                            btn_Detalhamento_Materia_Prima.Enabled = False
                        Else
                            btn_Detalhamento_Materia_Prima.Enabled = True
                        End If

                        If .Fields("X_PERMITIR_GERAR_ORDEM_PRODUCAO").Value = False Then
                            btn_GerarOrdemDeProducao.Enabled = False
                        Else
                            btn_GerarOrdemDeProducao.Enabled = True
                        End If

                        If .Fields("X_PERMITIR_GERAR_NOTA_FISCAL_ENTRADA_OUTRAS").Value = False Then
                            btn_Gerar_Nota_Fiscal_Entrada_Outras_NF.Enabled = False
                        Else
                            btn_Gerar_Nota_Fiscal_Entrada_Outras_NF.Enabled = True
                        End If

                        If .Fields("X_PERMITIR_GERAR_NOTA_FISCAL_DEVOLUCAO_OUTRAS").Value = False Then
                            btn_Gerar_Nota_Fiscal_Devolucao_Outras_NF.Enabled = False
                        Else
                            btn_Gerar_Nota_Fiscal_Devolucao_Outras_NF.Enabled = True
                        End If

                    End If
                    .Close()

                End With
                rst_TipoAtendimento = Nothing
            Else
                ' No type chosen: nothing restricts the order, so every action is offered.
                btn_Detalhamento_Itens.Enabled = True
                btn_Detalhamento_Produtos.Enabled = True
                btn_Detalhamento_Materia_Prima.Enabled = True
                btn_GerarOrdemDeProducao.Enabled = True
                btn_Gerar_Nota_Fiscal_Entrada_Outras_NF.Enabled = True
                btn_Gerar_Nota_Fiscal_Devolucao_Outras_NF.Enabled = True
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Gerar_Requisicao() Handles btn_Gerar_Requisicao_Produtos.Click
        Try
            ' Leaves silently when no numeric order code is loaded, for example when lbl_Cod is
            ' empty.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            Dim Resultado_Requisicao As Long 'Retorno da Inclusão na Tabela Requisição
            Dim rst_Pesquisar As New ADODB.Recordset
            Dim Cmd_Pesquisa As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            With rst_Pesquisar
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' Each order may have only one requisition; any existing row that references this
                ' order blocks generation, and the message shows the first code found.
                Cmd_Pesquisa = "SELECT CD_REQUISICAO FROM DBO.TBL_REQUISICAO WHERE CD_ORDEM_SERVICO = " & lbl_Cod.Text
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, rst_Pesquisar, Cmd_Pesquisa)
                Cmd_Pesquisa = String.Empty 'Limpa Comando Sql

                If .RecordCount > 0 Then
                    MsgBox("Atenção! Requisição já Gerada com essa Ordem de Serviço!" & vbNewLine &
                           "Código do Lançamento da Requisição: " & .Fields("CD_REQUISICAO").Value,
                           vbExclamation, My.Application.Info.Title)
                    .Close()
                    Exit Sub
                End If
                .Close()
            End With
            rst_Pesquisar = Nothing

            ' The second button (No) is the default, so pressing Enter cancels.
            If MsgBox("Confirma Geração da Requisição?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

            ' The transaction starts only after the duplicate check and the confirmation, so the
            ' early exits above leave nothing open.
            If Not Transacao_Iniciar(Me) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde Gerando Cabecalho Requisição."
            Application.DoEvents()

            ' Copies the header from the order view: the customer goes into CD_ENTIDADE, the
            ' status is 1, the current user fills both user columns, and the requester name comes
            ' from the status bar with quotes doubled. CD_ORDEM_SERVICO receives the order code,
            ' which the duplicate check above reads.
            CnBanco.Execute("INSERT INTO DBO.TBL_REQUISICAO(CD_ENTIDADE, CD_EMPRESA, CD_FILIAL,     CD_USUARIO,              CD_USUARIOAT,       CD_STATUS, DT_EMISSAO, DT_ENTREGA, DT_CADASTRO, DT_ATUALIZACAO,      DS_REQUISITANTE,                    DS_OBS, CD_ORDEM_SERVICO)" &
                            "SELECT" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "CD_CLIENTE,  CD_EMPRESA, CD_FILIAL, " & Codigo_Usuario & " , " & Codigo_Usuario & ", 1,         DT_EMISSAO, DT_ENTREGA, GETDATE(),   GETDATE(),      '" & Replace(frm_Principal.st_Usuario.Text, "'", "''") & "', DS_OBS, CD_ORDEM          FROM DBO.SEL_ORDEM_SERVICO WHERE CD_ORDEM = " & lbl_Cod.Text)

            frm_Principal.st_Status.Text = "Aguarde Gerando Itens da OS."
            Application.DoEvents()

            ' Every item insert, the totals procedure and the screen opened afterwards use this
            ' value as the requisition key.
            Resultado_Requisicao = Busca_Identity("TBL_ORDEM_SERVICO")

            Dim rst_OrdemServicoItens As New ADODB.RecordsetClass

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produtos da Ordem de Serviço."
            Application.DoEvents()

            With rst_OrdemServicoItens
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Cmd_Pesquisa = "SELECT CD_ITEM, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_DESCONTO, VL_DESCONTO " &
                               "FROM DBO.TBL_ORDEM_SERVICO_ITENS WHERE CD_ORDEM = " & lbl_Cod.Text
                ' Opened directly rather than through Abrir_RecordSet, with a dynamic cursor and
                ' pessimistic locking on the client-side location.
                .Open(Cmd_Pesquisa,, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                Cmd_Pesquisa = String.Empty 'Limpa Comando Sql


                If .RecordCount > 0 Then

                    ' Requisition items are renumbered from 1 in read order, whatever their source
                    ' CD_ITEM values are. For example, source items 3, 5 and 8 become 1, 2 and 3.
                    Dim Item As Long = 1

                    While Not .EOF

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Itens da Requisição"
                        Application.DoEvents()

                        ' Appending "" turns a Null text field into an empty string before its
                        ' quotes are doubled. Each numeric value goes through CDbl, and any comma
                        ' is then replaced with a dot so SQL receives a point decimal. For
                        ' example, a quantity shown as 2,5 under a comma-decimal culture is
                        ' written as 2.5. CD_MATERIAL is inserted without quotes.
                        CnBanco.Execute("INSERT INTO DBO.TBL_REQUISICAO_ITENS (    CD_REQUISICAO,        CD_USUARIO,             CD_USUARIOAT,           CD_ITEM,           CD_MATERIAL,                           DS_MATERIAL,                            DS_UNIDADE,                      DT_CADASTRO, DT_ATUALIZACAO,     NR_QUANTIDADE,                                                   VL_UNITARIO,                                                   VL_TOTAL,                                                   PR_DESCONTO,                                                   VL_DESCONTO)" &
                                        "VALUES " & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "      (" & Resultado_Requisicao & ", " & " " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Item & ", " & rst_OrdemServicoItens.Fields("CD_MATERIAL").Value & ", '" & Replace(rst_OrdemServicoItens.Fields("DS_MATERIAL").Value & "", "'", "''") & "', '" & Replace(rst_OrdemServicoItens.Fields("DS_UNIDADE").Value & "", "'", "''") & "', GETDATE(),   GETDATE(),      " & Replace(CDbl(rst_OrdemServicoItens.Fields("NR_QUANTIDADE").Value), ",", ".") & ", " & Replace(CDbl(rst_OrdemServicoItens.Fields("VL_UNITARIO").Value), ",", ".") & ", " & Replace(CDbl(rst_OrdemServicoItens.Fields("VL_TOTAL").Value), ",", ".") & ", " & Replace(CDbl(rst_OrdemServicoItens.Fields("PR_DESCONTO").Value), ",", ".") & ", " & Replace(CDbl(rst_OrdemServicoItens.Fields("VL_DESCONTO").Value), ",", ".") & ")")

                        Item += 1
                        .MoveNext()
                    End While

                End If

                .Close() 'Fecha RecordSet

            End With
            rst_OrdemServicoItens = Nothing 'Libera Memória

            frm_Principal.st_Status.Text = "Aguarde... Calculando Totais."
            Application.DoEvents()

            ' Runs after all items exist and inside the same transaction, so the totals cover
            ' every copied item.
            CnBanco.Execute("SP_TOTAL_REQUISICAO " & Resultado_Requisicao)

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' If the commit fails, the handler leaves without the success message or the screen.
            If Not Transacao_Finalizar(Me) Then Exit Sub

            MsgBox("ORDEM DE SERVIÇO GERADA COM SUCESSO, CÓDIGO DE LANÇAMENTO: " & Resultado_Requisicao, vbInformation, My.Application.Info.Title)

            ' The new code is stored in the shared Codigo_Pesquisado before the requisition screen
            ' is shown, and frm_Nome is set the same way just below.
            Codigo_Pesquisado = Resultado_Requisicao

            If Codigo_Pesquisado > 0 Then

                frm_Principal.st_Status.Text = "Aguarde... Verificando Tela de Requisição Padrão."
                Application.DoEvents()

                Dim Nr_Tela_Req As String

                ' Reads the configured screen number for the current company and branch. The
                ' result is text and may be empty or non-numeric.
                Nr_Tela_Req = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "NR_TELA_REQUISICAO_ABRIR",
                                                    "TBL_CONFIGURACOES_REQUISICAO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")

                frm_Nome = "CHAMOU_CADASTRO"

                If IsNumeric(Nr_Tela_Req) Then 'Caso Tenha sido Configurado a Requisição Padrão

                    ' A value of 0 opens the older requisition form and 1 opens the simplified
                    ' one; any other number opens nothing. Disposing the default instance first
                    ' makes the next reference create a fresh form.
                    Select Case Nr_Tela_Req
                        Case 0 'Versão Antiga de Requisição
                            If Not frm_Requisicao.IsDisposed Then
                                frm_Requisicao.Dispose()
                            End If
                            CentraMDIFilho(frm_Principal, frm_Requisicao, 0)
                        Case 1 'Versão Nova Simplificada de Requisição
                            If Not frm_Requisicao_Simplificada.IsDisposed Then
                                frm_Requisicao_Simplificada.Dispose()
                            End If
                            CentraMDIFilho(frm_Principal, frm_Requisicao_Simplificada, 0)
                    End Select

                Else 'Caso não encontre, abre por padrão a requisição antiga
                    ' With no numeric setting, the older requisition form is opened.
                    frm_Requisicao.Dispose()
                    CentraMDIFilho(frm_Principal, frm_Requisicao, 0)
                End If

            End If

            Resultado_Requisicao = Nothing

        Catch ex As Exception
            ' Any exception reaching here, including one raised before the transaction began,
            ' attempts a cancel. The nested Try keeps a failure during the cancel from hiding the
            ' original error reported below.
            Try
                Transacao_Cancelar(Me)
            Catch ex2 As Exception

            End Try

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub


End Class
