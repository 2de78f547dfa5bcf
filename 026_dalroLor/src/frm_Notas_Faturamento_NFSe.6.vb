' Helpers and actions for the billing-note form. Two query helpers each take a note's
' CD_LANCAMENTO and read from TBL_NOTAS_FATURAMENTO. Alterar, Cancelar and Excluir gate editing,
' discarding and deleting. They share lbl_Cod (the saved record's key, non-numeric when the record
' is unsaved) and the status fields. Codigo_Pesquisado must be set before Localizar is called so
' that it reloads that record. Every method sends exceptions to Trata_Erros with the method name.
Imports System.Text
Imports Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial

Partial Public Class frm_Notas_Faturamento_NFSe
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reads the stored IM_HTML_NFSE bytes and decodes them as UTF-8. It returns the text between
    ''' &lt;link_nfse&gt; and &lt;/link_nfse&gt;, or "" when the text has no "link_nfse". After an
    ''' exception it returns Nothing.
    ''' </summary>
    Private Function ObterUrlImpressaoIPM(codigo As String) As String

        Try

            Dim numerosNecessario As Integer = 0
            Dim validacao As Integer = 0


            Dim conteudo As StringBuilder = New StringBuilder()
            ' CLng turns the code into a number before it goes into the SQL. A non-numeric code
            ' throws here and is handled by the Catch.
            conteudo.AppendLine($"SELECT IM_HTML_NFSE FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = {CLng(codigo)}")


            Dim linhasBytes = ObterInstancia.BuscarPorQuery(Of Byte())(conteudo.ToString())

            Dim x = Encoding.UTF8.GetString(linhasBytes)

            If x.Contains("link_nfse") Then
                ' The +11 skips the length of "<link_nfse>". For "<link_nfse>abc</link_nfse>" the
                ' start is 0+11=11, the closing tag is at 14, and Substring(11, 3) gives "abc".
                numerosNecessario = x.IndexOf("<link_nfse>") + 11
                validacao = x.IndexOf("</link_nfse>")
                Return x.Substring(numerosNecessario, validacao - numerosNecessario)
            Else
                Return ""
            End If
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbCrLf}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Name, Nothing)
        End Try

    End Function


    ''' <summary>
    ''' Finds the note's company/branch pair, then that branch's entity, then the entity's city, and
    ''' returns the city's CD_RAIS. After an exception it returns Nothing.
    ''' </summary>
    Private Function ObterCodigoIbge(cod_Lancamento_RPS As String) As String
        Try

            Dim conteudo As StringBuilder = New StringBuilder()
            conteudo.AppendLine("SELECT CIDADE.CD_RAIS")
            conteudo.AppendLine("FROM TBL_NOTAS_FATURAMENTO AS NOTA")

            conteudo.AppendLine("JOIN TBL_EMPRESAS_FILIAIS AS EMPRESAS_FILIAIS ON EMPRESAS_FILIAIS.CD_EMPRESA = NOTA.CD_EMPRESA")
            conteudo.AppendLine("AND EMPRESAS_FILIAIS.CD_FILIAL = NOTA.CD_FILIAL")

            conteudo.AppendLine("JOIN TBL_ENTIDADES AS ENTIDADE ON ENTIDADE.CD_ENTIDADE = EMPRESAS_FILIAIS.CD_ENTIDADE")
            conteudo.AppendLine("JOIN TBL_ENDERECO_CIDADES AS CIDADE ON CIDADE.CD_CIDADE = ENTIDADE.CD_CIDADE")
            conteudo.AppendLine($"WHERE NOTA.CD_LANCAMENTO = {CLng(cod_Lancamento_RPS)}")


            Return ObterInstancia.BuscarPorQuery(Of String)(conteudo.ToString())

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbCrLf}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Guards run in order, and any one of them stops the switch to edit mode: cancelled or denied
    ''' NF-e status, a cancelled NFS-e, a disabled Edit button, note status 2 or 99, then the day
    ''' limit from Verifica_Dias_Alterar_Dados.
    ''' </summary>
    Private Sub Alterar()

        Try

            ' Mid is 1-based, so this takes the first three characters. A status such as "101 -
            ' ..." yields "101".
            If Mid(Me.ed_Status_NFE.Text, 1, 3) = "101" Then
                MsgBox("Não é Possível Alterar uma NF-e Cancelada.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If Mid(Me.ed_Status_NFE.Text, 1, 3) = "301" Or
                Mid(Me.ed_Status_NFE.Text, 1, 3) = "302" Then
                MsgBox("Não é Possível Alterar uma NF-e Denegada.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            'Verifica se é Cancelada
            If IsNumeric(Me.lbl_Cod.Text) Then

                ' The cancellation flag is looked up only for saved records on an NFS-e series.
                ' The result of Busca_Campo_Tabela is used as a Boolean.
                If X_Serie_NFSE Then
                    frm_Principal.st_Status.Text = "Aguarde... Verificando Situação da NFS-e."
                    System.Windows.Forms.Application.DoEvents()
                    If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "X_CANCELAMENTO_NFSE", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & Me.lbl_Cod.Text, "", "") Then
                        MsgBox("Não é Possível Alterar uma NFS-e Cancelada.", vbExclamation, My.Application.Info.Title)
                        frm_Principal.st_Status.Text = "Pronto."
                        Exit Sub
                    End If
                End If  'X_Serie_NFSE

            End If
            If Me.btn_Editar.Enabled = False Then
                Exit Sub
            End If
            ' The text is compared with numbers, so non-numeric text throws, and the Catch handles
            ' it.
            If Me.ed_Status.Text = 2 Or Me.ed_Status.Text = 99 Then
                MsgBox("Atenção... Nota Fiscal Nr. " & Me.ed_Documento.Text & " FINALIZADA OU FATURADA." & Chr(13) &
                            "IMPOSSÍVEL FAZER ALTERAÇÕES.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If


            If Not Verifica_Dias_Alterar_Dados(Me, Me.lbl_DtCadastro.Text) Then
                Exit Sub
            End If
            ' Mode 3 puts the buttons into editing state only after every guard has passed.
            Controla_Botoes(3)
            If Me.txt_Codigo.Enabled = True Then
                Me.txt_Codigo.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbCrLf}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Name, Nothing)
        End Try


    End Sub


    ''' <summary>
    ''' A saved record is reloaded from the database, which discards on-screen edits. An unsaved one
    ''' goes through Type_Cast, and the buttons return to mode 1.
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(Me.lbl_Cod.Text) Then
                Codigo_Pesquisado = Me.lbl_Cod.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbCrLf}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Name, Nothing)
        End Try


    End Sub
    ''' <summary>
    ''' Deletes a saved note, or abandons an unsaved one. Both paths finish with Novo(2).
    ''' </summary>
    Private Sub Excluir()

        Try

            If Me.btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()


            If IsNumeric(Me.lbl_Cod.Text) Then

                If MsgBox("Confirma Exclusão do Lançamento de Venda Número : " & Me.lbl_Cod.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    frm_Principal.st_Status.Text = "Pronto."
                    Exit Sub
                End If

                Codigo_Pesquisado = Me.lbl_Cod.Text
                ' The record is reloaded before the status check, so the check uses the stored
                ' status rather than values edited on screen.
                Localizar()

                If Me.ed_Status.Text = 2 Or Me.ed_Status.Text = 99 Then
                    MsgBox("ATENÇÃO! STATUS DO LANÇAMENTO NÃO PERMITE EXCLUSÃO!", vbExclamation, My.Application.Info.Title)
                    frm_Principal.st_Status.Text = "Pronto."
                    Exit Sub
                End If

                ' Links for the note are removed before its row is deleted, with
                ' X_Regra_Pis_Cofins_CSLL passed along.
                RemoverVinculosNotaVenda(Me.lbl_Cod.Text, Name, X_Regra_Pis_Cofins_CSLL)


                Deleta_Dados("TBL_NOTAS_FATURAMENTO", "(CD_LANCAMENTO = " & Me.lbl_Cod.Text & ")")
            Else
                ' An unsaved entry needs only this confirmation, because no row exists to delete.
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    frm_Principal.st_Status.Text = "Pronto."
                    Exit Sub
                End If

            End If

            Novo(2)
            If Me.txt_Codigo.Enabled = True Then
                Me.txt_Codigo.Focus()
            End If
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbCrLf}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Name, Nothing)
        End Try

    End Sub


End Class
