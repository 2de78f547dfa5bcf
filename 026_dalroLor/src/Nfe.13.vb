' Reads the XML reply of an NF-e web service call and copies the returned fields into the database
' row of the note being processed. Ler_XML_RetornoWS saves the reply to a per-user file and
' streams it back with an XmlTextReader. It decides from the root element which kind of reply it
' is, and the Nr_Tela_NFe number picks both the table and the form label that holds the row key.
' Each status code and reason pair is collected into one message. That message feeds a message
' box, the shared fields Retorno_WS_Envio and Cd_Status_Retorno_WS_Envio, and a final status
' update before GravarMD5NFE runs. Texto_Sql and Valor_Numerico_Sql prepare values before they are
' placed in the SQL text.
Imports ADODB

Partial Public Class nfe
#Region "Métodos"

#Region "Shared"

    ''' <summary>
    ''' Takes the raw reply text and the screen number of the form that started the call. The screen
    ''' number is compared with eight fixed values (0, 1, 2, 6, 10, 13, 14, 15). Any other value
    ''' still reads the reply and shows the message, but writes nothing to the note tables.
    ''' Retorno_WS_Envio and Cd_Status_Retorno_WS_Envio are only set when the whole reading finishes
    ''' without an exception.
    ''' </summary>
    Public Sub Ler_XML_RetornoWS(ByVal Ds_Resposta_WS As String, ByVal Nr_Tela_NFe As Int64)
        ' Declared before the Try so the Catch block can close the file handle when reading fails
        ' part way through.
        Dim Reader As System.Xml.XmlTextReader = Nothing
        ' Any exception below stops the remaining reads and writes. This includes a
        ' FormatException from Valor_Numerico_Sql, a failed cast of a non-numeric status, or a
        ' database error. Updates already sent before the failure are not undone here.
        Try

            Dim Ds_Mensagem_Retorno_WS As String = ""
            ' Writer for the per-user copy of the reply. It is closed before the reader opens the
            ' same path, since the file must be fully written and released first.
            Dim Sw As IO.StreamWriter

            'Cria ou sobrescreve o arquivo onde o retorno será salvo.
            Sw = IO.File.CreateText(My.Application.Info.DirectoryPath & "\NFe\Retorno_WS_" & Codigo_Usuario & ".xml")

            'Grava a resposta no arquivo.
            Sw.Write(Ds_Resposta_WS)

            'Fecha o objeto Sw.
            Sw.Close()

            'Delay igual MS-DOS
            System.Threading.Thread.Sleep(200)

            'Abre o XML criado anteriormente
            Reader = New System.Xml.XmlTextReader(My.Application.Info.DirectoryPath & "\NFe\Retorno_WS_" & Codigo_Usuario & ".xml")

            ' Last status code read from any cStat element; it stays 0 when the reply has none. It
            ' drives the 100 check for receipt replies, the 102 check for inutilization, the icon
            ' of the message box and the final CD_STATUS_NFE_RETORNO update.
            Dim Cd_Status_WS As Integer = 0
            Dim Qt_Nota_Outras_Fiscais As Integer = 0
            ' Grows by one "code: reason" line per cStat and xMotivo pair, in reading order.
            ' Suppose a reply holds cStat 104 with reason A, then cStat 100 with reason B. The
            ' text ends as "104: A", CR, "100: B", CR, so the message box lists both levels.
            Dim Ds_Motivo_Retorno_WS As String = ""
            ' Holds only the most recent xMotivo. This is the text stored in DS_STATUS_RETORNO_NFE
            ' and passed to Validar_Status_Retorno_NFe.
            Dim Ds_XMotivo As String = ""
            ' Name of the reply root seen so far. Once set it stays set for the rest of the
            ' document, so every later node is handled by that reply's branch.
            Dim Ds_Interacao As String = ""
            ' Range, series, model and year of an inutilization reply are gathered here across
            ' loop passes. The insert that uses them only happens later, when nProt is reached.
            Dim Ni_NNF_Ini As Integer = 0
            Dim Ni_NNF_Fin As Integer = 0
            Dim Ds_Serie As String = ""
            Dim Ds_TMod As String = ""
            Dim Ds_Ano_Inutilizacao As String = ""
            ' Values already prepared for SQL, kept in locals so the same value can feed whichever
            ' of the eight screen-specific updates applies.
            Dim Ds_Tipo_Ambiente_Retorno As String = ""
            Dim Ds_Data_Hora_Retorno As String = ""
            Dim Ds_Versao_Aplicativo_Retorno As String = ""
            Dim Ds_Digest_Value As String = ""

            ' Read visits every node, whether start tag, end tag or whitespace, so each check
            ' below is tested against every node. ReadElementString leaves the reader on the node
            ' after the element it read. A check further down in the same pass therefore already
            ' sees that following node, and the next Read moves past it.
            Do While Reader.Read()

                ' The start and end tags of a root both carry its name, so these assignments run
                ' twice with the same value.
                If (Reader.Name = "retEnviNFe") Then Ds_Interacao = "retEnviNFe"
                If (Reader.Name = "retConsSitNFe") Then Ds_Interacao = "retConsSitNFe"
                If (Reader.Name = "retConsReciNFe") Then Ds_Interacao = "retConsReciNFe"
                If (Reader.Name = "retCancNFe") Then Ds_Interacao = "retCancNFe"
                If (Reader.Name = "retInutNFe") Then Ds_Interacao = "retInutNFe"
                If (Reader.Name = "retConsStatServ") Then Ds_Interacao = "retConsStatServ"
                If (Reader.Name = "retConsCad") Then Ds_Interacao = "retConsCad"

                ' Send reply: the receipt number nRec is the only field written to the row. The
                ' status lines are only collected for the message.
                If Ds_Interacao = "retEnviNFe" Then
                    'WS de Envio da NF-e
                    frm_Principal.st_Status.Text = "Aguarde... Lendo Retorno de Envio da NF-e."
                    ' DoEvents lets the status bar repaint, since the loop otherwise keeps the
                    ' form busy until it ends.
                    Application.DoEvents()

                    ' The receipt number must be digits only and is written without quotes, as a
                    ' numeric literal in NR_RECIBO_NFE.
                    If (Reader.Name = "nRec") Then
                        ' The status text changes before each write, so the user sees which field
                        ' is being stored if the update is slow.
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Número do Recibo da NF-e."
                        Application.DoEvents()

                        ' Screen map used by every update in this method. Screens 1, 2, 6 and 14
                        ' update TBL_NOTAS_FATURAMENTO by CD_LANCAMENTO; screens 0, 10, 13 and 15
                        ' update TBL_NOTAS_EMITIDAS by CD_NOTA. The row key is read from lbl_Cod
                        ' for 0 and 1 and from lbl_Codigo_Lancamento_NF for the others. Each If
                        ' compares with a different constant, so at most one update runs and
                        ' ReadElementString is called at most once.
                        If Nr_Tela_NFe = 0 Then
                            ' The matching form must still be open with its key shown, since the
                            ' row key is taken from its label text at this moment.
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET NR_RECIBO_NFE = " & Valor_Numerico_Sql(Reader.ReadElementString("nRec")) & " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
                        End If
                        If Nr_Tela_NFe = 1 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_RECIBO_NFE = " & Valor_Numerico_Sql(Reader.ReadElementString("nRec")) & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                        End If
                        If Nr_Tela_NFe = 2 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_RECIBO_NFE = " & Valor_Numerico_Sql(Reader.ReadElementString("nRec")) & " WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 14 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_RECIBO_NFE = " & Valor_Numerico_Sql(Reader.ReadElementString("nRec")) & " WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 6 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_RECIBO_NFE = " & Valor_Numerico_Sql(Reader.ReadElementString("nRec")) & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        ' Screens 2 and 10 both read frm_Pedidos_Faturamento_Agrupado, and 14 and
                        ' 15 both read frm_Orcamentos_Gerar_Dados_Automaticos. Only the number
                        ' decides whether the billing table or the issued-notes table is updated.
                        If Nr_Tela_NFe = 10 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_RECIBO_NFE = " & Valor_Numerico_Sql(Reader.ReadElementString("nRec")) & " WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 13 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_RECIBO_NFE = " & Valor_Numerico_Sql(Reader.ReadElementString("nRec")) & " WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 15 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_RECIBO_NFE = " & Valor_Numerico_Sql(Reader.ReadElementString("nRec")) & " WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If
                    End If

                    ' cStat is converted to Integer on assignment. A non-numeric value raises an
                    ' exception that ends the reading in the Catch block.
                    If (Reader.Name = "cStat") Then
                        Cd_Status_WS = Reader.ReadElementString("cStat")
                        ' The code and a colon open a line of the message; the matching xMotivo
                        ' completes it. For example, cStat 7 adds "7: " before its reason.
                        Ds_Motivo_Retorno_WS &= Cd_Status_WS & ": "
                    End If

                    If (Reader.Name = "xMotivo") Then
                        ' Each xMotivo replaces the previous one in Ds_XMotivo, while the message
                        ' keeps them all.
                        Ds_XMotivo = Reader.ReadElementString("xMotivo")
                        ' vbCr ends each pair, so several status levels appear on separate lines
                        ' in the message box.
                        Ds_Motivo_Retorno_WS &= Ds_XMotivo & vbCr
                    End If

                End If

                ' Situation query reply. Environment, application version, receipt time, protocol
                ' and digest are each written to the row as they are met, in document order.
                If Ds_Interacao = "retConsSitNFe" Then
                    'WS de Consulta da NF-e
                    frm_Principal.st_Status.Text = "Aguarde... Lendo Retorno de Consulta da NF-e."
                    Application.DoEvents()

                    If (Reader.Name = "tpAmb") Then
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Ambiente de Retorno da NF-e."
                        Application.DoEvents()

                        ' tpAmb goes through the digits-only check and is stored unquoted in
                        ' NR_AMBIENTE_NFE. An empty or non-digit value throws and skips everything
                        ' after it.
                        Ds_Tipo_Ambiente_Retorno = Valor_Numerico_Sql(Reader.ReadElementString("tpAmb"))
                        If Nr_Tela_NFe = 0 Then
                            Call CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_AMBIENTE_NFE = " & Ds_Tipo_Ambiente_Retorno & " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
                        End If
                        If Nr_Tela_NFe = 1 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_AMBIENTE_NFE = " & Ds_Tipo_Ambiente_Retorno & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                        End If
                        If Nr_Tela_NFe = 2 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_AMBIENTE_NFE = " & Ds_Tipo_Ambiente_Retorno & " WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 14 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_AMBIENTE_NFE = " & Ds_Tipo_Ambiente_Retorno & " WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 6 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_AMBIENTE_NFE = " & Ds_Tipo_Ambiente_Retorno & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 10 Then
                            Call CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS  SET NR_AMBIENTE_NFE = " & Ds_Tipo_Ambiente_Retorno & " WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 13 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_AMBIENTE_NFE = " & Ds_Tipo_Ambiente_Retorno & " WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 15 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_AMBIENTE_NFE = " & Ds_Tipo_Ambiente_Retorno & " WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If
                    End If

                    ' The version text is quoted, with its apostrophes doubled by Texto_Sql so the
                    ' literal stays closed.
                    If (Reader.Name = "verAplic") Then
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Versão de Retorno do Aplicativo NF-e."
                        Application.DoEvents()

                        Ds_Versao_Aplicativo_Retorno = Texto_Sql(Reader.ReadElementString("verAplic"))
                        If Nr_Tela_NFe = 0 Then
                            Call CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_VERSAO_NFE = '" & Ds_Versao_Aplicativo_Retorno & "' WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
                        End If
                        If Nr_Tela_NFe = 1 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE = '" & Ds_Versao_Aplicativo_Retorno & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                        End If
                        If Nr_Tela_NFe = 2 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE = '" & Ds_Versao_Aplicativo_Retorno & "' WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 14 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE = '" & Ds_Versao_Aplicativo_Retorno & "' WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 6 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE = '" & Ds_Versao_Aplicativo_Retorno & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 10 Then
                            Call CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS  SET DS_VERSAO_NFE = '" & Ds_Versao_Aplicativo_Retorno & "' WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 13 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_VERSAO_NFE = '" & Ds_Versao_Aplicativo_Retorno & "' WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 15 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_VERSAO_NFE = '" & Ds_Versao_Aplicativo_Retorno & "' WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If
                    End If

                    ' The receipt date goes to DT_PROTOCOLO_NFE of the note. The cancellation
                    ' branch writes the same element to a separate column.
                    If (Reader.Name = "dhRecbto") Then
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Data e Hora de Retorno do Recibo da NF-e."
                        Application.DoEvents()

                        ' Left keeps the first 19 characters. In the yyyy-mm-ddThh:mm:ss layout
                        ' that is the date and the time down to seconds, and nothing after. A
                        ' shorter value is kept whole.
                        Ds_Data_Hora_Retorno = Texto_Sql(Microsoft.VisualBasic.Left(Reader.ReadElementString("dhRecbto"), 19))
                        If Nr_Tela_NFe = 0 Then
                            ' The 'T' between date and time in dhRecbto becomes a space so CONVERT
                            ' can read the text. Style 102 expects the date in year, month, day
                            ' order. The UTC offset after the time was cut off when it was read.
                            Call CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Strings.Replace(Ds_Data_Hora_Retorno, "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
                        End If
                        If Nr_Tela_NFe = 1 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Strings.Replace(Ds_Data_Hora_Retorno, "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                        End If
                        If Nr_Tela_NFe = 2 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Strings.Replace(Ds_Data_Hora_Retorno, "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 14 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Strings.Replace(Ds_Data_Hora_Retorno, "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 6 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Strings.Replace(Ds_Data_Hora_Retorno, "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 10 Then
                            Call CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS  SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Strings.Replace(Ds_Data_Hora_Retorno, "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 13 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Strings.Replace(Ds_Data_Hora_Retorno, "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 15 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Strings.Replace(Ds_Data_Hora_Retorno, "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If
                    End If

                    ' Unlike verAplic and tpAmb, nProt is read inside the matching update itself.
                    ' The element is consumed only when the screen number matches; otherwise the
                    ' reader stays on it and the next Read steps into its content.
                    If (Reader.Name = "nProt") Then
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Protocolo de Retorno da NF-e."
                        Application.DoEvents()

                        ' The protocol is passed as a quoted literal, with apostrophes doubled by
                        ' Texto_Sql.
                        If Nr_Tela_NFe = 0 Then
                            Call CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_PROTOCOLO_NFE = '" & Texto_Sql(Reader.ReadElementString("nProt")) & "' WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
                        End If
                        If Nr_Tela_NFe = 1 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE = '" & Texto_Sql(Reader.ReadElementString("nProt")) & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                        End If
                        If Nr_Tela_NFe = 2 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE = '" & Texto_Sql(Reader.ReadElementString("nProt")) & "' WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 14 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE = '" & Texto_Sql(Reader.ReadElementString("nProt")) & "' WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 6 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE = '" & Texto_Sql(Reader.ReadElementString("nProt")) & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 10 Then
                            Call CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS  SET NR_PROTOCOLO_NFE = '" & Texto_Sql(Reader.ReadElementString("nProt")) & "' WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 13 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_PROTOCOLO_NFE = '" & Texto_Sql(Reader.ReadElementString("nProt")) & "' WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 15 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_PROTOCOLO_NFE = '" & Texto_Sql(Reader.ReadElementString("nProt")) & "' WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If

                    End If

                    ' digVal is copied into DS_DIGEST_VALUE_NFE unchanged, apart from doubled
                    ' apostrophes.
                    If (Reader.Name = "digVal") Then
                        frm_Principal.st_Status.Text = "Aguarde... Gravando 'digVal' de Retorno da NF-e."
                        Application.DoEvents()

                        ' Reading it into a local first means the element is consumed even when no
                        ' screen number matches.
                        Ds_Digest_Value = Texto_Sql(Reader.ReadElementString("digVal"))
                        If Nr_Tela_NFe = 0 Then
                            Call CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_DIGEST_VALUE_NFE = '" & Ds_Digest_Value & "' WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
                        End If
                        If Nr_Tela_NFe = 1 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_DIGEST_VALUE_NFE = '" & Ds_Digest_Value & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                        End If
                        If Nr_Tela_NFe = 2 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_DIGEST_VALUE_NFE = '" & Ds_Digest_Value & "' WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 14 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_DIGEST_VALUE_NFE = '" & Ds_Digest_Value & "' WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 6 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_DIGEST_VALUE_NFE = '" & Ds_Digest_Value & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 10 Then
                            Call CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS  SET DS_DIGEST_VALUE_NFE = '" & Ds_Digest_Value & "' WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 13 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_DIGEST_VALUE_NFE = '" & Ds_Digest_Value & "' WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 15 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_DIGEST_VALUE_NFE = '" & Ds_Digest_Value & "' WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If
                    End If

                    ' Status lines are collected here too. For this reply the status has no column
                    ' of its own beyond the final CD_STATUS_NFE_RETORNO update after the loop.
                    If (Reader.Name = "cStat") Then
                        Cd_Status_WS = Reader.ReadElementString("cStat")
                        Ds_Motivo_Retorno_WS &= Cd_Status_WS & ": "
                    End If

                    If (Reader.Name = "xMotivo") Then
                        Ds_XMotivo = Reader.ReadElementString("xMotivo")
                        Ds_Motivo_Retorno_WS &= Ds_XMotivo & vbCr
                    End If

                End If

                ' Receipt query reply: it repeats the situation-query writes and also stores the
                ' reason text, as described at the status-100 test below.
                If Ds_Interacao = "retConsReciNFe" Then
                    'WS de Consulta do Recibo da NF-e
                    frm_Principal.st_Status.Text = "Aguarde... Lendo Retorno do Recibo da NF-e."
                    Application.DoEvents()

                    ' The same columns as in the situation query are written here, so whichever
                    ' reply is read last leaves its values in the row.
                    If (Reader.Name = "tpAmb") Then
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Ambiente de Retorno da NF-e."
                        Application.DoEvents()

                        Ds_Tipo_Ambiente_Retorno = Valor_Numerico_Sql(Reader.ReadElementString("tpAmb"))
                        If Nr_Tela_NFe = 0 Then
                            Call CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_AMBIENTE_NFE = " & Ds_Tipo_Ambiente_Retorno & " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
                        End If
                        If Nr_Tela_NFe = 1 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_AMBIENTE_NFE = " & Ds_Tipo_Ambiente_Retorno & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                        End If
                        If Nr_Tela_NFe = 2 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_AMBIENTE_NFE = " & Ds_Tipo_Ambiente_Retorno & " WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 14 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_AMBIENTE_NFE = " & Ds_Tipo_Ambiente_Retorno & " WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 6 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_AMBIENTE_NFE = " & Ds_Tipo_Ambiente_Retorno & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 10 Then
                            Call CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS  SET NR_AMBIENTE_NFE = " & Ds_Tipo_Ambiente_Retorno & " WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 13 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_AMBIENTE_NFE = " & Ds_Tipo_Ambiente_Retorno & " WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 15 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_AMBIENTE_NFE = " & Ds_Tipo_Ambiente_Retorno & " WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If
                    End If

                    If (Reader.Name = "verAplic") Then
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Versão de Retorno do Aplicativo NF-e."
                        Application.DoEvents()

                        Ds_Versao_Aplicativo_Retorno = Texto_Sql(Reader.ReadElementString("verAplic"))
                        If Nr_Tela_NFe = 0 Then
                            Call CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_VERSAO_NFE = '" & Ds_Versao_Aplicativo_Retorno & "' WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
                        End If
                        If Nr_Tela_NFe = 1 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE = '" & Ds_Versao_Aplicativo_Retorno & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                        End If
                        If Nr_Tela_NFe = 2 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE = '" & Ds_Versao_Aplicativo_Retorno & "' WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 14 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE = '" & Ds_Versao_Aplicativo_Retorno & "' WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 6 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE = '" & Ds_Versao_Aplicativo_Retorno & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 10 Then
                            Call CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS  SET DS_VERSAO_NFE = '" & Ds_Versao_Aplicativo_Retorno & "' WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 13 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_VERSAO_NFE = '" & Ds_Versao_Aplicativo_Retorno & "' WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 15 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_VERSAO_NFE = '" & Ds_Versao_Aplicativo_Retorno & "' WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If
                    End If

                    If (Reader.Name = "dhRecbto") Then
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Data e Hora de Retorno do Recibo da NF-e."
                        Application.DoEvents()

                        Ds_Data_Hora_Retorno = Texto_Sql(Microsoft.VisualBasic.Left(Reader.ReadElementString("dhRecbto"), 19))
                        If Nr_Tela_NFe = 0 Then
                            Call CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Strings.Replace(Ds_Data_Hora_Retorno, "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
                        End If
                        If Nr_Tela_NFe = 1 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Strings.Replace(Ds_Data_Hora_Retorno, "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                        End If
                        If Nr_Tela_NFe = 2 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Strings.Replace(Ds_Data_Hora_Retorno, "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 14 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Strings.Replace(Ds_Data_Hora_Retorno, "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 6 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Strings.Replace(Ds_Data_Hora_Retorno, "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 10 Then
                            Call CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS  SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Strings.Replace(Ds_Data_Hora_Retorno, "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 13 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Strings.Replace(Ds_Data_Hora_Retorno, "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 15 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Strings.Replace(Ds_Data_Hora_Retorno, "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If
                    End If

                    If (Reader.Name = "nProt") Then
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Protocolo de Retorno da NF-e."
                        Application.DoEvents()

                        If Nr_Tela_NFe = 0 Then
                            Call CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_PROTOCOLO_NFE = '" & Texto_Sql(Reader.ReadElementString("nProt")) & "' WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
                        End If
                        If Nr_Tela_NFe = 1 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE = '" & Texto_Sql(Reader.ReadElementString("nProt")) & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                        End If
                        If Nr_Tela_NFe = 2 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE = '" & Texto_Sql(Reader.ReadElementString("nProt")) & "' WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 14 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE = '" & Texto_Sql(Reader.ReadElementString("nProt")) & "' WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 6 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE = '" & Texto_Sql(Reader.ReadElementString("nProt")) & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 10 Then
                            Call CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS  SET NR_PROTOCOLO_NFE = '" & Texto_Sql(Reader.ReadElementString("nProt")) & "' WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 13 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_PROTOCOLO_NFE = '" & Texto_Sql(Reader.ReadElementString("nProt")) & "' WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 15 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_PROTOCOLO_NFE = '" & Texto_Sql(Reader.ReadElementString("nProt")) & "' WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If
                    End If

                    ' Here digVal is read inside each update, the same way nProt is read.
                    If (Reader.Name = "digVal") Then
                        frm_Principal.st_Status.Text = "Aguarde... Gravando 'digVal' de Retorno da NF-e."
                        Application.DoEvents()

                        If Nr_Tela_NFe = 0 Then
                            Call CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_DIGEST_VALUE_NFE = '" & Texto_Sql(Reader.ReadElementString("digVal")) & "' WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
                        End If
                        If Nr_Tela_NFe = 1 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_DIGEST_VALUE_NFE = '" & Texto_Sql(Reader.ReadElementString("digVal")) & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                        End If
                        If Nr_Tela_NFe = 2 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_DIGEST_VALUE_NFE = '" & Texto_Sql(Reader.ReadElementString("digVal")) & "' WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 14 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_DIGEST_VALUE_NFE = '" & Texto_Sql(Reader.ReadElementString("digVal")) & "' WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 6 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_DIGEST_VALUE_NFE = '" & Texto_Sql(Reader.ReadElementString("digVal")) & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 10 Then
                            Call CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS  SET DS_DIGEST_VALUE_NFE = '" & Texto_Sql(Reader.ReadElementString("digVal")) & "' WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 13 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_DIGEST_VALUE_NFE = '" & Texto_Sql(Reader.ReadElementString("digVal")) & "' WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 15 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_DIGEST_VALUE_NFE = '" & Texto_Sql(Reader.ReadElementString("digVal")) & "' WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If
                    End If

                    ' Each cStat replaces the previous one, so after the loop Cd_Status_WS holds
                    ' the last status in the document while the message keeps all of them.
                    If (Reader.Name = "cStat") Then
                        Cd_Status_WS = Reader.ReadElementString("cStat")
                        Ds_Motivo_Retorno_WS &= Cd_Status_WS & ": "
                    End If

                    If (Reader.Name = "xMotivo") Then
                        Ds_XMotivo = Reader.ReadElementString("xMotivo")
                        Ds_Motivo_Retorno_WS &= Ds_XMotivo & vbCr
                    End If

                    ' This test sits outside any element check, so it runs on every node read
                    ' after the root. Each run writes DS_STATUS_RETORNO_NFE with the current
                    ' Ds_XMotivo, so the column ends up holding the last reason read. Before the
                    ' first xMotivo, the value written is empty. After reasons A then B, the final
                    ' write stores B. Apostrophes are removed rather than doubled, so a reason
                    ' containing one is stored without it.
                    If Cd_Status_WS = 100 Then
                        If Nr_Tela_NFe = 0 Then
                            Call CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_STATUS_RETORNO_NFE = '" & Strings.Replace(Ds_XMotivo, "'", "") & "' WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
                        End If
                        If Nr_Tela_NFe = 1 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_STATUS_RETORNO_NFE = '" & Strings.Replace(Ds_XMotivo, "'", "") & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                        End If
                        If Nr_Tela_NFe = 2 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_STATUS_RETORNO_NFE = '" & Strings.Replace(Ds_XMotivo, "'", "") & "' WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 14 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_STATUS_RETORNO_NFE = '" & Strings.Replace(Ds_XMotivo, "'", "") & "' WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 6 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_STATUS_RETORNO_NFE = '" & Strings.Replace(Ds_XMotivo, "'", "") & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 10 Then
                            Call CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS  SET DS_STATUS_RETORNO_NFE = '" & Strings.Replace(Ds_XMotivo, "'", "") & "' WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 13 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_STATUS_RETORNO_NFE = '" & Strings.Replace(Ds_XMotivo, "'", "") & "' WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 15 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_STATUS_RETORNO_NFE = '" & Strings.Replace(Ds_XMotivo, "'", "") & "' WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If
                    Else
                        ' The Else branch sends the same statements, so the stored reason does not
                        ' depend on the status being 100.
                        If Nr_Tela_NFe = 0 Then
                            Call CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_STATUS_RETORNO_NFE = '" & Strings.Replace(Ds_XMotivo, "'", "") & "' WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
                        End If
                        If Nr_Tela_NFe = 1 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_STATUS_RETORNO_NFE = '" & Strings.Replace(Ds_XMotivo, "'", "") & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                        End If
                        If Nr_Tela_NFe = 2 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_STATUS_RETORNO_NFE = '" & Strings.Replace(Ds_XMotivo, "'", "") & "' WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 14 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_STATUS_RETORNO_NFE = '" & Strings.Replace(Ds_XMotivo, "'", "") & "' WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 6 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_STATUS_RETORNO_NFE = '" & Strings.Replace(Ds_XMotivo, "'", "") & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 10 Then
                            Call CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS  SET DS_STATUS_RETORNO_NFE = '" & Strings.Replace(Ds_XMotivo, "'", "") & "' WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 13 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_STATUS_RETORNO_NFE = '" & Strings.Replace(Ds_XMotivo, "'", "") & "' WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 15 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_STATUS_RETORNO_NFE = '" & Strings.Replace(Ds_XMotivo, "'", "") & "' WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If
                    End If

                End If

                ' Cancel reply: its version, date and protocol go to the _CANCELAMENTO columns.
                ' The authorization data stored earlier in the non-cancel columns is left as it
                ' was.
                If Ds_Interacao = "retCancNFe" Then
                    'WS de Cancelamento de NF-e
                    frm_Principal.st_Status.Text = "Aguarde... Lendo Retorno do Cancelamento da NF-e."
                    Application.DoEvents()

                    If (Reader.Name = "verAplic") Then
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Versão de Retorno do Aplicativo NF-e."
                        Application.DoEvents()

                        Ds_Versao_Aplicativo_Retorno = Texto_Sql(Reader.ReadElementString("verAplic"))
                        If Nr_Tela_NFe = 0 Then
                            Call CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_VERSAO_NFE_CANCELAMENTO = '" & Ds_Versao_Aplicativo_Retorno & "' WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
                        End If
                        If Nr_Tela_NFe = 1 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE_CANCELAMENTO = '" & Ds_Versao_Aplicativo_Retorno & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                        End If
                        If Nr_Tela_NFe = 2 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE_CANCELAMENTO = '" & Ds_Versao_Aplicativo_Retorno & "' WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 14 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE_CANCELAMENTO = '" & Ds_Versao_Aplicativo_Retorno & "' WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 6 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_VERSAO_NFE_CANCELAMENTO = '" & Ds_Versao_Aplicativo_Retorno & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 10 Then
                            Call CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS  SET DS_VERSAO_NFE_CANCELAMENTO = '" & Ds_Versao_Aplicativo_Retorno & "' WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 13 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_VERSAO_NFE_CANCELAMENTO = '" & Ds_Versao_Aplicativo_Retorno & "' WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 15 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DS_VERSAO_NFE_CANCELAMENTO = '" & Ds_Versao_Aplicativo_Retorno & "' WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If
                    End If

                    If (Reader.Name = "cStat") Then
                        Cd_Status_WS = Reader.ReadElementString("cStat")
                        Ds_Motivo_Retorno_WS &= Cd_Status_WS & ": "
                    End If

                    ' Cancellation collects status text for the message only; this branch writes
                    ' no DS_STATUS_RETORNO_NFE.
                    If (Reader.Name = "xMotivo") Then

                        Ds_XMotivo = Reader.ReadElementString("xMotivo")
                        Ds_Motivo_Retorno_WS &= Ds_XMotivo & vbCr

                    End If

                    'Data e hora de retorno
                    If (Reader.Name = "dhRecbto") Then
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Data e Hora de Retorno do Recibo da NF-e."
                        Application.DoEvents()

                        ' Same 19-character cut and T replacement as the receipt date, stored in
                        ' DT_PROTOCOLO_NFE_CANCELAMENTO.
                        Ds_Data_Hora_Retorno = Texto_Sql(Microsoft.VisualBasic.Left(Reader.ReadElementString("dhRecbto"), 19))
                        If Nr_Tela_NFe = 0 Then
                            Call CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Strings.Replace(Ds_Data_Hora_Retorno, "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
                        End If
                        If Nr_Tela_NFe = 1 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Strings.Replace(Ds_Data_Hora_Retorno, "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                        End If
                        If Nr_Tela_NFe = 2 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Strings.Replace(Ds_Data_Hora_Retorno, "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 14 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Strings.Replace(Ds_Data_Hora_Retorno, "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 6 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Strings.Replace(Ds_Data_Hora_Retorno, "T", " ") & "', 102) WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 10 Then
                            Call CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS  SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Strings.Replace(Ds_Data_Hora_Retorno, "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 13 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Strings.Replace(Ds_Data_Hora_Retorno, "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 15 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Strings.Replace(Ds_Data_Hora_Retorno, "T", " ") & "', 102) WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If
                    End If

                    ' The cancellation protocol gets its own column; NR_PROTOCOLO_NFE is not
                    ' touched by this reply.
                    If (Reader.Name = "nProt") Then
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Protocolo de Retorno da NF-e."
                        Application.DoEvents()

                        If Nr_Tela_NFe = 0 Then
                            Call CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Texto_Sql(Reader.ReadElementString("nProt")) & "' WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
                        End If
                        If Nr_Tela_NFe = 1 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Texto_Sql(Reader.ReadElementString("nProt")) & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                        End If
                        If Nr_Tela_NFe = 2 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Texto_Sql(Reader.ReadElementString("nProt")) & "' WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 14 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Texto_Sql(Reader.ReadElementString("nProt")) & "' WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 6 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Texto_Sql(Reader.ReadElementString("nProt")) & "' WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 10 Then
                            Call CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS  SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Texto_Sql(Reader.ReadElementString("nProt")) & "' WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 13 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Texto_Sql(Reader.ReadElementString("nProt")) & "' WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                        End If
                        If Nr_Tela_NFe = 15 Then
                            Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Texto_Sql(Reader.ReadElementString("nProt")) & "' WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                        End If
                    End If

                End If

                ' Inutilization reply: fields are only held in locals until the protocol arrives,
                ' and nothing is written to the note tables.
                If Ds_Interacao = "retInutNFe" Then
                    'WS de Inutilização de NF-e
                    frm_Principal.st_Status.Text = "Aguarde... Lendo Retorno de Inutilização da NF-e."
                    Application.DoEvents()

                    If (Reader.Name = "cStat") Then
                        Cd_Status_WS = Reader.ReadElementString("cStat")
                        Ds_Motivo_Retorno_WS &= Cd_Status_WS & ": "
                    End If

                    If (Reader.Name = "xMotivo") Then
                        Ds_XMotivo = Reader.ReadElementString("xMotivo")
                        Ds_Motivo_Retorno_WS &= Ds_XMotivo & vbCr
                    End If

                    ' mod and serie are inserted as quoted text, so only their apostrophes are
                    ' handled.
                    If (Reader.Name = "mod") Then
                        Ds_TMod = Texto_Sql(Reader.ReadElementString("mod"))
                    End If

                    If (Reader.Name = "serie") Then
                        Ds_Serie = Texto_Sql(Reader.ReadElementString("serie"))
                    End If

                    ' The range bounds are converted to Integer on assignment and placed unquoted
                    ' in the insert. They stay 0 if their elements do not come before nProt.
                    If (Reader.Name = "nNFIni") Then
                        Ni_NNF_Ini = Reader.ReadElementString("nNFIni")
                    End If

                    If (Reader.Name = "nNFFin") Then
                        Ni_NNF_Fin = Reader.ReadElementString("nNFFin")
                    End If

                    ' The year goes through the digits-only check, so an empty ano element throws.
                    ' If the element never appears, the local stays an empty string.
                    If (Reader.Name = "ano") Then
                        Ds_Ano_Inutilizacao = Valor_Numerico_Sql(Reader.ReadElementString("ano"))
                    End If

                    ' A row is inserted only when a 102 status has been read before nProt in the
                    ' document. With any other status, or with nProt coming first, no row is
                    ' inserted.
                    If Cd_Status_WS = 102 Then
                        If (Reader.Name = "nProt") Then
                            frm_Principal.st_Status.Text = "Aguarde... Gravando dados de Retorno da Inutilização da NF-e"
                            Application.DoEvents()

                            ' Inserts one row per protocol. The current user is recorded in both
                            ' user columns, GETDATE() stamps the time, and the justification comes
                            ' from the inutilization form with apostrophes doubled. That form must
                            ' therefore be open.
                            Call CnBanco.Execute("INSERT INTO TBL_NFE_INUTILIZADAS (NR_ANO,         CD_USUARIO,             CD_USUARIOAT,       DT_ATUALIZACAO, DS_JUSTIFICATIVA,                                      DS_MODELO,        DS_SERIE,        NR_PROTOCOLO,                               NR_INICIAL,         NR_FINAL) VALUES                       (" & Ds_Ano_Inutilizacao & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", GETDATE(), '" & Replace(frm_Nfe_Inutilizacao.txt_Justificativa.Text, "'", "''") & "', '" & Ds_TMod & "', '" & Ds_Serie & "', '" & Texto_Sql(Reader.ReadElementString("nProt")) & "', " & Ni_NNF_Ini & ", " & Ni_NNF_Fin & ")")

                            ' Called right after the insert, with no other database write from
                            ' this method between them.
                            Codigo_Pesquisado = Busca_Identity("TBL_NFE_INUTILIZADAS")
                        End If
                    End If

                End If

                ' Service status replies only contribute status lines to the message and write
                ' nothing to the database.
                If Ds_Interacao = "retConsStatServ" Then
                    'WS de Status de Serviço da NF-e
                    frm_Principal.st_Status.Text = "Aguarde... Lendo Retorno de Status de Serviço da NF-e."
                    Application.DoEvents()

                    If (Reader.Name = "cStat") Then
                        Cd_Status_WS = Reader.ReadElementString("cStat")
                        Ds_Motivo_Retorno_WS &= Cd_Status_WS & ": "
                    End If

                    If (Reader.Name = "xMotivo") Then
                        Ds_XMotivo = Reader.ReadElementString("xMotivo")
                        Ds_Motivo_Retorno_WS &= Ds_XMotivo & vbCr
                    End If

                End If

                ' Registration query replies are handled like service status replies: status lines
                ' only, no database writes.
                If Ds_Interacao = "retConsCad" Then
                    'WS de Consulta de Cadastro do SEFAZ
                    frm_Principal.st_Status.Text = "Aguarde... Lendo Retorno de Envio da NF-e."
                    Application.DoEvents()

                    If (Reader.Name = "cStat") Then
                        Cd_Status_WS = Reader.ReadElementString("cStat")
                        Ds_Motivo_Retorno_WS &= Cd_Status_WS & ": "
                    End If

                    If (Reader.Name = "xMotivo") Then
                        Ds_XMotivo = Reader.ReadElementString("xMotivo")
                        Ds_Motivo_Retorno_WS &= Ds_XMotivo & vbCr
                    End If

                End If

            Loop

            ' Cd_Status_WS is an Integer, so this test passes whenever the loop completes. A reply
            ' without cStat arrives here with 0.
            If IsNumeric(Cd_Status_WS) Then
                ' Receives the final status and the last reason, after every field write in the
                ' loop has been sent.
                Call Validar_Status_Retorno_NFe(Cd_Status_WS, Ds_XMotivo)

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Status de Retorno da NF-e."
                Application.DoEvents()

                ' The status is written only when the screen number and the frm_Chamou name agree.
                ' If they do not, the row keeps its previous CD_STATUS_NFE_RETORNO even though the
                ' loop may have written other fields.
                If Nr_Tela_NFe = 0 And frm_Chamou = "frm_Outras_Notas" Then Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET CD_STATUS_NFE_RETORNO = " & Cd_Status_WS & " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
                If Nr_Tela_NFe = 1 And frm_Chamou = "frm_Notas_Faturamento" Then Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFE_RETORNO = " & Cd_Status_WS & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
                If Nr_Tela_NFe = 2 And frm_Chamou = "frm_Pedidos_Faturamento_Agrupado" Then Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFE_RETORNO = " & Cd_Status_WS & " WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                If Nr_Tela_NFe = 14 And frm_Chamou = "frm_Orcamentos_Gerar_Dados_Automaticos" Then Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFE_RETORNO = " & Cd_Status_WS & " WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
                If Nr_Tela_NFe = 6 And frm_Chamou = "frm_Notas_Faturamento_Dinamico" Then Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS_NFE_RETORNO = " & Cd_Status_WS & " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                ' Screens 2 and 10 both expect frm_Pedidos_Faturamento_Agrupado as caller, and 14
                ' and 15 both expect frm_Orcamentos_Gerar_Dados_Automaticos. The number alone
                ' picks the table.
                If Nr_Tela_NFe = 10 And frm_Chamou = "frm_Pedidos_Faturamento_Agrupado" Then Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    SET CD_STATUS_NFE_RETORNO = " & Cd_Status_WS & " WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
                If Nr_Tela_NFe = 13 And frm_Chamou = "frm_Outras_Notas_Dinamico" Then Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET CD_STATUS_NFE_RETORNO = " & Cd_Status_WS & " WHERE CD_NOTA = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
                If Nr_Tela_NFe = 15 And frm_Chamou = "frm_Orcamentos_Gerar_Dados_Automaticos" Then Call CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET CD_STATUS_NFE_RETORNO = " & Cd_Status_WS & " WHERE CD_NOTA = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)

            End If

            ' Runs before the modal message box, so it does not wait for the user to close that
            ' box.
            Call Procedures.Loading_Fim(False)

            ' Screens 2, 6, 10, 14 and 15 get no message box. For them the outcome is left only in
            ' the shared fields set below.
            If Nr_Tela_NFe <> 2 And Nr_Tela_NFe <> 6 And Nr_Tela_NFe <> 10 And Nr_Tela_NFe <> 14 And Nr_Tela_NFe <> 15 Then

                ' Status 112 or lower gets the information icon; higher values get the critical
                ' one. Example: 100 or 0 shows information, 113 shows critical.
                If Cd_Status_WS <= 112 Then
                    MsgBox(Ds_Motivo_Retorno_WS, vbInformation, My.Application.Info.Title)
                Else
                    MsgBox(Ds_Motivo_Retorno_WS, vbCritical, My.Application.Info.Title)
                End If

            End If

            ' Set after the message box, with the full accumulated message. Neither field is
            ' updated when an exception occurs.
            Retorno_WS_Envio = Ds_Motivo_Retorno_WS
            ' The final code is exposed as text, for example 100 becomes "100" and a reply with no
            ' cStat gives "0".
            Cd_Status_Retorno_WS_Envio = CStr(Cd_Status_WS)
            ' The reader is closed before GravarMD5NFE, so the reply file is no longer held open
            ' when it runs.
            Reader.Close()

            ' Runs only when the reply was read without an exception, and with the same screen
            ' number.
            Call GravarMD5NFE(Nr_Tela_NFe)

        Catch ex As Exception
            ' Reader is Nothing when the failure happens before it is created, for example while
            ' writing the reply file.
            If Reader IsNot Nothing Then Reader.Close()
            ' The method name is appended to the error text for Trata_Erros. On this path the
            ' shared result fields and GravarMD5NFE are skipped.
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Turns a value into the inside of a quoted SQL literal: Nothing becomes an empty string and
    ''' each apostrophe is doubled, so O'B becomes O''B. The caller still supplies the surrounding
    ''' quotes.
    ''' </summary>
    Private Function Texto_Sql(ByVal Ds_Valor As String) As String
        If Ds_Valor Is Nothing Then Return ""
        Return Ds_Valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Accepts only unsigned decimal digits and returns them trimmed, so the result can be placed
    ''' in SQL without quotes. Example: " 42 " returns "42", while "-1", "1.5" and "" throw
    ''' FormatException, which the caller's Catch reports.
    ''' </summary>
    Private Function Valor_Numerico_Sql(ByVal Ds_Valor As String) As String
        ' Nothing is treated as an empty string, which then fails the length check.
        Ds_Valor = If(Ds_Valor, "").Trim()
        If Ds_Valor.Length = 0 Then Throw New FormatException("Valor numérico inválido no retorno da NF-e.")
        For Each Ch As Char In Ds_Valor
            ' Only characters from 0 to 9 pass, so signs, separators and spaces between digits all
            ' throw.
            If Ch < "0"c OrElse Ch > "9"c Then Throw New FormatException("Valor numérico inválido no retorno da NF-e.")
        Next
        ' The trimmed text is returned rather than a parsed number, so a value such as 007 keeps
        ' its leading zeros.
        Return Ds_Valor
    End Function

#End Region

#End Region

End Class
