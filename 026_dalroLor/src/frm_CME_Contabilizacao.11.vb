' Form code for a CME accounting record (TBL_CME_CONTABILIZACAO) that resets the screen for a new
' entry, runs an accounting-table search, prints a report and checks for duplicates. Before a new
' entry or a report, a record left open in edit can first be saved through Gravar. The status bar
' text from frm_Principal is set before slow steps. Errors are passed to Trata_Erros with the
' method's name.
Imports ADODB
Imports dalroLor.Procedures

Partial Public Class frm_CME_Contabilizacao
    Inherits System.Windows.Forms.Form

    Private Sub Novo(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."

            Application.DoEvents()

            ' With Comando 0 the reset stops when the new button is disabled. MsgBox style 36 is
            ' Yes/No with a question icon, and 6 is Yes.
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox("Salvar Registro?", 36, My.Application.Info.Title)
                        Case 6
                            Gravar(0)
                    End Select
                End If
            End If

            If Comando = 2 Then
                ' State 1 is adStateOpen, so only an open TbFilial is closed.
                If TbFilial.State = 1 Then TbFilial.Close()
            End If

            Type_Cast(Me)

            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub PesquisarTabelaContabilMultipla()

        ' Read before the search runs, so the later check uses the text as typed.
        Dim SomenteNumeros As Boolean = IsNumeric(txtTabelaContabilMultipla.Text)

        frm_Nome = String.Format("{0}TabelaContabilMultipla", Me.Name)

        Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Tabela_Contabil", False, False)

        ' Clears the accounting tables only when a row was picked and the typed text was not
        ' numeric.
        If SelecionouRegistroPesquisa AndAlso Not SomenteNumeros Then LimparTabelasContabeis()

    End Sub

    Private Sub Relatorio()

        Try

            ' A code that is not numeric means the record is unsaved, so the report stops unless
            ' saving produces one.
            If IsNumeric(lbl_Cod.Text) = False Then

                Gravar(0)

                If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                    If btn_Editar.Enabled = False Then

                        Select Case MsgBox("Salvar Registro?", 36, My.Application.Info.Title)
                            Case 6
                                Gravar(0)
                        End Select
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."

            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Limits the report to this code. For example, code 5 gives
            ' "{SEL_CME_CONTABILIZACAO.CD_FILIAL} = 5".
            Ds_Formula_Relatorio = "{SEL_CME_CONTABILIZACAO.CD_FILIAL} = " & lbl_Cod.Text

            Centra_Relatorio("rel_Filial.lay", "RELAÇÃO DE FILIAIS CADASTRADAS.", "Relatório de Filiais Cadastradas", Nothing, "", 0)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Function Verifica_Duplicidade() As Boolean

        Verifica_Duplicidade = False

        Dim Tb_Contabilizacao As New ADODB.Recordset

        Try

            Dim SQL As String

            With Tb_Contabilizacao
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' Val then CLng turns "12abc" into 12 and empty text into 0.
                SQL = "SELECT * FROM DBO.TBL_CME_CONTABILIZACAO WHERE CD_CME = " & CLng(Val(ed_Cme.Text)) & " AND CD_FILIAL = " & CLng(Val(txt_Filial.Text))

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Tb_Contabilizacao, SQL)

                SQL = ""

                ' A client-side cursor keeps RecordCount accurate. On an error the function
                ' returns the False set above, and Finally closes the recordset even after Return.
                If .RecordCount > 0 Then
                    Return True
                Else
                    Return False
                End If
            End With

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        Finally

            Fechar_Recordset(Tb_Contabilizacao)

        End Try

    End Function

End Class
