' Fills this e-mail form for one fiscal note at a time. Me.Tag picks the source grid and the kind
' of e-mail (DANFE, NFS-e, NF or NFS). Contador, the grid's current row or the parameters pick the
' note. Each branch looks up the recipient, writes a subject and message, and rebuilds lst_Anexos
' from XML, report PDFs and boleto PDFs under the application folder, whose names carry Sessao_ID
' and usually the note's CD_LANCAMENTO. Helpers such as Gera_XML_Distribuicao, GerarAnexosEmail,
' gerarDocumentoNf and gerarBoletoAnexo run before the File.Exists checks, which attach only files
' present at that moment. The NFS-e branches also fill Texto_Email from an embedded HTML template,
' and any exception goes to Trata_Erros instead of the caller.
Imports ADODB
Imports AutoMapper
Imports CrystalDecisions.Shared
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Constantes
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.IntegracaoDeskManager
Imports Mivorio.Empresarial.IntegracaoDUIMP
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.ObterXML
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.SuporteOnline.Models
Imports Mivorio.SuporteOnline.Repositorio
Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports System.Text

Partial Public Class frm_Email
    Inherits Form

    ' Body of the NFS-e e-mail, read from the template and filled per note.
    Private Texto_Email As String

#Region "Procedimentos"
    ''' <summary>
    ''' Only the frm_Pedidos_Faturamento_Agrupado_Danfe branch reads origemNf, cdLancamento,
    ''' nrDocumento and nrChave; the other branches take every value from a grid row. Contador is
    ''' the row index for the branches that use Rows(Contador). The Danfe branches for
    ''' frm_Outras_Notas_Dinamico and frm_Impressao_Coletiva_Notas_Fiscais read CurrentRow instead,
    ''' so Contador has no effect on them.
    ''' </summary>
    Private Sub Carrega_Dados_Multiplos_Email(origemNf As String, cdLancamento As Integer, nrDocumento As Integer, nrChave As String, Optional ByRef Contador As Integer = 0)
        Try

            ' Each Case label is the source form name plus a suffix (_Danfe, _NFSe, _NF, _NFS)
            ' that chooses the kind of e-mail. Matching is exact, so a Tag that matches no label
            ' falls through every branch and leaves the form unchanged.
            Select Case Me.Tag
                Case "frm_Notas_Faturamento_Dinamico_Danfe"

                    ' This row's CD_LANCAMENTO keys the recipient lookup, the XML attachment and
                    ' the boleto file name. CInt throws on a DBNull cell, and that error ends in
                    ' the Catch below.
                    Dim CDLancamentoNota = CInt(frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(Contador).Cells("CD_LANCAMENTO").Value)
                    buscarEmailCliente(CDLancamentoNota)

                    ' The list is emptied before the XML is generated, so attachments gathered for
                    ' a previously processed note do not carry into this one.
                    lst_Anexos.Items.Clear()
                    Gera_XML_Distribuicao(False)

                    txt_Mensagem.Text = "Segue em Anexo Arquivo XML da Nota Fiscal nr. " & frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(Contador).Cells("NR_DOCUMENTO").Value & vbNewLine &
                     " Emitido por " & frm_Principal.st_Empresa.Text & "."

                    txt_Assunto.Text = "Arquivo XML NF-e Nota Fiscal Nr.: " & frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(Contador).Cells("NR_DOCUMENTO").Value
                    ' The row's NFe access key is passed along with CD_LANCAMENTO. Every call to
                    ' either AdicionarXmlListaAnexo helper in this method passes False as the last
                    ' argument.
                    AdicionarXmlListaAnexoEnvioEmailNotasFaturamento(CInt(CDLancamentoNota), frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(Contador).Cells("NR_CHAVE_NFE").Value, False)


                    ' The DANFE PDF is attached only when EnviaDanfePDF returns True for the row's
                    ' CD_CLIENTE and the file exists. Its name carries only Sessao_ID, not the
                    ' note, so the same path is checked for every note in the session.
                    If EnviaDanfePDF(frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(Contador).Cells("CD_CLIENTE").Value) Then
                        If File.Exists("" & My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Danfe_" & Sessao_ID & ".pdf") Then
                            lst_Anexos.Items.Add("" & My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Danfe_" & Sessao_ID & ".pdf")
                        End If
                    End If

                    'Adiciona o Boleto em PDF
                    If EnviaBoletoPDF(frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(Contador).Cells("CD_CLIENTE").Value) Then
                        ' The boleto name carries both the note and the session. For example,
                        ' CD_LANCAMENTO 120 with Sessao_ID 7 gives <application
                        ' folder>\Arquivos\Boleto_120_7.pdf.
                        If File.Exists("" & My.Application.Info.DirectoryPath & $"\Arquivos\Boleto_{CDLancamentoNota}_" & Sessao_ID & ".pdf") Then
                            lst_Anexos.Items.Add("" & My.Application.Info.DirectoryPath & $"\Arquivos\Boleto_{CDLancamentoNota}_" & Sessao_ID & ".pdf")
                        End If
                    End If

                    'Adiciona Outro relatório em PDF caso exista
                    If File.Exists("" & My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Relatorio_Extra_" & Sessao_ID & ".pdf") Then
                        ' Relatorio_Extra is attached whenever the file is present, with no
                        ' per-client check, unlike the DANFE and boleto above.
                        lst_Anexos.Items.Add("" & My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Relatorio_Extra_" & Sessao_ID & ".pdf")
                    End If


                ' NFS-e e-mail for a faturamento note. The recipient comes from
                ' SEL_NOTAS_FATURAMENTO, the NFS-e number and series come from their tables, and
                ' the body comes from the HTML template. The attachment list is rebuilt only when
                ' primeiroEnvio is False.
                Case "frm_Notas_Faturamento_Dinamico_NFSe"

                    Dim Ds_Sql As String = ""
                    Dim Consulta As New Recordset
                    Dim objeto As New jalneMex.Conexao
                    Dim nfse As jalneMex.nfse
                    Dim Reader As StreamReader
                    Dim _assembly As Assembly = Assembly.GetExecutingAssembly()

                    objeto.Ds_Usuario = frm_Principal.st_Usuario.Text
                    objeto.Ds_Periodo = frm_Principal.st_Periodo.Text
                    objeto.Ds_UF = frm_Principal.st_UF.Text
                    objeto.st_Status_Principal = st_Status
                    objeto.Tag_Exportacao = ""
                    objeto.frm_Pai_Principal = frm_Principal
                    objeto.CnBanco_Principal = CnBanco
                    objeto.CnBanco_Log_Principal = CnBanco_Log
                    objeto.X_Database_Log_Principal = X_Database_Log
                    objeto.Codigo_Empresa_Principal = Variaveis.Codigo_Empresa
                    objeto.Codigo_Filial_Principal = Codigo_Filial
                    objeto.Codigo_Usuario_Principal = Codigo_Usuario
                    objeto.ErrorProvider_Principal = frm_Principal.ErrorProvider
                    objeto.img_Menus_Principal = frm_Principal.img_Menus
                    objeto.sta_Menu_Principal = frm_Principal.sta_Menu

                    nfse = New jalneMex.nfse(objeto)

                    ' A client-side cursor is set before the recordset opens so that RecordCount
                    ' returns a real count for the check below; ADO server-side cursors can report
                    ' -1.
                    With Consulta
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    Ds_Sql = "SELECT DS_EMAIL_CLIENTE AS DS_EMAIL, DS_EMAIL_TRANSPORTADOR FROM DBO.SEL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(Contador).Cells("CD_LANCAMENTO").Value
                    Call Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Consulta, Ds_Sql)
                    If Consulta.RecordCount > 0 Then
                        ' Only DS_EMAIL is copied here. A DBNull address or an empty result leaves
                        ' whatever recipient text the box already holds.
                        If Not IsDBNull(Consulta.Fields("DS_EMAIL").Value) Then txt_Destinatario.Text = Consulta.Fields("DS_EMAIL").Value
                    End If
                    Consulta.Close()

                    Consulta = Nothing

                    ' Busca_Campo_Tabela reads one column under the given WHERE clause. The series
                    ' comes from the row's CD_SERIE_NF, and the NFS-e number comes from
                    ' TBL_NOTAS_FATURAMENTO; the RPS number stays in NR_DOCUMENTO.
                    Dim NR_SERIE_DANFE As String = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, Me.Name, "NR_SERIE_DANFE", "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", "CD_SERIE = " & frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(Contador).Cells("CD_SERIE_NF").Value, "", "")
                    Dim NR_NUMERO_NFSE As String = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, Me.Name, "NR_NUMERO_NFSE", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(Contador).Cells("CD_LANCAMENTO").Value, "", "")
                    ' Derives the company name from the main window caption. For example,
                    ' "MIVORIO EMPRESARIAL 3-LOJA CENTRO" with Codigo_Filial 3 gives "LOJA
                    ' CENTRO"; a caption without that prefix is used unchanged.
                    Dim DS_NOME_FANTASIA_EMPRESA As String = Replace(frm_Principal.Text, "MIVORIO EMPRESARIAL " & Codigo_Filial & "-", "")

                    ' The template is an embedded resource addressed by root namespace plus file
                    ' name. If the name does not match, GetManifestResourceStream returns Nothing
                    ' and the StreamReader constructor throws into the Catch.
                    Reader = New StreamReader(_assembly.GetManifestResourceStream("dalroLor.email_NFSe.htm"), System.Text.Encoding.UTF7)

                    ' The template is reloaded on every call, which resets Texto_Email, so tokens
                    ' filled for an earlier note never survive into this one.
                    Texto_Email = Reader.ReadToEnd
                    Reader.Close()

                    ' Every branch strips "MIVORIO EMPRESARIAL". The fantasy name replaces the
                    ' caption-derived one only when the flag is on and Nome_Empresa_Fantasia is
                    ' not DBNull.
                    If X_Enviar_Nome_Fantasia_Email_Nota_Fiscal Then
                        If Not IsDBNull(Nome_Empresa_Fantasia) Then
                            DS_NOME_FANTASIA_EMPRESA = Replace(Nome_Empresa_Fantasia, "MIVORIO EMPRESARIAL", "")
                        Else
                            DS_NOME_FANTASIA_EMPRESA = Replace(DS_NOME_FANTASIA_EMPRESA, "MIVORIO EMPRESARIAL", "")
                        End If
                    Else
                        DS_NOME_FANTASIA_EMPRESA = Replace(DS_NOME_FANTASIA_EMPRESA, "MIVORIO EMPRESARIAL", "")
                    End If


                    ' Each Replace matches exact, case-sensitive text, and a token missing from
                    ' the template is simply not found. [ARQUIVO XML] is left for the attachment
                    ' step further down, where the XML file name becomes known.
                    Texto_Email = Replace(Texto_Email, "[NUMERO NF]", NR_NUMERO_NFSE)
                    Texto_Email = Replace(Texto_Email, "[NUMERO RPS]", CStr(frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(Contador).Cells("NR_DOCUMENTO").Value))
                    Texto_Email = Replace(Texto_Email, "[SERIE]", NR_SERIE_DANFE)
                    Texto_Email = Replace(Texto_Email, "[EMPRESA]", DS_NOME_FANTASIA_EMPRESA)
                    Texto_Email = Replace(Texto_Email, "[VALOR]", CStr(frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(Contador).Cells("VL_TOTAL").Value))

                    Dim Ds_NumeroLancamento As String = CStr(frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(Contador).Cells("CD_LANCAMENTO").Value)
                    Dim Ds_Numero_Documento As String = CStr(frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(Contador).Cells("NR_DOCUMENTO").Value)
                    ' The branch's own CPF/CNPJ is read by company and branch code, because it
                    ' forms part of the RPS XML file name searched for later.
                    Dim Ds_CPFCNPJ As String = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, Me.Name, "NR_CPFCNPJ", "SEL_EMPRESAS_FILIAIS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")

                    ' Punctuation is stripped so the number matches the file name; for example,
                    ' 12.345.678/0001-90 becomes 12345678000190.
                    Ds_CPFCNPJ = Replace(Ds_CPFCNPJ, ".", "")
                    Ds_CPFCNPJ = Replace(Ds_CPFCNPJ, "/", "")
                    Ds_CPFCNPJ = Replace(Ds_CPFCNPJ, "-", "")

                    txt_Mensagem.Text = ""

                    ' Unlike the template's [EMPRESA], the plain-text message uses
                    ' Nome_Empresa_Fantasia without removing any prefix. The status-bar company
                    ' name is used when the flag is off or the name is DBNull.
                    If X_Enviar_Nome_Fantasia_Email_Nota_Fiscal Then
                        If Not IsDBNull(Nome_Empresa_Fantasia) Then
                            txt_Mensagem.Text = "Segue em Anexo Arquivo XML da Nota Fiscal de Serviços Nr.: " & NR_NUMERO_NFSE & vbNewLine &
                            " Emitido por " & Nome_Empresa_Fantasia & "."
                        Else
                            txt_Mensagem.Text = "Segue em Anexo Arquivo XML da Nota Fiscal de Serviços Nr.: " & NR_NUMERO_NFSE & vbNewLine &
                            " Emitido por " & frm_Principal.st_Empresa.Text & "."
                        End If
                    Else
                        txt_Mensagem.Text = "Segue em Anexo Arquivo XML da Nota Fiscal de Serviços Nr.: " & NR_NUMERO_NFSE & vbNewLine &
                        " Emitido por " & frm_Principal.st_Empresa.Text & "."
                    End If

                    ' For example, NFS-e 345 issued from RPS 1200 gives the subject "Arquivo XML
                    ' NFS-e Nr.: 345 RPS Nr.: 1200".
                    txt_Assunto.Text = "Arquivo XML NFS-e Nr.: " & NR_NUMERO_NFSE & " RPS Nr.: " & Ds_Numero_Documento

                    ' When primeiroEnvio is True, the report, XML and boleto steps are skipped and
                    ' lst_Anexos keeps whatever it already holds. Only the recipient, texts and
                    ' template body are refreshed for this note.
                    If primeiroEnvio = False Then

                        Dim cdSerieNota = CStr(frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(Contador).Cells("CD_SERIE_NF").Value)

                        ' The report layout name is looked up on the series first. The
                        ' branch-level setting is queried only when the series value is blank.
                        Dim Ds_relatorioNota As String = Funcoes.retornarValorConsulta(Of String)($"SELECT DS_NOME_NOTA_VENDAS FROM TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE CD_SERIE = {cdSerieNota}", "", False)

                        If Trim(Ds_relatorioNota) = "" Then
                            Ds_relatorioNota = Funcoes.retornarValorConsulta(Of String)($"SELECT DS_NOME_NOTA_VENDAS FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {Codigo_Filial}", "", False)
                        End If

                        If Trim(Ds_relatorioNota) = "" Then
                            ' This stops before any attachment work. The recipient, subject,
                            ' message and Texto_Email set above stay as they are, and lst_Anexos
                            ' is not cleared.
                            MsgBox("Relatório de Nota Fiscal não Configurado!" & vbNewLine & "Verifique o Nome do Relatório Configurado no [Cadastro de Filiais e/ou Cadastro de Séries].", vbExclamation + vbOKOnly, My.Application.Info.Title)
                            Exit Sub
                        End If

                        ' The species joins the report name and a selection formula as the inputs
                        ' GerarAnexosEmail receives for this note.
                        Dim especie As String = Funcoes.retornarValorConsulta(Of String)($"SELECT DS_ESPECIE_NF FROM TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE CD_SERIE = {cdSerieNota}", Nothing, False)

                        lst_Anexos.Items.Clear()

                        ' frm_Chamou is a shared setting assigned before GerarAnexosEmail runs, so
                        ' it holds this branch's tag during report generation.
                        Variaveis.frm_Chamou = "frm_Notas_Faturamento_Dinamico_NFSe"

                        ' For example, lancamento 120 gives the formula
                        ' "{SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO} = 120 ". CInt on the document
                        ' number throws for non-numeric text, and the Catch handles it.
                        GerarAnexosEmail(Ds_NumeroLancamento, Ds_relatorioNota, "{SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO} = " & Ds_NumeroLancamento & " ", especie, CInt(Ds_Numero_Documento), 0, True)

                        'Arquivo XML NFSe
                        If File.Exists("" & My.Application.Info.DirectoryPath & "\NFSe\Distribuicao\rps_" & Ds_CPFCNPJ & "_" & Ds_Numero_Documento & "_.xml") Then
                            ' For example, CNPJ 12345678000190 with RPS 1200 gives <application
                            ' folder>\NFSe\Distribuicao\rps_12345678000190_1200_.xml; note the
                            ' underscore before the extension.
                            lst_Anexos.Items.Add("" & My.Application.Info.DirectoryPath & "\NFSe\Distribuicao\rps_" & Ds_CPFCNPJ & "_" & Ds_Numero_Documento & "_.xml")
                            ' The file name is written into [ARQUIVO XML] only when the XML was
                            ' actually found, so the token stays in the body when no file exists.
                            If Trim(Texto_Email) <> "" Then
                                Texto_Email = Replace(Texto_Email, "[ARQUIVO XML]", "rps_" & Ds_CPFCNPJ & "_" & Ds_Numero_Documento & "_.xml")
                            End If
                        End If

                        'Adiciona Nota de Serviço em PDF caso exista
                        If File.Exists("" & My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "NFSE_" & Sessao_ID & ".pdf") Then
                            ' At most one service PDF is attached: NFSE_ takes precedence, and
                            ' Relatorio_ is added only when NFSE_ is absent.
                            lst_Anexos.Items.Add("" & My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "NFSE_" & Sessao_ID & ".pdf")
                        ElseIf File.Exists("" & My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Relatorio_" & Sessao_ID & ".pdf") Then
                            lst_Anexos.Items.Add("" & My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Relatorio_" & Sessao_ID & ".pdf")
                        End If

                        'Adiciona o Boleto em PDF
                        If File.Exists("" & My.Application.Info.DirectoryPath & $"\Arquivos\Boleto_{Ds_NumeroLancamento}_" & Sessao_ID & ".pdf") Then
                            lst_Anexos.Items.Add("" & My.Application.Info.DirectoryPath & $"\Arquivos\Boleto_{Ds_NumeroLancamento}_" & Sessao_ID & ".pdf")
                        End If
                    End If

                ' Sale-note e-mail: it generates the note document and the boleto report for the
                ' row, then adds the boleto PDF to the list itself.
                Case "frm_Notas_Faturamento_Dinamico_NF"

                    ' This user's TMP_BOLETOS rows are deleted before the document-number check,
                    ' so the table is emptied even when the row is then skipped.
                    CnBanco.Execute("DELETE FROM DBO.TMP_BOLETOS WHERE CD_USUARIO = " & Codigo_Usuario)

                    lst_Anexos.Items.Clear()

                    Dim Nr_Documento As Object = frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(Contador).Cells("NR_DOCUMENTO").Value

                    ' A row without NR_DOCUMENTO is skipped; recipient, subject and message keep
                    ' their previous text, and the list stays empty after the clear above.
                    If Not IsDBNull(Nr_Documento) Then

                        buscarEmailCliente(CInt(frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(Contador).Cells("CD_LANCAMENTO").Value))
                        gerarDocumentoNf(CInt(frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(Contador).Cells("CD_LANCAMENTO").Value))

                        Dim cdLancamentoNota As Object = frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(Contador).Cells("CD_LANCAMENTO").Value
                        ' The boleto tag and a formula limited to this lancamento are set before
                        ' gerarBoletoAnexo and Centra_Relatorio run. frm_Chamou is set back to
                        ' this branch's own tag once the report call returns.
                        Variaveis.frm_Chamou = "frm_Notas_Faturamento_Dinamico_Boletos"
                        Variaveis.Ds_Formula_Relatorio = "{SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO} = " & cdLancamentoNota & " "
                        gerarBoletoAnexo(CInt(cdLancamentoNota))

                        ' The arguments to Centra_Relatorio, including the Opcoes_Relatorio flags,
                        ' are identical in the NF and NFS branches.
                        Centra_Relatorio("rel_Notas_Faturamento_Boletos.lay", "DADOS DA NOTA FISCAL DE VENDA.", "Relatório de Nota Fiscal de Venda", New Opcoes_Relatorio(False, False, False, True, False), "", 0)
                        Variaveis.frm_Chamou = "frm_Notas_Faturamento_Dinamico_NF"

                        ' With the flag on, the message is always overwritten. With it off, text
                        ' already in the box is kept, and the default is written only when the box
                        ' is blank.
                        If X_Enviar_Nome_Fantasia_Email_Nota_Fiscal Then
                            If Not IsDBNull(Nome_Empresa_Fantasia) Then
                                txt_Mensagem.Text = "Segue em Anexo Arquivo Nota Fiscal Nr.: " & Nr_Documento & vbNewLine &
                                 " Emitido por " & Nome_Empresa_Fantasia & "."
                            Else
                                txt_Mensagem.Text = "Segue em Anexo Arquivo Nota Fiscal Nr.: " & Nr_Documento & vbNewLine &
                                " Emitido por " & frm_Principal.st_Empresa.Text & "."
                            End If
                        Else
                            If String.IsNullOrWhiteSpace(txt_Mensagem.Text) Then
                                txt_Mensagem.Text = "Segue em Anexo Arquivo Nota Fiscal Nr.: " & Nr_Documento & vbNewLine &
                                  " Emitido por " & frm_Principal.st_Empresa.Text & "."
                            End If
                        End If

                        ' The subject follows the same rule as the message when the flag is off:
                        ' it is written only when the box is blank.
                        If String.IsNullOrWhiteSpace(txt_Assunto.Text) Then
                            txt_Assunto.Text = "Arquivo Nota Fiscal Nr.: " & Nr_Documento
                        End If

                        'Adiciona o Boleto em PDF
                        If File.Exists("" & My.Application.Info.DirectoryPath & $"\Arquivos\Boleto_{cdLancamentoNota}_" & Sessao_ID & ".pdf") Then
                            lst_Anexos.Items.Add("" & My.Application.Info.DirectoryPath & $"\Arquivos\Boleto_{cdLancamentoNota}_" & Sessao_ID & ".pdf")
                        End If
                    End If

                ' Same document and boleto steps as the NF branch. When the user's e-mail
                ' configuration exists, its NFS-e title, header and footer replace the default
                ' texts, and bracketed placeholders are filled from the note record.
                Case "frm_Notas_Faturamento_Dinamico_NFS"

                    CnBanco.Execute("DELETE FROM DBO.TMP_BOLETOS WHERE CD_USUARIO = " & Codigo_Usuario)

                    lst_Anexos.Items.Clear()

                    Dim Nr_Documento As Object = frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(Contador).Cells("NR_DOCUMENTO").Value

                    If Not IsDBNull(Nr_Documento) Then

                        buscarEmailCliente(CInt(frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(Contador).Cells("CD_LANCAMENTO").Value))
                        gerarDocumentoNf(CInt(frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(Contador).Cells("CD_LANCAMENTO").Value))

                        Dim cdLancamentoNota As Object = frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(Contador).Cells("CD_LANCAMENTO").Value
                        Variaveis.frm_Chamou = "frm_Notas_Faturamento_Dinamico_Boletos"
                        Variaveis.Ds_Formula_Relatorio = "{SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO} = " & cdLancamentoNota & " "
                        gerarBoletoAnexo(CInt(cdLancamentoNota))

                        Centra_Relatorio("rel_Notas_Faturamento_Boletos.lay", "DADOS DA NOTA FISCAL DE VENDA.", "Relatório de Nota Fiscal de Venda", New Opcoes_Relatorio(False, False, False, True, False), "", 0)
                        Variaveis.frm_Chamou = "frm_Notas_Faturamento_Dinamico_NFS"
                        ' Integer.Parse throws for a non-numeric Codigo_Usuario, which lands in
                        ' the Catch. dados is declared As Object, so its members are resolved
                        ' late, at run time.
                        Dim dados As Object = _usuarioRepositorio.ObterUsuarioConfiguracaoEmail(_usuarioRepositorio.ObterUsuario(Integer.Parse(Codigo_Usuario)).CodigoConfiguracaoEmail)

                        If dados IsNot Nothing Then
                            ' Defaults are written first, so an empty configured title or header
                            ' falls back to them.
                            txt_Assunto.Text = "Arquivo Nota Fiscal Nr.: " & Nr_Documento
                            txt_Mensagem.Text = "Segue em Anexo Arquivo Nota Fiscal Nr.: " & Nr_Documento & vbNewLine &
                                  " Emitido por " & Nome_Empresa_Fantasia & "."
                            If Not String.IsNullOrEmpty(dados.TituloPadraoNFSE) Then
                                txt_Assunto.Text = dados.TituloPadraoNFSE
                            End If

                            If Not String.IsNullOrEmpty(dados.CabecalhoEmailNFSE) Then
                                txt_Mensagem.Text = dados.CabecalhoEmailNFSE
                            End If

                            ' A footer that is not Nothing is added after three line breaks. An
                            ' empty-string footer still adds those breaks to a non-empty message.
                            If dados.RodapeEmailNFSE IsNot Nothing Then

                                If String.IsNullOrEmpty(txt_Mensagem.Text) Then
                                    txt_Mensagem.Text = dados.RodapeEmailNFSE
                                Else
                                    txt_Mensagem.Text &= $"{vbCrLf}{vbCrLf}{vbCrLf}{dados.RodapeEmailNFSE}"
                                End If
                            End If

                            ' The note record supplies every placeholder value. When it is
                            ' Nothing, the bracketed tokens remain in the subject and message as
                            ' written.
                            Dim nota As DadosNotasFaturamento = _faturamentoRepositorio.ObterNotasFaturamento(frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(Contador).Cells("CD_LANCAMENTO").Value)
                            If nota IsNot Nothing Then
                                ' Subject and message receive the same token set. For example, a
                                ' title "NF [NR_DOCUMENTO] - [DS_CLIENTE]" with document 1200 for
                                ' client X becomes "NF 1200 - X".
                                txt_Assunto.Text = Replace(txt_Assunto.Text, "[NR_DOCUMENTO]", CStr(nota.NumeroDocumento))
                                txt_Assunto.Text = Replace(txt_Assunto.Text, "[NR_SERIE]", nota.NumeroSerieDanfe)
                                txt_Assunto.Text = Replace(txt_Assunto.Text, "[DT_EMISSAO]", CStr(nota.Emissao))
                                txt_Assunto.Text = Replace(txt_Assunto.Text, "[VL_TOTAL]", CStr(nota.Total))
                                txt_Assunto.Text = Replace(txt_Assunto.Text, "[DS_CLIENTE]", nota.Cliente)
                                txt_Assunto.Text = Replace(txt_Assunto.Text, "[NR_CPFCNPJ_CLIENTE]", nota.CPFCNPJCliente)
                                txt_Assunto.Text = Replace(txt_Assunto.Text, "[NR_CPFCNPJ_FILIAL]", nota.CPFCNPJFilial)
                                txt_Assunto.Text = Replace(txt_Assunto.Text, "[DS_FILIAL]", nota.Filial)
                                txt_Assunto.Text = Replace(txt_Assunto.Text, "[NR_TELEFONE_FILIAL]", nota.TelefoneFilial)

                                ' [DS_OBS] is replaced only when Observacao is non-empty;
                                ' otherwise the token stays in both texts.
                                If Not String.IsNullOrEmpty(nota.Observacao) Then
                                    txt_Assunto.Text = Replace(txt_Assunto.Text, "[DS_OBS]", nota.Observacao)
                                    txt_Mensagem.Text = Replace(txt_Mensagem.Text, "[DS_OBS]", nota.Observacao)
                                End If


                                txt_Mensagem.Text = Replace(txt_Mensagem.Text, "[NR_DOCUMENTO]", CStr(nota.NumeroDocumento))
                                txt_Mensagem.Text = Replace(txt_Mensagem.Text, "[NR_SERIE]", nota.NumeroSerieDanfe)
                                txt_Mensagem.Text = Replace(txt_Mensagem.Text, "[DT_EMISSAO]", CStr(nota.Emissao))
                                txt_Mensagem.Text = Replace(txt_Mensagem.Text, "[VL_TOTAL]", CStr(nota.Total))
                                txt_Mensagem.Text = Replace(txt_Mensagem.Text, "[DS_CLIENTE]", nota.Cliente)
                                txt_Mensagem.Text = Replace(txt_Mensagem.Text, "[NR_CPFCNPJ_CLIENTE]", nota.CPFCNPJCliente)
                                txt_Mensagem.Text = Replace(txt_Mensagem.Text, "[NR_CPFCNPJ_FILIAL]", nota.CPFCNPJFilial)
                                txt_Mensagem.Text = Replace(txt_Mensagem.Text, "[DS_FILIAL]", nota.Filial)
                                txt_Mensagem.Text = Replace(txt_Mensagem.Text, "[NR_TELEFONE_FILIAL]", nota.TelefoneFilial)
                            End If
                        Else
                            ' Without a configuration, the NF branch's message and subject rules
                            ' apply unchanged.
                            If X_Enviar_Nome_Fantasia_Email_Nota_Fiscal Then
                                If Not IsDBNull(Nome_Empresa_Fantasia) Then
                                    txt_Mensagem.Text = "Segue em Anexo Arquivo Nota Fiscal Nr.: " & Nr_Documento & vbNewLine &
                                     " Emitido por " & Nome_Empresa_Fantasia & "."
                                Else
                                    txt_Mensagem.Text = "Segue em Anexo Arquivo Nota Fiscal Nr.: " & Nr_Documento & vbNewLine &
                                    " Emitido por " & frm_Principal.st_Empresa.Text & "."
                                End If
                            Else
                                If String.IsNullOrWhiteSpace(txt_Mensagem.Text) Then
                                    txt_Mensagem.Text = "Segue em Anexo Arquivo Nota Fiscal Nr.: " & Nr_Documento & vbNewLine &
                                     " Emitido por " & frm_Principal.st_Empresa.Text & "."
                                End If
                            End If

                            If String.IsNullOrWhiteSpace(txt_Assunto.Text) Then
                                txt_Assunto.Text = "Arquivo Nota Fiscal Nr.: " & Nr_Documento
                            End If
                        End If

                        'Adiciona o Boleto em PDF
                        If File.Exists("" & My.Application.Info.DirectoryPath & $"\Arquivos\Boleto_{cdLancamentoNota}_" & Sessao_ID & ".pdf") Then
                            lst_Anexos.Items.Add("" & My.Application.Info.DirectoryPath & $"\Arquivos\Boleto_{cdLancamentoNota}_" & Sessao_ID & ".pdf")
                        End If

                    End If

                ' Issued-note DANFE e-mail read from CurrentRow. The recipient is the entity
                ' linked to the note through TBL_NOTAS_EMITIDAS.
                Case "frm_Outras_Notas_Dinamico_Danfe"

                    Dim consulta As New Recordset

                    Dim cdNota = CInt(frm_Outras_Notas_Dinamico.dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value)

                    Dim sql As New StringBuilder

                    sql.AppendLine("SELECT DS_EMAIL")
                    sql.AppendLine($"FROM TBL_ENTIDADES")
                    sql.AppendLine($"INNER JOIN TBL_NOTAS_EMITIDAS ON TBL_NOTAS_EMITIDAS.CD_ENTIDADE = TBL_ENTIDADES.CD_ENTIDADE")
                    sql.AppendLine($"WHERE CD_NOTA = {cdNota}")

                    ' The query result replaces the recipient text unconditionally, unlike the
                    ' recordset branches, which keep the old text when no address is found.
                    txt_Destinatario.Text = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)(sql.ToString())

                    lst_Anexos.Items.Clear()
                    Gera_XML_Distribuicao(False)

                    txt_Mensagem.Text = "Segue em Anexo Arquivo XML da Nota Fiscal nr. " & frm_Outras_Notas_Dinamico.dgv_Nota.CurrentRow.Cells("NR_DOCUMENTO").Value & vbNewLine &
                     " Emitido por " & frm_Principal.st_Empresa.Text & "."

                    txt_Assunto.Text = "Arquivo XML NF-e Nota Fiscal Nr.: " & frm_Outras_Notas_Dinamico.dgv_Nota.CurrentRow.Cells("NR_DOCUMENTO").Value

                    AdicionarXmlListaAnexoEnvioEmailNotasEmitidas(CInt(cdNota), CStr(frm_Outras_Notas_Dinamico.dgv_Nota.CurrentRow.Cells("NR_CHAVE_NFE").Value), False)
                    ' The DANFE is attached through AdicionarAnexoDanfeOutrasNotas for this note,
                    ' rather than through the session-wide Danfe_ file that the other DANFE
                    ' branches check.
                    AdicionarAnexoDanfeOutrasNotas(CInt(cdNota))

                    'Adiciona o Boleto em PDF
                    If File.Exists("" & My.Application.Info.DirectoryPath & $"\Arquivos\Boleto_{cdNota}_" & Sessao_ID & ".pdf") Then
                        ' The boleto name here is keyed by the CD_LANCAMENTO value read as cdNota.
                        lst_Anexos.Items.Add("" & My.Application.Info.DirectoryPath & $"\Arquivos\Boleto_{cdNota}_" & Sessao_ID & ".pdf")
                    End If

                    'Adiciona Outro relatório em PDF caso exista
                    If File.Exists("" & My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Relatorio_Extra_" & Sessao_ID & ".pdf") Then
                        lst_Anexos.Items.Add("" & My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Relatorio_Extra_" & Sessao_ID & ".pdf")
                    End If

                ' The parameters replace a grid here. origemNf "NFV" selects SEL_NOTAS_FATURAMENTO
                ' by CD_LANCAMENTO, and any other value selects SEL_NOTAS_EMITIDAS by CD_NOTA.
                Case "frm_Pedidos_Faturamento_Agrupado_Danfe"

                    Dim Ds_Sql As String = ""
                    Dim Consulta As New Recordset

                    With Consulta
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    If origemNf = "NFV" Then
                        Ds_Sql = "SELECT DS_EMAIL_CLIENTE AS DS_EMAIL, DS_EMAIL_TRANSPORTADOR FROM DBO.SEL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = " & cdLancamento
                    Else
                        Ds_Sql = "SELECT DS_EMAIL_ENTIDADE AS DS_EMAIL, DS_EMAIL_TRANSPORTADOR FROM DBO.SEL_NOTAS_EMITIDAS WHERE CD_NOTA = " & cdLancamento
                    End If

                    Call Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Consulta, Ds_Sql)
                    If Consulta.RecordCount > 0 Then
                        If Not IsDBNull(Consulta.Fields("DS_EMAIL").Value) Then txt_Destinatario.Text = $"{Consulta.Fields("DS_EMAIL").Value};{Consulta.Fields("DS_EMAIL_TRANSPORTADOR").Value}"
                    End If
                    Consulta.Close()

                    Consulta = Nothing

                    lst_Anexos.Items.Clear()
                    Gera_XML_Distribuicao(False)

                    txt_Mensagem.Text = "Segue em Anexo Arquivo XML da Nota Fiscal nr. " & nrDocumento & vbNewLine &
                     " Emitido por " & frm_Principal.st_Empresa.Text & "."

                    txt_Assunto.Text = "Arquivo XML NF-e Nota Fiscal Nr.: " & nrDocumento

                    ' The same origin test picks the XML helper, so origemNf must describe the
                    ' table that cdLancamento belongs to.
                    If origemNf = "NFV" Then
                        AdicionarXmlListaAnexoEnvioEmailNotasFaturamento(cdLancamento, nrChave, False)
                    Else
                        AdicionarXmlListaAnexoEnvioEmailNotasEmitidas(cdLancamento, nrChave, False)
                    End If

                    'Adiciona o Relatório em PDF
                    If File.Exists("" & My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Danfe_" & Sessao_ID & ".pdf") Then
                        ' The session-wide DANFE PDF is attached when present, with no per-client
                        ' check, unlike the first DANFE branch.
                        lst_Anexos.Items.Add("" & My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Danfe_" & Sessao_ID & ".pdf")
                    End If

                    'Adiciona o Boleto em PDF
                    If File.Exists("" & My.Application.Info.DirectoryPath & $"\Arquivos\Boleto_{cdLancamento}_" & Sessao_ID & ".pdf") Then
                        lst_Anexos.Items.Add("" & My.Application.Info.DirectoryPath & $"\Arquivos\Boleto_{cdLancamento}_" & Sessao_ID & ".pdf")
                    End If

                    'Adiciona Outro relatório em PDF caso exista
                    If File.Exists("" & My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Relatorio_Extra_" & Sessao_ID & ".pdf") Then
                        lst_Anexos.Items.Add("" & My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Relatorio_Extra_" & Sessao_ID & ".pdf")
                    End If

                ' Collective-print DANFE e-mail. It reads CurrentRow and uses its DS_ORIGEM_NF to
                ' choose between invoiced and issued notes, the same way as the grouped branch.
                Case "frm_Impressao_Coletiva_Notas_Fiscais_Danfe"

                    Dim Ds_Sql As String = ""
                    Dim Consulta As New Recordset
                    With Consulta
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    If frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.CurrentRow.Cells("DS_ORIGEM_NF").Value = "NFV" Then
                        Ds_Sql = "SELECT DS_EMAIL_CLIENTE AS DS_EMAIL, DS_EMAIL_TRANSPORTADOR FROM DBO.SEL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = " & frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value
                    Else
                        Ds_Sql = "SELECT DS_EMAIL_ENTIDADE AS DS_EMAIL, DS_EMAIL_TRANSPORTADOR FROM DBO.SEL_NOTAS_EMITIDAS WHERE CD_NOTA = " & frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value
                    End If

                    Call Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Consulta, Ds_Sql)
                    If Consulta.RecordCount > 0 Then
                        If Not IsDBNull(Consulta.Fields("DS_EMAIL").Value) Then txt_Destinatario.Text = Consulta.Fields("DS_EMAIL").Value
                    End If
                    Consulta.Close()

                    Consulta = Nothing

                    lst_Anexos.Items.Clear()
                    Gera_XML_Distribuicao(False)

                    txt_Mensagem.Text = "Segue em Anexo Arquivo XML da Nota Fiscal nr. " & frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.CurrentRow.Cells("NR_DOCUMENTO").Value & vbNewLine &
                     " Emitido por " & frm_Principal.st_Empresa.Text & "."

                    txt_Assunto.Text = "Arquivo XML NF-e Nota Fiscal Nr.: " & frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.CurrentRow.Cells("NR_DOCUMENTO").Value

                    ' CInt here runs after the recipient, texts and list clearing are done. A
                    ' DBNull cell therefore throws with those already applied and no attachments
                    ' added.
                    Dim cdLancamentoNota = CInt(frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value)
                    Dim nrChaveNota = frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.CurrentRow.Cells("NR_CHAVE_NFE").Value


                    If frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.CurrentRow.Cells("DS_ORIGEM_NF").Value = "NFV" Then
                        AdicionarXmlListaAnexoEnvioEmailNotasFaturamento(cdLancamentoNota, nrChaveNota, False)
                    Else
                        AdicionarXmlListaAnexoEnvioEmailNotasEmitidas(cdLancamentoNota, nrChaveNota, False)
                    End If

                    'Adiciona o Relatório em PDF
                    If File.Exists("" & My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Danfe_" & Sessao_ID & ".pdf") Then
                        lst_Anexos.Items.Add("" & My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Danfe_" & Sessao_ID & ".pdf")
                    End If

                    'Adiciona o Boleto em PDF
                    If File.Exists("" & My.Application.Info.DirectoryPath & $"\Arquivos\Boleto_{cdLancamentoNota}_" & Sessao_ID & ".pdf") Then
                        lst_Anexos.Items.Add("" & My.Application.Info.DirectoryPath & $"\Arquivos\Boleto_{cdLancamentoNota}_" & Sessao_ID & ".pdf")
                    End If

                    'Adiciona Outro relatório em PDF caso exista
                    If File.Exists("" & My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Relatorio_Extra_" & Sessao_ID & ".pdf") Then
                        lst_Anexos.Items.Add("" & My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Relatorio_Extra_" & Sessao_ID & ".pdf")
                    End If

                ' Same flow as the first NFS-e branch, but over row Contador of the collective
                ' grid. There is no primeiroEnvio check, so attachments are always regenerated.
                Case "frm_Impressao_Coletiva_Notas_Fiscais_NFSe"

                    Dim Ds_Sql As String = ""
                    Dim Consulta As New Recordset
                    Dim objeto As New jalneMex.Conexao
                    Dim nfse As jalneMex.nfse
                    Dim Reader As StreamReader
                    Dim _assembly As Assembly = Assembly.GetExecutingAssembly()

                    objeto.Ds_Usuario = frm_Principal.st_Usuario.Text
                    objeto.Ds_Periodo = frm_Principal.st_Periodo.Text
                    objeto.Ds_UF = frm_Principal.st_UF.Text
                    objeto.st_Status_Principal = st_Status
                    objeto.Tag_Exportacao = ""
                    objeto.frm_Pai_Principal = frm_Principal
                    objeto.CnBanco_Principal = CnBanco
                    objeto.CnBanco_Log_Principal = CnBanco_Log
                    objeto.X_Database_Log_Principal = X_Database_Log
                    objeto.Codigo_Empresa_Principal = Variaveis.Codigo_Empresa
                    objeto.Codigo_Filial_Principal = Codigo_Filial
                    objeto.Codigo_Usuario_Principal = Codigo_Usuario
                    objeto.ErrorProvider_Principal = frm_Principal.ErrorProvider
                    objeto.img_Menus_Principal = frm_Principal.img_Menus
                    objeto.sta_Menu_Principal = frm_Principal.sta_Menu

                    nfse = New jalneMex.nfse(objeto)

                    With Consulta
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    ' Row Contador keys every lookup in this branch, whereas the collective Danfe
                    ' branch above reads CurrentRow.
                    Ds_Sql = "SELECT DS_EMAIL_CLIENTE AS DS_EMAIL, DS_EMAIL_TRANSPORTADOR FROM DBO.SEL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = " & frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.Rows(Contador).Cells("CD_LANCAMENTO").Value
                    Call Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Consulta, Ds_Sql)
                    If Consulta.RecordCount > 0 Then
                        If Not IsDBNull(Consulta.Fields("DS_EMAIL").Value) Then txt_Destinatario.Text = Consulta.Fields("DS_EMAIL").Value
                    End If
                    Consulta.Close()

                    Consulta = Nothing

                    Dim NR_SERIE_DANFE As String = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, Me.Name, "NR_SERIE_DANFE", "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", "CD_SERIE = " & frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.Rows(Contador).Cells("CD_SERIE_NF").Value, "", "")
                    Dim NR_NUMERO_NFSE As String = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, Me.Name, "NR_NUMERO_NFSE", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.Rows(Contador).Cells("CD_LANCAMENTO").Value, "", "")
                    ' Same company name, derived from the main window caption, as in the other
                    ' NFS-e branch; the flag then decides whether Nome_Empresa_Fantasia replaces
                    ' it.
                    Dim DS_NOME_FANTASIA_EMPRESA As String = Replace(frm_Principal.Text, "MIVORIO EMPRESARIAL " & Codigo_Filial & "-", "")

                    Reader = New StreamReader(_assembly.GetManifestResourceStream("dalroLor.email_NFSe.htm"), System.Text.Encoding.UTF7)

                    Texto_Email = Reader.ReadToEnd
                    Reader.Close()

                    If X_Enviar_Nome_Fantasia_Email_Nota_Fiscal Then
                        If Not IsDBNull(Nome_Empresa_Fantasia) Then
                            DS_NOME_FANTASIA_EMPRESA = Replace(Nome_Empresa_Fantasia, "MIVORIO EMPRESARIAL", "")
                        Else
                            DS_NOME_FANTASIA_EMPRESA = Replace(DS_NOME_FANTASIA_EMPRESA, "MIVORIO EMPRESARIAL", "")
                        End If
                    Else
                        DS_NOME_FANTASIA_EMPRESA = Replace(DS_NOME_FANTASIA_EMPRESA, "MIVORIO EMPRESARIAL", "")
                    End If


                    ' Tokens are filled the same way as in the first NFS-e branch. [ARQUIVO XML]
                    ' waits until the RPS XML is found.
                    Texto_Email = Replace(Texto_Email, "[NUMERO NF]", NR_NUMERO_NFSE)
                    Texto_Email = Replace(Texto_Email, "[NUMERO RPS]", CStr(frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.Rows(Contador).Cells("NR_DOCUMENTO").Value))
                    Texto_Email = Replace(Texto_Email, "[SERIE]", NR_SERIE_DANFE)
                    Texto_Email = Replace(Texto_Email, "[EMPRESA]", DS_NOME_FANTASIA_EMPRESA)
                    Texto_Email = Replace(Texto_Email, "[VALOR]", CStr(frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.Rows(Contador).Cells("VL_TOTAL").Value))

                    Dim Ds_NumeroLancamento As String = CStr(frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.Rows(Contador).Cells("CD_LANCAMENTO").Value)
                    Dim Ds_Numero_Documento As String = CStr(frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.Rows(Contador).Cells("NR_DOCUMENTO").Value)
                    Dim Ds_CPFCNPJ As String = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, Me.Name, "NR_CPFCNPJ", "SEL_EMPRESAS_FILIAIS", "CD_EMPRESA = " & Codigo_Empresa & " And CD_FILIAL = " & Codigo_Filial, "", "")

                    Ds_CPFCNPJ = Replace(Ds_CPFCNPJ, ".", "")
                    Ds_CPFCNPJ = Replace(Ds_CPFCNPJ, "/", "")
                    Ds_CPFCNPJ = Replace(Ds_CPFCNPJ, "-", "")

                    txt_Mensagem.Text = ""

                    If X_Enviar_Nome_Fantasia_Email_Nota_Fiscal Then
                        If Not IsDBNull(Nome_Empresa_Fantasia) Then
                            txt_Mensagem.Text = "Segue em Anexo Arquivo XML da Nota Fiscal de Serviços Nr.: " & NR_NUMERO_NFSE & vbNewLine &
                             " Emitido por " & Nome_Empresa_Fantasia & "."
                        Else
                            txt_Mensagem.Text = "Segue em Anexo Arquivo XML da Nota Fiscal de Serviços Nr.: " & NR_NUMERO_NFSE & vbNewLine &
                             " Emitido por " & frm_Principal.st_Empresa.Text & "."
                        End If
                    Else
                        txt_Mensagem.Text = "Segue em Anexo Arquivo XML da Nota Fiscal de Serviços Nr.: " & NR_NUMERO_NFSE & vbNewLine &
                     " Emitido por " & frm_Principal.st_Empresa.Text & "."
                    End If

                    ' Subject format matches the first NFS-e branch: NFS-e number first, then the
                    ' RPS number taken from NR_DOCUMENTO.
                    txt_Assunto.Text = "Arquivo XML NFS-e Nr.: " & NR_NUMERO_NFSE & " RPS Nr.: " & Ds_Numero_Documento

                    Dim cdSerieNota = CStr(frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.Rows(Contador).Cells("CD_SERIE_NF").Value)

                    ' Layout lookup order is series first, then branch. Both blank shows the
                    ' warning and exits before any attachment is touched.
                    Dim Ds_relatorioNota As String = Funcoes.retornarValorConsulta(Of String)($"SELECT DS_NOME_NOTA_VENDAS FROM TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE CD_SERIE = {cdSerieNota}", "", False)

                    If Trim(Ds_relatorioNota) = "" Then
                        Ds_relatorioNota = Funcoes.retornarValorConsulta(Of String)($"SELECT DS_NOME_NOTA_VENDAS FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {Codigo_Filial}", "", False)
                    End If

                    If Trim(Ds_relatorioNota) = "" Then
                        MsgBox("Relatório de Nota Fiscal não Configurado!" & vbNewLine & "Verifique o Nome do Relatório Configurado no [Cadastro de Filiais e/ou Cadastro de Séries].", vbExclamation + vbOKOnly, My.Application.Info.Title)
                        Exit Sub
                    End If

                    Dim especie As String = Funcoes.retornarValorConsulta(Of String)($"SELECT DS_ESPECIE_NF FROM TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE CD_SERIE = {cdSerieNota}", Nothing, False)

                    lst_Anexos.Items.Clear()

                    ' frm_Chamou takes this branch's own tag during GerarAnexosEmail and is not
                    ' changed again before the method returns.
                    Variaveis.frm_Chamou = "frm_Impressao_Coletiva_Notas_Fiscais_NFSe"

                    ' The selection formula limits the report to this row's lancamento. CInt on
                    ' NR_DOCUMENTO throws into the Catch for non-numeric text.
                    GerarAnexosEmail(Ds_NumeroLancamento, Ds_relatorioNota, "{SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO} = " & Ds_NumeroLancamento & " ", especie, CInt(Ds_Numero_Documento), 0, True)

                    'Arquivo XML NFSe
                    If File.Exists("" & My.Application.Info.DirectoryPath & "\NFSe\Distribuicao\rps_" & Ds_CPFCNPJ & "_" & Ds_Numero_Documento & "_.xml") Then
                        lst_Anexos.Items.Add("" & My.Application.Info.DirectoryPath & "\NFSe\Distribuicao\rps_" & Ds_CPFCNPJ & "_" & Ds_Numero_Documento & "_.xml")
                        If Trim(Texto_Email) <> "" Then
                            ' The XML name goes into the body only when the file exists, so a
                            ' missing XML leaves [ARQUIVO XML] in Texto_Email.
                            Texto_Email = Replace(Texto_Email, "[ARQUIVO XML]", "rps_" & Ds_CPFCNPJ & "_" & Ds_Numero_Documento & "_.xml")
                        End If
                    End If

                    'Adiciona Nota de Serviço em PDF caso exista
                    If File.Exists("" & My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "NFSE_" & Sessao_ID & ".pdf") Then
                        ' NFSE_ wins over Relatorio_, so at most one service PDF is added for the
                        ' session.
                        lst_Anexos.Items.Add("" & My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "NFSE_" & Sessao_ID & ".pdf")
                    ElseIf File.Exists("" & My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Relatorio_" & Sessao_ID & ".pdf") Then
                        lst_Anexos.Items.Add("" & My.Application.Info.DirectoryPath & "\RelatoriosPDF\" & "Relatorio_" & Sessao_ID & ".pdf")
                    End If

                    'Adiciona o Boleto em PDF
                    If File.Exists("" & My.Application.Info.DirectoryPath & $"\Arquivos\Boleto_{Ds_NumeroLancamento}_" & Sessao_ID & ".pdf") Then
                        ' The boleto file is keyed by the row's lancamento, for example
                        ' Boleto_120_7.pdf for lancamento 120 in session 7.
                        lst_Anexos.Items.Add("" & My.Application.Info.DirectoryPath & $"\Arquivos\Boleto_{Ds_NumeroLancamento}_" & Sessao_ID & ".pdf")
                    End If

            End Select

        Catch ex As Exception
            ' Errors from any branch, including failed casts and a missing template resource, are
            ' reported with this method's name through Trata_Erros. The Sub then returns normally,
            ' so the caller receives no exception.
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
