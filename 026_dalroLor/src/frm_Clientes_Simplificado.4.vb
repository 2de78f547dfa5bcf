' Saves a customer record from a simplified registration form into DBO.TBL_ENTIDADES through the
' ADODB recordset TbClientes. Gravar first checks the fields, marking each failure on its control
' through the main form's ErrorProvider. For new records it also checks for a duplicate CNPJ/CPF,
' and it checks whether the chosen classification requires a state registration. If any error
' remains, it stops. Otherwise it opens an empty recordset for an insert, or reuses the loaded row
' for an edit, writes the fields and calls Update. It then reloads the form with Localizar and
' runs the follow-up steps: authorized payment forms, accounting accounts, the advance account,
' and passing the code back to a calling form.
Imports ADODB
Imports DevComponents.DotNetBar
Imports System.Data.Common
Imports System.Drawing.Text
Imports System.Reflection
Imports System.Math
Imports nMivorio.ViaCep
Imports System.ComponentModel
Imports Mivorio.SuporteOnline
Imports Mivorio.Empresarial.Bibliotecas
Imports nMivorio.ServicosBancarios
Imports Mivorio.Empresarial.Design.ViewModels
Imports calviFen.DeclaracaoImportacao
Imports Mivorio.Empresarial.IntegracaoDeskManager
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports Mivorio.Empresarial.Design
Imports System.Linq

Partial Public Class frm_Clientes_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the form into the entities table. The save button is disabled for the whole run and
    ''' restored in Finally, so a second click cannot start another save while this one is still
    ''' running.
    ''' </summary>
    Private Sub Gravar(Comando As Byte)
        ' Aux keeps the button's state from before this call. Finally restores exactly that state,
        ' whichever path the method leaves by.
        Dim Aux As Boolean
        Aux = btn_Salvar.Enabled
        btn_Salvar.Enabled = False
        Application.DoEvents()

        Try
            ' If the button was already disabled, nothing is saved, and Finally writes False back,
            ' leaving the button as it was.
            If Aux = False Then
                Exit Sub
            End If

            ' Sends a Tab keystroke so focus moves off the current control before the checks read
            ' the text boxes.
            SendKeys.Send("{TAB}")

            'Validar Campos 
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' None of these checks exits. Each one only records an error on its control, so every
            ' failure is collected and they are all judged together at Verifica_ErrorProvider.
            If Trim(txt_Entidade.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Razão Social do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_Fantasia.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Fantasia, "Nome Fantasia é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_NrCNPJ.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "Número do CNPJ/CPF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_CEP.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "Número do CEP é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' City, address number and DDD must be numeric, not merely filled in. For example,
            ' "S/N" in txt_Numero is rejected.
            If Not IsNumeric(txt_Cidade.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Código da Cidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_Endereco.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Endereco, "Descrição do Endereço é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_Bairro.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Bairro, "Descrição do Bairro é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Numero.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Numero, "Número do Endereço é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_DDD.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DDD, "DDD do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_Telefone.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Telefone, "Telefone do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The CEP must have at least 8 characters once the dash is removed. For example,
            ' "12345-67" becomes "1234567", which has 7 characters and is flagged.
            If Trim(txt_CEP.Text) <> "" Then
                If Len(Trim(Replace(txt_CEP.Text, "-", ""))) < 8 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "Número do CEP é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            If X_Classificacao_Obrigatorio = True Then
                If Not IsNumeric(txt_Classificacao.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "Classificação do Cliente é Obrigatório de Acordo com as Configurações.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Foreign customers get a fixed placeholder CNPJ. Provider_Erro is then called with an
            ' empty message on the same control that the empty-CNPJ check above may already have
            ' marked.
            If X_ESTRANGEIRA = True Then
                txt_NrCNPJ.Text = ("00.000.000/0000-00")
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_Email.Text) = "" Then
                If X_Obrigatorio_Informar_Email_Cadastro_Cliente = True Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Email, "Endereço de Email é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Calls the IE validation handler directly with a new CancelEventArgs, so the state
            ' registration is checked even if focus never left that field. Whether the handler
            ' sets Cancel is not read.
            Call txt_IE_Validating(Me, New CancelEventArgs())

            ' A non-numeric lbl_Cod means a new record, so the duplicate check runs only for
            ' inserts. On a duplicate the method just returns, and Finally re-enables the button.
            If Not IsNumeric(lbl_Cod.Text) Then
                If Verifica_CNPJ_CPF_Duplicado() = True Then
                    Exit Sub
                End If
            End If

            Dim Sql As String
            Sql = ""
            ' The classification code is joined straight into the SQL text. The IsNumeric guard
            ' means only numeric text reaches the query.
            If IsNumeric(txt_Classificacao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando se é Contribuinte."
                Application.DoEvents()

                'Testar se Cliente é Contribuinte
                Dim tbVer As New ADODB.Recordset
                With tbVer
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Sql = "SELECT X_CONTRIBUINTE FROM DBO.TBL_ENTIDADES_CLASSIFICACAO WHERE CD_CLASSIFICACAO = " & txt_Classificacao.Text
                    Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, tbVer, Sql)
                    Sql = String.Empty

                    If .RecordCount > 0 Then
                        ' A contributor classification needs a real IE. Both an empty IE and
                        ' "ISENTO" are rejected, which matters because an empty IE would otherwise
                        ' be saved as "ISENTO" further down.
                        If .Fields("X_CONTRIBUINTE").Value = True Then
                            If Trim(txt_IE.Text) = "" Or Trim(txt_IE.Text) = "ISENTO" Then
                                Provider_Erro(frm_Principal.ErrorProvider, txt_IE, "Inscrição Estadual é Obrigatório de Acordo com a Classificação.", ErrorIconAlignment.MiddleLeft)
                            End If
                        End If
                    End If

                    .Close()
                    tbVer = Nothing
                End With
            End If

            'Verificar se Existe Algum Erro de Validação

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", 48, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Dim Incluindo As Boolean

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia(False)

            With TbClientes

                ' Filtering on CD_ENTIDADE = 0 opens a recordset with the table's columns and no
                ' rows, which AddNew then builds on. For an edit with the recordset already open,
                ' the row already loaded in TbClientes is changed in place.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    Sql = "SELECT * FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = 0)"
                    .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Sql = String.Empty
                Else
                    If Not IsNumeric(lbl_Cod.Text) Then
                        .Close()
                        Sql = "SELECT * FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = 0)"
                        .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                        Sql = String.Empty
                    End If
                End If

                If Not IsNumeric(lbl_Cod.Text) Then
                    ' Creator user and branch are set only when inserting. CD_USUARIOAT, the user
                    ' of the last change, is set on every save.
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("CD_FILIAL").Value = Codigo_Filial
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                ' The billing-blocked flag is rewritten on every save, edits included, so it
                ' always follows the current setting.
                If X_Cliente_Simplificado_Bloquear_Vendas_Prazo = True Then
                    .Fields("X_FATURAMENTO_BLOQUEADO").Value = 1
                Else
                    .Fields("X_FATURAMENTO_BLOQUEADO").Value = 0
                End If

                If IsNumeric(txt_Vendedor.Text) Then
                    .Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
                Else
                    .Fields("CD_VENDEDOR").Value = DBNull.Value
                End If

                ' A payment form is filled in only when the field has no numeric value, which
                ' covers new rows and existing rows without one. The ORDER BY makes the lowest
                ' CD_FORMA_PAGAMENTO with CD_TIPO_PAGAMENTO = 0 the one chosen.
                If Not IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Forma Pagamento à Vista."
                    Application.DoEvents()

                    Dim Buscar_FPG As String
                    Buscar_FPG = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FORMA_PAGAMENTO", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_TIPO_PAGAMENTO = 0 ORDER BY CD_FORMA_PAGAMENTO", "", "")

                    If IsNumeric(Buscar_FPG) Then
                        .Fields("CD_FORMA_PAGAMENTO").Value = Buscar_FPG
                    Else
                        .Fields("CD_FORMA_PAGAMENTO").Value = DBNull.Value
                    End If
                End If

                .Fields("NR_CPFCNPJ").Value = txt_NrCNPJ.Text
                ' Stores the document number without its mask characters. For example,
                ' "12.345.678/0001-90" is stored as "12345678000190".
                .Fields("NR_CPFCNPJ_SEM_FORMATO").Value = Replace(Replace(Replace(txt_NrCNPJ.Text, ".", ""), "/", ""), "-", "")
                .Fields("DS_ENTIDADE").Value = txt_Entidade.Text
                .Fields("DS_FANTASIA").Value = txt_Fantasia.Text
                .Fields("NR_CEP").Value = txt_CEP.Text
                .Fields("CD_CIDADE").Value = txt_Cidade.Text
                ' Only the first 60 characters of the address are kept. For example, a
                ' 75-character address loses its last 15.
                .Fields("DS_ENDERECO").Value = Mid(txt_Endereco.Text, 1, 60)
                .Fields("DS_BAIRRO").Value = txt_Bairro.Text
                .Fields("X_CLIENTE").Value = 1
                .Fields("X_EXIBIR_HISTORICO_MOVIMENTACAO").Value = 0
                ' The update timestamp comes from the server date/time helper rather than the
                ' local clock.
                .Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)
                .Fields("X_ENVIAR_DANFE_PDF").Value = 1
                .Fields("X_ENVIAR_BOLETO_PDF").Value = 1
                .Fields("X_DESCONTA_RETENCAO_TOTAL_NF").Value = 0

                ' An empty IE is saved as "ISENTO".
                If Trim(txt_IE.Text) = "" Then
                    .Fields("NR_IE").Value = "ISENTO"
                Else
                    .Fields("NR_IE").Value = txt_IE.Text
                End If

                If Trim(txt_DDD.Text) <> "" Then
                    .Fields("NR_DDD").Value = txt_DDD.Text
                Else
                    .Fields("NR_DDD").Value = DBNull.Value
                End If
                If Trim(txt_DDD_Celular.Text) <> "" Then
                    .Fields("NR_DDD_CELULAR").Value = txt_DDD_Celular.Text
                Else
                    .Fields("NR_DDD_CELULAR").Value = DBNull.Value
                End If

                If Trim(txt_Telefone.Text) <> "" Then
                    .Fields("NR_TELEFONE").Value = txt_Telefone.Text
                Else
                    .Fields("NR_TELEFONE").Value = DBNull.Value
                End If
                If Trim(txt_Celular.Text) <> "" Then
                    .Fields("NR_CELULAR").Value = txt_Celular.Text
                Else
                    .Fields("NR_CELULAR").Value = DBNull.Value
                End If

                If Trim(txt_Email.Text) <> "" Then
                    .Fields("DS_EMAIL").Value = txt_Email.Text
                Else
                    .Fields("DS_EMAIL").Value = DBNull.Value
                End If

                If Trim(txt_Contato.Text) <> "" Then
                    .Fields("DS_CONTATO").Value = txt_Contato.Text
                Else
                    .Fields("DS_CONTATO").Value = DBNull.Value
                End If

                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_OBS").Value = txt_OBS.Text
                Else
                    .Fields("DS_OBS").Value = DBNull.Value
                End If

                If Trim(txt_Complemento.Text) <> "" Then
                    .Fields("DS_COMPLEMENTO").Value = txt_Complemento.Text
                Else
                    .Fields("DS_COMPLEMENTO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Numero.Text) Then
                    .Fields("NR_NUMERO").Value = txt_Numero.Text
                Else
                    .Fields("NR_NUMERO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Classificacao.Text) Then
                    .Fields("CD_CLASSIFICACAO").Value = txt_Classificacao.Text
                Else
                    .Fields("CD_CLASSIFICACAO").Value = DBNull.Value
                End If

                ' When the validity-days field is not numeric, 0 is written instead of null.
                If IsNumeric(txt_NrDias_Validade_Orcamento.Text) Then
                    .Fields("NR_DIAS_VALIDADE_ORCAMENTO").Value = txt_NrDias_Validade_Orcamento.Text
                Else
                    .Fields("NR_DIAS_VALIDADE_ORCAMENTO").Value = 0
                End If

                If IsNumeric(txt_Operadora_Celular.Text) Then
                    .Fields("CD_OPERADORA").Value = txt_Operadora_Celular.Text
                Else
                    .Fields("CD_OPERADORA").Value = DBNull.Value
                End If

                ' The birthday is written only when the text is a valid date. Otherwise the column
                ' keeps whatever value the row already has.
                If IsDate(txt_DtAniversario.Text) Then
                    .Fields("DT_ANIVERSARIO").Value = txt_DtAniversario.Text
                End If

                ' The combo's position is stored as the indicator value, so the order of its items
                ' must match the stored codes.
                .Fields("NR_INDICADOR_INSC_ESTADUAL").Value = cmb_Indicador_Inscricao_Estadual.SelectedIndex

                ' Writes the new or changed row to the database using the pessimistic lock opened
                ' above.
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            Incluindo = False

            ' For an insert, the new CD_ENTIDADE is read back from the recordset after Update.
            ' Either way, Localizar reloads the form from Codigo_Pesquisado.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = TbClientes.Fields("CD_ENTIDADE").Value
                Incluindo = True
                txt_Codigo.Text = lbl_Cod.Text
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            Else
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            End If

            'Formas de Pagamentos Autorizadas
            If Incluindo = True Then
                ' Authorized payment groups are added only for new customers. The setting is split
                ' on ";", so "1;3" gives two calls, and a trailing ";" also passes an empty piece.
                If Trim(Ds_Grupo_Formas_Pagamento_Financeiro) <> "" Then
                    Dim Vector_Grupo() As String
                    Dim i As Integer

                    Vector_Grupo = Split(Ds_Grupo_Formas_Pagamento_Financeiro, ";")

                    For i = 0 To Vector_Grupo.Count - 1
                        Call Insere_Formas_Pagamento_Autorizadas(Vector_Grupo(i), lbl_Cod.Text)
                    Next

                End If
            End If

            ' When automatic account generation is on, the accounting account is created for the
            ' current company or for all companies, depending on the parameter. Otherwise the
            ' generic customer-account routine runs instead.
            If Funcoes.Verifica_Empresa_Gera_Conta_Ctb_Automatica() Then 'Gerar Conta Contabil do CLiente Automaticamente 
                'Se o Parametro Estiver ATIVO, ela vai criar as contas em todas empresas 
                If X_Criar_Conta_Contabil_Plano_Todas_Empresas = False Then
                    Funcoes.Gera_Conta_CTB_Clientes(txt_NrCNPJ.Text, txt_Entidade.Text, X_ESTRANGEIRA, txt_Codigo.Text, Codigo_Empresa, "", False)
                Else
                    Funcoes.Gera_Conta_CTB_Clientes_Todas_Empresas(txt_NrCNPJ.Text, txt_Entidade.Text, X_ESTRANGEIRA, txt_Codigo.Text, "")
                End If
            Else
                Call Gerar_Conta_CTB_Clientes_Diversos(Me, lbl_Cod.Text, X_ESTRANGEIRA)
            End If

            ' The advance current account is created only when X_Gera_Conta_Adto is set, using
            ' Cod_Conta_CTB_Adto.
            If X_Gera_Conta_Adto Then Call Gerar_Conta_Corrente_Aditantamento(Cod_Conta_CTB_Adto, lbl_Cod.Text, txt_Entidade.Text, True, False)

            ' When this form was opened from another form, the saved code is copied into that
            ' form's txt_Tecnico. The orçamentos case assigns nothing. The form then clears
            ' txt_DescCampo and closes, skipping the "Pronto." status.
            If frm_Detalhamento <> "" Then
                Select Case frm_Detalhamento
                    Case "frm_Ordem_Servico_Produtos"
                        frm_Ordem_Servico_Produtos.txt_Tecnico.Text = lbl_Cod.Text
                    Case "frm_Ordem_Servico_Servicos"
                        frm_Ordem_Servico_Servicos.txt_Tecnico.Text = lbl_Cod.Text
                    Case "frm_Requisicao_Servicos"
                        frm_Requisicao_Servicos.txt_Tecnico.Text = lbl_Cod.Text
                    Case "frm_Orcamentos_Balcao"

                End Select

                txt_DescCampo = ""
                Me.Close()

                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception

            ' State 1 is adStateOpen. When the recordset is open and on a row, CancelUpdate
            ' discards the field changes not yet saved, so a failed save leaves no half-written
            ' edit pending on TbClientes.
            If TbClientes.State = 1 AndAlso Not TbClientes.BOF AndAlso Not TbClientes.EOF Then TbClientes.CancelUpdate()

            ' The error is reported through Trata_Erros together with this method's name and the
            ' form name.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            ' On every path past the early exit, Aux is True here, so the button becomes usable
            ' again even after a validation stop or an error.
            btn_Salvar.Enabled = Aux
        End Try
    End Sub

End Class
