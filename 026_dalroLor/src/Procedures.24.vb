' Builds a distribution XML file for a cancelled NF-e from values stored in the database and from
' a saved cancellation request file. Gera_XML_Cancelamento_Distribuicao uses the shared frm_Chamou
' value to decide which form or grid row supplies the note's code. It reads that note's key,
' protocol, status and recipient fields from one of two views, then looks for "<name>-ped-can.xml"
' under Arquivos or NFe\Canceladas. When that file has content, it writes a new file under
' NFe\Distribuicao that joins the request text to a return block built from the database values.
' The global X_Recepcao_NFE_Eventos chooses between the procCancNFe/retCancNFe layout and the
' procEventoNFe/retEvento layout, progress is shown in frm_Principal's status text, and any
' exception goes to Trata_Erros.
Partial Public Module Procedures

    ''' <summary>
    ''' Depends on shared state rather than its arguments. frm_Chamou must hold one of the caller
    ''' names listed below, and the matching form must already show the note, or its grid must have
    ''' a current row, because every step reads the code, key and file name from that form again.
    ''' </summary>
    Public Sub Gera_XML_Cancelamento_Distribuicao(ByVal X_Distribuir As Boolean)
        ' Declared outside the Try so the Catch block can still reach the writer and close it when
        ' an exception is raised after the file was created.
        Dim Arq_Notas As System.IO.StreamWriter
        Try
            Dim RsNotas As New ADODB.Recordset
            Dim St_Sql As String
            Dim Tp_Amb As String
            Dim St_Prot_Cancel As String
            Dim St_Dt_Prot_Cancel As String
            Dim St_Ch_NFe As String
            Dim St_Rc_NFe As String
            Dim St_Dig_NFe As String
            Dim St_Ds_Ver As String
            Dim St_CNPJ_Dest As String
            Dim C_NFe As New nfe
            Dim St_UF_Nota As String
            Dim St_Cod As Integer
            Dim St_Mensagem As String = ""

            ' First value for the cUF/cOrgao output. It is replaced from DS_UF_FILIAL once a row
            ' is read, and that column falls back to this same status-bar UF text when it is null.
            St_UF_Nota = C_NFe.UF_N(frm_Principal.st_UF.Text)

            ' A client-side cursor makes RecordCount report the real number of rows, which the
            ' check after the query relies on.
            With RsNotas
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' DoEvents lets the status text repaint before the database call blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados do XML NF-e."
            Application.DoEvents()

            ' Callers in the billing-notes family read SEL_NOTAS_FATURAMENTO by CD_LANCAMENTO and
            ' alias NR_CPFCNPJ_CLIENTE to NR_CPFCNPJ_ENTIDADE. Callers in the other-notes family
            ' read SEL_NOTAS_EMITIDAS by CD_NOTA. Because of the alias, the field reads below use
            ' one set of column names for every case.
            Select Case frm_Chamou
                Case "frm_Notas_Faturamento", "frm_Notas_Faturamento_Danfe", "frm_Notas_Faturamento_Cancelamento"

                    ' Each ISNULL turns a null column into 0, or into the current UF for
                    ' DS_UF_FILIAL, so later code mostly tests for "0" instead of DBNull. A null
                    ' datetime column becomes the base date 1900-01-01.
                    St_Sql = "SELECT " &
                    "NR_CPFCNPJ_CLIENTE AS NR_CPFCNPJ_ENTIDADE, " &
                                          "ISNULL(NR_CHAVE_NFE, 0) AS NR_CHAVE_NFE, " &
                                          "ISNULL(DS_UF_FILIAL, '" & Replace(frm_Principal.st_UF.Text, "'", "''") & "') AS DS_UF_FILIAL, " &
                                          "ISNULL(NR_PROTOCOLO_NFE_CANCELAMENTO, 0) AS NR_PROTOCOLO_NFE_CANCELAMENTO, " &
                                          "ISNULL(DT_PROTOCOLO_NFE_CANCELAMENTO, 0) AS DT_PROTOCOLO_NFE_CANCELAMENTO, " &
                                          "ISNULL(NR_PROTOCOLO_NFE, 0) AS NR_PROTOCOLO_NFE, " &
                                          "ISNULL(DT_PROTOCOLO_NFE, 0) AS DT_PROTOCOLO_NFE, " &
                                          "ISNULL(NR_RECIBO_NFE, 0) AS NR_RECIBO_NFE, " &
                                          "ISNULL(DS_VERSAO_NFE_CANCELAMENTO, 0) AS DS_VERSAO_NFE_CANCELAMENTO, " &
                                          "ISNULL(DS_VERSAO_NFE, 0) AS DS_VERSAO_NFE, " &
                                          "ISNULL(NR_AMBIENTE_NFE, 0) AS NR_AMBIENTE_NFE, " &
                                          "ISNULL(DS_DIGEST_VALUE_NFE, 0) AS DS_DIGEST_VALUE_NFE, " &
                                          "ISNULL(CD_STATUS_NFE_RETORNO, 0) AS CD_STATUS_NFE_RETORNO, " &
                                          "ISNULL(DS_STATUS_NFE_RETORNO, 0) AS DS_STATUS_NFE_RETORNO " &
                                    "FROM DBO.SEL_NOTAS_FATURAMENTO " &
                                    "WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text
                ' Same column list as the billing case, but read from SEL_NOTAS_EMITIDAS, which
                ' already exposes NR_CPFCNPJ_ENTIDADE under that name.
                Case "frm_Outras_Notas", "frm_Outras_Notas_Danfe", "frm_Outras_Notas_Cancelamento"

                    St_Sql = "SELECT NR_CPFCNPJ_ENTIDADE,                       " &
                     "ISNULL(NR_CHAVE_NFE, 0) AS NR_CHAVE_NFE, " &
                                          "ISNULL(DS_UF_FILIAL, '" & Replace(frm_Principal.st_UF.Text, "'", "''") & "') AS DS_UF_FILIAL, " &
                                          "ISNULL(NR_PROTOCOLO_NFE_CANCELAMENTO, 0) AS NR_PROTOCOLO_NFE_CANCELAMENTO, " &
                                          "ISNULL(DT_PROTOCOLO_NFE_CANCELAMENTO, 0) AS DT_PROTOCOLO_NFE_CANCELAMENTO, " &
                                          "ISNULL(NR_PROTOCOLO_NFE, 0) AS NR_PROTOCOLO_NFE, " &
                                          "ISNULL(DT_PROTOCOLO_NFE, 0) AS DT_PROTOCOLO_NFE, " &
                                          "ISNULL(NR_RECIBO_NFE, 0) AS NR_RECIBO_NFE, " &
                                          "ISNULL(DS_VERSAO_NFE_CANCELAMENTO, 0) AS DS_VERSAO_NFE_CANCELAMENTO, " &
                                          "ISNULL(DS_VERSAO_NFE, 0) AS DS_VERSAO_NFE, " &
                                          "ISNULL(NR_AMBIENTE_NFE, 0) AS NR_AMBIENTE_NFE, " &
                                          "ISNULL(DS_DIGEST_VALUE_NFE, 0) AS DS_DIGEST_VALUE_NFE, " &
                                          "ISNULL(CD_STATUS_NFE_RETORNO, 0) AS CD_STATUS_NFE_RETORNO, " &
                                          "ISNULL(DS_STATUS_NFE_RETORNO, 0) AS DS_STATUS_NFE_RETORNO " &
                                "FROM DBO.SEL_NOTAS_EMITIDAS    " &
                                "WHERE CD_NOTA       = " & frm_Outras_Notas.lbl_Cod.Text
                ' The key comes from the grid's current row on the management form, not from a
                ' text label.
                Case "frm_NFe_Gerenciamento_Faturamento"
                    St_Sql = "SELECT NR_CPFCNPJ_CLIENTE AS NR_CPFCNPJ_ENTIDADE, " &
                             "ISNULL(NR_CHAVE_NFE, 0) AS NR_CHAVE_NFE, " &
                                          "ISNULL(DS_UF_FILIAL, '" & Replace(frm_Principal.st_UF.Text, "'", "''") & "') AS DS_UF_FILIAL, " &
                                          "ISNULL(NR_PROTOCOLO_NFE_CANCELAMENTO, 0) AS NR_PROTOCOLO_NFE_CANCELAMENTO, " &
                                          "ISNULL(DT_PROTOCOLO_NFE_CANCELAMENTO, 0) AS DT_PROTOCOLO_NFE_CANCELAMENTO, " &
                                          "ISNULL(NR_PROTOCOLO_NFE, 0) AS NR_PROTOCOLO_NFE, " &
                                          "ISNULL(DT_PROTOCOLO_NFE, 0) AS DT_PROTOCOLO_NFE, " &
                                          "ISNULL(NR_RECIBO_NFE, 0) AS NR_RECIBO_NFE, " &
                                          "ISNULL(DS_VERSAO_NFE_CANCELAMENTO, 0) AS DS_VERSAO_NFE_CANCELAMENTO, " &
                                          "ISNULL(DS_VERSAO_NFE, 0) AS DS_VERSAO_NFE, " &
                                          "ISNULL(NR_AMBIENTE_NFE, 0) AS NR_AMBIENTE_NFE, " &
                                          "ISNULL(DS_DIGEST_VALUE_NFE, 0) AS DS_DIGEST_VALUE_NFE, " &
                                          "ISNULL(CD_STATUS_NFE_RETORNO, 0) AS CD_STATUS_NFE_RETORNO, " &
                                          "ISNULL(DS_STATUS_NFE_RETORNO, 0) AS DS_STATUS_NFE_RETORNO " &
                                    "FROM DBO.SEL_NOTAS_FATURAMENTO " &
                                    "WHERE CD_LANCAMENTO = " & frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("CD_LANCAMENTO").Value
                Case "frm_NFe_Armazena_XML_Faturamento"
                    St_Sql = "SELECT NR_CPFCNPJ_CLIENTE AS NR_CPFCNPJ_ENTIDADE, " &
                        "ISNULL(NR_CHAVE_NFE, 0) AS NR_CHAVE_NFE, " &
                                          "ISNULL(DS_UF_FILIAL, '" & Replace(frm_Principal.st_UF.Text, "'", "''") & "') AS DS_UF_FILIAL, " &
                                          "ISNULL(NR_PROTOCOLO_NFE_CANCELAMENTO, 0) AS NR_PROTOCOLO_NFE_CANCELAMENTO, " &
                                          "ISNULL(DT_PROTOCOLO_NFE_CANCELAMENTO, 0) AS DT_PROTOCOLO_NFE_CANCELAMENTO, " &
                                          "ISNULL(NR_PROTOCOLO_NFE, 0) AS NR_PROTOCOLO_NFE, " &
                                          "ISNULL(DT_PROTOCOLO_NFE, 0) AS DT_PROTOCOLO_NFE, " &
                                          "ISNULL(NR_RECIBO_NFE, 0) AS NR_RECIBO_NFE, " &
                                          "ISNULL(DS_VERSAO_NFE_CANCELAMENTO, 0) AS DS_VERSAO_NFE_CANCELAMENTO, " &
                                          "ISNULL(DS_VERSAO_NFE, 0) AS DS_VERSAO_NFE, " &
                                          "ISNULL(NR_AMBIENTE_NFE, 0) AS NR_AMBIENTE_NFE, " &
                                          "ISNULL(DS_DIGEST_VALUE_NFE, 0) AS DS_DIGEST_VALUE_NFE, " &
                                          "ISNULL(CD_STATUS_NFE_RETORNO, 0) AS CD_STATUS_NFE_RETORNO, " &
                                          "ISNULL(DS_STATUS_NFE_RETORNO, 0) AS DS_STATUS_NFE_RETORNO " &
                                    "FROM DBO.SEL_NOTAS_FATURAMENTO " &
                                    "WHERE CD_LANCAMENTO = " & frm_NFe_Armazena_XML.dgv_Pesquisa.Rows(frm_NFe_Armazena_XML.dgv_Pesquisa.CurrentRow.Index).Cells("CD_LANCAMENTO").Value
                ' The CD_LANCAMENTO cell of the grid row is compared with CD_NOTA of the
                ' emitted-notes view.
                Case "frm_NFe_Gerenciamento_Outras"
                    St_Sql = "SELECT NR_CPFCNPJ_ENTIDADE,                       " &
                             "ISNULL(NR_CHAVE_NFE, 0) AS NR_CHAVE_NFE, " &
                                          "ISNULL(DS_UF_FILIAL, '" & Replace(frm_Principal.st_UF.Text, "'", "''") & "') AS DS_UF_FILIAL, " &
                                          "ISNULL(NR_PROTOCOLO_NFE_CANCELAMENTO, 0) AS NR_PROTOCOLO_NFE_CANCELAMENTO, " &
                                          "ISNULL(DT_PROTOCOLO_NFE_CANCELAMENTO, 0) AS DT_PROTOCOLO_NFE_CANCELAMENTO, " &
                                          "ISNULL(NR_PROTOCOLO_NFE, 0) AS NR_PROTOCOLO_NFE, " &
                                          "ISNULL(DT_PROTOCOLO_NFE, 0) AS DT_PROTOCOLO_NFE, " &
                                          "ISNULL(NR_RECIBO_NFE, 0) AS NR_RECIBO_NFE, " &
                                          "ISNULL(DS_VERSAO_NFE_CANCELAMENTO, 0) AS DS_VERSAO_NFE_CANCELAMENTO, " &
                                          "ISNULL(DS_VERSAO_NFE, 0) AS DS_VERSAO_NFE, " &
                                          "ISNULL(NR_AMBIENTE_NFE, 0) AS NR_AMBIENTE_NFE, " &
                                          "ISNULL(DS_DIGEST_VALUE_NFE, 0) AS DS_DIGEST_VALUE_NFE, " &
                                          "ISNULL(CD_STATUS_NFE_RETORNO, 0) AS CD_STATUS_NFE_RETORNO, " &
                                          "ISNULL(DS_STATUS_NFE_RETORNO, 0) AS DS_STATUS_NFE_RETORNO " &
                                "FROM DBO.SEL_NOTAS_EMITIDAS    " &
                                "WHERE CD_NOTA       = " & frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("CD_LANCAMENTO").Value
                Case "frm_NFe_Armazena_XML_Outras"
                    St_Sql = "SELECT NR_CPFCNPJ_ENTIDADE,                       " &
                             "ISNULL(NR_CHAVE_NFE, 0) AS NR_CHAVE_NFE, " &
                                          "ISNULL(DS_UF_FILIAL, '" & Replace(frm_Principal.st_UF.Text, "'", "''") & "') AS DS_UF_FILIAL, " &
                                          "ISNULL(NR_PROTOCOLO_NFE_CANCELAMENTO, 0) AS NR_PROTOCOLO_NFE_CANCELAMENTO, " &
                                          "ISNULL(DT_PROTOCOLO_NFE_CANCELAMENTO, 0) AS DT_PROTOCOLO_NFE_CANCELAMENTO, " &
                                          "ISNULL(NR_PROTOCOLO_NFE, 0) AS NR_PROTOCOLO_NFE, " &
                                          "ISNULL(DT_PROTOCOLO_NFE, 0) AS DT_PROTOCOLO_NFE, " &
                                          "ISNULL(NR_RECIBO_NFE, 0) AS NR_RECIBO_NFE, " &
                                          "ISNULL(DS_VERSAO_NFE_CANCELAMENTO, 0) AS DS_VERSAO_NFE_CANCELAMENTO, " &
                                          "ISNULL(DS_VERSAO_NFE, 0) AS DS_VERSAO_NFE, " &
                                          "ISNULL(NR_AMBIENTE_NFE, 0) AS NR_AMBIENTE_NFE, " &
                                          "ISNULL(DS_DIGEST_VALUE_NFE, 0) AS DS_DIGEST_VALUE_NFE, " &
                                          "ISNULL(CD_STATUS_NFE_RETORNO, 0) AS CD_STATUS_NFE_RETORNO, " &
                                          "ISNULL(DS_STATUS_NFE_RETORNO, 0) AS DS_STATUS_NFE_RETORNO " &
                                "FROM DBO.SEL_NOTAS_EMITIDAS    " &
                                "WHERE CD_NOTA       = " & frm_NFe_Armazena_XML.dgv_Pesquisa.Rows(frm_NFe_Armazena_XML.dgv_Pesquisa.CurrentRow.Index).Cells("CD_LANCAMENTO").Value
            End Select

            ' Passes the current method's name along with the query and the recordset that was
            ' configured above.
            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, "", 0, RsNotas, St_Sql)
            St_Sql = String.Empty

            ' With no row, every field variable keeps its default (Nothing, or 0 for St_Cod) and
            ' the method still goes on to the file steps below.
            If RsNotas.RecordCount > 0 Then
                St_UF_Nota = C_NFe.UF_N(RsNotas.Fields("DS_UF_FILIAL").Value)
                St_Cod = RsNotas.Fields("CD_STATUS_NFE_RETORNO").Value
                St_Mensagem = RsNotas.Fields("DS_STATUS_NFE_RETORNO").Value
                ' The values are kept in locals because the recordset is closed before the output
                ' file is written.
                St_Ch_NFe = RsNotas.Fields("NR_CHAVE_NFE").Value
                St_Rc_NFe = RsNotas.Fields("NR_RECIBO_NFE").Value
                Tp_Amb = RsNotas.Fields("NR_AMBIENTE_NFE").Value
                St_Dig_NFe = RsNotas.Fields("DS_DIGEST_VALUE_NFE").Value
                ' Removes separators from the recipient document so its digit count can decide
                ' between CNPJDest and CPFDest later. For example, "12.345.678/0001-90" becomes 14
                ' digits and "123.456.789-01" becomes 11.
                St_CNPJ_Dest = Replace(RsNotas.Fields("NR_CPFCNPJ_ENTIDADE").Value, ".", "")
                St_CNPJ_Dest = Replace(St_CNPJ_Dest, "/", "")
                St_CNPJ_Dest = Replace(St_CNPJ_Dest, "-", "")
                ' A note without a cancellation protocol (null, or 0 after ISNULL) ends the method
                ' here. No file is written, and the status text keeps its waiting message.
                If IsDBNull(RsNotas.Fields("NR_PROTOCOLO_NFE_CANCELAMENTO").Value) OrElse CStr(RsNotas.Fields("NR_PROTOCOLO_NFE_CANCELAMENTO").Value) = "0" Then
                    RsNotas.Close()
                    Exit Sub
                End If
                St_Prot_Cancel = RsNotas.Fields("NR_PROTOCOLO_NFE_CANCELAMENTO").Value
                ' 1900-01-01 is what ISNULL(...,0) yields for a missing datetime, so that value
                ' counts as no cancellation date.
                If Not IsDBNull(RsNotas.Fields("DT_PROTOCOLO_NFE_CANCELAMENTO").Value) AndAlso CDate(RsNotas.Fields("DT_PROTOCOLO_NFE_CANCELAMENTO").Value) <> #1/1/1900# Then
                    ' The date part is formatted as yyyy-MM-dd. The time part is taken from
                    ' characters 12 to 19 of the field's string form, which is the HH:mm:ss
                    ' portion when the value converts as "dd/MM/yyyy HH:mm:ss". The result has the
                    ' form "yyyy-MM-ddTHH:mm:ss".
                    St_Dt_Prot_Cancel = Mid(Replace(Format(CDate(RsNotas.Fields("DT_PROTOCOLO_NFE_CANCELAMENTO").Value), "yyyy-MM-dd"), "/", "-"), 1, 10) & "T" & Mid(RsNotas.Fields("DT_PROTOCOLO_NFE_CANCELAMENTO").Value, 12, 8)
                Else
                    ' Falls back to the authorization protocol date, built the same way. If that
                    ' column was also null, the result is the 1900-01-01 base date.
                    St_Dt_Prot_Cancel = Mid(Replace(Format(CDate(RsNotas.Fields("DT_PROTOCOLO_NFE").Value), "yyyy-MM-dd"), "/", "-"), 1, 10) & "T" & Mid(RsNotas.Fields("DT_PROTOCOLO_NFE").Value, 12, 8)
                End If
                ' The verAplic value prefers the cancellation version and uses the note's own
                ' version when the cancellation version is "0".
                If Not IsDBNull(RsNotas.Fields("DS_VERSAO_NFE_CANCELAMENTO").Value) AndAlso CStr(RsNotas.Fields("DS_VERSAO_NFE_CANCELAMENTO").Value) <> "0" Then
                    St_Ds_Ver = RsNotas.Fields("DS_VERSAO_NFE_CANCELAMENTO").Value
                Else
                    St_Ds_Ver = RsNotas.Fields("DS_VERSAO_NFE").Value
                End If
            End If
            ' The recordset is closed in both the found and not-found cases before any file work
            ' starts.
            RsNotas.Close()
            RsNotas = Nothing

            ' Called before the file lookup below, with the note code and the key or number shown
            ' by the caller. The third argument is 1 for billing-note callers and 0 for other-note
            ' callers.
            Select Case frm_Chamou
                Case "frm_Notas_Faturamento", "frm_Notas_Faturamento_Danfe", "frm_Notas_Faturamento_Cancelamento"
                    C_NFe.Abrir_XML_Cancelamento(frm_Notas_Faturamento.lbl_Cod.Text, frm_Notas_Faturamento.ed_NFE.Text, 1, False)
                Case "frm_Outras_Notas", "frm_Outras_Notas_Danfe", "frm_Outras_Notas_Cancelamento"
                    C_NFe.Abrir_XML_Cancelamento(frm_Outras_Notas.lbl_Cod.Text, frm_Outras_Notas.ed_NFE.Text, 0, False)
                Case "frm_NFe_Gerenciamento_Faturamento"
                    C_NFe.Abrir_XML_Cancelamento(frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("CD_LANCAMENTO").Value, frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("NR_CHAVE_NFE").Value, 1, False)
                Case "frm_NFe_Armazena_XML_Faturamento"
                    C_NFe.Abrir_XML_Cancelamento(frm_NFe_Armazena_XML.dgv_Pesquisa.Rows(frm_NFe_Armazena_XML.dgv_Pesquisa.CurrentRow.Index).Cells("CD_LANCAMENTO").Value, frm_NFe_Armazena_XML.dgv_Pesquisa.Rows(frm_NFe_Armazena_XML.dgv_Pesquisa.CurrentRow.Index).Cells("NR_CHAVE_NFE").Value, 1, False)
                Case "frm_NFe_Gerenciamento_Outras"
                    C_NFe.Abrir_XML_Cancelamento(frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("CD_LANCAMENTO").Value, frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("NR_CHAVE_NFE").Value, 0, False)
                Case "frm_NFe_Armazena_XML_Outras"
                    C_NFe.Abrir_XML_Cancelamento(frm_NFe_Armazena_XML.dgv_Pesquisa.Rows(frm_NFe_Armazena_XML.dgv_Pesquisa.CurrentRow.Index).Cells("CD_LANCAMENTO").Value, frm_NFe_Armazena_XML.dgv_Pesquisa.Rows(frm_NFe_Armazena_XML.dgv_Pesquisa.CurrentRow.Index).Cells("NR_CHAVE_NFE").Value, 0, False)
            End Select

            Dim xml_nfe As String = ""
            Dim st_nome_nfe As String = ""
            ' The base file name comes from the same source as the second argument passed to
            ' Abrir_XML_Cancelamento above: the form's NFE field or the grid's NR_CHAVE_NFE cell.
            Select Case frm_Chamou
                Case "frm_Notas_Faturamento", "frm_Notas_Faturamento_Danfe", "frm_Notas_Faturamento_Cancelamento"
                    st_nome_nfe = frm_Notas_Faturamento.ed_NFE.Text
                Case "frm_Outras_Notas", "frm_Outras_Notas_Danfe", "frm_Outras_Notas_Cancelamento"
                    st_nome_nfe = frm_Outras_Notas.ed_NFE.Text
                Case "frm_NFe_Gerenciamento_Faturamento"
                    st_nome_nfe = frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("NR_CHAVE_NFE").Value
                Case "frm_NFe_Armazena_XML_Faturamento"
                    st_nome_nfe = frm_NFe_Armazena_XML.dgv_Pesquisa.Rows(frm_NFe_Armazena_XML.dgv_Pesquisa.CurrentRow.Index).Cells("NR_CHAVE_NFE").Value
                Case "frm_NFe_Gerenciamento_Outras"
                    st_nome_nfe = frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("NR_CHAVE_NFE").Value
                Case "frm_NFe_Armazena_XML_Outras"
                    st_nome_nfe = frm_NFe_Armazena_XML.dgv_Pesquisa.Rows(frm_NFe_Armazena_XML.dgv_Pesquisa.CurrentRow.Index).Cells("NR_CHAVE_NFE").Value
            End Select

            ' Arquivos is checked before NFe\Canceladas, and the first file found is used. If
            ' neither exists, xml_nfe stays empty and no distribution file is produced.
            If IO.File.Exists(My.Application.Info.DirectoryPath & "\Arquivos\" & st_nome_nfe & "-ped-can.xml") Then
                Dim NomeAbre As System.IO.StreamReader
                NomeAbre = System.IO.File.OpenText(My.Application.Info.DirectoryPath & "\Arquivos\" & st_nome_nfe & "-ped-can.xml")
                xml_nfe = NomeAbre.ReadToEnd
                NomeAbre.Close()

                ' Keeps only the text after the first "?>", which drops the file's own XML
                ' declaration so a single declaration can be written at the top of the new file. A
                ' file without "?>" makes index 1 fail, and the Catch reports the error.
                xml_nfe = Split(xml_nfe, "?>")(1)
            ElseIf IO.File.Exists(My.Application.Info.DirectoryPath & "\NFe\Canceladas\" & st_nome_nfe & "-ped-can.xml") Then
                Dim NomeAbre As System.IO.StreamReader
                NomeAbre = System.IO.File.OpenText(My.Application.Info.DirectoryPath & "\NFe\Canceladas\" & st_nome_nfe & "-ped-can.xml")
                xml_nfe = NomeAbre.ReadToEnd
                NomeAbre.Close()

                xml_nfe = Split(xml_nfe, "?>")(1)
            End If

            ' Whitespace-only content is treated the same as a missing file.
            If Trim(xml_nfe) <> "" Then
                If Not IO.Directory.Exists(My.Application.Info.DirectoryPath & "\NFe\Distribuicao") Then
                    IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\NFe\Distribuicao")
                End If

                frm_Principal.st_Status.Text = "Aguarde... Gerando XML Distribuição."
                Application.DoEvents()

                ' The output name depends on the caller. On the management form, combo index 0
                ' uses the grid's key, 1 uses the receipt number and 2 uses the NR_DOCUMENTO cell.
                ' All other callers use st_nome_nfe. CreateText replaces any existing file with
                ' the same name.
                Select Case frm_Chamou
                    Case "frm_NFe_Gerenciamento_Faturamento", "frm_NFe_Gerenciamento_Outras"
                        Select Case frm_NFe_Gerenciamento.cmb_Nome_Arquivos_Cancelados.SelectedIndex
                            Case 0
                                Arq_Notas = System.IO.File.CreateText(My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("NR_CHAVE_NFE").Value & "-ped-can.xml")
                            Case 1
                                Arq_Notas = System.IO.File.CreateText(My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & St_Rc_NFe & "-ped-can.xml")
                            Case 2
                                Arq_Notas = System.IO.File.CreateText(My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("NR_DOCUMENTO").Value & "-ped-can.xml")
                        End Select
                    Case "frm_NFe_Armazena_XML_Faturamento", "frm_NFe_Armazena_XML_Outras"
                        Arq_Notas = System.IO.File.CreateText(My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & st_nome_nfe & "-ped-can.xml")
                    Case Else
                        Arq_Notas = System.IO.File.CreateText(My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & st_nome_nfe & "-ped-can.xml")
                End Select

                ' File.CreateText writes UTF-8, which matches the encoding stated in this
                ' declaration.
                Arq_Notas.Write("<?xml version=" & Chr(34) & "1.0" & Chr(34) & " encoding=" & Chr(34) & "UTF-8" & Chr(34) & " ?>")
                frm_Principal.st_Status.Text = "Aguarde... Gerando XML Distribuição - NF-e."
                Application.DoEvents()

                ' X_Recepcao_NFE_Eventos selects the layout for every block below. Each wrapper
                ' opened here must be matched by the closing tags written at the end of the same
                ' branch.
                If Not Variaveis.X_Recepcao_NFE_Eventos Then
                    ' Double quotes are removed first, so versao="1.10" in the request matches the
                    ' plain text versao=1.10. Any other version gets the 2.00 wrapper.
                    If Replace(xml_nfe, Chr(34), "").IndexOf("versao=1.10") >= 0 Then
                        Arq_Notas.Write("<procCancNFe versao=" & Chr(34) & "1.10" & Chr(34) & " xmlns=" & Chr(34) & "http://www.portalfiscal.inf.br/nfe" & Chr(34) & ">")
                    Else
                        Arq_Notas.Write("<procCancNFe versao=" & Chr(34) & "2.00" & Chr(34) & " xmlns=" & Chr(34) & "http://www.portalfiscal.inf.br/nfe" & Chr(34) & ">")
                    End If
                Else
                    ' Reloads the same file, checking the same two folders in the same order as
                    ' the text read above. This branch only runs after one of those files was
                    ' found, so the document loaded here is the one that filled xml_nfe.
                    Dim xmlDoc As System.Xml.Linq.XDocument = Nothing

                    If IO.File.Exists(My.Application.Info.DirectoryPath & "\Arquivos\" & st_nome_nfe & "-ped-can.xml") Then
                        xmlDoc = System.Xml.Linq.XDocument.Load(My.Application.Info.DirectoryPath & "\Arquivos\" & st_nome_nfe & "-ped-can.xml")
                    ElseIf IO.File.Exists(My.Application.Info.DirectoryPath & "\NFe\Canceladas\" & st_nome_nfe & "-ped-can.xml") Then
                        xmlDoc = System.Xml.Linq.XDocument.Load(My.Application.Info.DirectoryPath & "\NFe\Canceladas\" & st_nome_nfe & "-ped-can.xml")
                    End If

                    Dim xmlns As Xml.Linq.XNamespace = xmlDoc.Root.Name.Namespace
                    ' Looks up the first evento element in the root's namespace. When one exists,
                    ' its serialized element replaces the raw file text as the content written
                    ' inside procEventoNFe.
                    Dim procCancNFe = xmlDoc.Descendants(xmlns + "evento").Select(Function(xml_linq) xml_linq).FirstOrDefault
                    Dim signature = xmlDoc.Descendants(xmlns + "Signature").Select(Function(xml_linq) xml_linq).FirstOrDefault

                    If procCancNFe IsNot Nothing Then
                        xml_nfe = procCancNFe.ToString
                    End If

                    Arq_Notas.Write("<procEventoNFe versao=" & Chr(34) & "1.00" & Chr(34) & " xmlns=" & Chr(34) & "http://www.portalfiscal.inf.br/nfe" & Chr(34) & ">")
                End If

                frm_Principal.st_Status.Text = "Aguarde... Gerando XML Distribuição - Dados."
                Application.DoEvents()
                ' The request content goes between the opening wrapper and the return block in
                ' both layouts.
                Arq_Notas.Write(xml_nfe)

                If Not Variaveis.X_Recepcao_NFE_Eventos Then
                    If Replace(xml_nfe, Chr(34), "").IndexOf("versao=1.10") >= 0 Then
                        Arq_Notas.Write("<retCancNFe versao=" & Chr(34) & "1.10" & Chr(34) & ">")
                    Else
                        Arq_Notas.Write("<retCancNFe versao=" & Chr(34) & "2.00" & Chr(34) & ">")
                    End If
                Else
                    Arq_Notas.Write("<retEvento versao=" & Chr(34) & "1.00" & Chr(34) & ">")
                End If

                If Not Variaveis.X_Recepcao_NFE_Eventos Then
                    ' In the legacy layout, the Id attribute is "Id" followed by the cancellation
                    ' protocol, and cStat and xMotivo come from the stored return status of the
                    ' note.
                    Arq_Notas.Write("<infCanc Id=" & Chr(34) & "Id" & St_Prot_Cancel & Chr(34) & ">")
                    Arq_Notas.Write("<tpAmb>" & Tp_Amb & "</tpAmb>")
                    Arq_Notas.Write("<verAplic>" & St_Ds_Ver & "</verAplic>")
                    Arq_Notas.Write("<cStat>" & St_Cod & "</cStat>")
                    Arq_Notas.Write("<xMotivo>" & St_Mensagem & "</xMotivo>")
                    Arq_Notas.Write("<cUF>" & St_UF_Nota & "</cUF>")
                    Arq_Notas.Write("<chNFe>" & St_Ch_NFe & "</chNFe>")
                    Arq_Notas.Write("<dhRecbto>" & St_Dt_Prot_Cancel & "</dhRecbto>")
                    Arq_Notas.Write("<nProt>" & St_Prot_Cancel & "</nProt>")
                    ' Closing order is infCanc, then retCancNFe, then procCancNFe, the reverse of
                    ' the order in which they were opened.
                    Arq_Notas.Write("</infCanc>")
                    Arq_Notas.Write("</retCancNFe>")
                    Arq_Notas.Write("</procCancNFe>")
                Else
                    ' In the event layout, the Id uses "ID" and the protocol. cStat, xMotivo,
                    ' tpEvento and nSeqEvento are written as fixed values instead of values from
                    ' the record.
                    Arq_Notas.Write("<infEvento Id=" & Chr(34) & "ID" & St_Prot_Cancel & Chr(34) & " xmlns=" & Chr(34) & "http://www.portalfiscal.inf.br/nfe" & Chr(34) & ">")
                    Arq_Notas.Write("<tpAmb>" & Tp_Amb & "</tpAmb>")
                    Arq_Notas.Write("<verAplic>" & St_Ds_Ver & "</verAplic>")
                    Arq_Notas.Write("<cOrgao>" & St_UF_Nota & "</cOrgao>")
                    Arq_Notas.Write("<cStat>135</cStat>")
                    Arq_Notas.Write("<xMotivo>Evento registrado e vinculado a NF-e</xMotivo>")
                    Arq_Notas.Write("<chNFe>" & St_Ch_NFe & "</chNFe>")
                    Arq_Notas.Write("<tpEvento>110110</tpEvento>")
                    Arq_Notas.Write("<nSeqEvento>1</nSeqEvento>")
                    ' Exactly 14 digits after cleanup produce CNPJDest. Any other length,
                    ' including 11 or an empty value, produces CPFDest.
                    If Len(St_CNPJ_Dest) = 14 Then
                        Arq_Notas.Write("<CNPJDest>" & St_CNPJ_Dest & "</CNPJDest>")
                    Else
                        Arq_Notas.Write("<CPFDest>" & St_CNPJ_Dest & "</CPFDest>")
                    End If
                    Arq_Notas.Write("<dhRegEvento>2011-09-20T09:16:20-03:00</dhRegEvento>")
                    Arq_Notas.Write("<nProt>" & St_Prot_Cancel & "</nProt>")
                    ' Closes infEvento, retEvento and procEventoNFe in the reverse of the order
                    ' they were opened.
                    Arq_Notas.Write("</infEvento>")
                    Arq_Notas.Write("</retEvento>")
                    Arq_Notas.Write("</procEventoNFe>")
                End If
                ' Closing the writer flushes the buffered text to disk. Until then the file may be
                ' incomplete.
                Arq_Notas.Close()
            End If

            ' Only reached when the method runs to its end. The early exit for a missing
            ' cancellation protocol skips this status update.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The nested Try absorbs the error raised when Arq_Notas was never assigned or is
            ' already closed, so the original exception is the one that gets reported.
            Try
                Arq_Notas.Close()
                Arq_Notas = Nothing
            Catch eex As Exception
            End Try
            ' The message and the method name are joined with CR LF and passed to Trata_Erros.
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub


End Module
