' Prints the sales invoices selected in the grid, with or without their payment slips (boletos),
' and uploads an invoice's XML file to the branch's FTP server. Both print paths walk the rows of
' dgv_Nota. Each uses only rows whose species is in ObterEspeciesNf, whose NR_DOCUMENTO is numeric
' and whose X_TRANSMITIR box is checked. From those rows they build the shared
' Variaveis.Ds_Formula_Relatorio as an OR chain of CD_LANCAMENTO tests, which Centra_Relatorio
' then uses to open a report. The upload path reads per-branch FTP settings, picks a local XML
' file, sends it, and then marks the invoice row so it is not sent again.
Imports System.Data.OleDb
Imports System.Net
Imports System.Reflection
Imports System.Windows.Forms
Imports ADODB
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas.Faturamento.FaturamentoAgrupado.NotaVenda
Imports Mivorio.Empresarial.BD.Tabelas.Faturamento.FaturamentoAgrupado.NotaVenda.Interface
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Faturamento.FaturamentoAgrupado
Imports Mivorio.Empresarial.Negocios.Faturamento.FaturamentoAgrupado.NotaVenda
Imports Mivorio.Empresarial

Partial Public Class frm_Notas_Faturamento_Dinamico
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the selection formula for the boleto invoice report. Along the way, for each selected
    ''' row, it feeds the row's boleto parcels to the printing object. If a row has no parcels, it
    ''' generates invoice print data without a boleto instead. The report opens only if at least one
    ''' row qualified.
    ''' </summary>
    Private Sub Relatorio_NF_Boletos()

        Try
            Variaveis.Ds_Formula_Relatorio = ""

            ' Deletes only the current user's rows from the temporary boleto table, and does so
            ' before any row is processed. Rows belonging to other users are left untouched.
            CnBanco.Execute("DELETE FROM DBO.TMP_BOLETOS WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario)

            Dim sb_Impressao_Boleto As New Boletos.ImpressaoDeBoleto
            Dim cls_Boleto As New jalneMex.Conexao

            ' Copies the main form's status controls, connections, database credentials and
            ' company/branch/user codes into the connection object. ProcessarBoletos receives this
            ' object for every row.
            cls_Boleto.Ds_Usuario = frm_Principal.st_Usuario.Text
            cls_Boleto.Ds_Periodo = frm_Principal.st_Periodo.Text
            cls_Boleto.Ds_UF = frm_Principal.st_UF.Text
            cls_Boleto.st_Status_Principal = frm_Principal.st_Status
            cls_Boleto.Tag_Exportacao = ""
            cls_Boleto.frm_Pai_Principal = frm_Principal
            cls_Boleto.CnBanco_Principal = CnBanco
            cls_Boleto.CnBanco_Log_Principal = CnBanco_Log
            cls_Boleto.X_Database_Log_Principal = Variaveis.X_Database_Log
            cls_Boleto.Codigo_Empresa_Principal = Variaveis.Codigo_Empresa
            cls_Boleto.Codigo_Filial_Principal = Variaveis.Codigo_Filial
            cls_Boleto.Codigo_Usuario_Principal = Variaveis.Codigo_Usuario
            cls_Boleto.ErrorProvider_Principal = frm_Principal.ErrorProvider
            cls_Boleto.img_Menus_Principal = frm_Principal.img_Menus
            cls_Boleto.sta_Menu_Principal = frm_Principal.sta_Menu
            cls_Boleto.Loading_Principal = frm_Principal.Loading
            cls_Boleto.User_DB_Principal = User_DB
            cls_Boleto.Senha_DB_Principal = Senha_DB
            cls_Boleto.Ds_Database_Name_Principal = Variaveis.Ds_DatabaseName_Relatorio
            cls_Boleto.Ds_Server_Name_Principal = Variaveis.Ds_ServerName_Relatorio
            cls_Boleto.frm_Chamou_Principal = Variaveis.frm_Chamou

            Dim boleto As New jalneMex.Boleto(cls_Boleto)

            ' Marks this as a reprint for the boleto printing object.
            sb_Impressao_Boleto.ReImpressao = True

            ' Commits any cell still being edited, so that the X_TRANSMITIR values read in the
            ' loop include the user's last click.
            dgv_Nota.EndEdit()

            Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            Variaveis.Ds_Formula_Relatorio = ""

            Dim Rs As New Recordset

            Rs.ActiveConnection = CnBanco

            ' A client-side cursor is needed because the loop branches on RecordCount. A
            ' server-side forward-only ADO cursor would report -1 there.
            Rs.CursorLocation = CursorLocationEnum.adUseClient

            Dim Ds_Sql As String = ""

            For intCont As Long = 0 To dgv_Nota.RowCount - 1

                Dim DS_ESPECIE_NF As Object = dgv_Nota.Rows(intCont).Cells("DS_ESPECIE_NF").Value

                ' DBNull and Nothing are both ruled out before ToString is called. Species values
                ' are trimmed before they are looked up in ObterEspeciesNf.
                If Not IsDBNull(DS_ESPECIE_NF) AndAlso DS_ESPECIE_NF IsNot Nothing AndAlso ObterEspeciesNf.Contains(DS_ESPECIE_NF.ToString.Trim) Then

                    'GRAVO APENAS AS NOTAS FISCAIS
                    If IsNumeric(dgv_Nota.Rows(intCont).Cells("NR_DOCUMENTO").Value) AndAlso
                       Not IsDBNull(dgv_Nota.Rows(intCont).Cells("X_TRANSMITIR").Value) AndAlso CBool(dgv_Nota.Rows(intCont).Cells("X_TRANSMITIR").Value) Then

                        ' For rows with CD_LANCAMENTO 10 and 12, the formula becomes
                        ' "{SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO} = 10 Or
                        ' {SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO} = 12".
                        If Trim(Variaveis.Ds_Formula_Relatorio) = "" Then

                            Variaveis.Ds_Formula_Relatorio = "{SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO} = " & dgv_Nota.Rows(intCont).Cells("CD_LANCAMENTO").Value

                        Else

                            Variaveis.Ds_Formula_Relatorio = Variaveis.Ds_Formula_Relatorio & " Or {SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO} = " & dgv_Nota.Rows(intCont).Cells("CD_LANCAMENTO").Value

                        End If

                        With Rs

                            ' The same Recordset is reused for every row. A state of 1 means it is
                            ' still open from the previous row, so it must be closed before it can
                            ' be opened again.
                            If .State = 1 Then .Close()

                            Ds_Sql = "SELECT " & _
                                     " * " & _
                                     "FROM " & _
                                     "SRE_FINANCEIRO_BOLETOS_PARCELAS " & _
                                     "WHERE CD_NOTA_FATURAMENTO =" & dgv_Nota.Rows(intCont).Cells("CD_LANCAMENTO").Value

                            Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rs, Ds_Sql)

                            ' When the invoice has parcels, the CD_CONVENIO of the first record is
                            ' registered once. Then every parcel is added by lancamento and parcel
                            ' number. If CD_CONVENIO is not numeric, no parcel of that invoice is
                            ' added.
                            If .RecordCount > 0 Then

                                If IsNumeric(!CD_CONVENIO.Value) Then

                                    sb_Impressao_Boleto.AdicionarConvenio(CInt(!CD_CONVENIO.Value), True)

                                    While Not .EOF

                                        sb_Impressao_Boleto.AdicionarBoleto(CLng(!CD_LANCAMENTO.Value), CInt(!NR_PARCELA.Value))

                                        .MoveNext()

                                    End While

                                End If

                            Else

                                ' An invoice without boleto parcels takes this path. The service
                                ' is built with the current company, branch, user, repository and
                                ' LINQ context, and then generates print data for the invoice
                                ' alone.
                                Dim dadosFiltrosModel As New DadosFiltrosFaturamentoAgrupado
                                With dadosFiltrosModel
                                    .CodigoFilial = Variaveis.Codigo_Filial
                                    .CodigoEmpresa = Variaveis.Codigo_Empresa
                                    .CodigoUsuarioLogado = Variaveis.Codigo_Usuario
                                    .ContextoRepositorio = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia
                                    .ContextoLinq = _contexto
                                End With

                                Dim filtrosFaturamentoAgrupado As IDadosFiltrosFaturamentoAgrupado = dadosFiltrosModel

                                Dim servicoFaturamentoAgrupado As New FaturamentoAgrupadoNotaVendaServico(filtrosFaturamentoAgrupado, ObterPropriedadesClasse)

                                ' A False result leaves the whole method at once. Rows already
                                ' processed keep their effects, but no report is opened and
                                ' Variaveis.frm_Chamou is not set.
                                If Not servicoFaturamentoAgrupado.GerarDadosImpressaoNotaFiscalSemBoleto(dgv_Nota.Rows(intCont).Cells("CD_LANCAMENTO").Value) Then Exit Sub

                            End If

                        End With

                        ' Runs once for each qualifying row. It runs after the parcel branch and
                        ' also after the no-boleto branch.
                        sb_Impressao_Boleto.ProcessarBoletos(Me, cls_Boleto, False)

                    End If
                End If
            Next

            ' Set after the loop even when no row qualified. Other code that reads
            ' Variaveis.frm_Chamou will see the boleto variant of this form's name.
            Variaveis.frm_Chamou = Me.Name & "_Boletos"

            ' An empty formula means no row qualified, so no report is shown.
            If Trim(Variaveis.Ds_Formula_Relatorio) <> "" Then

                Call Centra_Relatorio("rel_Notas_Faturamento_Boletos.lay", "DADOS DA NOTA FISCAL DE VENDA.", "Relat" & ChrW(243) & "rio de Nota Fiscal de Venda", Nothing, "", 0)

            End If

        Catch excecao As Exception

            Call Trata_Erros(excecao.Message & vbNewLine & "Natureza do Evento " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Prints the plain invoice report for the qualifying grid rows. The report file name comes
    ''' from configuration rather than being fixed.
    ''' </summary>
    Private Sub Relatorio()

        Try

            Dim Nm_Relatorio As String = ""

            ' Looks up the report name from the series in txt_SerieNF. If the series is not
            ' numeric, or its DS_NOME_NOTA_VENDAS is blank, it falls back to the current branch's
            ' setting. If both are blank, the user is warned and nothing is printed.
            If IsNumeric(txt_SerieNF.Text) Then

                Nm_Relatorio = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "DS_NOME_NOTA_VENDAS", "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", "CD_SERIE = " & CLng(txt_SerieNF.Text).ToString(Globalization.CultureInfo.InvariantCulture), "", "")

            End If

            If Trim(Nm_Relatorio) = "" Then Nm_Relatorio = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "DS_NOME_NOTA_VENDAS", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Variaveis.Codigo_Filial, "", "")

            If Trim(Nm_Relatorio) = "" Then

                MsgBox("Relatório de Nota Fiscal não Configurado!" & vbNewLine & _
                       "Verifique o Nome do Relatório Configurado no [Cadastro de Filiais e/ou Cadastro de Séries].", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Exit Sub

            End If

            Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            Variaveis.Ds_Formula_Relatorio = ""

            ' Commits any pending cell edit, so that the checkbox state read below is current.
            dgv_Nota.EndEdit()

            Dim DaComandos As New OleDbCommandBuilder(Dt_Adapter)

            Dim DsAlteracoes As System.Data.DataTable

            DsAlteracoes = Ds_Nota.Tables(0).GetChanges

            For intCont As Long = 0 To dgv_Nota.RowCount - 1

                Dim DS_ESPECIE_NF As Object = dgv_Nota.Rows(intCont).Cells("DS_ESPECIE_NF").Value

                ' Applies the same row filter as the boleto print, joined into one condition. All
                ' parts are short-circuited, so CBool is never reached for a DBNull X_TRANSMITIR.
                If Not IsDBNull(DS_ESPECIE_NF) AndAlso DS_ESPECIE_NF IsNot Nothing AndAlso ObterEspeciesNf.Contains(DS_ESPECIE_NF.ToString.Trim) AndAlso
                    IsNumeric(dgv_Nota.Rows(intCont).Cells("NR_DOCUMENTO").Value) AndAlso Not IsDBNull(dgv_Nota.Rows(intCont).Cells("X_TRANSMITIR").Value) AndAlso CBool(dgv_Nota.Rows(intCont).Cells("X_TRANSMITIR").Value) Then

                    ' The formula has the same shape as in the boleto print, joined with "OR". For
                    ' example, rows 5 and 7 give "{SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO} = 5 OR
                    ' {SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO} = 7".
                    If Trim(Variaveis.Ds_Formula_Relatorio) = "" Then

                        Variaveis.Ds_Formula_Relatorio = "{SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO} = " & dgv_Nota.Rows(intCont).Cells("CD_LANCAMENTO").Value

                    Else

                        Variaveis.Ds_Formula_Relatorio = Variaveis.Ds_Formula_Relatorio & " OR {SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO} = " & dgv_Nota.Rows(intCont).Cells("CD_LANCAMENTO").Value

                    End If

                End If

            Next

            If Trim(Variaveis.Ds_Formula_Relatorio) <> "" Then

                Call Centra_Relatorio(Nm_Relatorio, "DADOS DA NOTA FISCAL DE VENDA.", "Relat" & ChrW(243) & "rio de Nota Fiscal de Venda", Nothing, "", 0)

            End If

        Catch excecao As Exception

            Call Trata_Erros(excecao.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Uploads one invoice's XML file to the branch FTP server and sets X_GRAVOU_XML_FTP on that
    ''' invoice. When X_Gravar_Novamente is True, the upload happens even if the flag is already
    ''' set. Each early exit closes the Recordset and resets the status bar and cursor, except the
    ''' exit taken on an upload failure.
    ''' </summary>
    Private Sub Arquivo_XML_FTP(ByVal X_Gravar_Novamente As Boolean, ByVal Cod_Cliente As String, ByVal Nr_Chave_NFE As String, ByVal Nr_Documento_Nota As String, ByVal Cod_Lancamento_NF As String)

        Try

            Dim X_Grava As Boolean = False

            Dim Rs As New Recordset

            ' The status text and wait cursor are set first, and DoEvents lets the form repaint
            ' them before the blocking database and FTP calls.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Configurações Gravar NF-e OnLine."

            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            Application.DoEvents()

            Dim Ds_Sql As String = ""

            Rs.ActiveConnection = CnBanco

            Rs.CursorLocation = CursorLocationEnum.adUseClient

            ' Reads the FTP settings for the current company and branch. Only the first returned
            ' row is used, and no upload happens when no row exists.
            Ds_Sql = "SELECT " & _
                     "NR_NOME_ARQUIVOS, " & _
                     "DS_ENDERECO_FTP_NFE, " & _
                     "DS_ENDERECO_FTP_CTE, " & _
                     "X_ENDERECO_FTP_NFE_CNPJ, " & _
                     "X_GRAVA_XML_NFE_FTP, " & _
                     "X_GRAVA_XML_CTE_FTP, " & _
                     "DS_USUARIO_FTP, " & _
                     "DS_SENHA_FTP " & _
                     "FROM " & _
                     "DBO.TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS " & _
                     "WHERE " & _
                     "(CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") AND " & _
                     "(CD_FILIAL = " & Variaveis.Codigo_Filial & ")"

            Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rs, Ds_Sql)

            Ds_Sql = String.Empty

            With Rs

                If .RecordCount > 0 Then

                    If !X_GRAVA_XML_NFE_FTP.Value = True Then

                        frm_Principal.st_Status.Text = "Aguarde... Verificando se Grava Arquivo NF-e OnLine."

                        Application.DoEvents()

                        ' X_Grava True means "already uploaded, stop here". A forced resend always
                        ' continues. Otherwise the invoice's X_GRAVOU_XML_FTP flag decides.
                        If X_Gravar_Novamente Then

                            X_Grava = False

                        Else

                            If Not CBool(Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "X_GRAVOU_XML_FTP", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & CLng(Cod_Lancamento_NF).ToString(Globalization.CultureInfo.InvariantCulture), "", "")) Then

                                X_Grava = False

                            Else

                                X_Grava = True

                            End If

                        End If

                        If X_Grava Then

                            .Close()
                            frm_Principal.st_Status.Text = "Pronto."
                            Cursor.Current = System.Windows.Forms.Cursors.Default

                            Exit Sub

                        End If

                        ' The address, user and password are each checked for DBNull in turn. Each
                        ' failed check shows a message and exits before anything is uploaded.
                        If IsDBNull(!DS_ENDERECO_FTP_NFE.Value) Then

                            MsgBox("Endereço FTP para Gravar Arquivos NF-e não está Configurado para a Filial Atual!" & vbNewLine & _
                                   "Não é Possível Gravar/Disponibilizar o XML NF-e OnLine." & vbNewLine & _
                                   "Verifique o Cadastro da Filial.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                            .Close()
                            frm_Principal.st_Status.Text = "Pronto."
                            Cursor.Current = System.Windows.Forms.Cursors.Default

                            Exit Sub

                        End If

                        If IsDBNull(!DS_USUARIO_FTP.Value) Then

                            MsgBox("Usuário FTP para Gravar Arquivos NF-e não está Configurado para a Filial Atual!" & vbNewLine & _
                                   "Não é Possível Gravar/Disponibilizar o XML NF-e OnLine." & vbNewLine & _
                                   "Verifique o Cadastro da Filial.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                            .Close()
                            frm_Principal.st_Status.Text = "Pronto."
                            Cursor.Current = System.Windows.Forms.Cursors.Default

                            Exit Sub

                        End If

                        If IsDBNull(!DS_SENHA_FTP.Value) Then

                            MsgBox("Senha FTP para Gravar Arquivos NF-e não está Configurado para a Filial Atual!" & vbNewLine & _
                                   "Não é Possível Gravar/Disponibilizar o XML NF-e OnLine." & vbNewLine & _
                                   "Verifique o Cadastro da Filial.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                            .Close()
                            frm_Principal.st_Status.Text = "Pronto."
                            Cursor.Current = System.Windows.Forms.Cursors.Default

                            Exit Sub

                        End If

                        Call Gera_XML_Distribuicao(False)

                        ' Strips the punctuation from the client's CPF/CNPJ, so
                        ' "12.345.678/0001-90" becomes "12345678000190". The clean value is used
                        ' for the folder and for the file name.
                        Dim CpfCnpjCliente As String = Replace(Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "NR_CPFCNPJ", "TBL_ENTIDADES", "CD_ENTIDADE = " & CLng(Cod_Cliente).ToString(Globalization.CultureInfo.InvariantCulture), "", ""), ".", "")

                        CpfCnpjCliente = Replace(CpfCnpjCliente, "/", "")
                        CpfCnpjCliente = Replace(CpfCnpjCliente, "-", "")

                        Dim Ds_Endereco_FTP As String = ""

                        ' When X_ENDERECO_FTP_NFE_CNPJ is set, files go into a subfolder named
                        ' after the client's digits under the configured address.
                        If !X_ENDERECO_FTP_NFE_CNPJ.Value = True Then

                            Ds_Endereco_FTP = !DS_ENDERECO_FTP_NFE.Value & "/" & CpfCnpjCliente

                        Else

                            Ds_Endereco_FTP = !DS_ENDERECO_FTP_NFE.Value

                        End If

                        Dim Ds_Usuario_FTP As String = !DS_USUARIO_FTP.Value
                        Dim Ds_Senha_FTP As String = !DS_SENHA_FTP.Value

                        Dim Ds_Arquivo_Origem As String = ""
                        Dim Ds_Arquivo_Destino As String = ""

                        Dim NR_RECIBO_NFE As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "NR_RECIBO_NFE", "TBL_NOTAS_FATURAMENTO", "(CD_LANCAMENTO = " & CLng(Cod_Lancamento_NF).ToString(Globalization.CultureInfo.InvariantCulture) & ")", "", "")

                        ' The processed file in the Distribuicao folder is preferred over the
                        ' signed file in Assinadas. If neither exists, the origin stays empty,
                        ' ReadAllBytes throws, and the outer handler reports the error.
                        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & NR_RECIBO_NFE & "-procNFe.xml") Then

                            Ds_Arquivo_Origem = My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & NR_RECIBO_NFE & "-procNFe.xml"
                            Ds_Arquivo_Destino = NR_RECIBO_NFE & "-procNFe.xml"

                        ElseIf System.IO.File.Exists(My.Application.Info.DirectoryPath & "\NFE\Assinadas\" & Nr_Chave_NFE & "-nfe_sign.xml") Then

                            Ds_Arquivo_Origem = My.Application.Info.DirectoryPath & "\NFE\Assinadas\" & Nr_Chave_NFE & "-nfe_sign.xml"

                            Ds_Arquivo_Destino = Nr_Chave_NFE & "-nfe_sign.xml"

                        End If

                        ' With NR_NOME_ARQUIVOS = 1, the name is "J" for 14 digits (otherwise
                        ' "F"), then the digits left-padded to 14, then the document number padded
                        ' to 8. For example, CPF 12345678901 with document 123 gives
                        ' "F00012345678901" + "00000123.xml". Any other setting keeps the local
                        ' file name.
                        If !NR_NOME_ARQUIVOS.Value = 1 Then

                            ' 1-Num_Doc+CPF/CNPJ Cliente.xml
                            If Len(CpfCnpjCliente) = 14 Then
                                'CNPJ
                                Ds_Arquivo_Destino = "J" & CpfCnpjCliente.PadLeft(14, "0"c) & Format(CDbl(Nr_Documento_Nota), "00000000") & ".xml"
                            Else
                                'CPF
                                Ds_Arquivo_Destino = "F" & CpfCnpjCliente.PadLeft(14, "0"c) & Format(CDbl(Nr_Documento_Nota), "00000000") & ".xml"
                            End If

                        End If

                        Dim ftpRequest As FtpWebRequest = DirectCast(FtpWebRequest.Create(Ds_Endereco_FTP), FtpWebRequest)

                        ' The target URI is the chosen address, a slash, and the destination file
                        ' name. The request uploads the file with the branch's credentials.
                        Dim ftpRequest2 As FtpWebRequest = DirectCast(FtpWebRequest.Create(Ds_Endereco_FTP & "/" & Ds_Arquivo_Destino), FtpWebRequest)

                        ftpRequest2.Method = WebRequestMethods.Ftp.UploadFile

                        ftpRequest2.Credentials = New NetworkCredential(Ds_Usuario_FTP, Ds_Senha_FTP)

                        ' The whole file is read into memory and written to the request stream in
                        ' one call.
                        Dim getContentBytes As Byte() = System.IO.File.ReadAllBytes(Ds_Arquivo_Origem)

                        Dim ioStream As IO.Stream = Nothing
                        Try
                            ioStream = ftpRequest2.GetRequestStream()
                            ioStream.Write(getContentBytes, 0, getContentBytes.Length)
                            ioStream.Close()
                            ioStream.Dispose()

                        Catch ex As System.Net.WebException

                            ' The failure is matched on the message text. A "File unavailable"
                            ' reply is reported as a missing client folder on the server.
                            If ex.Message.ToString.IndexOf("File unavailable") >= 0 Then

                                MsgBox("Pasta não Está Configurada no FTP para o Cliente/Entidade Atual!" & vbNewLine & _
                                       "Não é Possível Disponibilizar o Arquivo XML/NF-e no FTP." & vbNewLine & _
                                       "Erro Original: " & ex.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                            Else

                                MsgBox("Não é Possível Disponibilizar o Arquivo XML/NF-e no FTP" & vbNewLine & _
                                       "Motivo: " & ex.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                            End If

                            ' On a failed upload the flag is not set, so a later call will try the
                            ' same invoice again.
                            .Close()
                            Exit Sub
                        Finally
                            If ioStream IsNot Nothing Then ioStream.Dispose()
                        End Try

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Status de Envio XML/NF-e OnLine."

                        Application.DoEvents()

                        ' The invoice is marked as sent only after the stream write has succeeded.
                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET X_GRAVOU_XML_FTP = 1 WHERE CD_LANCAMENTO = " & CLng(Cod_Lancamento_NF).ToString(Globalization.CultureInfo.InvariantCulture))

                        'VERIFICAÇÃO DE INTEGRIDADE
                        Procedures.GravarMD5(String.Format("CD_LANCAMENTO = {0}", CLng(Cod_Lancamento_NF).ToString(Globalization.CultureInfo.InvariantCulture)), "TBL_NOTAS_FATURAMENTO", "")

                    Else

                        ' A branch without FTP upload is silent on a normal call. The message
                        ' appears only when a resend was requested explicitly.
                        If X_Gravar_Novamente Then

                            MsgBox("Filial não Configurada para Gravar Arquivo NF-e OnLine", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        End If

                    End If

                End If

                .Close()

            End With

            ' The status bar and cursor are reset only on this normal path. Errors caught below go
            ' to Trata_Erros with the method name.
            Rs = Nothing

            frm_Principal.st_Status.Text = "Pronto."

            Cursor.Current = System.Windows.Forms.Cursors.Default

        Catch excecao As Exception

            Call Trata_Erros(excecao.Message & vbNewLine & _
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
End Class
