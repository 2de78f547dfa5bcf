' Event handlers and helpers for the inbound invoice form cover three jobs: opening child detail
' forms for the current entry, reprocessing stock for each of its items, and publishing its NF-e
' XML to a per-branch FTP server. The code uses lbl_Cod.Text as the entry key throughout, and most
' actions stop when it is not numeric, because that means the entry has no saved row yet. Several
' handlers first save through Gravar and then hand the key to child forms through
' Variaveis.Codigo_Pesquisado before calling Localizar. Database access goes through the shared
' ADODB connection ConexaoBd.CnBanco, and progress is shown in frm_Principal's status bar.
Imports System.Data.SqlClient
Imports System.Xml
Imports System.IO
Imports System.Net
Imports System.Security
Imports ADODB
Imports Microsoft.Win32
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports CrystalDecisions.CrystalReports.Engine
Imports Mivorio.Empresarial.IntegracaoApiPE

Imports System.Data.OleDb

Imports System.Drawing.Printing
Imports System.Security.Cryptography

Imports System.Text.Encoding
Imports System.Xml.XPath
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.IntegracaoDUIMP

Partial Public Class frm_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

#Region "Variáveis Públicas"


#End Region


    ''' <summary>
    ''' Starts the sales-return flow: it resets the shared return-origin value, opens the
    ''' billing-notes search, and then calls Gerar_Nota_Devolucao. Any exception is passed to
    ''' Trata_Erros along with the handler name.
    ''' </summary>
    Private Sub btn_DevolucaoDeVenda_Click(sender As Object, e As EventArgs) Handles btn_DevolucaoDeVenda.Click

        Try

            ' Clears any origin left over from an earlier return, so Gerar_Nota_Devolucao only
            ' sees what this search sets.
            Variaveis.Ds_Origem_Nota_Devolucao = String.Empty

            ' Records this form's name in the shared variables before the search form opens, so
            ' the search knows which form called it.
            Variaveis.frm_Nome = Name
            Procedures.Centra_Pesquisa(frm_PesqNotas_Faturamento_Outras, "frm_Notas_Faturamento", False, False)

            ' Runs after Centra_Pesquisa returns, so it works with whatever the search left in the
            ' shared variables.
            Gerar_Nota_Devolucao()

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the complementary-data detail form for the current entry, making sure the entry is
    ''' saved first so the child form has a real key.
    ''' </summary>
    Private Sub btn_Complementares_Click(sender As Object, e As EventArgs) Handles btn_Complementares.Click

        Try

            ' A non-numeric code means the entry has no saved row yet, so it is saved with
            ' Gravar(0) before going on.
            If Not IsNumeric(lbl_Cod.Text) Then

                Call Gravar(0)

                ' If the code is still not numeric after Gravar, the save did not produce a row
                ' and the detail form is not opened.
                If Not IsNumeric(lbl_Cod.Text) Then

                    Exit Sub

                End If

            Else

                ' An entry that is already saved is only offered a save when the user has the
                ' alter permission and the edit button is disabled; otherwise the form opens with
                ' the stored data unchanged.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                    If btn_Editar.Enabled = False Then

                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)

                    End If

                End If

            End If

            ' The detail form opens first, and only then is the key published and Localizar
            ' called, so this form reloads the entry after the child form has done its work.
            Call Centra_Detalhamento(frm_NotaFiscal_Entrada_Complementar, 4)

            ' Codigo_Pesquisado is the shared key that Localizar reads to reload this entry.
            Variaveis.Codigo_Pesquisado = lbl_Cod.Text

            Call Localizar()

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the freight-document invoices detail form, following the same
    ''' save-then-open-then-reload steps as the complementary handler.
    ''' </summary>
    Private Sub btn_NF_Conhecimento_Frete_Click(sender As Object, e As EventArgs) Handles btn_NF_Conhecimento_Frete.Click

        Try

            ' When Set_Registro_Bloqueado returns True for the current TbNFEntrada row, the
            ' handler stops before anything is saved or opened.
            If Set_Registro_Bloqueado(True, 1, TbNFEntrada, Me) Then Exit Sub

            If Not IsNumeric(lbl_Cod.Text) Then

                Call Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) Then

                    Exit Sub

                End If

            Else

                If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                    If btn_Editar.Enabled = False Then

                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)

                    End If

                End If

            End If

            Call Centra_Detalhamento(frm_NotaFiscal_Entrada_Notas_Fiscais_Conhecimento, 4)

            Variaveis.Codigo_Pesquisado = lbl_Cod.Text

            Call Localizar()

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Recalculates stock for every item of the current entry by calling the stock stored
    ''' procedures once per item row.
    ''' </summary>
    Private Sub btn_Reprocessar_Estoque_Click(sender As Object, e As EventArgs) Handles btn_Reprocessar_Estoque.Click

        Try

            ' A blocked record, a missing key or an unsuitable status each stop the reprocessing
            ' before any database call is made.
            If Set_Registro_Bloqueado(True, 1, TbNFEntrada, Me) Then Exit Sub

            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' Only status 2 allows reprocessing; every other status value gets the warning and an
            ' early exit.
            If ed_Status.Text <> 2 Then

                MsgBox("STATUS DO LANÇAMENTO NÃO PERMITE REPROCESSAR ESTOQUE!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub

            End If

            If MsgBox("Confirma Reprocessar Estoque do Lançamento Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            Dim rs As New ADODB.Recordset

            Dim X_Sql As String = ""

            ' ************************************************************************************************************
            ' PREENCHER TABELA - NOTAS FISCAIS DE ENTRADAS (ESTOQUE)
            ' ************************************************************************************************************

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Estoque - Gerando Entrada."

            ' DoEvents lets the status bar repaint before the long loop that follows.
            Application.DoEvents()

            With rs

                .ActiveConnection = ConexaoBd.CnBanco

                .CursorLocation = CursorLocationEnum.adUseClient

                ' Joins the entry header with its items, so each row carries the company, branch
                ' and entry date next to the item id, lot and material that the procedures need.
                X_Sql = "SELECT DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ID, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_LOTE, " &
                "DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.DT_ENTRADA, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_FILIAL, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_EMPRESA, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_MATERIAL " &
                "FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA INNER JOIN DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS ON DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA = DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ENTRADA " &
                "WHERE(DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA = " & lbl_Cod.Text & ")"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, rs, X_Sql)

                X_Sql = String.Empty

                ' With no item rows the loop is skipped, and the success message is still shown.
                If .RecordCount > 0 Then

                    While .EOF = False

                        ' The arguments are company, the literal 1, entry code, item id, the entry
                        ' date as six-digit yyMMdd text, branch and material, in that order.
                        ConexaoBd.CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & .Fields("CD_EMPRESA").Value & ", 1," & .Fields("CD_ENTRADA").Value & ", " & .Fields("CD_ID").Value & ", '" & Format(.Fields("DT_ENTRADA").Value, "yyMMdd") & "', " & .Fields("CD_FILIAL").Value & ", " & .Fields("CD_MATERIAL").Value)

                        ' The per-lot recalculation runs only when the item's lot value is
                        ' numeric, so items without a lot update only the general stock.
                        If IsNumeric(.Fields("CD_LOTE").Value) Then

                            ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_LOTES " & .Fields("CD_LOTE").Value & ", " & .Fields("CD_MATERIAL").Value)

                        End If

                        .MoveNext()

                    End While

                End If

                .Close()

            End With

            rs = Nothing

            MsgBox("ESTOQUE REPROCESSADO COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the import-information detail form for the current entry, with the same blocking check
    ''' and save-before-open steps as the freight handler, but with 0 as the Centra_Detalhamento
    ''' argument.
    ''' </summary>
    Private Sub btn_ImpostoRetido_InformacoesImportacao_Click(sender As Object, e As EventArgs) Handles btn_ImpostoRetido_InformacoesImportacao.Click

        Try

            If Set_Registro_Bloqueado(True, 1, TbNFEntrada, Me) Then Exit Sub

            If Not IsNumeric(lbl_Cod.Text) Then

                Call Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) Then

                    Exit Sub

                End If

            Else

                If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                    If btn_Editar.Enabled = False Then

                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)

                    End If

                End If

            End If

            Call Centra_Detalhamento(frm_NotaFiscal_Entrada_Informacao_Importacao, 0)

            Variaveis.Codigo_Pesquisado = lbl_Cod.Text

            Call Localizar()

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Hands straight over to Gerar_Ordem_Servico; this handler has no error handling of its own.
    ''' </summary>
    Private Sub btn_Gerar_Ordem_Servico_Click(sender As Object, e As System.EventArgs) Handles btn_Gerar_Ordem_Servico.Click

        Call Gerar_Ordem_Servico()

    End Sub

    ''' <summary>
    ''' Uploads the entry's stored NF-e XML to the branch's FTP folder. X_Gravar_Novamente set to
    ''' True forces a new upload; set to False, the upload is skipped if the entry is already marked
    ''' as sent.
    ''' </summary>
    Private Sub Arquivo_XML_FTP(ByVal X_Gravar_Novamente As Boolean)

        Try

            ' An entry without an NF-e key or without a saved code has nothing to publish, so the
            ' method returns quietly.
            If Trim(txt_NFE.Text) = "" Then

                Exit Sub

            End If

            If Not IsNumeric(lbl_Cod.Text) Then

                Exit Sub

            End If

            ' When this flag is True, the upload is skipped, because the database already records
            ' the entry as sent.
            Dim X_Armazena_Novamente As Boolean = False

            frm_Principal.st_Status.Text = "Aguarde... Buscando Configurações Gravar NF-e OnLine."

            Cursor.Current = Cursors.WaitCursor

            Application.DoEvents()

            Dim AdoTbl_CFG = New ADODB.Recordset

            Dim X_Sql As String

            With AdoTbl_CFG

                .ActiveConnection = ConexaoBd.CnBanco

                .CursorLocation = CursorLocationEnum.adUseClient

                X_Sql = "SELECT NR_NOME_ARQUIVOS, DS_ENDERECO_FTP_NFE, DS_ENDERECO_FTP_CTE, X_ENDERECO_FTP_NFE_CNPJ, X_GRAVA_XML_NFE_FTP, X_GRAVA_XML_CTE_FTP, DS_USUARIO_FTP, DS_SENHA_FTP " &
                "FROM DBO.TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS WHERE (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Val(txt_Filial.Text) & ")"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, AdoTbl_CFG, X_Sql)

                X_Sql = String.Empty

                ' If the branch has no configuration row, nothing is done and no message is shown.
                If .RecordCount > 0 Then

                    ' Uploading only happens when the branch has the NF-e FTP option turned on.
                    If .Fields("X_GRAVA_XML_NFE_FTP").Value = True Then

                        frm_Principal.st_Status.Text = "Aguarde... Verificando se Grava Arquivo NF-e OnLine."

                        Application.DoEvents()

                        ' A forced call always uploads; an automatic call reads X_GRAVOU_XML_FTP
                        ' and skips the upload when it is already set.
                        If X_Gravar_Novamente Then

                            X_Armazena_Novamente = False

                        Else

                            ' Busca_Campo_Tabela returns the stored flag for this entry, and CBool
                            ' turns it into a Boolean before the test.
                            If Not CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, "X_GRAVOU_XML_FTP", "TBL_COMPRAS_NOTAFISCAL_ENTRADA", "CD_ENTRADA = " & lbl_Cod.Text, "", "")) Then

                                X_Armazena_Novamente = False

                            Else

                                X_Armazena_Novamente = True

                            End If

                        End If

                        ' Every exit path closes the configuration recordset and resets the status
                        ' bar and cursor before leaving.
                        If X_Armazena_Novamente = True Then

                            .Close()
                            frm_Principal.st_Status.Text = "Pronto."
                            Cursor.Current = Cursors.Default

                            Exit Sub

                        Else

                            ' The address, user and password are each checked for NULL in turn;
                            ' the first one missing produces a message naming that setting, and
                            ' the method stops.
                            If IsDBNull(.Fields("DS_ENDERECO_FTP_NFE").Value) Then

                                MsgBox("Endereço FTP para Gravar Arquivos NF-e não está Configurado para a Filial Atual!" & vbNewLine & "Não é Possível Gravar/Disponibilizar o XML NF-e OnLine." & vbNewLine & "Verifique o Cadastro da Filial.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                                .Close()
                                frm_Principal.st_Status.Text = "Pronto."

                                Cursor.Current = Cursors.Default

                                Exit Sub

                            End If

                            If IsDBNull(.Fields("DS_USUARIO_FTP").Value) Then

                                MsgBox("Usuário FTP para Gravar Arquivos NF-e não está Configurado para a Filial Atual!" & vbNewLine & "Não é Possível Gravar/Disponibilizar o XML NF-e OnLine." & vbNewLine & "Verifique o Cadastro da Filial.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                                .Close()
                                frm_Principal.st_Status.Text = "Pronto."

                                Cursor.Current = Cursors.Default

                                Exit Sub

                            End If

                            If IsDBNull(.Fields("DS_SENHA_FTP").Value) Then

                                MsgBox("Senha FTP para Gravar Arquivos NF-e não está Configurado para a Filial Atual!" & vbNewLine & "Não é Possível Gravar/Disponibilizar o XML NF-e OnLine." & vbNewLine & "Verifique o Cadastro da Filial.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                                .Close()
                                frm_Principal.st_Status.Text = "Pronto."

                                Cursor.Current = Cursors.Default

                                Exit Sub

                            End If

                            ' Removes dots, slashes and hyphens from the supplier's document
                            ' number, so a formatted CNPJ ends up with 14 digits and can also be
                            ' used as a folder name.
                            Dim X_Cnpj_Cpf As String

                            X_Cnpj_Cpf = Replace(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, "NR_CPFCNPJ", "TBL_ENTIDADES", "CD_ENTIDADE = " & Val(txt_Fornecedor.Text), "", ""), ".", "")

                            X_Cnpj_Cpf = Replace(X_Cnpj_Cpf, "/", "")

                            X_Cnpj_Cpf = Replace(X_Cnpj_Cpf, "-", "")

                            Dim X_Url As String = ""

                            ' When the branch asks for per-entity folders, the cleaned document
                            ' number is added to the base FTP address as a subfolder.
                            If .Fields("X_ENDERECO_FTP_NFE_CNPJ").Value = True Then

                                X_Url = .Fields("DS_ENDERECO_FTP_NFE").Value & "/" & X_Cnpj_Cpf

                            Else

                                X_Url = .Fields("DS_ENDERECO_FTP_NFE").Value

                            End If

                            Dim X_Usuario_FTP As String
                            Dim X_Senha_FTP As String

                            X_Usuario_FTP = .Fields("DS_USUARIO_FTP").Value
                            X_Senha_FTP = .Fields("DS_SENHA_FTP").Value

                            Dim X_NomeArquivo As String = ""
                            Dim X_Caminho As String = ""

                            ' The default remote name is the NF-e key followed by .xml; a branch
                            ' naming option can replace it below.
                            X_NomeArquivo = txt_NFE.Text & ".xml"
                            X_Caminho = ""

                            Dim rs_B As New ADODB.Recordset

                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Estoque - Gerando Entrada."

                            Application.DoEvents()

                            With rs_B

                                .ActiveConnection = ConexaoBd.CnBanco

                                .CursorLocation = CursorLocationEnum.adUseClient

                                ' Looks up the XML that the document library stored for this form
                                ' and entry under the fixed description 'NFe - Arquivo XML', and
                                ' only rows that actually hold file bytes are returned.
                                X_Sql = "SELECT IM_ARQUIVO, DS_ARQUIVO, DS_EXTENSAO_ARQUIVO FROM DBO.TBL_BIBLIOTECA_DOCUMENTOS " &
                                        "WHERE (IM_ARQUIVO IS NOT NULL) AND (DS_FORM = 'frm_NotaFiscal_Entrada') AND (DS_ARQUIVO = 'NFe - Arquivo XML') AND (CD_REFERENCIA = " & lbl_Cod.Text & ")"

                                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, rs_B, X_Sql)

                                X_Sql = String.Empty

                                If .RecordCount > 0 Then

                                    If IsDBNull(.Fields("IM_ARQUIVO").Value) Then

                                    Else

                                        ' The XML is first written to an Arquivos folder under the
                                        ' application directory, which is created if needed, so it
                                        ' can be read back as a file for the upload.
                                        If Not IO.Directory.Exists(My.Application.Info.DirectoryPath & "\Arquivos") Then

                                            IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Arquivos")

                                        End If

                                        ' The local file name is built from the library
                                        ' description plus the stored extension, so every entry
                                        ' reuses the same local path.
                                        X_Caminho = My.Application.Info.DirectoryPath & "\Arquivos\" & .Fields("DS_ARQUIVO").Value & .Fields("DS_EXTENSAO_ARQUIVO").Value

                                        If IO.File.Exists(X_Caminho) Then

                                            IO.File.Delete(X_Caminho)

                                        End If

                                        ' Any earlier copy is deleted first, so the bytes written
                                        ' here are not mixed with an older, longer file.
                                        Dim ImBytes As Byte() = CType(.Fields("IM_ARQUIVO").Value, Byte())

                                        Dim ImStream As New MemoryStream(ImBytes)

                                        ' CreateText makes an empty file and closes it at once;
                                        ' the FileStream then opens that file and writes the full
                                        ' byte array.
                                        IO.File.CreateText(X_Caminho).Close()

                                        ' Write it to the file
                                        Dim X_FluxoDados As New FileStream(X_Caminho, FileMode.OpenOrCreate, FileAccess.Write)
                                        X_FluxoDados.Write(ImBytes, 0, ImStream.Length)
                                        X_FluxoDados.Close()

                                    End If

                                Else

                                    MsgBox(CorrigirMensagemConformeRamoAtividade("NENHUM XML NF-e LOCALIZADO PARA A NOTA DE ENTRADA ATUAL!").ToUpper, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                End If

                                .Close()

                            End With

                            rs_B = Nothing

                            Dim X_Arquivo_Origem As String = X_Caminho
                            Dim X_Arquivo_Nome As String = X_NomeArquivo

                            ' An empty path means no stored XML was found, so the method stops
                            ' before any FTP request and does not mark the entry as sent.
                            If Trim(X_Caminho) = "" Then

                                .Close()
                                frm_Principal.st_Status.Text = "Pronto."
                                Cursor.Current = Cursors.Default
                                Exit Sub

                            End If

                            ' With naming option 1, the remote name becomes J (when the cleaned
                            ' document has 14 characters) or F, then a 14-character zero-padded
                            ' value, then the document number as 8 digits. For example, document
                            ' 1234 becomes 00001234.
                            If .Fields("NR_NOME_ARQUIVOS").Value = 1 Then

                                If Len(X_Cnpj_Cpf) = 14 Then

                                    X_Arquivo_Nome = "J" & cnpj.PadLeft(14, "0") & Format(CDbl(txt_Documento.Text), "00000000") & ".xml"

                                Else

                                    X_Arquivo_Nome = "F" & cnpj.PadLeft(14, "0") & Format(CDbl(txt_Documento.Text), "00000000") & ".xml"

                                End If

                            End If

                            ' Get the object used to communicate with the server.
                            Dim request As FtpWebRequest = DirectCast(WebRequest.Create(X_Url), FtpWebRequest)

                            ' The request that is actually sent targets the full remote path,
                            ' which is the folder address, a slash and the chosen file name, and
                            ' it uses the branch's FTP credentials.
                            request = DirectCast(WebRequest.Create(X_Url & "/" & X_Arquivo_Nome), FtpWebRequest)

                            request.Method = WebRequestMethods.Ftp.UploadFile

                            request.Credentials = New NetworkCredential(X_Usuario_FTP, X_Senha_FTP)

                            ' Copy the contents of the file to the request stream.
                            Dim sourceStream As Byte() = File.ReadAllBytes(X_Arquivo_Origem)

                            ' FTP failures are caught here and shown to the user, so they do not
                            ' reach Trata_Erros, and the entry stays unmarked.
                            Try

                                Using requestStream As Stream = request.GetRequestStream()
                                    requestStream.Write(sourceStream, 0, sourceStream.Length)
                                End Using

                            Catch ex As WebException

                                ' A WebException whose message contains 'File unavailable' is
                                ' reported as the entity's folder not being set up on the server;
                                ' any other failure shows the raw reason.
                                If ex.Message.ToString.IndexOf("File unavailable") >= 0 Then

                                    MsgBox("Pasta não Está Configurada no FTP para o Cliente/Entidade Atual!" & vbNewLine & "Não é Possível Disponibilizar o Arquivo XML/NF-e no FTP." & vbNewLine & "Erro Original: " & ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                                Else

                                    MsgBox("Não é Possível Disponibilizar o Arquivo XML/NF-e no FTP" & vbNewLine & "Motivo: " & ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                                End If

                                .Close()
                                frm_Principal.st_Status.Text = "Pronto."
                                Cursor.Current = Cursors.Default
                                Exit Sub

                            End Try

                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status de Envio XML/NF-e OnLine."

                            Application.DoEvents()

                            Dim X_Sql_After As String

                            ' Setting X_GRAVOU_XML_FTP to 1 marks the upload as done, so later
                            ' automatic calls skip it through the check above.
                            X_Sql_After = "UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA SET X_GRAVOU_XML_FTP = 1 " &
                                                  "WHERE CD_ENTRADA = " & lbl_Cod.Text

                            ConexaoBd.CnBanco.Execute(X_Sql_After)

                        End If

                    Else

                        ' Filial Não Está Configurada para Gravar o Arquivo XML de NF-e no FTP.
                        ' Apenas Informar o Usuário, Nada Será Gerado.

                        If X_Gravar_Novamente Then

                            ' The branch has no FTP setup; this message only appears on a forced
                            ' call, so automatic calls fail silently.
                            MsgBox("Filial não Configurada para Gravar Arquivo NF-e OnLine", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        End If

                    End If

                End If

                ' The configuration recordset is closed here on the normal path; the early exits
                ' above close it themselves.
                .Close()

            End With

            AdoTbl_CFG = Nothing

            frm_Principal.st_Status.Text = "Pronto."

            Cursor.Current = Cursors.Default

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Only acts when the entry has status 2 and an NF-e key. X_Armazena_XML then chooses between
    ''' the FTP upload and Armazena_XML_WCF.
    ''' </summary>
    Private Sub btn_DisponibilizarArquivoXMLNFeViaFTP_Click(sender As Object, e As EventArgs) Handles btn_DisponibilizarArquivoXMLNFeViaFTP.Click

        If ed_Status.Text = 2 And Trim(txt_NFE.Text) <> "" Then

            frm_Chamou = Name

            ' Any value other than the text "True" sends the XML through the forced FTP path, so
            ' the upload repeats even if the entry is already marked as sent.
            If X_Armazena_XML <> "True" Then

                Call Arquivo_XML_FTP(True)
                Exit Sub

            Else

                ' The WCF path is given the NF-e key, the supplier code and the entry code, and
                ' the success message appears only when the call returns True.
                If Armazena_XML_WCF(5, txt_NFE.Text, txt_Fornecedor.Text, lbl_Cod.Text, Nothing) Then

                    MsgBox("Arquivos Enviados com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)

                End If

            End If

        End If

    End Sub

End Class
