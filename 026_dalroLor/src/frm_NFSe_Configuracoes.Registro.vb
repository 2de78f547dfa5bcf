' Saves, edits, cancels, deletes and prints the NFS-e configuration of a branch, and loads the
' municipality image and the stored certificate password. Gravar first validates the screen. It
' then opens the row by CD_CONFIGURACAO through a client-side ADODB cursor, adds a row when there
' is none, writes every field and, for an insert, reads back the new key. Controla_Botoes is the
' mode switch the other methods call: Alterar moves to mode 3 and Cancelar moves back to a fresh
' screen. Across Gravar, Cancelar, Excluir and Relatorio, a non-numeric lbl_Cod means the screen
' holds a record that has not been saved yet.
Imports System.IO
Imports System.Reflection
Imports ADODB

Partial Public Class frm_NFSe_Configuracoes
    Inherits Form

#Region "Gravar"

    ''' <summary>
    ''' Grava a configuração de NFS-e da filial (TBL_NFSE_CONFIGURACOES): inclui quando lbl_Cod não
    ''' tem código, senão altera a linha do código. Os campos são os que Localizar mostra; a senha
    ''' do certificado vai cifrada e a imagem do município em bytes.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        ' TbGravar is declared outside Try so that Catch can still reach it and cancel a pending
        ' update.
        Dim TbGravar As New Recordset
        Try
            ' Gravar does nothing when Save is disabled. Relatorio relies on this: lbl_Cod then
            ' stays non-numeric and the report is not opened.
            If Not btn_Salvar.Enabled Then Exit Sub

            ' Sending TAB moves focus off the field being edited, so that field's own leave and
            ' validation handlers can run before the errors are checked. DoEvents lets that queued
            ' key and the status text be processed.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Verifica_ErrorProvider then checks the form as a whole, so any error mark counts,
            ' not only the one set here.
            If Not IsNumeric(txt_Filial.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "O Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Uma configuração por filial.
            If Not IsNumeric(lbl_Cod.Text) AndAlso Busca_Valor_Parametros("SELECT CD_CONFIGURACAO FROM DBO.TBL_NFSE_CONFIGURACOES WHERE CD_EMPRESA = ? AND CD_FILIAL = ?",
                                                                            CLng(Codigo_Empresa), CLng(txt_Filial.Text)) IsNot Nothing Then
                ' Because of AndAlso, this lookup runs only for a new record; editing an existing
                ' configuration skips it.
                MsgBox("Já Existe uma Configuração para NFS-e relacionada com a Filial Atual.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia(False)

            Dim Consulta As New Command With {.ActiveConnection = ConexaoBd.CnBanco, .CommandType = CommandTypeEnum.adCmdText,
                                              .CommandText = "SELECT * FROM DBO.TBL_NFSE_CONFIGURACOES WHERE CD_CONFIGURACAO = ?"}
            Consulta.Parameters.Append(Consulta.CreateParameter("", DataTypeEnum.adBigInt, ParameterDirectionEnum.adParamInput, 0, If(IsNumeric(lbl_Cod.Text), CLng(lbl_Cod.Text), 0L)))
            ' A client-side cursor is used so that RecordCount gives the real row count, which the
            ' test below relies on.
            TbGravar.CursorLocation = CursorLocationEnum.adUseClient
            TbGravar.Open(Consulta, Nothing, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

            With TbGravar
                ' CD_USUARIO is filled only when a row is added, while CD_USUARIOAT is overwritten
                ' on every save.
                If Not IsNumeric(lbl_Cod.Text) OrElse .RecordCount = 0 Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_FILIAL").Value = CLng(txt_Filial.Text)
                .Fields("NR_CPFCNPJ").Value = Texto_Ou_Nulo(txt_NrCNPJ.Text)
                .Fields("DS_SENHA").Value = Texto_Ou_Nulo(txt_Senha.Text)
                .Fields("DS_URL_NFSE").Value = Texto_Ou_Nulo(txt_Sistema_NFSe.Text)
                .Fields("DS_CHAVE_NFSE").Value = Texto_Ou_Nulo(txt_Chave_Acesso.Text)
                .Fields("DS_TOKEN_TRANSMISSAO").Value = Texto_Ou_Nulo(txtToken.Text)
                ' Guardado a partir de 1, como Localizar lê.
                .Fields("NR_AMBIENTE").Value = cmb_ImprimirBoleto.SelectedIndex + 1
                ' These SelectedIndex values are stored as they are, so the order of the combo
                ' items is the stored code, and a combo with no selection stores -1.
                .Fields("X_CANCELA_NFSE_SOMENTE_SITE").Value = cmb_Cancelar_Somente_Site.SelectedIndex
                .Fields("X_ADICIONA_FORMA_PAGAMENTO_PARCELA_XML_NFSE").Value = cmb_Adiciona_Forma_Pagamento_Parcela_XML_NFSE.SelectedIndex
                .Fields("NR_INSCRICAO_MOBILIARIA").Value = Texto_Ou_Nulo(txt_Inscricao_Mobiliaria.Text)
                .Fields("DS_CODIGO_USUARIO_PERMISSAO_NFSE").Value = Texto_Ou_Nulo(txt_Codigo_Usuario.Text)
                .Fields("DS_CODIGO_CONTRIBUINTE_NFSE").Value = Texto_Ou_Nulo(txt_Codigo_Contribuinte_RPS.Text)
                .Fields("CD_UTILIZA_API").Value = cmbUtilizarApi.SelectedIndex
                .Fields("NR_TIPO_TRIBUTACAO_PRESTADOR").Value = cmb_Tipo_Tributacao_Prestador.SelectedIndex
                .Fields("X_CONCATENAR_SERVICO_DISCRIMINACAO").Value = cmbConcatenarValorServico.SelectedIndex
                .Fields("X_CONCATENAR_SERVICOS").Value = cmbConcatenarServicos.SelectedIndex
                ' A blank password is stored as null; otherwise it is ciphered with the same
                ' service that ObterSenhaCertificado uses to decipher it.
                .Fields("DS_SENHA_CERTIFICADO").Value = If(String.IsNullOrWhiteSpace(txtSenhaCertificado.Text), CObj(DBNull.Value), criptografiaServico.Cifra(txtSenhaCertificado.Text))
                .Fields("X_INCENTIVO_CULTURAL").Value = cmb_Incentivo_Cultural.SelectedIndex
                ' The If operator turns a missing SelectedValue (Nothing) into a database null.
                .Fields("NR_SIMPLES_NACIONAL").Value = If(cmbNRSimplesNacional.SelectedValue, CObj(DBNull.Value))
                .Fields("NR_SIMPLES_NACIONAL_ATIVIDADE").Value = If(cmb_SimplesNacionalAtividade.SelectedValue, CObj(DBNull.Value))
                ' Like NR_AMBIENTE, this is stored starting from 1, so no selection gives -1 + 1 =
                ' 0.
                .Fields("NR_SIMPLES_NACIONAL_REGIME_APURACAO").Value = cmbNrRegimeApuracao.SelectedIndex + 1
                .Fields("NR_REGIME_TRIBUTACAO").Value = If(cmbRegimeEspecial.SelectedValue, CObj(DBNull.Value))
                .Fields("CD_NATUREZA_OPERACAO").Value = cmbNaturezaOperacao.SelectedIndex + 1
                .Fields("NR_VERSAO_SOFTWARE_NFSE").Value = Texto_Ou_Nulo(cmbVersaoNFSe.Text)
                ' Non-numeric text stores 0, not null. CDbl reads the number in the current
                ' culture.
                .Fields("AL_SIMPLES_NACIONAL").Value = If(IsNumeric(txt_Aliquota_Simples_Nacional.Text), CDbl(txt_Aliquota_Simples_Nacional.Text), 0)

                If img_Foto.Image Is Nothing Then
                    .Fields("IM_MUNICIPIO").Value = DBNull.Value
                Else
                    Using MS As New MemoryStream
                        ' The image is always stored as PNG bytes, whatever format the file had.
                        img_Foto.Image.Save(MS, System.Drawing.Imaging.ImageFormat.Png)
                        .Fields("IM_MUNICIPIO").Value = MS.ToArray()
                    End Using
                End If

                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                ' Close runs after Update, so on success the recordset is no longer open when
                ' Catch's CancelUpdate check would be reached.
                .Update()
                .Close()
            End With

            ' Only an insert needs the generated key. After this, lbl_Cod is numeric, which
            ' GravarMD5 and the reload below both use.
            If Not IsNumeric(lbl_Cod.Text) Then lbl_Cod.Text = Busca_Identity("DBO.TBL_NFSE_CONFIGURACOES")
            GravarMD5(String.Format("CD_CONFIGURACAO = {0}", CLng(lbl_Cod.Text)), "TBL_NFSE_CONFIGURACOES", "")

            Loading_Fim(False)
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' O registro é relido, o que deixa a tela no modo de consulta.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            ' Codigo_Pesquisado is set just before Localizar so it reloads the record that was
            ' just saved.
            Localizar()

        Catch ex As Exception
            Loading_Fim(False)
            ' After a failure while the recordset is still open, pending field changes are
            ' discarded before the error is reported.
            If TbGravar.State = ObjectStateEnum.adStateOpen Then TbGravar.CancelUpdate()
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Texto aparado, ou nulo quando vazio.</summary>
    Private Shared Function Texto_Ou_Nulo(ByVal Texto As String) As Object
        ' For example, "   " gives DBNull.Value and " ABC " gives "ABC".
        If String.IsNullOrWhiteSpace(Texto) Then Return DBNull.Value
        Return Trim(Texto)
    End Function

#End Region

#Region "Botões"

    ''' <summary>
    ''' Estado dos botões e campos: 1 (novo), 3 (edição) e 4 (registro localizado ou gravado, com o
    ''' registro das alterações em relação à última gravação). Sem nenhuma permissão, a tela fica
    ''' só para consulta.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' When the user may not include, delete or alter, every mode leaves the fields locked
            ' and all four action buttons disabled, whatever Comando is.
            If TbPermissoes.Fields("X_INCLUIR").Value = False AndAlso TbPermissoes.Fields("X_EXCLUIR").Value = False AndAlso TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        ' On a new record, Excluir is enabled by the include permission because
                        ' Excluir on an unsaved record only asks whether to cancel the entry.
                        Habilita_Campo(If(TbPermissoes.Fields("X_INCLUIR").Value = True, 1, 2), Me)
                        btn_Salvar.Enabled = TbPermissoes.Fields("X_INCLUIR").Value = True
                        btn_Excluir.Enabled = TbPermissoes.Fields("X_INCLUIR").Value = True

                        ' Both snapshots are reset to one element. Mode 4's Length > 1 test then
                        ' skips change logging until a real snapshot has been stored as the
                        ' previous one.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        frm_Principal.ErrorProvider.Clear()

                    Case 3
                        ' Without alter permission, mode 3 changes nothing. Delete also needs
                        ' X_EXCLUIR here.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            btn_Excluir.Enabled = TbPermissoes.Fields("X_EXCLUIR").Value = True
                            btn_Cancelar.Enabled = True
                        End If

                    Case 4
                        Habilita_Campo(2, Me)
                        btn_Novo.Enabled = TbPermissoes.Fields("X_INCLUIR").Value = True
                        btn_Salvar.Enabled = False
                        btn_Editar.Enabled = TbPermissoes.Fields("X_ALTERAR").Value = True
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()

                        ' For example, if the previous snapshot has a real record, the fresh
                        ' snapshot is compared with it and the changes are logged. The fresh
                        ' snapshot then becomes the baseline for the next mode-4 call.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_NFSE_CONFIGURACOES", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Alterar()
        Try
            ' The disabled Edit button doubles as a guard, so keyboard or menu calls cannot enter
            ' edit mode when editing is not allowed.
            If Not btn_Editar.Enabled Then Exit Sub
            Controla_Botoes(3)
            If txt_Filial.Enabled Then txt_Filial.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Um registro gravado é relido (desfaz a edição); um novo volta a ficar em branco.</summary>
    Private Sub Cancelar()
        Try
            ' For a saved record, the stored values are reloaded, discarding the edits.
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = CLng(lbl_Cod.Text)
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(ModoBotao.Novo)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Excluir()
        Try
            If Not btn_Excluir.Enabled Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then
                ' DefaultButton2 makes No the default. Answering No returns with the record and
                ' screen unchanged.
                If MsgBox("Confirma Exclusão da Configuração : " & txt_Filial.Text & "?", vbQuestion Or vbYesNo Or vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
                If TbNFeConfiguracoes.State = ObjectStateEnum.adStateOpen Then TbNFeConfiguracoes.Close()
                Deleta_Dados("TBL_NFSE_CONFIGURACOES", "(CD_CONFIGURACAO = " & CLng(lbl_Cod.Text) & ")")
            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion Or vbYesNo Or vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            ' Both branches end on a blank screen, whether a saved record was deleted or an
            ' unsaved entry was dropped.
            Novo(2)
            If txt_Filial.Enabled Then txt_Filial.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Relatorio()
        Try
            ' An unsaved record is saved first. If the save stops at validation or the
            ' duplicate-branch check, lbl_Cod is still not numeric and no report is opened.
            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso Not btn_Editar.Enabled Then
                If MsgBox("Salvar Registro?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(0)
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The report formula filters on the key of the configuration on screen. It is set
            ' before Centra_Relatorio opens the report.
            Ds_Formula_Relatorio = "{SEL_NFSE_CONFIGURACOES.CD_CONFIGURACAO} = " & CLng(lbl_Cod.Text)
            Centra_Relatorio("rel_ConfiguracaoNFSe.lay", "RELAÇÃO DE CONFIGURAÇÕES DE NFS-e.", "Relatório de Configurações NFS-e", Nothing, "", 0)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Imagem e Certificado"

    ''' <summary>Escolhe a imagem do município (brasão do DANFSE) num arquivo.</summary>
    Private Sub Carrega_Foto()
        Try
            Using Dialogo As New OpenFileDialog With {.Title = "Selecione a Imagem",
                                                      .Filter = "Imagens (*.jpg;*.jpeg;*.png;*.bmp;*.gif)|*.jpg;*.jpeg;*.png;*.bmp;*.gif"}
                ' Cancelling the dialog keeps the current image and path.
                If Dialogo.ShowDialog() <> DialogResult.OK Then Exit Sub
                ' A imagem é copiada para não prender o arquivo.
                Using Original As Image = Image.FromFile(Dialogo.FileName)
                    img_Foto.Image = New Bitmap(Original)
                End Using
                lbl_CaminhoImagem.Text = Dialogo.FileName
            End Using
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>A senha do certificado gravada na configuração aberta (decifrada); vazia se não houver.</summary>
    Private Function ObterSenhaCertificado() As String
        ' An unsaved configuration has no stored password, so an empty string is returned without
        ' querying.
        If Not IsNumeric(lbl_Cod.Text) Then Return ""
        Dim Senha As Object = Busca_Valor_Parametros("SELECT DS_SENHA_CERTIFICADO FROM DBO.TBL_NFSE_CONFIGURACOES WHERE CD_CONFIGURACAO = ?", CLng(lbl_Cod.Text))
        ' When the lookup returns Nothing, the result is an empty string. Otherwise the stored
        ' value is deciphered with the service Gravar ciphered it with.
        Return If(Senha Is Nothing, "", criptografiaServico.Decifra(CStr(Senha)))
    End Function

    ''' <summary>Carrega as versões do emissor nacional para o município da filial.</summary>
    Private Async Sub BuscarVersoesIdMinicipioNfse()
        ' As an Async Sub, it returns to its caller at the first pending await. The caller cannot
        ' wait for the versions to load or catch errors raised after that point.
        Await CarregarVersoesMunicipioAsync()
    End Sub

#End Region

End Class
