' Prints lab reports and labels for the billing entry on screen, and handles editing, cancelling,
' deleting and lot-field validation. Both print routines first make sure the entry is saved
' through Gravar. They then put a selection formula in Variaveis.Ds_Formula_Relatorio, set
' Variaveis.frm_Chamou, open frm_Configuracoes_Impressao and pass a layout file to
' Centra_Relatorio. Label printing first stages rows in a temporary table keyed by user. Alterar
' and any billing action go through IsPermitirAlterar or IsPermitirFaturar, which share
' ValidacoesPermitirComum and report refusals via IsPermitirValido. lbl_Cod.Text is the entry key
' throughout and is concatenated straight into SQL and report formulas.
Imports System.Reflection
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one OR-chained report selection formula covering every lot (CD_LOTE &gt; 0) on the
    ''' entry's items. For example, lots 5 and 9 give "{SEL_LOTES.CD_LOTE} = 5 OR
    ''' {SEL_LOTES.CD_LOTE} = 9".
    ''' </summary>
    Private Sub Relatorio_Laudo()

        Try

            ' A non-numeric code means the entry has no saved key yet, so Gravar is called and the
            ' routine stops unless a numeric code is then present.
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0, False)

                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else

                ' An entry that already has a code only prompts to save when the user holds
                ' X_ALTERAR and btn_Editar is disabled.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then Call Gravar(0, False)
                    End If
                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Filtro dos Lotes."
            ' DoEvents lets the status bar repaint before the blocking query runs.
            System.Windows.Forms.Application.DoEvents()

            Dim TbLotes As New ADODB.Recordset
            Dim texto_Sql As String

            With TbLotes
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' The code is inserted into the SQL text as is; the numeric checks above are what
                ' keep it a number here.
                texto_Sql = "SELECT CD_LOTE FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = " & lbl_Cod.Text & " AND CD_LOTE > 0 "
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbLotes, texto_Sql)
                texto_Sql = ""

                ' The first lot starts the formula with no OR and each later row appends " OR
                ' ..."; with no lots the user is warned and nothing is printed.
                If .RecordCount > 0 Then
                    Variaveis.Ds_Formula_Relatorio = "{SEL_LOTES.CD_LOTE} = " & .Fields("CD_LOTE").Value
                    .MoveNext()

                    While .EOF = False
                        Variaveis.Ds_Formula_Relatorio = Variaveis.Ds_Formula_Relatorio & " OR {SEL_LOTES.CD_LOTE} = " & .Fields("CD_LOTE").Value
                        .MoveNext()
                    End While

                Else
                    MsgBox("Nenhum Laudo a ser Impresso.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                    .Close()
                    TbLotes = Nothing
                    Exit Sub
                End If

                .Close()
            End With

            TbLotes = Nothing

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()

            Variaveis.frm_Chamou = Me.Name & "_Laudo"
            ' frm_Chamou is set before the print configuration form is shown, with the suffix
            ' "_Laudo" marking which print this is.
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            'Usando Filtro de Relatório
            Variaveis.Ds_Formula_Relatorio = Variaveis.Ds_Formula_Relatorio

            ' Centra_Relatorio is called with the formula built above still held in
            ' Variaveis.Ds_Formula_Relatorio.
            Call Centra_Relatorio("rel_Laudo_Analise.lay", "LOTES/LAUDO.", "Lotes/Laudo", Nothing, "", 0)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Produces labels by copying rows from SEL_NOTAS_FATURAMENTO_ETIQUETAS into
    ''' TMP_NOTAS_FISCAIS_ETIQUETAS once per requested label. X_Volumes chooses the prompt, how many
    ''' rows each pass copies, and the layout.
    ''' </summary>
    Private Sub Relatorio_Etiqueta(X_Volumes As Boolean)
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0, False)

                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else


                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then Call Gravar(0, False)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            System.Windows.Forms.Application.DoEvents()
            ' Only the current user's staged rows are deleted, so other users' rows stay. This
            ' runs before the quantity prompt, so cancelling still leaves the user's rows cleared.
            CnBanco.Execute("DELETE FROM DBO.TMP_NOTAS_FISCAIS_ETIQUETAS WHERE CD_USUARIO = " & Codigo_Usuario)
            Dim QtdEtiq As String = ""

            If X_Volumes = False Then
                QtdEtiq = InputBox("Digite a Quantidade de Etiquetas : ", "Quantidade: ", "1")
            Else
                QtdEtiq = InputBox("Digite a Quantidade de Volumes : ", "Quantidade: ", "1")
            End If

            ' An InputBox cancelled or left empty returns an empty string and exits here, as do
            ' zero, negative values and anything above 9999.
            If Not IsNumeric(QtdEtiq) Then Exit Sub
            If CDbl(QtdEtiq) <= 0 Then Exit Sub
            If CDbl(QtdEtiq) > 9999 Then
                MsgBox("O Máximo de Etiquetas Permitida é [9999].", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor

            If X_Volumes = False Then

                ' The count is CInt(quantity - 1), which rounds to even. Entering 3 runs i = 0 to
                ' 2 and copies all of the entry's item rows three times. Entering 2.5 gives
                ' CInt(1.5) = 2, so it also makes three passes.
                For i As Integer = 0 To CInt(CDbl(QtdEtiq) - 1)
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados das Etiquetas."
                    System.Windows.Forms.Application.DoEvents()
                    CnBanco.Execute("INSERT INTO DBO.TMP_NOTAS_FISCAIS_ETIQUETAS " &
                                    "(CD_LANCAMENTO,     CD_USUARIO,         CD_ENTIDADE, DS_FANTASIA_ENTIDADE, NR_DDD_ENTIDADE, DS_ENTIDADE, NR_TELEFONE_ENTIDADE, CD_ITEM, CD_MATERIAL, DS_MATERIAL, DT_EMISSAO, NR_DOCUMENTO, DS_FILIAL, DS_LOGOMARCA_FILIAL, DS_ENDERECO_FILIAL, " &
                                    "DS_BAIRRO_FILIAL, DS_LETRA_FILIAL, NR_CEP_FILIAL, NR_NUMERO_FILIAL, DS_COMPLEMENTO_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, DS_ENDERECO_ENTIDADE, DS_BAIRRO_ENTIDADE, DS_LETRA_ENTIDADE, NR_CEP_ENTIDADE, NR_NUMERO_ENTIDADE, DS_COMPLEMENTO_ENTIDADE, NR_CPFCNPJ_ENTIDADE, NR_IE_ENTIDADE, DS_CIDADE_ENTIDADE, DS_UF_ENTIDADE, DS_GRUPO, DS_SUBGRUPO)" &
                                    "SELECT                                       CD_LANCAMENTO, " & Codigo_Usuario & ", CD_ENTIDADE, DS_FANTASIA_ENTIDADE, NR_DDD_ENTIDADE, DS_ENTIDADE, NR_TELEFONE_ENTIDADE, CD_ITEM, CD_MATERIAL, DS_MATERIAL, DT_EMISSAO, NR_DOCUMENTO, DS_FILIAL, DS_LOGOMARCA_FILIAL, DS_ENDERECO_FILIAL, " &
                                    "DS_BAIRRO_FILIAL, DS_LETRA_FILIAL, NR_CEP_FILIAL, NR_NUMERO_FILIAL, DS_COMPLEMENTO_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, DS_ENDERECO_ENTIDADE, DS_BAIRRO_ENTIDADE, DS_LETRA_ENTIDADE, NR_CEP_ENTIDADE, NR_NUMERO_ENTIDADE, DS_COMPLEMENTO_ENTIDADE, NR_CPFCNPJ_ENTIDADE, NR_IE_ENTIDADE, DS_CIDADE_ENTIDADE, DS_UF_ENTIDADE, DS_GRUPO, DS_SUBGRUPO " &
                                    "FROM DBO.SEL_NOTAS_FATURAMENTO_ETIQUETAS WHERE CD_LANCAMENTO = " & lbl_Cod.Text)
                Next

            Else

                ' TOP 1 copies a single row per pass, so the volume count equals the number of
                ' labels however many items the entry has.
                For i As Integer = 0 To CInt(CDbl(QtdEtiq) - 1)
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados das Etiquetas."
                    System.Windows.Forms.Application.DoEvents()
                    CnBanco.Execute("INSERT INTO DBO.TMP_NOTAS_FISCAIS_ETIQUETAS " &
                                    "(CD_LANCAMENTO,     CD_USUARIO,         CD_ENTIDADE, DS_FANTASIA_ENTIDADE, NR_DDD_ENTIDADE, DS_ENTIDADE, NR_TELEFONE_ENTIDADE, CD_ITEM, CD_MATERIAL, DS_MATERIAL, DT_EMISSAO, NR_DOCUMENTO, DS_FILIAL, DS_LOGOMARCA_FILIAL, DS_ENDERECO_FILIAL, " &
                                    "DS_BAIRRO_FILIAL, DS_LETRA_FILIAL, NR_CEP_FILIAL, NR_NUMERO_FILIAL, DS_COMPLEMENTO_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, DS_ENDERECO_ENTIDADE, DS_BAIRRO_ENTIDADE, DS_LETRA_ENTIDADE, NR_CEP_ENTIDADE, NR_NUMERO_ENTIDADE, DS_COMPLEMENTO_ENTIDADE, NR_CPFCNPJ_ENTIDADE, NR_IE_ENTIDADE, DS_CIDADE_ENTIDADE, DS_UF_ENTIDADE, DS_GRUPO, DS_SUBGRUPO)" &
                                    "SELECT  TOP 1                         CD_LANCAMENTO, " & Codigo_Usuario & ", CD_ENTIDADE, DS_FANTASIA_ENTIDADE, NR_DDD_ENTIDADE, DS_ENTIDADE, NR_TELEFONE_ENTIDADE, CD_ITEM, CD_MATERIAL, DS_MATERIAL, DT_EMISSAO, NR_DOCUMENTO, DS_FILIAL, DS_LOGOMARCA_FILIAL, DS_ENDERECO_FILIAL, " &
                                    "DS_BAIRRO_FILIAL, DS_LETRA_FILIAL, NR_CEP_FILIAL, NR_NUMERO_FILIAL, DS_COMPLEMENTO_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, DS_ENDERECO_ENTIDADE, DS_BAIRRO_ENTIDADE, DS_LETRA_ENTIDADE, NR_CEP_ENTIDADE, NR_NUMERO_ENTIDADE, DS_COMPLEMENTO_ENTIDADE, NR_CPFCNPJ_ENTIDADE, NR_IE_ENTIDADE, DS_CIDADE_ENTIDADE, DS_UF_ENTIDADE, DS_GRUPO, DS_SUBGRUPO " &
                                    "FROM DBO.SEL_NOTAS_FATURAMENTO_ETIQUETAS WHERE CD_LANCAMENTO = " & lbl_Cod.Text)
                Next

            End If

            ' The wait cursor is reset here and in the Catch block, so an error while inserting
            ' does not leave it showing.
            Cursor.Current = Cursors.Default

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()

            Variaveis.frm_Chamou = Me.Name & "_Etiqueta"
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            'Usando Filtro de Relatório
            Variaveis.Ds_Formula_Relatorio = "{TMP_NOTAS_FISCAIS_ETIQUETAS.CD_LANCAMENTO} = " & lbl_Cod.Text

            ' Volume labels use their own layout and title; otherwise the item label layout is
            ' used.
            If X_Volumes = False Then
                Call Centra_Relatorio("rel_Etiqueta_Nota_Fiscal.lay", "ETIQUETA NOTA FISCAL.", "Etiqueta Nota Fiscal", Nothing, "", 0)
            Else
                Call Centra_Relatorio("rel_Etiqueta_Nota_Fiscal_Volumes.lay", "ETIQUETA NOTA FISCAL.", "Etiqueta Nota Fiscal - Volumes NF", Nothing, "", 0)
            End If

        Catch Ex As Exception
            Cursor.Current = Cursors.Default
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The guards run in order: status permission, NFS-e cancellation, edit button state and day
    ''' limit. Only after all of them pass does Controla_Botoes(3) switch the form.
    ''' </summary>
    Private Sub Alterar()
        Try
            If Not IsPermitirAlterar() Then Exit Sub

            If IsNumeric(lbl_Cod.Text) Then

                ' For an NFS-e series the X_CANCELAMENTO_NFSE flag is read from the stored entry,
                ' and a cancelled NFS-e blocks editing.
                If X_Serie_NFSE = True Then
                    Dim status = "Aguarde... Verificando Situação da NFS-e."
                    Atualizar_Menu_Status(status)

                    If Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "X_CANCELAMENTO_NFSE", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & lbl_Cod.Text, "", "") Then
                        MsgBox("Não é Possível Alterar uma NFS-e Cancelada.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                        frm_Principal.st_Status.Text = "Pronto."
                        Exit Sub
                    End If
                End If

            End If

            If btn_Editar.Enabled = False Then Exit Sub
            ' Verifica_Dias_Alterar_Dados is checked against the registration date shown in
            ' lbl_DtCadastro; a False result ends the edit attempt.
            If Not Verifica_Dias_Alterar_Dados(Me, lbl_DtCadastro.Text) Then Exit Sub

            Controla_Botoes(3)

            ValidarCliente()
            ' Unit price editing depends on the user's AlteraValorFaturamento flag, not on the
            ' form's edit state.
            txt_VlUnitario.Enabled = _usuario.AlteraValorFaturamento

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            TratarException(Ex, MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The common checks come first; only when they find nothing do Faturada or Importada give a
    ''' reason. An entry that is both Faturada and NFe Cancelada is therefore reported as
    ''' "Cancelada".
    ''' </summary>
    Public Function IsPermitirAlterar() As Boolean
        Dim complemento = ValidacoesPermitirComum()

        If String.IsNullOrWhiteSpace(complemento) Then
            If _statusLancamento = Enums.Faturamento.EStatusLancamento.Faturada Then
                complemento = "Faturada"
            ElseIf _statusLancamento = Enums.Faturamento.EStatusLancamento.Importada Then
                complemento = "Importada"
            End If
        End If

        Return IsPermitirValido("Não é possível Alterar uma Nota Fiscal '{0}'!", complemento)
    End Function

    ''' <summary>
    ''' Unlike IsPermitirAlterar, this has no Faturada or Importada check, so only the common
    ''' reasons block it.
    ''' </summary>
    Private Function IsPermitirFaturar() As Boolean
        Dim complemento = ValidacoesPermitirComum()
        Return IsPermitirValido("Não é possível Faturar uma Nota Fiscal '{0}'!", complemento)
    End Function

    ''' <summary>
    ''' Returns the first matching reason, or an empty string when none apply. The fictitious status
    ''' is checked first, then NFe Cancelada. NFe Inutilizada and Denegada are both reported as
    ''' "Denegada".
    ''' </summary>
    Private Function ValidacoesPermitirComum() As String
        Dim result = ""

        If _statusLancamentoFicticio = Enums.Faturamento.EStatusLancamento.Inutilizada Then
            result = "Inutilizada"

        ElseIf _statusNfe = Enums.Faturamento.EStatusNfe.Cancelada Then
            result = "Cancelada"

        ElseIf {Enums.Faturamento.EStatusNfe.Inutilizada, Enums.Faturamento.EStatusNfe.Denegada}.Contains(_statusNfe) Then
            result = "Denegada"
        End If

        Return result
    End Function

    ''' <summary>
    ''' Returns True only for a blank reason. Otherwise it shows the message with the reason filled
    ''' in, for example "Não é possível Faturar uma Nota Fiscal 'Cancelada'!", and returns False.
    ''' </summary>
    Private Function IsPermitirValido(ByVal mensagem As String, ByVal complemento As String) As Boolean
        If Not String.IsNullOrWhiteSpace(complemento) Then
            MsgBoxExclamation(String.Format(mensagem, complemento))
        End If

        Return String.IsNullOrWhiteSpace(complemento)
    End Function


    ''' <summary>
    ''' A saved entry is reloaded from the database via Codigo_Pesquisado and Localizar. An unsaved
    ''' one is cleared through Type_Cast and the buttons are reset with Controla_Botoes(1).
    ''' </summary>
    Private Sub Cancelar()
        Try

            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            Else
                Call Type_Cast(Me)
                Controla_Botoes(1)

                ' Currency data is reloaded after the reset only when _utilizaTalroLix is set.
                If _utilizaTalroLix Then
                    CarregarMoedaTalroLix()
                End If
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub
            ' A True result from Get_Situacao_Periodo_Contabil_Fiscal for the company, branch and
            ' issue date stops the deletion before any prompt.
            If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, ed_Filial.Text, txt_DtEmissao.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then
                If MsgBox("Confirma Exclusão do Lançamento de Venda Número : " & lbl_Cod.Text & "?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub

                Codigo_Pesquisado = lbl_Cod.Text
                ' Localizar runs before the status test, so the test sees the status loaded for
                ' this code.
                Localizar()

                ' Faturada and Importada entries cannot be deleted, even after the user has
                ' confirmed.
                If {Enums.Faturamento.EStatusLancamento.Faturada, Enums.Faturamento.EStatusLancamento.Importada}.Contains(_statusLancamento) Then
                    MsgBox("ATENÇÃO! STATUS DO LANÇAMENTO NÃO PERMITE EXCLUSÃO!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                    Exit Sub
                End If


                frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
                System.Windows.Forms.Application.DoEvents()

                ' Links are removed before the header row in TBL_NOTAS_FATURAMENTO is deleted.
                RemoverVinculosNotaVenda(lbl_Cod.Text, Me.Name, X_Regra_Pis_Cofins_CSLL)

                Call Deleta_Dados("TBL_NOTAS_FATURAMENTO", "(CD_LANCAMENTO = " & lbl_Cod.Text & ")")
            Else

                ' For an unsaved entry, deleting just asks for confirmation and then resets the
                ' form through Novo.
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub

            End If

            Call Novo(2, False)
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' TryParse leaves 0 when the text is blank or not a whole number, so an unreadable lot counts
    ''' as missing. The error icon is set only when the material uses lot control.
    ''' </summary>
    Private Sub ValidarCampoLote()
        Dim coMaterial, coLote As Integer

        Integer.TryParse(txt_Produto.Text, coMaterial)
        Integer.TryParse(txt_Lote.Text, coLote)

        If _loteServico.UsarControleLoteMaterial(coMaterial) AndAlso coLote = 0 Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Código do lote é obrigatório", Windows.Forms.ErrorIconAlignment.MiddleLeft)
        End If

    End Sub

End Class
