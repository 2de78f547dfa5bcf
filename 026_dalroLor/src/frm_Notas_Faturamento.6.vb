' Private procedures of the billing-note form that print lot reports and labels for the current
' record, decide whether it may be edited or billed, discard edits, delete it, and read an NFS-e
' print link from stored HTML. The print routines all follow the same path: make sure the record
' is saved through Gravar, build a selection formula in Ds_Formula_Relatorio, set frm_Chamou, open
' the print configuration form, then call Centra_Relatorio. The current record is keyed by
' lbl_Cod.Text throughout. Status checks read the shared fields _statusLancamento,
' _statusLancamentoFicticio and _statusNfe, which Localizar is expected to refresh.
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.DBO
Imports System.Text

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

#Region "AGUARDANDO APROVAÇÃO"
#End Region

#Region "PROCEDURES PRIVADAS"

    ''' <summary>
    ''' Returns the text between the &lt;link_nfse&gt; tags in the stored NFS-e HTML, or an empty
    ''' string if the marker is not found. If an error is caught, it is reported and the function
    ''' returns Nothing.
    ''' </summary>
    Private Function ObterUrlImpressaoIPM(codigo As String) As String

        Try

            Dim inicio As Integer = 0
            Dim fim As Integer = 0

            Dim sql As New StringBuilder

            sql.AppendLine($"SELECT IM_HTML_NFSE FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = {CLng(codigo)}")

            ' The column holds raw bytes, so they are decoded as UTF-8 before the text search.
            Dim html As String = System.Text.Encoding.UTF8.GetString(RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Byte())(sql.ToString))

            If html.Contains("link_nfse") Then

                ' The 11 skips the opening tag "<link_nfse>" itself. For
                ' "..<link_nfse>abc</link_nfse>", the start index lands on "a" and the substring
                ' length is fim minus inicio, so the result is "abc".
                inicio = html.IndexOf("<link_nfse>") + 11
                fim = html.IndexOf("</link_nfse>")

                Return html.Substring(inicio, fim - inicio)

            End If

            Return ""

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Function

    ''' <summary>
    ''' Prints the analysis report for every lot linked to this note's items. Nothing is printed if
    ''' the note has no item with a lot code above zero.
    ''' </summary>
    Private Sub Relatorio_Laudo()

        Try

            ' A non-numeric code means the record has never been saved, so it is saved first. If
            ' the code is still not numeric afterwards, the save did not complete and printing
            ' stops.
            If IsNumeric(lbl_Cod.Text) = False Then

                Gravar(0)

                If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

            Else

                ' For an existing record, the user is offered a save only when they hold change
                ' permission and the edit button is disabled. The report therefore reflects any
                ' pending changes.
                If TbPermissoes.Fields.Item("X_ALTERAR").Value = True Then

                    If btn_Editar.Enabled = False Then

                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Gravar(0)
                        End If

                    End If

                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Filtro dos Lotes."

            ' DoEvents lets the status bar repaint before the database work blocks the UI thread.
            Application.DoEvents()

            Dim TbLotes_Selecao As New ADODB.Recordset

            Dim ms_sql As String

            With TbLotes_Selecao
                .ActiveConnection = CnBanco
                ' A client-side cursor is used so that RecordCount holds the real row count
                ' checked below.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ms_sql = "SELECT CD_LOTE FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = " & lbl_Cod.Text & " AND CD_LOTE > 0 "

                Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbLotes_Selecao, ms_sql)

                ms_sql = String.Empty

                If .RecordCount > 0 Then

                    ' The first lot starts the formula and each later lot is appended with OR.
                    ' Lots 5 and 8 give "{SEL_LOTES.CD_LOTE} = 5 OR {SEL_LOTES.CD_LOTE} = 8".
                    Ds_Formula_Relatorio = "{SEL_LOTES.CD_LOTE} = " & .Fields.Item("CD_LOTE").Value

                    .MoveNext()

                    Do While .EOF = False

                        Ds_Formula_Relatorio = Ds_Formula_Relatorio & " OR " & _
                                               "{SEL_LOTES.CD_LOTE} = " & .Fields.Item("CD_LOTE").Value

                        .MoveNext()

                    Loop

                Else

                    ' With no lots, the recordset is closed and the method leaves before any
                    ' report setup happens.
                    MsgBox("Nenhum Laudo a ser Impresso.", vbExclamation + vbOKOnly, My.Application.Info.Title)

                    .Close()
                    TbLotes_Selecao = Nothing

                    Exit Sub

                End If

                .Close()
                TbLotes_Selecao = Nothing
            End With

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."

            Application.DoEvents()

            ' The caller tag is set before the print configuration form opens, and its suffix
            ' tells the two print routines apart.
            frm_Chamou = Me.Name & "_Laudo"

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            Ds_Formula_Relatorio = Ds_Formula_Relatorio

            Call Centra_Relatorio("rel_Laudo_Analise.lay", "LOTES/LAUDO.", "Lotes/Laudo", Nothing, "", 0)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Fills a per-user temporary table with label rows and prints them. X_Volumes chooses the
    ''' volume layout, which adds one row per label and uses the note's volume count as the default
    ''' quantity.
    ''' </summary>
    Private Sub Relatorio_Etiqueta(X_Volumes As Boolean)

        Try

            If IsNumeric(lbl_Cod.Text) = False Then

                ' The same save-before-print guard as in Relatorio_Laudo, so the labels are built
                ' from saved data.
                Gravar(0)

                If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

            Else

                If TbPermissoes.Fields.Item("X_ALTERAR").Value = True Then

                    If btn_Editar.Enabled = False Then

                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Gravar(0)
                        End If

                    End If

                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."

            Application.DoEvents()

            ' Only this user's rows are cleared. Each run therefore starts from an empty label set
            ' without touching other users' rows.
            CnBanco.Execute("DELETE FROM DBO.TMP_NOTAS_FISCAIS_ETIQUETAS " & _
                            "WHERE CD_USUARIO = " & Codigo_Usuario)

            Dim Ws_Qtde As String = ""

            If X_Volumes = False Then

                Ws_Qtde = InputBox("Digite a Quantidade de Etiquetas : ", "Quantidade: ", "1")

            Else

                ' The default quantity is the volume count with no decimals, so 3.0 volumes
                ' suggests "3".
                Ws_Qtde = InputBox("Digite a Quantidade de Etiquetas : ", "Quantidade: ", Format(CDbl(txt_QtdeVolumes.Text), "#0"))

            End If

            ' A cancelled InputBox returns empty text, which fails IsNumeric and ends the method
            ' quietly, as does zero or a negative number.
            If IsNumeric(Ws_Qtde) = False Then Exit Sub
            If CDbl(Ws_Qtde) <= 0 Then Exit Sub

            ' Quantities above 9999 are refused before any rows are inserted.
            If CDbl(Ws_Qtde) > 9999 Then

                MsgBox("O Máximo de Etiquetas Permitida é [9999].", vbExclamation + vbOKOnly, My.Application.Info.Title)

                Exit Sub

            End If

            Call Loading_Inicia(False)

            Cursor.Current = Cursors.WaitCursor

            If X_Volumes = False Then

                ' Each pass copies every row the view returns for this note. A note with 3 item
                ' rows and a quantity of 2 therefore inserts 6 label rows.
                For i As Integer = 0 To CDbl(Ws_Qtde) - 1

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados das Etiquetas."

                    Application.DoEvents()

                    CnBanco.Execute("INSERT INTO DBO.TMP_NOTAS_FISCAIS_ETIQUETAS " & _
                                    "(CD_LANCAMENTO,     CD_USUARIO,         CD_ENTIDADE, DS_FANTASIA_ENTIDADE, NR_DDD_ENTIDADE, DS_ENTIDADE, NR_TELEFONE_ENTIDADE, CD_ITEM, CD_MATERIAL, DS_MATERIAL, DT_EMISSAO, NR_DOCUMENTO, DS_FILIAL, DS_LOGOMARCA_FILIAL, DS_ENDERECO_FILIAL, DS_BAIRRO_FILIAL, DS_LETRA_FILIAL, NR_CEP_FILIAL, NR_NUMERO_FILIAL, DS_COMPLEMENTO_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, DS_ENDERECO_ENTIDADE, DS_BAIRRO_ENTIDADE, DS_LETRA_ENTIDADE, NR_CEP_ENTIDADE, NR_NUMERO_ENTIDADE, DS_COMPLEMENTO_ENTIDADE, NR_CPFCNPJ_ENTIDADE, NR_IE_ENTIDADE, DS_CIDADE_ENTIDADE, DS_UF_ENTIDADE, DS_GRUPO, DS_SUBGRUPO)" & _
                                    "SELECT                                       CD_LANCAMENTO, " & Codigo_Usuario & ", CD_ENTIDADE, DS_FANTASIA_ENTIDADE, NR_DDD_ENTIDADE, DS_ENTIDADE, NR_TELEFONE_ENTIDADE, CD_ITEM, CD_MATERIAL, DS_MATERIAL, DT_EMISSAO, NR_DOCUMENTO, DS_FILIAL, DS_LOGOMARCA_FILIAL, DS_ENDERECO_FILIAL, DS_BAIRRO_FILIAL, DS_LETRA_FILIAL, NR_CEP_FILIAL, NR_NUMERO_FILIAL, DS_COMPLEMENTO_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, DS_ENDERECO_ENTIDADE, DS_BAIRRO_ENTIDADE, DS_LETRA_ENTIDADE, NR_CEP_ENTIDADE, NR_NUMERO_ENTIDADE, DS_COMPLEMENTO_ENTIDADE, NR_CPFCNPJ_ENTIDADE, NR_IE_ENTIDADE, DS_CIDADE_ENTIDADE, DS_UF_ENTIDADE, DS_GRUPO, DS_SUBGRUPO " & _
                                    "FROM DBO.SEL_NOTAS_FATURAMENTO_ETIQUETAS " & _
                                    "WHERE CD_LANCAMENTO = " & lbl_Cod.Text)

                Next

            Else

                ' TOP 1 inserts a single row per pass, so the row count equals the requested
                ' quantity. For example, 4 volumes gives 4 rows.
                For i As Integer = 0 To CDbl(Ws_Qtde) - 1

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados das Etiquetas."

                    Application.DoEvents()

                    CnBanco.Execute("INSERT INTO DBO.TMP_NOTAS_FISCAIS_ETIQUETAS " & _
                                    "(CD_LANCAMENTO,     CD_USUARIO,         CD_ENTIDADE, DS_FANTASIA_ENTIDADE, NR_DDD_ENTIDADE, DS_ENTIDADE, NR_TELEFONE_ENTIDADE, CD_ITEM, CD_MATERIAL, DS_MATERIAL, DT_EMISSAO, NR_DOCUMENTO, DS_FILIAL, DS_LOGOMARCA_FILIAL, DS_ENDERECO_FILIAL, DS_BAIRRO_FILIAL, DS_LETRA_FILIAL, NR_CEP_FILIAL, NR_NUMERO_FILIAL, DS_COMPLEMENTO_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, DS_ENDERECO_ENTIDADE, DS_BAIRRO_ENTIDADE, DS_LETRA_ENTIDADE, NR_CEP_ENTIDADE, NR_NUMERO_ENTIDADE, DS_COMPLEMENTO_ENTIDADE, NR_CPFCNPJ_ENTIDADE, NR_IE_ENTIDADE, DS_CIDADE_ENTIDADE, DS_UF_ENTIDADE, DS_GRUPO, DS_SUBGRUPO)" & _
                                    "SELECT  TOP 1                         CD_LANCAMENTO, " & Codigo_Usuario & ", CD_ENTIDADE, DS_FANTASIA_ENTIDADE, NR_DDD_ENTIDADE, DS_ENTIDADE, NR_TELEFONE_ENTIDADE, CD_ITEM, CD_MATERIAL, DS_MATERIAL, DT_EMISSAO, NR_DOCUMENTO, DS_FILIAL, DS_LOGOMARCA_FILIAL, DS_ENDERECO_FILIAL, DS_BAIRRO_FILIAL, DS_LETRA_FILIAL, NR_CEP_FILIAL, NR_NUMERO_FILIAL, DS_COMPLEMENTO_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, DS_ENDERECO_ENTIDADE, DS_BAIRRO_ENTIDADE, DS_LETRA_ENTIDADE, NR_CEP_ENTIDADE, NR_NUMERO_ENTIDADE, DS_COMPLEMENTO_ENTIDADE, NR_CPFCNPJ_ENTIDADE, NR_IE_ENTIDADE, DS_CIDADE_ENTIDADE, DS_UF_ENTIDADE, DS_GRUPO, DS_SUBGRUPO " & _
                                    "FROM DBO.SEL_NOTAS_FATURAMENTO_ETIQUETAS " & _
                                    "WHERE CD_LANCAMENTO = " & lbl_Cod.Text)

                Next

            End If

            Cursor.Current = Cursors.Default

            Call Loading_Fim(False)

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."

            Application.DoEvents()

            frm_Chamou = Me.Name & "_Etiqueta"

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report formula selects the temporary rows by note code. The layout file then
            ' depends on X_Volumes.
            Ds_Formula_Relatorio = "{TMP_NOTAS_FISCAIS_ETIQUETAS.CD_LANCAMENTO} = " & lbl_Cod.Text

            If X_Volumes = False Then

                Call Centra_Relatorio("rel_Etiqueta_Nota_Fiscal.lay", "ETIQUETA NOTA FISCAL.", "Etiqueta Nota Fiscal", Nothing, "", 0)

            Else

                Call Centra_Relatorio("rel_Etiqueta_Nota_Fiscal_Volumes.lay", "ETIQUETA NOTA FISCAL.", "Etiqueta Nota Fiscal - Volumes NF", Nothing, "", 0)

            End If

        Catch ex As Exception

            ' The wait cursor is reset here too, so a failed insert does not leave it stuck.
            Cursor.Current = Cursors.Default

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Puts the form into edit mode only after status, NFS-e cancellation, button state and
    ''' day-limit checks all pass.
    ''' </summary>
    Private Sub Alterar()

        Try

            ' Status-based blocks come first and show their own message.
            If Not IsPermitirAlterar() Then
                Exit Sub
            End If

            If IsNumeric(lbl_Cod.Text) Then

                ' For NFS-e series, the cancellation flag is read fresh from the database instead
                ' of from form state, and a cancelled NFS-e cannot be edited.
                If X_Serie_NFSE = True Then
                    
                    Atualizar_Menu_Status("Aguarde... Verificando Situação da NFS-e.")
                    
                    If CBool(Busca_Campo_Tabela(reflection.methodinfo.getcurrentmethod.name, me.name, "X_CANCELAMENTO_NFSE", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & lbl_Cod.Text, "" ,"")) = True Then

                        MsgBoxExclamation("Não é Possível Alterar uma NFS-e Cancelada.")

                        frm_Principal.st_Status.Text = "Pronto."

                        Exit Sub

                    End If
                    
                End If
                
            End If

            ' A disabled edit button means editing is not available in the form's current state,
            ' so the method stops silently.
            If btn_Editar.Enabled = False Then
                Exit Sub
            End If

            ' The check uses the record's registration date and stops the edit when it returns
            ' False.
            If Not Verifica_Dias_Alterar_Dados(Me, lbl_DtCadastro.Text) Then
                Exit Sub
            End If

            ' Mode 3 is applied only once every check above has passed.
            Call Controla_Botoes(3)

            If txt_Codigo.Enabled = True Then
                txt_Codigo.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call TratarException(ex, Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Combines the shared blocking reasons with two edit-only ones, Faturada and Importada. The
    ''' shared reasons win: an Inutilizada note reports "Inutilizada" even if it is also Faturada.
    ''' </summary>
    Public Function IsPermitirAlterar() As Boolean

        Dim complemento As String = ValidacoesPermitirComum()

        If String.IsNullOrWhiteSpace(complemento) Then
            
            ' A note with status Faturada yields "Não é possível Alterar uma Nota Fiscal
            ' 'Faturada'!" and returns False.
            If _statusLancamento = Enums.Faturamento.EStatusLancamento.Faturada Then
                complemento = "Faturada"
            ElseIf _statusLancamento = Enums.Faturamento.EStatusLancamento.Importada Then
                complemento = "Importada"
            End If

        End If

        Return IsPermitirValido("Não é possível Alterar uma Nota Fiscal '{0}'!", complemento)

    End Function

    ''' <summary>
    ''' Billing is blocked only by the shared reasons, so a Faturada or Importada note is not
    ''' blocked here.
    ''' </summary>
    Private Function IsPermitirFaturar() As Boolean

        Return IsPermitirValido("Não é possível Faturar uma Nota Fiscal '{0}'!", ValidacoesPermitirComum())

    End Function

    ''' <summary>
    ''' Returns the first blocking reason by precedence (Inutilizada, then Cancelada, then either
    ''' Denegada code), or an empty string when nothing blocks.
    ''' </summary>
    Private Function ValidacoesPermitirComum() As String

        Dim retorno As String = ""

        ' Inutilizada is read from the fictitious launch status. The other two reasons come from
        ' the NFe status.
        If _statusLancamentoFicticio = Enums.Faturamento.EStatusLancamento.Inutilizada Then

            retorno = "Inutilizada"

        ElseIf _statusNfe = Enums.Faturamento.EStatusNfe.Cancelada Then

            retorno = "Cancelada"

        ElseIf {Enums.Faturamento.EStatusNfe.Denegada301, Enums.Faturamento.EStatusNfe.Denegada302}.Contains(_statusNfe) Then

            retorno = "Denegada"

        End If

        Return retorno

    End Function

    ''' <summary>
    ''' Shows the formatted message only when a reason exists. It returns True for an empty or
    ''' whitespace reason, which means allowed.
    ''' </summary>
    Private Function IsPermitirValido(mensagem As String, complemento As String) As Boolean

        If Not String.IsNullOrWhiteSpace(complemento) Then
            MsgBoxExclamation(String.Format(mensagem, complemento))
        End If

        Return String.IsNullOrWhiteSpace(complemento)

    End Function

    ''' <summary>
    ''' Discards pending edits. A saved record is reloaded from the database, while an unsaved one
    ''' is handled by Type_Cast and button mode 1.
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(lbl_Cod.Text) = True Then

                ' Localizar reads the code from Codigo_Pesquisado, so it must be set first.
                Codigo_Pesquisado = CLng(lbl_Cod.Text)

                Localizar()

            Else

                Call Type_Cast(Me)

                Controla_Botoes(1)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Deletes the current note and its dependent data after several guards. For an unsaved record
    ''' it only asks to discard the entry, and both paths end by calling Novo(2).
    ''' </summary>
    Private Sub Excluir()

        Try

            If btn_Excluir.Enabled = False Then Exit Sub

            ' The method exits without a message when this call returns True for the company,
            ' branch and emission date.
            If Funcoes.Get_Situacao_Periodo_Contabil_Fiscal(CInt(Codigo_Empresa), CInt(ed_Filial.Text), txt_DtEmissao.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."

            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) = True Then

                ' The default button is No, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do Lançamento de Venda Número : " & lbl_Cod.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

                Codigo_Pesquisado = CLng(lbl_Cod.Text)

                ' The record is reloaded so the status check below uses current database values
                ' rather than what the form showed.
                Call Localizar()

                If {Enums.Faturamento.EStatusLancamento.Faturada, Enums.Faturamento.EStatusLancamento.Importada}.Contains(_statusLancamento) Then

                    Call MsgBox("ATENÇÃO! STATUS DO LANÇAMENTO NÃO PERMITE EXCLUSÃO!", vbExclamation + vbOKOnly, My.Application.Info.Title)

                    Exit Sub

                Else

                    frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."

                    Application.DoEvents()

                    ' Links to other records are removed first. The agricultural and pesticide
                    ' rows go next, and the main note row is deleted last.
                    Call RemoverVinculosNotaVenda(CInt(lbl_Cod.Text), Me.Name, X_Regra_Pis_Cofins_CSLL)

                    Call Deleta_Dados("TBL_NOTAS_FATURAMENTO_INFORMACOES_AGROPECUARIAS", "(CD_LANCAMENTO = " & lbl_Cod.Text & ")")
                    Call Deleta_Dados("TBL_DEFENSIVOS_AGRICOLAS", "(CD_LANCAMENTO_NOTA = " & lbl_Cod.Text & ")")
                    Call Deleta_Dados("TBL_NOTAS_FATURAMENTO", "(CD_LANCAMENTO = " & lbl_Cod.Text & ")")

                    ' The note is also deleted through the NotaFacil service, but only when an
                    ' NFS-e configuration exists and its UtilizaApi value is 2.
                    If Not IsNothing(_configuracaoNfse) _
                        AndAlso _configuracaoNfse.UtilizaApi = 2 Then
                        Dim notaFacil As New Mivorio.Empresarial.Negocios.Integracoes.NotaFacil.NotaFiscalEmissaoServico(RepositorioBaseEmpresarial.ObterInstancia, Codigo_Empresa, Codigo_Filial, _configuracaoNfse)

                        notaFacil.DeletarNotaFiscal(lbl_Cod.Text)
                    End If

                End If

            Else

                ' No saved row exists yet, so only a confirmation to discard the entry is needed.
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

            End If

            ' The form is reset in both branches once deletion or discarding has been confirmed.
            Call Novo(2)

            If txt_Codigo.Enabled = True Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

End Class
