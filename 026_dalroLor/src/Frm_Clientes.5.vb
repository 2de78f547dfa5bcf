' Saves the client form: it validates the fields, writes every control's value into one row of the
' entity table through an ADO recordset, then refreshes the screen, creates accounting accounts
' and authorised payment forms, and can return the new code to a calling form. The steps run
' strictly in order. The field checks mark controls on the main form's ErrorProvider, and a single
' check of that provider decides whether to stop before any data is written. The recordset
' TbClientes and the label lbl_Cod are shared state: a non-numeric code means insert, and a
' numeric code means update of the row already loaded. Any exception cancels the pending edit, and
' the save button's enabled state is put back in every case.
Imports ADODB
Imports nMivorio.Utils
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Extensions
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Dominio.Entidades
Imports System.ComponentModel

Partial Public Class frm_Clientes
    Inherits Form

    ''' <summary>
    ''' Has no return value; its results are the saved row, the refreshed form and the follow-up
    ''' records. Early exits happen only before the row is touched, either from failed checks or
    ''' because the button was already disabled. After Update succeeds, a later failure reaches the
    ''' Catch with the row already committed.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        ' The enabled state on entry serves two purposes. It is restored in Finally, and it is
        ' checked below to leave when the button was already disabled.
        Dim Statusbutton As Boolean = btn_Salvar.Enabled
        ' Disabling the button first means a click processed by the DoEvents calls below cannot
        ' start a second save on top of this one.
        btn_Salvar.Enabled = False
        Try
            'validação de todos os campos

            txt_NrCNPJ_Validating(txt_NrCNPJ, New CancelEventArgs())

            ' Pumps pending messages so the error marks set by the document check are drawn before
            ' the next step runs.
            Application.DoEvents()

            ' Runs before the enabled-state check below, so it also executes on calls that then
            ' leave without saving.
            Controla_Botoes(3)

            Application.DoEvents()

            ' If the save button was disabled when the method started, the method stops here.
            ' Finally then leaves the button disabled, as it found it.
            If Statusbutton = False Then Exit Sub

            ' Queues a Tab keystroke to move focus off the control being edited, so that control's
            ' own leave and validation handling takes place.
            SendKeys.Send("{TAB}")

            Dim Var_Mensagem As String = "Aguarde... Validando Campos Obrigatórios."
            Atualizar_Menu_Status(Var_Mensagem)


            ' The checks below run one after another and do not stop the method themselves. The
            ' decision to abort is taken once, later, by Verifica_ErrorProvider.
            ValidarCampoTexto(txt_Entidade, "Razão Social do Cliente é Obrigatório.")
            ValidarCampoTexto(txt_Fantasia, "Nome Fantasia é Obrigatório.")
            ValidarCampoTexto(txt_NrCNPJ, "Número do CNPJ/CPF é Obrigatório.")
            ' These fields must hold a numeric code rather than just any text.
            ValidarCampoNumerico(txt_Cidade, "Código da Cidade é Obrigatório.")
            ValidarCampoTexto(txt_Endereco, "Descrição do Endereço é Obrigatório.")
            ValidarCampoTexto(txt_Bairro, "Descrição do Bairro é Obrigatório.")
            ValidarCampoNumerico(txt_Numero, "Número do Endereço é Obrigatório.")
            ' Coordinates are required only when the producer combo is not on its first item. A
            ' value of 0 counts as missing, so with index 1 and latitude 0 the box is flagged,
            ' while with index 0 nothing is checked.
            ValidarCampoRegra(cmb_Produtor.SelectedIndex <> 0 AndAlso ObterValorLatitude() = 0, txt_Latitude, "A Latitude é obrigatória.")
            ValidarCampoRegra(cmb_Produtor.SelectedIndex <> 0 AndAlso ObterValorLongitude() = 0, txt_Longitude, "A Longitude é obrigatória.")
            ' ValidaCampoData supplies the condition itself: when it returns True, the birth date
            ' box is flagged.
            ValidarCampoRegra(ValidaCampoData(), txt_DtAniversario, "Data de Nascimento é Obrigatório.")
            ' A CEP is flagged when fewer than 8 characters remain after trimming and removing
            ' special characters. For example, "12345-678" keeps eight and passes, while
            ' "1234-567" keeps seven and is flagged.
            ValidarCampoRegra(Trim(txt_CEP.Text).RemoverCaracteresEspeciais().Length < 8, txt_CEP, "Número do CEP é Obrigatório.")

            ' This check, unlike the ones around it, leaves the method immediately when it returns
            ' True.
            If Verifica_DocumentoViajante() Then
                Exit Sub
            End If

            ' Classification and group are required only when the matching configuration flag is
            ' set. ToInt returning 0 covers both a blank box and a literal zero.
            ValidarCampoRegra(X_Classificacao_Obrigatorio AndAlso txt_Classificacao.Text.ToInt() = 0, txt_Classificacao, "Classificação do Cliente é Obrigatório de Acordo com as Configurações.")
            ValidarCampoRegra(X_Grupo_Obrigatorio AndAlso txt_Grupo.Text.ToInt() = 0, txt_Grupo, "Grupo do Cliente é Obrigatório de Acordo com as Configurações.")
            ' An agreement code above zero requires the agreement company code. With agreement 3
            ' and company blank, the company box is flagged.
            ValidarCampoRegra(txt_Convenio.Text.ToInt() > 0 AndAlso txt_Empresa_Convenio.Text.ToInt() = 0, txt_Empresa_Convenio, "Código Empresa Convênio é Obrigatória.")
            ' The payment form must be linked to the chosen portfolio, and the lookup is done by
            ' Get_Forma_Pagamento_Vinculada_Carteira.
            ValidarCampoRegra(Not Get_Forma_Pagamento_Vinculada_Carteira(txt_Carteira.Text, txt_Forma_Pagamento.Text), txt_Forma_Pagamento, "Código da Forma de Pagamento Não Vinculado à Carteira")

            ' For a foreign entity the CPF/CNPJ box is overwritten with a zero-filled mask, and
            ' its error mark is cleared. This keeps the earlier document validation from blocking
            ' the save.
            If X_ESTRANGEIRA Then
                ' The formatted length picks the mask shape. Eleven characters gets the CPF-shaped
                ' mask, and any other length gets the CNPJ-shaped one.
                If Len(FormataCPFCNPJ(txt_NrCNPJ.Text)) = 11 Then
                    txt_NrCNPJ.Text = "000.000.000-00"
                Else
                    txt_NrCNPJ.Text = "00.000.000/0000-00"
                End If
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' The two state-registration handlers are called directly with one shared argument, so
            ' any error marks they set land on the ErrorProvider before the common check.
            Dim Evento = New System.ComponentModel.CancelEventArgs

            txt_IE_Validating(Me, Evento)

            ' The rural producer registration is validated only when its box is enabled.
            If txt_IEProdutor_Rural.Enabled = True Then
                txt_IEProdutor_Rural_Validating(Me, Evento)
            End If

            Dim Mensagem As String = ""

            ' The contributor lookup runs only for a numeric classification, which is also what
            ' makes the concatenated SQL below a valid statement.
            If IsNumeric(txt_Classificacao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando se é Contribuinte."
                Application.DoEvents()

                Dim RsContribuinte As New ADODB.Recordset
                With RsContribuinte
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Mensagem = "SELECT X_CONTRIBUINTE FROM DBO.TBL_ENTIDADES_CLASSIFICACAO WHERE CD_CLASSIFICACAO = " & txt_Classificacao.Text

                    ' Abrir_RecordSet receives the current method and form names along with the
                    ' query, and fills RsContribuinte with a client-side cursor.
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RsContribuinte, Mensagem)
                    Mensagem = String.Empty

                    ' This only warns and never stops the save. It fires when the classification
                    ' exists, is flagged as a contributor, and the registration is blank or
                    ' ISENTO. A blank registration is later stored as ISENTO.
                    If .RecordCount > 0 AndAlso .Fields("X_CONTRIBUINTE").Value = True AndAlso (Trim(txt_IE.Text) = "" Or Trim(txt_IE.Text) = "ISENTO") Then
                        Mensagem = "A T E N Ç Ã O!" & Environment.NewLine & _
                                    "A Inscrição Estadual não foi informada. Esta Entidade atual será mantida como: " & txt_IE.Text & "."
                        MsgBox(Mensagem, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    End If
                    ' The lookup recordset is closed and released before the main recordset is
                    ' opened.
                    .Close()
                    RsContribuinte = Nothing
                End With
            End If

            ' Each parametrized required field maps a control to its message. A control whose
            ' trimmed text is empty gets that message on the ErrorProvider, so every check feeds
            ' the test that follows.
            For Each KeyPairValue As KeyValuePair(Of Control, String) In _camposObrigatoriosParametrizadosDicionario

                If (Trim(KeyPairValue.Key.Text) = "") Then Provider_Erro(frm_Principal.ErrorProvider, KeyPairValue.Key, KeyPairValue.Value, ErrorIconAlignment.MiddleLeft)

            Next

            ' This is the single stop point for all field errors collected above. Focus is moved
            ' to the first flagged control so the user can correct it.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' A False result from the integration check aborts quietly at this point, with nothing
            ' written yet.
            If ValidarIntegracaoMercos() = False Then Exit Sub

            'Atribuindo Valores aos Campos da Tabela 

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            ' TbClientes is reused between loads. When it is closed, or open while the code is not
            ' numeric, it is reopened with a query that selects CD_ENTIDADE 0, giving the table's
            ' columns for AddNew. When it is open and the code is numeric, the record loaded
            ' earlier is edited in place.
            With TbClientes
                If .State = ObjectStateEnum.adStateClosed Then
                    Mensagem = "SELECT * FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = 0)"
                    ' No connection argument is passed, so Open relies on the ActiveConnection
                    ' already set on TbClientes. The dynamic cursor with pessimistic locking locks
                    ' the row while it is being edited.
                    .Open(Mensagem, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Mensagem = String.Empty
                ElseIf Not IsNumeric(lbl_Cod.Text) Then
                    .Close()
                    Mensagem = "SELECT * FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = 0)"
                    .Open(Mensagem, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Mensagem = String.Empty
                End If

                ' Only a new record gets a creating user and branch. The updating user below is
                ' written on every save.
                If IsNumeric(lbl_Cod.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                    .Fields("CD_FILIAL").Value = Variaveis.Codigo_Filial
                End If

                .Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario


                ' Optional code boxes follow one rule: numeric text is stored, and anything else
                ' becomes NULL. For example, "12" stores 12, while "" or "abc" stores NULL. The
                ' text is converted by ADO to the column type.
                If IsNumeric(txt_Vendedor.Text) Then .Fields("CD_VENDEDOR").Value = txt_Vendedor.Text Else .Fields("CD_VENDEDOR").Value = DBNull.Value

                If IsNumeric(txtTipoDocumentoViajante.Text) Then .Fields("CD_TIPO_DOCUMENTO_VIAJANTE").Value = txtTipoDocumentoViajante.Text Else .Fields("CD_TIPO_DOCUMENTO_VIAJANTE").Value = DBNull.Value

                ' The emptiness test uses the trimmed text, but the untrimmed text is what gets
                ' stored.
                If Not txtNumeroDocumento.Text.Trim = "" Then .Fields("DS_DOCUMENTO_VIAJANTE").Value = txtNumeroDocumento.Text Else .Fields("DS_DOCUMENTO_VIAJANTE").Value = DBNull.Value

                If IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then .Fields("CD_VENDEDOR_INDICADOR").Value = txt_Vendedor_Indicador_Venda.Text Else .Fields("CD_VENDEDOR_INDICADOR").Value = DBNull.Value

                If IsNumeric(txt_Transportador.Text) Then .Fields("CD_TRANSPORTADOR").Value = txt_Transportador.Text Else .Fields("CD_TRANSPORTADOR").Value = DBNull.Value

                'Vínculo de transportadora redespacho no cadastro de Cliente / Fornecedor
                If IsNumeric(txt_Transportador_Redespacho.Text) Then .Fields("CD_TRANSPORTADOR_REDESPACHO").Value = txt_Transportador_Redespacho.Text Else .Fields("CD_TRANSPORTADOR_REDESPACHO").Value = DBNull.Value

                If IsNumeric(txt_Carteira.Text) Then .Fields("CD_CARTEIRA").Value = txt_Carteira.Text Else .Fields("CD_CARTEIRA").Value = DBNull.Value
                If IsNumeric(txt_Forma_Pagamento.Text) Then .Fields("CD_FORMA_PAGAMENTO").Value = txt_Forma_Pagamento.Text Else .Fields("CD_FORMA_PAGAMENTO").Value = DBNull.Value
                If IsNumeric(txt_Tabela_Preco.Text) Then .Fields("CD_TABELA_PRECO").Value = txt_Tabela_Preco.Text Else .Fields("CD_TABELA_PRECO").Value = DBNull.Value
                If IsNumeric(txt_Frete.Text) Then .Fields("CD_FRETE").Value = txt_Frete.Text Else .Fields("CD_FRETE").Value = DBNull.Value
                If IsNumeric(txt_Moeda.Text) Then .Fields("CD_MOEDA").Value = txt_Moeda.Text Else .Fields("CD_MOEDA").Value = DBNull.Value
                If IsNumeric(txt_Tipo_Orcamento.Text) Then .Fields("CD_TIPO_ORCAMENTO").Value = txt_Tipo_Orcamento.Text Else .Fields("CD_TIPO_ORCAMENTO").Value = DBNull.Value
                If IsNumeric(txt_Convenio.Text) Then .Fields("CD_CONVENIO").Value = txt_Convenio.Text Else .Fields("CD_CONVENIO").Value = DBNull.Value
                If IsNumeric(txt_Empresa_Convenio.Text) Then .Fields("CD_EMPRESA_CONVENIO").Value = txt_Empresa_Convenio.Text Else .Fields("CD_EMPRESA_CONVENIO").Value = DBNull.Value
                ' Date boxes are stored only when IsDate accepts the text; otherwise the column
                ' becomes NULL.
                If IsDate(txt_DtLimite_Credito.Text) Then .Fields("DT_LIMITE_CREDITO_CONVENIO").Value = txt_DtLimite_Credito.Text Else .Fields("DT_LIMITE_CREDITO_CONVENIO").Value = DBNull.Value
                ' CDbl has no guard. Blank or non-numeric text throws, which lands in the Catch
                ' and cancels the whole edit, so these value boxes must always hold a number.
                .Fields("VL_LIMITE_CREDITO_CONVENIO").Value = CDbl(txt_VlLimite_Credito.Text)
                ' A blank state registration is stored as ISENTO, never as NULL.
                If Trim(txt_IE.Text) = "" Then .Fields("NR_IE").Value = "ISENTO" Else .Fields("NR_IE").Value = txt_IE.Text
                ' A CNPJ/CPF that differs from the stored one unlinks the client from its e-Doc id,
                ' cleared below once the save has gone through.
                Dim Cnpj_Alterado As Boolean = IsNumeric(lbl_Cod.Text) AndAlso .Fields("NR_CPFCNPJ").Value.ToString() <> txt_NrCNPJ.Text
                .Fields("NR_CPFCNPJ").Value = txt_NrCNPJ.Text
                ' The unformatted copy drops dots, slashes and hyphens. For example,
                ' "123.456.789-01" becomes "12345678901", while the column above keeps the masked
                ' form.
                .Fields("NR_CPFCNPJ_SEM_FORMATO").Value = Replace(Replace(Replace(txt_NrCNPJ.Text, ".", ""), "/", ""), "-", "")
                .Fields("DS_ENTIDADE").Value = txt_Entidade.Text

                .Fields("DS_FANTASIA").Value = txt_Fantasia.Text

                .Fields("NR_CEP").Value = txt_CEP.Text
                .Fields("CD_CIDADE").Value = txt_Cidade.Text
                ' The address is cut to its first 120 characters before storing.
                .Fields("DS_ENDERECO").Value = Mid(txt_Endereco.Text, 1, 120)
                If IsNumeric(txt_Numero.Text) Then .Fields("NR_NUMERO").Value = txt_Numero.Text Else .Fields("NR_NUMERO").Value = DBNull.Value
                .Fields("NR_CAIXAPOSTAL").Value = txt_CxPostal.Text
                .Fields("DS_LETRA").Value = txt_Letra.Text
                If Trim(txt_Complemento.Text) <> "" Then .Fields("DS_COMPLEMENTO").Value = txt_Complemento.Text Else .Fields("DS_COMPLEMENTO").Value = DBNull.Value
                .Fields("DS_BAIRRO").Value = txt_Bairro.Text

                If Trim(txt_IEProdutor_Rural.Text) <> "" Then .Fields("NR_IE_PRODUTOR_RURAL").Value = txt_IEProdutor_Rural.Text Else .Fields("NR_IE_PRODUTOR_RURAL").Value = DBNull.Value

                If Trim(txt_InscMunicipal.Text) <> "" Then .Fields("NR_INSCMUNICIPAL").Value = txt_InscMunicipal.Text Else .Fields("NR_INSCMUNICIPAL").Value = DBNull.Value

                If Trim(txt_IE_Subs_Tributario.Text) <> "" Then .Fields("NR_IE_SUBSTITUTO").Value = txt_IE_Subs_Tributario.Text Else .Fields("NR_IE_SUBSTITUTO").Value = DBNull.Value
                If Trim(txt_Suframa.Text) <> "" Then .Fields("NR_IE_SUFRAMA").Value = txt_Suframa.Text Else .Fields("NR_IE_SUFRAMA").Value = DBNull.Value

                If Trim(txt_NrRegistro_Junta.Text) <> "" Then .Fields("NR_INSCRICAO_JUNTA_COMERCIAL").Value = txt_NrRegistro_Junta.Text Else .Fields("NR_INSCRICAO_JUNTA_COMERCIAL").Value = DBNull.Value

                If IsDate(txt_DtRegistro_Junta.Text) Then .Fields("DT_REGISTRO_JUNTA_COMERCIAL").Value = txt_DtRegistro_Junta.Text Else .Fields("DT_REGISTRO_JUNTA_COMERCIAL").Value = DBNull.Value

                .Fields("NR_RG").Value = txt_RG.Text
                If Trim(txt_DDD_Fax.Text) <> "" Then .Fields("NR_DDD_FAX").Value = txt_DDD_Fax.Text Else .Fields("NR_DDD_FAX").Value = DBNull.Value

                If Trim(txt_DDD.Text) <> "" Then .Fields("NR_DDD").Value = txt_DDD.Text Else .Fields("NR_DDD").Value = DBNull.Value

                If Trim(txt_DDD_Celular.Text) <> "" Then .Fields("NR_DDD_CELULAR").Value = txt_DDD_Celular.Text Else .Fields("NR_DDD_CELULAR").Value = DBNull.Value

                If Trim(txt_Telefone.Text) <> "" Then .Fields("NR_TELEFONE").Value = txt_Telefone.Text Else .Fields("NR_TELEFONE").Value = DBNull.Value

                If Trim(txt_Fax.Text) <> "" Then .Fields("NR_FAX").Value = txt_Fax.Text Else .Fields("NR_FAX").Value = DBNull.Value
                If Trim(txt_Celular.Text) <> "" Then .Fields("NR_CELULAR").Value = txt_Celular.Text Else .Fields("NR_CELULAR").Value = DBNull.Value

                If IsNumeric(txt_Operadora_Celular.Text) Then .Fields("CD_OPERADORA").Value = txt_Operadora_Celular.Text Else .Fields("CD_OPERADORA").Value = DBNull.Value

                If Trim(txt_Site.Text) <> "" Then .Fields("DS_HOME_PAGE").Value = txt_Site.Text Else .Fields("DS_HOME_PAGE").Value = DBNull.Value
                If Trim(txt_Email.Text) <> "" Then .Fields("DS_EMAIL").Value = txt_Email.Text Else .Fields("DS_EMAIL").Value = DBNull.Value

                If Trim(txt_EmailNfse.Text) <> "" Then .Fields("DS_EMAIL_NFSE").Value = txt_EmailNfse.Text Else .Fields("DS_EMAIL_NFSE").Value = DBNull.Value

                If Trim(txtEmailCte.Text) <> "" Then .Fields("DS_EMAIL_CTE").Value = txtEmailCte.Text Else .Fields("DS_EMAIL_CTE").Value = DBNull.Value

                If Trim(txt_Email_Boletos.Text) <> "" Then .Fields("DS_EMAIL_BOLETO").Value = txt_Email_Boletos.Text Else .Fields("DS_EMAIL_BOLETO").Value = DBNull.Value
                If Trim(txt_Email_Pedidos.Text) <> "" Then .Fields("DS_EMAIL_PEDIDO").Value = txt_Email_Pedidos.Text Else .Fields("DS_EMAIL_PEDIDO").Value = DBNull.Value
                If Trim(txt_Email_Orcamentos.Text) <> "" Then .Fields("DS_EMAIL_ORCAMENTO").Value = txt_Email_Orcamentos.Text Else .Fields("DS_EMAIL_ORCAMENTO").Value = DBNull.Value
                If Trim(txt_Email_Ordem_Compra.Text) <> "" Then .Fields("DS_EMAIL_ORD_COMPRA").Value = txt_Email_Ordem_Compra.Text Else .Fields("DS_EMAIL_ORD_COMPRA").Value = DBNull.Value
                If Trim(txt_Filiais.Text) <> "" Then .Fields("DS_FILIAL_ENTIDADE").Value = txt_Filiais.Text Else .Fields("DS_FILIAL_ENTIDADE").Value = DBNull.Value

                If IsNumeric(txt_Regiao.Text) Then .Fields("CD_REGIAO").Value = txt_Regiao.Text Else .Fields("CD_REGIAO").Value = DBNull.Value
                If IsNumeric(txt_Origem.Text) Then .Fields("CD_ORIGEM").Value = txt_Origem.Text Else .Fields("CD_ORIGEM").Value = DBNull.Value
                If IsNumeric(txt_Atividade.Text) Then .Fields("CD_ATIVIDADE_FEDERAL").Value = txt_Atividade.Text Else .Fields("CD_ATIVIDADE_FEDERAL").Value = DBNull.Value
                ' Unlike the optional codes, protest days and the day counters fall back to 0
                ' rather than NULL.
                If IsNumeric(txt_NrProtesto.Text) Then .Fields("NR_DIAS_PROTESTO").Value = txt_NrProtesto.Text Else .Fields("NR_DIAS_PROTESTO").Value = 0
                If IsDate(txt_DtAniversario.Text) Then .Fields("DT_ANIVERSARIO").Value = txt_DtAniversario.Text Else .Fields("DT_ANIVERSARIO").Value = DBNull.Value

                .Fields("DS_PAI").Value = txt_Pai.Text
                .Fields("DS_MAE").Value = txt_Mae.Text
                .Fields("DS_EMPRESAANT").Value = txt_EmpresaTrabalho.Text
                .Fields("DS_ESCOLARIDADE").Value = txt_Escolaridade.Text
                .Fields("DS_NATURALIDADE").Value = txt_Naturalidade.Text
                .Fields("DS_PROFISSAO").Value = txt_Profissao.Text

                If IsNumeric(txt_NrMelhor_Dia.Text) Then .Fields("NR_MELHOR_DIA").Value = txt_NrMelhor_Dia.Text Else .Fields("NR_MELHOR_DIA").Value = 0
                If IsNumeric(txt_NrDia_Padrao_Virada.Text) Then .Fields("NR_MELHOR_DIA_DA_VIRADA").Value = txt_NrDia_Padrao_Virada.Text Else .Fields("NR_MELHOR_DIA_DA_VIRADA").Value = 0
                If IsNumeric(txt_NrSequencial.Text) Then .Fields("NR_SEQUENCIAL").Value = txt_NrSequencial.Text Else .Fields("NR_SEQUENCIAL").Value = 0

                If Not String.IsNullOrWhiteSpace(Trim(txt_Codigo.Text)) AndAlso X_ESTRANGEIRA AndAlso String.IsNullOrWhiteSpace(Trim(txt_NrRegistro_Internacional.Text)) Then
                    'A Versão 8.0.7.6 levava em consideração que o Documento Federal seria o NR_REGISTRO_INTERNACIONAL
                    'Na Versão 8.0.7.7 corrigiu-se esse erro, na qual este era o Código da Entidade, porém Preenchido com 11 Números, a Esquerda.
                    'Ou seja, sempre que for Estrangeira e o campo Nr_Registro_Internacional estiver vazio, iremos Atribuir a ele o Código da Entidade
                    '...Preenchido com Zero à Esquerda para que tenhamos 11 Números na String
                    txt_NrRegistro_Internacional.Text = txt_Codigo.Text.PadLeft(11, "0"c)
                End If

                ' For a new foreign entity txt_Codigo is still empty at this point, so the
                ' registry is stored as NULL here. It is generated after Update, once the code
                ' exists.
                If Not String.IsNullOrWhiteSpace(Trim(txt_NrRegistro_Internacional.Text)) Then .Fields("NR_REGISTRO_INTERNACIONAL").Value = txt_NrRegistro_Internacional.Text Else .Fields("NR_REGISTRO_INTERNACIONAL").Value = DBNull.Value

                If Trim(txt_Contato.Text) <> "" Then .Fields("DS_CONTATO").Value = txt_Contato.Text Else .Fields("DS_CONTATO").Value = DBNull.Value
                ' Combo flags are stored as SelectedIndex, so the order of items in each combo
                ' defines the stored values. Reordering the items changes what existing rows mean.
                .Fields("X_FATURAMENTO_BLOQUEADO").Value = cmb_FaturamentoBloqueado.SelectedIndex
                .Fields("X_ATIVO").Value = cmb_Ativo.SelectedIndex
                .Fields("X_PRODUTOR_RURAL").Value = cmb_Produtor.SelectedIndex
                ' A zero coordinate is stored as NULL. CObj gives both branches of If the type
                ' Object, which is needed to mix a Double with DBNull.Value.
                .Fields("NR_LATITUDE").Value = If(ObterValorLatitude() <> 0, CObj(ObterValorLatitude()), DBNull.Value)
                .Fields("NR_LONGITUDE").Value = If(ObterValorLongitude() <> 0, CObj(ObterValorLongitude()), DBNull.Value)
                .Fields("X_EXIGE_ORDEM_COMPRA").Value = cmb_ExigeOC.SelectedIndex
                .Fields("X_PRECO_VENDA_CUSTO_MEDIO").Value = cmb_Vender_Preco_Custo_Medio.SelectedIndex
                .Fields("X_RETEM_ISS").Value = cmb_Retem_ISS.SelectedIndex
                .Fields("X_RETEM_INSS").Value = cmb_Retem_INSS.SelectedIndex
                .Fields("X_RETEM_IRRF").Value = cmb_Retem_IRRF.SelectedIndex
                .Fields("X_RETEM_PIS").Value = cmb_Retem_PIS.SelectedIndex
                .Fields("X_RETEM_COFINS").Value = cmb_Retem_Cofins.SelectedIndex

                .Fields("X_RETEM_CSLL").Value = cmb_Retem_CSLL.SelectedIndex

                .Fields("X_EXIBIR_HISTORICO_MOVIMENTACAO").Value = cmb_Exibir_Historico_Movimentacao.SelectedIndex
                .Fields("X_ENTIDADE_PUBLICA").Value = cmb_Entidade_Publica.SelectedIndex

                .Fields("X_CONTRIBUINTE_REGIME_ESPECIAL").Value = cmb_ContruinteICMSRegimeEspecial.SelectedIndex

                If IsNumeric(txt_Tipo.Text) Then .Fields("CD_TIPO").Value = txt_Tipo.Text Else .Fields("CD_TIPO").Value = DBNull.Value
                If IsNumeric(txt_Classificacao.Text) Then .Fields("CD_CLASSIFICACAO").Value = txt_Classificacao.Text Else .Fields("CD_CLASSIFICACAO").Value = DBNull.Value
                If IsNumeric(txt_Grupo.Text) Then .Fields("CD_GRUPO").Value = txt_Grupo.Text Else .Fields("CD_GRUPO").Value = DBNull.Value
                ' The stored tax code is the index plus one, so the first item saves 1 and the
                ' third saves 3.
                .Fields("CD_TRIBUTACAO").Value = cmb_Tributacao.SelectedIndex + 1
                .Fields("PR_MULTA_BOLETO").Value = CDbl(txt_PrMulta.Text)
                .Fields("PR_JUROS_BOLETO").Value = CDbl(txt_PrJuros.Text)
                .Fields("PR_DESC_BOLETO").Value = CDbl(txt_PrDesconto_Boleto.Text)

                .Fields("PR_COTA_CAPITAL_FUNRURAL").Value = CDbl(txt_PrCota_Capital_Funrural.Text)


                .Fields("PR_COMISSAO_VENDEDOR").Value = CDbl(txt_PrComissaoVendedor.Text)

                .Fields("CD_TIPO_DESCONTO_FUNRURAL").Value = cmbTipoDescontoFunrural.SelectedIndex

                .Fields("AL_FUNRURAL").Value = CDbl(txt_PrFunrural.Text)
                .Fields("AL_SENAR").Value = CDbl(txtAliquotaSenar.Text)
                .Fields("AL_REDUCAO_GOVERNAMENTAL").Value = CDbl(txtAliquotaGovernamental.Text)

                ' When the RAT percentage is not numeric the column is left alone. It keeps its
                ' previous value on update or the table default on insert.
                If IsNumeric(txtPercentualRatFunrural.Text) Then
                    .Fields("PR_RAT_FUNRURAL").Value = CDbl(txtPercentualRatFunrural.Text)
                End If

                If IsNumeric(txt_NrDias_Desconto_Boleto.Text) Then .Fields("NR_DIAS_DESCONTO_BOLETO").Value = txt_NrDias_Desconto_Boleto.Text Else .Fields("NR_DIAS_DESCONTO_BOLETO").Value = 0
                ' Days to release sales falls back to NULL, while the neighbouring day counts fall
                ' back to 0.
                If IsNumeric(txt_NrDiasLibera_Venda.Text) Then .Fields("NR_DIAS_LIBERAR_VENDAS").Value = txt_NrDiasLibera_Venda.Text Else .Fields("NR_DIAS_LIBERAR_VENDAS").Value = DBNull.Value
                If IsNumeric(txt_NrDias_Validade_Orcamento.Text) Then .Fields("NR_DIAS_VALIDADE_ORCAMENTO").Value = txt_NrDias_Validade_Orcamento.Text Else .Fields("NR_DIAS_VALIDADE_ORCAMENTO").Value = 0
                If IsNumeric(txt_NrPeriodicidade_Compras.Text) Then .Fields("NR_PERIODICIDADE_VENDA").Value = txt_NrPeriodicidade_Compras.Text Else .Fields("NR_PERIODICIDADE_VENDA").Value = 0


                ' The billing address block follows the same rules: numeric codes or NULL, and
                ' non-blank text or NULL.
                If IsNumeric(txt_Numero_Cobranca.Text) Then .Fields("NR_NUMERO_COBRANCA").Value = txt_Numero_Cobranca.Text Else .Fields("NR_NUMERO_COBRANCA").Value = DBNull.Value
                If Trim(txt_Complemento_Cobranca.Text) <> "" Then .Fields("DS_COMPLEMENTO_COBRANCA").Value = txt_Complemento_Cobranca.Text Else .Fields("DS_COMPLEMENTO_COBRANCA").Value = DBNull.Value
                If IsNumeric(txt_Cidade_Cobranca.Text) Then .Fields("CD_CIDADE_COBRANCA").Value = txt_Cidade_Cobranca.Text Else .Fields("CD_CIDADE_COBRANCA").Value = DBNull.Value
                If Trim(txt_Endereco_Cobranca.Text) <> "" Then .Fields("DS_ENDERECO_COBRANCA").Value = txt_Endereco_Cobranca.Text Else .Fields("DS_ENDERECO_COBRANCA").Value = DBNull.Value
                If Trim(txt_CxPostal_Cobranca.Text) <> "" Then .Fields("NR_CAIXAPOSTAL_COBRANCA").Value = txt_CxPostal_Cobranca.Text Else .Fields("NR_CAIXAPOSTAL_COBRANCA").Value = DBNull.Value
                If Trim(txt_Bairro_Cobranca.Text) <> "" Then .Fields("DS_BAIRRO_COBRANCA").Value = txt_Bairro_Cobranca.Text Else .Fields("DS_BAIRRO_COBRANCA").Value = DBNull.Value
                If Trim(txt_CEP_Cobranca.Text) <> "" Then .Fields("NR_CEP_COBRANCA").Value = txt_CEP_Cobranca.Text Else .Fields("NR_CEP_COBRANCA").Value = DBNull.Value
                'Letra não obrigatório
                If Trim(txt_Letra_Cobranca.Text) <> "" Then .Fields("DS_LETRA_COBRANCA").Value = txt_Letra_Cobranca.Text Else .Fields("DS_LETRA_COBRANCA").Value = DBNull.Value
                ' The delivery address block uses the same rules as billing.
                If IsNumeric(txt_Numero_Entrega.Text) Then .Fields("NR_NUMERO_ENTREGA").Value = txt_Numero_Entrega.Text Else .Fields("NR_NUMERO_ENTREGA").Value = DBNull.Value
                If Trim(txt_Complemento_Entrega.Text) <> "" Then .Fields("DS_COMPLEMENTO_ENTREGA").Value = txt_Complemento_Entrega.Text Else .Fields("DS_COMPLEMENTO_ENTREGA").Value = DBNull.Value
                If IsNumeric(txt_Cidade_Entrega.Text) Then .Fields("CD_CIDADE_ENTREGA").Value = txt_Cidade_Entrega.Text Else .Fields("CD_CIDADE_ENTREGA").Value = DBNull.Value
                If Trim(txt_Endereco_Entrega.Text) <> "" Then .Fields("DS_ENDERECO_ENTREGA").Value = txt_Endereco_Entrega.Text Else .Fields("DS_ENDERECO_ENTREGA").Value = DBNull.Value
                If Trim(txt_CxPostal_Entrega.Text) <> "" Then .Fields("NR_CAIXAPOSTAL_ENTREGA").Value = txt_CxPostal_Entrega.Text Else .Fields("NR_CAIXAPOSTAL_ENTREGA").Value = DBNull.Value
                If Trim(txt_Bairro_Entrega.Text) <> "" Then .Fields("DS_BAIRRO_ENTREGA").Value = txt_Bairro_Entrega.Text Else .Fields("DS_BAIRRO_ENTREGA").Value = DBNull.Value
                If Trim(txt_CEP_Entrega.Text) <> "" Then .Fields("NR_CEP_ENTREGA").Value = txt_CEP_Entrega.Text Else .Fields("NR_CEP_ENTREGA").Value = DBNull.Value
                If Trim(txt_Letra_Entrega.Text) <> "" Then .Fields("DS_LETRA_ENTREGA").Value = txt_Letra_Entrega.Text Else .Fields("DS_LETRA_ENTREGA").Value = DBNull.Value
                If Trim(txt_OBS.Text) <> "" Then .Fields("DS_OBS").Value = txt_OBS.Text Else .Fields("DS_OBS").Value = DBNull.Value
                If Trim(txt_Comentarios.Text) <> "" Then .Fields("DS_COMENTARIO").Value = txt_Comentarios.Text Else .Fields("DS_COMENTARIO").Value = DBNull.Value

                'Campo Obs Nota Fiscal no cadastro de Clientes / Fornecedores
                If Trim(txt_OBS_NF.Text) <> "" Then .Fields("DS_OBS_NF").Value = txt_OBS_NF.Text Else .Fields("DS_OBS_NF").Value = DBNull.Value

                ' Every save from this form marks the entity as a client.
                .Fields("X_CLIENTE").Value = 1
                ' Work, residence and personal data follow, all stored as NULL when blank.
                If IsNumeric(txt_Cidade_Trabalho.Text) Then .Fields("CD_CIDADE_TRABALHO").Value = txt_Cidade_Trabalho.Text Else .Fields("CD_CIDADE_TRABALHO").Value = DBNull.Value
                If Trim(txt_Endereco_Trabalho.Text) <> "" Then .Fields("DS_ENDERECO_TRABALHO").Value = txt_Endereco_Trabalho.Text Else .Fields("DS_ENDERECO_TRABALHO").Value = DBNull.Value
                If Trim(txt_DDD_Trabalho.Text) <> "" Then .Fields("NR_DDD_TRABALHO").Value = txt_DDD_Trabalho.Text Else .Fields("NR_DDD_TRABALHO").Value = DBNull.Value
                If Trim(txt_Telefone_Trabalho.Text) <> "" Then .Fields("NR_TELEFONE_TRABALHO").Value = txt_Telefone_Trabalho.Text Else .Fields("NR_TELEFONE_TRABALHO").Value = DBNull.Value
                If Trim(txt_NrDDD_Residencia.Text) <> "" Then .Fields("NR_DDD_RESIDENCIAL").Value = txt_NrDDD_Residencia.Text Else .Fields("NR_DDD_RESIDENCIAL").Value = DBNull.Value
                If Trim(txt_Telefone_Residencia.Text) <> "" Then .Fields("NR_TELEFONE_RESIDENCIAL").Value = txt_Telefone_Residencia.Text Else .Fields("NR_TELEFONE_RESIDENCIAL").Value = DBNull.Value
                If Trim(txt_Pessoa_Contato.Text) <> "" Then .Fields("DS_CONTATO_FONE").Value = txt_Pessoa_Contato.Text Else .Fields("DS_CONTATO_FONE").Value = DBNull.Value
                If Trim(txt_Emprego_Anterior.Text) <> "" Then .Fields("DS_EMPREGO_ANTERIOR").Value = txt_Emprego_Anterior.Text Else .Fields("DS_EMPREGO_ANTERIOR").Value = DBNull.Value
                If Trim(txt_Tempo_Residencia.Text) <> "" Then .Fields("DS_TEMPO_RESIDENCIA").Value = txt_Tempo_Residencia.Text Else .Fields("DS_TEMPO_RESIDENCIA").Value = DBNull.Value
                If Trim(txt_Tipo_Residencia.Text) <> "" Then .Fields("DS_TIPO_RESIDENCIA").Value = txt_Tipo_Residencia.Text Else .Fields("DS_TIPO_RESIDENCIA").Value = DBNull.Value
                If Trim(txt_Complemento_Trabalho.Text) <> "" Then .Fields("DS_COMPLEMENTO_ENDERECO_TRABALHO").Value = txt_Complemento_Trabalho.Text Else .Fields("DS_COMPLEMENTO_ENDERECO_TRABALHO").Value = DBNull.Value
                If Trim(txt_Bairro_Trabalho.Text) <> "" Then .Fields("DS_BAIRRO_TRABALHO").Value = txt_Bairro_Trabalho.Text Else .Fields("DS_BAIRRO_TRABALHO").Value = DBNull.Value
                If Trim(txt_Estado_Civil.Text) <> "" Then .Fields("DS_ESTADO_CIVIL").Value = txt_Estado_Civil.Text Else .Fields("DS_ESTADO_CIVIL").Value = DBNull.Value
                If Trim(txt_CEP_Trabalho.Text) <> "" Then .Fields("NR_CEP_TRABALHO").Value = txt_CEP_Trabalho.Text Else .Fields("NR_CEP_TRABALHO").Value = DBNull.Value

                If Trim(txt_RG_Orgao_Expedidor.Text) <> "" Then .Fields("DS_RG_ORGAO_EMISSOR").Value = txt_RG_Orgao_Expedidor.Text Else .Fields("DS_RG_ORGAO_EMISSOR").Value = DBNull.Value

                If Trim(txt_RG_UF.Text) <> "" Then .Fields("DS_UF_RG").Value = txt_RG_UF.Text Else .Fields("DS_UF_RG").Value = DBNull.Value
                If IsDate(txt_RG_DtEmissao.Text) Then .Fields("DT_EMISSAO_RG").Value = txt_RG_DtEmissao.Text Else .Fields("DT_EMISSAO_RG").Value = DBNull.Value
                If IsDate(txt_DtAdmissao.Text) Then .Fields("DT_ADMISSAO").Value = txt_DtAdmissao.Text Else .Fields("DT_ADMISSAO").Value = DBNull.Value
                If IsDate(txt_DtAbertura.Text) Then .Fields("DT_ABERTURA").Value = txt_DtAbertura.Text Else .Fields("DT_ABERTURA").Value = DBNull.Value
                ' Income values go through CDbl like the credit limit, so a blank box raises an
                ' exception and cancels the edit.
                .Fields("VL_SALARIO").Value = CDbl(txt_VlSalario.Text)
                .Fields("VL_RENDA_FAMILIAR").Value = CDbl(txt_VlRenda_Familiar.Text)
                .Fields("VL_OUTRAS_RENDAS").Value = CDbl(txt_VlOutras_Rendas.Text)
                .Fields("VL_ALUGUEL").Value = CDbl(txt_VlAluguel.Text)
                .Fields("VL_PARCELA_FINANCIAMENTO_RESIDENCIA").Value = CDbl(txt_VlFinanciamento.Text)
                .Fields("X_ENVIAR_SPC").Value = cmb_Enviar_SPC.SelectedIndex

                If Trim(txt_Conjuge.Text) <> "" Then .Fields("DS_CONJUGUE").Value = txt_Conjuge.Text Else .Fields("DS_CONJUGUE").Value = DBNull.Value

                ' Spouse dates are stored only when IsDate accepts them, otherwise NULL.
                If IsDate(txt_DtNascimento_Conjuge.Text) Then .Fields("DT_NASCIMENTO_CONJUGE").Value = txt_DtNascimento_Conjuge.Text Else .Fields("DT_NASCIMENTO_CONJUGE").Value = DBNull.Value
                If IsDate(txt_DtAdmissao_Conjuge.Text) Then .Fields("DT_ADMISSAO_CONJUGE").Value = txt_DtAdmissao_Conjuge.Text Else .Fields("DT_ADMISSAO_CONJUGE").Value = DBNull.Value
                If Trim(txt_Profissao_Conjuge.Text) <> "" Then .Fields("DS_PROFISSAO_CONJUGE").Value = txt_Profissao_Conjuge.Text Else .Fields("DS_PROFISSAO_CONJUGE").Value = DBNull.Value
                If Trim(txt_Empresa_Conjuge.Text) <> "" Then .Fields("DS_EMPRESA_CONJUGE").Value = txt_Empresa_Conjuge.Text Else .Fields("DS_EMPRESA_CONJUGE").Value = DBNull.Value
                If IsNumeric(txt_Cidade_Trabalho_Conjuge.Text) Then .Fields("CD_CIDADE_TRABALHO_CONJUGE").Value = txt_Cidade_Trabalho_Conjuge.Text Else .Fields("CD_CIDADE_TRABALHO_CONJUGE").Value = DBNull.Value
                If Trim(txt_CEP_Trabalho_Conjuge.Text) <> "" Then .Fields("NR_CEP_TRABALHO_CONJUGE").Value = txt_CEP_Trabalho_Conjuge.Text Else .Fields("NR_CEP_TRABALHO_CONJUGE").Value = DBNull.Value
                If Trim(txt_Endereco_Trabalho_Conjuge.Text) <> "" Then .Fields("DS_ENDERECO_TRABALHO_CONJUGE").Value = txt_Endereco_Trabalho_Conjuge.Text Else .Fields("DS_ENDERECO_TRABALHO_CONJUGE").Value = DBNull.Value
                If Trim(txt_Complemento_Trabalho_Conjuge.Text) <> "" Then .Fields("DS_COMPLEMENTO_TRABALHO_CONJUGE").Value = txt_Complemento_Trabalho_Conjuge.Text Else .Fields("DS_COMPLEMENTO_TRABALHO_CONJUGE").Value = DBNull.Value
                If Trim(txt_Bairro_Trabalho_Conjuge.Text) <> "" Then .Fields("DS_BAIRRO_TRABALHO_CONJUGE").Value = txt_Bairro_Trabalho_Conjuge.Text Else .Fields("DS_BAIRRO_TRABALHO_CONJUGE").Value = DBNull.Value
                If Trim(txt_NrDDD_Trabalho_Conjuge.Text) <> "" Then .Fields("NR_DDD_EMPRESA_CONJUGE").Value = txt_NrDDD_Trabalho_Conjuge.Text Else .Fields("NR_DDD_EMPRESA_CONJUGE").Value = DBNull.Value
                If Trim(txt_Telefone_Trabalho_Conjuge.Text) <> "" Then .Fields("NR_TELEFONE_EMPRESA_CONJUGE").Value = txt_Telefone_Trabalho_Conjuge.Text Else .Fields("NR_TELEFONE_EMPRESA_CONJUGE").Value = DBNull.Value
                If Trim(txt_Email_Conjuge.Text) <> "" Then .Fields("DS_EMAIL_CONJUGE").Value = txt_Email_Conjuge.Text Else .Fields("DS_EMAIL_CONJUGE").Value = DBNull.Value
                If Trim(txt_RG_Conjuge.Text) <> "" Then .Fields("NR_RG_CONJUGE").Value = txt_RG_Conjuge.Text Else .Fields("NR_RG_CONJUGE").Value = DBNull.Value
                If Trim(txt_CPF_Conjuge.Text) <> "" Then .Fields("NR_CPF_CONJUGE").Value = txt_CPF_Conjuge.Text Else .Fields("NR_CPF_CONJUGE").Value = DBNull.Value
                .Fields("VL_SALARIO_CONJUGE").Value = CDbl(txt_VlSalario_Conjuge.Text)
                .Fields("PR_DESCONTO_FINANCEIRO").Value = CDbl(txt_PrDesconto_Financeiro.Text)

                .Fields("X_ENVIAR_DOCUMENTO_XML_DUPLICATA_NFE").Value = cmb_Documento_Duplicata_Xml_Nfe.SelectedIndex
                .Fields("NR_TIPO_BAIRRO").Value = cmbTipoBairro.SelectedIndex
                .Fields("NR_TIPO_LOGRADOURO").Value = cmbTipoLogradouro.SelectedIndex
                .Fields("X_ENVIAR_DANFE_PDF").Value = cmb_Enviar_Danfe_PDF.SelectedIndex
                .Fields("X_ENVIAR_BOLETO_PDF").Value = cmb_Enviar_Boleto_PDF.SelectedIndex

                .Fields("X_ISENTO_PIS_COFINS").Value = cmb_IsentoPISCOFINS.SelectedIndex
                .Fields("X_ISENTO_ICMS").Value = cmb_IsentoICMS.SelectedIndex
                .Fields("X_DESCONTA_RETENCAO_TOTAL_NF").Value = cmb_Desconta_RetencaoNF.SelectedIndex
                .Fields("X_PERMITE_GERAR_REMESSA").Value = cmb_Permite_Gerar_Remessa_Boleto.SelectedIndex

                .Fields("NR_INDICADOR_INSC_ESTADUAL").Value = cmb_Indicador_Inscricao_Estadual.SelectedIndex
                .Fields("NR_TIPO_CLIENTE_SERVICO_COMUNICACAO").Value = cmb_Tipo_Cliente_Servico_Comunicacao.SelectedIndex

                If Trim(txtLocalidade.Text) <> "" Then .Fields("DS_CONJUGUE").Value = txt_Conjuge.Text Else .Fields("DS_CONJUGUE").Value = DBNull.Value
                If Trim(txt_Conjuge.Text) <> "" Then .Fields("DS_CONJUGUE").Value = txt_Conjuge.Text Else .Fields("DS_CONJUGUE").Value = DBNull.Value

                ' The update timestamp is written on every save, for inserts and edits alike.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                'Local Tomador da NFS (DANFSE) no cadastro do Cliente / Fornecedor.
                .Fields("NR_LOCAL_TOMADOR").Value = cmb_Local_Tomador.SelectedIndex

                'Bloqueio de venda com base em nota fiscal em aberto atrasada
                .Fields("X_BLOQUEAR_NF_VENDA").Value = cmbBloquearNFVenda.SelectedIndex

                'Tipo Ente Governamental no Cadastro de Cliente
                .Fields("NR_TIPO_ENTE_GOVERNAMENTAL").Value = cmbTipoEnteGovernamental.SelectedIndex

                ' Inside the With block, TbClientes and the leading dot refer to the same
                ' recordset.
                If IsNumeric(txtTipoLogradouro.Text) Then
                    TbClientes.Fields("CD_TIPO_LOGRADOURO_CIDASC").Value = txtTipoLogradouro.Text
                Else
                    TbClientes.Fields("CD_TIPO_LOGRADOURO_CIDASC").Value = DBNull.Value
                End If

                If lblTipoLogradouro.Text <> "" Then
                    TbClientes.Fields("DS_TIPO_LOGRADOURO_CIDASC").Value = lblTipoLogradouro.Text
                Else
                    TbClientes.Fields("DS_TIPO_LOGRADOURO_CIDASC").Value = DBNull.Value
                End If

                If IsNumeric(txtLocalidade.Text) Then
                    TbClientes.Fields("CD_LOCALIDADE_CIDASC").Value = txtLocalidade.Text
                Else
                    TbClientes.Fields("CD_LOCALIDADE_CIDASC").Value = DBNull.Value
                End If

                If lblLocalidade.Text <> "" Then
                    .Fields("DS_LOCALIDADE_CIDASC").Value = lblLocalidade.Text
                Else
                    TbClientes.Fields("DS_LOCALIDADE_CIDASC").Value = DBNull.Value
                End If

                If txtNomePropriedade.Text <> "" Then
                    TbClientes.Fields("DS_PROPRIEDADE_CIDASC").Value = txtNomePropriedade.Text
                Else
                    TbClientes.Fields("DS_PROPRIEDADE_CIDASC").Value = DBNull.Value
                End If

                If txtEmailCobranca.Text <> "" Then
                    TbClientes.Fields("DS_EMAIL_COBRANCA").Value = txtEmailCobranca.Text
                Else
                    TbClientes.Fields("DS_EMAIL_COBRANCA").Value = DBNull.Value
                End If

                'Tipo de Prestação e vínculo no cadastro de Clientes e Fornecedores
                .Fields("NR_MODO_PRESTACAO").Value = CInt(cmbModoPrestacao.SelectedItem.ToString().Split(" "c)(0))
                ' Each of these combo items starts with a numeric code followed by a space. An
                ' item reading "2 - text" stores 2. With no item selected, SelectedItem is Nothing
                ' and the call throws into the Catch.
                .Fields("NR_VINCULO_PRESTACAO").Value = CInt(cmbVinculoPrestacao.SelectedItem.ToString().Split(" "c)(0))

                'FOMENTO
                .Fields("NR_TIPO_FOMENTO_PRESTADOR").Value = cmbTipoFomentoPrestador.SelectedItem.ToString().Split(" "c)(0)

                ' The incentive fields store the leading token as text, without the CInt
                ' conversion used for the two fields above.
                .Fields("NR_TIPO_FOMENTO_TOMADOR").Value = cmbTipoFomentoTomador.SelectedItem.ToString().Split(" "c)(0)

                ' Update writes the row. For an insert, CD_ENTIDADE can be read from the recordset
                ' only after this call.
                .Update()
                ' Cnpj_Alterado can be True only on an update, because it requires a numeric code,
                ' so CLng on the label always sees digits. The statement runs after Update,
                ' outside the recordset.
                If Cnpj_Alterado Then CnBanco.Execute($"UPDATE TBL_ENTIDADES SET ID_CLIENTE_EDOC = NULL WHERE CD_ENTIDADE = {CLng(lbl_Cod.Text)}")
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' isGravando records that this save was an insert, which later decides between
            ' authorising payment forms and checking for existing accounting entries.
            Dim PossuiLancamentoContabil As Boolean
            Dim isGravando = False
            ' se estiver gravando e não existir codigo na entidade
            If Not IsNumeric(lbl_Cod.Text) Then

                ' pega o ultimo codigo:
                lbl_Cod.Text = TbClientes.Fields("CD_ENTIDADE").Value
                ' guarda a variavel para se estiver gravando (inserindo novo cliente ou fornecedor sem codigo) 
                ' ela entrar no If de criar conta
                isGravando = True
                ' The new key is copied into the code box and into Codigo_Pesquisado, so the
                ' reload below finds the record that was just created.
                txt_Codigo.Text = lbl_Cod.Text
                Codigo_Pesquisado = lbl_Cod.Text

                ' Only a foreign entity with an empty registry gets one here. Its code padded to
                ' 11 digits is stored through gerarCodigoInternacional; for example, code 57 gives
                ' "00000000057".
                If X_ESTRANGEIRA AndAlso String.IsNullOrWhiteSpace(Trim(txt_NrRegistro_Internacional.Text)) Then
                    'Necessário salvar a TbClientes para que ela trouxesse o "código" da entidade, pois, é pelo código da entidade que iremos gerar o estrangeiro
                    txt_NrRegistro_Internacional.Text = txt_Codigo.Text.PadLeft(11, "0"c)

                    ' caso tenha codigo internacional salva no cliente
                    Funcoes.gerarCodigoInternacional(CInt(txt_Codigo.Text), txt_NrRegistro_Internacional.Text)
                End If

                ' Localizar runs in both branches after Codigo_Pesquisado has been set, so the
                ' form shows the saved record.
                Localizar()

            Else
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            End If

            ' The productive unit is generated on every successful save, whether insert or update.
            Call GerarUnidadeProdutiva()

            PossuiLancamentoContabil = False
            If isGravando = True Then
                ' On insert, each code in the semicolon list is authorised for the new entity. For
                ' example, "1;4;7" makes three calls with 1, 4 and 7. A blank list is skipped. An
                ' empty element, such as from a trailing ";", makes CInt throw after the row is
                ' already saved.
                If Trim(Ds_Grupo_Formas_Pagamento_Financeiro) <> "" Then

                    Dim ArDs_Grupo_Formas_Pagamento_Financeiro() As String

                    ArDs_Grupo_Formas_Pagamento_Financeiro = Split(Ds_Grupo_Formas_Pagamento_Financeiro, ";")

                    For Y = 0 To (ArDs_Grupo_Formas_Pagamento_Financeiro.Count - 1)

                        Insere_Formas_Pagamento_Autorizadas(CInt(ArDs_Grupo_Formas_Pagamento_Financeiro(Y)), CInt(lbl_Cod.Text))

                    Next

                End If
            Else
                ' On update, it checks for accounting accounts linked to this entity. When none
                ' exist and duplicate entities are not allowed, it also looks for accounts with
                ' the same CPF/CNPJ.
                PossuiLancamentoContabil = RepositorioBaseEmpresarial.ObterInstancia.BuscarTodosPorQueryGerador(Of ContaContabil)(String.Format("CD_ENTIDADE = {0}", lbl_Cod.Text)).Any()

                If Not PossuiLancamentoContabil AndAlso Not Variaveis.X_Permitir_Entidade_Duplicada Then

                    ' Single quotes are doubled so the document text stays inside the SQL string
                    ' literal.
                    PossuiLancamentoContabil = RepositorioBaseEmpresarial.ObterInstancia.BuscarTodosPorQueryGerador(Of ContaContabil)(String.Format(" NR_CPFCNPJ ='{0}'", txt_NrCNPJ.Text.Replace("'", "''"))).Any()

                End If
            End If


            'Não reavaliar conta se já existir lançamentos contábeis
            If Verifica_Empresa_Gera_Conta_Ctb_Automatica() AndAlso (isGravando = True OrElse Not PossuiLancamentoContabil) Then
                ' A domestic entity's registry goes through Formata_RegistroInternacional, while a
                ' foreign one is passed unchanged.
                Dim prDoc_CPFCNPJ_sem_mascara = If(Not X_ESTRANGEIRA, Formata_RegistroInternacional(txt_NrRegistro_Internacional.Text), txt_NrRegistro_Internacional.Text)

                ' The configuration chooses between creating client and supplier accounts for the
                ' current company only or for every company. Both kinds are created in either
                ' case.
                If Not Variaveis.X_Criar_Conta_Contabil_Plano_Todas_Empresas Then
                    Gera_Conta_CTB_Clientes(txt_NrCNPJ.Text, txt_Entidade.Text, X_ESTRANGEIRA, txt_Codigo.Text, Variaveis.Codigo_Empresa, prDoc_CPFCNPJ_sem_mascara, False)
                    Gera_Conta_CTB_Fornecedor(txt_NrCNPJ.Text, txt_Entidade.Text, X_ESTRANGEIRA, txt_Codigo.Text, Variaveis.Codigo_Empresa, prDoc_CPFCNPJ_sem_mascara, False)
                Else
                    Gera_Conta_CTB_Clientes_Todas_Empresas(txt_NrCNPJ.Text, txt_Entidade.Text, X_ESTRANGEIRA, txt_Codigo.Text, prDoc_CPFCNPJ_sem_mascara)
                    Gera_Conta_CTB_Fornecedor_Todas_Empresas(txt_NrCNPJ.Text, txt_Entidade.Text, X_ESTRANGEIRA, txt_Codigo.Text, prDoc_CPFCNPJ_sem_mascara)
                End If
            Else
                ' When automatic accounts are off, or an existing entity already has entries, the
                ' generic client account routine is used instead.
                Gerar_Conta_CTB_Clientes_Diversos(Me, lbl_Cod.Text, X_ESTRANGEIRA)
            End If

            'Bloco manipulador de conta 43 - Faturamento antecipado
            If X_Gera_Conta_Adto Then Gerar_Conta_Corrente_Aditantamento(Cod_Conta_CTB_Adto_Cliente, lbl_Cod.Text, txt_Entidade.Text, True, False)

            Dim Rs_Email As New ADODB.Recordset
            With Rs_Email

                Mensagem = String.Empty
                ' Codigo_Pesquisado is set again to the saved code before a caller is notified.
                Codigo_Pesquisado = lbl_Cod.Text

                ' When the form was opened from another form, the saved code is written into that
                ' form's field and this form closes. Without a caller, only the status text is
                ' updated.
                If frm_Detalhamento <> "" Then

                    Select Case frm_Detalhamento
                        Case "frm_Ordem_Servico_Produtos"
                            frm_Ordem_Servico_Produtos.txt_Tecnico.Text = lbl_Cod.Text
                        Case "frm_Ordem_Servico_Servicos"
                            frm_Ordem_Servico_Servicos.txt_Tecnico.Text = lbl_Cod.Text
                        Case "frm_Requisicao_Servicos"
                            frm_Requisicao_Servicos.txt_Tecnico.Text = lbl_Cod.Text
                        Case "frm_Entidades_Pessoas_Autorizadas"
                            frm_Entidades_Pessoas_Autorizadas.txt_Pessoa_Autorizada.Text = lbl_Cod.Text
                    End Select

                    ' The shared lookup text is cleared before closing, so the calling form does
                    ' not act on stale input.
                    txt_DescCampo = ""
                    Me.Close()

                Else

                    frm_Principal.st_Status.Text = "Pronto."
                End If
            End With

        Catch ex As Exception

            'Cancelando Edição
            If TbClientes.State = ObjectStateEnum.adStateOpen AndAlso Not TbClientes.BOF AndAlso Not TbClientes.EOF Then TbClientes.CancelUpdate()

            ' The pending edit is cancelled only when the recordset is open and positioned on a
            ' record. Trata_Erros receives the message plus this method's name, and the method
            ' returns without rethrowing.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        Finally
            ' This runs on every exit path, including the early returns, and puts the save button
            ' back to its state on entry.
            btn_Salvar.Enabled = Statusbutton
        End Try
    End Sub
End Class
