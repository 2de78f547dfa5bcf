Option Explicit On

Partial Public Class frm_Funcionario
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' After a valid CPF/CNPJ is typed on a new employee, looks for an entity with the same number
    ''' (digits compared through DBO.LIMPAR_CNPJ_ALFANUMERICO, as frm_Clientes does). On a match the
    ''' user may open that record for editing instead of registering the person twice.
    ''' </summary>
    Private Sub Verifica_CNPJ_CPF_Duplicado()

        ' Only a new record is checked: with a code already on screen the number belongs to it.
        If txt_NrCNPJ.Text = "" OrElse IsNumeric(lbl_Cod.Text) Then Exit Sub
        If txt_NrCNPJ.Text = "00.000.000/0000-00" OrElse txt_NrCNPJ.Text = "000.000.000-00" Then Exit Sub

        Dim tabela As ADODB.Recordset = Nothing

        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando CNPJ/CPF."
            Application.DoEvents()

            tabela = Executar_Consulta("SELECT TOP 1 CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES " &
                                       "WHERE DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = DBO.LIMPAR_CNPJ_ALFANUMERICO(?) " &
                                       "ORDER BY CD_ENTIDADE", txt_NrCNPJ.Text)

            If Not tabela.EOF Then
                If MsgBox("CNPJ/CPF Já Cadastrado. Para a Entidade: " & tabela!CD_ENTIDADE.Value & " - " & tabela!DS_ENTIDADE.Value & vbNewLine & vbNewLine &
                          "Confirma Localizar o Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then

                    If txt_Codigo.Enabled Then txt_Codigo.Focus()
                    Codigo_Pesquisado = CLng(tabela!CD_ENTIDADE.Value)

                    Call Localizar()
                    ' Queued, so the edit shortcut acts on the record Localizar has just loaded.
                    SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        Finally
            frm_Principal.st_Status.Text = "Pronto."
            If tabela IsNot Nothing AndAlso tabela.State = ADODB.ObjectStateEnum.adStateOpen Then tabela.Close()
        End Try

    End Sub

    ''' <summary>Opens the city search; the chosen city fills txt_Cidade of this form.</summary>
    Private Sub btn_Cidade_Click(sender As Object, e As EventArgs) Handles btn_Cidade.Click
        Try
            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqCidade, "frm_Cidade", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
