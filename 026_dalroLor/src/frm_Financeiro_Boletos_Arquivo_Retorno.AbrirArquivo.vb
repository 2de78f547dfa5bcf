' Imports a bank return file for the agreement typed on the screen. Abrir_Arquivo checks the
' agreement field, then reads the agreement's bank number and CNAB layout from the database. It
' then lets the user pick the file and hands the path to the reader chosen by that bank number.
' Validation and the agreement lookup both run before the file dialog opens, so a rejected
' agreement never reaches a reader. Exceptions that reach Abrir_Arquivo are passed to Trata_Erros
' with the method name.
Imports Mivorio.Empresarial.DBO

Partial Public Class frm_Financeiro_Boletos_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks for the return file of the agreement in txt_Convenio and reads it with the reader of the
    ''' agreement's bank (NR_TIPO_BOLETO, the same numbering as the bank list of the remittance
    ''' screen). Each reader loads the grid itself.
    ''' </summary>
    Private Sub Abrir_Arquivo()
        Try
            ' A non-numeric code is only flagged here, not returned from; the error check below
            ' then stops on this flag together with any other field already flagged.
            If Not IsNumeric(txt_Convenio.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "O Código do Convênio é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' An error icon anywhere on the form, including those left by the Validating handlers,
            ' stops the import before the database or the file dialog is touched.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The agreement comes back as a late-bound Object, so NumeroBanco and CNAB are
            ' resolved at run time and converted with CInt; a failure there is caught and reported
            ' below.
            Dim convenio As Object = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(RetornarSqlPesquisaInformacoesConvenio())
            Dim numeroBanco As Integer = CInt(convenio.NumeroBanco)
            Dim cnab As Integer = CInt(convenio.CNAB)

            Dim openFileDialog1 As New OpenFileDialog()
            openFileDialog1.Title = "Selecione o Arquivo"
            openFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath
            openFileDialog1.Filter = "Arquivo Retorno (*.RET) |*.RET|Arquivo Retorno (*.*) |*.*"

            ' Cancelling the dialog ends the import quietly with nothing read.
            If openFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub

            Dim Arquivo As String = openFileDialog1.FileName

            ' Codes with no case below, such as 3 or 19, fall through to the message at the end.
            Select Case numeroBanco
                Case 0 'Banco do Brasil
                    ' For code 0 the CNAB value picks the layout: 2 goes to Ler_Retorno_BB_240,
                    ' and any other value, say 1, goes to Ler_Retorno_BB.
                    If cnab = 2 Then Ler_Retorno_BB_240(Arquivo) Else Ler_Retorno_BB(Arquivo)
                Case 1 'Bradesco
                    Ler_Retorno_Bradesco(Arquivo)
                ' Codes 2 and 11 share one reader.
                Case 2, 11 'Caixa
                    Ler_Retorno_Caixa(Arquivo)
                Case 4 'Itau
                    Ler_Retorno_Itau(Arquivo)
                Case 5 'Santander
                    Ler_Retorno_Santander(Arquivo)
                Case 6 'Sicredi
                    Ler_Retorno_Sicredi(Arquivo)
                Case 7 'Unibanco
                    Ler_Retorno_Unibanco(Arquivo)
                Case 8 'Banrisul
                    Ler_Retorno_Banrisul(Arquivo)
                Case 9 'Sicoob
                    Ler_Retorno_Sicoob(Arquivo)
                Case 10 'Real
                    Ler_Retorno_Real(Arquivo)
                Case 12 'Mercantil
                    Ler_Retorno_Mercantil(Arquivo)
                Case 13 'Safra
                    Ler_Retorno_Safra(Arquivo)
                Case 14 'CitiBank
                    Ler_Retorno_Citibank(Arquivo)
                Case 15 'AutBank
                    Ler_Retorno_AutBank(Arquivo)
                Case 16 'Daycoval
                    Ler_Retorno_Daycoval(Arquivo)
                Case 17 'Viacred
                    Ler_Retorno_Viacred(Arquivo)
                Case 18 'Sofisa
                    Ler_Retorno_Sofisa(Arquivo)
                Case 20 'Cecred
                    Ler_Retorno_Cecred(Arquivo)
                Case 21 'SulCredi
                    Ler_Retorno_SulCredi_Correspondente_Bradesco(Arquivo)
                Case 22 'Banco do Nordeste
                    Ler_Retorno_Banco_Do_Nordeste(Arquivo)
                Case 23 'BluCredi
                    Ler_Retorno_BluCredi_Sicoob_Correspondente_Bradesco(Arquivo)
                Case 24 'BRB
                    LerArquivoRetornoBRB(Arquivo)
                Case 30 'Cresol
                    Ler_Retorno_Cresol(Arquivo)
                Case Else
                    MsgBox("Não há Leitura de Arquivo Retorno para o Banco do Convênio.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
