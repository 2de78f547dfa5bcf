' Creates a requisition from the service order shown on the form. It first checks that no
' requisition already references that order. Then, inside a database transaction, it copies the
' order header from SEL_ORDEM_SERVICO into TBL_REQUISICAO and copies each order item into
' TBL_REQUISICAO_ITENS under the new header's identity. It then runs SP_TOTAL_REQUISICAO and
' commits, and finally opens the requisition screen chosen in the company and branch
' configuration. The main form's status bar is updated with DoEvents between steps, and any
' exception cancels the transaction before being reported through Trata_Erros.
Imports System.Reflection
Imports MRG.Controls.UI.LoadingCircle
Imports nMivorio.Feed
Imports nMivorio.Feed.Class_MD5
Imports Mivorio.Empresarial.IntegracaoDeskManager
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.UI

Partial Public Class frm_Ordem_Servico_Simplificado
    Inherits System.Windows.Forms.Form

    Private Sub Gerar_Requisicao()
        Try
            ' The order code from lbl_Cod is concatenated into every SQL statement below, so a
            ' non-numeric label ends the method before any query runs.
            If IsNumeric(lbl_Cod.Text) = False Then
                Exit Sub
            End If

            Dim TmpRst As ADODB.Recordset = New ADODB.RecordsetClass
            Dim Sql As String = ""
            Dim Cod_Requisicao As Long

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            With TmpRst
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Sql = "SELECT CD_REQUISICAO FROM DBO.TBL_REQUISICAO WHERE CD_ORDEM_SERVICO = " & lbl_Cod.Text
                Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TmpRst, Sql)
                Sql = ""

                ' With a client-side cursor, RecordCount holds the real row count, so any existing
                ' requisition for this order shows the first one's code and stops before a
                ' transaction starts.
                If .RecordCount > 0 Then
                    MsgBox("Atenção! Requisição já Gerada com essa Ordem de Serviço!" & vbNewLine & _
                           "Código do Lançamento da Requisição: " & !CD_REQUISICAO.Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    .Close()
                    Exit Sub
                End If

                .Close()

                TmpRst = Nothing
            End With

            ' DefaultButton2 makes No the default answer, and declining happens before
            ' Transacao_Iniciar, so nothing needs rolling back.
            If MsgBox("Confirma Geração da Requisição?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            If Transacao_Iniciar(Me) = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde Gerando Cabecalho Requisição."
            Application.DoEvents()
            ' Builds the header from the order view: the client becomes CD_ENTIDADE, the status is
            ' 1, the current user is both creator and updater, and the status-bar user name is
            ' stored as requester with apostrophes doubled.
            CnBanco.Execute("INSERT INTO DBO.TBL_REQUISICAO(CD_ENTIDADE, CD_EMPRESA, CD_FILIAL, " & _
                            "    CD_USUARIO,              CD_USUARIOAT,       CD_STATUS, DT_EMISSAO, DT_ENTREGA, DT_CADASTRO, DT_ATUALIZACAO,      DS_REQUISITANTE,                    DS_OBS)" & _
                            "SELECT" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "CD_CLIENTE,  CD_EMPRESA, CD_FILIAL, " & Codigo_Usuario & " , " & Codigo_Usuario & ", 1,         DT_EMISSAO, DT_ENTREGA, GETDATE(),   GETDATE(),      '" & Replace(frm_Principal.st_Usuario.Text, "'", "''") & "', DS_OBS " & _
                            "FROM DBO.SEL_ORDEM_SERVICO WHERE CD_ORDEM = " & lbl_Cod.Text)

            frm_Principal.st_Status.Text = "Aguarde Gerando Itens da OS."
            Application.DoEvents()

            ' This must run right after the header insert and before the item inserts, which all
            ' carry this identity as CD_REQUISICAO.
            Cod_Requisicao = Busca_Identity("TBL_REQUISICAO")

            Dim TmpRst2 As New ADODB.RecordsetClass
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produtos da Ordem de Serviço."
            Application.DoEvents()

            With TmpRst2
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Sql = "SELECT CD_ITEM, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_DESCONTO, VL_DESCONTO FROM DBO.TBL_ORDEM_SERVICO_ITENS WHERE CD_ORDEM = " & lbl_Cod.Text
                .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                Sql = ""

                If .RecordCount > 0 Then
                    ' Items are renumbered sequentially from 1 in recordset order, and the source
                    ' CD_ITEM is not used; for example, three order items become items 1, 2 and 3.
                    Dim cd_item As Long = 1

                    While .EOF = False
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Itens da Requisição"
                        Application.DoEvents()

                        ' Each number goes through CDbl and has its comma replaced with a period,
                        ' so a locale value of 12,5 becomes the SQL literal 12.5. Appending "" to
                        ' the text fields turns a Null into an empty string before the apostrophes
                        ' are doubled.
                        CnBanco.Execute("INSERT INTO DBO.TBL_REQUISICAO_ITENS" & _
                                        " (    CD_REQUISICAO,        CD_USUARIO,             CD_USUARIOAT,           CD_ITEM,           CD_MATERIAL,                           DS_MATERIAL,                            DS_UNIDADE,                      DT_CADASTRO, DT_ATUALIZACAO,     NR_QUANTIDADE,                                                   VL_UNITARIO,                                                   VL_TOTAL,                                                   PR_DESCONTO,                                                   VL_DESCONTO)" & _
                                        "VALUES " & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "      (" & Cod_Requisicao & ",  " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & cd_item & ", " & _
                                        !CD_MATERIAL.Value & ", '" & Replace(!DS_MATERIAL.Value & "", "'", "''") & "', '" & Replace(!DS_UNIDADE.Value & "", "'", "''") & "', GETDATE(),   GETDATE(),      " & Replace(CDbl(!NR_QUANTIDADE.Value), ",", ".") & ", " & Replace(CDbl(!VL_UNITARIO.Value), ",", ".") & ", " & Replace(CDbl(!VL_TOTAL.Value), ",", ".") & ", " & Replace(CDbl(!PR_DESCONTO.Value), ",", ".") & ", " & Replace(CDbl(!VL_DESCONTO.Value), ",", ".") & ")")

                        cd_item += 1

                        .MoveNext()
                    End While
                End If

                .Close()

            End With

            frm_Principal.st_Status.Text = "Aguarde... Calculando Totais."
            Application.DoEvents()
            ' Totals are calculated only after every item row exists, and still within the open
            ' transaction.
            CnBanco.Execute("SP_TOTAL_REQUISICAO " & Cod_Requisicao)

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' If the commit fails, the method exits without the success message and without
            ' opening a requisition form.
            If Transacao_Finalizar(Me) = False Then Exit Sub

            MsgBox("ORDEM DE SERVIÇO GERADA COM SUCESSO, CÓDIGO DE LANÇAMENTO: " & Cod_Requisicao, MsgBoxStyle.Information, My.Application.Info.Title)

            '-- ABRINDO FORM DE REQ DE SERVIÇO CASO SEJA O PADRAO
            Codigo_Pesquisado = Cod_Requisicao
            ' The new code is stored in Codigo_Pesquisado, and frm_Nome is set to
            ' "CHAMOU_CADASTRO", before any requisition form is opened.
            If Codigo_Pesquisado > 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando Tela de Requisição Padrão."
                Application.DoEvents()

                Dim TipoTela_Std As String = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_TELA_REQUISICAO_ABRIR", "TBL_CONFIGURACOES_REQUISICAO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")

                frm_Nome = "CHAMOU_CADASTRO"

                ' A configured value of 0 opens frm_Requisicao and 1 opens
                ' frm_Requisicao_Simplificada. Any other numeric value opens nothing, and a
                ' non-numeric result falls back to frm_Requisicao.
                If IsNumeric(TipoTela_Std) Then
                    Select Case TipoTela_Std
                        Case 0
                            ' A live instance is disposed first, so CentraMDIFilho shows a fresh
                            ' form rather than an existing one.
                            If frm_Requisicao.IsDisposed = False Then
                                frm_Requisicao.Dispose()
                            End If

                            CentraMDIFilho(frm_Principal, frm_Requisicao, 0)
                        Case 1
                            If frm_Requisicao_Simplificada.IsDisposed = False Then
                                frm_Requisicao_Simplificada.Dispose()
                            End If

                            CentraMDIFilho(frm_Principal, frm_Requisicao_Simplificada, 0)
                    End Select

                Else
                    frm_Requisicao.Dispose()
                    CentraMDIFilho(frm_Principal, frm_Requisicao, 0)

                End If
            End If

            Cod_Requisicao = 0
        Catch Ex As Exception
            ' The Catch also runs for errors raised before Transacao_Iniciar. Wrapping the cancel
            ' in its own Try keeps a failed rollback from replacing the original error that goes
            ' to Trata_Erros.
            Try
                Call Transacao_Cancelar(Me)
            Catch exc As Exception
            End Try

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
