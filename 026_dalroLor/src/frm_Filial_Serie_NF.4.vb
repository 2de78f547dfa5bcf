' Maintains the invoice-series rows of each branch, reading them through the
' SEL_EMPRESAS_FILIAIS_SERIE_NOTAS view and filling the form's controls. Every toolbar button
' sends its shortcut key with SendKeys, so all actions run through the KeyDown dispatcher, which
' calls Novo, Gravar, the search, Relatorio, Alterar, Excluir, Cancelar, Informacao_Tabelas or
' Close. Localizar loads the row whose CD_SERIE is in the shared Codigo_Pesquisado and then resets
' that value to 0. The TbSerie_NF recordset stays open between calls and is released by Novo on
' cancel or when the form closes. On Shown, a record is loaded only when frm_Nome is
' "CHAMOU_CADASTRO" and a code is pending.
Imports System.IO
Imports dalroLor.Procedures

Partial Public Class frm_Filial_Serie_NF
    Inherits System.Windows.Forms.Form

    ' Commands of Novo (0 from the buttons, 2 after delete) and Controla_Botoes (1 new, 4 record shown).
    Private Enum Eventos As Byte
        ''' <summary>
        ''' Novo compares its Byte argument with this value; only 0 makes it offer to save pending
        ''' changes before resetting the form.
        ''' </summary>
        Novo = 0
    End Enum
    Private Enum Comandos As Byte
        ''' <summary>
        ''' Held in a separate enum but compared against the same Byte argument of Novo; passing 2
        ''' closes TbSerie_NF before the controls are reset.
        ''' </summary>
        Cancelar = 2
    End Enum
    ''' <summary>
    ''' These values go only to Controla_Botoes: Novo after the form is reset, Localizar after a row
    ''' has been loaded.
    ''' </summary>
    Private Enum Controles As Byte
        Novo = 1
        Localizar = 4
    End Enum

    ''' <summary>
    ''' Loads one row into the controls, keyed by the shared Codigo_Pesquisado; e.g. a pending code
    ''' of 12 builds the filter "(CD_SERIE = 12)". Callers set the code first and then call this
    ''' method.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' Zero means no pending code, so the method returns before touching the status bar or
            ' the loading indicator.
            If Codigo_Pesquisado = 0 Then
                Return
            End If

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the status text repaint before the blocking query runs.
            Application.DoEvents()
            Call Loading_Inicia(False)

            With TbSerie_NF
                Dim Strsql As String = ""
                ' State 1 is adStateOpen; ADO raises an error when Open is called on a recordset
                ' that is already open, so any earlier row is closed first.
                If .State = 1 Then .Close()
                Strsql = "SELECT * FROM DBO.SEL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE (CD_SERIE = " & Codigo_Pesquisado & ")"
                ' The recordset stays open with a pessimistic lock after this method returns. In
                ' this file it is closed again only by Novo with Cancelar or by FormClosed.
                .Open(Strsql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                ' The code is cleared as soon as the query has run, so a later Shown or search
                ' does not reload the same row.
                Codigo_Pesquisado = 0
                Strsql = String.Empty

                ' When no row matches, Loading_Fim is still called, but the method exits without
                ' calling Controla_Botoes or setting the status back to "Pronto.".
                If .RecordCount > 0 Then
                    ' Numeric columns are copied only when IsNumeric holds, so a NULL leaves the
                    ' control's previous text. Only NR_ULTIMO_VOLUME falls back to 0.
                    If IsNumeric(.Fields("CD_SERIE").Value) Then txt_Codigo.Text = .Fields("CD_SERIE").Value
                    If IsNumeric(.Fields("CD_SERIE").Value) Then lbl_Cod.Text = .Fields("CD_SERIE").Value
                    If IsNumeric(.Fields("CD_FILIAL").Value) Then ed_Filial.Text = .Fields("CD_FILIAL").Value
                    If IsNumeric(.Fields("NR_ULTIMA_NOTA").Value) Then txt_UltimaNF.Text = .Fields("NR_ULTIMA_NOTA").Value
                    If IsNumeric(.Fields("NR_ULTIMA_NSU").Value) Then txt_UltimaNSU.Text = .Fields("NR_ULTIMA_NSU").Value
                    If IsNumeric(.Fields("CD_SINTEGRA").Value) Then txt_Sintegra.Text = .Fields("CD_SINTEGRA").Value
                    If IsNumeric(.Fields("NR_LOTE_NFSE").Value) Then txt_NrLote_NFSE.Text = .Fields("NR_LOTE_NFSE").Value
                    If IsNumeric(.Fields("CD_SERIE_ENVIAR_DADOS_NFSE").Value) Then txt_SerieNFSE.Text = .Fields("CD_SERIE_ENVIAR_DADOS_NFSE").Value
                    If IsNumeric(.Fields("NR_ULTIMO_VOLUME").Value) Then txt_Ultimo_Volume.Text = .Fields("NR_ULTIMO_VOLUME").Value Else txt_Ultimo_Volume.Text = 0
                    ' Text columns are guarded with IsDBNull instead, because any non-null text is
                    ' valid.
                    If Not IsDBNull(.Fields("NR_SERIE_DANFE").Value) Then txt_NrSerie_Danfe.Text = .Fields("NR_SERIE_DANFE").Value
                    If Not IsDBNull(.Fields("DS_ESPECIE_NF").Value) Then cmb_Especie.Text = .Fields("DS_ESPECIE_NF").Value
                    If Not IsDBNull(.Fields("DS_SERIE").Value) Then txt_Serie.Text = .Fields("DS_SERIE").Value
                    If Not IsDBNull(.Fields("DS_SPED").Value) Then txt_SPED.Text = .Fields("DS_SPED").Value
                    If Not IsDBNull(.Fields("DS_NOME_FATURA").Value) Then txt_Nome_Fatura.Text = .Fields("DS_NOME_FATURA").Value
                    If Not IsDBNull(.Fields("DS_NOME_NOTA_VENDAS").Value) Then txt_Nome_NFVendas.Text = .Fields("DS_NOME_NOTA_VENDAS").Value
                    If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                    ' Each X_ flag is used directly as a combo index, so 0 selects the first item
                    ' and 1 the second. A NULL flag makes Convert.ToInt32 throw, and control jumps
                    ' to the Catch with the remaining controls left unfilled.
                    cmb_Ativo.SelectedIndex = Convert.ToInt32(.Fields("X_ATIVO").Value)
                    cmb_Fatura.SelectedIndex = Convert.ToInt32(.Fields("X_FATURA").Value)
                    cmb_Contingencia_SCAN.SelectedIndex = Convert.ToInt32(.Fields("X_CONTINGENCIA_SCAN").Value)
                    cmb_Digitacao_Retroativa.SelectedIndex = Convert.ToInt32(.Fields("X_DIGITACAO_RETROATIVA").Value)
                    cmb_Gerar_Inf_Adicional_ISS.SelectedIndex = Convert.ToInt32(.Fields("X_GERA_ISS_INF_AD_FISCAL").Value)
                    cmb_Exibir_NrNFSe_Boleto.SelectedIndex = Convert.ToInt32(.Fields("X_EXIBIR_NUMERO_NFSE").Value)
                    cmb_Permite_Detalhar_Servicos_NF_Venda.SelectedIndex = Convert.ToInt32(.Fields("X_PERMITE_DETALHAR_SERVICOS").Value)
                    cmbCteSimplificado.SelectedIndex = Convert.ToInt32(TbSerie_NF.Fields("X_CTE_SIMPLIFICADO").Value)
                    ' No conversion is done here; the field value is converted implicitly to the
                    ' Integer index.
                    cmbObservacaoNfse.SelectedIndex = .Fields("NR_OBSERVACAO_NFSE").Value

                    ' Index 0 hides the invoice-name field and blanks it, discarding the
                    ' DS_NOME_FATURA text loaded above.
                    If cmb_Fatura.SelectedIndex = 0 Then
                        txt_Nome_Fatura.Visible = False
                        lab_Nome_Fatura.Visible = False

                        txt_Nome_Fatura.Text = ""
                    Else
                        txt_Nome_Fatura.Visible = True
                        lab_Nome_Fatura.Visible = True
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()

                    If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                    If Not IsDBNull(.Fields("DS_FILIAL").Value) Then lbl_Filial.Text = .Fields("DS_FILIAL").Value
                    If Not IsDBNull(.Fields("DS_SINTEGRA").Value) Then lbl_Sintegra.Text = .Fields("DS_SINTEGRA").Value
                    ' The logo is stored as bytes and decoded through a MemoryStream.
                    ' Image.FromStream needs the stream to stay open for as long as the image is
                    ' used, so the stream is not disposed here.
                    If Not IsDBNull(.Fields("DS_LOGOMARCA").Value) Then
                        Dim Blob As Byte()
                        Blob = .Fields("DS_LOGOMARCA").Value
                        Dim ms As New MemoryStream(Blob)
                        img_Foto.Image = Image.FromStream(ms)
                    Else
                        img_Foto.Image = Nothing
                    End If

                    ' The related series is looked up only when the code is numeric, because the
                    ' text is placed directly into the lookup filter.
                    If IsNumeric(txt_SerieNFSE.Text) Then
                        frm_Principal.st_Status.Text = "Aguarde... Buscando Série Enviar NFSe."
                        Application.DoEvents()
                        ' Passes the calling method and form names, then the column to return, the
                        ' table and the filter, e.g. "(CD_SERIE = 3)" for a series code of 3.
                        lbl_SerieNFSE.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_SERIE", "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", "(CD_SERIE = " & txt_SerieNFSE.Text & ")", "", "")
                    End If

                Else
                    ' Loading_Fim is called on both exit paths so it always pairs with the
                    ' Loading_Inicia call above.
                    Call Loading_Fim(False)
                    Exit Sub
                End If
            End With

            Call Loading_Fim(False)

            ' Captured after the controls are filled, so it holds the loaded value of whichever
            ' control has focus.
            If Not Me.ActiveControl Is Nothing Then txt_DescCampo = Me.ActiveControl.Text

            Call Controla_Botoes(Controles.Localizar)
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Every handler in this form reports errors the same way, appending the method name to
            ' the message.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the form for a new record. Comando 0 comes from the New shortcut; 2 also closes the
    ''' open recordset.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = Eventos.Novo Then
                ' The shortcut is ignored while the New button is disabled, so the key cannot do
                ' what the button does not allow.
                If btn_Novo.Enabled = False Then Return
                ' While Editar is disabled the user is asked to save first. Answering No drops the
                ' changes when Type_Cast runs below.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            If Comando = Comandos.Cancelar Then
                If TbSerie_NF.State = 1 Then
                    Call TbSerie_NF.Close()
                End If
            End If

            ' Type_Cast runs after any save or close, so the save sees the values still present in
            ' the controls.
            Type_Cast(Me)

            Call Controla_Botoes(Controles.Novo)
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Releases both recordsets this form keeps open, closing each one only if it is open before
    ''' setting it to Nothing.
    ''' </summary>
    Private Sub frm_Filial_Serie_NF_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbSerie_NF.State = 1 Then TbSerie_NF.Close()
            TbSerie_NF = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher for the shortcuts. Every branch runs only when Shift is not held, and
    ''' e.Handled stays False so the key still reaches the focused control.
    ''' </summary>
    Private Sub frm_Filial_Serie_NF_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' ########################################################## ' 
            ' #           TRATAMENTO PARA ATALHOS BOTOES E MENU        # '
            ' ########################################################## ' 
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then '' NOVO
                e.Handled = False
                Call Novo(Eventos.Novo)
                ' Focus goes to the series field only if Novo left it enabled.
                If txt_Serie.Enabled = True Then txt_Serie.Focus()

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then '' GRAVAR
                e.Handled = False

                Call Gravar(0)

            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then '' PESQUISAR
                e.Handled = False
                ' With change permission and Editar disabled, the user is asked to save first, but
                ' only when the current code exists in the table. No is the default button, and
                ' answering No clears the shared ErrorProvider.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", "CD_SERIE", 0) = True Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()

                            End If
                        End If
                    End If
                End If

                ' If validation errors are still flagged, the search is abandoned so they stay
                ' visible.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                    Exit Sub
                End If

                ' frm_Nome is set to this form's name before the search form opens. Localizar then
                ' loads whatever Codigo_Pesquisado holds, and does nothing if it is 0.
                frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqFilial_Serie_NF, "frm_Filial_Serie_NF", False, False)
                Call Localizar()

            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then '' IMPRIMIR
                e.Handled = False

                Call Relatorio()

            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then '' EDITAR
                e.Handled = False

                Call Alterar()

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then '' EXCLUIR
                e.Handled = False

                Call Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then '' CANCELAR
                e.Handled = False
                ' Focus is moved before Cancelar runs, and only when the series field is enabled.
                If txt_Serie.Enabled = True Then txt_Serie.Focus()

                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then '' ESTRUTURA DA TABELA
                e.Handled = False

                ' Passes both the table the form edits and the view it reads from.
                Call Informacao_Tabelas(Me, "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", "SEL_EMPRESAS_FILIAIS_SERIE_NOTAS")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then '' SAIR
                e.Handled = False

                ' Closing raises FormClosed, which releases the recordsets.
                Me.Close()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every key press is handed to Enter_Tab.
    ''' </summary>
    Private Sub frm_Filial_Serie_NF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            'Verifica se acao foi digitada
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            ' The button does not act directly. It sends the key described by
            ' Busca_Descricao_Tecla, wrapped in braces as SendKeys syntax requires, so KeyDown
            ' applies the same checks as the keyboard shortcut.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Only the button path records this form in frm_Chamou; pressing the search key
            ' directly skips this assignment.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Filial_Serie_NF_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try
            Select Case frm_Nome
                ' Loads the pending record only when the form was opened under this caller name
                ' with a positive code. Localizar then resets the code to 0.
                Case "CHAMOU_CADASTRO" 'TRATAMENTO CASO TENHA CADASTRADO NOVO REGISTRO
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If
            End Select


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
