' Prints the purchase declaration for a billing entry and handles lookups for the
' intermediary/payer and the obra, as well as the quick return of a confirmed entry. The report
' path runs from the button check, to an optional save, to print-sequence numbering, to rewriting
' the stored registration images, to filling a temp table, and then to opening the layout. Every
' query takes the entry code from lbl_Cod.Text and scopes it with Codigo_Empresa, Codigo_Filial
' and Codigo_Usuario. Lookup results come back through shared globals such as codigos_Pesquisados
' and Codigo_Pesquisado. Both the declaration and the quick return require _statusLancamento to be
' Confirmada.
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.BD.Tabelas.Armamento
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Design.Real
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Armamento
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

#Region "Relatórios"

    ''' <summary>
    ''' Unconfirmed entries get a warning and nothing is saved, numbered or printed.
    ''' </summary>
    Private Sub DeclaracaoDeCompra_Click(sender As Object, e As EventArgs) Handles btnDeclaracaoDeCompra.Click
        If _statusLancamento <> EStatusLancamento.Confirmada Then
            MessageBox.Show("Lançamento Pendente - Impossível emitir a Declaração de Compra", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        RelatorioDeclaracaoCompra()
    End Sub

    ''' <summary>
    ''' Order matters: the entry must exist, then get its sequence, then have images rewritten
    ''' before the temp table copies them, and only then is the report opened.
    ''' </summary>
    Private Sub RelatorioDeclaracaoCompra()
        Try
            ' A non-numeric code means the entry was never stored. Gravar(0) should assign one,
            ' and if the code is still non-numeric afterwards the method stops, because every
            ' later query inserts lbl_Cod.Text as a bare number.
            If Not (IsNumeric(lbl_Cod.Text)) Then

                Gravar(0) 'Salva as Informações
                If Not (IsNumeric(lbl_Cod.Text)) Then
                    Exit Sub
                End If

            Else
                ' For a stored entry, saving is offered only to users with the X_ALTERAR
                ' permission and only while btn_Editar is disabled.
                If (TbPermissoes.Fields("X_ALTERAR").Value = True) Then

                    If Not (btn_Editar.Enabled) Then
                        If (MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes) Then

                            Gravar(0) 'Salva as Informações

                        End If
                    End If
                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."

            ' DoEvents lets the status-bar message repaint before the database work blocks the UI
            ' thread.
            Application.DoEvents()
            ' Numbering runs before the report so the new sequence is already in
            ' TBL_NOTAS_FATURAMENTO when the layout reads it.
            GeraSequencialDeclaracao(lbl_Cod.Text)

            frm_Chamou = Me.Name & "_Conferencia"
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            'Seleciona Registros para Impressão
            Ds_Formula_Relatorio = "{SEL_NOTAS_FATURAMENTO.CD_LANCAMENTO} = " & lbl_Cod.Text

            ' GravarImagens writes to IM_COPIA_DOCUMENTO_IDENTIFICACAO and IM_COPIA_REGISTRO, the
            ' same columns the temp-table INSERT copies, so the images must be rewritten first.
            ConverterImagem(CInt(lbl_Cod.Text))
            PopularDadosTmpArmamentoDeclaracaoCompra()
            Centra_Relatorio("rel_Notas_Faturamento_Declaracao_Compra.lay", "Declaração de Compra", "Declaração de Compra", Nothing, "", 0)

        Catch ex As Exception
            ' Any exception in the steps above skips the rest, including opening the report, and
            ' the method name is reported.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Temp rows are keyed by entry, user, company and branch. Deleting that slice first stops a
    ''' reprint from duplicating rows and leaves other users' rows alone.
    ''' </summary>
    Private Sub PopularDadosTmpArmamentoDeclaracaoCompra()

        _bancoContexto.ExecutarComando($"DELETE FROM TMP_ARMAMENTO_DECLARACAO_COMPRA WHERE CD_LANCAMENTO = {lbl_Cod.Text} AND CD_USUARIO = {Codigo_Usuario} AND CD_EMPRESA = {Codigo_Empresa} AND CD_FILIAL = {Codigo_Filial}")


        Dim stringSqlInsertTmp As StringBuilder = New StringBuilder()

        stringSqlInsertTmp.AppendLine("INSERT INTO TMP_ARMAMENTO_DECLARACAO_COMPRA (CD_EMPRESA, CD_FILIAL, CD_USUARIO, CD_LANCAMENTO, CD_MATERIAL, CD_ITEM_MATERIAL, DS_REGISTRO, IM_COPIA_REGISTRO, IM_COPIA_DOCUMENTO_IDENTIFICACAO)")
        stringSqlInsertTmp.AppendLine("SELECT")
        stringSqlInsertTmp.AppendLine($"    {Codigo_Empresa} AS CD_EMPRESA,")
        stringSqlInsertTmp.AppendLine($"    {Codigo_Filial} AS CD_FILIAL,")
        stringSqlInsertTmp.AppendLine($"    {Codigo_Usuario} AS CD_USUARIO,")
        stringSqlInsertTmp.AppendLine("    ITEM.CD_LANCAMENTO,")
        stringSqlInsertTmp.AppendLine("    ITEM.CD_MATERIAL,")
        stringSqlInsertTmp.AppendLine("    ITEM.CD_ITEM AS CD_ITEM_MATERIAL,")
        stringSqlInsertTmp.AppendLine("    ARMA.DS_REGISTRO,")
        stringSqlInsertTmp.AppendLine("    ARMA.IM_COPIA_REGISTRO,")
        stringSqlInsertTmp.AppendLine("    ARMA.IM_COPIA_DOCUMENTO_IDENTIFICACAO")
        stringSqlInsertTmp.AppendLine("FROM SEL_NOTAS_FATURAMENTO AS CABECALHO")
        stringSqlInsertTmp.AppendLine("INNER JOIN TBL_NOTAS_FATURAMENTO_ITENS AS ITEM ON CABECALHO.CD_LANCAMENTO = ITEM.CD_LANCAMENTO")
        stringSqlInsertTmp.AppendLine("INNER JOIN TBL_MATERIAIS AS MATERIAL ON ITEM.CD_MATERIAL = MATERIAL.CD_MATERIAL")
        ' The LEFT JOIN keeps items that have no matching registration, with null registration
        ' columns. Materials whose CD_CONTROLE_ARMAMENTO is 2 match only the registration stored
        ' on the item. Any other material matches every registration of the same client for that
        ' material, so a client with two registrations for one material yields two temp rows for
        ' that item.
        stringSqlInsertTmp.AppendLine("LEFT JOIN TBL_REGISTRO_ARMAMENTO AS ARMA ON ")
        stringSqlInsertTmp.AppendLine("    ARMA.CD_CLIENTE = CABECALHO.CD_CLIENTE")
        stringSqlInsertTmp.AppendLine("    AND (")
        stringSqlInsertTmp.AppendLine("        (MATERIAL.CD_CONTROLE_ARMAMENTO = 2 AND ARMA.CD_CODIGO = ITEM.CD_REGISTRO_ARMAMENTO_CD_CODIGO)")
        stringSqlInsertTmp.AppendLine("        OR")
        stringSqlInsertTmp.AppendLine("        (MATERIAL.CD_CONTROLE_ARMAMENTO <> 2 AND ARMA.CD_MATERIAL = ITEM.CD_MATERIAL)")
        stringSqlInsertTmp.AppendLine("    )")
        stringSqlInsertTmp.AppendLine("WHERE ")
        stringSqlInsertTmp.AppendLine($"    CABECALHO.CD_LANCAMENTO = {lbl_Cod.Text}")
        stringSqlInsertTmp.AppendLine($"    AND CABECALHO.CD_EMPRESA = {Codigo_Empresa}")
        stringSqlInsertTmp.AppendLine($"    AND CABECALHO.CD_FILIAL = {Codigo_Filial}")

        _bancoContexto.ExecutarComando(stringSqlInsertTmp.ToString)

    End Sub

    ''' <summary>
    ''' Loads the entry's registrations, decodes each stored image and writes it back through a
    ''' Bitmap using GravarImagens. Its own Try means a failure here is reported but the report
    ''' still continues.
    ''' </summary>
    Private Sub ConverterImagem(codigoLancamento As Integer)
        Try
            Dim _repArmamento As New BuscarDadosRegistroArmamento(RepositorioBaseEmpresarial.ObterInstancia, Codigo_Filial, Codigo_Empresa)
            Dim listRegistroArmamento = New List(Of RegistroArmamento)()
            ' First throws when the entry has no items, and the local Catch handles it. The
            ' control type of the first material row returned picks the join used for every item.
            Dim MaterialArmamento = _bancoContexto.ExecutarComando(Of Material)(ObterSqlValidacaoMunicao(codigoLancamento)).First
            Dim armamentos = _bancoContexto.ExecutarComando(Of RegistroArmamento)(ObterSqlRegistroArmamaentos(codigoLancamento, MaterialArmamento.CodigoControleArmamento)).ToList

            For Each Armamento As RegistroArmamento In armamentos
                ' When ImgRegistro is WMF, the whole registration is skipped, so its
                ' identification image is not rewritten either.
                If Not UtilitarioImagem.IsWMFImage(Armamento.ImgRegistro) Then 'Incluído o tratamento, estava dando erro em imagens .wmf
                    listRegistroArmamento.Add(Armamento)
                End If
            Next

            For Each Armamento As RegistroArmamento In listRegistroArmamento
                Dim Img As Image = Nothing
                If Not Armamento.ImgDocumentoIdentificacao Is Nothing Then
                    ' GDI+ needs the source stream open for the life of an Image, so the Bitmap
                    ' copy is built and saved while ms is still undisposed.
                    Using ms = New MemoryStream(Armamento.ImgDocumentoIdentificacao)
                        Img = System.Drawing.Image.FromStream(ms)
                        Using Img
                            Using ImgBitmap As New System.Drawing.Bitmap(Img)
                                _repArmamento.GravarImagens(ImgBitmap, Armamento.Codigo, "IM_COPIA_DOCUMENTO_IDENTIFICACAO")
                            End Using
                        End Using
                    End Using
                End If

                If Not Armamento.ImgRegistro Is Nothing Then
                    Using ms = New MemoryStream(Armamento.ImgRegistro)
                        Img = System.Drawing.Image.FromStream(ms)
                        Using Img
                            Using ImgBitmap As New System.Drawing.Bitmap(Img)
                                _repArmamento.GravarImagens(ImgBitmap, Armamento.Codigo, "IM_COPIA_REGISTRO")
                            End Using
                        End Using
                    End Using
                End If
            Next

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Returns only registration codes and always joins on the item's material, regardless of
    ''' control type.
    ''' </summary>
    Private Function ObterSqlRegistroArmamaentosIds(codigoLancamento As Integer) As String
        Dim stringSql As StringBuilder = New StringBuilder()
        stringSql.AppendLine("SELECT A.CD_CODIGO ")
        stringSql.AppendLine("FROM SEL_NOTAS_FATURAMENTO AS N")
        stringSql.AppendLine("JOIN TBL_NOTAS_FATURAMENTO_ITENS AS I ON I.CD_LANCAMENTO = N.CD_LANCAMENTO")
        stringSql.AppendLine("JOIN TBL_REGISTRO_ARMAMENTO AS A ON A.CD_CLIENTE = N.CD_CLIENTE AND A.CD_MATERIAL = I.CD_MATERIAL")
        stringSql.AppendLine($"WHERE N.CD_LANCAMENTO = {codigoLancamento}")
        Return stringSql.ToString()
    End Function

    ''' <summary>
    ''' When tipoArmamento is 2, the join uses the item's CD_REGISTRO_ARMAMENTO; for any other value
    ''' it uses the item's CD_MATERIAL. Both branches filter on the client of the entry.
    ''' </summary>
    Private Function ObterSqlRegistroArmamaentos(codigoLancamento As Integer, tipoArmamento As Integer) As String
        Dim stringSql As StringBuilder = New StringBuilder()
        stringSql.AppendLine("SELECT A.* ")
        stringSql.AppendLine("FROM SEL_NOTAS_FATURAMENTO AS N")
        stringSql.AppendLine("JOIN TBL_NOTAS_FATURAMENTO_ITENS AS I ON I.CD_LANCAMENTO = N.CD_LANCAMENTO")
        If tipoArmamento = 2 Then
            stringSql.AppendLine("JOIN TBL_REGISTRO_ARMAMENTO AS A ON A.CD_CLIENTE = N.CD_CLIENTE AND A.CD_MATERIAL = I.CD_REGISTRO_ARMAMENTO")
        Else
            stringSql.AppendLine("JOIN TBL_REGISTRO_ARMAMENTO AS A ON A.CD_CLIENTE = N.CD_CLIENTE AND A.CD_MATERIAL = I.CD_MATERIAL")
        End If
        stringSql.AppendLine($"WHERE N.CD_LANCAMENTO = {codigoLancamento}")

        Return stringSql.ToString()
    End Function

    ''' <summary>
    ''' Returns one material row per item of the entry, including items whose material has no
    ''' armament control.
    ''' </summary>
    Private Function ObterSqlValidacaoMunicao(codigoLancamento As Integer) As String
        Dim stringSql As StringBuilder = New StringBuilder()
        stringSql.AppendLine("SELECT MATERIAL.*")
        stringSql.AppendLine("FROM TBL_NOTAS_FATURAMENTO AS SEL")
        stringSql.AppendLine("    INNER JOIN TBL_NOTAS_FATURAMENTO_ITENS AS ITEM ON SEL.CD_LANCAMENTO = ITEM.CD_LANCAMENTO")
        stringSql.AppendLine("    INNER JOIN TBL_MATERIAIS AS MATERIAL ON ITEM.CD_MATERIAL = MATERIAL.CD_MATERIAL")
        stringSql.AppendLine($"WHERE SEL.CD_LANCAMENTO = {codigoLancamento}")

        Return stringSql.ToString()

    End Function

    ''' <summary>
    ''' Assigns a declaration print number only when at least one item's material has
    ''' CD_CONTROLE_ARMAMENTO above zero.
    ''' </summary>
    Private Sub GeraSequencialDeclaracao(codigo As String)
        Try
            Dim sqlCmd = New StringBuilder()

            sqlCmd.AppendLine("SELECT TBL_MATERIAIS.CD_CONTROLE_ARMAMENTO")
            sqlCmd.AppendLine("  FROM TBL_NOTAS_FATURAMENTO_ITENS")
            sqlCmd.AppendLine("  JOIN TBL_MATERIAIS ON TBL_MATERIAIS.CD_MATERIAL = TBL_NOTAS_FATURAMENTO_ITENS.CD_MATERIAL")
            sqlCmd.AppendLine($" WHERE CD_LANCAMENTO = {codigo}")
            sqlCmd.AppendLine("   AND TBL_MATERIAIS.CD_CONTROLE_ARMAMENTO > 0")

            ' existeArmamentos alone decides whether numbering happens, so an entry with no
            ' controlled items keeps a null sequence.
            Dim existeArmamentos = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Boolean)(sqlCmd.ToString)

            If existeArmamentos Then
                sqlCmd.Clear()
                ' The highest existing number is read across the whole TBL_NOTAS_FATURAMENTO with
                ' no company or branch filter, so the counter is shared by all rows of the table.
                sqlCmd.AppendLine("  SELECT TOP 1 COALESCE(NR_SEQUENCIAL_IMPRESSAO_ARMAMENTO, 0)")
                sqlCmd.AppendLine("    FROM TBL_NOTAS_FATURAMENTO")
                sqlCmd.AppendLine("   WHERE NR_SEQUENCIAL_IMPRESSAO_ARMAMENTO IS NOT NULL")
                sqlCmd.AppendLine("ORDER BY NR_SEQUENCIAL_IMPRESSAO_ARMAMENTO DESC")

                ' If the highest stored number is 41, this entry receives 42.
                Dim novoSeq As Integer = CInt(RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Int32)(sqlCmd.ToString)) + 1

                sqlCmd.Clear()
                sqlCmd.AppendLine("UPDATE TBL_NOTAS_FATURAMENTO")
                sqlCmd.AppendLine($"   SET NR_SEQUENCIAL_IMPRESSAO_ARMAMENTO = {novoSeq}")
                sqlCmd.AppendLine($" WHERE CD_LANCAMENTO = {codigo}")
                ' The IS NULL condition makes the number permanent. Reprinting an already numbered
                ' entry updates no row, and the 42 from the first print stays.
                sqlCmd.AppendLine("   AND NR_SEQUENCIAL_IMPRESSAO_ARMAMENTO IS NULL")

                RepositorioBaseEmpresarial.ObterInstancia.Query(sqlCmd.ToString)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "IntermediadorPagador"
    ''' <summary>
    ''' The lookup key simply forwards to the button handler, so keyboard and mouse share the same
    ''' search flow.
    ''' </summary>
    Private Sub txtIntermediadorPagador_KeyDown(sender As Object, e As KeyEventArgs) Handles txtIntermediadorPagador.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then 'pesquisa com f7
            btnIntermediadorPagador_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' An empty code clears the name label. Otherwise BuscarNome looks up DS_ENTIDADE in
    ''' TBL_ENTIDADES by CD_ENTIDADE.
    ''' </summary>
    Private Sub txtIntermediadorPagador_Validating(sender As Object, e As CancelEventArgs) Handles txtIntermediadorPagador.Validating
        If txtIntermediadorPagador.Text = "" Then
            lblIntermediadorPagador.Text = ""

        Else
            BuscarNome(txtIntermediadorPagador, lblIntermediadorPagador, "TBL_ENTIDADES", "DS_ENTIDADE", "CD_ENTIDADE", "")
        End If
    End Sub

    ''' <summary>
    ''' ChamarTelaPesquisaEntidades leaves the chosen code in the global codigos_Pesquisados.
    ''' </summary>
    Private Sub btnIntermediadorPagador_Click(sender As Object, e As EventArgs) Handles btnIntermediadorPagador.Click
        Try
            ChamarTelaPesquisaEntidades()
            ' In VB, comparing a String with Nothing is also true for an empty string, so both a
            ' cancelled search and an empty selection exit here.
            If codigos_Pesquisados = Nothing Then
                Exit Sub
            End If
            txtIntermediadorPagador.Text = codigos_Pesquisados
            If codigos_Pesquisados.Length > 0 Then
                BuscarNome(txtIntermediadorPagador, lblIntermediadorPagador, "TBL_ENTIDADES", "DS_ENTIDADE", "CD_ENTIDADE", "")
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
        End Try

    End Sub
#End Region

#Region "Obra"
    Private Sub txtObra_KeyDown(sender As Object, e As KeyEventArgs) Handles txtObra.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then 'pesquisa com f7
                btnObra_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Nome and Codigo_Pesquisado are reset before the dialog opens, so a stale value from an
    ''' earlier search cannot be mistaken for a new selection.
    ''' </summary>
    Private Sub btnObra_Click(sender As Object, e As EventArgs) Handles btnObra.Click
        Try
            frm_Nome = Me.Name
            Codigo_Pesquisado = Nothing
            Dim parametros = New ParametrosPesquisa()

            With parametros
                .tituloFormulario = "Pesquisa de Obras"
                .AdicionarColunaGrid("Codigo", "CD_OBRA", False, 300, True, False, DataGridViewContentAlignment.NotSet)
                .AdicionarColunaGrid("Descrição", "DS_OBRA", False, 1100, True, True, DataGridViewContentAlignment.NotSet)
                .tabelaPesquisa = "TBL_OBRAS"
                .sqlPesquisa = "SELECT CD_OBRA, DS_OBRA FROM TBL_OBRAS"
            End With

            Dim telaPesquisa = New frmPesquisaPadraoPraticagem(parametros, 0)
            telaPesquisa.ShowDialog()

            ' The dialog reports through the globals. The text box is filled only when
            ' codigos_Pesquisados is non-empty and Codigo_Pesquisado is above zero.
            If codigos_Pesquisados = Nothing Then
                Exit Sub
            ElseIf Codigo_Pesquisado > 0 Then
                txtObra.Text = codigos_Pesquisados
                BuscarNome(txtObra, lblObra, "TBL_OBRAS", "DS_OBRA", "CD_OBRA", "")
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtObra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtObra.KeyPress
        ' Numeros receives the typed character's code, and its return value replaces the
        ' keystroke, so the filtering rule lives in Numeros.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtObra_GotFocus(sender As Object, e As EventArgs) Handles txtObra.GotFocus
        ' ComFocus and SemFocus are paired on the same control and mode 1; the text passed here is
        ' the hint for the field.
        ComFocus(Me, txtObra, "Código da Obra.", 1)
    End Sub

    Private Sub txtObra_LostFocus(sender As Object, e As EventArgs) Handles txtObra.LostFocus
        SemFocus(Me, txtObra, 1)
    End Sub

    ''' <summary>
    ''' Mirrors the intermediary validation: an empty code clears lblObra, and anything else is
    ''' resolved against TBL_OBRAS.
    ''' </summary>
    Private Sub txtObra_Validating(sender As Object, e As CancelEventArgs) Handles txtObra.Validating
        Try

            If txtObra.Text = "" Then
                lblObra.Text = ""
            Else
                BuscarNome(txtObra,
                           lblObra,
                           "TBL_OBRAS",
                           "DS_OBRA",
                           "CD_OBRA",
                           "")
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Devolução rápida"

    Private Sub btnDevolucaoRapida_Click(sender As Object, e As EventArgs) Handles btnDevolucaoRapida.Click
        DevolucaoRapida()
    End Sub

    ''' <summary>
    ''' Does nothing unless the entry is confirmed, whether it is reached from the button or called
    ''' directly.
    ''' </summary>
    Private Sub DevolucaoRapida()
        If _statusLancamento <> EStatusLancamento.Confirmada Then
            Exit Sub
        End If

        ' A non-zero result is the number of a return entry already created from this code. The
        ' user is shown that number and no second return is started.
        Dim lancamentoId = _repositorioFaturamento.BuscarCodigoNotaImportada(Me.txt_Codigo.Text)
        If lancamentoId <> 0 Then
            Dim sb As StringBuilder = New StringBuilder()
            sb.Append(String.Format("Já Existe um Lançamento de Devolução!{0}", vbCrLf))
            sb.Append(String.Format("Lançamento Nr.: {0}.{1}", lancamentoId, vbCrLf))

            MessageBox.Show(sb.ToString(), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        ' Both globals are set before frm_Outras_Notas opens as an MDI child. The suffixed
        ' frm_Nome marks the quick-return path, and CodigoPesquisado carries the source entry
        ' code.
        frm_Nome = $"{Name}_DevolucaoRapida"
        CodigoPesquisado = txt_Codigo.Text

        CentraMDIFilho(frm_Principal, frm_Outras_Notas, 1)
    End Sub

#End Region


    ''' <summary>
    ''' The button and its separator are shown only for confirmed entries. Because this reads
    ''' _statusLancamento, that field must be updated before ed_Status.Text changes, or the
    ''' visibility will lag one change behind.
    ''' </summary>
    Private Sub ed_Status_TextChanged(sender As Object, e As EventArgs) Handles ed_Status.TextChanged
        ToolStripSeparator13.Visible = _statusLancamento = EStatusLancamento.Confirmada
        btnDevolucaoRapida.Visible = _statusLancamento = EStatusLancamento.Confirmada
    End Sub


End Class
