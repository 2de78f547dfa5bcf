' Maintains one record of TBL_FINANCEIRO_CARTEIRA through the form's toolbar. Controla_Botoes sets
' the buttons and whether fields can be edited, from the permission flags in TbPermissoes and a
' mode code. Edit, cancel, delete and report all go back through Controla_Botoes, Localizar or
' Novo. Saving copies the controls into the ADODB recordset TbCarteira and can embed a deposit PDF
' as Base64 text, then reloads the record. Browsing mode takes snapshots of the screen values so
' that Grava_Vetor_Dados_Tela can audit changes between two loads.
Imports System.IO

Partial Public Class frm_Carteira
    Inherits System.Windows.Forms.Form

#Region "Variaveis Globais ao Formulario"

'Variaveis para Auditoria de Tabelas

#End Region

#Region "Controles"

#End Region

#Region "Funçoes e Procedimentos"

#Region "Funções e Procedimentos Basicos do Formulário"

''' <summary>
''' Comando picks the mode: 1 is a new record, 3 is editing and 4 is browsing a loaded record; any
''' other value only updates the status text. If the user has none of the include, delete or alter
''' permissions, every mode is replaced by read-only, with New, Save, Edit and Delete all disabled.
''' </summary>
Private Sub Controla_Botoes(ByVal Comando As Byte)
    Try
        frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
        ' DoEvents lets the status label repaint before the rest of the work runs.
        System.Windows.Forms.Application.DoEvents()
        If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
            Call Habilita_Campo(2, Me)
            Me.btn_Novo.Enabled = False
            Me.btn_Salvar.Enabled = False
            Me.btn_Editar.Enabled = False
            Me.btn_Excluir.Enabled = False
        Else
            Select Case Comando
                Case 1
                    If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                        Call Habilita_Campo(1, Me)
                        Me.btn_Salvar.Enabled = True
                        Me.btn_Excluir.Enabled = True
                    Else
                        Call Habilita_Campo(2, Me)
                        Me.btn_Salvar.Enabled = False
                        Me.btn_Excluir.Enabled = False
                    End If
                    ' Each snapshot is resized to a single element, so the Length > 1 test in mode
                    ' 4 fails. The next browse therefore stores a baseline and does not audit it
                    ' against an older record's data.
                    ReDim Vetor_Dados_Atual(0)
                    ReDim Vetor_Dados_Anterior(0)
                    Me.btn_Novo.Enabled = False
                    Me.btn_Editar.Enabled = False
                    Me.btn_Cancelar.Enabled = True
                    ' X_ATIVO is saved as this combo's SelectedIndex, so a new record gets index 1
                    ' unless the user changes it.
                    Me.cmb_Ativo.SelectedIndex = 1
                    Me.txt_Carteira.Focus()
                    Call Formata_Campos()
                    frm_Principal.ErrorProvider.Clear()
                Case 3
                    ' There is no Else here, so a user without alter permission keeps the buttons
                    ' from the previous mode.
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        Call Habilita_Campo(1, Me)
                        Me.btn_Salvar.Enabled = True
                        Me.btn_Editar.Enabled = False
                        If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                            Me.btn_Excluir.Enabled = True
                        Else
                            Me.btn_Excluir.Enabled = False
                        End If
                        Me.btn_Cancelar.Enabled = True
                    End If
                Case 4
                    Call Habilita_Campo(2, Me)
                    If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                        Me.btn_Novo.Enabled = True
                    Else
                        Me.btn_Novo.Enabled = False
                    End If
                    Me.btn_Salvar.Enabled = False
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        Me.btn_Editar.Enabled = True
                    Else
                        Me.btn_Editar.Enabled = False
                    End If
                    Me.btn_Excluir.Enabled = False
                    Me.btn_Cancelar.Enabled = False
                    frm_Principal.ErrorProvider.Clear()
                    ' Example: the first browse after mode 1 finds Anterior with length 1, so
                    ' nothing is audited and the current values become the baseline. A later
                    ' browse after an edit passes both snapshots to Grava_Vetor_Dados_Tela, keyed
                    ' by lbl_Cod.
                    Me.Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                    If (Me.Vetor_Dados_Anterior.Length > 1) Then

                        Call Grava_Vetor_Dados_Tela(Me, "TBL_FINANCEIRO_CARTEIRA", Me.lbl_Cod.Text, Me.Vetor_Dados_Atual, Me.Vetor_Dados_Anterior)

                    End If
                    Me.Vetor_Dados_Anterior = Me.Vetor_Dados_Atual
            End Select
        End If
        frm_Principal.st_Status.Text = "Pronto."
    Catch ex As Exception
        Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try

End Sub

''' <summary>
''' When the user can alter records and Edit is disabled (a new or edited record is open), the user
''' is asked to save before the report opens.
''' </summary>
Private Sub Relatorio()
    Try
        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
            If Me.btn_Editar.Enabled = False Then
                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                    Call Gravar(0)
                End If
            End If
        End If
        frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
        System.Windows.Forms.Application.DoEvents()
        Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
        ' The record-selection formula takes every carteira whose code is above zero.
        Variaveis.Ds_Formula_Relatorio = "{SEL_FINANCEIRO_CARTEIRA.CD_CARTEIRA} > 0"
        Call Centra_Relatorio("rel_Carteira.lay", "RELAÇÃO DE CARTEIRAS CADASTRADAS.", "Relatório de Cateiras Cadastradas", Nothing, "", 0)
    Catch ex As Exception
        Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
End Sub

''' <summary>
''' The Edit button's state is checked first, so calling this while not allowed does nothing.
''' </summary>
Private Sub Alterar()
    Try
        If Me.btn_Editar.Enabled = False Then Exit Sub
        Call Controla_Botoes(3)
        ' Focus is requested only if Habilita_Campo left the field enabled.
        If Me.txt_Carteira.Enabled = True Then Me.txt_Carteira.Focus()
        SelecionarCarteiraUtilizacao()
        frm_Principal.st_Status.Text = "Pronto."
    Catch ex As Exception
        Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
End Sub

''' <summary>
''' A numeric code means the record exists, so it is reloaded through Localizar and unsaved edits
''' are dropped. With no code, the form is reset by Type_Cast and put back into new-record mode.
''' </summary>
Private Sub Cancelar()
    Try
        If IsNumeric(Me.lbl_Cod.Text) = True Then
            Codigo_Pesquisado = CLng(Me.lbl_Cod.Text)
            Call Localizar()
        Else
            Call Type_Cast(Me)
            Call Controla_Botoes(1)
        End If
    Catch ex As Exception
        Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
End Sub

''' <summary>
''' One button serves two cases: it deletes a saved record, or it abandons an unsaved one. Both
''' confirmations use DefaultButton2, so pressing Enter answers No.
''' </summary>
Private Sub Excluir()
    Try
        If Me.btn_Excluir.Enabled = False Then Exit Sub
        frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
        System.Windows.Forms.Application.DoEvents()
        If IsNumeric(Me.lbl_Cod.Text) Then
            If MsgBox("Confirma Exclusão da Carteira : " & Me.txt_Carteira.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            Call Loading_Inicia(False)
            ' The WHERE clause is built from the code in lbl_Cod, which the IsNumeric test above
            ' has checked.
            Call Deleta_Dados("TBL_FINANCEIRO_CARTEIRA", "(CD_CARTEIRA = " & Me.lbl_Cod.Text & ")")

        Else
            If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

        End If
        ' Novo(2) clears the form after either a delete or an abandon.
        Call Novo(2)
        If Me.txt_Carteira.Enabled = True Then Me.txt_Carteira.Focus()
        frm_Principal.st_Status.Text = "Pronto."
    Catch ex As Exception
        Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
End Sub

''' <summary>
''' Order of steps: read the PDF, validate, open or reuse TbCarteira, add or edit, Update, get the
''' new key, link branches, reload. Any exception cancels the pending edit in Catch.
''' </summary>
Private Sub Gravar(ByVal Comando As Byte)

    Dim ArquivoConvertido As String = ""

    Try
        If Me.btn_Salvar.Enabled = False Then Exit Sub
        SendKeys.Send("{TAB}")

        If Not String.IsNullOrEmpty(Me.txtCaminhoArquivoCarteiraDeposito.Text) Then
            ' The PDF is read before validation. The result is empty when the file does not
            ' exist and Nothing when it cannot be read; the read error is reported inside the
            ' function and the save stops.
            ArquivoConvertido = ObterArquivoPdfConvertido()
            If ArquivoConvertido Is Nothing Then Exit Sub

        End If

        frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
        System.Windows.Forms.Application.DoEvents()
        ' Both required-field checks run before Verifica_ErrorProvider, so both empty fields are
        ' flagged in a single pass.
        If Trim(Me.txt_Carteira.Text) = "" Then
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Carteira, "Nome da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If
        If Trim(Me.txt_Abreviacao.Text) = "" Then
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Abreviacao, "Descrição da Abreviatura é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Exit Sub
        End If
        frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
        System.Windows.Forms.Application.DoEvents()
        Call Loading_Inicia(False)
        With TbCarteira
            Dim Sql As String = ""
            ' State 0 is ADO's closed state. The filter CD_CARTEIRA = 0 opens an empty recordset
            ' that is ready for AddNew, using a dynamic cursor (2) and pessimistic locking (2).
            If TbCarteira.State = 0 Then
                Sql = "SELECT * FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE (CD_CARTEIRA = 0)"
                .Open(Sql, , 2, 2, ADODB.CommandTypeEnum.adCmdUnspecified)
                Sql = String.Empty
            End If
            ' Without AddNew, the fields are written to whatever row TbCarteira is on, which must
            ' be the record shown on screen.
            If Not IsNumeric(Me.lbl_Cod.Text) Then
                .AddNew()
                ' CD_USUARIO records the creator only once; CD_USUARIOAT is overwritten on every
                ' save.
                .Fields("CD_USUARIO").Value = Codigo_Usuario
            End If
            .Fields("CD_USUARIOAT").Value = Codigo_Usuario
            .Fields("DS_CARTEIRA").Value = Me.txt_Carteira.Text
            .Fields("DS_ABREVIACAO").Value = Me.txt_Abreviacao.Text
            ' The flag columns store SelectedIndex, so the order of items in each combo decides
            ' the stored value; reordering items changes what existing rows mean.
            .Fields("X_IMPRIME_BOLETO").Value = Me.cmb_ImprimirBoleto.SelectedIndex
            .Fields("X_DUPLICATA").Value = Me.cmb_Duplicata.SelectedIndex
            .Fields("X_REMESSA_BOLETOS").Value = Me.cmb_Remessa_Boletos.SelectedIndex
            .Fields("X_SOMENTE_COMPRA").Value = Me.cmb_Exibir_Somente_Compra.SelectedIndex
            .Fields("X_SOMENTE_VENDA").Value = Me.cmb_Exibir_Somente_Venda.SelectedIndex
            .Fields("X_INTEGRACAO_PEDIDO_WEB").Value = Me.cmb_Integracao_web.SelectedIndex
            .Fields("X_BAIXAR_PARCELA_DEVOLUCAO").Value = Me.cmb_BaixarParcelaDevolucao.SelectedIndex
            .Fields("NR_VENCIMENTO_COBRANCA").Value = Me.cmb_Vencimento_Cobranca.SelectedIndex
            ' CDbl throws on an empty or non-numeric value, which sends control to Catch and
            ' cancels the update.
            .Fields("VL_MINIMO_PEDIDOS").Value = CDbl(Me.txt_VlMinimo_Pedidos.Text)
            .Fields("VL_MINIMO_ORCAMENTOS").Value = CDbl(Me.txt_VlMinimo_Orcamentos.Text)
            .Fields("X_ATIVO").Value = Me.cmb_Ativo.SelectedIndex
            .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
            .Fields("NR_PADRAO_VALOR_VENDA").Value = Me.cmb_Padrao_Valor_Venda.SelectedIndex
            .Fields("X_GERA_DDA").Value = Me.cmb_Gera_DDA.SelectedIndex
            .Fields("X_UTILIZA_CC_ENTIDADE").Value = Me.cmb_Utiliza_CC_Entidade.SelectedIndex
            .Fields("DS_FORMA_PAGAMENTO_DDA").Value = Me.txt_FormaPagamentoDDA.Text
            .Fields("DS_CODIGOS_OCORRENCIAS_DDA").Value = Me.txt_CodigosOcorrenciasDDA.Text
            .Fields("X_EXIBIR_ABERTURA_FECHAMENTO_CAIXA").Value = Me.cmbExibirNoCaixa.SelectedIndex

            ' Example: index 1 with a path stores the Base64 text and the path; index 0 or an
            ' empty path sets only DS_PDF_DEPOSITO to null and leaves DS_NOME_ARQUIVO as it was.
            ' If the file was missing, ArquivoConvertido is "" and that empty text is stored.
            If (Me.cmbCarteiraDeposito.SelectedIndex = 1 And Not Me.txtCaminhoArquivoCarteiraDeposito.Text = "") Then
                .Fields("DS_PDF_DEPOSITO").Value = ArquivoConvertido
                .Fields("DS_NOME_ARQUIVO").Value = Me.txtCaminhoArquivoCarteiraDeposito.Text
            ElseIf (Me.cmbCarteiraDeposito.SelectedIndex = 0 Or Me.txtCaminhoArquivoCarteiraDeposito.Text = "") Then
                .Fields("DS_PDF_DEPOSITO").Value = DBNull.Value
            End If

            ' Optional codes that are not numeric are saved as database null instead of raising an
            ' error.
            If IsNumeric(Me.txt_Convenio.Text) Then
                .Fields("CD_CONVENIO").Value = Me.txt_Convenio.Text
            Else
                TbCarteira.Fields("CD_CONVENIO").Value = DBNull.Value
            End If

            If IsNumeric(Me.txt_Conta_Corrente.Text) Then
                .Fields("CD_CONTA_CORRENTE_DDA").Value = Me.txt_Conta_Corrente.Text
            Else
                .Fields("CD_CONTA_CORRENTE_DDA").Value = DBNull.Value
            End If


            If IsNumeric(Me.txt_Tipo_Servico.Text) Then
                .Fields("NR_TIPO_SERVICO_DDA").Value = Me.txt_Tipo_Servico.Text
            Else
                .Fields("NR_TIPO_SERVICO_DDA").Value = DBNull.Value
            End If

            If IsNumeric(Me.txt_ContaCorrenteFluxo.Text) Then
                .Fields("CD_CONTA_CORRENTE_FLUXO").Value = Me.txt_ContaCorrenteFluxo.Text
            Else
                .Fields("CD_CONTA_CORRENTE_FLUXO").Value = DBNull.Value
            End If
            ' The movement code comes from the first two characters of the selected item, so an
            ' item starting with "25" gives 25. ValidarIndiceCboMovimento maps these codes back to
            ' combo positions.
            Dim nrCodigoMovimento As Integer = ToInteger(Strings.Left(Me.cboCodigoMovimento.SelectedItem, 2), 0)
            .Fields("NR_CODIGO_MOVIMENTO").Value = nrCodigoMovimento
            .Update()
        End With

        frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
        If Not IsNumeric(Me.lbl_Cod.Text) Then
            ' A new row's key is read only after Update, and the label then identifies the saved
            ' record for the following steps.
            Me.lbl_Cod.Text = Busca_Identity("TBL_FINANCEIRO_CARTEIRA")
        End If
        Codigo_Pesquisado = CLng(Me.lbl_Cod.Text)

        ' Linking branches needs the final key, so it has to come after the identity lookup.
        If exibeFiliaisPermitidas Then
            VincularFiliaisCarteiras(Codigo_Pesquisado)
        End If

        ' Localizar reloads the record from the database, so the screen shows the stored values.
        Call Localizar()
        frm_Principal.st_Status.Text = "Pronto."
    Catch ex As Exception
        ' CancelUpdate is called only when the recordset is open and on a row; calling it
        ' otherwise would raise a second error inside Catch.
        If TbCarteira.State = 1 AndAlso Not TbCarteira.BOF AndAlso Not TbCarteira.EOF Then TbCarteira.CancelUpdate()
        Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
End Sub

''' <summary>
''' The whole file is read into memory and encoded in one step. Base64 turns each 3 bytes into 4
''' characters, so a 300 KB PDF becomes about 400 KB of text in DS_PDF_DEPOSITO.
''' </summary>
Private Function ObterArquivoPdfConvertido() As String
    Dim FilePath As String = Me.txtCaminhoArquivoCarteiraDeposito.Text
    If System.IO.File.Exists(FilePath) Then
        Try

            Return Convert.ToBase64String(File.ReadAllBytes(FilePath))

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Return Nothing
        End Try
    End If
    Return ""
End Function

''' <summary>
''' Maps the movement codes 0, 9, 25 and 50 to combo indexes 0 to 3, reversing the two-character
''' parse used when saving. For example, 25 gives index 2.
''' </summary>
Private Function ValidarIndiceCboMovimento(NrCodigoMovimento As Integer)

    Dim Indice As Integer = 0

    If NrCodigoMovimento = 0 Then
        Return Indice
    ElseIf NrCodigoMovimento = 9 Then
        Indice = 1
        Return Indice
    ElseIf NrCodigoMovimento = 25 Then
        Indice = 2
        Return Indice
    ElseIf NrCodigoMovimento = 50 Then
        Indice = 3
        Return Indice

    End If

End Function

#End Region

#End Region

End Class
