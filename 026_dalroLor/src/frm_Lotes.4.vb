' Loads, creates and copies lot records on this form through ADODB. Localizar reads the row whose
' key is in Codigo_Pesquisado from the SEL_LOTES view into the controls and leaves the shared
' TbLotes recordset open. Copiar_Registro duplicates the lot shown in lbl_Cod and its
' chemical-characteristic rows, puts the new identity into Codigo_Pesquisado and calls Localizar
' to display the copy. Novo resets the form and button state, optionally saving first through
' Gravar. Formata_Campos rewrites four numeric boxes in a uniform number format.
Imports ADODB
Partial Public Class frm_Lotes
    Inherits System.Windows.Forms.Form

    Private Sub Localizar()
        Try

            ' Zero means no key is pending, so the method returns before touching the form or the
            ' database.
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbLotes

                Dim vSql As String

                ' State 1 is adStateOpen; the shared recordset must be closed before it can be
                ' reopened with a new query.
                If .State = 1 Then
                    .Close()
                End If

                ' The key is concatenated as a number, so Codigo_Pesquisado must hold a numeric
                ' lot code.
                vSql = "SELECT * FROM DBO.SEL_LOTES WHERE (CD_LOTE = " & Codigo_Pesquisado & ")"
                ' TbLotes is not closed at the end of this method, so the record stays open after
                ' the fields are shown.
                .Open(vSql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                ' The key is cleared at once, so a later call without a new search stops at the
                ' zero check.
                Codigo_Pesquisado = 0

                vSql = ""

                ' With no matching row, only the loading indicator is closed; the button state and
                ' the "Pronto." status further down are skipped.
                If .RecordCount <= 0 Then
                    Loading_Fim(False)
                    Exit Sub
                End If

                ' The IsNumeric checks skip DBNull and non-numeric values, leaving whatever text
                ' the control already held.
                If IsNumeric(.Fields("CD_LOTE").Value) Then lbl_Cod.Text = .Fields("CD_LOTE").Value
                If IsNumeric(.Fields("NR_PRAZO_VALIDADE").Value) Then txt_NrPrazo.Text = .Fields("NR_PRAZO_VALIDADE").Value
                If IsNumeric(.Fields("CD_SUBGRUPO").Value) Then txt_SubGrupo.Text = .Fields("CD_SUBGRUPO").Value
                If IsNumeric(.Fields("CD_MATERIAL").Value) Then txt_Produto.Text = .Fields("CD_MATERIAL").Value
                If IsNumeric(.Fields("CD_UNIDADE").Value) Then txt_Unidade.Text = .Fields("CD_UNIDADE").Value
                If IsNumeric(.Fields("CD_FORNECEDOR").Value) Then txt_Fornecedor.Text = .Fields("CD_FORNECEDOR").Value
                If IsNumeric(.Fields("CD_FABRICANTE").Value) Then txt_Fabricante.Text = .Fields("CD_FABRICANTE").Value

                ' Stored codes are 1-based and combo indexes 0-based, so NR_PRODUCAO = 2 selects
                ' index 1.
                If IsNumeric(.Fields("NR_PRODUCAO").Value) Then cmb_Producao.SelectedIndex = (CDbl(.Fields("NR_PRODUCAO").Value) - 1)
                If IsNumeric(.Fields("NR_ORIGEM").Value) Then cmb_Origem.SelectedIndex = (CDbl(.Fields("NR_ORIGEM").Value) - 1)

                If IsNumeric(.Fields("NR_QUANTIDADE").Value) Then txt_NrQuantidade.Text = .Fields("NR_QUANTIDADE").Value
                If IsNumeric(.Fields("NR_QUANTIDADE_PRODUTO").Value) Then txt_NrQuantidade_Produto.Text = .Fields("NR_QUANTIDADE_PRODUTO").Value

                ' Same IsNumeric rule as the lines above, through the helper.
                LocalizarCarregarCampoNumerico(TbLotes, "NR_PESO_BRUTO_UNITARIO", txt_PesoBrutoUnitario)
                LocalizarCarregarCampoNumerico(TbLotes, "NR_PESO_LIQUIDO_UNITARIO", txt_PesoLiquidoUnitario)

                If Not IsDBNull(.Fields("NR_LOTE_ORIGINAL").Value) Then txt_NrLote_Original.Text = .Fields("NR_LOTE_ORIGINAL").Value
                If Not IsDBNull(.Fields("DS_LOTE").Value) Then txt_Lote.Text = .Fields("DS_LOTE").Value

                If Not IsDBNull(.Fields("DS_NOME_TECNICO_EMBARQUE").Value) Then txt_NomeTecnico.Text = .Fields("DS_NOME_TECNICO_EMBARQUE").Value
                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value

                If Not IsDBNull(.Fields("NR_REGISTRO").Value) Then txt_NrRegistro.Text = .Fields("NR_REGISTRO").Value

                If IsDate(.Fields("DT_FABRICACAO").Value) Then txt_DtFabricacao.Text = .Fields("DT_FABRICACAO").Value
                If IsDate(.Fields("DT_VENCIMENTO").Value) Then txt_DtValidade.Text = .Fields("DT_VENCIMENTO").Value
                If IsDate(.Fields("DT_VENCIMENTO_SUSPENSAO_TRIBUTOS").Value) Then txtVencimentoSuspensaoTributos.Text = .Fields("DT_VENCIMENTO_SUSPENSAO_TRIBUTOS").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                If IsDate(.Fields("DT_ENTRADA").Value) Then txt_DtEntrada.Text = .Fields("DT_ENTRADA").Value

                ' Builds the display code from the annual number and the year of DT_CADASTRO:
                ' NR_LOTE_ANUAL 15 with a registration date in year Y gives "15/Y".
                If Not IsDBNull(.Fields("NR_LOTE_ANUAL").Value) Then txt_Codigo.Text = .Fields("NR_LOTE_ANUAL").Value & "/" & Year(.Fields("DT_CADASTRO").Value)

                ' The flag value is used directly as the combo index, so 0 selects the first entry
                ' and 1 the second.
                cmb_Validar_Data_Validade.SelectedIndex = Convert.ToInt32(.Fields("X_VALIDAR_DT_VENCIMENTO").Value)

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                If Not IsDBNull(.Fields("DS_SUBGRUPO").Value) Then lbl_SubGrupo.Text = .Fields("DS_SUBGRUPO").Value
                If Not IsDBNull(.Fields("DS_UNIDADE").Value) Then lbl_Unidade.Text = .Fields("DS_UNIDADE").Value
                If Not IsDBNull(.Fields("DS_FORNECEDOR").Value) Then lbl_Fornecedor.Text = .Fields("DS_FORNECEDOR").Value
                If Not IsDBNull(.Fields("DS_FABRICANTE").Value) Then lbl_Fabricante.Text = .Fields("DS_FABRICANTE").Value
                If Not IsDBNull(.Fields("DS_MATERIAL").Value) Then lbl_Produto.Text = .Fields("DS_MATERIAL").Value

            End With

            ' Reached only when a record was found and every field was loaded without an
            ' exception.
            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

            Loading_Fim(False)

        Catch EX As Exception

            ' Any failure in the lookup or the field loading ends here, and the remaining steps
            ' are skipped.
            Call TratarException(EX, System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try

    End Sub

    ''' <summary>
    ''' Loads one field into a text box only when its value is numeric; campo is passed straight to
    ''' Fields, which accepts a field name or an ordinal.
    ''' </summary>
    Private Sub LocalizarCarregarCampoNumerico(tabela As ADODB.Recordset, campo As Object, textBox As TextBox)
        If IsNumeric(tabela.Fields(campo).Value) Then
            textBox.Text = tabela.Fields(campo).Value
        End If
    End Sub

    ''' <summary>
    ''' Comando 0 is the interactive path with button checks and an offer to save; Comando 2 also
    ''' closes TbLotes; any other value only resets the form and buttons.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then

                ' A disabled New button means a new record is not allowed now, so nothing is
                ' reset.
                If btn_Novo.Enabled = False Then Exit Sub

                ' When btn_Editar is disabled, the user is asked to save through Gravar(0);
                ' answering No skips the save, but the reset below still runs.
                If btn_Editar.Enabled = False Then

                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then

                        Gravar(0)

                    End If

                End If

            End If

            ' Closing TbLotes here detaches the form from the previously loaded row.
            If Comando = 2 Then If TbLotes.State = 1 Then TbLotes.Close()

            Type_Cast(Me)

            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch erro As Exception
            Trata_Erros(erro.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Copiar_Registro()

        ' Created locally and closed in the Finally block, whatever path the method takes.
        Dim TbCaracteristicas As New ADODB.Recordset

        Try

            ' lbl_Cod holds the key of the loaded lot; non-numeric text means nothing is loaded
            ' and there is nothing to copy.
            If IsNumeric(lbl_Cod.Text) = False Then
                MsgBox("Nenhum Registro Carregado.", vbCritical, My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Copiar Registro Atual?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro."
            Application.DoEvents()

            With ConexaoBd.CnBanco

                Dim vSql As String

                ' INSERT ... SELECT copies the row on the server. DT_VENCIMENTO and
                ' NR_PRAZO_VALIDADE become NULL, X_VALIDAR_DT_VENCIMENTO becomes 0 and both user
                ' columns take the current user; CD_LOTE and the registration dates are not
                ' listed, so the database supplies them.
                vSql = "INSERT INTO DBO.TBL_LOTES " & _
                  "(            CD_USUARIO,          CD_USUARIOAT,  DS_LOTE, DT_FABRICACAO, DT_VENCIMENTO, NR_PRAZO_VALIDADE, DS_OBS, DT_BOLETIM, DT_VALIDADE_GERMINACAO, NR_LOTE, NR_EMBALAGEM, NR_NUMERO_BOLETIM, NR_PESO_EMBALAGEM, NR_OUTRAS_ESPECIE, NR_OUTRAS_CULTIVARES, NR_EXAME_NOCIVA, NR_PMS, NR_PLANTULAS, NR_SEMENTES_DORMENTES, NR_SEMENTES_MORTAS, PR_VIGOR, PR_SEMENTES_PURA, PR_GERMINACAO, PR_SEMENTES_DURA, CD_MARCA, CD_VARIEDADE, CD_CLASSE, CD_SAFRA, DS_CERTIFICADO, DS_PENEIRA, DS_ESPECIE, CD_SUBGRUPO, DS_NOME_TECNICO_EMBARQUE, CD_UNIDADE, CD_FORNECEDOR, CD_FABRICANTE, NR_PRODUCAO, NR_ORIGEM, NR_LOTE_ORIGINAL, NR_QUANTIDADE, DT_ENTRADA, CD_FILIAL, CD_EMPRESA, NR_REGISTRO, NR_LOTE_ANUAL, NR_QUANTIDADE_PRODUTO, CD_MATERIAL, X_VALIDAR_DT_VENCIMENTO)" & _
                  "SELECT                     " & Codigo_Usuario & ", " & Codigo_Usuario & ", DS_LOTE, DT_FABRICACAO, NULL, NULL, DS_OBS, DT_BOLETIM, DT_VALIDADE_GERMINACAO, NR_LOTE, NR_EMBALAGEM, NR_NUMERO_BOLETIM, NR_PESO_EMBALAGEM, NR_OUTRAS_ESPECIE, NR_OUTRAS_CULTIVARES, NR_EXAME_NOCIVA, NR_PMS, NR_PLANTULAS, NR_SEMENTES_DORMENTES, NR_SEMENTES_MORTAS, PR_VIGOR, PR_SEMENTES_PURA, PR_GERMINACAO, PR_SEMENTES_DURA, CD_MARCA, CD_VARIEDADE, CD_CLASSE, CD_SAFRA, DS_CERTIFICADO, DS_PENEIRA, DS_ESPECIE, CD_SUBGRUPO, DS_NOME_TECNICO_EMBARQUE, CD_UNIDADE, CD_FORNECEDOR, CD_FABRICANTE, NR_PRODUCAO, NR_ORIGEM, NR_LOTE_ORIGINAL, NR_QUANTIDADE, DT_ENTRADA, CD_FILIAL, CD_EMPRESA, NR_REGISTRO, NR_LOTE_ANUAL, NR_QUANTIDADE_PRODUTO, CD_MATERIAL, 0 " & _
                  "FROM DBO.TBL_LOTES " & _
                  "WHERE (CD_LOTE = " & lbl_Cod.Text & ")"
                .Execute(vSql)

                ' The new lot's key is taken right after the insert and stored in
                ' Codigo_Pesquisado, so the Localizar call at the end loads the copy rather than
                ' the original.
                Codigo_Pesquisado = Busca_Identity("TBL_LOTES")

                With TbCaracteristicas

                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor is set so RecordCount gives the real row count, which
                    ' the check below relies on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    frm_Principal.st_Status.Text = "Aguarde... Vericando Parcelas."
                    Application.DoEvents()

                    If .State = 1 Then .Close()

                    ' lbl_Cod still holds the original lot at this point, because Localizar runs
                    ' only after all copies are made.
                    vSql = "SELECT CD_ID FROM DBO.TBL_LAUDO_ANALISE_CARACTERISTICAS_QUIMICAS WHERE CD_LOTE = " & lbl_Cod.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbCaracteristicas, vSql)

                    vSql = ""

                    If .RecordCount > 0 Then

                        While .EOF = False

                            frm_Principal.st_Status.Text = "Aguarde... Copiando Características."
                            Application.DoEvents()

                            ' Each characteristic row is copied one at a time under the new
                            ' CD_LOTE, keeping its item, characteristic, texts and original dates.
                            vSql = "INSERT INTO DBO.TBL_LAUDO_ANALISE_CARACTERISTICAS_QUIMICAS " & _
                                    "(CD_LOTE,               " & _
                                     "CD_ITEM, " & _
                                     "CD_CARACTERISTICA,     " & _
                                     "CD_USUARIO,             " & _
                                     "CD_USUARIOAT,       " & _
                                     "DS_UNIDADE, " & _
                                     "DS_ESPECIFICACAO, " & _
                                     "DS_RESULTADO, " & _
                                     "DS_METODO, " & _
                                     "DT_CADASTRO, " & _
                                     "DT_ATUALIZACAO, " & _
                                     "DS_CARACTERISTICA)" & _
                                    "SELECT                                                  " & Codigo_Pesquisado & ", " & _
                                            "CD_ITEM, " & _
                                            "CD_CARACTERISTICA, " & _
                                            Codigo_Usuario & ", " & _
                                            Codigo_Usuario & ", " & _
                                            "DS_UNIDADE, " & _
                                            "DS_ESPECIFICACAO, " & _
                                            "DS_RESULTADO, " & _
                                            "DS_METODO, " & _
                                            "DT_CADASTRO, " & _
                                            "DT_ATUALIZACAO, " & _
                                            "DS_CARACTERISTICA " & _
                                    "FROM DBO.TBL_LAUDO_ANALISE_CARACTERISTICAS_QUIMICAS " & _
                                    "WHERE (CD_ID = " & .Fields("CD_ID").Value & ")"

                            With ConexaoBd.CnBanco

                                .Execute(vSql)

                            End With

                            ' Advancing the cursor is what ends the loop at EOF; without it the
                            ' same row would be inserted endlessly.
                            .MoveNext()

                        End While

                    End If

                End With

                MsgBox("Cópia Efetuada com Sucesso!", vbInformation, My.Application.Info.Title)

                ' Shows the new lot; Localizar also resets Codigo_Pesquisado to 0.
                Localizar()

            End With

            frm_Principal.st_Status.Text = "Pronto."

        Catch erro As Exception
            Trata_Erros(erro.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            ' Runs on success and on error, so the characteristics recordset is never left open.
            If TbCaracteristicas.State = 1 Then TbCaracteristicas.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Normalizes quantity and weight boxes, showing progress through Atualizar_Menu_Status before
    ''' and after.
    ''' </summary>
    Private Sub Formata_Campos()
        Try

            Dim statusMessage = "Aguarde... Formatando Campos."

            Call Atualizar_Menu_Status(statusMessage)

            FormatarValorDecimal(txt_NrQuantidade)
            FormatarValorDecimal(txt_NrQuantidade_Produto)
            FormatarValorDecimal(txt_PesoBrutoUnitario)
            FormatarValorDecimal(txt_PesoLiquidoUnitario)

            statusMessage = "Pronto."

            Call Atualizar_Menu_Status(statusMessage)

        Catch EX As Exception

            Call TratarException(EX, System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try
    End Sub

    ''' <summary>
    ''' Non-numeric text is replaced by 0 first so CDbl cannot fail. The "Standard" format applies
    ''' thousand separators and two decimals: 1234.5 becomes "1,234.50" under an English culture,
    ''' and the separators follow the current culture.
    ''' </summary>
    Private Sub FormatarValorDecimal(textBox As TextBox)
        If Not IsNumeric(textBox.Text) Then
            textBox.Text = 0
        End If
        textBox.Text = Format(CDbl(textBox.Text), "Standard")
    End Sub

End Class
