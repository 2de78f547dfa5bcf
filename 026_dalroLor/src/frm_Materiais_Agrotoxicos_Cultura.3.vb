' Runs a data-entry form for one record, with text fields, a code lookup for the culture, a
' modality lookup and a grid of detail rows. On load it sets up permissions, the menu, the form
' layout and two client-side ADO recordsets on the shared connection, then calls Novo(0). The
' toolbar buttons do no work themselves: each sends its configured shortcut key through SendKeys,
' so mouse and keyboard commands take the same route. Lookups hand data to and from the search
' forms through shared variables (frm_Nome, frm_Chamou, Codigo_Pesquisado,
' SelecionouRegistroPesquisa). These must be set or reset before a search form opens and read
' after it closes. Closing while editing asks whether to save and can be cancelled.
Partial Public Class frm_Materiais_Agrotoxicos_Cultura
    Inherits System.Windows.Forms.Form

#Region "Opções de Menu"
    ''' <summary>
    ''' Order matters here: permissions, menu hints and images are set before the form configuration
    ''' and focus colouring, and Novo(0) runs last, after both recordsets have a connection. Any
    ''' exception is reported through Trata_Erros with the method name, taken by reflection, and the
    ''' form name, the same pattern every handler in this form follows.
    ''' </summary>
    Private Sub frm_Materiais_Agrotoxicos_Cultura_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()

            'Procedimentos para Configurar o Formulário
            Call Carrega_Configuracoes_Formulario(Me)

            'Procedimentos de Cor de Fundo dos Campos não passar algumas variaveis aqui
            Call Cria_TxtFoco(Me)

            ' A client-side cursor copies the rows to the client, so ADO can report RecordCount
            ' and navigate freely instead of relying on the server cursor; both recordsets share
            ' ConexaoBd.CnBanco.
            With TbSolicitacaoItens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            With TbSolicitacao_Total
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Call Novo(0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' The check runs only for users whose TbPermissoes row has X_Alterar set, so that recordset
    ''' must already be open when the form closes. A disabled Editar button is taken to mean an edit
    ''' is in progress.
    ''' </summary>
    Private Sub frm_Materiais_Agrotoxicos_Cultura_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' DefaultButton3 makes Cancel the default, so pressing Enter by accident keeps
                    ' the form open rather than saving or discarding.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case Is = MsgBoxResult.Yes
                            ' After saving, control falls through to the ErrorProvider check
                            ' below, so a save that leaves validation errors still blocks the
                            ' close.
                            Call Gravar(0)
                        Case Is = MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' Dispose is only called when the MDI parent itself is closing; an
                            ' ordinary close is left to the normal closing sequence.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                        Case Is = MsgBoxResult.Cancel
                            ' Exit Sub skips the ErrorProvider check, so Cancel always keeps the
                            ' form open.
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If
                ' Reached whenever X_Alterar is set, whether or not an edit was pending. The close
                ' is cancelled whenever Verifica_ErrorProvider reports true for this form.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            ' The braces make SendKeys treat the name from Busca_Descricao_Tecla as a named key
            ' instead of literal characters. The key is processed after this handler returns, by
            ' whatever key handling the form has for Cd_Novo. The other toolbar buttons below
            ' follow the same pattern with their own codes.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou has to be set before the key is sent, because the search the key triggers
            ' runs later and reads this variable to know which form asked for it.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Opening a detail row passes its CD_ITEM and its grid index through the shared variables
    ''' Codigo_Pesquisado and Linha_Atual, which Localizar reads. The RowCount check avoids reading
    ''' a row from an empty grid.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount > 0 Then
                Codigo_Pesquisado = Me.dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
                Linha_Atual = dgv_Detalhamento.CurrentRow.Index
                Call Localizar()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub


    Private Sub txt_Cultura_GotFocus(sender As Object, e As EventArgs) Handles txt_Cultura.GotFocus
        Call ComFocus(Me, txt_Cultura, "Cultura do Agrotóxico.")
    End Sub
    Private Sub txt_Cultura_LostFocus(sender As Object, e As EventArgs) Handles txt_Cultura.LostFocus
        Call SemFocus(Me, txt_Cultura)
    End Sub
    Private Sub txt_Cultura_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cultura.KeyPress
        ' Each typed character is replaced by whatever Letras returns for it, so the filter can
        ' change or suppress the key before it reaches the box. The other free-text fields below
        ' use the same filter.
        e.KeyChar = Letras(e.KeyChar)
    End Sub


    Private Sub txt_Diagnostico_GotFocus(sender As Object, e As EventArgs) Handles txt_Diagnostico.GotFocus
        Call ComFocus(Me, txt_Diagnostico, "Diagnóstico do Agrotóxico.")
    End Sub
    Private Sub txt_Diagnostico_LostFocus(sender As Object, e As EventArgs) Handles txt_Diagnostico.LostFocus
        Call SemFocus(Me, txt_Diagnostico)
    End Sub
    Private Sub txt_Diagnostico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Diagnostico.KeyPress
        e.KeyChar = Letras(e.KeyChar)
    End Sub

    Private Sub txt_Equipamento_GotFocus(sender As Object, e As EventArgs) Handles txt_Equipamento.GotFocus
        Call ComFocus(Me, txt_Equipamento, "Equipamento a ser Utilizado.")
    End Sub
    Private Sub txt_Equipamento_LostFocus(sender As Object, e As EventArgs) Handles txt_Equipamento.LostFocus
        Call SemFocus(Me, txt_Equipamento)
    End Sub
    Private Sub txt_Equipamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Equipamento.KeyPress
        e.KeyChar = Letras(e.KeyChar)
    End Sub

    Private Sub txt_Fitoxidade_GotFocus(sender As Object, e As EventArgs) Handles txt_Fitoxidade.GotFocus
        Call ComFocus(Me, txt_Fitoxidade, "Descrição da Fitoxidade.")
    End Sub
    Private Sub txt_Fitoxidade_LostFocus(sender As Object, e As EventArgs) Handles txt_Fitoxidade.LostFocus
        Call SemFocus(Me, txt_Fitoxidade)
    End Sub
    Private Sub txt_Fitoxidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Fitoxidade.KeyPress
        e.KeyChar = Letras(e.KeyChar)
    End Sub

    Private Sub txt_DescDosagem_GotFocus(sender As Object, e As EventArgs) Handles txt_DescDosagem.GotFocus
        Call ComFocus(Me, txt_DescDosagem, "Descrição da Dosagem.")
    End Sub
    Private Sub txt_DescDosagem_LostFocus(sender As Object, e As EventArgs) Handles txt_DescDosagem.LostFocus
        Call SemFocus(Me, txt_DescDosagem)
    End Sub
    Private Sub txt_DescDosagem_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DescDosagem.KeyPress
        e.KeyChar = Letras(e.KeyChar)
    End Sub

    Private Sub txt_Epoca_GotFocus(sender As Object, e As EventArgs) Handles txt_Epoca.GotFocus
        Call ComFocus(Me, txt_Epoca, "Época para Tratar.")
    End Sub
    Private Sub txt_Epoca_LostFocus(sender As Object, e As EventArgs) Handles txt_Epoca.LostFocus
        Call SemFocus(Me, txt_Epoca)
    End Sub
    Private Sub txt_Epoca_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Epoca.KeyPress
        e.KeyChar = Letras(e.KeyChar)
    End Sub

    Private Sub txt_Carencia_GotFocus(sender As Object, e As EventArgs) Handles txt_Carencia.GotFocus
        Call ComFocus(Me, txt_Carencia, "Informe a Carência.")
    End Sub
    Private Sub txt_Carencia_LostFocus(sender As Object, e As EventArgs) Handles txt_Carencia.LostFocus
        Call SemFocus(Me, txt_Carencia)
    End Sub
    Private Sub txt_Carencia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Carencia.KeyPress
        e.KeyChar = Letras(e.KeyChar)
    End Sub

    Private Sub txt_NrDosagem_GotFocus(sender As Object, e As EventArgs) Handles txt_NrDosagem.GotFocus
        Call ComFocus(Me, txt_NrDosagem, "Quantidade da Dosagem.")
    End Sub
    Private Sub txt_NrDosagem_LostFocus(sender As Object, e As EventArgs) Handles txt_NrDosagem.LostFocus
        Call SemFocus(Me, txt_NrDosagem)
    End Sub
    Private Sub txt_NrDosagem_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrDosagem.KeyPress
        ' Unlike Letras, NumerosD also receives the text already typed, taken from ActiveControl
        ' (the focused box, which is this one during KeyPress), so its decision can depend on the
        ' current contents. The character code goes in as an Int32 and comes back converted to a
        ' Char.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_NrDosagem_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrDosagem.Validating
        Try
            ' Formata_Campos runs when the dosage quantity loses focus, before focus moves on. The
            ' Area box below triggers the same call.
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Area_GotFocus(sender As Object, e As EventArgs) Handles txt_Area.GotFocus
        Call ComFocus(Me, txt_Area, "Número da Área a Tratar.")
    End Sub
    Private Sub txt_Area_LostFocus(sender As Object, e As EventArgs) Handles txt_Area.LostFocus
        Call SemFocus(Me, txt_Area)
    End Sub
    Private Sub txt_Area_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Area.KeyPress
        ' Same content-aware numeric filter as the dosage quantity.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Orientacoes_Manejo_GotFocus(sender As Object, e As EventArgs) Handles txt_Orientacoes_Manejo.GotFocus
        Call ComFocus(Me, txt_Orientacoes_Manejo, "Orientações quanto ao Manejo Integrado de pragas e de resistência.")
    End Sub
    Private Sub txt_Orientacoes_Manejo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Orientacoes_Manejo.KeyPress
        e.KeyChar = Letras(e.KeyChar)
    End Sub
    Private Sub txt_Orientacoes_Manejo_LostFocus(sender As Object, e As EventArgs) Handles txt_Orientacoes_Manejo.LostFocus
        Call SemFocus(Me, txt_Orientacoes_Manejo)
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history only opens when lbl_ID holds a number, so a record must be loaded.
        ' frm_Nome tells the log search which form asked for it.
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes)
        End If
    End Sub

    Private Sub txt_Calda_Agua_GotFocus(sender As Object, e As EventArgs) Handles txt_Calda_Agua.GotFocus
        Call ComFocus(Me, txt_Calda_Agua, "Calda/Água Diluir.")
    End Sub
    Private Sub txt_Calda_Agua_LostFocus(sender As Object, e As EventArgs) Handles txt_Calda_Agua.LostFocus
        Call SemFocus(Me, txt_Calda_Agua)
    End Sub
    Private Sub txt_Calda_Agua_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Calda_Agua.KeyPress
        ' Numeros gets only the key code, not the current text, so this box is filtered key by key
        ' without regard to what it already holds.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub cmb_Gera_Area_Tratar_GotFocus(sender As Object, e As EventArgs) Handles cmb_Gera_Area_Tratar.GotFocus
        ' Unlike the text boxes, this call passes an extra 0 to ComFocus.
        Call ComFocus(Me, cmb_Gera_Area_Tratar, "Material esta Ativo.", 0)
    End Sub
    Private Sub cmb_Gera_Area_Tratar_LostFocus(sender As Object, e As EventArgs) Handles cmb_Gera_Area_Tratar.LostFocus
        Call SemFocus(Me, cmb_Gera_Area_Tratar)
    End Sub

    Private Sub txt_CodCultura_GotFocus(sender As Object, e As EventArgs) Handles txt_CodCultura.GotFocus
        Call ComFocus(Me, txt_CodCultura, "Código da Cultura.")
    End Sub
    Private Sub txt_CodCultura_LostFocus(sender As Object, e As EventArgs) Handles txt_CodCultura.LostFocus
        Call SemFocus(Me, txt_CodCultura)
    End Sub
    Private Sub txt_CodCultura_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CodCultura.KeyPress
        e.KeyChar = Letras(e.KeyChar)
    End Sub

    Private Sub btn_Cd_Cultura_Click(sender As Object, e As EventArgs) Handles btn_Cd_Cultura.Click
        ' The "_Cultura" suffix on frm_Nome lets the shared search form tell this lookup apart
        ' from other searches started by the same form.
        frm_Nome = Me.Name & "_Cultura"
        Call Centra_Pesquisa(frm_PesqPadrao, "frm_Faturamento_Cultura")
    End Sub

    ''' <summary>
    ''' One handler serves all four code boxes, so a new code box only needs adding to the Handles
    ''' list to get the same numeric filtering.
    ''' </summary>
    Private Sub OnTxtCodigosKeyPress(sender As Object, e As KeyPressEventArgs) _
    Handles txtCodigoCultura.KeyPress, txtCodigoDiagnostico.KeyPress, txtCodigoAreaTratar.KeyPress,
    txtCodigoDosagem.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub OnTxtCodigosGotFocus(sender As Object, e As EventArgs) _
        Handles txtCodigoCultura.GotFocus, txtCodigoDiagnostico.GotFocus, txtCodigoAreaTratar.GotFocus,
        txtCodigoDosagem.GotFocus

        ' The box comes in as sender, and no hint text is passed, unlike the single-field handlers
        ' above.
        Call ComFocus(Me, sender)
    End Sub
    Private Sub OnTxtCodigosLostFocus(sender As Object, e As EventArgs) _
    Handles txtCodigoCultura.LostFocus, txtCodigoDiagnostico.LostFocus, txtCodigoAreaTratar.LostFocus,
    txtCodigoDosagem.LostFocus
        Call SemFocus(Me, sender)
    End Sub
    Private Sub txt_Area_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Area.Validating
        Try
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txtModalidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txtModalidade.KeyDown
        Try
            ' Pressing the configured search key (Cd_Campo_Pesq) in the modality box opens the
            ' same search as the lookup button. The KeyEventArgs is passed on as the button's
            ' EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then btnModalidadeAplicacao_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txtModalidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) _
    Handles txtModalidade.Validating

        ' A typed code is looked up in TBL_MODALIDADE_APLICACAO by CD_ID, and its DS_MODALIDADE
        ' goes to the description label. An empty box clears the label and any error message on
        ' the box. Validation is never cancelled here.
        If txtModalidade.Text <> "" Then
            Call BuscaNomePesquisaSecundaria(txtModalidade.Text, "TBL_MODALIDADE_APLICACAO", lbDescricaoModalidadeAplicacao, txtModalidade, "DS_MODALIDADE", "CD_ID")
        Else
            lbDescricaoModalidadeAplicacao.Text = ""
            Call Provider_Erro(frm_Principal.ErrorProvider, txtModalidade, "")
        End If
    End Sub

    ''' <summary>
    ''' Opens the modality search as a modal dialog and returns Nothing. The chosen code comes back
    ''' through the shared variables Codigo_Pesquisado and SelecionouRegistroPesquisa, not as a
    ''' return value. With filtrarInativos True the filter is left empty, so inactive rows are
    ''' listed too; the default False limits the list to X_ATIVO = 1.
    ''' </summary>
    Public Function ChamarFormularioPesquisa(Optional ByVal filtrarInativos As Boolean = False)

        frm_Nome = Me.Name
        ' Resetting the code to 0 keeps a code from an earlier search from being read as this
        ' dialog's result.
        Codigo_Pesquisado = 0

        Dim sql As New Text.StringBuilder
        sql.AppendLine("SELECT CD_ID")
        sql.AppendLine("	 , DS_MODALIDADE")
        sql.AppendLine("	 , DS_INSTRUCAO")
        sql.AppendLine("	 , DS_OBSERVACOES")             'Adicionado 12/08/2024
        ' The CASE turns the 1/0 flag into "SIM"/"NÃO" text under the same column name, so the
        ' Ativo grid column shows words instead of numbers.
        sql.AppendLine("	 , CASE X_ATIVO")
        sql.AppendLine("		WHEN 1 THEN 'SIM'")
        sql.AppendLine("		WHEN 0 THEN 'NÃO'")
        sql.AppendLine("	   END AS X_ATIVO")
        sql.AppendLine("FROM TBL_MODALIDADE_APLICACAO")

        Dim parametros As New ParametrosPesquisa With {
            .tituloFormulario = "Pesquisa de Modalidade de Aplicação"
        }

        parametros.AdicionarColunaGrid("Código", "CD_ID", False, 80)
        parametros.AdicionarColunaGrid("Modalidade", "DS_MODALIDADE", True, 200, True, True)
        parametros.AdicionarColunaGrid("Instrução", "DS_INSTRUCAO", True, 200)
        parametros.AdicionarColunaGrid("Observações", "DS_OBSERVACOES", False, 300, False) 'Adicionado 12/08/2024
        parametros.AdicionarColunaGrid("Ativo", "X_ATIVO", True, 50, False)

        parametros.tabelaPesquisa = "TBL_MODALIDADE_APLICACAO"
        parametros.sqlPesquisa = sql.ToString
        parametros.filtroSqlPesquisa = If(filtrarInativos, "", "X_ATIVO = 1")

        Dim PesquisaPadrao As frmPesquisaPadraoPraticagem = New frmPesquisaPadraoPraticagem(parametros)

        sql = Nothing
        ' ShowDialog blocks until the search closes, so the shared variables are final once this
        ' line returns.
        PesquisaPadrao.ShowDialog()

        ChamarFormularioPesquisa = Nothing

    End Function

    Private Sub btnModalidadeAplicacao_Click(sender As Object, e As EventArgs) Handles btnModalidadeAplicacao.Click

        ' The flag is cleared first, so closing the search without choosing a row is not mistaken
        ' for a selection left over from an earlier search.
        SelecionouRegistroPesquisa = False

        Call ChamarFormularioPesquisa

        If Variaveis.SelecionouRegistroPesquisa Then
            ' The code chosen in the search fills the box and its description label. Unlike the
            ' typed-code path, this call also passes an empty string and True as extra arguments.
            Call BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_MODALIDADE_APLICACAO", lbDescricaoModalidadeAplicacao, txtModalidade,
                                             "DS_MODALIDADE", "CD_ID", "", True)
        End If
    End Sub

End Class
