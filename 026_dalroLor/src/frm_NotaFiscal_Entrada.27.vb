' Turns the entry invoice shown on this form into a service order. It checks the invoice's status
' and items, and stops if an order already points to this invoice. It then reads per-branch
' settings and, inside one transaction, copies the invoice header and items into the service order
' tables and totals the order. Finally it reloads the invoice and opens the new order in the
' simplified service order form. Status bar text plus DoEvents keeps the screen updating between
' the slow steps, and any exception cancels the transaction before being passed to Trata_Erros.
Imports Mivorio.Empresarial.BD

Partial Public Class frm_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    Private Sub Gerar_Ordem_Servico()
        Try
            ' Without a numeric key in lbl_Cod the routine silently does nothing; that label text
            ' is later placed as is into several SQL filters.
            If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
            ' Only status 2 or 99 proceeds; any other status exits with no message, and a
            ' non-numeric status makes CDbl throw into the Catch.
            If CDbl(ed_Status.Text) = 2 Or CDbl(ed_Status.Text) = 99 Then
                If Busca_Count("TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS", "CD_ENTRADA = " & lbl_Cod.Text) <= 0 Then
                    MsgBox("Nenhum Item Lançado!" & vbNewLine & "Impossível Gerar a Ordem de Serviço.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
                Dim VLRS As New ADODB.Recordset
                Dim Cmd As String
                Dim cd_ordem As Long, Codigo_OS As String, CD_TIPO_ATENDIMENTO As String, CD_STATUS_SITUACAO As String
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()
                With VLRS
                    .ActiveConnection = CnBanco
                    ' A client-side cursor lets RecordCount report the real row count used below.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With
                Cmd = "SELECT CD_ORDEM FROM DBO.TBL_ORDEM_SERVICO WHERE CD_NOTA_ENTRADA = " & CLng(txt_Codigo.Text)
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, VLRS, Cmd)

                Cmd = String.Empty
                If VLRS.RecordCount > 0 Then
                    Dim txt_OS As String = ""
                    While VLRS.EOF = False
                        ' Each order already tied to the invoice is appended as ": code" plus a
                        ' line break, so orders 15 and 16 give ": 15" and ": 16" on separate
                        ' lines.
                        txt_OS = txt_OS & ": " & VLRS.Fields("CD_ORDEM").Value & vbNewLine
                        VLRS.MoveNext()
                    End While
                    MsgBox("Atenção! Ordem de Serviço já Gerada com essa Nota!" & vbCrLf &
                           "Código da Ordem de Serviço: " & txt_OS, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    VLRS.Close()
                    Exit Sub
                End If
                VLRS.Close()
                VLRS = Nothing

                ' DefaultButton2 makes No the default answer, so pressing Enter cancels the
                ' generation.
                If MsgBox("Confirma Geração da Ordem de Serviço?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                cd_ordem = 0
                Codigo_OS = ""

                ' Both settings come from TBL_CONFIGURACOES_COMPRAS for the invoice's branch and
                ' are concatenated into the header insert, so each must be numeric; both are
                ' checked before any transaction starts.
                CD_TIPO_ATENDIMENTO = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_TIPO_ATENDIMENTO", "TBL_CONFIGURACOES_COMPRAS", "CD_FILIAL = " & CLng(txt_Filial.Text), "", "")
                If IsNumeric(CD_TIPO_ATENDIMENTO) = False Then
                    MsgBox("Tipo de Atendimento não definido nas Configurações!" & vbNewLine &
                           "Verifique Configurações de Compra.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                CD_STATUS_SITUACAO = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS_SITUACAO", "TBL_CONFIGURACOES_COMPRAS", "CD_FILIAL = " & CLng(txt_Filial.Text), "", "")
                If IsNumeric(CD_STATUS_SITUACAO) = False Then
                    MsgBox("Situação de Status não definido nas Configurações!" & vbNewLine &
                           "Verifique Configurações de Compra.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                ' The transaction begins only after every validation, so the earlier exits have
                ' nothing to roll back.
                If Transacao_Iniciar(Me) = False Then Exit Sub
                frm_Principal.st_Status.Text = "Aguarde Gerando Cabecalho OS."
                Application.DoEvents()
                ' The header is built from SEL_COMPRAS_NOTAFISCAL_ENTRADA: supplier fields fill
                ' the customer fields, origin is fixed at 16 and status at 1, the launch date is
                ' the server login date in yyMMdd form, and a null VL_COTACAO becomes 1.
                CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_SERVICO(CD_EMPRESA, CD_FILIAL, CD_USUARIO, " &
                                "                CD_USUARIOAT,        CD_ORIGEM_DADOS, CD_STATUS, DT_CADASTRO, DT_ATUALIZACAO, DT_ENTREGA, " &
                                "                   CD_CLIENTE,    CD_CARTEIRA, CD_FORMA_PAGAMENTO, DT_EMISSAO, " &
                                "                   DS_CLIENTE,    DS_OBS, NR_TELEFONE,            VL_TOTAL, NR_ITENS, NR_PLACA, NR_DOCUMENTO_ENTRADA, CD_NOTA_ENTRADA,     DT_LANCAMENTO,   " &
                                "                                     CD_TIPO_ATENDIMENTO,         CD_STATUS_SITUACAO, VL_COTACAO)" &
                                "SELECT			   		   		   CD_EMPRESA, CD_FILIAL, " & Variaveis.Codigo_Usuario & " , " & Variaveis.Codigo_Usuario & ", 16,              1,         GETDATE(),   GETDATE(),      CONVERT(DATE, GETDATE(), 102), " &
                                "CD_FORNECEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CONVERT(DATE, GETDATE(), 102), DS_FORNECEDOR, DS_OBS, NR_TELEFONE_FORNECEDOR, VL_TOTAL, NR_ITENS, NR_PLACA, NR_DOCUMENTO,         CD_ENTRADA ,     '" & Format(CDate(Variaveis.Dt_Servidor_Login), "yyMMdd") & "', " & CD_TIPO_ATENDIMENTO & "," & CD_STATUS_SITUACAO & ", ISNULL(VL_COTACAO, 1) FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA WHERE CD_ENTRADA = " & lbl_Cod.Text)
                ' The identity of the header just inserted becomes the key that the item copy
                ' below refers to.
                cd_ordem = Busca_Identity("TBL_ORDEM_SERVICO")
                GravarMD5(String.Format("CD_ORDEM = {0}", cd_ordem), "TBL_ORDEM_SERVICO", "")

                If Trim(Codigo_OS) = "" Then
                    Codigo_OS = cd_ordem
                Else
                    Codigo_OS = Codigo_OS & " - " & cd_ordem
                End If
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens da NF Entrada."
                Application.DoEvents()
                ' The item insert trigger is switched off only for the bulk copy and switched on
                ' again before the order is totalled.
                CnBanco.Execute("ALTER TABLE TBL_ORDEM_SERVICO_ITENS DISABLE TRIGGER TRG_TBL_ORDEM_SERVICO_ITENS_REGINSERIR")
                ' Items are copied from the invoice item view with technician fixed at 1 and null
                ' currency values replaced by 1.
                CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_SERVICO_ITENS(   CD_ORDEM,             CD_USUARIO,             CD_USUARIOAT,        CD_ITEM, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, DS_OBS, DT_CADASTRO, DT_ATUALIZACAO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, CD_TECNICO, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA)" &
                                  "SELECT 		        " & cd_ordem & ",  " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ",  CD_ITEM, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, DS_OBS, DT_CADASTRO, DT_ATUALIZACAO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, 1         , ISNULL(VL_UNITARIO_MOEDA, 1) , ISNULL(VL_TOTAL_MOEDA, 1)     " &
                                  "FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE CD_ENTRADA = " & lbl_Cod.Text)
                CnBanco.Execute("ALTER TABLE TBL_ORDEM_SERVICO_ITENS ENABLE TRIGGER TRG_TBL_ORDEM_SERVICO_ITENS_REGINSERIR")
                ' Totals are recalculated by the stored procedure inside the same transaction,
                ' before the commit.
                CnBanco.Execute("SP_TOTAL_ORDEM_SERVICO " & cd_ordem)
                frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

                ' If the commit fails, the routine ends without the success message or opening the
                ' order.
                If Transacao_Finalizar(Me) = False Then Exit Sub
                MsgBox("ORDEM DE SERVIÇOS GERADA COM SUCESSO!" & vbCrLf &
                       "Código da Ordem de Serviço: " & cd_ordem, MsgBoxStyle.Information, My.Application.Info.Title)
                ' Codigo_Pesquisado first makes Localizar reload this invoice, then is reused to
                ' carry the new order code to the service order form.
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
                Codigo_Pesquisado = cd_ordem
                cd_ordem = 0
                If Codigo_Pesquisado > 0 Then
                    frm_Nome = "CHAMOU_CADASTRO"
                    ' Any earlier instance of the form is disposed before it is shown centred as
                    ' an MDI child with frm_Nome set to "CHAMOU_CADASTRO".
                    If frm_Ordem_Servico_Simplificado.IsDisposed = False Then frm_Ordem_Servico_Simplificado.Dispose()
                    Call CentraMDIFilho(frm_Principal, frm_Ordem_Servico_Simplificado, 0)
                    Call GravarMD5(String.Format("CD_ORDEM = {0}", Codigo_Pesquisado), "TBL_ORDEM_SERVICO_ITENS", "")
                End If
            End If
        Catch ex As System.Exception
            Try
                ' Errors while cancelling are swallowed so that the original exception is the one
                ' reported.
                Call Transacao_Cancelar(Me)
            Catch lixo As System.Exception
            End Try
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
