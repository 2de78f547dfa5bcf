' Copies fiscal document XML into distribution folders, stores a boleto PDF in the database, and
' shows information about a form. For a service invoice, the caller form named in frm_Chamou
' supplies the entry code and document number. Abrir_XML is then called, and the first rps file
' found under Arquivos or NFSe\Assinadas is copied into NFSe\Distribuicao; the file is keyed by
' the branch CNPJ without punctuation and by the document number. For correction letters, protocol
' fields read from a view are joined with each stored event file into one procEventoNFe wrapper
' per sequence number in NFe\Distribuicao. All four routines pass exceptions to Trata_Erros with
' the method name added.
Imports System.IO
Imports System.Data.Sql
Imports System.Reflection
Imports System.Security.Cryptography
Imports System.Data.SqlClient
Imports System.Windows.Forms.DataVisualization.Charting
Imports Microsoft
Imports System.Runtime.InteropServices

Partial Public Module Procedures

    ''' <summary>
    ''' Reads contador only for the collective printing caller, where it is the grid row to export.
    ''' Every other caller takes the form's current record.
    ''' </summary>
    Public Sub Gera_XML_Distribuicao_NFSE(X_Distribuir As Boolean, Optional contador As Integer = 0)
        ' Declared outside the Try so the Catch can close it. If the failure came before any file
        ' was opened, sr is Nothing, and the resulting Close error is swallowed by the inner empty
        ' Catch.
        Dim sr As StreamReader = Nothing

        Try

            frm_Principal.st_Status.Text = "Aguarde... Buscando CNPJ Empresa."
            ' DoEvents lets the status bar repaint before the database lookup blocks the UI
            ' thread.
            Application.DoEvents()

            ' Reads NR_CPFCNPJ of the current branch (Codigo_Filial) from SEL_EMPRESAS_FILIAIS,
            ' passing this method's name as the first argument.
            Dim X_CNPJ As String = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, "", "NR_CPFCNPJ", "SEL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial, "", "")

            'Tratamento do caracter '.' do CNPJ
            X_CNPJ = Replace(X_CNPJ, ".", "")
            ' Together the three Replace calls keep only the digits, e.g. 12.345.678/0001-90
            ' becomes 12345678000190, which is the form used in the file names below.
            X_CNPJ = Replace(X_CNPJ, "/", "")
            X_CNPJ = Replace(X_CNPJ, "-", "")

            ' Built from the main form's session values, database connections and UI controls,
            ' then handed to the jalneMex.nfse constructor.
            Dim nfse As New jalneMex.Conexao() With {
                    .Ds_Usuario = frm_Principal.st_Usuario.Text,
                    .Ds_Periodo = frm_Principal.st_Periodo.Text,
                    .Ds_UF = frm_Principal.st_UF.Text,
                    .st_Status_Principal = frm_Principal.st_Status,
                    .Tag_Exportacao = "",
                    .frm_Pai_Principal = frm_Principal,
                    .CnBanco_Principal = CnBanco,
                    .CnBanco_Log_Principal = CnBanco_Log,
                    .X_Database_Log_Principal = X_Database_Log,
                    .Codigo_Empresa_Principal = Codigo_Empresa,
                    .Codigo_Filial_Principal = Codigo_Filial,
                    .Codigo_Usuario_Principal = Codigo_Usuario,
                    .ErrorProvider_Principal = frm_Principal.ErrorProvider,
                    .img_Menus_Principal = frm_Principal.img_Menus,
                    .sta_Menu_Principal = frm_Principal.sta_Menu
                }

            Dim nfse_rps As New jalneMex.nfse(nfse)

            Dim lCdLancamento As String = ""
            Dim nrDocNota As String = ""
            Dim xmlNota As String

            ' In VB an empty Case does not continue into the next one.
            ' Any unlisted caller leaves lCdLancamento and nrDocNota empty.
            Select Case frm_Chamou
                Case "frm_Notas_Faturamento_RPS"

                    lCdLancamento = frm_Notas_Faturamento.lbl_Cod.Text
                    nrDocNota = frm_Notas_Faturamento.ed_Documento.Text

                Case "frm_Notas_Faturamento_NFSe_RPS", "frm_Notas_Faturamento_NFSe"
                    lCdLancamento = frm_Notas_Faturamento_NFSe.lbl_Cod.Text
                    nrDocNota = frm_Notas_Faturamento_NFSe.ed_Documento.Text
                Case "frm_Notas_Faturamento_Dinamico_Labels", "frm_Notas_Faturamento_Dinamico_RPS"
                    ' If the grid has no current row, this access raises and control passes to the
                    ' Catch. The cell values are converted implicitly to String.
                    lCdLancamento = frm_Notas_Faturamento_Dinamico.dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value
                    nrDocNota = frm_Notas_Faturamento_Dinamico.dgv_Nota.CurrentRow.Cells("NR_DOCUMENTO").Value
                Case "frm_Notas_Faturamento_Dinamico_NFSe_RPS", "frm_Notas_Faturamento_Dinamico_NFSe"
                    lCdLancamento = frm_Notas_Faturamento_Dinamico.dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value
                    nrDocNota = frm_Notas_Faturamento_Dinamico.dgv_Nota.CurrentRow.Cells("NR_DOCUMENTO").Value
                Case "frm_Impressao_Coletiva_Notas_Fiscais_NFSe"
                    ' Unlike the other cases, the row comes from contador, so a batch caller must
                    ' pass the index of the row being processed.
                    lCdLancamento = frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.Rows(contador).Cells("CD_LANCAMENTO").Value
                    nrDocNota = frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.Rows(contador).Cells("NR_DOCUMENTO").Value

                Case Else
            End Select

            ' Runs before the file lookups, even when both values are still empty because the
            ' caller was not matched.
            Abrir_XML(lCdLancamento, False, nrDocNota)

            xmlNota = ""

            ' Arquivos is checked first and NFSe\Assinadas only when it has no match. With CNPJ
            ' 12345678000190 and document 57, the name is rps_12345678000190_57_.xml.
            If File.Exists(My.Application.Info.DirectoryPath + "\Arquivos\rps_" & X_CNPJ & "_" & nrDocNota & "_.xml") Then
                sr = File.OpenText(My.Application.Info.DirectoryPath & "\Arquivos\rps_" & X_CNPJ & "_" & nrDocNota & "_.xml")
                xmlNota = sr.ReadToEnd
                sr.Close()
            Else
                If File.Exists(My.Application.Info.DirectoryPath + "\NFSe\Assinadas\rps_" & X_CNPJ & "_" & nrDocNota & "_.xml") Then
                    sr = File.OpenText(My.Application.Info.DirectoryPath & "\NFSe\Assinadas\rps_" & X_CNPJ & "_" & nrDocNota & "_.xml")
                    xmlNota = sr.ReadToEnd
                    sr.Close()
                End If
            End If

            ' A missing file or whitespace-only content skips the copy, but the status still ends
            ' as Pronto.
            If Not Trim(xmlNota) = "" Then

                ' The folder is created on first use, so File.CreateText below does not fail on a
                ' missing directory.
                If Not Directory.Exists(My.Application.Info.DirectoryPath + "\NFSe\Distribuicao") Then
                    Directory.CreateDirectory(My.Application.Info.DirectoryPath + "\NFSe\Distribuicao")
                End If

                frm_Principal.st_Status.Text = "Aguarde... Gerando XML Distribuição - NFS-e."
                Application.DoEvents()

                ' File.CreateText overwrites an existing file of the same name and writes UTF-8.
                Dim nfs As StreamWriter = File.CreateText(My.Application.Info.DirectoryPath & "\NFSe\Distribuicao\rps_" & X_CNPJ & "_" & nrDocNota & "_.xml")

                frm_Principal.st_Status.Text = "Aguarde... Gerando XML Distribuição - Dados."
                Application.DoEvents()

                ' The XML is written unchanged; only its folder differs from the source.
                nfs.Write(xmlNota)

                nfs.Close()

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Try
                ' Best-effort close; any error from it is ignored so the original exception is the
                ' one reported.
                sr.Close()
                sr = Nothing
            Catch
            End Try

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "")
        End Try
    End Sub

    ''' <summary>
    ''' Works on the row selected in frm_NFe_Gerenciamento's grid. The caller name chooses both the
    ''' view queried and the 1 or 0 flag passed to Abrir_XML_Carta_Correcao. The loop bound
    ''' nCdEmpresa starts at 0 and is passed into that call; if it is still 0 afterwards, no file is
    ''' written.
    ''' </summary>
    Public Sub Gera_XML_Carta_Correcao_Distribuicao(X_Distribuir As Boolean)
        ' Declared outside the Try so the Catch can close a writer left open by a failure
        ' mid-write.
        Dim sw As StreamWriter = Nothing

        Try

            frm_Principal.st_Status.Text = "Aguarde... Buscando CNPJ Empresa."
            Application.DoEvents()

            Dim X_CNPJ As String = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, "", "NR_CPFCNPJ", "SEL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial, "", "")

            'Tratamento do caracter '.' do CNPJ
            X_CNPJ = Replace(X_CNPJ, ".", "")
            X_CNPJ = Replace(X_CNPJ, "/", "")
            X_CNPJ = Replace(X_CNPJ, "-", "")

            Dim nfe As New nfe()

            Dim nCdEmpresa As Long = 0
            Dim X_Protocolo As String = ""
            Dim X_DataHora As String = ""
            Dim X_Ambiente As String = ""
            Dim X_Versao As String = ""
            Dim X_CNPJ_CPF_Entidade As String = ""
            Dim Select_Aux As String = ""
            Dim rs_Aux As ADODB.Recordset

            ' The billing query aliases NR_CPFCNPJ_CLIENTE to NR_CPFCNPJ_ENTIDADE, so both queries
            ' expose the same field names to the reading code below.
            Select Case frm_Chamou
                Case "frm_NFe_Gerenciamento_Faturamento"
                    Call nfe.Abrir_XML_Carta_Correcao(frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("CD_LANCAMENTO").Value, frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("NR_CHAVE_NFE").Value, 1, nCdEmpresa, False)
                    Select_Aux = "SELECT NR_PROTOCOLO_CCE, " & _
                                        "DT_PROTOCOLO_CCE, " & _
                                        "NR_AMBIENTE_CCE, " & _
                                        "DS_VERSAO_CCE, " & _
                                        "NR_CPFCNPJ_CLIENTE AS NR_CPFCNPJ_ENTIDADE " & _
                                    "FROM DBO.SEL_NOTAS_FATURAMENTO_CARTA_CORRECAO " & _
                                    "WHERE (CD_LANCAMENTO = " & frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("CD_LANCAMENTO").Value & ")"
                Case "frm_NFe_Gerenciamento_Outras"
                    Call nfe.Abrir_XML_Carta_Correcao(frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("CD_LANCAMENTO").Value, frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("NR_CHAVE_NFE").Value, 0, nCdEmpresa, False)
                    Select_Aux = "SELECT NR_PROTOCOLO_CCE, " & _
                                        "DT_PROTOCOLO_CCE, " & _
                                        "NR_AMBIENTE_CCE, " & _
                                        "DS_VERSAO_CCE, " & _
                                        "NR_CPFCNPJ_ENTIDADE " & _
                                    "FROM DBO.SEL_NOTAS_EMITIDAS_CARTA_CORRECAO " & _
                                    "WHERE (CD_NOTA = " & frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("CD_LANCAMENTO").Value & ")"
                ' Any other caller leaves Select_Aux empty, and that empty text is still passed to
                ' Abrir_RecordSet.
                Case Else
            End Select

            rs_Aux = New ADODB.Recordset
            With rs_Aux
                .ActiveConnection = CnBanco
                ' A client-side cursor makes ADO report the real RecordCount; a server-side cursor
                ' can report -1.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, "", 0, rs_Aux, Select_Aux)
            Select_Aux = String.Empty
            ' Only the first returned record is read. Its protocol, timestamp and environment are
            ' reused for every sequence file written below.
            If rs_Aux.RecordCount > 0 Then
                Dim tz As TimeZone
                tz = TimeZone.CurrentTimeZone

                X_Protocolo = rs_Aux.Fields("NR_PROTOCOLO_CCE").Value
                ' Yields yyyy-MM-ddTHH:mm:ss from the stored protocol time, followed by the UTC
                ' offset (e.g. -03:00). The offset is taken from the machine's current time, not
                ' from the stored value.
                X_DataHora = Mid(Replace(Format(CDate(rs_Aux.Fields("DT_PROTOCOLO_CCE").Value), "yyyy-MM-dd"), "/", "-"), 1, 10) & "T" & Mid(Format(CDate(rs_Aux.Fields("DT_PROTOCOLO_CCE").Value), "HH:mm:ss"), 1, 10) & Now.ToString("zzz")
                X_Ambiente = rs_Aux.Fields("NR_AMBIENTE_CCE").Value
                X_Versao = rs_Aux.Fields("DS_VERSAO_CCE").Value
                ' Removing punctuation makes the length test below decide the tag: 14 digits gives
                ' CNPJDest, and any other length (e.g. an 11-digit CPF) gives CPFDest.
                X_CNPJ_CPF_Entidade = Replace(rs_Aux.Fields("NR_CPFCNPJ_ENTIDADE").Value, ".", "")
                X_CNPJ_CPF_Entidade = Replace(X_CNPJ_CPF_Entidade, "/", "")
                X_CNPJ_CPF_Entidade = Replace(X_CNPJ_CPF_Entidade, "-", "")
            End If

            rs_Aux.Close()
            rs_Aux = Nothing

            ' With no record or a blank protocol, the method leaves without writing anything and
            ' without resetting the status text.
            If Trim(X_Protocolo) = "" Then Exit Sub

            ' Sequence numbers run from 1 and are padded to two digits in file names. For k = 0
            ' the suffix is 01, giving ID110110 + key + 01.xml; 110110 is also the tpEvento value
            ' written below.
            For k As Long = 0 To nCdEmpresa - 1
                Dim xmlEvento As String = ""
                ' Arquivos is searched first and CCe\Assinadas only when it lacks the file.
                If File.Exists(My.Application.Info.DirectoryPath + "\Arquivos\ID110110" & _
                                                    frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("NR_CHAVE_NFE").Value & _
                                                    Format(k + 1, "00") & _
                                                    ".xml") Then
                    ' Verifica se o Arquivo já existe.

                    Dim sr As StreamReader = File.OpenText(My.Application.Info.DirectoryPath + "\Arquivos\ID110110" & _
                                                               frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("NR_CHAVE_NFE").Value & _
                                                                Format(k + 1, "00") & _
                                                                 ".xml")

                    xmlEvento = sr.ReadToEnd
                    sr.Close()
                Else
                    If File.Exists(My.Application.Info.DirectoryPath + "\CCe\Assinadas\ID110110" & _
                                   frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("NR_CHAVE_NFE").Value & _
                                   Format(k + 1, "00") & _
                                   ".xml") Then

                        Dim sr As StreamReader = File.OpenText(My.Application.Info.DirectoryPath + "\CCe\Assinadas\ID110110" & _
                                                               frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("NR_CHAVE_NFE").Value & _
                                                                Format(k + 1, "00") & _
                                                                 ".xml")

                        xmlEvento = sr.ReadToEnd
                        sr.Close()
                    End If
                End If

                ' A sequence with no file, or with a blank one, is skipped, and the loop moves on
                ' to the next number.
                If Not Trim(xmlEvento) = "" Then
                    ' Remove Versão do XML para adicionar no Final.
                    xmlEvento = Split(xmlEvento, "?>")(1)

                    If Not Directory.Exists(My.Application.Info.DirectoryPath + "\NFe\Distribuicao") Then
                        Directory.CreateDirectory(My.Application.Info.DirectoryPath + "\NFe\Distribuicao")
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Gerando XML Distribuição - CC-e."
                    Application.DoEvents()

                    ' One file per sequence; a file already there under the same name is
                    ' overwritten.
                    sw = File.CreateText(My.Application.Info.DirectoryPath + "\NFe\Distribuicao\ID110110" & _
                                         frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("NR_CHAVE_NFE").Value & _
                                          Format(k + 1, "00") & _
                                           ".xml")

                    ' Gerar o Processo da Carta de Correção.
                    frm_Principal.st_Status.Text = "Aguarde... Gerando XML Distribuição - Dados."
                    Application.DoEvents()

                    ' The wrapper and retEvento carry a fixed versao of 1.00; the database version
                    ' string goes into verAplic instead.
                    sw.Write("<procEventoNFe xmlns=""http://www.portalfiscal.inf.br/nfe"" versao=""1.00"">")

                    ' Escrever o Evento.
                    sw.Write(xmlEvento)

                    ' Escrever o Retorno.
                    sw.Write("<retEvento versao=""1.00"">")
                    ' The Id attribute is ID followed by the protocol number, the same value
                    ' written to nProt.
                    sw.Write("<infEvento Id=""ID" & X_Protocolo & """ xmlns=""http://www.portalfiscal.inf.br/nfe"">")
                    sw.Write("<tpAmb>" & X_Ambiente & "</tpAmb>")
                    sw.Write("<verAplic>" & X_Versao & "</verAplic>")
                    ' cOrgao is whatever nfe.UF_N returns for the UF text on the main form.
                    sw.Write("<cOrgao>" & nfe.UF_N(frm_Principal.st_UF.Text) & "</cOrgao>")
                    ' Status code and reason are fixed text, so only nSeqEvento and the embedded
                    ' event body differ between the files of one note.
                    sw.Write("<cStat>135</cStat>")
                    sw.Write("<xMotivo>Evento registrado e vinculado a NF-e</xMotivo>")
                    sw.Write("<chNFe>" & frm_NFe_Gerenciamento.dgv_Pesquisa.Rows(frm_NFe_Gerenciamento.dgv_Pesquisa.CurrentRow.Index).Cells("NR_CHAVE_NFE").Value & "</chNFe>")
                    sw.Write("<tpEvento>110110</tpEvento>")
                    sw.Write("<nSeqEvento>" & k + 1 & "</nSeqEvento>")
                    If Len(X_CNPJ_CPF_Entidade) = 14 Then
                        sw.Write("<CNPJDest>" & X_CNPJ_CPF_Entidade & "</CNPJDest>")
                    Else
                        sw.Write("<CPFDest>" & X_CNPJ_CPF_Entidade & "</CPFDest>")
                    End If
                    sw.Write("<dhRegEvento>" & X_DataHora & "</dhRegEvento>")
                    sw.Write("<nProt>" & X_Protocolo & "</nProt>")
                    sw.Write("</infEvento>")
                    sw.Write("</retEvento>")

                    ' Fecha a Tag principal 'procEventoNFe'
                    sw.Write("</procEventoNFe>")

                    ' Closing flushes the buffered text; without it the file can be left empty or
                    ' truncated.
                    sw.Close()

                End If
            Next

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Try
                ' sw may be Nothing or already closed here; errors from Close are swallowed.
                sw.Close()
                sw = Nothing
            Catch
            End Try

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "")
        End Try
    End Sub

    ''' <summary>
    ''' Tabela and Filtro are joined into the SQL as given, so the caller must pass a table or view
    ''' name under DBO and a complete WHERE condition. Only the first matching record gets the PDF.
    ''' </summary>
    Public Sub Grava_Imagem_Boleto(ByVal Tabela As String, ByVal Filtro As String)
        Dim Select_Aux As String = ""
        Dim rs_Aux As ADODB.Recordset

        Try

            rs_Aux = New ADODB.Recordset
            With rs_Aux
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Select_Aux = "SELECT IM_BOLETO FROM DBO." & Tabela & " WHERE " & Filtro
            ' Opened directly with a pessimistic lock, not through Abrir_RecordSet, because the
            ' field is updated in place.
            rs_Aux.Open(Select_Aux, System.Reflection.Missing.Value, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

            Select_Aux = String.Empty
            If rs_Aux.RecordCount > 0 Then

                frm_Principal.st_Status.Text = "Aguarde... Gravando Código de Barras."
                Application.DoEvents()

                ' The PDF is expected at RelatoriosPDF\Boleto_<Sessao_ID>.pdf. If it is absent,
                ' nothing is stored and no message appears.
                If File.Exists(My.Application.Info.DirectoryPath + "\RelatoriosPDF\Boleto_" & Sessao_ID & ".pdf") Then
                    ' Verifica se o Arquivo já existe.
                    Dim arquivoFisico As Byte()
                    Using fsPDF As New FileStream(My.Application.Info.DirectoryPath + "\RelatoriosPDF\Boleto_" & Sessao_ID & ".pdf", FileMode.Open, FileAccess.Read)
                    ' VB arrays take an upper bound, hence Length - 1. A 1024-byte file gives
                    ' indices 0 to 1023; an empty file gives an empty array.
                    ReDim arquivoFisico(fsPDF.Length - 1)
                    fsPDF.Read(arquivoFisico, 0, arquivoFisico.Length)
                    End Using

                    ' The whole byte array becomes the field value, and Update writes it to the
                    ' database.
                    rs_Aux.Fields("IM_BOLETO").Value = arquivoFisico

                    rs_Aux.Update()

                End If

            End If

            rs_Aux.Close()
            rs_Aux = Nothing

        Catch ex As Exception
            ' State 1 means the recordset is open. A pending edit is cancelled before
            ' Fechar_Recordset closes it.
            If rs_Aux IsNot Nothing AndAlso rs_Aux.State = 1 AndAlso rs_Aux.EditMode <> ADODB.EditModeEnum.adEditNone Then rs_Aux.CancelUpdate()
            Fechar_Recordset(rs_Aux)

            Trata_Erros(ex.Message & vbNewLine &
                                  "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "")
        End Try
    End Sub

    ''' <summary>
    ''' For frm_Cidades the table and view arguments are replaced with fixed names. Ds_Tabela and
    ''' Ds_View are then set at module level before a message box lists module, program, table, view
    ''' and extra data origin.
    ''' </summary>
    Public Sub Informacao_Tabelas(ByVal Formulario As Form, Optional ByVal Tabela As String = "", Optional ByVal View As String = "")
        Try
            ' The form's Name, not its caption, selects the case; any other form keeps the table
            ' and view it was given.
            Select Case Formulario.Name
                ' 16/01/2018
                Case "frm_Cidades"
                    ' These fixed names override whatever the caller passed for this form.
                    Tabela = "TBL_ENDERECO_CIDADES" : View = "SEL_ENDERECO_CIDADES"
                Case Else
            End Select

            ' 15/01/2018
            Ds_Tabela = Tabela : Ds_View = View

            ' 15/01/2018
            MsgBox("Informações deste Módulo" & vbNewLine & vbNewLine &
                   "Módulo: " & Space(6) & Formulario.Text & vbNewLine &
                   "Programa: " & Space(3) & Formulario.Name & vbNewLine &
                   IIf(String.IsNullOrEmpty(Tabela), "", "Tabela: " & Space(8) & Tabela & vbNewLine) &
                   IIf(String.IsNullOrEmpty(View), "", "View: " & Space(11) & View & vbNewLine) &
                   IIf(Get_Informacoes_Extras(Formulario) = "", "", "Origem Dados: " & Get_Informacoes_Extras(Formulario) & vbNewLine), MsgBoxStyle.Information, My.Application.Info.Title)

        Catch ex As Exception
            ' Errors from the lookup or the message box are reported through Trata_Erros like the
            ' other routines.
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "")
        End Try
    End Sub

End Module
