' Handles the warehouse code box and the item-deletion buttons of this form. The box accepts
' filtered keystrokes and opens a three-column search on the search key. On validation it looks up
' the warehouse description for the current company and branch and shows it in lbl_Almoxarifado.
' Every error goes to the form's error provider. The deletion buttons either replay the configured
' delete key or open a multi-delete form, then reload the grid, the current item and the totals.
Partial Public Class frm_Fracionamento_Saida
    Inherits System.Windows.Forms.Form

    Private Sub txt_Almoxarifado_KeyDown(ByVal sender As Object, _
                                         ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Almoxarifado.KeyDown
        Try

            'Verificar Tecla Pressionada
            If (e.KeyCode = Cd_Campo_Pesq) Then
                ' Pressing the configured search key reuses the button's click handler, which
                ' receives the key event arguments as its EventArgs.
                Me.btn_Almoxarifado_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Almoxarifado_KeyPress(ByVal sender As Object, _
                                          ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Almoxarifado.KeyPress
        ' Each typed character is replaced by whatever Numeros returns for its character code,
        ' converted back to a Char.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Almoxarifado_LostFocus(ByVal sender As Object, _
                                           ByVal e As System.EventArgs) Handles txt_Almoxarifado.LostFocus
        Call SemFocus(Me, txt_Almoxarifado, 1)
    End Sub

    Private Sub txt_Almoxarifado_Validating(ByVal sender As Object, _
                                            ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Almoxarifado.Validating
        Try

            'Provider de Erro
            If (txt_Almoxarifado.Text = "") Then
                ' Sets no e.Cancel, so focus may leave an empty box while the error icon stays and
                ' the old description is cleared.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Código do Almoxarifado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Almoxarifado.Text = ""

                Exit Sub
            End If

            'Verificar Se Não Está Mudando de Campo.
            If (txt_Almoxarifado.Text = txt_DescCampo) Then
                ' Text equal to the value held in txt_DescCampo skips the lookup and leaves the
                ' label as it is.
                Exit Sub
            End If

            'Verificar Se Existe Códigos.
            If (IsNumeric(txt_Almoxarifado.Text)) Then

                'Void
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Almoxarifado."
                ' Lets the status text paint before the blocking database query runs.
                System.Windows.Forms.Application.DoEvents()

                'Variáveis
                Dim RsArquivos As New ADODB.Recordset
                Dim Sql As String = ""

                'Instruções
                With RsArquivos
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount hold the real row count, so the empty
                    ' check below works.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Filters on the typed code plus the current company and branch, so the same
                    ' code under another branch is not found.
                    Sql = "SELECT DS_ALMOXARIFADO" & _
                          " FROM DBO.TBL_MATERIAIS_ALMOXARIFADO" & _
                          " WHERE" & _
                          " CD_ALMOXARIFADO = " & txt_Almoxarifado.Text & " AND (CD_EMPRESA = " & _
                          Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsArquivos, Sql)
                    Try
                    Sql = String.Empty

                    'Verificar se Encontra-se Vazio.
                    If (.RecordCount = 0) Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' No match cancels validation, which keeps focus in the box until a valid
                        ' or empty code is entered.
                        e.Cancel = True
                    Else
                        ' Shows the first row's description, and the empty message clears any
                        ' earlier error icon.
                        lbl_Almoxarifado.Text = .Fields("DS_ALMOXARIFADO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    Finally
                    'Fechar e Apagar Objeto
                    Fechar_Recordset(RsArquivos)
                    ' Being in the Finally block, the recordset is closed even when reading its
                    ' fields throws.
                    RsArquivos = Nothing
                    End Try
                End With
            Else
                'Void
                lbl_Almoxarifado.Text = ""
                ' Non-numeric text gets no lookup: it clears both label and error and passes
                ' validation.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Almoxarifado_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Almoxarifado.Click
        Try
            ' The shared frm_Nome is set before the search form opens, marking this form's
            ' warehouse field as the caller.
            frm_Nome = Me.Name & "_Almoxarifado"
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Item_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Excluir_Item.Click
        Try
            ' Deletion runs through the form's key handling for Cd_Excluir, sending that key's
            ' description wrapped in braces as SendKeys needs.
            Call System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Multiplos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Excluir_Multiplos.Click
        Try
            frm_Nome = Me.Name
            ' The refresh steps below run only after Centra_Pesquisa_Sem_Maximizar returns: grid
            ' first, then current item, totals, and finally Novo(2) to set control states.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Exclusao_Multipla_Itens)

            'Carrega Grid.
            Call Carrega_Grid_Itens()

            'Atualiza Item.
            Call Atualiza_Item()

            'Carregando Totais.
            Call Carrega_Totais_Itens()

            'Ativando e Desativando Objetos.
            Call Novo(2)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
