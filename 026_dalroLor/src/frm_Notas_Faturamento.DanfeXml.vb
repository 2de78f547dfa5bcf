' Produces and distributes the NF-e outputs of the current billing entry. Relatorio_Danfe is the
' main path: it saves the record when needed, fills the DANFE data and messages, draws the
' barcode, and may upload the XML by FTP. It then picks the print options and layout, and sets
' ExibirBoletos or ImprimirRomaneio to run when the report closes. Arquivo_XML_FTP and
' EnviarXmlQDrive both regenerate the distribution XML and then look for files in the same order.
' Shared values such as Variaveis.frm_Chamou, Ds_Formula_Relatorio and the form's status fields
' carry state between these steps.
Imports System.IO
Imports System.Net
Imports System.Xml
Imports ADODB
Imports Mivorio.Empresarial.IntegracaoBigData.Servicos
Imports Mivorio.Empresarial.IntegracaoBigData.ControladorDePosicao
Imports nMivorio.ServicosBancarios
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Design.Modelos
Imports Mivorio.Empresarial.Design.Repositorios
Imports Mivorio.Empresarial.Entities.Usuarios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Modulos
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports Mivorio.Empresarial.Utilitarios.ExtensionMethods
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Utilitarios.EnumExtensions
Imports Mivorio.Empresarial.Utilitarios.StringExtensions
Imports Mivorio.Empresarial.Utilitarios.Enums
Imports Mivorio.QDriver.Design.ComposicaoItens.Modelos
Imports Mivorio.Empresarial.Utilitarios.Enums.Seguranca

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sends the current note's XML to the QDrive "importarxmlnfearray" import as a one-item list,
    ''' marked as an outgoing document.
    ''' </summary>
    Private Sub EnviarXmlQDrive()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Buscando Configurações para Gravar NF-e no QDrive."
            Cursor.Current = Cursors.WaitCursor
            Application.DoEvents()

            Dim listaNotas = New List(Of DocumentoImportar)
            ' The distribution XML is regenerated first, so the processed file can be found by the
            ' lookup below.
            Call Gera_XML_Distribuicao(False)

            Dim caminhoXML As String = ""
            ' Files are tried in this order: the procNFe file in Distribuicao named by the receipt
            ' number, then the signed file in Assinadas named after ed_NFE. If neither exists, the
            ' path stays "", doc.Load throws, the catch reports it, and nothing is sent.
            Dim X_Nr_Recibo_NFe As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_RECIBO_NFE", "TBL_NOTAS_FATURAMENTO", "(CD_LANCAMENTO = " & CLng(lbl_Cod.Text) & ")", "", "")
            If File.Exists(My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & X_Nr_Recibo_NFe & "-procNFe.xml") = True Then
                caminhoXML = My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & X_Nr_Recibo_NFe & "-procNFe.xml"
            ElseIf File.Exists(My.Application.Info.DirectoryPath & "\NFE\Assinadas\" & ed_NFE.Text & "-nfe_sign.xml") = True Then
                caminhoXML = My.Application.Info.DirectoryPath & "\NFE\Assinadas\" & ed_NFE.Text & "-nfe_sign.xml"
            End If

            Dim doc As New XmlDocument()
            doc.Load(caminhoXML)

            Dim documento = New DocumentoImportar()
            ' The whole XML document, root included, is sent as a single string.
            documento.Xml = doc.OuterXml
            documento.Tipo = TipoDocumento.Saida

            listaNotas.Add(documento)
            Funcoes.EnviarDadosQDrive(listaNotas, "importarxmlnfearray", lbl_Cod.Text, True)

            frm_Principal.st_Status.Text = "Pronto."
            Cursor.Current = Cursors.Default

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' X_Simplificado selects the simplified layout. origemTransmissao forces direct printing, with
    ''' no print-settings dialog.
    ''' </summary>
    Private Sub Relatorio_Danfe(X_Simplificado As Boolean, origemTransmissao As Boolean)
        Try
            ' An unsaved record is saved first. If it still has no numeric code, the method stops,
            ' because every later step is keyed by lbl_Cod.
            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else
                ' When the record is in edit mode and the user may change it, the user is offered
                ' a save so the DANFE shows the on-screen values.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Gravar(0)
                        End If
                    End If
                End If
            End If

            ' Both temporary data sets, the DANFE rows and the message rows, must be filled before
            ' the report is opened.
            GerarDadosDanfe(lbl_Cod.Text, True) 'Incluido para Otimizar a Geração dos Dados//nfe_cupom.vb
            Gera_Mensagens()

            Dim classeNFe As nfe = New nfe()
            ' The barcode is drawn when the NF-e is authorised, when the type text is not 1, or
            ' when it is cancelled and printing of cancelled DANFEs is allowed. The image file
            ' name carries the session id, so each session writes its own file.
            If Me._statusNfe = EStatusNfe.Autorizada OrElse txt_Tipo_NFe.Text <> 1 OrElse (Me._statusNfe = EStatusNfe.Cancelada AndAlso Variaveis.X_Permite_Impressao_Danfe_Cancelado = True) Then
                Call classeNFe.Gera_Codigo_BarraNFE(ed_NFE.Text, My.Application.Info.DirectoryPath & "\NFe\Imagens\Barras_" & Variaveis.Sessao_ID & ".jpeg")
            End If

            ' An imported and authorised note is tagged "_Danfe" and is uploaded by FTP unless
            ' X_Armazena_XML holds the text "True". Type 5 is also tagged "_Danfe". Every other
            ' case is a pre-DANFE.
            If (Me._statusLancamento = EStatusLancamento.Importado And Me._statusNfe = EStatusNfe.Autorizada) Then
                Variaveis.frm_Chamou = Me.Name & "_Danfe"

                '*** 05/07/22 - Gravação do XML via CLOUD
                If Variaveis.X_Armazena_XML <> "True" Then
                    Call Arquivo_XML_FTP(False)
                End If

            ElseIf txt_Tipo_NFe.Text = 5 Then
                Variaveis.frm_Chamou = Me.Name & "_Danfe"
            Else
                Variaveis.frm_Chamou = Me.Name & "_Pre_Danfe"
            End If

            Dim _usuario = _repositorioUsuario.ObterUsuario(Convert.ToInt32(Codigo_Usuario))
            ' Printing is direct when called from transmission, or when the user has no default
            ' DANFE printer and destination 1. Otherwise the print-settings form is shown first.
            Dim imprimirDiretamente As Boolean = origemTransmissao OrElse
                                                 (String.IsNullOrEmpty(_usuario.ImpressoraPadraoDanfe) And _usuario.NumeroDestinoImpressao = 1)

            If Not imprimirDiretamente Then
                Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            End If

            ' The selection formula limits the report to this entry's rows in TMP_NFE_DANFE for
            ' the current user.
            Variaveis.Ds_Formula_Relatorio = "{TMP_NFE_DANFE.CD_LANCAMENTO} = " & lbl_Cod.Text & " AND " & "{TMP_NFE_DANFE.CD_USUARIO} = " & Variaveis.Codigo_Usuario


            Dim X_Solicitar_Envio_Email = True

            ' With automatic e-mail on, a customer who has an e-mail address is not asked about
            ' sending. Only the prompt flag and the status text change here.
            If (X_Envio_Email_Automatico = True) Then
                If Trim(Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_EMAIL", "TBL_ENTIDADES", "CD_ENTIDADE = " & CLng(txt_Cliente.Text), "", "")) <> "" Then
                    frm_Principal.st_Status.Text = "Aguarde... Enviado E-mail para o Cliente com os dados da NF-e."
                    Application.DoEvents()
                    X_Solicitar_Envio_Email = False
                Else
                    X_Solicitar_Envio_Email = True
                End If
            End If

            Dim opcoesRelatorio As Opcoes_Relatorio
            ' Direct printing turns off quick print, preview, report configuration and the e-mail
            ' prompt, and sets the shared print style, destination and control flags.
            If imprimirDiretamente Then
                opcoesRelatorio = New Opcoes_Relatorio With {
                    .X_Impressao_Rapida = False,
                    .X_Exibir_Relatorio = False,
                    .X_Configura_Relatorio = False,
                    .X_Solicitar_Envio_Email = False
                }
                Variaveis.Imp_Estilo = 1
                Variaveis.Imp_Destino = 1
                Variaveis.X_Controla_Impressao = True
            Else
                ' A per-user flag decides what runs when the report closes: printing the romaneio,
                ' or offering boletos through ExibirBoletos.
                Dim imprimirRomaneioAposRelatorio = RepositorioBaseEmpresarial.ObterInstancia.
                    BuscarPorQuery(Of Boolean)($"SELECT X_IMPRESSAO_AUTOMATICO_ROMANEIO FROM TBL_USUARIOS WHERE CD_CODUSUARIO = {Variaveis.Codigo_Usuario}")
                If imprimirRomaneioAposRelatorio Then
                    opcoesRelatorio = New Opcoes_Relatorio With {
                        .X_Impressao_Rapida = X_Faturar_Automaticamente,
                        .X_Solicitar_Envio_Email = X_Solicitar_Envio_Email,
                        .AcaoFecharRelatorio = AddressOf ImprimirRomaneio
                    }
                Else
                    opcoesRelatorio = New Opcoes_Relatorio With {
                        .X_Impressao_Rapida = X_Faturar_Automaticamente,
                        .X_Solicitar_Envio_Email = X_Solicitar_Envio_Email,
                        .AcaoFecharRelatorio = AddressOf ExibirBoletos
                    }
                End If
            End If
            ' Printing and export stay blocked unless the NF-e is authorised.
            opcoesRelatorio._X_Bloqueia_Impressao_Exportacao = (Me._statusNfe <> EStatusNfe.Autorizada)

            If Not X_Simplificado Then
                ' X_Gera_Danfe_Paisagem_Retrato comes from Carrega_Configuracoes_Filial: 0 means
                ' portrait, any other value means landscape.
                If X_Gera_Danfe_Paisagem_Retrato = 0 Then
                    Centra_Relatorio("rel_DanfeRetrato.lay", "Danfe - Documento Auxiliar de Venda.", "Documento Auxiliar de Venda", opcoesRelatorio, "", 0)
                Else
                    Centra_Relatorio("rel_DanfePaisagem.lay", "Danfe - Documento Auxiliar de Venda.", "Documento Auxiliar de Venda", opcoesRelatorio, "", 0)
                End If
            Else
                Centra_Relatorio("rel_DanfeRetratoSimplificado.lay", "Danfe - Documento Auxiliar de Venda.", "Documento Auxiliar de Venda", opcoesRelatorio, "", 0)
            End If

            ' When the flag is on, the DANFE is also stored in the auxiliary table for this entry.
            If (X_Gera_PDF_DANFE_Tabela_Auxiliar = True) Then
                ArmazenaDANFE_TabelaAuxiliar(lbl_Cod.Text, "")
            End If

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' With X_Gravar_Novamente False, the upload is skipped when X_GRAVOU_XML_FTP is already set on
    ''' the note. True forces the upload and also warns when the branch has no FTP setup.
    ''' </summary>
    Private Sub Arquivo_XML_FTP(ByVal X_Gravar_Novamente As Boolean)
        Try
            Dim X_Grava_Arquivo As Boolean = False

            frm_Principal.st_Status.Text = "Aguarde... Buscando Configurações Gravar NF-e OnLine."
            Cursor.Current = Cursors.WaitCursor
            Application.DoEvents()

            '*** Variáveis de Trabalho ***
            Dim TbDadosAdicionais As New ADODB.Recordset
            Dim TbDadosAdicionais_Sql As String
            With TbDadosAdicionais
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            '*** Consultando Dados do Processo ***
            TbDadosAdicionais_Sql = "SELECT NR_NOME_ARQUIVOS, DS_ENDERECO_FTP_NFE, DS_ENDERECO_FTP_CTE, X_ENDERECO_FTP_NFE_CNPJ, X_GRAVA_XML_NFE_FTP, X_GRAVA_XML_CTE_FTP, DS_USUARIO_FTP, DS_SENHA_FTP FROM " & _
                                    "DBO.TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS" & " WHERE (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") And (CD_FILIAL = " & CLng(Me.ed_Filial.Text) & ")"
            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbDadosAdicionais, TbDadosAdicionais_Sql)
            TbDadosAdicionais_Sql = String.Empty

            If TbDadosAdicionais.RecordCount > 0 Then
                If TbDadosAdicionais.Fields("X_GRAVA_XML_NFE_FTP").Value = True Then

                    frm_Principal.st_Status.Text = "Aguarde... Verificando se Grava Arquivo NF-e OnLine."
                    Application.DoEvents()

                    ' A forced resend ignores the stored sent flag by treating the file as not yet
                    ' written.
                    If X_Gravar_Novamente Then
                        X_Grava_Arquivo = False
                    Else
                        X_Grava_Arquivo = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "X_GRAVOU_XML_FTP", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & CLng(lbl_Cod.Text), "", "")
                    End If

                    If X_Grava_Arquivo Then
                        TbDadosAdicionais.Close()
                        Cursor.Current = Cursors.Default
                        Exit Sub
                    End If

                    ' The FTP address, user and password are each required. If any one is null,
                    ' the user is warned, the recordset is closed, and the method stops before any
                    ' file work.
                    If IsDBNull(TbDadosAdicionais.Fields("DS_ENDERECO_FTP_NFE").Value) Then
                        MsgBox("Endereço FTP para Gravar Arquivos NF-e não está Configurado para a Filial Atual!" & vbCrLf & _
                               "Não é Possível Gravar/Disponibilizar o XML NF-e OnLine." & vbCrLf & _
                               "Verifique o Cadastro da Filial.", vbExclamation, My.Application.Info.Title)
                        TbDadosAdicionais.Close()
                        Cursor.Current = Cursors.Default
                        Exit Sub
                    End If
                    If IsDBNull(TbDadosAdicionais.Fields("DS_USUARIO_FTP").Value) Then
                        MsgBox("Usuário FTP para Gravar Arquivos NF-e não está Configurado para a Filial Atual!" & vbCrLf & _
                               "Não é Possível Gravar/Disponibilizar o XML NF-e OnLine." & vbCrLf & _
                               "Verifique o Cadastro da Filial.", vbExclamation, My.Application.Info.Title)
                        TbDadosAdicionais.Close()
                        Cursor.Current = Cursors.Default
                        Exit Sub
                    End If
                    If IsDBNull(TbDadosAdicionais.Fields("DS_SENHA_FTP").Value) Then
                        MsgBox("Senha FTP para Gravar Arquivos NF-e não está Configurado para a Filial Atual!" & vbCrLf & _
                               "Não é Possível Gravar/Disponibilizar o XML NF-e OnLine." & vbCrLf & _
                               "Verifique o Cadastro da Filial.", vbExclamation, My.Application.Info.Title)
                        TbDadosAdicionais.Close()
                        Cursor.Current = Cursors.Default
                        Exit Sub
                    End If

                    ' The distribution XML is regenerated so the processed procNFe file can be
                    ' chosen when it exists.
                    Call Gera_XML_Distribuicao(False)

                    ' The customer's tax id is stripped of ".", "/" and "-". It is used both for
                    ' the optional per-customer folder and for the name scheme below.
                    Dim CNPJ_Cliente As String = Replace(Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_CPFCNPJ", "TBL_ENTIDADES", "CD_ENTIDADE = " & CLng(txt_Cliente.Text), "", ""), ".", "")
                    CNPJ_Cliente = Replace(CNPJ_Cliente, "/", "")
                    CNPJ_Cliente = Replace(CNPJ_Cliente, "-", "")
                    Dim Pasta_CNPJ As String = ""

                    ' When the per-CNPJ flag is set, the customer id is added as a subfolder under
                    ' the configured address.
                    If TbDadosAdicionais.Fields("X_ENDERECO_FTP_NFE_CNPJ").Value = True Then
                        Pasta_CNPJ = TbDadosAdicionais.Fields("DS_ENDERECO_FTP_NFE").Value & "/" & CNPJ_Cliente
                    Else
                        Pasta_CNPJ = TbDadosAdicionais.Fields("DS_ENDERECO_FTP_NFE").Value
                    End If

                    Dim strFTP As String = Pasta_CNPJ
                    Dim strUser As String = TbDadosAdicionais.Fields("DS_USUARIO_FTP").Value
                    Dim strPassword As String = TbDadosAdicionais.Fields("DS_SENHA_FTP").Value

                    Dim Arquivo_Carregar_Ok As String = ""
                    Dim Arquivo_Carregar_Ok_Final As String = ""

                    Dim X_Nr_Recibo_NFe As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_RECIBO_NFE", "TBL_NOTAS_FATURAMENTO", "(CD_LANCAMENTO = " & CLng(lbl_Cod.Text) & ")", "", "")
                    ' Same lookup order as EnviarXmlQDrive. The local file keeps its own name on
                    ' the server unless name scheme 1 replaces it.
                    If File.Exists(My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & X_Nr_Recibo_NFe & "-procNFe.xml") = True Then
                        Arquivo_Carregar_Ok = My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & X_Nr_Recibo_NFe & "-procNFe.xml"
                        Arquivo_Carregar_Ok_Final = X_Nr_Recibo_NFe & "-procNFe.xml"
                    ElseIf File.Exists(My.Application.Info.DirectoryPath & "\NFE\Assinadas\" & ed_NFE.Text & "-nfe_sign.xml") = True Then
                        Arquivo_Carregar_Ok = My.Application.Info.DirectoryPath & "\NFE\Assinadas\" & ed_NFE.Text & "-nfe_sign.xml"
                        Arquivo_Carregar_Ok_Final = ed_NFE.Text & "-nfe_sign.xml"
                    End If

                    ' Scheme 1 uses "J" for a 14-character stripped id and "F" for any other
                    ' length, then the id padded to 14 digits, then the document number in 8
                    ' digits. For example, id 11122233344 and document 57 give
                    ' F0001112223334400000057.xml.
                    If TbDadosAdicionais.Fields("NR_NOME_ARQUIVOS").Value = 1 Then
                        If Len(CNPJ_Cliente) = 14 Then
                            'Pessoa Jurídica
                            Arquivo_Carregar_Ok_Final = "J" & CNPJ_Cliente.PadLeft(14, "0") & Format(CDbl(ed_Documento.Text), "00000000") & ".xml"
                        Else
                            'Pessoa Física
                            Arquivo_Carregar_Ok_Final = "F" & CNPJ_Cliente.PadLeft(14, "0") & Format(CDbl(ed_Documento.Text), "00000000") & ".xml"
                        End If
                    End If

                    'Set FTP Address
                    Dim Rota_Destino As FtpWebRequest = WebRequest.Create(strFTP)
                    ' The upload target is the folder plus "/" plus the final file name, and only
                    ' this request is sent.
                    Dim Rota_Destino_Arquivo As FtpWebRequest = WebRequest.Create(strFTP & "/" & Arquivo_Carregar_Ok_Final)

                    'Método
                    Rota_Destino_Arquivo.Method = WebRequestMethods.Ftp.UploadFile

                    'Credenciais do Usuário
                    Rota_Destino_Arquivo.Credentials = New NetworkCredential(strUser, strPassword)

                    'Lê já o Arquivo em Byte
                    Dim bytesArquivo() As Byte = File.ReadAllBytes(Arquivo_Carregar_Ok)

                    Try
                        'Escreve o arquivo na stream a partir do servidor
                        Dim fluxo = Rota_Destino_Arquivo.GetRequestStream()
                        fluxo.Write(bytesArquivo, 0, bytesArquivo.Length)
                        fluxo.Close()
                        fluxo.Dispose()

                    Catch Ex As WebException
                        ' A message containing "File unavailable" is reported as a missing
                        ' customer folder on the server. Either way the method exits before
                        ' marking the note, so a later call tries again.
                        If Ex.Message.ToString.IndexOf("File unavailable") >= 0 Then
                            MsgBox("Pasta não Está Configurada no FTP para o Cliente/Entidade Atual!" & vbCrLf & _
                                    "Não é Possível Disponibilizar o Arquivo XML/NF-e no FTP." & vbCrLf & _
                                    "Erro Original " & Ex.Message, vbExclamation, My.Application.Info.Title)
                        Else
                            MsgBox("Não é Possível Disponibilizar o Arquivo XML/NF-e no FTP" & vbCrLf & _
                                    "Motivo " & Ex.Message, vbExclamation, My.Application.Info.Title)
                        End If
                        TbDadosAdicionais.Close()
                        Exit Sub

                    End Try

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Status de Envio XML/NF-e OnLine."
                    Application.DoEvents()
                    ' The note is marked as sent only after the stream was written without error.
                    ' After that, non-forced calls skip it.
                    ConexaoBd.CnBanco.Execute("UPDATE " & "DBO.TBL_NOTAS_FATURAMENTO" & " SET X_GRAVOU_XML_FTP = 1 WHERE CD_LANCAMENTO = " & CLng(lbl_Cod.Text))

                    ' GravarMD5 runs on the same note row, right after the flag update.
                    Call GravarMD5($"CD_LANCAMENTO = {CLng(Me.lbl_Cod.Text)}", "TBL_NOTAS_FATURAMENTO", "")

                Else

                    ' When the branch is not set to upload NF-e XML, the user is told only on a
                    ' forced resend; otherwise nothing happens.
                    If X_Gravar_Novamente Then
                        MsgBox("Filial não Configurada para Gravar Arquivo NF-e OnLine", vbExclamation, My.Application.Info.Title)
                    End If

                End If

            End If

            '*** Fechando o DS

            TbDadosAdicionais.Close()

            '*** Destruindo Objetos

            TbDadosAdicionais = Nothing

            frm_Principal.st_Status.Text = "Pronto."
            Cursor.Current = Cursors.Default

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds this entry's message rows by deleting them and inserting the union of the two
    ''' message views. Running it again gives the same rows, not duplicates.
    ''' </summary>
    Private Sub Gera_Mensagens()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária - Mensagens."
            Application.DoEvents()

            '*** Limpando Tabela Temporária ***
            ConexaoBd.CnBanco.Execute("DELETE FROM " & "DBO.TBL_NOTAS_FATURAMENTO_MENSAGENS" & " WHERE CD_LANCAMENTO = " & CLng(lbl_Cod.Text))

            frm_Principal.st_Status.Text = "Aguarde... Gerando Mensagens."
            Application.DoEvents()

            ' UNION also drops identical rows that appear in both views.
            ConexaoBd.CnBanco.Execute("INSERT INTO " & "dbo.TBL_NOTAS_FATURAMENTO_MENSAGENS" & "(CD_LANCAMENTO, CD_MENSAGEM, DS_MENSAGEM)" & _
                                      " SELECT" & vbTab & vbTab & vbTab & _
                                      "                                 CD_LANCAMENTO, CD_MENSAGEM, DS_MENSAGEM" & " FROM " & "DBO.SEL_GERA_NOTAS_FATURAMENTO_MENSAGENS" & _
                                      "          WHERE CD_LANCAMENTO = " & CLng(lbl_Cod.Text) & _
                                      " UNION" & _
                                      " SELECT" & vbTab & vbTab & vbTab & _
                                      "                                 CD_LANCAMENTO, CD_MENSAGEM, DS_MENSAGEM" & _
        " FROM " & "DBO.SEL_GERA_NOTAS_FATURAMENTO_MENSAGENS_SERVICOS" & _
        " WHERE CD_LANCAMENTO = " & CLng(lbl_Cod.Text))

            frm_Principal.st_Status.Text = "Mensagens Geradas com Sucesso."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs as the report's close action, but only while this form is still open. The company and
    ''' branch setting decides whether ImprimirBoleto is called, and ImprimirBoleto then applies its
    ''' own billed-status and wallet checks.
    ''' </summary>
    Public Sub ExibirBoletos()
        If IsFormularioAberto(Me.Name) Then

            Dim exibir = retornarValorConsulta(Of Boolean)($"SELECT X_VISUALIZA_BOLETOS_APOS_VISUALIZACAO_NF FROM TBL_FINANCEIRO_CONFIGURACOES WHERE CD_EMPRESA = {Variaveis.Codigo_Empresa} AND CD_FILIAL = {Variaveis.Codigo_Filial}", False, False)

            If exibir Then
                ImprimirBoleto()
            End If

        End If
    End Sub
End Class
