' Pre-save checks and document delivery for the invoice screen. The two Verificar functions walk
' the saved items of the entry in lbl_Cod and test each material against the carteira or the
' payment form typed on screen. They collect every rejected item into one message, flag the field,
' and return True when something is rejected. EnviarEDoc sends the entry's documents to EDoc once
' per customer e-mail address and marks the entry as integrated when no reply mentions its code.
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.DocumentoExterno.DUIMP
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Servico
Imports Mivorio.Empresarial.Utilitarios
Imports System.Runtime.InteropServices

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' True means the check failed: at least one item is not authorized for the carteira. A
    ''' non-numeric lbl_Cod or an exception ends the function with the default False.
    ''' </summary>
    Private Function Verificar_Itens_Autorizados_Carteira() As Boolean
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Function

            Dim X_Carteira As Boolean = False
            Dim Data_Base As DateTime = Busca_DataHora_Servidor(1)
            Dim MSG_Carteiras As String = "Forma de Pagamento não autorizada para materiais na lista." & vbNewLine

            Dim TB_Itens As ADODB.Recordset = New ADODB.Recordset
            Dim sSQL As String = ""

            Call System.Windows.Forms.Application.DoEvents()

            With TB_Itens
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes RecordCount hold the real row count; with a server
                ' cursor ADO can report -1.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                sSQL = "SELECT CD_ITEM, CD_MATERIAL, DS_MATERIAL  FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = " & lbl_Cod.Text
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TB_Itens, sSQL)
                sSQL = String.Empty

                ' An entry with no saved items passes: nothing is checked and False is returned.
                If .RecordCount > 0 Then
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    Do While Not .EOF
                        ' Every item is checked, not only up to the first failure, so the message
                        ' lists each rejected item with its item number, material code and
                        ' description.
                        If Not X_Carteira_Autorizada_Material(Me, .Fields("CD_MATERIAL").Value, txt_Carteira.Text) Then
                            MSG_Carteiras += " Item: " & .Fields("CD_ITEM").Value & " Cód Material: " & .Fields("CD_MATERIAL").Value & " Material: " & .Fields("DS_MATERIAL").Value & vbNewLine
                            X_Carteira = True
                        End If
                        .MoveNext()
                    Loop
                End If

                .Close()
            End With

            TB_Itens = Nothing

            ' The message box and the error marker on txt_Carteira appear only when something was
            ' rejected.
            If X_Carteira Then
                MsgBox(MSG_Carteiras, MsgBoxStyle.Information, My.Application.Info.Title)
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Carteira não autorizada para materiais na lista.")
            End If

            Return X_Carteira
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Function

    ''' <summary>
    ''' Same walk as Verificar_Itens_Autorizados_Carteira, but each material is checked against the
    ''' payment form in txt_FrPagto and the marker goes on that field. True again means at least one
    ''' item was rejected.
    ''' </summary>
    Private Function Verificar_Itens_Autorizados_Fr_Pgto() As Boolean
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Function

            Dim X_Carteira As Boolean = False
            Dim Data_Base As DateTime = Busca_DataHora_Servidor(1)
            Dim MSG_Carteiras As String = "Forma de Pagamento não autorizada para materiais na lista." & vbNewLine

            Dim TB_Itens As ADODB.Recordset = New ADODB.Recordset
            Dim sSQL As String = ""

            Call System.Windows.Forms.Application.DoEvents()

            With TB_Itens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                sSQL = "SELECT CD_ITEM, CD_MATERIAL, DS_MATERIAL  FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = " & lbl_Cod.Text
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TB_Itens, sSQL)
                sSQL = String.Empty

                If .RecordCount > 0 Then
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    Do While Not .EOF
                        If Not X_Forma_Pagamento_Autorizada_Material(Me, .Fields("CD_MATERIAL").Value, txt_FrPagto.Text) Then
                            MSG_Carteiras += " Item: " & .Fields("CD_ITEM").Value & " Cód Material: " & .Fields("CD_MATERIAL").Value & " Material: " & .Fields("DS_MATERIAL").Value & vbNewLine
                            X_Carteira = True
                        End If
                        .MoveNext()
                    Loop
                End If

                .Close()
            End With

            TB_Itens = Nothing

            If X_Carteira Then
                MsgBox(MSG_Carteiras, MsgBoxStyle.Information, My.Application.Info.Title)
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Forma de Pagamento não autorizada para materiais na lista.")
            End If

            Return X_Carteira
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Function

    Private Sub EnviarEDoc()
        Try
            Dim integracaoEDoc As New IntegracaoEDoc()

            ' Without the integration URL and the user's token for the session branch and user,
            ' the user is told and nothing is sent.
            If Not integracaoEDoc.ValidarUrlIntegracao(Variaveis.Codigo_Filial, Variaveis.Codigo_Usuario) Then
                MsgBox("Informe os dados de integração e o token do usuário para efetuar a integração dos documentos.", MsgBoxStyle.Information, "Atenção")
                Return
            End If

            Dim retorno As New Text.StringBuilder
            Dim documentosEnviados = False
            ' An empty code means the customer could not be resolved on the EDoc side, and only an
            ' error line is recorded.
            Dim codigoClienteEDoc As String = integracaoEDoc.ValidarClienteEdoc(CInt(txt_Cliente.Text), dadosIntegracao)

            If codigoClienteEDoc <> "" Then
                Dim infClientes As InformacoesNota = Funcoes.ObterInformacoesNota(txt_Codigo.Text)

                ' Attachments are generated once, before any sending, from the note information
                ' and company settings under the Venda label.
                Funcoes.GerarAnexosEnvioEdoc(txt_Codigo.Text, infClientes, configuracoesEmpresa, "Venda")

                Dim destinatarios As String() = infClientes.email.Replace(",", ";").Split(";")
                For Each email In destinatarios
                    Dim usuario As New DocumentosEdoc.UsuarioEdoc() With {.Email = Trim(email), .Nome = infClientes.nome.Replace("-", "")}
                    retorno.Append(integracaoEDoc.PrepararArquivosEnvio(dadosIntegracao, codigoClienteEDoc, txt_Codigo.Text, Variaveis.Codigo_Filial, txt_Cliente.Text, usuario))
                Next

                ' Each send's reply is appended to retorno. The entry counts as delivered when no
                ' reply contains its code, and is then stored with X_INTEGRADO_EDOC = 1 and
                ' GravarMD5 run for that row, as after the series update in Localizar.
                If Not retorno.ToString.Contains(txt_Codigo.Text) Then
                    Dim codigoLancamento As Long = Long.Parse(txt_Codigo.Text)
                    ConexaoBd.CnBanco.Execute($"UPDATE TBL_NOTAS_FATURAMENTO SET X_INTEGRADO_EDOC = 1 WHERE CD_LANCAMENTO = {codigoLancamento}")

                    GravarMD5($"CD_LANCAMENTO = {codigoLancamento}", "TBL_NOTAS_FATURAMENTO")
                    documentosEnviados = True
                End If


            Else
                retorno.AppendLine($"Nota {txt_Codigo.Text} | Problema ao cadastrar o cliente, verifique a inscrição federal e token de acesso.")
            End If

            ' Any text in retorno is shown as a problem, even when the entry was also marked
            ' integrated because no reply named its code. The success message and Localizar run
            ' only when retorno is empty.
            If retorno IsNot Nothing AndAlso retorno.Length > 0 Then
                MsgBox($"Ocorreram alguns problemas ao integrar a nota:{Environment.NewLine}{retorno.ToString()}", MsgBoxStyle.Information, "Atenção")
            Else
                If documentosEnviados Then
                    MsgBox("Documentos enviados com sucesso!", MsgBoxStyle.Information, "Sucesso")
                End If
                Call Localizar()
            End If

        Catch ex As Exception
            ' Any exception ends with the same configuration message; the exception text is not
            ' shown.
            MsgBox("Houve um erro ao tentar cadastrar os documentos no Edoc, verifique os dados de configuração.", MsgBoxStyle.Information, "Atenção")
        End Try
    End Sub
End Class
