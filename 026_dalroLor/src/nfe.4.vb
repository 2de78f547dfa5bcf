' Reads the response of an electronic-invoice web-service call made through the Unimake DTO layer.
' It spreads the response's status, protocol, timestamp, environment, version and digest into the
' database rows of whichever screen started the request. One method does the whole flow: it pulls
' fields from the late-bound return object, lets status validation and the XML helpers run, and
' builds the message text. It then runs UPDATE blocks chosen first by the return-type string and
' then by the screen number Nr_Tela_NFe. Row keys are not passed in: each UPDATE reads them from
' controls or properties of the open forms, so the form matching the screen number must hold the
' record being processed. It ends by showing a message box where the rules allow, storing the text
' and raw status in class fields, and calling the observation and MD5 helpers.
Imports Mivorio.Empresarial.Negocios.Unimake.Nfe.DTo

Partial Public Class nfe


    ''' <summary>
    ''' The response is taken late-bound, so members such as CStat or Mensagens are resolved at run
    ''' time, and a member the object lacks raises an exception that the Catch below reports.
    ''' Nr_ChaveNFE is used only by the signature XML step. Nr_Tela_NFe picks the table and the form
    ''' control that supply the row key in the UPDATEs. nfcom is only passed through to the XML and
    ''' observation helpers.
    ''' </summary>
    Public Sub Ler_XML_RetornoWS_Evento_Unimake(retorno As Object, Nr_ChaveNFE As String, Nr_Tela_NFe As Long, Optional nfcom As Boolean = False)
        Try
            ' Keeps the raw CStat. The CC-e and MD-e status writes and messages, the cancellation
            ' status columns and Cd_Status_Retorno_WS_Envio use this value, not the preferred
            ' status below.
            Dim Cd_Status_NFE As Integer
            ' Accumulates the text shown to the user and copied to Retorno_WS_Envio; it starts
            ' empty so the appends below begin from nothing.
            Dim Retorno_WS As String = ""
            Dim Cd_Status As Integer
            Dim Tipo_Retorno As String
            Dim Nr_Protocolo As String
            Dim Dt_Protocolo As Date?
            Dim Nr_Tipo_Ambiente As Integer
            Dim Nr_Versao As String
            Dim Ds_DigestValue As String

            Cd_Status_NFE = retorno.CStat
            ' Prefers CStatAtual when the response carries one with a value; otherwise it repeats
            ' CStat. Example: CStat 100 with CStatAtual 101 gives Cd_Status_NFE 100 and Cd_Status
            ' 101. The consultation branch then writes the _CANCELAMENTO columns, and the later
            ' message rule stays silent because the raw value is 100.
            Cd_Status = If(retorno.CStatAtual?.HasValue, retorno.CStatAtual.Value, retorno.CStat)
            ' Converted to a string once, because every later dispatch compares against literal
            ' names such as "retEventoMDe" or "retConsSitNFe". A name that matches none of them
            ' skips all table writes, leaving only the Case Else message rules, the observation
            ' step and the MD5 step.
            Tipo_Retorno = TipoRetornoToString(retorno.TipoRetorno)
            ' _dsMotivo is a class field, so the reason text stays readable by other members after
            ' this call returns; it is also what the validation below receives.
            _dsMotivo = retorno.XMotivo
            ' Apostrophes are doubled here, once, because the protocol is later placed inside
            ' quoted SQL literals with no further escaping. A missing NProt becomes an empty
            ' string, which makes every protocol write below skip.
            Nr_Protocolo = CStr(If(retorno.NProt, "")).Replace("'", "''")
            ' The event registration time wins over the receipt time; when neither is present the
            ' nullable stays empty and no date column is written.
            Dt_Protocolo = If(retorno.DhRegEvento, retorno.DhRecbto)
            ' Zero is treated as absent by the > 0 checks below, so an existing environment value
            ' in the row is kept.
            Nr_Tipo_Ambiente = retorno.TpAmb
            Nr_Versao = retorno.VerAplic
            ' The digest is written only in the consultation branch, for statuses 100 and 104.
            Ds_DigestValue = retorno.DigVal

            ' Runs with the raw status before anything is stored. If it throws, control jumps to
            ' the Catch and no XML, UPDATE or message step runs.
            Validar_Status_Retorno_NFe(Cd_Status_NFE, _dsMotivo)

            ' Both XML helpers run for every return type, before any database row is touched, and
            ' receive the late-bound response unchanged.
            GravaXmlDistribuicao(retorno, nfcom)
            GravaXmlAssinatura(retorno, Nr_ChaveNFE, nfcom)

            ' With a non-empty message list, each entry becomes its own "code: reason" line ending
            ' in CRLF, so two entries give two lines; without a list, only the top-level status is
            ' shown.
            If retorno.Mensagens IsNot Nothing AndAlso retorno.Mensagens.Count > 0 Then
                ' Compares the enum value directly, unlike the string comparisons used for
                ' dispatch elsewhere.
                If retorno.TipoRetorno = TipoRetornoNFe.SitNFAtual Then
                    Retorno_WS &= "Situação Atual" & vbCrLf
                End If

                ' Entries are read late-bound in collection order; each contributes its own CStat
                ' and XMotivo.
                For Each ret In retorno.Mensagens
                    Retorno_WS &= $"{ret.CStat}: {ret.XMotivo}" & vbCrLf
                Next
            Else

                ' Trim removes the trailing space left when the reason is Nothing, so status 100
                ' with no reason yields "100:".
                Retorno_WS = $"{Cd_Status_NFE}: {If(_dsMotivo, "")}".Trim
            End If

            ' Manifest rows are keyed by the ID label on frm_NFE_Manifesto_Destinatario, whatever
            ' the screen number. Each of the four columns has its own statement and is written
            ' only when its value is present, so absent fields keep what the row already held.
            If Tipo_Retorno = "retEventoMDe" Then

                frm_Principal.st_Status.Text = "Aguarde... Atualizando retorno da MD-e."

                ' DoEvents lets the status-bar text repaint before the synchronous UPDATEs hold
                ' the UI thread.
                Application.DoEvents()

                If Nr_Tipo_Ambiente > 0 Then

                    ' The label text is concatenated unquoted as a numeric key. An empty label
                    ' leaves an incomplete WHERE clause that the database rejects, which sends
                    ' control to the Catch.
                    Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NFE_MANIFESTO_DESTINATARIO SET NR_AMBIENTE_MDE = " & Nr_Tipo_Ambiente & " WHERE " & "CD_ID = " & frm_NFE_Manifesto_Destinatario.lbl_ID.Text)

                End If

                ' Version is escaped inline here because, unlike the protocol, it was not escaped
                ' when read.
                If Not (String.IsNullOrEmpty(Nr_Versao)) Then

                    Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NFE_MANIFESTO_DESTINATARIO SET DS_VERSAO_MDE = '" & (Nr_Versao).Replace("'", "''") & "' WHERE " & "CD_ID = " & frm_NFE_Manifesto_Destinatario.lbl_ID.Text)

                End If

                If Dt_Protocolo.HasValue Then

                    ' The date is formatted with the pattern yyyy-MM-dd HH:mm:ss and handed to
                    ' CONVERT(DATETIME, …, 102). Every date write in this method uses the same
                    ' pattern and style.
                    Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NFE_MANIFESTO_DESTINATARIO SET DT_PROTOCOLO_MDE = CONVERT(DATETIME, " & "'" & Dt_Protocolo.Value.ToString("yyyy-MM-dd HH:mm:ss") & "'" & ", 102) WHERE CD_ID = " & frm_NFE_Manifesto_Destinatario.lbl_ID.Text)

                End If

                If Not (String.IsNullOrEmpty(Nr_Protocolo)) Then

                    ' Nr_Protocolo was already escaped when read, so it is concatenated as is.
                    Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NFE_MANIFESTO_DESTINATARIO SET NR_PROTOCOLO_MDE = '" & Nr_Protocolo & "' WHERE " & "CD_ID = " & frm_NFE_Manifesto_Destinatario.lbl_ID.Text)

                End If

            End If

            ' CC-e rows live in the _CARTA_CORRECAO tables and are keyed by a code plus an item
            ' number. Only screens 0 and 1 have a target in this block, so any other screen number
            ' writes none of these four columns.
            If Tipo_Retorno = "retEventoCCe" Then
                frm_Principal.st_Status.Text = "Aguarde... Atualizando retorno da CC-e."

                Application.DoEvents()

                If Nr_Tipo_Ambiente > 0 Then

                    ' Screen 0 uses frm_Outras_Notas.lbl_Cod with the item from
                    ' frm_Outras_Notas_Carta_Correcao. Screen 1 uses frm_Notas_Faturamento.lbl_Cod
                    ' with the item from frm_Notas_Faturamento_Carta_Correcao.
                    If Nr_Tela_NFe = 0 Then

                        Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_CARTA_CORRECAO    SET NR_AMBIENTE_CCE = " & Nr_Tipo_Ambiente & " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text & " AND CD_ITEM = " & frm_Outras_Notas_Carta_Correcao.ed_Item.Text)

                    End If

                    If Nr_Tela_NFe = 1 Then

                        Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_CARTA_CORRECAO SET NR_AMBIENTE_CCE = " & Nr_Tipo_Ambiente & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text & " AND CD_ITEM = " & frm_Notas_Faturamento_Carta_Correcao.ed_Item.Text)

                    End If

                End If

                If Not (String.IsNullOrEmpty(Nr_Versao)) Then
                    If Nr_Tela_NFe = 0 Then

                        Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_CARTA_CORRECAO    SET DS_VERSAO_CCE = '" & (Nr_Versao.Replace("'", "''")) & "' WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text & " AND CD_ITEM = " & frm_Outras_Notas_Carta_Correcao.ed_Item.Text)

                    End If

                    If Nr_Tela_NFe = 1 Then

                        Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_CARTA_CORRECAO SET DS_VERSAO_CCE = '" & (Nr_Versao.Replace("'", "''")) & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text & " AND CD_ITEM = " & frm_Notas_Faturamento_Carta_Correcao.ed_Item.Text)

                    End If
                End If

                If Dt_Protocolo.HasValue Then
                    If Nr_Tela_NFe = 0 Then

                        Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_CARTA_CORRECAO    SET DT_PROTOCOLO_CCE = CONVERT(DATETIME, " & "'" & Dt_Protocolo.Value.ToString("yyyy-MM-dd HH:mm:ss") & "'" & ", 102) WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text & " AND CD_ITEM = " & frm_Outras_Notas_Carta_Correcao.ed_Item.Text)

                    End If

                    If Nr_Tela_NFe = 1 Then

                        Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_CARTA_CORRECAO SET DT_PROTOCOLO_CCE = CONVERT(DATETIME, " & "'" & Dt_Protocolo.Value.ToString("yyyy-MM-dd HH:mm:ss") & "'" & ", 102) WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text & " AND CD_ITEM = " & frm_Notas_Faturamento_Carta_Correcao.ed_Item.Text)

                    End If
                End If

                If Not (String.IsNullOrEmpty(Nr_Protocolo)) Then
                    If Nr_Tela_NFe = 0 Then

                        Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_CARTA_CORRECAO    SET NR_PROTOCOLO_CCE = '" & Nr_Protocolo & "' WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text & " AND CD_ITEM = " & frm_Outras_Notas_Carta_Correcao.ed_Item.Text)

                    End If

                    If Nr_Tela_NFe = 1 Then

                        Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_CARTA_CORRECAO SET NR_PROTOCOLO_CCE = '" & Nr_Protocolo & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text & " AND CD_ITEM = " & frm_Notas_Faturamento_Carta_Correcao.ed_Item.Text)

                    End If

                End If

            End If

            ' Consultation, receipt and both NFCom return types share one block. Inside it,
            ' Cd_Status 100 or 104 fills the _NFE detail columns and 101 fills the _CANCELAMENTO
            ' columns. Because Cd_Status is the preferred status, a response carrying a newer
            ' current status writes that status's columns.
            If Tipo_Retorno = "retConsSitNFe" OrElse Tipo_Retorno = "retConsReciNFe" OrElse Tipo_Retorno = "retEnvNFCom" OrElse Tipo_Retorno = "retConsSitNFCom" Then
                frm_Principal.st_Status.Text = "Aguarde... Atualizando retorno de Consulta."

                Application.DoEvents()

                ' Targets by screen: 0 writes TBL_NOTAS_EMITIDAS via frm_Outras_Notas. 1 and 8
                ' write TBL_NOTAS_FATURAMENTO via frm_Notas_Faturamento. 16, 2, 14 and 6 write
                ' TBL_NOTAS_FATURAMENTO via the simplified, grouped, generation and dynamic forms.
                ' 10, 13 and 15 write TBL_NOTAS_EMITIDAS via the grouped, dynamic-notes and
                ' generation forms.
                If Cd_Status = 100 OrElse Cd_Status = 104 Then

                    ' Each column group repeats the full screen list. Adding or changing a screen
                    ' means editing all five groups in this branch and the three in the 101
                    ' branch, or that screen stores only some of its columns.
                    If Nr_Tipo_Ambiente > 0 Then

                        If Nr_Tela_NFe = 0 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET NR_AMBIENTE_NFE = " & Nr_Tipo_Ambiente & " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 1 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_AMBIENTE_NFE = " & Nr_Tipo_Ambiente & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 16 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_AMBIENTE_NFE = " & Nr_Tipo_Ambiente & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)

                        End If

                        If Nr_Tela_NFe = 2 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_AMBIENTE_NFE = " & Nr_Tipo_Ambiente & " WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 14 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_AMBIENTE_NFE = " & Nr_Tipo_Ambiente & " WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 6 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_AMBIENTE_NFE = " & Nr_Tipo_Ambiente & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 10 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET NR_AMBIENTE_NFE = " & Nr_Tipo_Ambiente & " WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 13 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET NR_AMBIENTE_NFE = " & Nr_Tipo_Ambiente & " WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 15 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET NR_AMBIENTE_NFE = " & Nr_Tipo_Ambiente & " WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 8 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_AMBIENTE_NFE = " & Nr_Tipo_Ambiente & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)

                        End If

                    End If

                    If Not (String.IsNullOrEmpty(Nr_Versao)) Then
                        If Nr_Tela_NFe = 0 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DS_VERSAO_NFE = '" & (Nr_Versao.Replace("'", "''")) & "' WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 1 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE = '" & (Nr_Versao.Replace("'", "''")) & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 16 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE = '" & (Nr_Versao.Replace("'", "''")) & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)

                        End If

                        If Nr_Tela_NFe = 2 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE = '" & (Nr_Versao.Replace("'", "''")) & "' WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 14 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE = '" & (Nr_Versao.Replace("'", "''")) & "' WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 6 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE = '" & (Nr_Versao.Replace("'", "''")) & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 10 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DS_VERSAO_NFE = '" & (Nr_Versao.Replace("'", "''")) & "' WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 13 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DS_VERSAO_NFE = '" & (Nr_Versao.Replace("'", "''")) & "' WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 15 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DS_VERSAO_NFE = '" & (Nr_Versao.Replace("'", "''")) & "' WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 8 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE = '" & (Nr_Versao.Replace("'", "''")) & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)

                        End If
                    End If

                    If Dt_Protocolo.HasValue Then

                        If Nr_Tela_NFe = 0 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, " & "'" & Dt_Protocolo.Value.ToString("yyyy-MM-dd HH:mm:ss") & "'" & ", 102) WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 1 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, " & "'" & Dt_Protocolo.Value.ToString("yyyy-MM-dd HH:mm:ss") & "'" & ", 102) WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 16 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, " & "'" & Dt_Protocolo.Value.ToString("yyyy-MM-dd HH:mm:ss") & "'" & ", 102) WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)

                        End If

                        If Nr_Tela_NFe = 2 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, " & "'" & Dt_Protocolo.Value.ToString("yyyy-MM-dd HH:mm:ss") & "'" & ", 102) WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 14 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, " & "'" & Dt_Protocolo.Value.ToString("yyyy-MM-dd HH:mm:ss") & "'" & ", 102) WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 6 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, " & "'" & Dt_Protocolo.Value.ToString("yyyy-MM-dd HH:mm:ss") & "'" & ", 102) WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 10 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, " & "'" & Dt_Protocolo.Value.ToString("yyyy-MM-dd HH:mm:ss") & "'" & ", 102) WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 13 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, " & "'" & Dt_Protocolo.Value.ToString("yyyy-MM-dd HH:mm:ss") & "'" & ", 102) WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 15 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, " & "'" & Dt_Protocolo.Value.ToString("yyyy-MM-dd HH:mm:ss") & "'" & ", 102) WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 8 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, " & "'" & Dt_Protocolo.Value.ToString("yyyy-MM-dd HH:mm:ss") & "'" & ", 102) WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)

                        End If

                    End If

                    If Not (String.IsNullOrEmpty(Nr_Protocolo)) Then
                        If Nr_Tela_NFe = 0 Then


                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET NR_PROTOCOLO_NFE = '" & Nr_Protocolo & "' WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 1 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE = '" & Nr_Protocolo & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 16 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE = '" & Nr_Protocolo & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)

                        End If

                        If Nr_Tela_NFe = 2 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE = '" & Nr_Protocolo & "' WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 14 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE = '" & Nr_Protocolo & "' WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 6 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE = '" & Nr_Protocolo & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 10 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET NR_PROTOCOLO_NFE = '" & Nr_Protocolo & "' WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 13 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET NR_PROTOCOLO_NFE = '" & Nr_Protocolo & "' WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 15 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET NR_PROTOCOLO_NFE = '" & Nr_Protocolo & "' WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 8 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE = '" & Nr_Protocolo & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)

                        End If
                    End If
                    ' The digest is stored only in this status branch; the 101 branch below has no
                    ' digest or environment write.
                    If Not (String.IsNullOrEmpty(Ds_DigestValue)) Then
                        If Nr_Tela_NFe = 0 Then


                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DS_DIGEST_VALUE_NFE = '" & (Ds_DigestValue.Replace("'", "''")) & "' WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 1 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_DIGEST_VALUE_NFE = '" & (Ds_DigestValue.Replace("'", "''")) & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 16 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_DIGEST_VALUE_NFE = '" & (Ds_DigestValue.Replace("'", "''")) & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)

                        End If

                        If Nr_Tela_NFe = 2 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_DIGEST_VALUE_NFE = '" & (Ds_DigestValue.Replace("'", "''")) & "' WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 14 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_DIGEST_VALUE_NFE = '" & (Ds_DigestValue.Replace("'", "''")) & "' WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 6 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_DIGEST_VALUE_NFE = '" & (Ds_DigestValue.Replace("'", "''")) & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 10 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DS_DIGEST_VALUE_NFE = '" & (Ds_DigestValue.Replace("'", "''")) & "' WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 13 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DS_DIGEST_VALUE_NFE = '" & (Ds_DigestValue.Replace("'", "''")) & "' WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 15 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DS_DIGEST_VALUE_NFE = '" & (Ds_DigestValue.Replace("'", "''")) & "' WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 8 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_DIGEST_VALUE_NFE = '" & (Ds_DigestValue.Replace("'", "''")) & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)

                        End If
                    End If

                End If

                ' Version, date and protocol go into the _CANCELAMENTO columns. Screen 8 has no
                ' branch in any of the three groups here, so it stores none of these columns.
                If Cd_Status = 101 Then

                    If Not (String.IsNullOrEmpty(Nr_Versao)) Then


                        If Nr_Tela_NFe = 0 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DS_VERSAO_NFE_CANCELAMENTO = '" & (Nr_Versao.Replace("'", "''")) & "' WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 1 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE_CANCELAMENTO = '" & (Nr_Versao.Replace("'", "''")) & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 16 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE_CANCELAMENTO = '" & (Nr_Versao.Replace("'", "''")) & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)

                        End If

                        If Nr_Tela_NFe = 2 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE_CANCELAMENTO = '" & (Nr_Versao.Replace("'", "''")) & "' WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 14 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE_CANCELAMENTO = '" & (Nr_Versao.Replace("'", "''")) & "' WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 6 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE_CANCELAMENTO = '" & (Nr_Versao.Replace("'", "''")) & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 10 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DS_VERSAO_NFE_CANCELAMENTO = '" & (Nr_Versao.Replace("'", "''")) & "' WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 13 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DS_VERSAO_NFE_CANCELAMENTO = '" & (Nr_Versao.Replace("'", "''")) & "' WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 15 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DS_VERSAO_NFE_CANCELAMENTO = '" & (Nr_Versao.Replace("'", "''")) & "' WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                    End If

                    If Dt_Protocolo.HasValue Then


                        If Nr_Tela_NFe = 0 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, " & "'" & Dt_Protocolo.Value.ToString("yyyy-MM-dd HH:mm:ss") & "'" & ", 102) WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 1 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, " & "'" & Dt_Protocolo.Value.ToString("yyyy-MM-dd HH:mm:ss") & "'" & ", 102) WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 16 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, " & "'" & Dt_Protocolo.Value.ToString("yyyy-MM-dd HH:mm:ss") & "'" & ", 102) WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)

                        End If

                        If Nr_Tela_NFe = 2 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, " & "'" & Dt_Protocolo.Value.ToString("yyyy-MM-dd HH:mm:ss") & "'" & ", 102) WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 14 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, " & "'" & Dt_Protocolo.Value.ToString("yyyy-MM-dd HH:mm:ss") & "'" & ", 102) WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 6 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, " & "'" & Dt_Protocolo.Value.ToString("yyyy-MM-dd HH:mm:ss") & "'" & ", 102) WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 10 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, " & "'" & Dt_Protocolo.Value.ToString("yyyy-MM-dd HH:mm:ss") & "'" & ", 102) WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 13 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, " & "'" & Dt_Protocolo.Value.ToString("yyyy-MM-dd HH:mm:ss") & "'" & ", 102) WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 15 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, " & "'" & Dt_Protocolo.Value.ToString("yyyy-MM-dd HH:mm:ss") & "'" & ", 102) WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                    End If

                    If Not (String.IsNullOrEmpty(Nr_Protocolo)) Then


                        If Nr_Tela_NFe = 0 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Nr_Protocolo & "' WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 1 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Nr_Protocolo & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 16 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Nr_Protocolo & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)

                        End If

                        If Nr_Tela_NFe = 2 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Nr_Protocolo & "' WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 14 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Nr_Protocolo & "' WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 6 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Nr_Protocolo & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 10 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Nr_Protocolo & "' WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 13 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Nr_Protocolo & "' WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 15 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Nr_Protocolo & "' WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                    End If

                End If

                ' Nested inside the consultation block, so for NFCom types it runs whatever the
                ' status value. It writes Cd_Status into CD_STATUS_NFE_RETORNO for screens 1 and 0
                ' only. The status Select below stores nothing for NFCom types, so this is the
                ' only status write they receive.
                If Tipo_Retorno = "retConsSitNFCom" OrElse Tipo_Retorno = "retEnvNFCom" Then

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Status de Retorno da NFCom."

                    Application.DoEvents()
                    If Nr_Tela_NFe = 1 Then
                        Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFE_RETORNO = " & Cd_Status & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                    End If

                    'Atualiza o status de Retorno na NFCom
                    If Nr_Tela_NFe = 0 Then
                        Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET CD_STATUS_NFE_RETORNO = " & Cd_Status & " WHERE CD_NOTA = " & frm_Outras_Notas.lbl_Cod.Text)
                    End If

                End If

            End If

            If IsNumeric(Cd_Status_NFE) Then
                ' A second dispatch by return type stores the returned status code itself, after
                ' the detail columns above. CC-e, MD-e and cancellation write the raw CStat;
                ' consultation and receipt write the preferred Cd_Status.
                Select Case Tipo_Retorno
                    Case "retEventoCCe"
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Status de Retorno da CC-e."

                        Application.DoEvents()

                        ' Screen 16 is also accepted for CC-e status. Its key comes from the
                        ' simplified form's code, but the item number is still read from
                        ' frm_Notas_Faturamento_Carta_Correcao.
                        If Nr_Tela_NFe = 0 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_CARTA_CORRECAO    SET CD_STATUS_RETORNO_CCE = " & Cd_Status_NFE & " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text & " AND CD_ITEM = " & frm_Outras_Notas_Carta_Correcao.ed_Item.Text)

                        End If

                        If Nr_Tela_NFe = 1 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_CARTA_CORRECAO SET CD_STATUS_RETORNO_CCE = " & Cd_Status_NFE & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text & " AND CD_ITEM = " & frm_Notas_Faturamento_Carta_Correcao.ed_Item.Text)

                        End If

                        If Nr_Tela_NFe = 16 Then

                            Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_CARTA_CORRECAO SET CD_STATUS_RETORNO_CCE = " & Cd_Status_NFE & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text & " AND CD_ITEM = " & frm_Notas_Faturamento_Carta_Correcao.ed_Item.Text)

                        End If
                    Case "retEventoMDe"
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Status de Retorno da MD-e."

                        Application.DoEvents()
                        ' Written unconditionally for MD-e, keyed by the same manifest ID label as
                        ' the detail writes above.
                        Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NFE_MANIFESTO_DESTINATARIO SET CD_STATUS_RETORNO_MDE = " & Cd_Status_NFE & " WHERE CD_ID = " & frm_NFE_Manifesto_Destinatario.lbl_ID.Text)
                    Case "retEventoCanc"
                        If IsNumeric(Cd_Status_NFE) Then
                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status de Retorno da NF-e."

                            Application.DoEvents()

                            ' Targets here also require Variaveis.frm_Chamou to name the calling
                            ' form, so a matching screen number from another caller writes
                            ' nothing. Screen 18 depends on the screen number alone.
                            If Nr_Tela_NFe = 0 And Variaveis.frm_Chamou = "frm_Outras_Notas" Then

                                Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET CD_STATUS_NFE_RETORNO = " & Cd_Status_NFE & ", CD_STATUS_NFE_RETORNO_EVENTO_CANCELAMENTO = " & Cd_Status_NFE & " WHERE CD_NOTA = " & frm_Outras_Notas.lbl_Cod.Text)

                            End If

                            If Nr_Tela_NFe = 1 And Variaveis.frm_Chamou = "frm_Notas_Faturamento" Then

                                Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFE_RETORNO = " & Cd_Status_NFE & ", CD_STATUS_NFE_RETORNO_EVENTO_CANCELAMENTO = " & Cd_Status_NFE & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)

                            End If

                            ' In this case the simplified form is matched by screen 19 together
                            ' with frm_Chamou, while the consultation case below matches it with
                            ' 16.
                            If Nr_Tela_NFe = 19 And Variaveis.frm_Chamou = "frm_Notas_Faturamento_Simplificado" Then

                                Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFE_RETORNO = " & Cd_Status_NFE & ", CD_STATUS_NFE_RETORNO_EVENTO_CANCELAMENTO = " & Cd_Status_NFE & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)

                            End If

                            If Nr_Tela_NFe = 18 Then

                                ' Screen 18 takes its key from
                                ' frm_Orcamentos_Balcao.Cod_LancamentoNFVenda, not from a control.
                                ' With CStat 135 and no CStatAtual, the SQL reads "SET
                                ' CD_STATUS_NFE_RETORNO = 101,
                                ' CD_STATUS_NFE_RETORNO_EVENTO_CANCELAMENTO = 135 WHERE …". Any
                                ' other status sets only the event column and leaves the note
                                ' status as it was.
                                Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET " & If(Cd_Status = 135, "CD_STATUS_NFE_RETORNO = 101, ", "") & "CD_STATUS_NFE_RETORNO_EVENTO_CANCELAMENTO = " & Cd_Status_NFE & " WHERE CD_LANCAMENTO = " & frm_Orcamentos_Balcao.Cod_LancamentoNFVenda)

                            End If
                        End If
                    ' Both consultation types share these writes and use the preferred Cd_Status,
                    ' so a present CStatAtual is what gets stored.
                    Case "retConsSitNFe", "retConsReciNFe"
                        If IsNumeric(Cd_Status) Then
                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status de Retorno da NF-e."

                            Application.DoEvents()

                            ' Screen 16 appears twice in this case, and frm_Chamou decides between
                            ' them. From the simplified form it writes TBL_NOTAS_FATURAMENTO; from
                            ' frm_Orcamentos_Cancelar_Dados_Automaticos it writes
                            ' TBL_NOTAS_EMITIDAS.
                            If Nr_Tela_NFe = 0 And Variaveis.frm_Chamou = "frm_Outras_Notas" Then

                                Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET CD_STATUS_NFE_RETORNO = " & Cd_Status & " WHERE CD_NOTA = " & frm_Outras_Notas.lbl_Cod.Text)

                            End If

                            If Nr_Tela_NFe = 1 And Variaveis.frm_Chamou = "frm_Notas_Faturamento" Then

                                Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFE_RETORNO = " & Cd_Status & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)

                            End If

                            If Nr_Tela_NFe = 16 And Variaveis.frm_Chamou = "frm_Notas_Faturamento_Simplificado" Then

                                Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFE_RETORNO = " & Cd_Status & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)

                            End If

                            If Nr_Tela_NFe = 2 And Variaveis.frm_Chamou = "frm_Pedidos_Faturamento_Agrupado" Then

                                Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFE_RETORNO = " & Cd_Status & " WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                            End If

                            If Nr_Tela_NFe = 14 And Variaveis.frm_Chamou = "frm_Orcamentos_Gerar_Dados_Automaticos" Then

                                Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFE_RETORNO = " & Cd_Status & " WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                            End If

                            If Nr_Tela_NFe = 6 And Variaveis.frm_Chamou = "frm_Notas_Faturamento_Dinamico" Then

                                Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFE_RETORNO = " & Cd_Status & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                            End If

                            If Nr_Tela_NFe = 10 And Variaveis.frm_Chamou = "frm_Pedidos_Faturamento_Agrupado" Then

                                Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET CD_STATUS_NFE_RETORNO = " & Cd_Status & " WHERE CD_NOTA = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                            End If

                            If Nr_Tela_NFe = 13 And Variaveis.frm_Chamou = "frm_Outras_Notas_Dinamico" Then

                                Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET CD_STATUS_NFE_RETORNO = " & Cd_Status & " WHERE CD_NOTA = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                            End If

                            If Nr_Tela_NFe = 15 And Variaveis.frm_Chamou = "frm_Orcamentos_Gerar_Dados_Automaticos" Then

                                Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET CD_STATUS_NFE_RETORNO = " & Cd_Status & " WHERE CD_NOTA = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                            End If

                            If Nr_Tela_NFe = 16 And Variaveis.frm_Chamou = "frm_Orcamentos_Cancelar_Dados_Automaticos" Then

                                Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET CD_STATUS_NFE_RETORNO = " & Cd_Status & " WHERE CD_NOTA = " & frm_Orcamentos_Cancelar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                            End If

                            If Nr_Tela_NFe = 17 And Variaveis.frm_Chamou = "frm_Orcamentos_Cancelar_Dados_Automaticos" Then

                                Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFE_RETORNO = " & Cd_Status & " WHERE CD_LANCAMENTO = " & frm_Orcamentos_Cancelar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                            End If

                            ' Screen 18 stores 101 here whatever status the consultation returned,
                            ' and needs no frm_Chamou match.
                            If Nr_Tela_NFe = 18 Then

                                Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFE_RETORNO = 101 WHERE CD_LANCAMENTO = " & frm_Orcamentos_Balcao.Cod_LancamentoNFVenda)

                            End If

                            ' Runs for each consultation or receipt return in this case, after the
                            ' status writes, with the preferred status and the screen number.
                            AlterarStatusNotaDenegada(Cd_Status, Nr_Tela_NFe)

                        End If
                    Case "retConsSitNFCom"

                End Select

            End If

            ' Called before the message boxes, which are modal and wait until the user closes
            ' them.
            Loading_Fim(False)

            ' CC-e and MD-e test the raw CStat, while cancellation tests Cd_Status; 135 gives an
            ' information box and any other value a critical one. Example: a cancellation response
            ' whose CStatAtual is 135 shows information even when its CStat differs.
            Select Case Tipo_Retorno
                Case "retEventoCCe", "retEventoMDe"
                    If Cd_Status_NFE = 135 Then
                        MsgBox(Retorno_WS, MsgBoxStyle.Information, My.Application.Info.Title)
                    Else
                        MsgBox(Retorno_WS, MsgBoxStyle.Critical, My.Application.Info.Title)
                    End If
                Case "retEventoCanc"
                    If Cd_Status = 135 Then
                        MsgBox(Retorno_WS, MsgBoxStyle.Information, My.Application.Info.Title)
                    Else
                        MsgBox(Retorno_WS, MsgBoxStyle.Critical, My.Application.Info.Title)
                    End If
                Case Else
                    ' Other types show a box only for a positive status on screens outside 2, 6,
                    ' 8, 10, 14, 15, 17 and 18. Up to 112, a raw CStat of 100 or 103 stays silent;
                    ' above 112, the box is suppressed when _devolucaoRapida is set. Example:
                    ' screen 1 with status 100 shows nothing, screen 1 with status 204 shows the
                    ' text, and screen 2 never shows it.
                    If Cd_Status > 0 AndAlso Nr_Tela_NFe <> 2 AndAlso Nr_Tela_NFe <> 6 AndAlso Nr_Tela_NFe <> 10 AndAlso Nr_Tela_NFe <> 14 AndAlso Nr_Tela_NFe <> 15 AndAlso Nr_Tela_NFe <> 17 AndAlso Nr_Tela_NFe <> 18 AndAlso Nr_Tela_NFe <> 8 Then
                        If Cd_Status <= 112 Then
                            If Cd_Status_NFE <> 103 AndAlso Cd_Status_NFE <> 100 Then
                                MsgBox(Retorno_WS, MsgBoxStyle.Information, My.Application.Info.Title)
                            End If
                        ElseIf Not _devolucaoRapida Then
                            MsgBox(Retorno_WS, MsgBoxStyle.Information, My.Application.Info.Title)
                        End If
                    End If

                    ' Assigned for non-event types whether or not a box appeared, so callers can
                    ' read the text and raw status after return. Event returns leave the previous
                    ' values in these fields.
                    Retorno_WS_Envio = Retorno_WS
                    Cd_Status_Retorno_WS_Envio = Cd_Status_NFE
            End Select

            ' Both helpers run for every return type, after the messages, and only when no earlier
            ' step threw.
            AtualizarObservacaoNota(Tipo_Retorno, Nr_Tela_NFe, nfcom)
            GravarMD5NFE(Nr_Tela_NFe)

        Catch e As Exception

            ' Any exception above stops the remaining steps; UPDATEs that already ran are not
            ' undone by this handler. The report appends the current method's name, obtained by
            ' reflection, to the exception message.
            Trata_Erros(e.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)

        End Try

    End Sub

End Class
