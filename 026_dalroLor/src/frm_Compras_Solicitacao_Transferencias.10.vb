' Handles the lot side of a stock transfer request form: generating the transfer note, entering
' and checking an item's lot code, and clearing lots when the origin branch changes. When the
' company uses lot control, the note is generated only if a separate lot-entry form raises its
' completion event with True, which ObterLotesInseridos stores in LotesInformados. Lot searches
' open a lookup form and then rerun the lot validation, which reports through the main form's
' ErrorProvider. Changing the origin branch of a saved request that has items asks first, nulls
' every item's lot in the database, reloads the grid and clears the lot fields.
Imports System.ComponentModel
Imports Mivorio.Empresarial.BD.Tabelas.Estoque
Imports Mivorio.Empresarial.Repositorio
Imports System.Drawing.Printing
Imports jalneMex
Imports nMivorio.Feed


Partial Public Class frm_Compras_Solicitacao_Transferencias
    Inherits System.Windows.Forms.Form

#Region "Instâncias de Serviços"

#End Region

#Region "Campos e Malas"
#End Region


#Region "Constantes"

#End Region

#Region "Eventos dos Botões"

    ''' <summary>
    ''' Receives the lot form's completion event; btn_Nota_Transferencia_Click reads the stored flag
    ''' right after opening that form.
    ''' </summary>
    Private Sub ObterLotesInseridos(LoteInserido As Boolean)
        LotesInformados = LoteInserido
    End Sub


    Private Sub btn_Nota_Transferencia_Click(sender As Object, e As EventArgs) Handles btn_Nota_Transferencia.Click
        Try
            If ValidarGeracaoOutrasNotas() Then
                If EmpresaUtilizaControleLote Then
                    ' Removing before adding keeps a single subscription on the default form
                    ' instance, so repeated clicks do not make the handler run several times.
                    RemoveHandler frm_Compras_Solicitacao_Transferencias_Controle_Lotes.InsercaoLotesFinalizada, AddressOf ObterLotesInseridos
                    AddHandler frm_Compras_Solicitacao_Transferencias_Controle_Lotes.InsercaoLotesFinalizada, AddressOf ObterLotesInseridos
                    frm_Chamou = Me.Name
                    Call Centra_Pesquisa_Sem_Maximizar(frm_Compras_Solicitacao_Transferencias_Controle_Lotes)
                    ' Without a True report from the lot form, the click ends without generating a
                    ' note.
                    If LotesInformados Then
                        Call Gera_Nota_Outras()
                    End If
                Else
                    ' Without lot control there is no lot step, so the items to import are loaded
                    ' directly before the note is generated.
                    Call CarregarSolicitacaoItensImportar()
                    Call Gera_Nota_Outras()
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Eventos dos Objetos TextBox"

    Private Sub txt_Lote_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Lote.GotFocus
        Call ComFocus(Me, txt_Lote, "Código do Lote.", 0)
    End Sub


    Private Sub txt_Lote_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Lote.KeyDown
        Try
            ' cd_Campo_Pesq is the key that opens the lot search; Enter formats the fields and
            ' saves the item only after the user confirms.
            If e.KeyCode = cd_Campo_Pesq Then

                Call PesquisarLote(sender)
            ElseIf e.KeyCode = Keys.Enter Then
                Call Formata_Campos()
                If MsgBox("Confirma Gravar o Item?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Call Gravar_Itens(0, False)
                Else
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                     "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_Lote_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Lote.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for it.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub


    Private Sub txt_Lote_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Lote.LostFocus
        Call SemFocus(Me, txt_Lote, 1)
    End Sub

#End Region

#Region "Eventos do Botão Lote"

    Private Sub btn_Lote_Click(sender As Object, e As EventArgs) Handles btn_Lote.Click
        Call PesquisarLote(sender)
    End Sub

#End Region

    ''' <summary>
    ''' Both lot controls follow the same company setting, so they are never enabled separately.
    ''' </summary>
    Private Sub ControlarEdicaoLote()
        txt_Lote.Enabled = EmpresaUtilizaControleLote
        btn_Lote.Enabled = EmpresaUtilizaControleLote
    End Sub

    Private Sub LimparDadosLote()
        txt_Lote.Text = ""
        lbl_Lote.Text = ""
        ' An empty message clears any error icon left on the lot field.
        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Lote, "", ErrorIconAlignment.MiddleLeft)
    End Sub

    ''' <summary>
    ''' Each field is cleared only when its error is the equal-branches message, so other errors on
    ''' the branch fields stay visible.
    ''' </summary>
    Private Sub LimparMensagensErroCodigoFiliaisIguais()
        If frm_Principal.ErrorProvider.GetError(Me.txt_Filial).Equals(MENSAGEM_ERRO_CODIGO_FILIAIS_IGUAIS) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
        End If

        If frm_Principal.ErrorProvider.GetError(Me.txt_Filial_Destino).Equals(MENSAGEM_ERRO_CODIGO_FILIAIS_IGUAIS) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Filial_Destino, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when it actually removed the missing-origin-branch message from the lot
    ''' field.
    ''' </summary>
    Private Function LimparMensagensErroObterLoteSemFilialOrigem() As Boolean
        If frm_Principal.ErrorProvider.GetError(Me.txt_Lote).Equals(MENSAGEM_ERRO_OBTER_LOTE_SEM_FILIAL_ORIGEM) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Lote, "", ErrorIconAlignment.MiddleLeft)
            Return True
        End If
        Return False
    End Function

    Private Sub PesquisarLote(sender As Object)
        Try
            ' The search runs only when both branch and product codes are numeric; otherwise
            ' nothing happens.
            If IsNumeric(txt_Filial.Text) AndAlso IsNumeric(txt_Produto.Text) Then

                frm_Chamou = Me.Name
                frm_Nome = Me.Name

                Call Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)

                ' Calling the Validating handler directly checks the lot chosen in the search at
                ' once; the new CancelEventArgs is never inspected.
                Call txt_Lote_Validating(sender, New System.ComponentModel.CancelEventArgs)

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub RemoverLoteItens()
        Try
            ' Clears the lot of every item in the request; a non-numeric lbl_Cod makes CLng throw,
            ' which is handled below.
            CnBanco.Execute($"UPDATE TBL_COMPRAS_SOLICITACAO_ITENS SET CD_LOTE = NULL WHERE CD_SOLICITACAO = {CLng(lbl_Cod.Text)}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                     "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Function ValidarAlterarFilialOrigem() As Boolean
        ' This value is put back into txt_Filial if the user declines the change.
        Dim txt_DescCampo = Variaveis.txt_DescCampo

        If IsNumeric(lbl_Cod.Text) Then
            ' Confirmation is asked only when the request has items; a count of 0 skips straight
            ' to returning True.
            If retornarValorConsulta(Of Long)($"SELECT COUNT(CD_ITEM) FROM TBL_COMPRAS_SOLICITACAO_ITENS WHERE CD_SOLICITACAO = {CLng(lbl_Cod.Text)}", 0, False) > 0 Then
                If MsgBox($"Os Lotes Informados nos Itens para a Filial Origem Anterior serão Removidos.{vbCrLf}Deseja Realmente Alterar a Filial?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                    RemoverLoteItens()
                    Call Carrega_Grid_Itens()
                    LimparDadosLote()
                Else
                    txt_Filial.Text = txt_DescCampo
                    Return False
                End If
            End If
        Else
            ' A request without a numeric code has no stored items, so only the lot fields are
            ' cleared.
            LimparDadosLote()
        End If
        Return True
    End Function

    ''' <summary>
    ''' Texts are compared exactly, so "1" and "01" count as different branches; the error goes on
    ''' whichever field was passed in.
    ''' </summary>
    Private Function ValidarFilialOrigemDestinoDiferentes(txt_Filial_Validar As TextBox) As Boolean
        If txt_Filial.Text.Equals(txt_Filial_Destino.Text) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial_Validar, MENSAGEM_ERRO_CODIGO_FILIAIS_IGUAIS, ErrorIconAlignment.MiddleLeft)
            Return False
        End If
        Call LimparMensagensErroCodigoFiliaisIguais()
        Return True
    End Function

    Private Sub txt_Lote_Validating(sender As Object, e As CancelEventArgs) Handles txt_Lote.Validating
        If IsNumeric(Me.txt_Lote.Text) Then
            Try
                Dim MsgErro As String = String.Empty
                ' The lot is checked against txt_Codigo, the product and the lot code; on failure
                ' the text in MsgErro after the call is shown on the lot field.
                If Not _loteServico.VerificarLote(CInt(txt_Codigo.Text), CInt(txt_Produto.Text), CInt(txt_Lote.Text), MsgErro, Nothing, False) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Lote, MsgErro, ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Lote, "", ErrorIconAlignment.MiddleLeft)
                End If

            Catch ex As Exception
                ' Any exception, such as CInt failing on a non-numeric txt_Codigo, is reported as
                ' a lot not found.
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Lote, "Lote não localizado com esse código.", ErrorIconAlignment.MiddleLeft)
            End Try
        End If

    End Sub
End Class
