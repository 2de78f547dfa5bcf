' Saves the XML answer of an NF-e web-service call to a per-user file under the application
' folder, then reads it back node by node. From a retConsSitNFe answer it takes five values
' (tpAmb, verAplic, dhRecbto, nProt, digVal) and writes each one into a row of TBL_NOTAS_EMITIDAS
' or TBL_NOTAS_FATURAMENTO. The Nr_Tela_NFe code picks the table, and the row key is read from a
' label on the matching form. Progress is shown on frm_Principal's status label, with DoEvents so
' the window repaints during the loop. Once the reader is closed, GravarMD5NFE runs with the same
' screen code, unless an exception has already sent control to Trata_Erros.
Imports System.IO
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports System.Xml
Imports System.Management


Partial Public Class nfe

    ''' <summary>
    ''' Ds_Resposta_WS is the raw XML text returned by the service, and Nr_Tela_NFe selects where
    ''' its values go. The codes handled are 0, 1, 2, 6, 10, 11, 12, 13, 14 and 15. For any other
    ''' code the whole document is still read and GravarMD5NFE still runs, but no row is updated
    ''' here.
    ''' </summary>
    Public Sub Ler_XML_Consulta_Rapida(ByVal Ds_Resposta_WS As String, ByVal Nr_Tela_NFe As Int64)

        ' This outer handler covers the file write as well as the parsing and the database
        ' updates. On any failure the message goes to Trata_Erros and the method returns without
        ' raising.
        Try

            ' The response is put on disk first, so the XmlTextReader below parses the file rather
            ' than the string.
            Dim XML_Resposta As StreamWriter

            ' File.CreateText creates or overwrites the file, so each call replaces the response
            ' saved earlier for the same Codigo_Usuario. The NFe subfolder must already exist
            ' under the executable's folder; if it does not, the call throws and the outer handler
            ' reports it.
            XML_Resposta = File.CreateText(My.Application.Info.DirectoryPath & "\NFe\Retorno_WS_" & [Codigo_Usuario] & ".xml")
            XML_Resposta.Write(Ds_Resposta_WS)
            ' Closing flushes the text to disk and releases the file before the reader below opens
            ' the same path.
            XML_Resposta.Close()

            ' Pauses 200 ms between releasing the file and reopening it for reading.
            System.Threading.Thread.Sleep(200)

            ' The path is built exactly as above, so the reader opens the file just written for
            ' this user.
            Dim Arqs_Xml As XmlTextReader = New XmlTextReader(My.Application.Info.DirectoryPath & "\NFe\Retorno_WS_" & [Codigo_Usuario] & ".xml")
            ' With no resolver, external DTDs and entities referenced by the response are not
            ' fetched during parsing.
            Arqs_Xml.XmlResolver = Nothing

            ' These locals hold the last value read for each field. They are set inside the loop
            ' and are used only to build the UPDATE statements.
            Dim Ds_Versao_NFE As String = ""
            Dim Nr_Protocolo_NFE As String = ""
            Dim Dt_Protocolo_NFE As String = ""
            Dim Nr_Tipo_Ambiente_NFe As String = ""

            Dim Ds_DigestValue_NFe As String = ""

            ' Tp_Nota_NFe records which of the six response roots was seen last. It is not reset
            ' between nodes, so once retConsSitNFe is met, every later node, nested or not, is
            ' treated as part of that answer until another of the six names appears.
            Dim Tp_Nota_NFe As String = ""


            ' The inner Try/Finally closes the reader, and with it the file handle, even when a
            ' read, a conversion or an UPDATE throws. The exception still reaches the outer Catch.
            Try

            ' Read visits every node in document order, including end tags and whitespace. Name is
            ' the qualified name of the current node, so the root checks below also match the
            ' closing tag of a root, which just sets the same value again.
            Do While Arqs_Xml.Read

                ' The six root checks are independent Ifs. A node matches at most one name, and a
                ' node that matches none leaves Tp_Nota_NFe unchanged.
                If Arqs_Xml.Name = "retEnviNFe" Then

                    Tp_Nota_NFe = "retEnviNFe"

                End If

                If Arqs_Xml.Name = "retConsSitNFe" Then

                    Tp_Nota_NFe = "retConsSitNFe"

                End If

                If Arqs_Xml.Name = "retConsReciNFe" Then

                    Tp_Nota_NFe = "retConsReciNFe"

                End If

                If Arqs_Xml.Name = "retCancNFe" Then

                    Tp_Nota_NFe = "retCancNFe"

                End If

                If Arqs_Xml.Name = "retInutNFe" Then

                    Tp_Nota_NFe = "retInutNFe"

                End If

                If Arqs_Xml.Name = "retConsStatServ" Then

                    Tp_Nota_NFe = "retConsStatServ"

                End If

                ' Only a retConsSitNFe answer is stored. For the other five roots the nodes are
                ' read and ignored, so such a response changes no rows here before GravarMD5NFE
                ' runs.
                If Tp_Nota_NFe = "retConsSitNFe" Then

                    ' This status text and the DoEvents call run for every node inside the answer,
                    ' not only for the five stored elements.
                    frm_Principal.st_Status.Text = "Aguarde... Lendo Retorno de Consulta da NF-e."
                    ' DoEvents processes pending window messages, so the label repaints and other
                    ' UI events can run in the middle of the parse.
                    System.Windows.Forms.Application.DoEvents()

                    ' The five element checks run one after another in this order.
                    ' ReadElementString returns the element's text and leaves the reader on the
                    ' node after its end tag. A later check in the same pass therefore tests that
                    ' following node, and it can act on the next sibling when no whitespace
                    ' separates the two.
                    If Arqs_Xml.Name = "tpAmb" Then

                        ' Each stored field shows its own status text just before it is read and
                        ' written.
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Ambiente de Retorno do NF-e."
                        System.Windows.Forms.Application.DoEvents()

                        ' tpAmb goes through CLng, so only an integer reaches the unquoted SQL
                        ' value. Text such as "2" is written as 2, while non-numeric text raises
                        ' an InvalidCastException that ends the loop and skips GravarMD5NFE.
                        Nr_Tipo_Ambiente_NFe = CStr(CLng(Arqs_Xml.ReadElementString("tpAmb")))

                        ' Codes 0, 10, 12, 13 and 15 write TBL_NOTAS_EMITIDAS keyed by CD_NOTA;
                        ' codes 1, 2, 6, 11 and 14 write TBL_NOTAS_FATURAMENTO keyed by
                        ' CD_LANCAMENTO. All five fields repeat the same mapping, and codes 2 and
                        ' 10, 11 and 12, and 14 and 15 share one form's label while targeting
                        ' different tables.
                        If [Nr_Tela_NFe] = 0 Then
                            ' The label text is concatenated in as the numeric key. An empty label
                            ' leaves the WHERE clause incomplete, so the database call fails and
                            ' the outer Catch reports it.
                            CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS " +
                                            "   SET NR_AMBIENTE_NFE = " & [Nr_Tipo_Ambiente_NFe] +
                                            " WHERE CD_NOTA       = " & [frm_Outras_Notas].lbl_Cod.Text)
                        End If

                        ' Code 1 is the only TBL_NOTAS_FATURAMENTO case keyed from lbl_Cod rather
                        ' than lbl_Codigo_Lancamento_NF.
                        If [Nr_Tela_NFe] = 1 Then
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET " +
                                            "       NR_AMBIENTE_NFE = " & [Nr_Tipo_Ambiente_NFe] +
                                            " WHERE CD_LANCAMENTO = " & [frm_Notas_Faturamento].lbl_Cod.Text)
                        End If

                        ' Code 2 reads the same label as code 10, but writes the FATURAMENTO row
                        ' instead of the EMITIDAS one.
                        If [Nr_Tela_NFe] = 2 Then
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET " +
                                            "       NR_AMBIENTE_NFE = " & [Nr_Tipo_Ambiente_NFe] +
                                            " WHERE CD_LANCAMENTO = " & [frm_Pedidos_Faturamento_Agrupado].lbl_Codigo_Lancamento_NF.Text)
                        End If

                        ' Code 14 reads the same label as code 15, which targets
                        ' TBL_NOTAS_EMITIDAS instead.
                        If [Nr_Tela_NFe] = 14 Then
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET " +
                                            "       NR_AMBIENTE_NFE = " & [Nr_Tipo_Ambiente_NFe] +
                                            " WHERE CD_LANCAMENTO = " & [frm_Orcamentos_Gerar_Dados_Automaticos].lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If [Nr_Tela_NFe] = 6 Then
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET " +
                                            "       NR_AMBIENTE_NFE = " & [Nr_Tipo_Ambiente_NFe] +
                                            " WHERE CD_LANCAMENTO = " & [frm_Notas_Faturamento_Dinamico].lbl_Codigo_Lancamento_NF.Text)
                        End If

                        ' Code 10 uses the value that code 2 treats as CD_LANCAMENTO as the
                        ' CD_NOTA key here.
                        If [Nr_Tela_NFe] = 10 Then
                            CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS " +
                                            "   SET NR_AMBIENTE_NFE = " & [Nr_Tipo_Ambiente_NFe] +
                                            " WHERE CD_NOTA       = " & [frm_Pedidos_Faturamento_Agrupado].lbl_Codigo_Lancamento_NF.Text)
                        End If

                        ' Codes 11 and 12 both read frm_Impressao_Coletiva_Notas_Fiscais; 11
                        ' writes the FATURAMENTO row and 12 writes the EMITIDAS row.
                        If [Nr_Tela_NFe] = 11 Then
                            CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_FATURAMENTO " +
                                            "   SET NR_AMBIENTE_NFE = " & [Nr_Tipo_Ambiente_NFe] +
                                            " WHERE CD_LANCAMENTO = " & [frm_Impressao_Coletiva_Notas_Fiscais].lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If [Nr_Tela_NFe] = 12 Then
                            CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS   " +
                                            "   SET NR_AMBIENTE_NFE = " & [Nr_Tipo_Ambiente_NFe] +
                                            " WHERE CD_NOTA       = " & [frm_Impressao_Coletiva_Notas_Fiscais].lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If [Nr_Tela_NFe] = 13 Then
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    " +
                                            "   SET NR_AMBIENTE_NFE = " & [Nr_Tipo_Ambiente_NFe] +
                                            " WHERE CD_NOTA       = " & [frm_Outras_Notas_Dinamico].lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If [Nr_Tela_NFe] = 15 Then
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    " +
                                            "   SET NR_AMBIENTE_NFE = " & [Nr_Tipo_Ambiente_NFe] +
                                            " WHERE CD_NOTA       = " & [frm_Orcamentos_Gerar_Dados_Automaticos].lbl_Codigo_Lancamento_NF.Text)
                        End If

                    End If

                    ' Unlike tpAmb, verAplic and the remaining fields are written as quoted string
                    ' literals.
                    If Arqs_Xml.Name = "verAplic" Then

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Versão de Retorno do Aplicativo do NF."
                        System.Windows.Forms.Application.DoEvents()

                        ' Each single quote is doubled so the value stays one SQL literal; a value
                        ' like A'B is sent as 'A''B' and stored as A'B.
                        Ds_Versao_NFE = Replace(Arqs_Xml.ReadElementString("verAplic"), "'", "''")

                        ' The same ten screen codes and keys as for tpAmb apply, so one verAplic
                        ' element updates at most one row.
                        If [Nr_Tela_NFe] = 0 Then
                            CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS " +
                                            "   SET DS_VERSAO_NFE = '" & [Ds_Versao_NFE] & "'" +
                                            " WHERE CD_NOTA       = " & [frm_Outras_Notas].lbl_Cod.Text)
                        End If

                        If [Nr_Tela_NFe] = 1 Then
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET" +
                                            "       DS_VERSAO_NFE = '" & [Ds_Versao_NFE] & "'" +
                                            " WHERE CD_LANCAMENTO = " & [frm_Notas_Faturamento].lbl_Cod.Text)
                        End If

                        If [Nr_Tela_NFe] = 2 Then
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET " +
                                            "       DS_VERSAO_NFE = '" & [Ds_Versao_NFE] & "'" +
                                            " WHERE CD_LANCAMENTO = " & [frm_Pedidos_Faturamento_Agrupado].lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If [Nr_Tela_NFe] = 14 Then
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET " +
                                            "       DS_VERSAO_NFE = '" & [Ds_Versao_NFE] & "'" +
                                            " WHERE CD_LANCAMENTO = " & [frm_Orcamentos_Gerar_Dados_Automaticos].lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If [Nr_Tela_NFe] = 6 Then
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET" +
                                            "       DS_VERSAO_NFE = '" & [Ds_Versao_NFE] & "'" +
                                            " WHERE CD_LANCAMENTO = " & [frm_Notas_Faturamento_Dinamico].lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If [Nr_Tela_NFe] = 10 Then
                            CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS" +
                                            "   SET DS_VERSAO_NFE = '" & [Ds_Versao_NFE] & "'" +
                                            " WHERE CD_NOTA       = " & [frm_Pedidos_Faturamento_Agrupado].lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If [Nr_Tela_NFe] = 11 Then
                            CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_FATURAMENTO SET" +
                                            "       DS_VERSAO_NFE = '" & [Ds_Versao_NFE] & "'" +
                                            " WHERE CD_LANCAMENTO = " & [frm_Impressao_Coletiva_Notas_Fiscais].lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If [Nr_Tela_NFe] = 12 Then
                            CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS   " +
                                            "   SET DS_VERSAO_NFE = '" & [Ds_Versao_NFE] & "'" +
                                            " WHERE CD_NOTA       = " & [frm_Impressao_Coletiva_Notas_Fiscais].lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If [Nr_Tela_NFe] = 13 Then
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    " +
                                            "   SET DS_VERSAO_NFE = '" & [Ds_Versao_NFE] & "'" +
                                            " WHERE CD_NOTA       = " & [frm_Outras_Notas_Dinamico].lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If [Nr_Tela_NFe] = 15 Then
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    " +
                                            "   SET DS_VERSAO_NFE = '" & [Ds_Versao_NFE] & "'" +
                                            " WHERE CD_NOTA       = " & [frm_Orcamentos_Gerar_Dados_Automaticos].lbl_Codigo_Lancamento_NF.Text)
                        End If

                    End If

                    ' If the answer holds more than one dhRecbto while the type is retConsSitNFe,
                    ' each occurrence runs its UPDATE, and the row keeps the one read last.
                    If Arqs_Xml.Name = "dhRecbto" Then

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Data e Hora de Retorno do Recibo do NF-e."
                        System.Windows.Forms.Application.DoEvents()

                        ' Only the first 19 characters are kept, which is the length of a
                        ' yyyy-mm-ddThh:mm:ss value. A trailing offset of the form +hh:mm is
                        ' dropped, so a 25-character value becomes 19.
                        Dt_Protocolo_NFE = Microsoft.VisualBasic.Left(Replace(Arqs_Xml.ReadElementString("dhRecbto"), "'", "''"), 19)

                        ' Every T is replaced by a space before CONVERT with style 102 parses the
                        ' text. The dropped offset is never applied, so the stored time is the
                        ' clock time as sent.
                        If [Nr_Tela_NFe] = 0 Then
                            CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS  " +
                                            "   SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace([Dt_Protocolo_NFE], "T", " ") & "', 102) " +
                                            " WHERE CD_NOTA = " & [frm_Outras_Notas].lbl_Cod.Text)
                        End If

                        If [Nr_Tela_NFe] = 1 Then
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET " +
                                            "       DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace([Dt_Protocolo_NFE], "T", " ") & "', 102) " +
                                            " WHERE CD_LANCAMENTO = " & [frm_Notas_Faturamento].lbl_Cod.Text)

                        End If

                        If [Nr_Tela_NFe] = 2 Then
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET " +
                                            "       DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace([Dt_Protocolo_NFE], "T", " ") & "', 102) " +
                                            " WHERE CD_LANCAMENTO = " & [frm_Pedidos_Faturamento_Agrupado].lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If [Nr_Tela_NFe] = 14 Then
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET " +
                                            "       DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace([Dt_Protocolo_NFE], "T", " ") & "', 102) " +
                                            " WHERE CD_LANCAMENTO = " & [frm_Orcamentos_Gerar_Dados_Automaticos].lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If [Nr_Tela_NFe] = 6 Then
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET " +
                                            "       DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace([Dt_Protocolo_NFE], "T", " ") & "', 102) " +
                                            " WHERE CD_LANCAMENTO = " & [frm_Notas_Faturamento_Dinamico].lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If [Nr_Tela_NFe] = 10 Then
                            CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS  " +
                                            "   SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace([Dt_Protocolo_NFE], "T", " ") & "', 102) " +
                                            " WHERE CD_NOTA       = " & [frm_Pedidos_Faturamento_Agrupado].lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If [Nr_Tela_NFe] = 11 Then
                            CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_FATURAMENTO " +
                                            "   SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace([Dt_Protocolo_NFE], "T", " ") & "', 102) " +
                                            " WHERE CD_LANCAMENTO = " & [frm_Impressao_Coletiva_Notas_Fiscais].lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If [Nr_Tela_NFe] = 12 Then
                            CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS   " +
                                            "   SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace([Dt_Protocolo_NFE], "T", " ") & "', 102) " +
                                            " WHERE CD_NOTA       = " & [frm_Impressao_Coletiva_Notas_Fiscais].lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If [Nr_Tela_NFe] = 13 Then
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    " +
                                            "   SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace([Dt_Protocolo_NFE], "T", " ") & "', 102) " +
                                            " WHERE CD_NOTA       = " & [frm_Outras_Notas_Dinamico].lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If [Nr_Tela_NFe] = 15 Then
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    " +
                                            "   SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace([Dt_Protocolo_NFE], "T", " ") & "', 102) " +
                                            " WHERE CD_NOTA       = " & [frm_Orcamentos_Gerar_Dados_Automaticos].lbl_Codigo_Lancamento_NF.Text)
                        End If

                    End If

                    ' Like dhRecbto, a repeated nProt inside the answer updates the same row
                    ' again, so the last one read is what remains.
                    If Arqs_Xml.Name = "nProt" Then

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Número do Protocolo de Retorno do NF-e."
                        System.Windows.Forms.Application.DoEvents()

                        ' nProt is written as a quoted literal, with quotes doubled as for
                        ' verAplic.
                        Nr_Protocolo_NFE = Replace(Arqs_Xml.ReadElementString("nProt"), "'", "''")

                        ' As with the other fields, a screen code outside the ten listed leaves
                        ' the protocol number unwritten.
                        If [Nr_Tela_NFe] = 0 Then
                            CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS " +
                                            "   SET NR_PROTOCOLO_NFE = '" & [Nr_Protocolo_NFE] & "'" +
                                            " WHERE CD_NOTA       = " & [frm_Outras_Notas].lbl_Cod.Text)
                        End If

                        If [Nr_Tela_NFe] = 1 Then
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET" +
                                            "       NR_PROTOCOLO_NFE = '" & [Nr_Protocolo_NFE] & "'" +
                                            " WHERE CD_LANCAMENTO = " & [frm_Notas_Faturamento].lbl_Cod.Text)
                        End If

                        If [Nr_Tela_NFe] = 2 Then
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET" +
                                            "       NR_PROTOCOLO_NFE = '" & [Nr_Protocolo_NFE] & "'" +
                                            " WHERE CD_LANCAMENTO = " & [frm_Pedidos_Faturamento_Agrupado].lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If [Nr_Tela_NFe] = 14 Then
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET" +
                                            "       NR_PROTOCOLO_NFE = '" & [Nr_Protocolo_NFE] & "'" +
                                            " WHERE CD_LANCAMENTO = " & [frm_Orcamentos_Gerar_Dados_Automaticos].lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If [Nr_Tela_NFe] = 6 Then
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET" +
                                            "       NR_PROTOCOLO_NFE = '" & [Nr_Protocolo_NFE] & "'" +
                                            " WHERE CD_LANCAMENTO = " & [frm_Notas_Faturamento_Dinamico].lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If [Nr_Tela_NFe] = 10 Then
                            CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS" +
                                            "   SET NR_PROTOCOLO_NFE = '" & [Nr_Protocolo_NFE] & "'" +
                                            " WHERE CD_NOTA       = " & [frm_Pedidos_Faturamento_Agrupado].lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If [Nr_Tela_NFe] = 11 Then
                            CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_FATURAMENTO" +
                                            "   SET NR_PROTOCOLO_NFE = '" & [Nr_Protocolo_NFE] & "'" +
                                            " WHERE CD_LANCAMENTO = " & [frm_Impressao_Coletiva_Notas_Fiscais].lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If [Nr_Tela_NFe] = 12 Then
                            CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS  " +
                                            "   SET NR_PROTOCOLO_NFE = '" & [Nr_Protocolo_NFE] & "'" +
                                            " WHERE CD_NOTA       = " & [frm_Impressao_Coletiva_Notas_Fiscais].lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If [Nr_Tela_NFe] = 13 Then
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS  " +
                                            "   SET NR_PROTOCOLO_NFE = '" & [Nr_Protocolo_NFE] & "'" +
                                            " WHERE CD_NOTA       = " & [frm_Outras_Notas_Dinamico].lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If [Nr_Tela_NFe] = 15 Then
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS  " +
                                            "   SET NR_PROTOCOLO_NFE = '" & [Nr_Protocolo_NFE] & "'" +
                                            " WHERE CD_NOTA       = " & [frm_Orcamentos_Gerar_Dados_Automaticos].lbl_Codigo_Lancamento_NF.Text)
                        End If

                    End If

                    ' digVal follows the same pattern: one UPDATE per element found, with the last
                    ' value winning.
                    If Arqs_Xml.Name = "digVal" Then

                        frm_Principal.st_Status.Text = "Aguarde... Gravando 'digVal' de Retorno do NF-e."
                        System.Windows.Forms.Application.DoEvents()

                        ' The digVal text is stored as read in DS_DIGEST_VALUE_NFE, changed only
                        ' by doubling single quotes.
                        Ds_DigestValue_NFE = Replace(Arqs_Xml.ReadElementString("digVal"), "'", "''")

                        If [Nr_Tela_NFe] = 0 Then
                            CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS " +
                                            "   SET DS_DIGEST_VALUE_NFE = '" & [Ds_DigestValue_NFE] & "'" +
                                            " WHERE CD_NOTA       = " & [frm_Outras_Notas].lbl_Cod.Text)
                        End If

                        If [Nr_Tela_NFe] = 1 Then
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET" +
                                            "       DS_DIGEST_VALUE_NFE = '" & [Ds_DigestValue_NFE] & "'" +
                                            " WHERE CD_LANCAMENTO = " & [frm_Notas_Faturamento].lbl_Cod.Text)
                        End If

                        If [Nr_Tela_NFe] = 2 Then
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET" +
                                            "       DS_DIGEST_VALUE_NFE = '" & [Ds_DigestValue_NFE] & "'" +
                                            " WHERE CD_LANCAMENTO = " & [frm_Pedidos_Faturamento_Agrupado].lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If [Nr_Tela_NFe] = 14 Then
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET" +
                                            "       DS_DIGEST_VALUE_NFE = '" & [Ds_DigestValue_NFE] & "'" +
                                            " WHERE CD_LANCAMENTO = " & [frm_Orcamentos_Gerar_Dados_Automaticos].lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If [Nr_Tela_NFe] = 6 Then
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET" +
                                            "       DS_DIGEST_VALUE_NFE = '" & [Ds_DigestValue_NFE] & "'" +
                                            " WHERE CD_LANCAMENTO = " & [frm_Notas_Faturamento_Dinamico].lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If [Nr_Tela_NFe] = 10 Then
                            CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS" +
                                            "   SET DS_DIGEST_VALUE_NFE = '" & [Ds_DigestValue_NFE] & "'" +
                                            " WHERE CD_NOTA       = " & [frm_Pedidos_Faturamento_Agrupado].lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If [Nr_Tela_NFe] = 11 Then
                            CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_FATURAMENTO" +
                                            "   SET DS_DIGEST_VALUE_NFE = '" & [Ds_DigestValue_NFE] & "'" +
                                            " WHERE CD_LANCAMENTO = " & [frm_Impressao_Coletiva_Notas_Fiscais].lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If [Nr_Tela_NFe] = 12 Then
                            CnBanco.Execute(" UPDATE DBO.TBL_NOTAS_EMITIDAS  " +
                                            "   SET DS_DIGEST_VALUE_NFE = '" & [Ds_DigestValue_NFE] & "'" +
                                            " WHERE CD_NOTA       = " & [frm_Impressao_Coletiva_Notas_Fiscais].lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If [Nr_Tela_NFe] = 13 Then
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS  " +
                                            "   SET DS_DIGEST_VALUE_NFE = '" & [Ds_DigestValue_NFE] & "'" +
                                            " WHERE CD_NOTA       = " & [frm_Outras_Notas_Dinamico].lbl_Codigo_Lancamento_NF.Text)
                        End If

                        If [Nr_Tela_NFe] = 15 Then
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS  " +
                                            "   SET DS_DIGEST_VALUE_NFE = '" & [Ds_DigestValue_NFE] & "'" +
                                            " WHERE CD_NOTA       = " & [frm_Orcamentos_Gerar_Dados_Automaticos].lbl_Codigo_Lancamento_NF.Text)
                        End If

                    End If

                End If

            Loop

            Finally
                ' Closing releases the saved response file. The file stays on disk and is
                ' overwritten by the next call for the same user.
                Arqs_Xml.Close()
            End Try

            ' Reached only after the whole document has been read and every UPDATE has succeeded.
            ' It receives the same screen code that chose the rows above.
            Call GravarMD5NFE(Nr_Tela_NFe)

        Catch ex As Exception

            ' The message passed on is the exception text plus this method's name taken through
            ' reflection; the other two arguments are an empty string and Nothing.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)

        End Try

    End Sub

End Class
