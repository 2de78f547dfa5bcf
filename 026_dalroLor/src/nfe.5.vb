' Saves a fiscal web-service response (NF-e, NFCom, correction letter or recipient manifest) to a
' file, reads it back with a forward-only XmlTextReader, and copies the fields it finds into the
' database row of the record that the calling screen has open. Nr_Tela_NFe picks both the table
' and the form control that holds that row's key, so the matching form must already show the
' current record. Inside the read loop, Ds_Tipo_Evento chooses the branch once it is set from a
' recognized element name, and Nr_Resposta_WS_Anterior, set from a cStat, decides which later
' elements are written. After the loop the status code is stored, a message box may be shown, and
' the observation and MD5 helpers run, unless one of two listed consultation addresses has already
' sent control to a separate helper.
Imports System.Xml

Partial Public Class nfe

    ''' <summary>
    ''' Ds_WebService is used twice: it names the element that wraps the saved response, and after
    ''' the loop it selects the status update and the message box. Nr_Tela_NFe selects the file
    ''' path, the table and the form whose control supplies the row key; a screen number with no
    ''' matching If in a block writes nothing there. nfcom switches both file paths to the NFCom
    ''' helper, and urlWebService matters only for the early consultation exit. Results leave
    ''' through database updates, a message box and, in the Case Else path, Retorno_WS_Envio and
    ''' Cd_Status_Retorno_WS_Envio.
    ''' </summary>
    Sub Ler_XML_RetornoWS_Evento(ByVal Ds_WebService As String, ByVal Ds_Resposta_WS As String, ByVal Nr_Tela_NFe As Long, Optional ByVal nfcom As Boolean = False, Optional ByVal urlWebService As String = "")

        ' Declared before Try so the Catch block can close the reader when parsing or a database
        ' command throws partway through; it is still Nothing on the early consultation return and
        ' on any failure before the file is reopened.
        Dim oXmlReader As XmlTextReader = Nothing

        ' A single Try covers every step from creating the file to the MD5 call, so a failure at
        ' any step skips all the remaining ones, including the status update, the message box, the
        ' observation update and GravarMD5NFE.
        Try


            ' Typed as Object, so Write and Close on the StreamWriter returned by File.CreateText
            ' are bound at run time. CreateText creates the file or truncates an existing one, so
            ' each call replaces the previous response instead of appending to it.
            Dim strArquivoXML As Object

            If nfcom Then
                ' With nfcom set, the NFCom helper supplies the path and Nr_Tela_NFe has no effect
                ' on where the file goes.
                strArquivoXML = System.IO.File.CreateText(RetornarCaminhoDoArquivoRetornoDaNfcom())
            ElseIf (Nr_Tela_NFe <> 8 And Nr_Tela_NFe <> 9) Then
                ' Only screens 8 and 9 pass their own number to RetornarCaminhoDoArquivo; every
                ' other screen number is replaced by 0, so all of those screens write with the
                ' same arguments for a given Ds_WebService.
                strArquivoXML = System.IO.File.CreateText(RetornarCaminhoDoArquivo(Ds_WebService, 0))
            Else
                strArquivoXML = System.IO.File.CreateText(RetornarCaminhoDoArquivo(Ds_WebService, Nr_Tela_NFe))
            End If

            ' When UF_N for the state text in frm_Principal.st_UF returns 99, the response is
            ' saved exactly as received; for any other value it is wrapped in an element named
            ' after Ds_WebService. Example: Ds_WebService "retEventoCanc" saves "<retEventoCanc>"
            ' + response + "</retEventoCanc>", so the first element the reader meets already has a
            ' name the loop recognizes, and the file has a single root even if the response holds
            ' several top-level elements.
            If UF_N(frm_Principal.st_UF.Text) = 99 Then
                ' Unwrapped, the response must itself be a well-formed single-root document and
                ' must contain one of the recognized names, otherwise Ds_Tipo_Evento stays empty
                ' and no branch in the loop writes anything.
                strArquivoXML.Write(Ds_Resposta_WS)
            Else
                strArquivoXML.Write("<" & Ds_WebService & ">")
                strArquivoXML.Write(Ds_Resposta_WS)
                strArquivoXML.Write("</" & Ds_WebService & ">")

            End If

            ' Closing flushes the writer and releases the file; the reader below opens a path from
            ' the same helpers, so the close has to come first.
            strArquivoXML.Close()


            ' When urlWebService equals either of the two listed consultation addresses, the saved
            ' file is handed to AtualizarDadosCabecalhoConsultaGoias and the method returns at
            ' once. None of the parsing, status update, message box, observation update or MD5
            ' call follows. An empty urlWebService, the default, never matches.
            If {
                    "https://nfe.sefaz.go.gov.br/nfe/services/NFeConsultaProtocolo4?wsdl",
                    "https://homolog.sefaz.go.gov.br/nfe/services/NFeConsultaProtocolo4?wsdl"
                }.Contains(urlWebService) Then
                AtualizarDadosCabecalhoConsultaGoias(Ds_WebService, Nr_Tela_NFe)
                Return
            End If

            ' Blocks the current thread for 200 milliseconds between closing the file and
            ' reopening it for reading.
            Threading.Thread.Sleep(200)

            If nfcom Then
                ' Reopens the file just written; with nfcom set, the NFCom path is used whatever
                ' the screen number is.
                oXmlReader = New XmlTextReader(RetornarCaminhoDoArquivoRetornoDaNfcom())
            Else
                ' The non-NFCom path is requested with Nr_Tela_NFe passed unchanged.
                oXmlReader = New XmlTextReader(RetornarCaminhoDoArquivo(Ds_WebService, Nr_Tela_NFe))
            End If
            ' With no resolver, DTDs and external references named in the response are not fetched
            ' while reading.
            oXmlReader.XmlResolver = Nothing
            ' Collects the text for the final message box as "cStat: xMotivo" pairs; each branch
            ' appends in its own way, and in the Case Else path the finished text is also copied
            ' to Retorno_WS_Envio.
            Dim Mensagem_Status_Operacao As String = ""
            ' Latest cStat read in any branch, overwritten by each later one. It drives the CC-e
            ' and MD-e status columns and their message boxes, the cancellation status columns,
            ' and the call to Validar_Status_Retorno_NFe.
            Dim Nr_Resposta_WS As Integer = 0
            ' Gate code: 0 until a branch records a cStat in it. In the NF-e consultation branch
            ' it takes the first cStat and keeps it; in the NFCom status and cancellation handling
            ' it follows each new cStat. Its values 100, 104 and 101 decide which elements reach
            ' the database, and after the loop it is the code stored for consultations and tested
            ' for the message box.
            Dim Nr_Resposta_WS_Anterior As Integer = 0
            ' Empty until the reader meets one of the seven recognized element names; while it is
            ' empty, none of the branches below does anything.
            Dim Ds_Tipo_Evento As String = ""
            Dim Ds_Resposta_Motivo As String = ""
            ' Last motive handled for retConsSitNFe and retConsSitNFCom, used so that a motive
            ' equal to the previous one is not appended again.
            Dim Ds_Resposta_Motivo_Anterior As String = ""
            Dim Dt_Protocolo_Retorno_Evento As String = ""
            Dim Nr_Protocolo_Retorno As String = ""
            ' Kept as text so it can be spliced into SQL. It starts empty, which matters to
            ' screens 17 and 18 in the cancellation branch, where it is written while verAplic is
            ' being handled.
            Dim nAmb As String = ""
            Dim verAplic As String = ""
            Dim Ds_Digest_Value_NFe As String = ""
            ' Turns True at the first infEvento whose first attribute begins with ID110111 while
            ' the gate is 101, and is never reset, so it stays True for the rest of the read.
            Dim ler_ambiente_nfe As Boolean = False

            ' Read moves to the next node of any kind, including end tags and, with the reader's
            ' default whitespace handling, whitespace between elements. ReadElementString in the
            ' branches returns an element's text and leaves the reader on the node after its
            ' closing tag, so the checks that follow in the same pass see that next node. If that
            ' node is an element whose check comes earlier in the pass and no whitespace separates
            ' the two, the next Read moves past it unhandled, so the order of the checks matters.
            While oXmlReader.Read

                ' Name matches both the opening and the closing tag, and nothing ever clears
                ' Ds_Tipo_Evento, so the chosen branch stays active after its element closes until
                ' another recognized name replaces it.
                If oXmlReader.Name = "retEventoCCe" Then
                    Ds_Tipo_Evento = "retEventoCCe"

                End If

                If oXmlReader.Name = "retEventoMDe" Then
                    Ds_Tipo_Evento = "retEventoMDe"

                End If

                If oXmlReader.Name = "retEventoCanc" Then
                    Ds_Tipo_Evento = "retEventoCanc"

                End If

                If oXmlReader.Name = "retConsSitNFe" Then
                    Ds_Tipo_Evento = "retConsSitNFe"

                End If

                If oXmlReader.Name = "retConsReciNFe" Then
                    Ds_Tipo_Evento = "retConsReciNFe"

                End If

                If oXmlReader.Name = "retEnvNFCom" Then
                    Ds_Tipo_Evento = "retEnvNFCom"

                End If

                If oXmlReader.Name = "retConsSitNFCom" Then
                    Ds_Tipo_Evento = "retConsSitNFCom"

                End If

                ' MD-e branch: every value goes to the TBL_NFE_MANIFESTO_DESTINATARIO row whose
                ' CD_ID is shown in frm_NFE_Manifesto_Destinatario.lbl_ID, whatever Nr_Tela_NFe
                ' is.
                If Ds_Tipo_Evento = "retEventoMDe" Then

                    ' DoEvents lets the status bar repaint and processes pending window messages,
                    ' so other UI events can run between these database writes; this happens on
                    ' every node while the branch is active, not only when a field is written.
                    frm_Principal.st_Status.Text = "Aguarde... Lendo Retorno CC-e."
                    Application.DoEvents()

                    If oXmlReader.Name = "tpAmb" Then
                        frm_Principal.st_Status.Text = "Aguarde... " & "Gravando Ambiente de Retorno da MD-e."
                        Application.DoEvents()
                        ' CLng followed by ToString turns the text into a plain integer, so "01"
                        ' becomes "1". Text that is not numeric throws, which ends in the Catch
                        ' block with no further fields written.
                        nAmb = CLng(oXmlReader.ReadElementString("tpAmb")).ToString()

                        ' The environment goes into the SQL unquoted, because the conversion above
                        ' has already reduced it to an integer.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NFE_MANIFESTO_DESTINATARIO " &
                                                  "SET NR_AMBIENTE_MDE = " & nAmb & " " &
                                                  "WHERE CD_ID = " & frm_NFE_Manifesto_Destinatario.lbl_ID.Text)
                    End If

                    If oXmlReader.Name = "verAplic" Then
                        frm_Principal.st_Status.Text = "Aguarde... " & "Gravando Versão de Retorno do Aplicativo da MD-e."
                        Application.DoEvents()
                        ' Doubling each single quote lets the text sit inside the quoted SQL
                        ' literal below; a version text containing O'X is stored through the
                        ' literal 'O''X'.
                        verAplic = Replace(oXmlReader.ReadElementString("verAplic"), "'", "''")

                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NFE_MANIFESTO_DESTINATARIO " &
                                             "SET DS_VERSAO_MDE = '" & verAplic & "' " &
                                             "WHERE CD_ID = " & frm_NFE_Manifesto_Destinatario.lbl_ID.Text)

                    End If

                    ' Unlike the NF-e consultation branch, every cStat and xMotivo here is
                    ' appended with no duplicate check, so a response that carries two cStat
                    ' elements produces two lines in the message.
                    If oXmlReader.Name = "cStat" Then

                        ' Assigning the element text to an Integer converts it implicitly; a cStat
                        ' that is not numeric throws and is handled by the Catch block.
                        Nr_Resposta_WS = oXmlReader.ReadElementString("cStat")

                        ' Example: cStat 135 followed by its xMotivo appends "135: ", then the
                        ' motive and a carriage return, giving one line per status.
                        Mensagem_Status_Operacao = Mensagem_Status_Operacao & Nr_Resposta_WS & ": "

                    End If

                    If oXmlReader.Name = "xMotivo" Then

                        ' The motive is not escaped because it goes only into the message text,
                        ' never into SQL.
                        Ds_Resposta_Motivo = oXmlReader.ReadElementString("xMotivo")

                        Mensagem_Status_Operacao = Mensagem_Status_Operacao & Ds_Resposta_Motivo & vbCr

                    End If

                    If oXmlReader.Name = "dhRegEvento" Then
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Data e Hora de Retorno do Protocolo da MD-e."
                        Application.DoEvents()

                        Dt_Protocolo_Retorno_Evento = Replace(oXmlReader.ReadElementString("dhRegEvento"), "'", "''")

                        ' Keeps the first 19 characters and replaces the T with a space before
                        ' CONVERT with style 102. Example: "YYYY-MM-DDThh:mm:ss-03:00" becomes
                        ' "YYYY-MM-DD hh:mm:ss", which drops the UTC offset so the stored time is
                        ' the one the service sent, with no shift applied.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NFE_MANIFESTO_DESTINATARIO " &
                                                  "SET DT_PROTOCOLO_MDE = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) " &
                                                  "WHERE CD_ID = " & frm_NFE_Manifesto_Destinatario.lbl_ID.Text)

                    End If

                    If oXmlReader.Name = "nProt" Then

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Número do Protocolo da MD-e."
                        Application.DoEvents()

                        ' The protocol number is converted to Long, so it must be digits that fit
                        ' in 64 bits; the NF-e branches further down keep nProt as quoted text
                        ' instead.
                        Nr_Protocolo_Retorno = CLng(oXmlReader.ReadElementString("nProt")).ToString()

                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NFE_MANIFESTO_DESTINATARIO " &
                                                  "SET NR_PROTOCOLO_MDE = " & Nr_Protocolo_Retorno & " " &
                                                  "WHERE CD_ID = " & frm_NFE_Manifesto_Destinatario.lbl_ID.Text)

                    End If

                End If

                ' CC-e branch: only screens 0 and 1 write here, and each update targets one
                ' correction-letter row, found by both the note key and the item number shown in
                ' the matching correction form.
                If Ds_Tipo_Evento = "retEventoCCe" Then

                    frm_Principal.st_Status.Text = "Aguarde... Lendo Retorno CC-e."
                    Application.DoEvents()

                    If oXmlReader.Name = "tpAmb" Then


                        frm_Principal.st_Status.Text = "Aguarde... " & "Gravando Ambiente de Retorno da CC-e."
                        Application.DoEvents()

                        nAmb = CLng(oXmlReader.ReadElementString("tpAmb")).ToString()

                        If Nr_Tela_NFe = 0 Then
                            ' Screen 0 uses TBL_NOTAS_EMITIDAS_CARTA_CORRECAO keyed by CD_NOTA
                            ' from frm_Outras_Notas and CD_ITEM from
                            ' frm_Outras_Notas_Carta_Correcao.ed_Item; screen 1 below uses the
                            ' faturamento table and the faturamento forms.
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_CARTA_CORRECAO    SET NR_AMBIENTE_CCE = " & nAmb & " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text & " AND CD_ITEM = " & frm_Outras_Notas_Carta_Correcao.ed_Item.Text)
                        End If

                        If Nr_Tela_NFe = 1 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_CARTA_CORRECAO SET NR_AMBIENTE_CCE = " & nAmb & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text & " AND CD_ITEM = " & frm_Notas_Faturamento_Carta_Correcao.ed_Item.Text)
                        End If

                    End If

                    ' Version text is escaped by doubling single quotes and stored in
                    ' DS_VERSAO_CCE of the same correction-letter row.
                    If oXmlReader.Name = "verAplic" Then


                        frm_Principal.st_Status.Text = "Aguarde... " & "Gravando Versão de Retorno do Aplicativo da CC-e."
                        Application.DoEvents()

                        verAplic = Replace(oXmlReader.ReadElementString("verAplic"), "'", "''")

                        If Nr_Tela_NFe = 0 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_CARTA_CORRECAO    SET DS_VERSAO_CCE = '" & verAplic & "' WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text & " AND CD_ITEM = " & frm_Outras_Notas_Carta_Correcao.ed_Item.Text)
                        End If

                        If Nr_Tela_NFe = 1 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_CARTA_CORRECAO SET DS_VERSAO_CCE = '" & verAplic & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text & " AND CD_ITEM = " & frm_Notas_Faturamento_Carta_Correcao.ed_Item.Text)
                        End If

                    End If

                    ' Same accumulation as in the MD-e branch: every cStat and xMotivo is appended
                    ' in the order it appears.
                    If oXmlReader.Name = "cStat" Then

                        Nr_Resposta_WS = oXmlReader.ReadElementString("cStat")

                        Mensagem_Status_Operacao = Mensagem_Status_Operacao & Nr_Resposta_WS & ": "

                    End If

                    If oXmlReader.Name = "xMotivo" Then

                        Ds_Resposta_Motivo = oXmlReader.ReadElementString("xMotivo")

                        Mensagem_Status_Operacao = Mensagem_Status_Operacao & Ds_Resposta_Motivo & vbCr

                    End If

                    If oXmlReader.Name = "dhRegEvento" Then

                        frm_Principal.st_Status.Text = "Aguarde... " & "Gravando Data e Hora de Retorno do Protocolo da CC-e."
                        Application.DoEvents()

                        ' Registration time of the correction letter, trimmed to 19 characters
                        ' with T replaced by a space, exactly as in the MD-e branch.
                        Dt_Protocolo_Retorno_Evento = Replace(oXmlReader.ReadElementString("dhRegEvento"), "'", "''")

                        If Nr_Tela_NFe = 0 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_CARTA_CORRECAO    SET DT_PROTOCOLO_CCE = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text & " AND CD_ITEM = " & frm_Outras_Notas_Carta_Correcao.ed_Item.Text)
                        End If

                        If Nr_Tela_NFe = 1 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_CARTA_CORRECAO SET DT_PROTOCOLO_CCE = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text & " AND CD_ITEM = " & frm_Notas_Faturamento_Carta_Correcao.ed_Item.Text)
                        End If

                    End If

                    If oXmlReader.Name = "nProt" Then

                        frm_Principal.st_Status.Text = "Aguarde... " & "Gravando Número do Protocolo da CC-e."
                        Application.DoEvents()

                        ' As in the MD-e branch, the protocol must convert to Long, and the
                        ' correction-letter table receives it as an unquoted number.
                        Nr_Protocolo_Retorno = CLng(oXmlReader.ReadElementString("nProt")).ToString()

                        If Nr_Tela_NFe = 0 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_CARTA_CORRECAO    SET NR_PROTOCOLO_CCE = " & Nr_Protocolo_Retorno & " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text & " AND CD_ITEM = " & frm_Outras_Notas_Carta_Correcao.ed_Item.Text)
                        End If

                        If Nr_Tela_NFe = 1 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_CARTA_CORRECAO SET NR_PROTOCOLO_CCE = " & Nr_Protocolo_Retorno & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text & " AND CD_ITEM = " & frm_Notas_Faturamento_Carta_Correcao.ed_Item.Text)
                        End If

                    End If

                End If

                ' Consultation branch for NF-e status, NF-e receipt, NFCom sending and NFCom
                ' status responses. The two NFCom names also match the cancellation branch further
                ' down, so for them both blocks run in the same pass, this one first.
                If Ds_Tipo_Evento = "retConsSitNFe" Or Ds_Tipo_Evento = "retConsReciNFe" Or Ds_Tipo_Evento = "retEnvNFCom" OrElse Ds_Tipo_Evento = "retConsSitNFCom" Then


                    frm_Principal.st_Status.Text = "Aguarde... " & "Lendo Retorno de Consulta da NF-e."
                    Application.DoEvents()

                    ' Protocol fields are written only after a cStat of 100 or 104 has been
                    ' recorded as the gate. Because this block runs before the cStat handling
                    ' below, any element that comes before the first cStat is passed over while
                    ' the gate is still 0.
                    If Nr_Resposta_WS_Anterior = 100 Or Nr_Resposta_WS_Anterior = 104 Then

                        ' Reaching procEventoNFe ends the whole loop, so nothing after the first
                        ' such node is read or written, including later cStat and xMotivo; the
                        ' code after the loop still runs with the values gathered so far.
                        If oXmlReader.Name = "procEventoNFe" Then

                            Exit While

                        End If

                        ' The environment becomes NR_AMBIENTE_NFE of the note, after the same CLng
                        ' normalization as in the other branches.
                        If oXmlReader.Name = "tpAmb" Then

                            frm_Principal.st_Status.Text = "Aguarde... " & "Gravando Ambiente de Retorno da NF-e."
                            Application.DoEvents()
                            nAmb = CLng(oXmlReader.ReadElementString("tpAmb")).ToString()

                            ' Screen map used by each field in this branch: 0 → TBL_NOTAS_EMITIDAS
                            ' by frm_Outras_Notas.lbl_Cod; 1 and 8 → TBL_NOTAS_FATURAMENTO by
                            ' frm_Notas_Faturamento.lbl_Cod; 16 → TBL_NOTAS_FATURAMENTO by
                            ' frm_Notas_Faturamento_Simplificado.txt_Codigo; 2, 14 and 6 →
                            ' TBL_NOTAS_FATURAMENTO by lbl_Codigo_Lancamento_NF of
                            ' frm_Pedidos_Faturamento_Agrupado,
                            ' frm_Orcamentos_Gerar_Dados_Automaticos and
                            ' frm_Notas_Faturamento_Dinamico; 10, 13 and 15 → TBL_NOTAS_EMITIDAS
                            ' by lbl_Codigo_Lancamento_NF of frm_Pedidos_Faturamento_Agrupado,
                            ' frm_Outras_Notas_Dinamico and
                            ' frm_Orcamentos_Gerar_Dados_Automaticos. A new screen has to be added
                            ' to every field's list.
                            If Nr_Tela_NFe = 0 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET NR_AMBIENTE_NFE = " & nAmb & " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
                            End If

                            If Nr_Tela_NFe = 1 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_AMBIENTE_NFE = " & nAmb & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                            End If

                            If Nr_Tela_NFe = 16 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_AMBIENTE_NFE = " & nAmb & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)
                            End If

                            If Nr_Tela_NFe = 2 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_AMBIENTE_NFE = " & nAmb & " WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 14 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_AMBIENTE_NFE = " & nAmb & " WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 6 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_AMBIENTE_NFE = " & nAmb & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            ' Screen 10 writes to TBL_NOTAS_EMITIDAS while screen 2 writes to
                            ' TBL_NOTAS_FATURAMENTO, though both read the key from
                            ' frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.
                            If Nr_Tela_NFe = 10 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_AMBIENTE_NFE = " & nAmb & " WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 13 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_AMBIENTE_NFE = " & nAmb & " WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 15 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_AMBIENTE_NFE = " & nAmb & " WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            ' Screen 8 updates the same row as screen 1; only its response file
                            ' path was chosen differently at the top.
                            If Nr_Tela_NFe = 8 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_AMBIENTE_NFE = " & nAmb & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                            End If

                        End If

                        ' Version is stored as quoted text with single quotes doubled, for the
                        ' same screens as the environment.
                        If oXmlReader.Name = "verAplic" Then

                            frm_Principal.st_Status.Text = "Aguarde... " & "Gravando Versão de Retorno do Aplicativo da NF-e."
                            Application.DoEvents()
                            verAplic = Replace(oXmlReader.ReadElementString("verAplic"), "'", "''")

                            If Nr_Tela_NFe = 0 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DS_VERSAO_NFE = '" & verAplic & "' WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
                            End If

                            If Nr_Tela_NFe = 1 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE = '" & verAplic & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                            End If

                            If Nr_Tela_NFe = 16 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE = '" & verAplic & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)
                            End If

                            If Nr_Tela_NFe = 2 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE = '" & verAplic & "' WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 14 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE = '" & verAplic & "' WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 6 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE = '" & verAplic & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 10 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_VERSAO_NFE = '" & verAplic & "' WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 13 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_VERSAO_NFE = '" & verAplic & "' WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 15 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_VERSAO_NFE = '" & verAplic & "' WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 8 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE = '" & verAplic & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                            End If

                        End If

                        ' dhRegEvento here and dhRecbto below both feed DT_PROTOCOLO_NFE with the
                        ' same 19-character trim, so whichever of them the reader meets last sets
                        ' the stored date.
                        If oXmlReader.Name = "dhRegEvento" Then

                            frm_Principal.st_Status.Text = "Aguarde... " & "Gravando Data e Hora de Retorno do Recibo da NF-e."
                            Application.DoEvents()

                            Dt_Protocolo_Retorno_Evento = Replace(oXmlReader.ReadElementString("dhRegEvento"), "'", "''")

                            If Nr_Tela_NFe = 0 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
                            End If

                            If Nr_Tela_NFe = 1 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                            End If

                            If Nr_Tela_NFe = 16 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)
                            End If

                            If Nr_Tela_NFe = 2 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 14 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 6 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 10 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 13 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 15 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 8 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                            End If

                        End If

                        If oXmlReader.Name = "dhRecbto" Then

                            frm_Principal.st_Status.Text = "Aguarde... " & "Gravando Data e Hora de Retorno do Recibo da NF-e."
                            Application.DoEvents()

                            ' dhRecbto goes through exactly the same trim, columns and screen list
                            ' as dhRegEvento above.
                            Dt_Protocolo_Retorno_Evento = Replace(oXmlReader.ReadElementString("dhRecbto"), "'", "''")

                            If Nr_Tela_NFe = 0 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
                            End If

                            If Nr_Tela_NFe = 1 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                            End If

                            If Nr_Tela_NFe = 16 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)
                            End If

                            If Nr_Tela_NFe = 2 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 14 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 6 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 10 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 13 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 15 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 8 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                            End If

                        End If

                        If oXmlReader.Name = "nProt" Then

                            frm_Principal.st_Status.Text = "Aguarde... Gravando Número do Protocolo de Retorno da NF-e."
                            Application.DoEvents()

                            ' Unlike the MD-e and CC-e branches, nProt is kept as text and written
                            ' quoted, so leading zeros survive and its length is not bounded by
                            ' Long.
                            Nr_Protocolo_Retorno = Replace(oXmlReader.ReadElementString("nProt"), "'", "''")

                            If Nr_Tela_NFe = 0 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET NR_PROTOCOLO_NFE = '" & Nr_Protocolo_Retorno & "' WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
                            End If

                            If Nr_Tela_NFe = 1 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE = '" & Nr_Protocolo_Retorno & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                            End If

                            If Nr_Tela_NFe = 16 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE = '" & Nr_Protocolo_Retorno & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)
                            End If

                            If Nr_Tela_NFe = 2 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE = '" & Nr_Protocolo_Retorno & "' WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 14 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE = '" & Nr_Protocolo_Retorno & "' WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 6 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE = '" & Nr_Protocolo_Retorno & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 10 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_PROTOCOLO_NFE = '" & Nr_Protocolo_Retorno & "' WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 13 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_PROTOCOLO_NFE = '" & Nr_Protocolo_Retorno & "' WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 15 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_PROTOCOLO_NFE = '" & Nr_Protocolo_Retorno & "' WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 8 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE = '" & Nr_Protocolo_Retorno & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                            End If

                        End If

                        ' digVal goes to DS_DIGEST_VALUE_NFE as quoted text with single quotes
                        ' doubled; nothing is decoded or checked here.
                        If oXmlReader.Name = "digVal" Then

                            frm_Principal.st_Status.Text = "Aguarde... " & "Gravando 'digVal' de Retorno da NF-e."
                            Application.DoEvents()

                            Ds_Digest_Value_NFe = Replace(oXmlReader.ReadElementString("digVal"), "'", "''")

                            If Nr_Tela_NFe = 0 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DS_DIGEST_VALUE_NFE = '" & Ds_Digest_Value_NFe & "' WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
                            End If

                            If Nr_Tela_NFe = 1 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_DIGEST_VALUE_NFE = '" & Ds_Digest_Value_NFe & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                            End If

                            If Nr_Tela_NFe = 16 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_DIGEST_VALUE_NFE = '" & Ds_Digest_Value_NFe & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)
                            End If

                            If Nr_Tela_NFe = 2 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_DIGEST_VALUE_NFE = '" & Ds_Digest_Value_NFe & "' WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 14 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_DIGEST_VALUE_NFE = '" & Ds_Digest_Value_NFe & "' WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 6 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_DIGEST_VALUE_NFE = '" & Ds_Digest_Value_NFe & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 10 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_DIGEST_VALUE_NFE = '" & Ds_Digest_Value_NFe & "' WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 13 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_DIGEST_VALUE_NFE = '" & Ds_Digest_Value_NFe & "' WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 15 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_DIGEST_VALUE_NFE = '" & Ds_Digest_Value_NFe & "' WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 8 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_DIGEST_VALUE_NFE = '" & Ds_Digest_Value_NFe & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                            End If

                        End If

                    End If

                    ' Gate 101 path: only cancellation-event details are written, into the
                    ' *_CANCELAMENTO columns, and only after the event flag below has been set.
                    If Nr_Resposta_WS_Anterior = 101 Then

                        If oXmlReader.Name = "infEvento" And oXmlReader.HasAttributes Then
                            ' oXmlReader(0) is the value of the element's first attribute, and its
                            ' first eight characters are compared with ID110111. The HasAttributes
                            ' test guards the index, since asking for attribute 0 of an element
                            ' with no attributes throws.
                            If Mid(oXmlReader(0), 1, 8) = "ID110111" Then
                                ler_ambiente_nfe = True
                            End If
                        End If

                        ' Once set, the flag holds for every later node, so any verAplic,
                        ' dhRegEvento and nProt after that infEvento are written as cancellation
                        ' data.
                        If ler_ambiente_nfe Then

                            ' Cancellation version goes to DS_VERSAO_NFE_CANCELAMENTO for screens
                            ' 0, 1, 16, 2, 14, 6, 10, 13 and 15, with the same table and key per
                            ' screen as in the 100/104 block.
                            If oXmlReader.Name = "verAplic" Then

                                frm_Principal.st_Status.Text = "Aguarde... " & "Gravando Versão de Retorno do Aplicativo da NF-e."
                                Application.DoEvents()
                                verAplic = Replace(oXmlReader.ReadElementString("verAplic"), "'", "''")

                                If Nr_Tela_NFe = 0 Then
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DS_VERSAO_NFE_CANCELAMENTO = '" & verAplic & "' WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
                                End If

                                If Nr_Tela_NFe = 1 Then
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE_CANCELAMENTO = '" & verAplic & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                                End If

                                If Nr_Tela_NFe = 16 Then
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE_CANCELAMENTO = '" & verAplic & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)
                                End If

                                If Nr_Tela_NFe = 2 Then
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE_CANCELAMENTO = '" & verAplic & "' WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                                End If

                                If Nr_Tela_NFe = 14 Then
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE_CANCELAMENTO = '" & verAplic & "' WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                                End If

                                If Nr_Tela_NFe = 6 Then
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE_CANCELAMENTO = '" & verAplic & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                                End If

                                If Nr_Tela_NFe = 10 Then
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_VERSAO_NFE_CANCELAMENTO = '" & verAplic & "' WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                                End If

                                If Nr_Tela_NFe = 13 Then
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_VERSAO_NFE_CANCELAMENTO = '" & verAplic & "' WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                                End If

                                If Nr_Tela_NFe = 15 Then
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_VERSAO_NFE_CANCELAMENTO = '" & verAplic & "' WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                                End If


                            End If

                            ' Event registration time, trimmed to 19 characters as elsewhere,
                            ' stored in DT_PROTOCOLO_NFE_CANCELAMENTO.
                            If oXmlReader.Name = "dhRegEvento" Then

                                frm_Principal.st_Status.Text = "Aguarde... " & "Gravando Data e Hora de Retorno do Recibo da NF-e."
                                Application.DoEvents()

                                Dt_Protocolo_Retorno_Evento = Replace(oXmlReader.ReadElementString("dhRegEvento"), "'", "''")

                                If Nr_Tela_NFe = 0 Then
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
                                End If

                                If Nr_Tela_NFe = 1 Then
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                                End If

                                If Nr_Tela_NFe = 16 Then
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)
                                End If

                                If Nr_Tela_NFe = 2 Then
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                                End If

                                If Nr_Tela_NFe = 14 Then
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                                End If

                                If Nr_Tela_NFe = 6 Then
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                                End If

                                If Nr_Tela_NFe = 10 Then
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                                End If

                                If Nr_Tela_NFe = 13 Then
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                                End If

                                If Nr_Tela_NFe = 15 Then
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                                End If

                            End If

                            ' Cancellation protocol stored as quoted text in
                            ' NR_PROTOCOLO_NFE_CANCELAMENTO, using the same screen list as the
                            ' version above.
                            If oXmlReader.Name = "nProt" Then

                                frm_Principal.st_Status.Text = "Aguarde... Gravando Número do Protocolo de Retorno da NF-e."
                                Application.DoEvents()

                                Nr_Protocolo_Retorno = Replace(oXmlReader.ReadElementString("nProt"), "'", "''")

                                If Nr_Tela_NFe = 0 Then
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Nr_Protocolo_Retorno & "' WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
                                End If

                                If Nr_Tela_NFe = 1 Then
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Nr_Protocolo_Retorno & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                                End If

                                If Nr_Tela_NFe = 16 Then
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Nr_Protocolo_Retorno & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)
                                End If

                                If Nr_Tela_NFe = 2 Then
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Nr_Protocolo_Retorno & "' WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                                End If

                                If Nr_Tela_NFe = 14 Then
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Nr_Protocolo_Retorno & "' WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                                End If

                                If Nr_Tela_NFe = 6 Then
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Nr_Protocolo_Retorno & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                                End If

                                If Nr_Tela_NFe = 10 Then
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Nr_Protocolo_Retorno & "' WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                                End If

                                If Nr_Tela_NFe = 13 Then
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Nr_Protocolo_Retorno & "' WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                                End If

                                If Nr_Tela_NFe = 15 Then
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Nr_Protocolo_Retorno & "' WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                                End If

                            End If

                        End If
                    End If

                    ' Status handling for the consultation branch. It runs after the gated blocks
                    ' in the same pass, so the gate set here affects only nodes read later.
                    If oXmlReader.Name = "cStat" Then

                        ' The cStat is read even when it equals the gate, so Nr_Resposta_WS holds
                        ' the latest code from this point on.
                        Nr_Resposta_WS = oXmlReader.ReadElementString("cStat")

                        ' The comparison is with the gate, not with the previous cStat: for
                        ' retConsSitNFe a code different from the first can still be appended,
                        ' while a repeat of the first is ignored.
                        If Nr_Resposta_WS <> Nr_Resposta_WS_Anterior Then

                            If Ds_Tipo_Evento = "retConsSitNFe" Then

                                ' For retConsSitNFe a code is appended only if "code: " is not
                                ' already in the message, and the first one is preceded by a
                                ' "Situação Atual" heading. Example: an empty message and cStat
                                ' 101 give "Situação Atual", a line break, then "101: ".
                                If Mensagem_Status_Operacao.IndexOf(Nr_Resposta_WS & ": ") < 0 Then
                                    If Trim(Mensagem_Status_Operacao) = "" Then
                                        Mensagem_Status_Operacao = "Situação Atual" & vbCrLf & Mensagem_Status_Operacao & Nr_Resposta_WS & ": "
                                    Else
                                        Mensagem_Status_Operacao = Mensagem_Status_Operacao & Nr_Resposta_WS & ": "
                                    End If
                                End If

                                ' Only the first cStat becomes the gate; later codes change
                                ' Nr_Resposta_WS but leave Nr_Resposta_WS_Anterior as it was.
                                If Nr_Resposta_WS_Anterior <= 0 Then

                                    Nr_Resposta_WS_Anterior = Nr_Resposta_WS

                                End If

                            ElseIf Ds_Tipo_Evento = "retConsReciNFe" OrElse Ds_Tipo_Evento = "retEnvNFCom" Then

                                ' Já printa em outra posição do código.

                            ElseIf Ds_Tipo_Evento = "retConsSitNFCom" Then

                                ' For NFCom status the gate follows each new code, and each new
                                ' code is appended without the duplicate search used for
                                ' retConsSitNFe.
                                Nr_Resposta_WS_Anterior = Nr_Resposta_WS

                                Mensagem_Status_Operacao = Mensagem_Status_Operacao & Nr_Resposta_WS & ": "

                            End If

                        End If

                    End If

                    ' The motive is read on each xMotivo, but what gets appended depends on the
                    ' response type.
                    If oXmlReader.Name = "xMotivo" Then

                        Ds_Resposta_Motivo = oXmlReader.ReadElementString("xMotivo")

                        If Nr_Resposta_WS_Anterior = 101 Then
                            ' With gate 101, one fixed sentence is removed from the motive before
                            ' it is compared and appended; any other motive text passes through
                            ' unchanged.
                            Ds_Resposta_Motivo = Replace(Ds_Resposta_Motivo, "Utilize versao 2.01 para retornar o evento de cancelamento.", "")
                        End If

                        If Ds_Resposta_Motivo_Anterior <> Ds_Resposta_Motivo Then

                            If Ds_Tipo_Evento = "retConsSitNFe" Then

                                ' Worked order for retConsSitNFe: cStat 101, motive X, cStat 135,
                                ' motive Y gives "Situação Atual", "101: X", a dashed separator
                                ' line, then "135: Y", each ended by a line break. A motive
                                ' already contained anywhere in the message is not added again,
                                ' though it still becomes the last motive.
                                If Mensagem_Status_Operacao.IndexOf(Ds_Resposta_Motivo) < 0 Then
                                    If Trim(Ds_Resposta_Motivo_Anterior) = "" Then
                                        Mensagem_Status_Operacao = Mensagem_Status_Operacao & Ds_Resposta_Motivo & vbCrLf & "--------------------------------------------------------------" & vbCrLf
                                    Else
                                        Mensagem_Status_Operacao = Mensagem_Status_Operacao & Ds_Resposta_Motivo & vbCrLf
                                    End If
                                End If

                                Ds_Resposta_Motivo_Anterior = Ds_Resposta_Motivo

                            ElseIf Ds_Tipo_Evento = "retConsReciNFe" OrElse Ds_Tipo_Evento = "retEnvNFCom" Then

                                ' Já printa em outra posição do código.

                            ElseIf Ds_Tipo_Evento = "retConsSitNFCom" Then

                                ' NFCom status appends each motive that differs from the previous
                                ' one, ended by a carriage return only.
                                Ds_Resposta_Motivo_Anterior = Ds_Resposta_Motivo

                                Mensagem_Status_Operacao = Mensagem_Status_Operacao & Ds_Resposta_Motivo & vbCr

                            End If

                        End If

                    End If

                End If

                ' Cancellation branch, also entered for the two NFCom names. For those, the
                ' consultation branch above has already run in this pass and may have consumed a
                ' cStat or xMotivo, so these checks then see the node that followed it.
                If Ds_Tipo_Evento = "retEventoCanc" OrElse Ds_Tipo_Evento = "retEnvNFCom" OrElse Ds_Tipo_Evento = "retConsSitNFCom" Then

                    frm_Principal.st_Status.Text = "Aguarde... " & "Lendo Retorno do Cancelamento da NF-e."
                    Application.DoEvents()

                    If oXmlReader.Name = "tpAmb" Then

                        frm_Principal.st_Status.Text = "Aguarde... " & "Gravando Ambiente de Retorno da CC-e."
                        Application.DoEvents()
                        ' The environment is only remembered here; screens 17 and 18 write it when
                        ' verAplic arrives, so tpAmb has to come before verAplic in the response,
                        ' otherwise nAmb still holds its empty initial value at that point.
                        nAmb = CLng(oXmlReader.ReadElementString("tpAmb")).ToString()

                    End If

                    ' Version is escaped and written to DS_VERSAO_NFE_CANCELAMENTO using the
                    ' per-screen tables and keys below.
                    If oXmlReader.Name = "verAplic" Then

                        frm_Principal.st_Status.Text = "Aguarde... " & "Gravando Versão de Retorno Cancelamento da NF-e."
                        Application.DoEvents()
                        verAplic = Replace(oXmlReader.ReadElementString("verAplic"), "'", "''")

                        If Nr_Tela_NFe = 0 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DS_VERSAO_NFE_CANCELAMENTO = '" & verAplic & "' WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
                        End If

                        If Nr_Tela_NFe = 1 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE_CANCELAMENTO = '" & verAplic & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                        End If

                        If Nr_Tela_NFe = 16 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE_CANCELAMENTO = '" & verAplic & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)
                        End If

                        If Nr_Tela_NFe = 2 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE_CANCELAMENTO = '" & verAplic & "' WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If Nr_Tela_NFe = 14 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE_CANCELAMENTO = '" & verAplic & "' WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If Nr_Tela_NFe = 6 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE_CANCELAMENTO = '" & verAplic & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If Nr_Tela_NFe = 10 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_VERSAO_NFE_CANCELAMENTO = '" & verAplic & "' WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If Nr_Tela_NFe = 13 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_VERSAO_NFE_CANCELAMENTO = '" & verAplic & "' WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If Nr_Tela_NFe = 15 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_VERSAO_NFE_CANCELAMENTO = '" & verAplic & "' WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If

                        ' Screen 16 updates two rows for the version: the TBL_NOTAS_FATURAMENTO
                        ' row keyed from frm_Notas_Faturamento_Simplificado above, and this
                        ' TBL_NOTAS_EMITIDAS row keyed from
                        ' frm_Orcamentos_Cancelar_Dados_Automaticos.
                        If Nr_Tela_NFe = 16 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_VERSAO_NFE_CANCELAMENTO = '" & verAplic & "' WHERE CD_NOTA       = " & frm_Orcamentos_Cancelar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If

                        ' Screens 17 and 18 store the environment here, not the version, using
                        ' nAmb from the earlier tpAmb.
                        If Nr_Tela_NFe = 17 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_AMBIENTE_NFE = " & nAmb & " WHERE CD_LANCAMENTO = " & frm_Orcamentos_Cancelar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If

                        ' Screen 18 takes its key from the Cod_LancamentoNFVenda member of
                        ' frm_Orcamentos_Balcao rather than from a control's Text.
                        If Nr_Tela_NFe = 18 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_AMBIENTE_NFE = " & nAmb & " WHERE CD_LANCAMENTO = " & frm_Orcamentos_Balcao.Cod_LancamentoNFVenda)
                        End If

                    End If

                    If oXmlReader.Name = "cStat" Then

                        Nr_Resposta_WS = oXmlReader.ReadElementString("cStat")

                        Mensagem_Status_Operacao = Mensagem_Status_Operacao & Nr_Resposta_WS & ": "

                        ' Every cStat here is appended and also becomes the gate, so after the
                        ' loop the gate holds the last code read in this branch; the retEventoCanc
                        ' message box tests that value.
                        Nr_Resposta_WS_Anterior = Nr_Resposta_WS

                    End If

                    ' Every motive is appended here, with no duplicate check, and ended by a
                    ' carriage return.
                    If oXmlReader.Name = "xMotivo" Then

                        Ds_Resposta_Motivo = oXmlReader.ReadElementString("xMotivo")

                        Mensagem_Status_Operacao = Mensagem_Status_Operacao & Ds_Resposta_Motivo & vbCr

                    End If

                    ' Same 19-character trim; screens 16, 17 and 18 follow the verAplic handling
                    ' above, with screen 16 again updating one row in each of the two tables.
                    If oXmlReader.Name = "dhRegEvento" Then

                        frm_Principal.st_Status.Text = "Aguarde... " & "Gravando Data e Hora de Retorno Cancelamento da NF-e."
                        Application.DoEvents()

                        Dt_Protocolo_Retorno_Evento = Replace(oXmlReader.ReadElementString("dhRegEvento"), "'", "''")

                        If Nr_Tela_NFe = 0 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS     SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
                        End If

                        If Nr_Tela_NFe = 1 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO  SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                        End If

                        If Nr_Tela_NFe = 16 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO  SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)
                        End If

                        If Nr_Tela_NFe = 2 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO  SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If Nr_Tela_NFe = 14 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO  SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If Nr_Tela_NFe = 6 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO  SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If Nr_Tela_NFe = 10 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If Nr_Tela_NFe = 13 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If Nr_Tela_NFe = 15 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If Nr_Tela_NFe = 16 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Orcamentos_Cancelar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If Nr_Tela_NFe = 17 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO  SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Orcamentos_Cancelar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If Nr_Tela_NFe = 18 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO  SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(Mid(Dt_Protocolo_Retorno_Evento, 1, 19), "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Orcamentos_Balcao.Cod_LancamentoNFVenda)
                        End If
                    End If

                    If oXmlReader.Name = "nProt" Then

                        frm_Principal.st_Status.Text = "Aguarde... " & "Gravando Protocolo de Retorno Cancelamento NF-e."
                        Application.DoEvents()

                        ' The protocol is kept as quoted text with single quotes doubled, as in
                        ' the consultation branch.
                        Nr_Protocolo_Retorno = Replace(oXmlReader.ReadElementString("nProt"), "'", "''")

                        If Nr_Tela_NFe = 0 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Nr_Protocolo_Retorno & "' WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
                        End If

                        If Nr_Tela_NFe = 1 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Nr_Protocolo_Retorno & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                        End If

                        If Nr_Tela_NFe = 16 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Nr_Protocolo_Retorno & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)
                        End If

                        If Nr_Tela_NFe = 2 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Nr_Protocolo_Retorno & "' WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If Nr_Tela_NFe = 14 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Nr_Protocolo_Retorno & "' WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If Nr_Tela_NFe = 6 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Nr_Protocolo_Retorno & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If Nr_Tela_NFe = 10 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Nr_Protocolo_Retorno & "' WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If Nr_Tela_NFe = 13 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Nr_Protocolo_Retorno & "' WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If Nr_Tela_NFe = 15 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Nr_Protocolo_Retorno & "' WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If Nr_Tela_NFe = 16 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Nr_Protocolo_Retorno & "' WHERE CD_NOTA       = " & frm_Orcamentos_Cancelar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If Nr_Tela_NFe = 17 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Nr_Protocolo_Retorno & "' WHERE CD_LANCAMENTO = " & frm_Orcamentos_Cancelar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If Nr_Tela_NFe = 18 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Nr_Protocolo_Retorno & "' WHERE CD_LANCAMENTO = " & frm_Orcamentos_Balcao.Cod_LancamentoNFVenda)
                        End If


                        ' Screen 8 writes the cancellation protocol to the same row as screen 1.
                        If Nr_Tela_NFe = 8 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Nr_Protocolo_Retorno & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                        End If

                    End If

                End If

            End While
            ' Reached once the loop ends, either at end of file or at a procEventoNFe node, with
            ' the last codes and motive gathered by whichever branch ran.
            If IsNumeric(Nr_Resposta_WS) Then

                ' Validar_Status_Retorno_NFe receives the last cStat and the last motive read, not
                ' the gate code.
                Validar_Status_Retorno_NFe(Nr_Resposta_WS, Ds_Resposta_Motivo)

                ' Chosen by the Ds_WebService argument, not by Ds_Tipo_Evento, so the status
                ' update named by the caller runs even when the loop recognized nothing, using
                ' whatever codes were gathered (0 if none).
                Select Case Ds_WebService

                    ' CC-e status is written for screens 0, 1 and 16 only; other screens get no
                    ' status column update here.
                    Case "retEventoCCe"

                        frm_Principal.st_Status.Text = "Aguarde... " & "Atualizando Status de Retorno da CC-e."
                        Application.DoEvents()

                        If Nr_Tela_NFe = 0 Then
                            ' The status filter has only the note key and no CD_ITEM, so every
                            ' correction-letter row of that note receives the code; screen 16 uses
                            ' the faturamento correction table with the key from
                            ' frm_Notas_Faturamento_Simplificado.
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_CARTA_CORRECAO    SET CD_STATUS_RETORNO_CCE = " & Nr_Resposta_WS & " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
                        End If

                        If Nr_Tela_NFe = 1 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_CARTA_CORRECAO SET CD_STATUS_RETORNO_CCE = " & Nr_Resposta_WS & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                        End If

                        If Nr_Tela_NFe = 16 Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_CARTA_CORRECAO SET CD_STATUS_RETORNO_CCE = " & Nr_Resposta_WS & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)
                        End If

                    Case "retEventoMDe"

                        frm_Principal.st_Status.Text = "Aguarde... " & "Atualizando Status de Retorno da MD-e."
                        Application.DoEvents()

                        ' MD-e status uses the last cStat and is written to the same CD_ID row as
                        ' the fields above, with no screen dependency.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NFE_MANIFESTO_DESTINATARIO SET CD_STATUS_RETORNO_MDE = " & Nr_Resposta_WS & " WHERE CD_ID = " & frm_NFE_Manifesto_Destinatario.lbl_ID.Text)

                    Case "retEventoCanc"

                        If IsNumeric(Nr_Resposta_WS) Then

                            frm_Principal.st_Status.Text = "Aguarde... " & "Atualizando Status de Retorno da NF-e."
                            Application.DoEvents()

                            ' For cancellation, the last cStat goes to both status columns, and
                            ' screens 0, 1 and 19 write only when Variaveis.frm_Chamou names the
                            ' matching form, so the screen number and the caller name must agree.
                            If Nr_Tela_NFe = 0 And Variaveis.frm_Chamou = "frm_Outras_Notas" Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET CD_STATUS_NFE_RETORNO = " & Nr_Resposta_WS & ", CD_STATUS_NFE_RETORNO_EVENTO_CANCELAMENTO = " & Nr_Resposta_WS & " WHERE CD_NOTA = " & frm_Outras_Notas.lbl_Cod.Text)
                            End If

                            If Nr_Tela_NFe = 1 And Variaveis.frm_Chamou = "frm_Notas_Faturamento" Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFE_RETORNO = " & Nr_Resposta_WS & ", CD_STATUS_NFE_RETORNO_EVENTO_CANCELAMENTO = " & Nr_Resposta_WS & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                            End If

                            If Nr_Tela_NFe = 19 And Variaveis.frm_Chamou = "frm_Notas_Faturamento_Simplificado" Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFE_RETORNO = " & Nr_Resposta_WS & ", CD_STATUS_NFE_RETORNO_EVENTO_CANCELAMENTO = " & Nr_Resposta_WS & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)
                            End If

                            If Nr_Tela_NFe = 18 Then
                                ' Screen 18 writes the literal 101 to CD_STATUS_NFE_RETORNO
                                ' regardless of the response, and the actual code only to the
                                ' cancellation-event column.
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFE_RETORNO = 101, CD_STATUS_NFE_RETORNO_EVENTO_CANCELAMENTO = " & Nr_Resposta_WS & " WHERE CD_LANCAMENTO = " & frm_Orcamentos_Balcao.Cod_LancamentoNFVenda)
                            End If

                        End If

                    Case "retConsSitNFe", "retConsReciNFe"

                        If IsNumeric(Nr_Resposta_WS_Anterior) Then

                            frm_Principal.st_Status.Text = "Aguarde... " & "Atualizando Status de Retorno da NF-e."
                            Application.DoEvents()

                            ' Consultations store the gate code, the first cStat recorded, not the
                            ' last one. Example: an outer 101 followed by an inner 135 stores 101.
                            ' Each screen except 18 also needs Variaveis.frm_Chamou to name its
                            ' form.
                            If Nr_Tela_NFe = 0 And Variaveis.frm_Chamou = "frm_Outras_Notas" Then
                                ConexaoBd.CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS SET CD_STATUS_NFE_RETORNO = " & Nr_Resposta_WS_Anterior & " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
                            End If

                            If Nr_Tela_NFe = 1 And Variaveis.frm_Chamou = "frm_Notas_Faturamento" Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFE_RETORNO = " & Nr_Resposta_WS_Anterior & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                            End If

                            If Nr_Tela_NFe = 16 And Variaveis.frm_Chamou = "frm_Notas_Faturamento_Simplificado" Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFE_RETORNO = " & Nr_Resposta_WS_Anterior & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)
                            End If

                            If Nr_Tela_NFe = 2 And Variaveis.frm_Chamou = "frm_Pedidos_Faturamento_Agrupado" Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFE_RETORNO = " & Nr_Resposta_WS_Anterior & " WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 14 And Variaveis.frm_Chamou = "frm_Orcamentos_Gerar_Dados_Automaticos" Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFE_RETORNO = " & Nr_Resposta_WS_Anterior & " WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 6 And Variaveis.frm_Chamou = "frm_Notas_Faturamento_Dinamico" Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFE_RETORNO = " & Nr_Resposta_WS_Anterior & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 10 And Variaveis.frm_Chamou = "frm_Pedidos_Faturamento_Agrupado" Then
                                ConexaoBd.CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS SET CD_STATUS_NFE_RETORNO = " & Nr_Resposta_WS_Anterior & " WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 13 And Variaveis.frm_Chamou = "frm_Outras_Notas_Dinamico" Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET CD_STATUS_NFE_RETORNO = " & Nr_Resposta_WS_Anterior & " WHERE CD_NOTA = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 15 And Variaveis.frm_Chamou = "frm_Orcamentos_Gerar_Dados_Automaticos" Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET CD_STATUS_NFE_RETORNO = " & Nr_Resposta_WS_Anterior & " WHERE CD_NOTA = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 16 And Variaveis.frm_Chamou = "frm_Orcamentos_Cancelar_Dados_Automaticos" Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET CD_STATUS_NFE_RETORNO = " & Nr_Resposta_WS_Anterior & " WHERE CD_NOTA = " & frm_Orcamentos_Cancelar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 17 And Variaveis.frm_Chamou = "frm_Orcamentos_Cancelar_Dados_Automaticos" Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFE_RETORNO = " & Nr_Resposta_WS_Anterior & " WHERE CD_LANCAMENTO = " & frm_Orcamentos_Cancelar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                            End If

                            If Nr_Tela_NFe = 18 Then
                                ' Screen 18 always stores 101 here, without checking frm_Chamou.
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFE_RETORNO = 101 WHERE CD_LANCAMENTO = " & frm_Orcamentos_Balcao.Cod_LancamentoNFVenda)
                            End If

                            ' AlterarStatusNotaDenegada receives the gate code and the screen
                            ' number after the per-screen updates.
                            Call AlterarStatusNotaDenegada(Nr_Resposta_WS_Anterior, Nr_Tela_NFe)

                        End If

                        Exit Select
                    Case "retConsSitNFCom"

                        frm_Principal.st_Status.Text = "Aguarde... " & "Atualizando Status de Retorno da NFCom."
                        Application.DoEvents()

                        ' NFCom status always targets the TBL_NOTAS_FATURAMENTO row keyed by
                        ' frm_Notas_Faturamento.lbl_Cod, with no screen or caller check, and
                        ' stores the gate code, which for this type follows the latest distinct
                        ' cStat.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFE_RETORNO = " & Nr_Resposta_WS_Anterior & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)

                End Select

            End If

            ' Loading_Fim(False) runs after all database writes and before any message box is
            ' shown.
            Loading_Fim(False)

            ' Message box choice. For CC-e and MD-e the last cStat decides: 135 shows an
            ' information box, anything else a critical one. For cancellation the gate decides,
            ' and in that branch the gate also holds the last cStat.
            Select Case Ds_WebService

                Case "retEventoCCe"
                    If Nr_Resposta_WS = 135 Then
                        MsgBox(Mensagem_Status_Operacao, MsgBoxStyle.Information, My.Application.Info.Title)
                    Else
                        MsgBox(Mensagem_Status_Operacao, MsgBoxStyle.Critical, My.Application.Info.Title)
                    End If
                Case "retEventoMDe"
                    If Nr_Resposta_WS = 135 Then
                        MsgBox(Mensagem_Status_Operacao, MsgBoxStyle.Information, My.Application.Info.Title)
                    Else
                        MsgBox(Mensagem_Status_Operacao, MsgBoxStyle.Critical, My.Application.Info.Title)
                    End If
                Case "retEventoCanc"
                    If Nr_Resposta_WS_Anterior = 135 Then
                        MsgBox(Mensagem_Status_Operacao, MsgBoxStyle.Information, My.Application.Info.Title)
                    Else
                        MsgBox(Mensagem_Status_Operacao, MsgBoxStyle.Critical, My.Application.Info.Title)
                    End If
                Case Else
                    ' Other web services: no box while the gate is still 0, or for screens 2, 6,
                    ' 8, 9, 10, 14, 15, 17 and 18. Otherwise a gate up to 112 gives an information
                    ' box unless the last cStat is 100 or 103, and a gate above 112 gives a
                    ' critical box unless _devolucaoRapida is set. Examples: gate 101 with last
                    ' 135 → information; gate 100 with last 100 → no box; gate 300 → critical.
                    If Nr_Resposta_WS_Anterior > 0 Then
                        If Nr_Tela_NFe <> 2 And Nr_Tela_NFe <> 6 And Nr_Tela_NFe <> 10 And Nr_Tela_NFe <> 14 And Nr_Tela_NFe <> 15 And Nr_Tela_NFe <> 17 And Nr_Tela_NFe <> 18 And Nr_Tela_NFe <> 8 And Nr_Tela_NFe <> 9 Then
                            If Nr_Resposta_WS_Anterior <= 112 Then
                                Select Case Nr_Resposta_WS
                                    Case 103, 100
                                    Case Else
                                        MsgBox(Mensagem_Status_Operacao, MsgBoxStyle.Information, My.Application.Info.Title)
                                End Select
                            Else
                                ' _devolucaoRapida only suppresses the critical box; the text is
                                ' still copied to Retorno_WS_Envio below.
                                If Not _devolucaoRapida Then
                                    MsgBox(Mensagem_Status_Operacao, MsgBoxStyle.Critical, My.Application.Info.Title)
                                End If
                            End If

                        End If
                    End If
                    ' Set for every web service in the Case Else path, even when no box is shown
                    ' or the screen is excluded; the code copied is the last cStat, not the gate.
                    Retorno_WS_Envio = Mensagem_Status_Operacao
                    Cd_Status_Retorno_WS_Envio = Nr_Resposta_WS
            End Select


            ' AtualizarObservacaoNota runs on every path that reaches this point, including the
            ' event types, while the reader is still open.
            Call AtualizarObservacaoNota(Ds_WebService, Nr_Tela_NFe, nfcom)

            ' The reader is closed before GravarMD5NFE runs, so this method no longer has the
            ' saved file open at that point.
            oXmlReader.Close()

            Call GravarMD5NFE(Nr_Tela_NFe)

        Catch s_Erro As Exception

            ' Any exception from file access, number conversion, XML parsing or a database command
            ' ends up here; the reader is closed only if it was created.
            If oXmlReader IsNot Nothing Then oXmlReader.Close()

            ' Trata_Erros receives the exception message plus the current method's name, obtained
            ' through reflection. This handler undoes none of the database updates already
            ' executed in this call.
            Trata_Erros(s_Erro.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, "", Nothing)

        End Try

    End Sub

End Class
