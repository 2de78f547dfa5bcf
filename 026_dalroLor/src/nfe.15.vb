' Parses a web-service reply for NF-e or NFCom operations and copies its results into the database
' row of the note being processed. Ler_XML_RetornoWS_3_10 first saves the reply to a per-user file
' under the NFe or NFCom folder. It then streams that file with an XmlTextReader, tracks which
' known reply root it is inside, and for each recognised child element issues an UPDATE or INSERT
' on the table and key chosen by Nr_Tela_NFe. Status codes and reasons are gathered into a
' summary, shown to the user and left in shared fields for callers. Numero_Retorno_WS checks
' numeric values before they are spliced unquoted into SQL.
Imports Microsoft.VisualBasic.Strings
Imports System.Xml
Imports System.IO
Imports System.Security
Imports System.Xml.Serialization
Imports System.Xml.Linq
Imports System.Linq
Imports System.Data.SqlClient
Imports System.Security.Permissions
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports dalroLor.Mivorio.DocumentosEletronicos.Componentes.Comum

Partial Public Class nfe

  ''' <summary>
  ''' Nr_Tela_NFe selects both the table and the form whose label or text box holds the row key.
  ''' Screens 0, 9, 10, 13 and 15 update TBL_NOTAS_EMITIDAS by CD_NOTA. Screens 1, 2, 6, 8, 14 and
  ''' 16 update TBL_NOTAS_FATURAMENTO by CD_LANCAMENTO. The named form must therefore hold the
  ''' current note's key. Screens 8 and 9 take the NFCom folder and namespace, and every other value
  ''' takes the NFe one. Ds_WebService names the wrapper element and Ds_Resposta_WS is the reply
  ''' body. The method reads the shared Codigo_Usuario and frm_Chamou and may set Retorno_WS_Envio,
  ''' Cd_Status_Retorno_WS_Envio, Erros and Codigo_Pesquisado.
  ''' </summary>
  Public Sub Ler_XML_RetornoWS_3_10(Ds_WebService As String, Ds_Resposta_WS As String, Nr_Tela_NFe As Long)
    'NR_Tela_NFe = 0 - Frm_Outras_Notas
    'NR_Tela_NFe = 1 - Frm_Notas_Faturamento
    'NR_Tela_NFe = 2 - Frm_Pedidos_Faturamento_Agrupado
    'NR_Tela_NFe = 6 - Frm_Notas_Faturamento_Dinamico
    'NR_Tela_NFe = 14 - Frm_Orcamentos_Gerar_Dados_Automaticos
    'NR_Tela_NFe = 16 - Frm_Notas_Faturamento_Simplificado

    Dim Arquivo As StreamWriter
    ' Starts as Nothing so both the close after the loop and the Catch block can tell whether a
    ' reader was opened. The download branch also resets it to Nothing after closing it early.
    Dim Reader As XmlTextReader = Nothing

    ' Any failure below jumps to the outer Catch, which closes the file handles and reports
    ' through Trata_Erros. Such failures include a FormatException from Numero_Retorno_WS, a
    ' failed conversion of cStat or nNFIni to Integer, a malformed file or a database error. The
    ' result message boxes, the shared result fields and GravarMD5NFE are then all skipped.
    Try
      ' Clearing old reply files is best effort: an error here, for example a locked file, is
      ' swallowed and processing continues. File.CreateText below replaces the main working file
      ' in any case.
      Try
        ' Screens 8 and 9 work under the NFCom folder and every other screen number uses the NFe
        ' folder. The same test chooses the write path and the reader path below, so the two
        ' branches must stay in step.
        If Not (Nr_Tela_NFe = 8 Or Nr_Tela_NFe = 9) Then
          ' Removes the copy under NFe\Destinadas left by an earlier run for this user code. That
          ' folder is also the destination of the File.Copy done for screen 9 at the end.
          If File.Exists(My.Application.Info.DirectoryPath & "\NFe\Destinadas\" & "Retorno_WS_" & Codigo_Usuario & ".xml") Then
            File.Delete(My.Application.Info.DirectoryPath & "\NFe\Destinadas\" & "Retorno_WS_" & Codigo_Usuario & ".xml")
          End If
          ' Removes this user's working reply file in the NFe folder before it is recreated.
          If File.Exists(My.Application.Info.DirectoryPath & "\NFe\" & "Retorno_WS_" & Codigo_Usuario & ".xml") Then
            File.Delete(My.Application.Info.DirectoryPath & "\NFe\" & "Retorno_WS_" & Codigo_Usuario & ".xml")
          End If
        Else
          ' NFCom counterpart: clears the Destinadas copy kept under the NFCom folder.
          If File.Exists(My.Application.Info.DirectoryPath & "\NFCom\Destinadas\" & "Retorno_WS_" & Codigo_Usuario & ".xml") Then
            File.Delete(My.Application.Info.DirectoryPath & "\NFCom\Destinadas\" & "Retorno_WS_" & Codigo_Usuario & ".xml")
          End If
          ' Clears this user's NFCom working reply file.
          If File.Exists(My.Application.Info.DirectoryPath & "\NFCom\" & "Retorno_WS_" & Codigo_Usuario & ".xml") Then
            File.Delete(My.Application.Info.DirectoryPath & "\NFCom\" & "Retorno_WS_" & Codigo_Usuario & ".xml")
          End If
        End If
      Catch ex As Exception
      End Try

      ' Summary of every status seen, one "code: reason" pair per line ended by vbCr. For example,
      ' cStat 104 with xMotivo A followed by cStat 100 with xMotivo B gives "104: A" vbCr "100: B"
      ' vbCr. The message boxes at the end show either the whole text or only its first line.
      Dim DsRetorno As String = ""
      '-------------------------
      'Gravar Retorno
      '-------------------------

      If Not (Nr_Tela_NFe = 8 Or Nr_Tela_NFe = 9) Then
        ' CreateText creates or truncates the file and writes UTF-8. Including Codigo_Usuario in
        ' the name gives each user code its own working file in the shared program folder.
        Arquivo = System.IO.File.CreateText(My.Application.Info.DirectoryPath & "\NFe\" & "Retorno_WS_" & Codigo_Usuario & ".xml")

        ' When UF_N returns 99 for the state in the main form's st_UF box, the reply is saved
        ' exactly as received. For any other result it is wrapped in an element named after
        ' Ds_WebService, which the reader meets before the reply's own root.
        If UF_N(frm_Principal.st_UF.Text) = 99 Then
          ' Written unchanged, so on this path the reply must already be one well-formed document
          ' with a single root for the reader to parse it.
          Arquivo.Write(Ds_Resposta_WS)
        Else
          ' For Ds_WebService "X" the file becomes <X xmlns=NF-e namespace>reply</X>. This gives
          ' the document a single root even when the reply contains several sibling elements. The
          ' wrapper name matches none of the root names tested in the loop, so it leaves strNo
          ' unchanged.
          Arquivo.Write("<" & Ds_WebService & " xmlns=""http://www.portalfiscal.inf.br/nfe"">")

          ' On this NFe path no declaration is written first and none is stripped from the reply;
          ' the reply text goes in verbatim inside the wrapper.
          Arquivo.Write(Ds_Resposta_WS)
          Arquivo.Write("</" & Ds_WebService & ">")
        End If
        ' Closing flushes the writer and releases the file before the XmlTextReader opens the same
        ' path.
        Arquivo.Close()

        ' Waits 200 ms between closing the writer and opening the reader on the same file.
        System.Threading.Thread.Sleep(200)

        ' The loop parses the saved file, wrapper included, not the in-memory string. A malformed
        ' reply fails at the first bad Read and is handled by the Catch.
        Reader = New XmlTextReader(My.Application.Info.DirectoryPath & "\NFe\" & "Retorno_WS_" & Codigo_Usuario & ".xml")
      Else
        ' NFCom path for screens 8 and 9: same per-user file name, but under the NFCom folder.
        Arquivo = System.IO.File.CreateText(My.Application.Info.DirectoryPath & "\NFCom\" & "Retorno_WS_" & Codigo_Usuario & ".xml")

        ' Same UF_N test as the NFe path: 99 stores the reply raw, and anything else wraps it.
        If UF_N(frm_Principal.st_UF.Text) = 99 Then
          ' Raw copy; any declaration the reply carries stays where it is, which is valid only
          ' because it is then at the very start of the file.
          Arquivo.Write(Ds_Resposta_WS)
        Else
          ' Writes a UTF-8 declaration as the first text of the file. Because a declaration is
          ' allowed only at the very start, the reply's own declaration is removed below.
          Arquivo.Write("<?xml version=""1.0"" encoding=""utf-8""?>")
          ' Wrapper element in the NFCom namespace, named after Ds_WebService, so the wrapped
          ' reply has a single root.
          Arquivo.Write("<" & Ds_WebService & " xmlns=""http://www.portalfiscal.inf.br/nfcom"">")

          ' Only the exact text <?xml version="1.0" encoding="utf-8"?> is removed. The reply must
          ' therefore carry its declaration in exactly that form, or carry none, for the wrapped
          ' file to stay well-formed.
          Arquivo.Write(Ds_Resposta_WS.Replace("<?xml version=""1.0"" encoding=""utf-8""?>", ""))
          ' Closes the wrapper opened above so the document has exactly one root.
          Arquivo.Write("</" & Ds_WebService & ">")
        End If
        ' Closing flushes and releases the NFCom file before it is reopened for reading.
        Arquivo.Close()

        System.Threading.Thread.Sleep(200)

        ' The reader streams the NFCom file just written; from here on both paths share the same
        ' loop.
        Reader = New XmlTextReader(My.Application.Info.DirectoryPath & "\NFCom\" & "Retorno_WS_" & Codigo_Usuario & ".xml")
      End If

      ' Name of the known reply root currently being read. It is set whenever a node carrying a
      ' known root name is met and is never cleared. Every later node, closing tags included, is
      ' therefore handled by that root's branch until another known root name appears.
      Dim strNo As String = ""
      ' Inutilização fields collected before the INSERT that fires on nProt. Serie and mod1 have
      ' quotes doubled because they go inside SQL literals, and ano passes Numero_Retorno_WS
      ' because it goes in unquoted.
      Dim Serie As String = "", ano As String = "", mod1 As String = ""
      ' Assigned straight from element text, so a non-numeric nNFIni or nNFFin raises a conversion
      ' error that ends in the Catch.
      Dim Numero_NF_Inicial As Integer = 0
      Dim Numero_NF_Final As Integer = 0
      ' Holds the most recent cStat read at any depth, since later cStat elements overwrite
      ' earlier ones. After the loop it is the last status in document order, and that value
      ' drives the final UPDATE and the message boxes. It stays 0 when no cStat is read.
      Dim CD_Status As Integer = 0
      ' DS_Status tracks the latest xMotivo as CD_Status tracks cStat. Nr_Ambiente has passed the
      ' digit check and DS_Versao and digVal have quotes doubled. DT_Retorno_Autorizacao is both
      ' escaped and cut to 19 characters.
      Dim DS_Status As String = "", DT_Retorno_Autorizacao As String = "", Nr_Ambiente As String = "", DS_Versao As String = "", digVal As String = ""

      ' Each Read moves to the next node. ReadElementString, used below to take an element's text,
      ' leaves the reader on the node after that element's closing tag. Later checks in the same
      ' pass therefore see that next node, and the order of the checks decides which adjacent
      ' elements are handled together. The Read at the top of the next pass then moves beyond that
      ' node, so a node left there and not taken by a later check is not looked at again.
      ' Whitespace nodes have an empty Name and match nothing.
      Do While Reader.Read

        ' Root detection runs on every node, start and end tags alike, so a root's closing tag
        ' just sets strNo to the same value again.
        If Reader.Name = "retEnvNFe" Then
          ' From here on every node is routed to the send-reply branch until another known root
          ' name appears.
          strNo = "retEnvNFe"
        End If

        ' retNFCom and retEnvNFCom roots are routed into the same branch as retEnvNFe, which
        ' stores the receipt number, status and, for screens 8 and 9, the protocol.
        If Reader.Name = "retNFCom" Then
          strNo = "retNFCom"
        End If

        ' Consultation root; its branch stores environment, application version, receipt time,
        ' protocol and digest on the note's row.
        If Reader.Name = "retConsSitNFe" Then
          strNo = "retConsSitNFe"
        End If

        ' Receipt-query root; its branch stores the same fields as the consultation branch and
        ' also writes DS_STATUS_RETORNO_NFE.
        If Reader.Name = "retConsReciNFe" Then
          strNo = "retConsReciNFe"
        End If

        ' Cancellation root; its branch writes the columns ending in _CANCELAMENTO rather than the
        ' authorisation columns.
        If Reader.Name = "retCancNFe" Then
          strNo = "retCancNFe"
        End If

        ' Number-range reply root; its branch inserts a row into TBL_NFE_INUTILIZADAS when status
        ' 102 and a protocol are read.
        If Reader.Name = "retInutNFe" Then
          strNo = "retInutNFe"
        End If

        ' Service-status root; its branch only feeds CD_Status, DS_Status and the summary, with no
        ' table writes.
        If Reader.Name = "retConsStatServ" Then
          strNo = "retConsStatServ"
        End If

        ' Registry-query root; its branch, like the service-status one, only collects the status
        ' code and reason.
        If Reader.Name = "retConsCad" Then
          strNo = "retConsCad"
        End If

        ' Download root; with status 140 its branch saves the downloaded nfeProc document to disk
        ' and ends the loop.
        If Reader.Name = "retDownloadNFe" Then
          strNo = "retDownloadNFe"
        End If

        ' Recipient-query root; its branch only collects the status code and reason.
        If Reader.Name = "retconsNFeDest" Then
          strNo = "retconsNFeDest"
        End If

        ' The NFCom send root shares the send-reply branch with retEnvNFe and retNFCom.
        If Reader.Name = "retEnvNFCom" Then
          strNo = "retEnvNFCom"
        End If

        '--> NFCom
        If strNo = "retEnvNFe" Or strNo = "retEnviNFe" Or strNo = "retNFCom" Or strNo = "retEnvNFCom" Then

          ' The status bar text is set again on every node inside this root. DoEvents lets the
          ' form repaint during the loop, and it also lets other queued UI events run before
          ' parsing finishes.
          frm_Principal.st_Status.Text = "Aguarde... Lendo Retorno de Envio da NF-e."
          Application.DoEvents()

          '--> NFCom
          If Reader.Name = "nRec" Then
            ' Each If below calls ReadElementString itself. Because the screen numbers are
            ' distinct, only one runs and the element is consumed once; for a screen number not
            ' listed, nRec is left unread.
            frm_Principal.st_Status.Text = "Aguarde... Gravando Número do Recibo da NF-e."
            Application.DoEvents()
            ' Numero_Retorno_WS runs while the SQL text is being built. A value that is not all
            ' digits throws before the statement reaches the database, so only digits are spliced
            ' in unquoted.
            If Nr_Tela_NFe = 0 Then
              ' The row key is the label's text, placed unquoted after the equals sign, so the
              ' label must hold a plain number.
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    " &
                            "SET NR_RECIBO_NFE = " & Numero_Retorno_WS(Reader.ReadElementString("nRec")) &
                            " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
            End If

            ' Screens 1 and 8 both update the billing row whose key is shown on
            ' frm_Notas_Faturamento.
            If Nr_Tela_NFe = 1 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET NR_RECIBO_NFE = " & Numero_Retorno_WS(Reader.ReadElementString("nRec")) &
                            " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
            End If

            ' Screen 8, an NFCom screen, stores its receipt number on the same billing row as
            ' screen 1.
            If Nr_Tela_NFe = 8 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET NR_RECIBO_NFE = " & Numero_Retorno_WS(Reader.ReadElementString("nRec")) &
                            " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
            End If

            ' Screen 16 takes its key from the txt_Codigo text box of
            ' frm_Notas_Faturamento_Simplificado rather than from a label.
            If Nr_Tela_NFe = 16 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET NR_RECIBO_NFE = " & Numero_Retorno_WS(Reader.ReadElementString("nRec")) &
                            " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)
            End If

            ' Screens 2 and 10 read the key from the same label on
            ' frm_Pedidos_Faturamento_Agrupado. Screen 2 updates TBL_NOTAS_FATURAMENTO by
            ' CD_LANCAMENTO, while screen 10 updates TBL_NOTAS_EMITIDAS by CD_NOTA.
            If Nr_Tela_NFe = 2 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET NR_RECIBO_NFE = " & Numero_Retorno_WS(Reader.ReadElementString("nRec")) &
                            " WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
            End If

            ' Screens 14 and 15 likewise share the label on
            ' frm_Orcamentos_Gerar_Dados_Automaticos: 14 updates the billing table and 15 the
            ' issued-notes table.
            If Nr_Tela_NFe = 14 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET NR_RECIBO_NFE = " & Numero_Retorno_WS(Reader.ReadElementString("nRec")) &
                            " WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
            End If

            ' Screen 6 keys the billing table from the lbl_Codigo_Lancamento_NF label on
            ' frm_Notas_Faturamento_Dinamico.
            If Nr_Tela_NFe = 6 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET NR_RECIBO_NFE = " & Numero_Retorno_WS(Reader.ReadElementString("nRec")) &
                            " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
            End If

            ' Screen 10 writes the issued-notes table using the grouped-orders form's label as
            ' CD_NOTA.
            If Nr_Tela_NFe = 10 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET NR_RECIBO_NFE = " & Numero_Retorno_WS(Reader.ReadElementString("nRec")) &
                            " WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
            End If

            ' Screen 13 keys TBL_NOTAS_EMITIDAS from frm_Outras_Notas_Dinamico.
            If Nr_Tela_NFe = 13 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET NR_RECIBO_NFE = " & Numero_Retorno_WS(Reader.ReadElementString("nRec")) &
                            " WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
            End If

            ' Screen 15 keys TBL_NOTAS_EMITIDAS from the label on
            ' frm_Orcamentos_Gerar_Dados_Automaticos.
            If Nr_Tela_NFe = 15 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET NR_RECIBO_NFE = " & Numero_Retorno_WS(Reader.ReadElementString("nRec")) &
                            " WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
            End If

            ' Screen 9, an NFCom screen, writes the same issued-notes row as screen 0, keyed from
            ' frm_Outras_Notas.
            If Nr_Tela_NFe = 9 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    " &
                            "SET NR_RECIBO_NFE = " & Numero_Retorno_WS(Reader.ReadElementString("nRec")) &
                            " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
            End If
          End If

          '--> NFCom
          If Reader.Name = "cStat" Then
            ' The cStat text is converted to Integer on assignment, so a non-numeric value raises
            ' an error that the Catch handles. The code is then appended with ": " so that the
            ' next xMotivo completes the line.
            CD_Status = Reader.ReadElementString("cStat")
            ' Produces, for example, "100: ", which is waiting for its reason.
            DsRetorno = DsRetorno & CD_Status & ": "
          End If

          '--> NFCom
          If Reader.Name = "xMotivo" Then
            ' xMotivo ends the current summary line with vbCr. If two cStat values arrive with no
            ' xMotivo between them, both codes end up on one line.
            DS_Status = Reader.ReadElementString("xMotivo")
            DsRetorno = DsRetorno & DS_Status & vbCr
          End If

          ' In a send reply the protocol is stored only for screens 8 and 9. It is also stored
          ' only when the latest cStat read before this node, at any depth, is 100.
          If Reader.Name = "nProt" And CD_Status = 100 And Nr_Tela_NFe = 8 Then
            ' The protocol goes inside a SQL string literal, so each single quote is doubled; for
            ' example, a'b becomes a''b.
            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET NR_PROTOCOLO_NFE = '" & Replace(Reader.ReadElementString("nProt"), "'", "''") & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
          End If

          ' Screen 9 counterpart: stores the protocol on the issued-notes row keyed from
          ' frm_Outras_Notas.
          If Reader.Name = "nProt" And CD_Status = 100 And Nr_Tela_NFe = 9 Then
            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS  " &
                            "SET NR_PROTOCOLO_NFE = '" & Replace(Reader.ReadElementString("nProt"), "'", "''") & "'" &
                            " WHERE CD_NOTA = " & frm_Outras_Notas.lbl_Cod.Text)
          End If

        End If
        '--> NFCom
        If strNo = "retConsSitNFe" Then

          ' Runs for every node of the consultation root, keeping the status bar on this message
          ' while the branch is active.
          frm_Principal.st_Status.Text = "Aguarde... Lendo Retorno de Consulta da NF-e."
          Application.DoEvents()

          '--> NFCom
          If Reader.Name = "tpAmb" Then

            ' Environment value of the consultation, written to NR_AMBIENTE_NFE of the note's row.
            frm_Principal.st_Status.Text = "Aguarde... Gravando Ambiente de Retorno da NF-e."
            Application.DoEvents()

            ' The value is read once into Nr_Ambiente, checked to be digits and reused by
            ' whichever screen matches. Unlike the repeated calls for nRec, the element is
            ' consumed here even when no screen below matches.
            Nr_Ambiente = Numero_Retorno_WS(Reader.ReadElementString("tpAmb"))

            ' No If in this block matches screen 8, so a consultation reply leaves that note's
            ' environment, version, time, protocol and digest columns unchanged.
            If Nr_Tela_NFe = 0 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    " &
                            "SET NR_AMBIENTE_NFE = " & Nr_Ambiente &
                            " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
            End If

            ' Screen 1 writes the billing row from frm_Notas_Faturamento; the SQL and key form
            ' follow the same screen-to-table mapping as the nRec block.
            If Nr_Tela_NFe = 1 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET NR_AMBIENTE_NFE = " & Nr_Ambiente &
                            " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
            End If

            If Nr_Tela_NFe = 16 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET NR_AMBIENTE_NFE = " & Nr_Ambiente &
                            " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)
            End If

            If Nr_Tela_NFe = 2 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET NR_AMBIENTE_NFE = " & Nr_Ambiente &
                            " WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 14 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET NR_AMBIENTE_NFE = " & Nr_Ambiente &
                            " WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 6 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET NR_AMBIENTE_NFE = " & Nr_Ambiente &
                            " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 10 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET NR_AMBIENTE_NFE = " & Nr_Ambiente &
                            " WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 13 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET NR_AMBIENTE_NFE = " & Nr_Ambiente &
                            " WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 15 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET NR_AMBIENTE_NFE = " & Nr_Ambiente &
                            " WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 9 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    " &
                            "SET NR_AMBIENTE_NFE = " & Nr_Ambiente &
                            " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
            End If
          End If

          '--> NFCom
          If Reader.Name = "verAplic" Then
            ' Version text of the responding application, stored in DS_VERSAO_NFE.
            frm_Principal.st_Status.Text = "Aguarde... Gravando Versão de Retorno do Aplicativo da NF-e."
            Application.DoEvents()
            ' Quote doubling keeps the version inside its SQL literal; the text is otherwise
            ' stored as received.
            DS_Versao = Replace(Reader.ReadElementString("verAplic"), "'", "''")

            ' Each verAplic element triggers its own UPDATE, so when the reply holds more than
            ' one, the last one read is what remains in the column.
            If Nr_Tela_NFe = 0 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    " &
                            "SET DS_VERSAO_NFE = '" & DS_Versao & "'" &
                            " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
            End If

            If Nr_Tela_NFe = 1 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET DS_VERSAO_NFE = '" & DS_Versao & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
            End If

            If Nr_Tela_NFe = 16 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET DS_VERSAO_NFE = '" & DS_Versao & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)
            End If

            If Nr_Tela_NFe = 2 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET DS_VERSAO_NFE = '" & DS_Versao & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 14 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET DS_VERSAO_NFE = '" & DS_Versao & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 6 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET DS_VERSAO_NFE = '" & DS_Versao & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 10 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET DS_VERSAO_NFE = '" & DS_Versao & "'" &
                            " WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 13 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET DS_VERSAO_NFE = '" & DS_Versao & "'" &
                            " WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 15 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET DS_VERSAO_NFE = '" & DS_Versao & "'" &
                            " WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 9 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    " &
                            "SET DS_VERSAO_NFE = '" & DS_Versao & "'" &
                            " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
            End If
          End If

          '--> NFCom
          If Reader.Name = "dhRecbto" Then
            ' Receipt time of the consultation, stored in DT_PROTOCOLO_NFE.
            frm_Principal.st_Status.Text = "Aguarde... Gravando Data e Hora de Retorno do Recibo da NF-e."
            Application.DoEvents()
            ' Keeps the first 19 characters of the escaped timestamp. A value shaped
            ' YYYY-MM-DDThh:mm:ss-03:00 becomes YYYY-MM-DDThh:mm:ss, so the time-zone offset is
            ' dropped.
            DT_Retorno_Autorizacao = Microsoft.VisualBasic.Left(Replace(Reader.ReadElementString("dhRecbto"), "'", "''"), 19)

            ' Replace changes only the date-time separator, the only T left after the cut, and the
            ' result is passed to CONVERT with style 102 on the server.
            If Nr_Tela_NFe = 0 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    " &
                              "SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(DT_Retorno_Autorizacao, "T", " ") & "', 102)" &
                              " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
            End If

            If Nr_Tela_NFe = 1 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(DT_Retorno_Autorizacao, "T", " ") & "', 102)" &
                            " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
            End If

            If Nr_Tela_NFe = 16 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(DT_Retorno_Autorizacao, "T", " ") & "', 102)" &
                            " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)
            End If

            If Nr_Tela_NFe = 2 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(DT_Retorno_Autorizacao, "T", " ") & "', 102)" &
                            " WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 14 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(DT_Retorno_Autorizacao, "T", " ") & "', 102)" &
                            " WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 6 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(DT_Retorno_Autorizacao, "T", " ") & "', 102)" &
                            " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 10 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(DT_Retorno_Autorizacao, "T", " ") & "', 102)" &
                            " WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 13 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(DT_Retorno_Autorizacao, "T", " ") & "', 102)" &
                            " WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 15 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(DT_Retorno_Autorizacao, "T", " ") & "', 102)" &
                            " WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 9 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    " &
                            "SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(DT_Retorno_Autorizacao, "T", " ") & "', 102)" &
                            " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
            End If
          End If

          '--> NFCom
          If Reader.Name = "nProt" Then
            ' Authorisation protocol from the consultation, stored in NR_PROTOCOLO_NFE with no
            ' check of CD_Status.
            frm_Principal.st_Status.Text = "Aguarde... Gravando Número do Protocolo de Retorno da NF-e."
            Application.DoEvents()
            ' The protocol is read inside the statement that needs it. Only one screen number can
            ' match, so the element is read once.
            If Nr_Tela_NFe = 0 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    " &
                            "SET NR_PROTOCOLO_NFE = '" & Replace(Reader.ReadElementString("nProt"), "'", "''") & "'" &
                            " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
            End If

            If Nr_Tela_NFe = 1 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET NR_PROTOCOLO_NFE = '" & Replace(Reader.ReadElementString("nProt"), "'", "''") & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
            End If

            If Nr_Tela_NFe = 16 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET NR_PROTOCOLO_NFE = '" & Replace(Reader.ReadElementString("nProt"), "'", "''") & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)
            End If

            If Nr_Tela_NFe = 2 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET NR_PROTOCOLO_NFE = '" & Replace(Reader.ReadElementString("nProt"), "'", "''") & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 14 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET NR_PROTOCOLO_NFE = '" & Replace(Reader.ReadElementString("nProt"), "'", "''") & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 6 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET NR_PROTOCOLO_NFE = '" & Replace(Reader.ReadElementString("nProt"), "'", "''") & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 10 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET NR_PROTOCOLO_NFE = '" & Replace(Reader.ReadElementString("nProt"), "'", "''") & "'" &
                            " WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 13 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET NR_PROTOCOLO_NFE = '" & Replace(Reader.ReadElementString("nProt"), "'", "''") & "'" &
                            " WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 15 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET NR_PROTOCOLO_NFE = '" & Replace(Reader.ReadElementString("nProt"), "'", "''") & "'" &
                            " WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 9 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    " &
                            "SET NR_PROTOCOLO_NFE = '" & Replace(Reader.ReadElementString("nProt"), "'", "''") & "'" &
                            " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
            End If
          End If

          '--> NFCom
          If Reader.Name = "digVal" Then
            ' Digest value returned with the consultation, stored in DS_DIGEST_VALUE_NFE.
            frm_Principal.st_Status.Text = "Aguarde... Gravando 'digVal' de Retorno da NF-e."
            Application.DoEvents()
            ' Read once into digVal with quotes doubled, then written to the row of whichever
            ' screen matches.
            digVal = Replace(Reader.ReadElementString("digVal"), "'", "''")

            ' Screen 0 stores the digest on its issued-notes row; the remaining screens follow the
            ' same table and key mapping.
            If Nr_Tela_NFe = 0 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    " &
                            "SET DS_DIGEST_VALUE_NFE = '" & digVal & "'" &
                            " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
            End If

            If Nr_Tela_NFe = 1 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET DS_DIGEST_VALUE_NFE = '" & digVal & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
            End If

            If Nr_Tela_NFe = 16 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET DS_DIGEST_VALUE_NFE = '" & digVal & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)
            End If

            If Nr_Tela_NFe = 2 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET DS_DIGEST_VALUE_NFE = '" & digVal & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 14 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET DS_DIGEST_VALUE_NFE = '" & digVal & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 6 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET DS_DIGEST_VALUE_NFE = '" & digVal & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 10 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET DS_DIGEST_VALUE_NFE = '" & digVal & "'" &
                            " WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 13 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET DS_DIGEST_VALUE_NFE = '" & digVal & "'" &
                            " WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 15 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET DS_DIGEST_VALUE_NFE = '" & digVal & "'" &
                            " WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 9 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    " &
                            "SET DS_DIGEST_VALUE_NFE = '" & digVal & "'" &
                            " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
            End If
          End If

          '--> NFCom
          If Reader.Name = "cStat" Then
            ' In this branch the status checks come after the field checks. A cStat that directly
            ' follows a field consumed above in the same pass is still taken here.
            CD_Status = Reader.ReadElementString("cStat")
            ' Extends the summary with the consultation status code.
            DsRetorno = DsRetorno & CD_Status & ": "
          End If

          '--> NFCom
          If Reader.Name = "xMotivo" Then
            ' Closes the consultation's summary line with its reason.
            DS_Status = Reader.ReadElementString("xMotivo")
            DsRetorno = DsRetorno & DS_Status & vbCr
          End If
        End If

        '-----------------------------------------------
        'Ler o Retorno da Consulta do Recibo da NF-e
        '-----------------------------------------------
        '--> NFCom
        If strNo = "retConsReciNFe" Then
          ' Status bar message shown for every node of the receipt-query root.
          frm_Principal.st_Status.Text = "Aguarde... Lendo Retorno do Recibo da NF-e."
          Application.DoEvents()

          '--> NFCom
          If Reader.Name = "tpAmb" Then
            ' Same environment write as in the consultation branch, for the same screen numbers,
            ' with screen 8 again excluded.
            frm_Principal.st_Status.Text = "Aguarde... Gravando Ambiente de Retorno da NF-e."
            Application.DoEvents()
            ' Checked to be digits before it is spliced unquoted into the UPDATE.
            Nr_Ambiente = Numero_Retorno_WS(Reader.ReadElementString("tpAmb"))

            If Nr_Tela_NFe = 0 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    " &
                            "SET NR_AMBIENTE_NFE = " & Nr_Ambiente &
                            " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
            End If

            If Nr_Tela_NFe = 1 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET NR_AMBIENTE_NFE = " & Nr_Ambiente &
                            " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
            End If

            If Nr_Tela_NFe = 16 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET NR_AMBIENTE_NFE = " & Nr_Ambiente &
                            " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)
            End If

            If Nr_Tela_NFe = 2 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET NR_AMBIENTE_NFE = " & Nr_Ambiente &
                            " WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 14 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET NR_AMBIENTE_NFE = " & Nr_Ambiente &
                            " WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 6 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET NR_AMBIENTE_NFE = " & Nr_Ambiente &
                            " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 10 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET NR_AMBIENTE_NFE = " & Nr_Ambiente &
                            " WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 13 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET NR_AMBIENTE_NFE = " & Nr_Ambiente &
                            " WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 15 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET NR_AMBIENTE_NFE = " & Nr_Ambiente &
                            " WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 9 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    " &
                            "SET NR_AMBIENTE_NFE = " & Nr_Ambiente &
                            " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
            End If
          End If

          '--> NFCom
          If Reader.Name = "verAplic" Then
            ' Application version from the receipt query, stored in DS_VERSAO_NFE with the same
            ' screen mapping as the environment.
            frm_Principal.st_Status.Text = "Aguarde... Gravando Versão de Retorno do Aplicativo da NF-e."
            Application.DoEvents()
            ' Escaped once and reused by the matching screen's UPDATE.
            DS_Versao = Replace(Reader.ReadElementString("verAplic"), "'", "''")

            If Nr_Tela_NFe = 0 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    " &
                            "SET DS_VERSAO_NFE = '" & DS_Versao & "'" &
                            " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
            End If

            If Nr_Tela_NFe = 1 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET DS_VERSAO_NFE = '" & DS_Versao & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
            End If

            If Nr_Tela_NFe = 16 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET DS_VERSAO_NFE = '" & DS_Versao & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)
            End If

            If Nr_Tela_NFe = 2 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET DS_VERSAO_NFE = '" & DS_Versao & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 14 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET DS_VERSAO_NFE = '" & DS_Versao & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 6 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET DS_VERSAO_NFE = '" & DS_Versao & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 10 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET DS_VERSAO_NFE = '" & DS_Versao & "'" &
                            " WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 13 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET DS_VERSAO_NFE = '" & DS_Versao & "'" &
                            " WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 15 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET DS_VERSAO_NFE = '" & DS_Versao & "'" &
                            " WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 9 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    " &
                            "SET DS_VERSAO_NFE = '" & DS_Versao & "'" &
                            " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
            End If
          End If

          '--> NFCom
          If Reader.Name = "dhRecbto" Then
            ' Receipt time from the receipt query, stored in DT_PROTOCOLO_NFE.
            frm_Principal.st_Status.Text = "Aguarde... Gravando Data e Hora de Retorno do Recibo da NF-e."
            Application.DoEvents()
            ' Same 19-character cut as the consultation branch, keeping date and time and dropping
            ' any offset.
            DT_Retorno_Autorizacao = Microsoft.VisualBasic.Left(Replace(Reader.ReadElementString("dhRecbto"), "'", "''"), 19)

            If Nr_Tela_NFe = 0 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    " &
                              "SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(DT_Retorno_Autorizacao, "T", " ") & "', 102)" &
                              " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
            End If

            If Nr_Tela_NFe = 1 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                              "SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(DT_Retorno_Autorizacao, "T", " ") & "', 102)" &
                              " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
            End If

            If Nr_Tela_NFe = 16 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                              "SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(DT_Retorno_Autorizacao, "T", " ") & "', 102)" &
                              " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)
            End If

            If Nr_Tela_NFe = 2 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                              "SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(DT_Retorno_Autorizacao, "T", " ") & "', 102)" &
                              " WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 14 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                              "SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(DT_Retorno_Autorizacao, "T", " ") & "', 102)" &
                              " WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 6 Then
              ' Screen 6 alone reparses the cut timestamp with Convert.ToDateTime under the
              ' current culture. It reformats the result with the sortable "s" pattern
              ' yyyy-MM-ddTHH:mm:ss before the T is replaced. A value that cannot be parsed throws
              ' into the Catch.
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                              "SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(Convert.ToDateTime(DT_Retorno_Autorizacao).ToString("s"), "T", " ") & "', 102)" &
                              " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 10 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                              "SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(DT_Retorno_Autorizacao, "T", " ") & "', 102)" &
                              " WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 13 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                              "SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(DT_Retorno_Autorizacao, "T", " ") & "', 102)" &
                              " WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 15 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                              "SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(DT_Retorno_Autorizacao, "T", " ") & "', 102)" &
                              " WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 9 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    " &
                              "SET DT_PROTOCOLO_NFE = CONVERT(DATETIME, '" & Replace(DT_Retorno_Autorizacao, "T", " ") & "', 102)" &
                              " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
            End If
          End If

          '--> NFCom
          If Reader.Name = "nProt" Then
            ' Unlike the consultation branch, this list includes screen 8, which stores the
            ' protocol on its billing row with no check of CD_Status.
            frm_Principal.st_Status.Text = "Aguarde... Gravando Número do Protocolo de Retorno da NF-e."
            Application.DoEvents()

            ' The protocol is read inside each statement; only the matching screen's statement
            ' consumes the element.
            If Nr_Tela_NFe = 0 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    " &
                              "SET NR_PROTOCOLO_NFE = '" & Replace(Reader.ReadElementString("nProt"), "'", "''") & "'" &
                              " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
            End If

            If Nr_Tela_NFe = 1 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                              "SET NR_PROTOCOLO_NFE = '" & Replace(Reader.ReadElementString("nProt"), "'", "''") & "'" &
                              " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
            End If

            If Nr_Tela_NFe = 16 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                              "SET NR_PROTOCOLO_NFE = '" & Replace(Reader.ReadElementString("nProt"), "'", "''") & "'" &
                              " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)
            End If

            If Nr_Tela_NFe = 2 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                              "SET NR_PROTOCOLO_NFE = '" & Replace(Reader.ReadElementString("nProt"), "'", "''") & "'" &
                              " WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 14 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                              "SET NR_PROTOCOLO_NFE = '" & Replace(Reader.ReadElementString("nProt"), "'", "''") & "'" &
                              " WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 6 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                              "SET NR_PROTOCOLO_NFE = '" & Replace(Reader.ReadElementString("nProt"), "'", "''") & "'" &
                              " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 10 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                              "SET NR_PROTOCOLO_NFE = '" & Replace(Reader.ReadElementString("nProt"), "'", "''") & "'" &
                              " WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 13 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                              "SET NR_PROTOCOLO_NFE = '" & Replace(Reader.ReadElementString("nProt"), "'", "''") & "'" &
                              " WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 15 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                              "SET NR_PROTOCOLO_NFE = '" & Replace(Reader.ReadElementString("nProt"), "'", "''") & "'" &
                              " WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 9 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    " &
                              "SET NR_PROTOCOLO_NFE = '" & Replace(Reader.ReadElementString("nProt"), "'", "''") & "'" &
                              " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
            End If

            ' Screen 8 stores the protocol on the billing row keyed from frm_Notas_Faturamento,
            ' the same row screen 1 uses.
            If Nr_Tela_NFe = 8 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                              "SET NR_PROTOCOLO_NFE = '" & Replace(Reader.ReadElementString("nProt"), "'", "''") & "'" &
                              " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
            End If
          End If

          '--> NFCom
          If Reader.Name = "digVal" Then
            ' Here the digest is read inside each statement rather than into digVal, so digVal
            ' keeps any value left by an earlier branch.
            frm_Principal.st_Status.Text = "Aguarde... Gravando 'digVal' de Retorno da NF-e."
            Application.DoEvents()

            If Nr_Tela_NFe = 0 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    " &
                              "SET DS_DIGEST_VALUE_NFE = '" & Replace(Reader.ReadElementString("digVal"), "'", "''") & "'" &
                              " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
            End If

            If Nr_Tela_NFe = 1 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                              "SET DS_DIGEST_VALUE_NFE = '" & Replace(Reader.ReadElementString("digVal"), "'", "''") & "'" &
                              " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
            End If

            If Nr_Tela_NFe = 16 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                              "SET DS_DIGEST_VALUE_NFE = '" & Replace(Reader.ReadElementString("digVal"), "'", "''") & "'" &
                              " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)
            End If

            If Nr_Tela_NFe = 2 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                              "SET DS_DIGEST_VALUE_NFE = '" & Replace(Reader.ReadElementString("digVal"), "'", "''") & "'" &
                              " WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 14 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                              "SET DS_DIGEST_VALUE_NFE = '" & Replace(Reader.ReadElementString("digVal"), "'", "''") & "'" &
                              " WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 6 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                              "SET DS_DIGEST_VALUE_NFE = '" & Replace(Reader.ReadElementString("digVal"), "'", "''") & "'" &
                              " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 10 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                              "SET DS_DIGEST_VALUE_NFE = '" & Replace(Reader.ReadElementString("digVal"), "'", "''") & "'" &
                              " WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 13 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                              "SET DS_DIGEST_VALUE_NFE = '" & Replace(Reader.ReadElementString("digVal"), "'", "''") & "'" &
                              " WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 15 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                              "SET DS_DIGEST_VALUE_NFE = '" & Replace(Reader.ReadElementString("digVal"), "'", "''") & "'" &
                              " WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 9 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    " &
                              "SET DS_DIGEST_VALUE_NFE = '" & Replace(Reader.ReadElementString("digVal"), "'", "''") & "'" &
                              " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
            End If
          End If

          '--> NFCom
          If Reader.Name = "cStat" Then
            ' The receipt-query status also feeds the DS_STATUS_RETORNO_NFE write below.
            CD_Status = Reader.ReadElementString("cStat")
            DsRetorno = DsRetorno & CD_Status & ": "
          End If

          '--> NFCom
          If Reader.Name = "xMotivo" Then
            DS_Status = Reader.ReadElementString("xMotivo")
            ' DS_Status now holds this reason, and the block below writes it to the note's row.
            DsRetorno = DsRetorno & DS_Status & vbCr
          End If

          ' This test runs on every node of the receipt branch, not only after xMotivo.
          ' DS_STATUS_RETORNO_NFE is therefore rewritten on each pass with DS_Status as it stands,
          ' an empty string until the first xMotivo. The column ends up holding the last reason
          ' read inside this root. Apostrophes are removed here rather than doubled.
          If CD_Status = 100 Then
            ' Only the status-100 side changes the status bar. Both sides send the same UPDATE for
            ' the same screen numbers, including screen 8.
            frm_Principal.st_Status.Text = "Aguarde... Gravando Descrição do Status de Retorno da NF-e."
            Application.DoEvents()
            If Nr_Tela_NFe = 0 Then
              ' For a reason such as "it's", the stored text is "its", because the apostrophe is
              ' dropped.
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    " &
                            "SET DS_STATUS_RETORNO_NFE = '" & Replace(DS_Status, "'", "") & "'" &
                            " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
            End If

            If Nr_Tela_NFe = 1 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET DS_STATUS_RETORNO_NFE = '" & Replace(DS_Status, "'", "") & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
            End If

            If Nr_Tela_NFe = 8 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET DS_STATUS_RETORNO_NFE = '" & Replace(DS_Status, "'", "") & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
            End If

            If Nr_Tela_NFe = 16 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET DS_STATUS_RETORNO_NFE = '" & Replace(DS_Status, "'", "") & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)
            End If

            If Nr_Tela_NFe = 2 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET DS_STATUS_RETORNO_NFE = '" & Replace(DS_Status, "'", "") & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 14 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET DS_STATUS_RETORNO_NFE = '" & Replace(DS_Status, "'", "") & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 6 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET DS_STATUS_RETORNO_NFE = '" & Replace(DS_Status, "'", "") & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 10 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET DS_STATUS_RETORNO_NFE = '" & Replace(DS_Status, "'", "") & "'" &
                            " WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 13 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET DS_STATUS_RETORNO_NFE = '" & Replace(DS_Status, "'", "") & "'" &
                            " WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 15 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET DS_STATUS_RETORNO_NFE = '" & Replace(DS_Status, "'", "") & "'" &
                            " WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 9 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    " &
                            "SET DS_STATUS_RETORNO_NFE = '" & Replace(DS_Status, "'", "") & "'" &
                            " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
            End If
          Else
            ' Non-100 statuses are stored the same way, so a rejection reason also lands in
            ' DS_STATUS_RETORNO_NFE.
            If Nr_Tela_NFe = 0 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    " &
                            "SET DS_STATUS_RETORNO_NFE = '" & Replace(DS_Status, "'", "") & "'" &
                            " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
            End If

            If Nr_Tela_NFe = 8 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET DS_STATUS_RETORNO_NFE = '" & Replace(DS_Status, "'", "") & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
            End If

            If Nr_Tela_NFe = 1 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET DS_STATUS_RETORNO_NFE = '" & Replace(DS_Status, "'", "") & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
            End If

            If Nr_Tela_NFe = 16 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET DS_STATUS_RETORNO_NFE = '" & Replace(DS_Status, "'", "") & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)
            End If

            If Nr_Tela_NFe = 2 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET DS_STATUS_RETORNO_NFE = '" & Replace(DS_Status, "'", "") & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 14 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET DS_STATUS_RETORNO_NFE = '" & Replace(DS_Status, "'", "") & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 6 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET DS_STATUS_RETORNO_NFE = '" & Replace(DS_Status, "'", "") & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 10 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET DS_STATUS_RETORNO_NFE = '" & Replace(DS_Status, "'", "") & "'" &
                            " WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 13 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET DS_STATUS_RETORNO_NFE = '" & Replace(DS_Status, "'", "") & "'" &
                            " WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 15 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET DS_STATUS_RETORNO_NFE = '" & Replace(DS_Status, "'", "") & "'" &
                            " WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 9 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    " &
                            "SET DS_STATUS_RETORNO_NFE = '" & Replace(DS_Status, "'", "") & "'" &
                            " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
            End If
          End If
        End If

        '-----------------------------------------------
        'Ler o Retorno do Cancelamento
        '-----------------------------------------------

        '--> NFCom
        If strNo = "retCancNFe" Then
          ' Status bar message shown for every node of the cancellation root.
          Frm_Principal.st_Status.Text = "Aguarde... Lendo Retorno do Cancelamento da NF-e."
          Application.DoEvents()

          '--> NFCom
          If Reader.Name = "verAplic" Then
            ' Cancellation results go to the columns ending in _CANCELAMENTO. Screens 8 and 9 have
            ' no branch here for the version or the receipt time.
            frm_Principal.st_Status.Text = "Aguarde... Gravando Versão de Retorno do Aplicativo NF-e."
            Application.DoEvents()
            ' Escaped once and reused by whichever listed screen matches.
            DS_Versao = Replace(Reader.ReadElementString("verAplic"), "'", "''")

            If Nr_Tela_NFe = 0 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    " &
                            "SET DS_VERSAO_NFE_CANCELAMENTO = '" & DS_Versao & "'" &
                            " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
            End If

            If Nr_Tela_NFe = 1 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET DS_VERSAO_NFE_CANCELAMENTO = '" & DS_Versao & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
            End If

            If Nr_Tela_NFe = 16 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET DS_VERSAO_NFE_CANCELAMENTO = '" & DS_Versao & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)
            End If

            If Nr_Tela_NFe = 2 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET DS_VERSAO_NFE_CANCELAMENTO = '" & DS_Versao & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 14 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET DS_VERSAO_NFE_CANCELAMENTO = '" & DS_Versao & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 6 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                            "SET DS_VERSAO_NFE_CANCELAMENTO = '" & DS_Versao & "'" &
                            " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 10 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET DS_VERSAO_NFE_CANCELAMENTO = '" & DS_Versao & "'" &
                            " WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 13 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET DS_VERSAO_NFE_CANCELAMENTO = '" & DS_Versao & "'" &
                            " WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 15 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET DS_VERSAO_NFE_CANCELAMENTO = '" & DS_Versao & "'" &
                            " WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
            End If
          End If

          '--> NFCom
          If Reader.Name = "cStat" Then
            ' The cancellation status joins the summary; no status column is written in this
            ' branch.
            CD_Status = Reader.ReadElementString("cStat")
            DsRetorno = DsRetorno & CD_Status & ": "
          End If

          '--> NFCom
          If Reader.Name = "xMotivo" Then
            ' Completes the cancellation's summary line with its reason.
            DS_Status = Reader.ReadElementString("xMotivo")
            DsRetorno = DsRetorno & DS_Status & vbCr
          End If

          '--> NFCom
          If Reader.Name = "dhRecbto" Then
            ' Receipt time of the cancellation, stored in DT_PROTOCOLO_NFE_CANCELAMENTO.
            frm_Principal.st_Status.Text = "Aguarde... Gravando Data e Hora de Retorno do Recibo da NF-e."
            Application.DoEvents()
            ' Same 19-character cut as the other branches; the T is swapped for a space in each
            ' UPDATE.
            DT_Retorno_Autorizacao = Microsoft.VisualBasic.Left(Replace(Reader.ReadElementString("dhRecbto"), "'", "''"), 19)

            If Nr_Tela_NFe = 0 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    " &
                            "SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(DT_Retorno_Autorizacao, "T", " ") & "', 102)" &
                            " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
            End If

            If Nr_Tela_NFe = 1 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                              "SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(DT_Retorno_Autorizacao, "T", " ") & "', 102)" &
                              " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
            End If

            If Nr_Tela_NFe = 16 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                              "SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(DT_Retorno_Autorizacao, "T", " ") & "', 102)" &
                              " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)
            End If

            If Nr_Tela_NFe = 2 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                              "SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(DT_Retorno_Autorizacao, "T", " ") & "', 102)" &
                              " WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 14 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                              "SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(DT_Retorno_Autorizacao, "T", " ") & "', 102)" &
                              " WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 6 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                              "SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(DT_Retorno_Autorizacao, "T", " ") & "', 102)" &
                              " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 10 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(DT_Retorno_Autorizacao, "T", " ") & "', 102)" &
                            " WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 13 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(DT_Retorno_Autorizacao, "T", " ") & "', 102)" &
                            " WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 15 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET DT_PROTOCOLO_NFE_CANCELAMENTO = CONVERT(DATETIME, '" & Replace(DT_Retorno_Autorizacao, "T", " ") & "', 102)" &
                            " WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
            End If
          End If

          '--> NFCom
          If Reader.Name = "nProt" Then
            ' Cancellation protocol. Screen 8 is listed in this block but screen 9 is not, so
            ' screen 9 leaves the element unread.
            frm_Principal.st_Status.Text = "Aguarde... Gravando Protocolo de Retorno da NF-e."
            Application.DoEvents()
            ' Read inside the matching statement and quote-doubled because it sits in a SQL
            ' literal.
            If Nr_Tela_NFe = 0 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS    " &
                            "SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Replace(Reader.ReadElementString("nProt"), "'", "''") & "'" &
                            " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
            End If

            If Nr_Tela_NFe = 1 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                              "SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Replace(Reader.ReadElementString("nProt"), "'", "''") & "'" &
                              " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
            End If

            If Nr_Tela_NFe = 16 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                              "SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Replace(Reader.ReadElementString("nProt"), "'", "''") & "'" &
                              " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)
            End If

            If Nr_Tela_NFe = 2 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                              "SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Replace(Reader.ReadElementString("nProt"), "'", "''") & "'" &
                              " WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 14 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                              "SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Replace(Reader.ReadElementString("nProt"), "'", "''") & "'" &
                              " WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 6 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                              "SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Replace(Reader.ReadElementString("nProt"), "'", "''") & "'" &
                              " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 10 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Replace(Reader.ReadElementString("nProt"), "'", "''") & "'" &
                            " WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 13 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Replace(Reader.ReadElementString("nProt"), "'", "''") & "'" &
                            " WHERE CD_NOTA       = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
            End If

            If Nr_Tela_NFe = 15 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS   " &
                            "SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Replace(Reader.ReadElementString("nProt"), "'", "''") & "'" &
                            " WHERE CD_NOTA       = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
            End If

            ' Screen 8 stores the cancellation protocol on its billing row keyed from
            ' frm_Notas_Faturamento.
            If Nr_Tela_NFe = 8 Then
              CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                              "SET NR_PROTOCOLO_NFE_CANCELAMENTO = '" & Replace(Reader.ReadElementString("nProt"), "'", "''") & "'" &
                              " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
            End If
          End If
        End If

        '-----------------------------------------------
        'Ler o Retorno da Inutilização da NF-e
        '-----------------------------------------------
        '--> NFCom
        If strNo = "retInutNFe" Then
          ' Status bar message shown for every node of the number-range reply.
          Frm_Principal.st_Status.Text = "Aguarde... Lendo Retorno de Inutilização da NF-e."
          Application.DoEvents()
          ' The status read here gates the INSERT below: only 102 leads to a stored row.
          If Reader.Name = "cStat" Then
            CD_Status = Reader.ReadElementString("cStat")
            DsRetorno = DsRetorno & CD_Status & ": "
          End If

          If Reader.Name = "xMotivo" Then
            ' Completes the summary line for the range request.
            DS_Status = Reader.ReadElementString("xMotivo")
            DsRetorno = DsRetorno & DS_Status & vbCr
          End If

          ' Model text, quote-doubled because it goes inside quotes in the INSERT.
          If Reader.Name = "mod" Then 'Model
            mod1 = Replace(Reader.ReadElementString("mod"), "'", "''")
          End If

          ' Series text, quote-doubled for the same reason.
          If Reader.Name = "serie" Then
            Serie = Replace(Reader.ReadElementString("serie"), "'", "''")
          End If

          '--> NFCom
          If Reader.Name = "nNFIni" Then
            ' First and last numbers of the range are converted to Integer on assignment and
            ' inserted unquoted.
            Numero_NF_Inicial = Reader.ReadElementString("nNFIni")
          End If

          If Reader.Name = "nNFFin" Then
            ' Last number of the range; a non-numeric value raises an error that the Catch
            ' handles.
            Numero_NF_Final = Reader.ReadElementString("nNFFin")
          End If

          If Reader.Name = "ano" Then
            ' Year value checked by Numero_Retorno_WS because it goes into NR_ANO unquoted.
            ano = Numero_Retorno_WS(Reader.ReadElementString("ano"))
          End If

          ' The INSERT fires only when status 102 has been read and the reader reaches nProt. It
          ' uses whatever model, series, range and year were collected earlier in the reply, so
          ' those elements must come before nProt. Each nProt that meets the condition inserts one
          ' row.
          If CD_Status = 102 Then
            If Reader.Name = "nProt" Then
              Frm_Principal.st_Status.Text = "Aguarde... Gravando dados de Retorno da Inutilização da NF-e"
              Application.DoEvents()
              ' CD_USUARIO and CD_USUARIOAT both get Codigo_Usuario, DT_ATUALIZACAO comes from the
              ' database clock, and the justification is taken from frm_Nfe_Inutilizacao with
              ' quotes doubled. The year and the range numbers go in unquoted.
              CnBanco.Execute("INSERT INTO " &
                            "TBL_NFE_INUTILIZADAS " &
                            "(NR_ANO,         CD_USUARIO,             CD_USUARIOAT,       DT_ATUALIZACAO, DS_JUSTIFICATIVA,                                      DS_MODELO,        DS_SERIE,        NR_PROTOCOLO,                               NR_INICIAL,         NR_FINAL) VALUES                       (" & ano & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", GETDATE(), '" & Replace(frm_Nfe_Inutilizacao.txt_Justificativa.Text, "'", "''") & "', '" & mod1 & "', '" & Serie & "', '" & Replace(Reader.ReadElementString("nProt"), "'", "''") & "', " & Numero_NF_Inicial & ", " & Numero_NF_Final & ")")

              ' The value Busca_Identity returns for this table is left in the shared
              ' Codigo_Pesquisado for the caller.
              Codigo_Pesquisado = Busca_Identity("TBL_NFE_INUTILIZADAS")
            End If
          End If
        End If

        '-----------------------------------------------
        'Ler o Status do Serviço da NF-e
        '-----------------------------------------------
        '--> NFCom
        If strNo = "retConsStatServ" Then
          ' Status bar message for the service-status reply, which is only summarised.
          Frm_Principal.st_Status.Text = "Aguarde... Lendo Retorno de Status de Serviço da NF-e."
          Application.DoEvents()
          ' The service status feeds only CD_Status and the summary, which the code after the loop
          ' uses.
          If Reader.Name = "cStat" Then
            CD_Status = Reader.ReadElementString("cStat")
            DsRetorno = DsRetorno & CD_Status & ": "
          End If

          If Reader.Name = "xMotivo" Then
            DS_Status = Reader.ReadElementString("xMotivo")
            DsRetorno = DsRetorno & DS_Status & vbCr
          End If
        End If

        ' The registry-query reply feeds only the status summary.
        If strNo = "retConsCad" Then
          Frm_Principal.st_Status.Text = "Aguarde... Lendo Retorno de Envio da NF-e."
          Application.DoEvents()
          If Reader.Name = "cStat" Then
            CD_Status = Reader.ReadElementString("cStat")
            DsRetorno = DsRetorno & CD_Status & ": "
          End If

          If Reader.Name = "xMotivo" Then
            DS_Status = Reader.ReadElementString("xMotivo")
            DsRetorno = DsRetorno & DS_Status & vbCr
          End If
        End If

        ' Status bar message for the download reply.
        If strNo = "retDownloadNFe" Then
          Frm_Principal.st_Status.Text = "Aguarde... Lendo Retorno de Download NF-e."
          Application.DoEvents()
          ' The download status is checked against 140 below on every pass after it is read.
          If Reader.Name = "cStat" Then
            CD_Status = Reader.ReadElementString("cStat")
            DsRetorno = DsRetorno & CD_Status & ": "
          End If

          If Reader.Name = "xMotivo" Then
            DS_Status = Reader.ReadElementString("xMotivo")
            DsRetorno = DsRetorno & DS_Status & vbCr
          End If

          'Ler o XML para gerar o Resumo do XML
          If CD_Status = 140 Then

            ' Status 140 triggers a second parse of the same file with LINQ to XML. The path is
            ' the NFe folder, where every screen other than 8 and 9 saved the reply. The check
            ' first succeeds in the same pass that read cStat 140, after any xMotivo taken in that
            ' pass, so later elements are not read by the loop.
            Dim xmlDoc As XDocument = XDocument.Load(My.Application.Info.DirectoryPath & "\NFe\Retorno_WS_" & Codigo_Usuario & ".xml")
            ' All lookups use the root's namespace, which is the wrapper's NF-e namespace when a
            ' wrapper was written.
            Dim ns As XNamespace = xmlDoc.Root.Name.Namespace
            ' Takes the first nfeProc and the first protNFe anywhere under the root; each is
            ' Nothing when absent.
            Dim xmlNFeProc = (From xml_linq In xmlDoc.Descendants(ns + "nfeProc") Select xml_linq).FirstOrDefault
            Dim xmlProtNFe = (From xml_linq In xmlDoc.Descendants(ns + "protNFe") Select xml_linq).FirstOrDefault

            ' The document is saved only when both elements are found. Otherwise the loop still
            ' ends through the Exit Do below without saving anything.
            If xmlNFeProc IsNot Nothing And xmlProtNFe IsNot Nothing Then

              ' Closes the stream reader early and sets it to Nothing so the close after the loop
              ' skips it.
              Reader.Close()
              Reader = Nothing

              ' The first chNFe under protNFe becomes the file name. The element converts to its
              ' text value when assigned to a String.
              Dim ChaveNFE As String = ( _
              From xml_linq In xmlProtNFe.Descendants(ns + "chNFe") _
              ).FirstOrDefault

              'Grava XML Baixado
              Arquivo = System.IO.File.CreateText(My.Application.Info.DirectoryPath & "\NFe\Download\Recepcao\" & ChaveNFE & ".xml")

              ' Writes a UTF-8 declaration, matching the encoding CreateText uses, followed by the
              ' nfeProc element serialised by ToString. The Download\Recepcao folder must already
              ' exist, and an existing file with the same key is overwritten.
              Arquivo.Write("<?xml version=""1.0"" encoding=""UTF-8"" ?>")
              Arquivo.Write(xmlNFeProc.ToString())
              ' Closing flushes the saved document to disk.
              Arquivo.Close()

              ' Leaves the read loop immediately after saving.
              Exit Do

            End If

            ' A 140 reply without both elements also ends the loop, leaving DsRetorno with what
            ' was read so far.
            Exit Do
          End If
        End If

        '-----------------------------------------------
        'NT 31
        '-----------------------------------------------
        'Nota Tecnica 2018/005 Consulta NF-e pela Chave com o Codigo do Destinatario

        If strNo = "retconsNFeDest" Then
          ' Status bar message for the recipient-query reply, which is only summarised.
          Frm_Principal.st_Status.Text = "Aguarde... Lendo Retorno de Download NF-e."
          Application.DoEvents()
          ' Only the status code and reason are taken from this reply.
          If Reader.Name = "cStat" Then
            CD_Status = Reader.ReadElementString("cStat")
            DsRetorno = DsRetorno & CD_Status & ": "
          End If

          If Reader.Name = "xMotivo" Then
            DS_Status = Reader.ReadElementString("xMotivo")
            DsRetorno = DsRetorno & DS_Status & vbCr
          End If
        End If
      Loop

      ' CD_Status is an Integer, so this test is true on every run, including when no cStat was
      ' read and the value is still 0.
      If IsNumeric(CD_Status) Then

        ' Validar_Status_Retorno_NFe receives the last status code and reason read.
        Validar_Status_Retorno_NFe(CD_Status, DS_Status)

        Frm_Principal.st_Status.Text = "Aguarde... Atualizando Status de Retorno da NF-e."
        ' Lets the status bar repaint before the final status writes.
        Application.DoEvents()

        '--> NFCom
        If Nr_Tela_NFe = 0 And frm_Chamou = "frm_Outras_Notas" Then
          ' The final status is written only when both the screen number and the shared frm_Chamou
          ' form name agree. For example, screen 1 called with frm_Chamou "frm_Outras_Notas"
          ' writes nothing here. CD_Status goes in unquoted as a number.
          CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS " &
                          "SET CD_STATUS_NFE_RETORNO = " & CD_Status &
                          " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
        End If

        '--> NFCom
        If Nr_Tela_NFe = 1 And frm_Chamou = "frm_Notas_Faturamento" Then
          ' Screen 1 requires frm_Chamou "frm_Notas_Faturamento".
          CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                          "SET CD_STATUS_NFE_RETORNO = " & CD_Status &
                          " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
        End If

        '--> NFCom
        If Nr_Tela_NFe = 8 And frm_Chamou = "frm_Notas_Faturamento" Then
          ' Screen 8 requires the same frm_Chamou as screen 1 and writes the same billing row.
          CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                          "SET CD_STATUS_NFE_RETORNO = " & CD_Status &
                          " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)
        End If

        '--> NFCom
        If Nr_Tela_NFe = 16 And frm_Chamou = "frm_Notas_Faturamento_Simplificado" Then
          ' Screen 16 pairs with "frm_Notas_Faturamento_Simplificado" and its txt_Codigo key.
          CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                          "SET CD_STATUS_NFE_RETORNO = " & CD_Status &
                          " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Simplificado.txt_Codigo.Text)
        End If

        '--> NFCom
        If Nr_Tela_NFe = 2 And frm_Chamou = "frm_Pedidos_Faturamento_Agrupado" Then
          ' Screen 2 pairs with "frm_Pedidos_Faturamento_Agrupado" and writes the billing table.
          CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                          "SET CD_STATUS_NFE_RETORNO = " & CD_Status &
                          " WHERE CD_LANCAMENTO = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
        End If

        '--> NFCom
        If Nr_Tela_NFe = 14 And frm_Chamou = "frm_Orcamentos_Gerar_Dados_Automaticos" Then
          ' Screen 14 pairs with "frm_Orcamentos_Gerar_Dados_Automaticos" and writes the billing
          ' table.
          CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                          "SET CD_STATUS_NFE_RETORNO = " & CD_Status &
                          " WHERE CD_LANCAMENTO = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
        End If

        '--> NFCom
        If Nr_Tela_NFe = 6 And frm_Chamou = "frm_Notas_Faturamento_Dinamico" Then
          ' Screen 6 pairs with "frm_Notas_Faturamento_Dinamico".
          CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                          "SET CD_STATUS_NFE_RETORNO = " & CD_Status &
                          " WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.lbl_Codigo_Lancamento_NF.Text)
        End If

        '--> NFCom
        If Nr_Tela_NFe = 10 And frm_Chamou = "frm_Pedidos_Faturamento_Agrupado" Then
          ' Screen 10 requires the same frm_Chamou as screen 2 but writes the issued-notes table
          ' by CD_NOTA.
          CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS " &
                          "SET CD_STATUS_NFE_RETORNO = " & CD_Status &
                          " WHERE CD_NOTA       = " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text)
        End If

        '--> NFCom
        If Nr_Tela_NFe = 13 And frm_Chamou = "frm_Outras_Notas_Dinamico" Then
          ' Screen 13 pairs with "frm_Outras_Notas_Dinamico".
          CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS " &
                          "SET CD_STATUS_NFE_RETORNO = " & CD_Status &
                          " WHERE CD_NOTA = " & frm_Outras_Notas_Dinamico.lbl_Codigo_Lancamento_NF.Text)
        End If

        '--> NFCom
        If Nr_Tela_NFe = 15 And frm_Chamou = "frm_Orcamentos_Gerar_Dados_Automaticos" Then
          ' Screen 15 requires the same frm_Chamou as screen 14 but writes the issued-notes table.
          CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS " &
                          "SET CD_STATUS_NFE_RETORNO = " & CD_Status &
                          " WHERE CD_NOTA = " & frm_Orcamentos_Gerar_Dados_Automaticos.lbl_Codigo_Lancamento_NF.Text)
        End If

        '--> NFCom
        If Nr_Tela_NFe = 9 And frm_Chamou = "frm_Outras_Notas" Then
          ' Screen 9 pairs with "frm_Outras_Notas", like screen 0, and writes the same row.
          CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS " &
                          "SET CD_STATUS_NFE_RETORNO = " & CD_Status &
                          " WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text)
        End If

      End If

      ' Called before any result message below is shown.
      Procedures.Loading_Fim(False)
      ' How results are shown depends on the screen: 8 and 9 have their own rules, and all other
      ' screens share the Case Else.
      Select Case Nr_Tela_NFe
        Case 8
          ' For screen 8, status 140 or 100 shows only the first summary line as information. Any
          ' other status shows the full summary as critical.
          If CD_Status = 140 Or CD_Status = 100 Then
            Dim msg = DsRetorno
            ' Finds the first line break. For "104: A" vbCr "100: B" vbCr, idx is 6, so "104: A"
            ' is shown. With no break, idx is -1 and the whole text is kept.
            Dim idx As Integer = msg.IndexOfAny(New Char() {ControlChars.Cr, ControlChars.Lf})
            If idx >= 0 Then msg = msg.Substring(0, idx)
            MsgBox(msg, MsgBoxStyle.Information, My.Application.Info.Title)
          Else
            ' Every other screen 8 status shows all collected lines so the user sees each code and
            ' reason.
            MsgBox(DsRetorno, MsgBoxStyle.Critical, My.Application.Info.Title)
          End If

        Case 9
          ' Screen 9 first clears the NFe\Destinadas copy so the File.Copy at the end of this
          ' case, which does not overwrite, finds no existing target.
          If File.Exists(My.Application.Info.DirectoryPath & "\NFe\Destinadas\" & "Retorno_WS_" & Codigo_Usuario & ".xml") Then
            File.Delete(My.Application.Info.DirectoryPath & "\NFe\Destinadas\" & "Retorno_WS_" & Codigo_Usuario & ".xml")
          End If

          ' For screen 9 the last status decides whether, and how, the summary is shown.
          Select Case CD_Status
            Case 137
              ' Status 137 shows no box; the summary is left in the shared Erros field instead.
              Erros = DsRetorno

            ' Status 100 shows only the first summary line as information, cut the same way as for
            ' screen 8.
            Case 100
              Dim msg As String = DsRetorno
              Dim idx As Integer = msg.IndexOfAny(New Char() {ControlChars.Cr, ControlChars.Lf})
              If idx >= 0 Then msg = msg.Substring(0, idx)
              MsgBox(msg, MsgBoxStyle.Information, My.Application.Info.Title)

            ' Status 138 shows nothing and leaves Erros unchanged.
            Case 138

            Case Else
              ' Any other status shows the full summary as critical.
              MsgBox(DsRetorno, MsgBoxStyle.Critical, My.Application.Info.Title)
          End Select

          ' Copies the NFCom working file into NFe\Destinadas for every screen 9 status, 137 and
          ' 138 included.
          If File.Exists(My.Application.Info.DirectoryPath & "\NFCom\" & "Retorno_WS_" & Codigo_Usuario & ".xml") Then
            ' File.Copy is called without overwrite, so it depends on the delete at the start of
            ' this case having removed the target.
            File.Copy(My.Application.Info.DirectoryPath & "\NFCom\" & "Retorno_WS_" & Codigo_Usuario & ".xml", My.Application.Info.DirectoryPath & "\NFe\Destinadas\" & "Retorno_WS_" & Codigo_Usuario & ".xml")
          End If

        Case Else
          ' Screens 2, 6, 10, 14 and 15 show no status box here. They still get the warning for
          ' 110, 301 and 302 and still set the shared results.
          If Not _
            (Nr_Tela_NFe = 2 _
            Or Nr_Tela_NFe = 6 _
            Or Nr_Tela_NFe = 10 _
            Or Nr_Tela_NFe = 14 _
            Or Nr_Tela_NFe = 15) _
            Then

            ' Codes up to 112 other than 100 and 103 are shown as information, and codes above 112
            ' as critical, while 100 and 103 show nothing. For example, 104 gives an information
            ' box and 204 a critical one. A run with no cStat has CD_Status 0 and shows an
            ' information box.
            If CD_Status <= 112 Then
              If CD_Status <> 103 And CD_Status <> 100 Then
                ' Shows the full summary text, all lines included.
                MsgBox(DsRetorno, MsgBoxStyle.Information, My.Application.Info.Title)
              End If
            Else
              ' Codes above 112 show the full summary as critical.
              MsgBox(DsRetorno, MsgBoxStyle.Critical, My.Application.Info.Title)
            End If
          End If
          ' Codes 110, 301 and 302 add a warning box on top of any box above, for every screen
          ' that reaches this case.
          Select Case CD_Status
            Case 110, 301, 302
              MsgBox("NOTA FISCAL COM USO DENEGADO!" & vbNewLine & "EFETUE O CANCELAMENTO DA NOTA FISCAL PRA ESTORNAR OS DADOS FINANCEIROS!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
          End Select

          ' Leaves the summary and the last status code in shared fields for the caller; screens 8
          ' and 9 do not set them.
          Retorno_WS_Envio = DsRetorno
          Cd_Status_Retorno_WS_Envio = CD_Status
      End Select

      ' Closes the reader unless the download branch already closed it and set it to Nothing.
      If Reader IsNot Nothing Then
        Reader.Close()
      End If
      ' GravarMD5NFE runs only after a parse that reached this point without an exception, and it
      ' receives the same screen number.
      Call GravarMD5NFE(Nr_Tela_NFe)
    Catch ex As Exception
      ' Catch cleanup. Arquivo may be Nothing or already closed, so its close is wrapped and any
      ' error is ignored.
      Try
        Arquivo.Close()
        ' Cleared so no later code in this call touches the writer again.
        Arquivo = Nothing
      Catch
      End Try

      ' The reader is closed the same guarded way, so this user's working file is released for the
      ' next call.
      Try
        If Reader IsNot Nothing Then
          Reader.Close()
        End If
      Catch
      End Try

      ' Reports the error text plus the current method name through Trata_Erros. None of the
      ' normal path's message boxes or shared results are produced.
      Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
    End Try

  End Sub

  ''' <summary>
  ''' Returns the trimmed text when it is a non-empty run of ASCII digits, and throws
  ''' FormatException otherwise, so callers can splice the result unquoted into SQL. For example, "
  ''' 123 " gives "123", while "12a", "-5", "1.5", an empty string and Nothing all throw. Leading
  ''' zeros are kept, so "007" stays "007".
  ''' </summary>
  Private Function Numero_Retorno_WS(Valor As String) As String
    ' If maps Nothing to an empty string before Trim, so a missing value reaches the length test
    ' instead of failing on Trim.
    Dim Texto As String = If(Valor, "").Trim()
    ' Compares each character with the range "0" to "9" only, so other Unicode digits that
    ' Char.IsDigit would accept are rejected. OrElse skips the scan when the text is empty.
    If Texto.Length = 0 OrElse Not Texto.All(Function(c) c >= "0"c AndAlso c <= "9"c) Then
      ' The message is fixed text; the offending value is not included in it.
      Throw New FormatException("Valor numérico inválido no retorno do WebService.")
    End If
    ' The trimmed text is returned, not a parsed number, so values longer than any integer type
    ' are still accepted.
    Return Texto
  End Function
End Class
