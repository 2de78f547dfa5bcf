' Stores a fiscal web service reply in a per-user XML file, reads it back node by node, and writes
' the values it finds into the database record of the invoice that the calling screen has open.
' The root reply element it meets decides which branch handles the nodes after it: sending,
' querying, receipt, cancellation, void ranges, distribution or download. Along the way it builds
' a status text from each cStat/xMotivo pair. It then records the final status code and may show
' message boxes. For screen 9 it keeps a copy of the reply file, and GravarMD5NFE runs last on
' success. Numero_SQL checks every value that goes into SQL unquoted.
Imports System.Xml

Partial Public Class nfe

    ''' <summary>
    ''' Ds_WebService names the element that wraps the reply, and Ds_Resposta_WS is the reply body.
    ''' Nr_Tela_NFe selects both the table and the form label that holds the record key, for example
    ''' 0 uses TBL_NOTAS_EMITIDAS keyed by frm_Outras_Notas.lbl_Cod and 1 uses TBL_NOTAS_FATURAMENTO
    ''' keyed by frm_Notas_Faturamento.lbl_Cod. Results come back through database updates, the
    ''' status bar, message boxes and the shared variables set near the end, not through a return
    ''' value.
    ''' </summary>
    Public Sub Ler_XML_RetornoWS_2(Ds_WebService As String, Ds_Resposta_WS As String, Nr_Tela_NFe As Long)

        ' The same writer handles the reply file and each downloaded document file. The outer
        ' Catch tries to close it whatever state it is in.
        Dim CaminhosArquivos As System.IO.StreamWriter
        ' The reader starts as Nothing so that both the final close and the Catch can test it
        ' first. The download branch also sets it back to Nothing after closing it early.
        Dim xmlRet As XmlTextReader = Nothing

        Try

            ' Failures while deleting leftover files are ignored on purpose, so a locked or
            ' missing file never stops the reply from being processed.
            Try

                ' Removes the copy that screen 9 left in the Destinadas folder on an earlier run.
                If System.IO.File.Exists(My.Application.Info.DirectoryPath + "\NFe\Destinadas\Retorno_WS_" & Codigo_Usuario & ".xml") Then
                    System.IO.File.Delete(My.Application.Info.DirectoryPath + "\NFe\Destinadas\Retorno_WS_" & Codigo_Usuario & ".xml")
                End If

                ' This is the per-user working file from an earlier call. If the delete fails,
                ' CreateText below still truncates the file when it opens it.
                If System.IO.File.Exists(My.Application.Info.DirectoryPath + "\NFe\Retorno_WS_" & Codigo_Usuario & ".xml") Then
                    System.IO.File.Delete(My.Application.Info.DirectoryPath + "\NFe\Retorno_WS_" & Codigo_Usuario & ".xml")
                End If

            Catch ex As Exception

            End Try

            ' Collects one "cStat: xMotivo" line per status pair, each ended by Chr(13). For
            ' example, a code of 104 followed by its reason text gives "104: reason" plus a
            ' carriage return. Distribution replies also add " NSU: value" lines. This text is
            ' what the message boxes show.
            Dim ccStat As String = ""
            ' Holds the last cStat that was read, converted to Integer. It stays 0 when the reply
            ' has no cStat element, and the later checks treat 0 as at or below 112.
            Dim cStat As Integer
            Dim ccMotivo As String = ""
            Dim Tag_Name As String = ""
            Dim verAplic As String = ""
            Dim dhRecbto As String = ""
            Dim tpAmb As String = ""
            ' mod0, serie, nNFIni, nNFFin and ano only buffer the void-range reply, and they are
            ' used once the protocol number is reached.
            Dim mod0 As String = ""
            Dim serie As String = ""
            Dim nNFIni As Integer
            Dim nNFFin As Integer
            Dim ano As String = ""
            Dim digVal As String = ""
            Dim chNFe As String = ""
            ' Receives the decompressed text of each docZip element in the distribution download
            ' branch.
            Dim ret_docZIP As String

            ' When UF_N returns 99 for the state shown in st_UF, the body is stored exactly as
            ' received. Any other value makes the code wrap the body first.
            If UF_N(frm_Principal.st_UF.Text) = 99 Then

                CaminhosArquivos = IO.File.CreateText(My.Application.Info.DirectoryPath + "\NFe\Retorno_WS_" & Codigo_Usuario & ".xml")

                CaminhosArquivos.Write(Ds_Resposta_WS)

            Else

                ' CreateText overwrites any file that is still at this path, so the reader below
                ' only ever sees this call's reply.
                CaminhosArquivos = IO.File.CreateText(My.Application.Info.DirectoryPath + "\NFe\Retorno_WS_" & Codigo_Usuario & ".xml")

                ' The wrapper gives the file one root element, named by Ds_WebService, with the
                ' portal fiscal namespace as its default. A body made of several top-level nodes
                ' can then still be parsed as a single document.
                CaminhosArquivos.Write("<" + Ds_WebService + " xmlns=""http://www.portalfiscal.inf.br/nfe"">")
                CaminhosArquivos.Write(Ds_Resposta_WS)
                CaminhosArquivos.Write("</" + Ds_WebService + ">")

            End If

            ' The writer must be closed before the reader opens the same path. Otherwise buffered
            ' text may not be on disk yet, and the file stays held by the writer.
            CaminhosArquivos.Close()

            ' Pauses for 200 milliseconds between closing the file and reopening it for reading.
            System.Threading.Thread.Sleep(200)

            ' The file name carries Codigo_Usuario, so each user works on a separate reply file in
            ' the NFe folder.
            xmlRet = New XmlTextReader(My.Application.Info.DirectoryPath + "\NFe\Retorno_WS_" & Codigo_Usuario & ".xml")
            ' With no resolver, the reader does not fetch external DTDs or entities that the reply
            ' might reference.
            xmlRet.XmlResolver = Nothing

            ' Resets the status code so that a reply with no cStat is seen as 0.
            cStat = 0

            ' Visits every node in the reply, including end tags and whitespace. Each pass first
            ' refreshes Tag_Name and then runs the one branch that Tag_Name selects.
            Do While xmlRet.Read

                ' Tag_Name latches. Once a known reply element name is seen, every later node is
                ' handled by that branch until another known name appears. Name is the qualified
                ' name, so a prefixed element would not match these literals.
                If xmlRet.Name = "retEnvNFe" Then
                    Tag_Name = "retEnvNFe"
                End If

                If xmlRet.Name = "retEnviNFe" Then
                    Tag_Name = "retEnviNFe"
                End If

                If xmlRet.Name = "retConsSitNFe" Then
                    Tag_Name = "retConsSitNFe"
                End If

                If xmlRet.Name = "retConsReciNFe" Then
                    Tag_Name = "retConsReciNFe"
                End If

                If xmlRet.Name = "retCancNFe" Then
                    Tag_Name = "retCancNFe"
                End If

                If xmlRet.Name = "retInutNFe" Then
                    Tag_Name = "retInutNFe"
                End If

                If xmlRet.Name = "retConsStatServ" Then
                    Tag_Name = "retConsStatServ"
                End If

                If xmlRet.Name = "retConsCad" Then
                    Tag_Name = "retConsCad"
                End If

                If xmlRet.Name = "retDownloadNFe" Then
                    Tag_Name = "retDownloadNFe"
                End If

                ' The comparison is exact and case sensitive, so the lowercase "c" must match the
                ' element name as the reply spells it.
                If xmlRet.Name = "retconsNFeDest" Then
                    Tag_Name = "retconsNFeDest"
                End If
                If xmlRet.Name = "retDistDFeInt" Then
                    Tag_Name = "retDistDFeInt"
                End If

                If xmlRet.Name = "retDownloadDFeInt" Then
                    Tag_Name = "retDownloadDFeInt"
                End If

                ' Both spellings of the send reply go to one branch. Here only nRec is stored,
                ' plus the status pair.
                If Tag_Name = "retEnvNFe" Or Tag_Name = "retEnviNFe" Then

                    frm_Principal.st_Status.Text = "Aguarde... Lendo Retorno de Envio da NF-e."
                    ' DoEvents lets the status bar repaint while the loop runs. It also handles
                    ' any other pending window messages at that moment.
                    Application.DoEvents()

                    ' The receipt number is written only to the table and record that belong to
                    ' Nr_Tela_NFe. Any screen number not listed here leaves the element unread and
                    ' writes nothing.
                    If xmlRet.Name = "nRec" Then

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Número do Recibo da NF-e."
                        Application.DoEvents()

                        If Nr_Tela_NFe = 0 Then

                            ' ReadElementString consumes the element and leaves the reader on the
                            ' node after its end tag. Because the screen numbers in these checks
                            ' are all different, the element is read at most once. Numero_SQL
                            ' throws on a non-digit value, and the outer Catch reports that.
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET NR_RECIBO_NFE = " & Numero_SQL(xmlRet.ReadElementString("nRec")) & " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 1 Then

                            ' Screens 1, 2, 6 and 14 update TBL_NOTAS_FATURAMENTO by
                            ' CD_LANCAMENTO. Screens 0, 10, 13 and 15 update TBL_NOTAS_EMITIDAS by
                            ' CD_NOTA.
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_RECIBO_NFE = " & Numero_SQL(xmlRet.ReadElementString("nRec")) & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 2 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_RECIBO_NFE = " & Numero_SQL(xmlRet.ReadElementString("nRec")) & " WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 14 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_RECIBO_NFE = " & Numero_SQL(xmlRet.ReadElementString("nRec")) & " WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 6 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_RECIBO_NFE = " & Numero_SQL(xmlRet.ReadElementString("nRec")) & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 10 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_RECIBO_NFE = " & Numero_SQL(xmlRet.ReadElementString("nRec")) & " WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 13 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_RECIBO_NFE = " & Numero_SQL(xmlRet.ReadElementString("nRec")) & " WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 15 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_RECIBO_NFE = " & Numero_SQL(xmlRet.ReadElementString("nRec")) & " WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                    End If

                    ' With late binding, the element text is converted to Integer when it is
                    ' assigned. Text that is not numeric raises an exception, and the outer Catch
                    ' reports it.
                    If xmlRet.Name = "cStat" Then

                        cStat = xmlRet.ReadElementString("cStat")

                        ' CStr of the Integer drops any leading zeros in the reply text, so "0104"
                        ' would show as "104".
                        ccStat = ccStat + CStr(cStat) + ": "

                    End If

                    If xmlRet.Name = "xMotivo" Then

                        ' ccMotivo keeps only the latest reason, while ccStat keeps all of them in
                        ' order.
                        ccMotivo = xmlRet.ReadElementString("xMotivo")

                        ccStat = ccStat + ccMotivo + Chr(13)

                    End If

                ElseIf Tag_Name = "retConsSitNFe" Then

                    frm_Principal.st_Status.Text = "Aguarde... Lendo Retorno de Consulta da NF-e."
                    Application.DoEvents()

                    ' The query and receipt replies are handled the same way. Environment,
                    ' application version, receipt time, protocol and digest value are each
                    ' written to the calling screen's record.
                    If xmlRet.Name = "tpAmb" Then

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Ambiente de Retorno da NF-e."
                        Application.DoEvents()

                        ' The environment code is read once into tpAmb, so every matching branch
                        ' below can reuse it without reading again.
                        tpAmb = xmlRet.ReadElementString("tpAmb")

                        If Nr_Tela_NFe = 0 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET NR_AMBIENTE_NFE = " & Numero_SQL(tpAmb) & " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 1 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_AMBIENTE_NFE = " & Numero_SQL(tpAmb) & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 2 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_AMBIENTE_NFE = " & Numero_SQL(tpAmb) & " WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 14 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_AMBIENTE_NFE = " & Numero_SQL(tpAmb) & " WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 6 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_AMBIENTE_NFE = " & Numero_SQL(tpAmb) & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 10 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_AMBIENTE_NFE = " & Numero_SQL(tpAmb) & " WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 13 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_AMBIENTE_NFE = " & Numero_SQL(tpAmb) & " WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 15 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_AMBIENTE_NFE = " & Numero_SQL(tpAmb) & " WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                    End If

                    'Gravar o retorno da versão do aplicativo...
                    If xmlRet.Name = "verAplic" Then

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Versão de Retorno do Aplicativo da NF-e."
                        Application.DoEvents()

                        ' The version text is read once and passed through Texto_SQL before it is
                        ' placed between quotes in the UPDATE.
                        verAplic = Texto_SQL(xmlRet.ReadElementString("verAplic"))

                        If Nr_Tela_NFe = 0 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DS_VERSAO_NFE = '" & verAplic & "' WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 1 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE = '" & verAplic & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 2 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE = '" & verAplic & "' WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 14 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE = '" & verAplic & "' WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 6 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE = '" & verAplic & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 10 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_VERSAO_NFE = '" & verAplic & "' WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 13 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_VERSAO_NFE = '" & verAplic & "' WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 15 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_VERSAO_NFE = '" & verAplic & "' WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                    End If

                    If xmlRet.Name = "dhRecbto" Then

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Data e Hora de Retorno do Recibo da NF-e."
                        Application.DoEvents()

                        ' Only the first 19 characters are kept, which drops any time zone offset.
                        ' For example, YYYY-MM-DDThh:mm:ss-03:00 becomes YYYY-MM-DDThh:mm:ss.
                        dhRecbto = Texto_SQL(Microsoft.VisualBasic.Left(xmlRet.ReadElementString("dhRecbto"), 19))

                        If Nr_Tela_NFe = 0 Then

                            ' The T between date and time is replaced with a space, and the result
                            ' is converted by SQL Server CONVERT with style 102.
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(dhRecbto, "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 1 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(dhRecbto, "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 2 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(dhRecbto, "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 14 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(dhRecbto, "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 6 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(dhRecbto, "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 10 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(dhRecbto, "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 13 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(dhRecbto, "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 15 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(dhRecbto, "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                    End If

                    ' Unlike tpAmb, the protocol is read inside each screen branch. Only the
                    ' branch that matches Nr_Tela_NFe consumes the element.
                    If xmlRet.Name = "nProt" Then

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Número do Protocolo de Retorno da NF-e."
                        Application.DoEvents()

                        If Nr_Tela_NFe = 0 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET NR_PROTOCOLO_NFE = '" & Texto_SQL(xmlRet.ReadElementString("nProt")) & "' WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 1 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE = '" & Texto_SQL(xmlRet.ReadElementString("nProt")) & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 2 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE = '" & Texto_SQL(xmlRet.ReadElementString("nProt")) & "' WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 14 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE = '" & Texto_SQL(xmlRet.ReadElementString("nProt")) & "' WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 6 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE = '" & Texto_SQL(xmlRet.ReadElementString("nProt")) & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 10 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_PROTOCOLO_NFE = '" & Texto_SQL(xmlRet.ReadElementString("nProt")) & "' WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 13 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_PROTOCOLO_NFE = '" & Texto_SQL(xmlRet.ReadElementString("nProt")) & "' WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 15 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_PROTOCOLO_NFE = '" & Texto_SQL(xmlRet.ReadElementString("nProt")) & "' WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                    End If

                    If xmlRet.Name = "digVal" Then

                        frm_Principal.st_Status.Text = "Aguarde... Gravando 'digVal' de Retorno da NF-e."
                        Application.DoEvents()

                        ' The digest value is read once into digVal here. The receipt branch reads
                        ' it inline for each screen instead.
                        digVal = Texto_SQL(xmlRet.ReadElementString("digVal"))

                        If Nr_Tela_NFe = 0 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DS_DIGEST_VALUE_NFE = '" & digVal & "' WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 1 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_DIGEST_VALUE_NFE = '" & digVal & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 2 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_DIGEST_VALUE_NFE = '" & digVal & "' WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 14 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_DIGEST_VALUE_NFE = '" & digVal & "' WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 6 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_DIGEST_VALUE_NFE = '" & digVal & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 10 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_DIGEST_VALUE_NFE = '" & digVal & "' WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 13 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_DIGEST_VALUE_NFE = '" & digVal & "' WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 15 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_DIGEST_VALUE_NFE = '" & digVal & "' WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                    End If

                    ' Status pairs are collected in this branch in the same way as in every other
                    ' branch. A reply holding several cStat elements leaves the last one in cStat.
                    If xmlRet.Name = "cStat" Then

                        cStat = xmlRet.ReadElementString("cStat")

                        ccStat = ccStat + CStr(cStat) + ": "

                    End If

                    If xmlRet.Name = "xMotivo" Then

                        ccMotivo = xmlRet.ReadElementString("xMotivo")

                        ccStat = ccStat + ccMotivo + Chr(13)

                    End If

                ElseIf Tag_Name = "retConsReciNFe" Then

                    frm_Principal.st_Status.Text = "Aguarde... Lendo Retorno do Recibo da NF-e."
                    Application.DoEvents()

                    ' Same environment handling as in the query branch, for receipt query replies.
                    If xmlRet.Name = "tpAmb" Then

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Ambiente de Retorno da NF-e."
                        Application.DoEvents()

                        tpAmb = xmlRet.ReadElementString("tpAmb")

                        If Nr_Tela_NFe = 0 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET NR_AMBIENTE_NFE = " & Numero_SQL(tpAmb) & " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 1 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_AMBIENTE_NFE = " & Numero_SQL(tpAmb) & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 2 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_AMBIENTE_NFE = " & Numero_SQL(tpAmb) & " WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 14 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_AMBIENTE_NFE = " & Numero_SQL(tpAmb) & " WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 6 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_AMBIENTE_NFE = " & Numero_SQL(tpAmb) & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 10 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_AMBIENTE_NFE = " & Numero_SQL(tpAmb) & " WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 13 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_AMBIENTE_NFE = " & Numero_SQL(tpAmb) & " WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 15 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_AMBIENTE_NFE = " & Numero_SQL(tpAmb) & " WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                    End If

                    'Gravar o retorno da versão do aplicativo...
                    If xmlRet.Name = "verAplic" Then

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Versão de Retorno do Aplicativo da NF-e."
                        Application.DoEvents()

                        verAplic = Texto_SQL(xmlRet.ReadElementString("verAplic"))

                        If Nr_Tela_NFe = 0 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DS_VERSAO_NFE = '" & verAplic & "' WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 1 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE = '" & verAplic & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 2 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE = '" & verAplic & "' WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 14 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE = '" & verAplic & "' WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 6 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE = '" & verAplic & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 10 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_VERSAO_NFE = '" & verAplic & "' WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 13 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_VERSAO_NFE = '" & verAplic & "' WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 15 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_VERSAO_NFE = '" & verAplic & "' WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                    End If

                    If xmlRet.Name = "dhRecbto" Then

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Data e Hora de Retorno do Recibo da NF-e."
                        Application.DoEvents()

                        dhRecbto = Texto_SQL(Microsoft.VisualBasic.Left(xmlRet.ReadElementString("dhRecbto"), 19))

                        If Nr_Tela_NFe = 0 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(dhRecbto, "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 1 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(dhRecbto, "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 2 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(dhRecbto, "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 14 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(dhRecbto, "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 6 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(dhRecbto, "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 10 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(dhRecbto, "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 13 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(dhRecbto, "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 15 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(dhRecbto, "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                    End If

                    If xmlRet.Name = "nProt" Then

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Número do Protocolo de Retorno da NF-e."
                        Application.DoEvents()

                        If Nr_Tela_NFe = 0 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET NR_PROTOCOLO_NFE = '" & Texto_SQL(xmlRet.ReadElementString("nProt")) & "' WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 1 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE = '" & Texto_SQL(xmlRet.ReadElementString("nProt")) & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 2 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE = '" & Texto_SQL(xmlRet.ReadElementString("nProt")) & "' WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 14 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE = '" & Texto_SQL(xmlRet.ReadElementString("nProt")) & "' WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 6 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE = '" & Texto_SQL(xmlRet.ReadElementString("nProt")) & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 10 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_PROTOCOLO_NFE = '" & Texto_SQL(xmlRet.ReadElementString("nProt")) & "' WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 13 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_PROTOCOLO_NFE = '" & Texto_SQL(xmlRet.ReadElementString("nProt")) & "' WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 15 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_PROTOCOLO_NFE = '" & Texto_SQL(xmlRet.ReadElementString("nProt")) & "' WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                    End If

                    If xmlRet.Name = "digVal" Then

                        frm_Principal.st_Status.Text = "Aguarde... Gravando 'digVal' de Retorno da NF-e."
                        Application.DoEvents()

                        ' In this branch the digest value is read and escaped inline, inside the
                        ' UPDATE for the matching screen.
                        If Nr_Tela_NFe = 0 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DS_DIGEST_VALUE_NFE = '" & Texto_SQL(xmlRet.ReadElementString("digVal")) & "' WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 1 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_DIGEST_VALUE_NFE = '" & Texto_SQL(xmlRet.ReadElementString("digVal")) & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 2 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_DIGEST_VALUE_NFE = '" & Texto_SQL(xmlRet.ReadElementString("digVal")) & "' WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 14 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_DIGEST_VALUE_NFE = '" & Texto_SQL(xmlRet.ReadElementString("digVal")) & "' WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 6 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_DIGEST_VALUE_NFE = '" & Texto_SQL(xmlRet.ReadElementString("digVal")) & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 10 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_DIGEST_VALUE_NFE = '" & Texto_SQL(xmlRet.ReadElementString("digVal")) & "' WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 13 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_DIGEST_VALUE_NFE = '" & Texto_SQL(xmlRet.ReadElementString("digVal")) & "' WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 15 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_DIGEST_VALUE_NFE = '" & Texto_SQL(xmlRet.ReadElementString("digVal")) & "' WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                    End If

                    If xmlRet.Name = "cStat" Then

                        cStat = xmlRet.ReadElementString("cStat")

                        ccStat = ccStat + CStr(cStat) + ": "

                    End If

                    If xmlRet.Name = "xMotivo" Then

                        ccMotivo = xmlRet.ReadElementString("xMotivo")

                        ccStat = ccStat + ccMotivo + Chr(13)

                    End If

                    ' This test runs on every node once the receipt branch is active, not only
                    ' after cStat is read. As a result, DS_STATUS_RETORNO_NFE ends up holding the
                    ' last ccMotivo seen, which is empty until xMotivo arrives.
                    If cStat = 100 Then

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Descrição do Status de Retorno da NF-e."
                        Application.DoEvents()

                        If Nr_Tela_NFe = 0 Then

                            ' Single quotes are removed from the reason, so the text cannot end
                            ' the quoted SQL literal early.
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DS_STATUS_RETORNO_NFE = '" & Replace(ccMotivo, "'", "") & "' WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 1 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_STATUS_RETORNO_NFE = '" & Replace(ccMotivo, "'", "") & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 2 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_STATUS_RETORNO_NFE = '" & Replace(ccMotivo, "'", "") & "' WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 14 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_STATUS_RETORNO_NFE = '" & Replace(ccMotivo, "'", "") & "' WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 6 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_STATUS_RETORNO_NFE = '" & Replace(ccMotivo, "'", "") & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 10 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_STATUS_RETORNO_NFE = '" & Replace(ccMotivo, "'", "") & "' WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 13 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_STATUS_RETORNO_NFE = '" & Replace(ccMotivo, "'", "") & "' WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 15 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_STATUS_RETORNO_NFE = '" & Replace(ccMotivo, "'", "") & "' WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                    Else

                        ' The non-100 path writes the same column with the same value, so the
                        ' stored reason does not depend on the code.
                        If Nr_Tela_NFe = 0 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DS_STATUS_RETORNO_NFE = '" & Replace(ccMotivo, "'", "") & "' WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 1 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_STATUS_RETORNO_NFE = '" & Replace(ccMotivo, "'", "") & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 2 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_STATUS_RETORNO_NFE = '" & Replace(ccMotivo, "'", "") & "' WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 14 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_STATUS_RETORNO_NFE = '" & Replace(ccMotivo, "'", "") & "' WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 6 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_STATUS_RETORNO_NFE = '" & Replace(ccMotivo, "'", "") & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 10 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_STATUS_RETORNO_NFE = '" & Replace(ccMotivo, "'", "") & "' WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 13 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_STATUS_RETORNO_NFE = '" & Replace(ccMotivo, "'", "") & "' WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 15 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_STATUS_RETORNO_NFE = '" & Replace(ccMotivo, "'", "") & "' WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                    End If

                ElseIf Tag_Name = "retCancNFe" Then

                    ' Cancellation replies write to the columns that end in _CANCELAMENTO, leaving
                    ' the authorisation data stored earlier untouched.
                    frm_Principal.st_Status.Text = "Aguarde... Lendo Retorno do Cancelamento da NF-e."
                    Application.DoEvents()

                    'Gravar o retorno da versão do aplicativo...
                    If xmlRet.Name = "verAplic" Then

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Versão de Retorno do Aplicativo NF-e."
                        Application.DoEvents()

                        verAplic = Texto_SQL(xmlRet.ReadElementString("verAplic"))

                        If Nr_Tela_NFe = 0 Then

                            ' The version is stored in DS_VERSAO_NFE_CANCELAMENTO rather than
                            ' DS_VERSAO_NFE.
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DS_VERSAO_NFE_CANCELAMENTO = '" & verAplic & "' WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 1 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE_CANCELAMENTO = '" & verAplic & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 2 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE_CANCELAMENTO = '" & verAplic & "' WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 14 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE_CANCELAMENTO = '" & verAplic & "' WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 6 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE_CANCELAMENTO = '" & verAplic & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 10 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_VERSAO_NFE_CANCELAMENTO = '" & verAplic & "' WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 13 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_VERSAO_NFE_CANCELAMENTO = '" & verAplic & "' WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 15 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_VERSAO_NFE_CANCELAMENTO = '" & verAplic & "' WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                    End If

                    If xmlRet.Name = "cStat" Then

                        cStat = xmlRet.ReadElementString("cStat")

                        ccStat = ccStat + CStr(cStat) + ": "

                    End If

                    If xmlRet.Name = "xMotivo" Then

                        ccMotivo = xmlRet.ReadElementString("xMotivo")

                        ccStat = ccStat + ccMotivo + Chr(13)

                    End If

                    If xmlRet.Name = "dhRecbto" Then

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Data e Hora de Retorno do Recibo da NF-e."
                        Application.DoEvents()

                        ' The time is trimmed in the same way as for authorisation, 19 characters
                        ' with the T replaced by a space.
                        dhRecbto = Texto_SQL(Microsoft.VisualBasic.Left(xmlRet.ReadElementString("dhRecbto"), 19))

                        If Nr_Tela_NFe = 0 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(dhRecbto, "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 1 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(dhRecbto, "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 2 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(dhRecbto, "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 14 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(dhRecbto, "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 6 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(dhRecbto, "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 10 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(dhRecbto, "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 13 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(dhRecbto, "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 15 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(dhRecbto, "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                    End If

                    ' Only the cancellation protocol also serves screen 8, through
                    ' frm_Notas_Faturamento.lbl_Cod.
                    If xmlRet.Name = "nProt" Then

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Protocolo de Retorno da NF-e."
                        Application.DoEvents()

                        If Nr_Tela_NFe = 0 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Texto_SQL(xmlRet.ReadElementString("nProt")) & "' WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 1 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Texto_SQL(xmlRet.ReadElementString("nProt")) & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)

                        End If

                        If Nr_Tela_NFe = 2 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Texto_SQL(xmlRet.ReadElementString("nProt")) & "' WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 14 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Texto_SQL(xmlRet.ReadElementString("nProt")) & "' WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 6 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Texto_SQL(xmlRet.ReadElementString("nProt")) & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 10 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Texto_SQL(xmlRet.ReadElementString("nProt")) & "' WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 13 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Texto_SQL(xmlRet.ReadElementString("nProt")) & "' WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        If Nr_Tela_NFe = 15 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Texto_SQL(xmlRet.ReadElementString("nProt")) & "' WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

                        End If

                        ' Screen 8 writes only the cancellation protocol. Its other fields in this
                        ' reply are not stored.
                        If Nr_Tela_NFe = 8 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Texto_SQL(xmlRet.ReadElementString("nProt")) & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)

                        End If

                    End If

                ElseIf Tag_Name = "retDistDFeInt" Then

                    ' Distribution replies are reported through ccStat. The last NSU is also
                    ' saved, but only for screen 9.
                    frm_Principal.st_Status.Text = "Aguarde... Lendo Retorno de Download da Distribuição da NF-e."
                    Application.DoEvents()

                    If xmlRet.Name = "cStat" Then

                        cStat = xmlRet.ReadElementString("cStat")

                        ccStat = ccStat + CStr(cStat) + ": "

                    End If

                    If xmlRet.Name = "xMotivo" Then

                        ccMotivo = xmlRet.ReadElementString("xMotivo")

                        ccStat = ccStat + ccMotivo + Chr(13)

                    End If

                    If xmlRet.Name = "ultNSU" Then

                        ' ultNSU is local to this If block, so the other ultNSU further down is a
                        ' separate variable.
                        Dim ultNSU = xmlRet.ReadElementString("ultNSU")

                        ' The NSU is added to the message text on its own line. For example, "
                        ' NSU: 123" is followed by a carriage return.
                        ccStat = ccStat + " NSU: " + ultNSU + Chr(13)

                        If Nr_Tela_NFe = 9 Then

                            ' The NSU is stored per branch office in TBL_NFE_CONFIGURACOES, using
                            ' Codigo_Filial as the key. Numero_SQL throws if the value has
                            ' anything other than digits.
                            CnBanco.Execute("UPDATE DBO.TBL_NFE_CONFIGURACOES  SET DS_NSU = " + Numero_SQL(ultNSU) + " WHERE CD_FILIAL  = " & Codigo_Filial)

                        End If

                    End If

                ElseIf Tag_Name = "retDownloadDFeInt" Then

                    frm_Principal.st_Status.Text = "Aguarde... Lendo Retorno de Download da Distribuição da NF-e."
                    Application.DoEvents()

                    If xmlRet.Name = "cStat" Then

                        cStat = xmlRet.ReadElementString("cStat")

                        ccStat = ccStat + CStr(cStat) + ": "

                    End If

                    If xmlRet.Name = "xMotivo" Then

                        ccMotivo = xmlRet.ReadElementString("xMotivo")

                        ccStat = ccStat + ccMotivo + Chr(13)

                    End If

                    If xmlRet.Name = "ultNSU" Then

                        Dim ultNSU = xmlRet.ReadElementString("ultNSU")

                        ccStat = ccStat + " NSU: " + ultNSU + Chr(13)

                        If Nr_Tela_NFe = 9 Then

                            CnBanco.Execute("UPDATE DBO.TBL_NFE_CONFIGURACOES  SET DS_NSU = " + Numero_SQL(ultNSU) + " WHERE CD_FILIAL  = " & Codigo_Filial)

                        End If

                    End If

                    ' Documents are extracted only after cStat 138 has been read. This relies on
                    ' cStat coming before the docZip elements in the reply.
                    If cStat = 138 Then

                        If xmlRet.Name = "docZip" Then

                            ' The element text is Base64-decoded into bytes, and
                            ' nMivorioZip.Decompress.Unzip turns those bytes into the document
                            ' text.
                            ret_docZIP = nMivorioZip.Decompress.Unzip(Convert.FromBase64String(xmlRet.ReadElementString("docZip")))

                            ' The reply file is loaded again as a whole document, only to get the
                            ' namespace of its root element.
                            Dim req_docZip = XDocument.Load(My.Application.Info.DirectoryPath + "\NFe\Retorno_WS_" & Codigo_Usuario & ".xml")
                            Dim ns = req_docZip.Root.Name.Namespace
                            Dim docZip = (From xml_docZip In req_docZip.Descendants(ns + "docZip") Select xml_docZip).FirstOrDefault()

                            Dim resConf = XDocument.Parse(ret_docZIP)
                            ' infNFe is looked up in the decompressed document using the namespace
                            ' of the reply root. Documents that contain no infNFe under that
                            ' namespace are skipped and nothing is written for them.
                            Dim infNFe = (From xml_infNFe In resConf.Descendants(ns + "infNFe") Select xml_infNFe).FirstOrDefault()

                            If infNFe IsNot Nothing Then

                                ' The Id attribute minus the text "NFe" becomes the file name. For
                                ' example, Id "NFe123" produces 123.xml.
                                Dim idNFe = infNFe.Attribute("Id").Value

                                ' The file goes to NFe\Download\Recepcao. CreateText overwrites an
                                ' earlier download that has the same name.
                                CaminhosArquivos = IO.File.CreateText(My.Application.Info.DirectoryPath + "\NFe\Download\Recepcao\" + idNFe.Replace("NFe", "") + ".xml")

                                ' An XML declaration is added in front of the decompressed text
                                ' before it is written.
                                CaminhosArquivos.Write("<?xml version=""1.0"" encoding=""UTF-8"" ?>")
                                CaminhosArquivos.Write(ret_docZIP)

                                CaminhosArquivos.Close()
                            End If

                        End If

                    End If

                ElseIf Tag_Name = "retInutNFe" Then

                    ' The void-range reply inserts a row only when cStat is 102 and the nProt
                    ' element is reached.
                    frm_Principal.st_Status.Text = "Aguarde... Lendo Retorno de Inutilização da NF-e."
                    Application.DoEvents()

                    If xmlRet.Name = "cStat" Then

                        cStat = xmlRet.ReadElementString("cStat")

                        ccStat = ccStat + CStr(cStat) + ": "

                    End If

                    If xmlRet.Name = "xMotivo" Then

                        ccMotivo = xmlRet.ReadElementString("xMotivo")

                        ccStat = ccStat + ccMotivo + Chr(13)

                    End If

                    ' Model, series, range and year are only buffered here. They must appear
                    ' before nProt in the reply, or the INSERT uses the blank or zero values they
                    ' start with.
                    If xmlRet.Name = "mod" Then

                        mod0 = xmlRet.ReadElementString("mod")

                    End If

                    If xmlRet.Name = "serie" Then

                        serie = xmlRet.ReadElementString("serie")

                    End If

                    If xmlRet.Name = "nNFIni" Then

                        ' The start and end numbers are converted to Integer when assigned. Text
                        ' that is not numeric raises an exception and ends up in the outer Catch.
                        nNFIni = xmlRet.ReadElementString("nNFIni")

                    End If

                    If xmlRet.Name = "nNFFin" Then

                        nNFFin = xmlRet.ReadElementString("nNFFin")

                    End If

                    If xmlRet.Name = "ano" Then

                        ano = xmlRet.ReadElementString("ano")

                    End If

                    ' The INSERT runs only when 102 was read and the reader is on nProt. This ties
                    ' the insert to the protocol element and not to the status code alone.
                    If cStat = 102 Then

                        If xmlRet.Name = "nProt" Then

                            frm_Principal.st_Status.Text = "Aguarde... Gravando dados de Retorno da Inutilização da NF-e"
                            Application.DoEvents()

                            ' The justification and branch office come from frm_Nfe_Inutilizacao,
                            ' and quotes in the justification are doubled. Both user columns get
                            ' Codigo_Usuario, and GETDATE() supplies the update time.
                            CnBanco.Execute("INSERT INTO TBL_NFE_INUTILIZADAS (NR_ANO,         CD_USUARIO,             CD_USUARIOAT,       DT_ATUALIZACAO, DS_JUSTIFICATIVA,                                      DS_MODELO,        DS_SERIE,        NR_PROTOCOLO,                               NR_INICIAL,         NR_FINAL, CD_FILIAL) " &
                                            "VALUES                       (" & Numero_SQL(ano) & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", GETDATE(), '" & Replace(frm_Nfe_Inutilizacao.txt_Justificativa.Text, "'", "''") & "', '" & Texto_SQL(mod0) & "', '" & Texto_SQL(serie) & "', '" & Texto_SQL(xmlRet.ReadElementString("nProt")) & "', " & nNFIni & ", " & nNFFin & "," & Numero_SQL(frm_Nfe_Inutilizacao.ed_Filial.Text) & ")")

                            ' Codigo_Pesquisado receives what Busca_Identity returns for
                            ' TBL_NFE_INUTILIZADAS right after the INSERT.
                            Codigo_Pesquisado = Busca_Identity("TBL_NFE_INUTILIZADAS")

                        End If

                    End If

                ElseIf Tag_Name = "retConsStatServ" Then

                    ' The service status reply only contributes to cStat and ccStat. Nothing is
                    ' written to the database in this branch.
                    frm_Principal.st_Status.Text = "Aguarde... Lendo Retorno de Status de Serviço da NF-e."
                    Application.DoEvents()

                    If xmlRet.Name = "cStat" Then

                        cStat = xmlRet.ReadElementString("cStat")

                        ccStat = ccStat + CStr(cStat) + ": "

                    End If

                    If xmlRet.Name = "xMotivo" Then

                        ccMotivo = xmlRet.ReadElementString("xMotivo")

                        ccStat = ccStat + ccMotivo + Chr(13)

                    End If

                ElseIf Tag_Name = "retConsCad" Then

                    ' The registry query reply also just collects the status pair. It reuses the
                    ' status text of the send branch.
                    frm_Principal.st_Status.Text = "Aguarde... Lendo Retorno de Envio da NF-e."
                    Application.DoEvents()

                    If xmlRet.Name = "cStat" Then

                        cStat = xmlRet.ReadElementString("cStat")

                        ccStat = ccStat + CStr(cStat) + ": "

                    End If

                    If xmlRet.Name = "xMotivo" Then

                        ccMotivo = xmlRet.ReadElementString("xMotivo")

                        ccStat = ccStat + ccMotivo + Chr(13)

                    End If

                ElseIf Tag_Name = "retDownloadNFe" Then

                    ' The download reply writes the processed invoice to its own file once code
                    ' 140 is known.
                    frm_Principal.st_Status.Text = "Aguarde... Lendo Retorno de Download NF-e."
                    Application.DoEvents()

                    If xmlRet.Name = "cStat" Then

                        cStat = xmlRet.ReadElementString("cStat")

                        ccStat = ccStat + CStr(cStat) + ": "

                    End If

                    If xmlRet.Name = "xMotivo" Then

                        ccMotivo = xmlRet.ReadElementString("xMotivo")

                        ccStat = ccStat + ccMotivo + Chr(13)

                    End If

                    If cStat = 140 Then

                        ' XDocument.Load reads the whole reply file into memory. This is why the
                        ' reader can be closed further down without losing data.
                        Dim req_nfeProc = XDocument.Load(My.Application.Info.DirectoryPath + "\NFe\Retorno_WS_" & Codigo_Usuario & ".xml")
                        Dim ns = req_nfeProc.Root.Name.Namespace

                        Dim nfeProc = (From xml_nfeProc In req_nfeProc.Descendants(ns + "nfeProc") Select xml_nfeProc).FirstOrDefault()
                        Dim protNFe = (From xml_protNFe In req_nfeProc.Descendants(ns + "protNFe") Select xml_protNFe).FirstOrDefault()

                        ' Both elements are needed. And evaluates both sides, which is harmless
                        ' here because they are already loaded.
                        If nfeProc IsNot Nothing And protNFe IsNot Nothing Then

                            ' The reader is closed and cleared here. The close after the loop then
                            ' skips it, since it checks for Nothing.
                            xmlRet.Close()
                            xmlRet = Nothing

                            ' Assigning the first chNFe element to a String takes its text
                            ' content. That text becomes the name of the saved file.
                            chNFe = protNFe.Descendants(ns + "chNFe").FirstOrDefault()

                            CaminhosArquivos = IO.File.CreateText(My.Application.Info.DirectoryPath + "\NFe\Download\Recepcao\" + chNFe + ".xml")

                            CaminhosArquivos.Write("<?xml version=""1.0"" encoding=""UTF-8"" ?>")
                            CaminhosArquivos.Write(nfeProc.ToString)

                            CaminhosArquivos.Close()

                        End If

                        ' The loop ends after code 140 even when nfeProc or protNFe was missing,
                        ' so later nodes are never read.
                        Exit Do

                    End If

                ElseIf Tag_Name = "retconsNFeDest" Then

                    ' Recipient queries only collect the status pair here.
                    frm_Principal.st_Status.Text = "Aguarde... Lendo Retorno de Download NF-e."
                    Application.DoEvents()

                    If xmlRet.Name = "cStat" Then

                        cStat = xmlRet.ReadElementString("cStat")

                        ccStat = ccStat + CStr(cStat) + ": "

                    End If

                    If xmlRet.Name = "xMotivo" Then

                        ccMotivo = xmlRet.ReadElementString("xMotivo")

                        ccStat = ccStat + ccMotivo + Chr(13)

                    End If

                End If

            Loop

            ' cStat is declared Integer, so IsNumeric holds for it. That includes 0 when no status
            ' was read, so this block runs whenever the loop finishes without an exception.
            If IsNumeric(cStat) Then

                ' Validar_Status_Retorno_NFe receives the last code and the last reason. The full
                ' ccStat text is not passed to it.
                Validar_Status_Retorno_NFe(cStat, ccMotivo)

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Status de Retorno da NF-e."
                Application.DoEvents()

                'Gravar o status de retorno do envio do lote, nota fiscal 1 a 1...
                If Nr_Tela_NFe = 0 And frm_Chamou = "frm_Outras_Notas" Then CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET CD_STATUS_NFE_RETORNO = " & cStat & " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
                ' An update runs only when both the screen number and the name in frm_Chamou
                ' match. Screen 1 can be reached from two forms, each keyed by its own lbl_Cod.
                If Nr_Tela_NFe = 1 And frm_Chamou = "frm_Notas_Faturamento" Then CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFE_RETORNO = " & cStat & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                If Nr_Tela_NFe = 1 And frm_Chamou = "frm_Notas_Faturamento_Simplificado" Then CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFE_RETORNO = " & cStat & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.lbl_Cod.Text)

                If Nr_Tela_NFe = 2 And frm_Chamou = "frm_Pedidos_Faturamento_Agrupado" Then CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFE_RETORNO = " & cStat & " WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                If Nr_Tela_NFe = 14 And frm_Chamou = "frm_Orcamentos_Gerar_Dados_Automaticos" Then CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFE_RETORNO = " & cStat & " WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                If Nr_Tela_NFe = 6 And frm_Chamou = "frm_Notas_Faturamento_Dinamico" Then CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFE_RETORNO = " & cStat & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                ' Screen 10 writes to TBL_NOTAS_EMITIDAS but takes its key from the grouped
                ' billing form, the same label that screen 2 uses.
                If Nr_Tela_NFe = 10 And frm_Chamou = "frm_Pedidos_Faturamento_Agrupado" Then CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET CD_STATUS_NFE_RETORNO = " & cStat & " WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)

                If Nr_Tela_NFe = 13 And frm_Chamou = "frm_Outras_Notas_Dinamico" Then CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET CD_STATUS_NFE_RETORNO = " & cStat & " WHERE CD_NOTA = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)

                If Nr_Tela_NFe = 15 And frm_Chamou = "frm_Orcamentos_Gerar_Dados_Automaticos" Then CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET CD_STATUS_NFE_RETORNO = " & cStat & " WHERE CD_NOTA = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

            End If

            ' Loading_Fim(False) runs after the status is written and before any message box is
            ' shown.
            Loading_Fim(False)

            ' Screens 8 and 9 have their own handling. Every other screen number, including 0,
            ' goes to Case Else.
            Select Case Nr_Tela_NFe
                ' Screen 8 shows the collected messages only when the code is 137. Any other code
                ' passes silently.
                Case 8

                    'Permitido cadastrar e reemitir Nota Fiscal com Status Uso Denegado, ajuste feito devido as parametrizações de SEFAZ de alguns Estados...
                    If cStat = 137 Then

                        MsgBox(ccStat, vbInformation, My.Application.Info.Title)

                    End If

                ' Screen 9 handles distribution replies and keeps a copy of the reply file in the
                ' Destinadas folder.
                Case 9

                    If System.IO.File.Exists(My.Application.Info.DirectoryPath + "\NFe\Destinadas\Retorno_WS_" & Codigo_Usuario & ".xml") Then
                        ' The old copy is removed first. File.Copy below does not overwrite, and
                        ' it would throw if the target were still there.
                        System.IO.File.Delete(My.Application.Info.DirectoryPath + "\NFe\Destinadas\Retorno_WS_" & Codigo_Usuario & ".xml")
                    End If

                    Select Case cStat
                        Case 137 'Não encontrado.

                            ' A code of 137 is passed on quietly through Erros and does not raise
                            ' a dialog.
                            Erros = ccStat

                        ' Code 138 needs no message, because the documents were already written
                        ' during the loop.
                        Case 138 'Encontrado.


                        Case Else

                            ' Any other code shows the full ccStat text as an error dialog.
                            MsgBox(ccStat, vbCritical, My.Application.Info.Title)

                    End Select

                    If System.IO.File.Exists(My.Application.Info.DirectoryPath + "\NFe\Retorno_WS_" & Codigo_Usuario & ".xml") Then
                        ' If the delete above failed, this copy throws because the target exists,
                        ' and the outer Catch reports the error.
                        System.IO.File.Copy(My.Application.Info.DirectoryPath + "\NFe\Retorno_WS_" & Codigo_Usuario & ".xml", My.Application.Info.DirectoryPath + "\NFe\Destinadas\Retorno_WS_" & Codigo_Usuario & ".xml")
                    End If

                Case Else

                    ' Screens 2, 6, 10, 14 and 15 skip these dialogs. They still get the denial
                    ' warning and the shared status variables below.
                    If Nr_Tela_NFe <> 2 And Nr_Tela_NFe <> 6 And Nr_Tela_NFe <> 10 And Nr_Tela_NFe <> 14 And Nr_Tela_NFe <> 15 Then

                        'Permitido cadastrar e reemitir Nota Fiscal com Status Uso Denegado, ajuste feito devido as parametrizações de SEFAZ de alguns Estados...
                        If cStat <= 112 Then

                            ' Codes 100 and 103 give no dialog, while other codes up to 112 give
                            ' an information dialog. For example, 104 gives an information dialog,
                            ' 100 gives none, and 204 goes to the error dialog below.
                            If cStat <> 103 And cStat <> 100 Then
                                MsgBox(ccStat, vbInformation, My.Application.Info.Title)
                            End If

                        Else

                            ' Codes above 112 show the collected text as an error.
                            MsgBox(ccStat, vbCritical, My.Application.Info.Title)

                        End If

                    End If

                    Select Case cStat

                        ' For codes 301, 302 and 110, every screen in this case gets a warning to
                        ' cancel the note and reverse its financial data.
                        Case 301, 302, 110

                            MsgBox("NOTA FISCAL COM USO DENEGADO!" + vbCrLf + "EFETUE O CANCELAMENTO DA NOTA FISCAL PRA ESTORNAR OS DADOS FINANCEIROS!", vbExclamation, My.Application.Info.Title)

                        Case Else

                    End Select

                    ' Only screens in Case Else publish the status text and code. Screens 8 and 9
                    ' leave both variables as they were.
                    Retorno_WS_Envio = ccStat
                    Cd_Status_Retorno_WS_Envio = cStat

            End Select

            ' The reader is Nothing here only if the download branch already closed it.
            If Not xmlRet Is Nothing Then

                xmlRet.Close()

            End If

            ' GravarMD5NFE runs last, and only when nothing above threw.
            GravarMD5NFE(Nr_Tela_NFe)

        Catch ex As Exception

            ' The writer may be unset or already closed, so any error from closing it is
            ' discarded.
            Try
                CaminhosArquivos.Close()
                CaminhosArquivos = Nothing
            Catch
            End Try

            ' Releases the reply file so the next call can delete and recreate it.
            If xmlRet IsNot Nothing Then xmlRet.Close()

            ' The error text gets the name of the current method added, so the report shows which
            ' step of the reply handling failed.
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Returns the trimmed text only when it is made up entirely of the digits 0 to 9. The caller
    ''' places it unquoted in SQL. For example, " 123 " returns "123", while "", "12.5" and "-1"
    ''' throw FormatException.
    ''' </summary>
    Private Function Numero_SQL(valor As String) As String
        ' Trim removes surrounding spaces first, so padding does not cause a rejection.
        Dim texto As String = Trim(valor)
        If texto = "" Then
            Throw New FormatException("Valor numérico inválido no retorno do WebService: " & valor)
        End If
        ' Every character is checked, so signs, decimal points and internal spaces all cause the
        ' exception.
        For Each c As Char In texto
            If c < "0"c OrElse c > "9"c Then
                Throw New FormatException("Valor numérico inválido no retorno do WebService: " & valor)
            End If
        Next
        ' The trimmed string is returned, not a number, so leading zeros are kept. For example,
        ' "007" stays "007".
        Return texto
    End Function

End Class
