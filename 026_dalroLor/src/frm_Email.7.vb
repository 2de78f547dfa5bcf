' Sends one email per selected row of a grid on another open screen, and that screen is chosen by
' this form's Tag. For each selected note, the code loads the email data and may render a DANFE
' report or build attachments and a boleto. It then calls Envia_Email and appends the value of X
' to the string Y. After the loop, a single message box reports the whole batch from Y, and
' Controle_Envio_Mutiplo decides whether the form closes. In the first three branches, an empty
' recipient pauses the batch and stores a resume row in ContadorColunas. ValidarAssuntoMensagem
' and its two helpers set the subject and body for each note before it is sent.
Imports Mivorio.Empresarial

Partial Public Class frm_Email
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds i + 1, as text, when Enviar_Multiplos_Email stops at a selected row with an empty
    ''' recipient. Passing that number back as Posicao resumes at the next row; for example,
    ''' stopping at row 3 stores "4".
    ''' </summary>
    Public ContadorColunas As String
    ''' <summary>
    ''' The first three Select Case branches set this to 1, and the summary closes the form only
    ''' when it equals 1. The Outras Notas and Pedidos branches leave whatever value it already had.
    ''' </summary>
    Public Controle_Envio_Mutiplo As String
    ''' <summary>
    ''' Passed as the second argument of each Envia_Email call, next to Ds_Smtp, Nr_Porta and X_SSL;
    ''' no code in this part of the class assigns it.
    ''' </summary>
    Private Ds_Senha As String
    ''' <summary>
    ''' When TransmissaoFaturamentoAgrupado is True and TerminouTransmissao is False, a batch with
    ''' no failure closes the form without the success message box.
    ''' </summary>
    Public TerminouTransmissao As Boolean
    Public TransmissaoFaturamentoAgrupado As Boolean

    ''' <summary>
    ''' ValidarAssuntoMensagem rewrites both boxes for each note, so their contents at send time
    ''' belong to the row being sent.
    ''' </summary>
    Friend WithEvents txt_Assunto As System.Windows.Forms.TextBox
    Friend WithEvents txt_Mensagem As System.Windows.Forms.TextBox

#Region "Efetiva Envio Multiplos Email(s)"

    ''' <summary>
    ''' Posicao is the grid row to start from: 0 starts a fresh batch, and a nonzero value continues
    ''' after an earlier stop. Me.Tag picks the screen whose dgv_Nota is read and the steps applied
    ''' to each selected row. X is handed to Envia_Email and its value afterwards is appended to Y,
    ''' so Y holds one entry per send; only Y is read by the summary after End Select.
    ''' </summary>
    Private Sub Enviar_Multiplos_Email(ByVal Posicao As Integer)

        Try

            Dim X As Long = 0
            Dim Y As String = ""
            Dim Codigo_Lancamento As String = ""
            Dim NR_CHAVE_NFE As String = ""
            Dim NR_DOCUMENTO As String = ""

            Loading_Inicia(False)

            Select Case Me.Tag

                Case "frm_Notas_Faturamento_Dinamico_NF", "frm_Notas_Faturamento_Dinamico_NFS"
                    ' Marks the run as a batch so the summary closes the form when it finishes.
                    Controle_Envio_Mutiplo = 1

                    ' Rows are read by index from the grid, and the binding source behind it is
                    ' moved once per pass so its current item follows row I.
                    Dim BindSource As BindingSource = frm_Notas_Faturamento_Dinamico.dgv_Nota.DataSource

                    ' On resume, the earlier call returned before the MoveNext of the row it
                    ' stopped at. One MoveNext here therefore lands on row Posicao: a stop at row
                    ' 3 leaves the binding on 3, and Posicao 4 moves it to 4.
                    If Posicao = 0 Then BindSource.MoveFirst() Else BindSource.MoveNext()

                    LimparTmpEmail()

                    For I = Posicao To frm_Notas_Faturamento_Dinamico.dgv_Nota.RowCount - 1

                        ' A DBNull X_TRANSMITIR skips the row; any other value is used directly as
                        ' the If condition, so it must convert to Boolean.
                        If Not IsDBNull(frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(i).Cells("X_TRANSMITIR").Value) Then
                            If frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(i).Cells("X_TRANSMITIR").Value Then  'Transmitir e-mail

                                Codigo_Lancamento = CStr(frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(i).Cells("CD_LANCAMENTO").Value)

                                ' A selected row without NR_DOCUMENTO is passed over with no data
                                ' loaded and nothing sent.
                                If IsDBNull(frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(i).Cells("NR_DOCUMENTO").Value) Then

                                    Continue For

                                Else

                                    ' The row index i is passed here; the recipient check below
                                    ' reads txt_Destinatario as this call left it.
                                    Carrega_Dados_Multiplos_Email("", 0, 0, "", i)

                                    AnexarBoletoCarteiraFaturamentoDinamico(Codigo_Lancamento)

                                    ' An empty recipient pauses the batch: the field is enabled
                                    ' and focused, and the next row is stored. The method then
                                    ' returns before the summary, so rows already sent in this
                                    ' call get no message box.
                                    If Trim(txt_Destinatario.Text) = "" Then

                                        txt_Destinatario.Enabled = True
                                        txt_Destinatario.Focus()


                                        ValidaCamposEmail()
                                        ContadorColunas = i + 1
                                        Exit Sub

                                    Else

                                        ' The row's DS_CLIENTE is the fifth argument, and X is
                                        ' read right after the call.
                                        Envia_Email(Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL, CStr(frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(i).Cells("DS_CLIENTE").Value), False, X)

                                        ' Each send adds CStr(X) to Y; three sends that leave X at
                                        ' 1, 2 and 1 produce "121".
                                        Y = Y + CStr(X)

                                    End If

                                End If

                            End If
                        End If

                        ' Advancing after every row leaves the binding on row i + 1 for the next
                        ' pass.
                        BindSource.MoveNext()


                    Next


                ' Follows the first branch's pattern, adding a DANFE report for each note with
                ' status "100" and a subject and body built from the note number.
                Case "frm_Impressao_Coletiva_Notas_Fiscais_Danfe", "frm_Impressao_Coletiva_Notas_Fiscais_NFSe"

                    ' One nfe instance serves every row in this branch and is used here only to
                    ' write barcode images.
                    Dim NFe1 As New nfe
                    Controle_Envio_Mutiplo = 1

                    Dim BindSource As BindingSource = frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.DataSource

                    If Posicao = 0 Then BindSource.MoveFirst() Else BindSource.MoveNext()

                    LimparTmpEmail()

                    ' The attachment list is cleared here, before the loop, and again for each
                    ' note.
                    lst_Anexos.Items.Clear()

                    For I = Posicao To frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.RowCount - 1

                        If Not IsDBNull(frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.Rows(i).Cells("X_IMPRIMIR").Value) Then
                            ' Selection in this branch is X_IMPRIMIR equal to 1, not X_TRANSMITIR.
                            If frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.Rows(i).Cells("X_IMPRIMIR").Value = 1 Then  'Transmitir e-mail

                                Codigo_Lancamento = CStr(frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.Rows(i).Cells("CD_LANCAMENTO").Value)


                                lst_Anexos.Items.Clear()

                                If Not IsDBNull(frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.Rows(i).Cells("NR_DOCUMENTO").Value) Then
                                    NR_DOCUMENTO = frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.Rows(i).Cells("NR_DOCUMENTO").Value
                                End If

                                ' Only rows whose CD_STATUS_NFE_RETORNO is "100" get the temporary
                                ' DANFE rows, the barcode image and the report. Other selected
                                ' rows still get the subject, the data load, the boleto and a
                                ' send.
                                If frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.Rows(i).Cells("CD_STATUS_NFE_RETORNO").Value = "100" Then
                                    NR_CHAVE_NFE = frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.Rows(i).Cells("NR_CHAVE_NFE").Value
                                    ' Must run before the report, whose selection formula reads
                                    ' TMP_NFE_DANFE filtered by this CD_LANCAMENTO and by
                                    ' Codigo_Usuario.
                                    Inserir_TMP_NFE_DANFE(Codigo_Lancamento, NR_DOCUMENTO)


                                    ' The image path is fixed per session (Barras_ plus Sessao_ID
                                    ' under NFe\Imagens), so each note overwrites the previous
                                    ' note's image before its own report runs.
                                    NFe1.Gera_Codigo_BarraNFE(NR_CHAVE_NFE, My.Application.Info.DirectoryPath & "\NFe\Imagens\" & "Barras_" & Sessao_ID & ".jpeg")

                                    '################# Busca os Dados do Relatório ########################################################
                                    Ds_Formula_Relatorio = ("({TMP_NFE_DANFE.CD_LANCAMENTO} = " & Codigo_Lancamento) & ")" & " AND " & ("({TMP_NFE_DANFE.CD_USUARIO} = " & Codigo_Usuario) & ")"

                                    ' For lancamento 57 and user 3, the formula set above reads
                                    ' ({TMP_NFE_DANFE.CD_LANCAMENTO} = 57) AND
                                    ' ({TMP_NFE_DANFE.CD_USUARIO} = 3), so the report sees only
                                    ' this note's rows for the current user.
                                    Centra_Relatorio("rel_DanfeRetrato_Agrupada.lay",
                                                     "Danfe - Documento Auxiliar de Venda.",
                                                     "Documento Auxiliar de Venda",
                                                     New Opcoes_Relatorio(False, False, False, True, False),
                                                     "", 0)

                                    frm_Chamou = Me.Tag

                                End If

                                ' Convert.ToString turns a DBNull NR_DOCUMENTO into an empty
                                ' string, and the default subject then ends with no number.
                                ValidarAssuntoMensagem(Convert.ToString(frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.Rows(i).Cells("NR_DOCUMENTO").Value))

                                Carrega_Dados_Multiplos_Email("", 0, 0, "", i)

                                AnexarBoletoCarteiraFaturamentoDinamico(Codigo_Lancamento)

                                If Trim(txt_Destinatario.Text) = "" Then

                                    txt_Destinatario.Enabled = True
                                    txt_Destinatario.Focus()


                                    ValidaCamposEmail()
                                    ContadorColunas = i + 1
                                    Exit Sub

                                Else

                                    Envia_Email(Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL, CStr(frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.Rows(i).Cells("DS_CLIENTE").Value), False, X)

                                    Y = Y + CStr(X)

                                End If

                            End If
                        End If

                        BindSource.MoveNext()


                    Next

                ' Same steps as the collective-printing branch, but over
                ' frm_Notas_Faturamento_Dinamico, with X_TRANSMITIR as the selection flag.
                Case "frm_Notas_Faturamento_Dinamico_Danfe", "frm_Notas_Faturamento_Dinamico_NFSe"

                    Dim NFe1 As New nfe
                    Controle_Envio_Mutiplo = 1

                    Dim BindSource As BindingSource = frm_Notas_Faturamento_Dinamico.dgv_Nota.DataSource

                    If Posicao = 0 Then BindSource.MoveFirst() Else BindSource.MoveNext()

                    LimparTmpEmail()

                    For I = Posicao To frm_Notas_Faturamento_Dinamico.dgv_Nota.RowCount - 1

                        If Not IsDBNull(frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(i).Cells("X_TRANSMITIR").Value) Then
                            If frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(i).Cells("X_TRANSMITIR").Value Then  'Transmitir e-mail

                                Codigo_Lancamento = CStr(frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(i).Cells("CD_LANCAMENTO").Value)


                                ' Clearing per row keeps attachments added for the previous note
                                ' out of this note's email.
                                lst_Anexos.Items.Clear()

                                If Not IsDBNull(frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(i).Cells("NR_DOCUMENTO").Value) Then
                                    NR_DOCUMENTO = frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(i).Cells("NR_DOCUMENTO").Value
                                End If

                                If frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(i).Cells("CD_STATUS_NFE_RETORNO").Value = "100" Then
                                    NR_CHAVE_NFE = frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(i).Cells("NR_CHAVE_NFE").Value
                                    Inserir_TMP_NFE_DANFE(Codigo_Lancamento, NR_DOCUMENTO)


                                    NFe1.Gera_Codigo_BarraNFE(NR_CHAVE_NFE, My.Application.Info.DirectoryPath & "\NFe\Imagens\" & "Barras_" & Sessao_ID & ".jpeg")

                                    '################# Busca os Dados do Relatório ########################################################
                                    Ds_Formula_Relatorio = ("({TMP_NFE_DANFE.CD_LANCAMENTO} = " & Codigo_Lancamento) & ")" & " AND " & ("({TMP_NFE_DANFE.CD_USUARIO} = " & Codigo_Usuario) & ")"

                                    Centra_Relatorio("rel_DanfeRetrato_Agrupada.lay",
                                                     "Danfe - Documento Auxiliar de Venda.",
                                                     "Documento Auxiliar de Venda",
                                                     New Opcoes_Relatorio(False, False, False, True, False),
                                                     "", 0)

                                    frm_Chamou = Me.Tag

                                End If

                                ValidarAssuntoMensagem(Convert.ToString(frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(i).Cells("NR_DOCUMENTO").Value))

                                Carrega_Dados_Multiplos_Email("", 0, 0, "", i)

                                AnexarBoletoCarteiraFaturamentoDinamico(Codigo_Lancamento)

                                If Trim(txt_Destinatario.Text) = "" Then

                                    txt_Destinatario.Enabled = True
                                    txt_Destinatario.Focus()


                                    ValidaCamposEmail()
                                    ContadorColunas = i + 1
                                    Exit Sub

                                Else

                                    Envia_Email(Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL, CStr(frm_Notas_Faturamento_Dinamico.dgv_Nota.Rows(i).Cells("DS_CLIENTE").Value), False, X)

                                    Y = Y + CStr(X)

                                End If

                            End If
                        End If

                        BindSource.MoveNext()


                    Next


                ' Always starts at row 0 and ignores Posicao; there is no recipient check, so
                ' every selected row with status "100" is sent.
                Case "frm_Outras_Notas_Dinamico_Danfe"

                    Dim BindSource As BindingSource = frm_Outras_Notas_Dinamico.dgv_Nota.DataSource

                    BindSource.MoveFirst()

                    For I = 0 To frm_Outras_Notas_Dinamico.dgv_Nota.RowCount - 1

                        If Not IsDBNull(frm_Outras_Notas_Dinamico.dgv_Nota.Rows(i).Cells("X_TRANSMITIR").Value) Then
                            If frm_Outras_Notas_Dinamico.dgv_Nota.Rows(i).Cells("X_TRANSMITIR").Value Then  'Transmitir e-mail
                                If frm_Outras_Notas_Dinamico.dgv_Nota.Rows(i).Cells("CD_STATUS_NFE_RETORNO").Value = "100" Then

                                    lst_Anexos.Items.Clear()

                                    frm_Chamou = Me.Tag

                                    ' Row index 0 is passed here rather than i.
                                    Carrega_Dados_Multiplos_Email("", 0, 0, "", 0)

                                    Codigo_Lancamento = CStr(frm_Outras_Notas_Dinamico.dgv_Nota.Rows(i).Cells("CD_LANCAMENTO").Value)

                                    ' Runs after the attachment list is cleared for this row, so
                                    ' the XML attachments it builds are the only ones besides what
                                    ' the data load added.
                                    GerarXmlAnexosOutrasNotas()

                                    ' The client name comes from the grid's CurrentRow, not
                                    ' Rows(i); it lines up with row i through the single MoveNext
                                    ' at the end of each pass.
                                    Envia_Email(Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL, CStr(frm_Outras_Notas_Dinamico.dgv_Nota.CurrentRow.Cells("DS_CLIENTE").Value), False, X)

                                    Y = Y + CStr(X)

                                End If
                            End If
                        End If

                        BindSource.MoveNext()

                    Next

                    ' Leaves the binding on its first item once the batch is done.
                    BindSource.MoveFirst()

                ' Like the Outras Notas branch, except that Carrega_Dados_Multiplos_Email receives
                ' this row's origin, entry code, document number and key instead of a row index.
                Case "frm_Pedidos_Faturamento_Agrupado_Danfe"

                    Dim BindSource As BindingSource = frm_Pedidos_Faturamento_Agrupado.dgv_Nota.DataSource

                    BindSource.MoveFirst()

                    For I = 0 To frm_Pedidos_Faturamento_Agrupado.dgv_Nota.RowCount - 1

                        If Not IsDBNull(frm_Pedidos_Faturamento_Agrupado.dgv_Nota.Rows(i).Cells("X_IMPRIMIR").Value) Then
                            If frm_Pedidos_Faturamento_Agrupado.dgv_Nota.Rows(i).Cells("X_IMPRIMIR").Value = 1 Then  'Transmitir e-mail
                                If frm_Pedidos_Faturamento_Agrupado.dgv_Nota.Rows(i).Cells("CD_STATUS_NFE_RETORNO").Value = "100" Then

                                    frm_Chamou = Me.Tag

                                    Codigo_Lancamento = CStr(frm_Pedidos_Faturamento_Agrupado.dgv_Nota.Rows(i).Cells("CD_LANCAMENTO").Value)

                                    Dim Ds_Origem_Nf As String = CStr(frm_Pedidos_Faturamento_Agrupado.dgv_Nota.Rows(i).Cells("DS_ORIGEM_NF").Value)
                                    Dim CD_LANCAMENTO As Integer = frm_Pedidos_Faturamento_Agrupado.dgv_Nota.Rows(i).Cells("CD_LANCAMENTO").Value
                                    Dim Nr_Documento_Nota As Integer = frm_Pedidos_Faturamento_Agrupado.dgv_Nota.Rows(i).Cells("NR_DOCUMENTO").Value
                                    Dim Nr_Chave_Nfe_Nota As String = CStr(frm_Pedidos_Faturamento_Agrupado.dgv_Nota.Rows(i).Cells("NR_CHAVE_NFE").Value)

                                    Carrega_Dados_Multiplos_Email(Ds_Origem_Nf, CD_LANCAMENTO, Nr_Documento_Nota, Nr_Chave_Nfe_Nota, 0)

                                    Ds_Formula_Relatorio = ("({TMP_NFE_DANFE.CD_LANCAMENTO} = " & Codigo_Lancamento) & ")" & " AND " & ("({TMP_NFE_DANFE.CD_USUARIO} = " & Codigo_Usuario) & ")"

                                    Centra_Relatorio("rel_DanfeRetrato_Agrupada.lay",
                                                     "Danfe - Documento Auxiliar de Venda.",
                                                     "Documento Auxiliar de Venda",
                                                     New Opcoes_Relatorio(False, False, False, True, False),
                                                     "",
                                                     0)

                                    ' DS_CLIENTE_NOTA is read from CurrentRow, which follows row i
                                    ' through the MoveNext at the end of each pass.
                                    Envia_Email(Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL,
                                                CStr(frm_Pedidos_Faturamento_Agrupado.dgv_Nota.CurrentRow.Cells("DS_CLIENTE_NOTA").Value),
                                                False, X)

                                    Y = Y + CStr(X)

                                End If
                            End If
                        End If

                        BindSource.MoveNext()

                    Next

                Case "frm_Impressao_Coletiva_Notas_Fiscais_Danfe", "frm_Impressao_Coletiva_Notas_Fiscais_NFSe"

                    Dim BindSource As BindingSource = frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.DataSource

                    BindSource.MoveFirst()

                    For I = 0 To frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.RowCount - 1

                        If Not IsDBNull(frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.Rows(i).Cells("X_IMPRIMIR").Value) Then
                            If frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.Rows(i).Cells("X_IMPRIMIR").Value = 1 Then  'Transmitir e-mail
                                If frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.Rows(i).Cells("CD_STATUS_NFE_RETORNO").Value = "100" Then

                                    frm_Chamou = Me.Tag

                                    'Busca Dados para enviar no Email @@@@@@@@@@@@@@@@@@
                                    Carrega_Dados_Multiplos_Email("", 0, 0, "", 0)

                                    Codigo_Lancamento = CStr(frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.Rows(i).Cells("CD_LANCAMENTO").Value)

                                    '################# Busca os Dados do Relatório ########################################################
                                    Ds_Formula_Relatorio = ("({TMP_NFE_DANFE.CD_LANCAMENTO} = " & Codigo_Lancamento) & ")" & " AND " & ("({TMP_NFE_DANFE.CD_USUARIO} = " & Codigo_Usuario) & ")"

                                    Centra_Relatorio("rel_DanfeRetrato_Agrupada.lay",
                                                     "Danfe - Documento Auxiliar de Venda.",
                                                     "Documento Auxiliar de Venda",
                                                     New Opcoes_Relatorio(False, False, False, True, False),
                                                     "", 0)


                                    Envia_Email(Ds_Smtp, Ds_Senha, Nr_Porta, X_SSL, CStr(frm_Impressao_Coletiva_Notas_Fiscais.dgv_Nota.CurrentRow.Cells("DS_CLIENTE").Value), False, X)

                                    Y = Y + CStr(X)

                                End If
                            End If
                        End If

                        BindSource.MoveNext()

                    Next

            End Select
            ' The summary below runs once for the whole batch, after all rows have been sent.
            Loading_Fim(False)

            If Trim(Y) <> "" Then

                ' Any "2" in Y marks the batch as partly failed; for example, "1121" gives IndexOf
                ' 3 and shows the warning.
                If Y.IndexOf("2") >= 0 Then

                    MsgBox("ATENÇÃO... Alguns Email's não Foram Enviados Corretamente!", 48 + 0, My.Application.Info.Title)

                    If Controle_Envio_Mutiplo = 1 Then
                        Me.Close()
                    End If

                Else
                    ' With grouped billing transmission still unfinished, a batch with no failure
                    ' closes the form with no message box.
                    If TransmissaoFaturamentoAgrupado AndAlso Not TerminouTransmissao Then

                        Me.Close()
                        Exit Sub
                    End If

                    MsgBox("Email Enviado com Sucesso!", 64 + 0, My.Application.Info.Title)

                    If Controle_Envio_Mutiplo = 1 Then
                        Me.Close()
                    End If
                End If

            Else

                ' Y stays empty when no selected row reached Envia_Email, for example when no row
                ' is marked.
                MsgBox("Nenhum Email foi Enviado!", 48 + 0, My.Application.Info.Title)

                If Controle_Envio_Mutiplo = 1 Then

                    Me.Close()

                End If

            End If

        Catch ex As Exception

            ' The reflection call yields this method's name, so the error entry names both the
            ' form and Enviar_Multiplos_Email.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & (System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)

        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Builds the default body: a blank line, the note number, the issuer taken from st_Empresa on
    ''' the main form, a closing line and another blank line. It is used only after a configured
    ''' header.
    ''' </summary>
    Private Function GerarMensagem(value As String) As String
        Dim corpoEmail = New System.Text.StringBuilder

        corpoEmail.AppendLine()
        corpoEmail.AppendLine(String.Format("Segue em Anexo Arquivo XML da Nota Fiscal Nr.: {0}", value))
        corpoEmail.AppendLine(String.Format("Emitido por {0}", My.Forms.frm_Principal.st_Empresa.Text))
        corpoEmail.AppendLine("Atenciosamente.")
        corpoEmail.AppendLine()

        Return corpoEmail.ToString
    End Function

    Private Function GerarAssunto(value As String) As String
        ' For "1234" this gives "Arquivo XML NF-e Nota Fiscal Nr.: 1234".
        Return String.Format("Arquivo XML NF-e Nota Fiscal Nr.: {0}", value)
    End Function

    ''' <summary>
    ''' Fills txt_Assunto and txt_Mensagem from the email configuration linked to the current user.
    ''' The generated subject is the fallback when there is no configuration or its default title is
    ''' empty.
    ''' </summary>
    Private Function ValidarAssuntoMensagem(ByVal numeroDocumento As String) As String

        ' The user record supplies CodigoConfiguracaoEmail, which picks the configuration loaded
        ' next; both lookups share _contexto.
        Dim usuarioServico = New Repositorio.ConfiguracoesEmpresa.BuscarUsuarioServico(_contexto)
        Dim configuracoesUsuario = usuarioServico.BuscarUsuarioId(Codigo_Usuario)

        Dim servicoEmail = New Repositorio.Administracao.Email.BuscaEmailServico(_contexto)
        Dim configEmail = servicoEmail.BuscarConfiguracoesEmail(configuracoesUsuario.CodigoConfiguracaoEmail)

        If configEmail IsNot Nothing AndAlso
            Not String.IsNullOrEmpty(configEmail.DescricaoTituloPadrao) Then

            txt_Assunto.Text = configEmail.DescricaoTituloPadrao
        Else
            txt_Assunto.Text = GerarAssunto(numeroDocumento)
        End If

        If configEmail IsNot Nothing AndAlso
            Not String.IsNullOrEmpty(configEmail.DescricaoCabecalhoEmail) Then

            ' A header replaces the whole body with the header, a space and GerarMensagem, so a
            ' footer from an earlier note is dropped and added again below. Without a header, the
            ' body is left as it was.
            txt_Mensagem.Text = String.Format("{0} {1}", configEmail.DescricaoCabecalhoEmail, GerarMensagem(numeroDocumento))
        End If

        ' The footer is appended to whatever is in txt_Mensagem, so this must run after the header
        ' step. Without a header, it adds to the text already there, once.
        If configEmail IsNot Nothing AndAlso
            Not String.IsNullOrEmpty(configEmail.DescricaoRodapeEmail) AndAlso
            Not txt_Mensagem.Text.EndsWith(configEmail.DescricaoRodapeEmail) Then

            txt_Mensagem.Text = String.Format("{0} {1}", txt_Mensagem.Text, configEmail.DescricaoRodapeEmail)
        End If

    End Function

End Class
