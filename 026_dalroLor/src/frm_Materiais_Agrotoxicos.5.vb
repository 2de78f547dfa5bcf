' Shows and loads the pesticide details for the material open on frm_Materiais. The Load handler
' first binds the recordsets to CnBanco and puts the form in new-entry mode with Novo(0). Shown
' then copies the material header, sets Codigo_Pesquisado and calls Localizar. Localizar reads the
' SEL_MATERIAIS_AGROTOXICOS view into the text boxes, or goes back to Novo(0) when there is no
' row. Codigo_Pesquisado is the shared trigger: a search runs only while it is nonzero, and
' Localizar resets it to zero once the query is open. Key shortcuts send the user's actions to
' their routines, and FormClosed closes and releases the three recordsets.
Imports ADODB
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports dalroLor.Procedures


Partial Public Class frm_Materiais_Agrotoxicos
    Inherits Form

#Region "ROTINAS DE USUARIO"

    ''' <summary>
    ''' Fills the form from the view row for the current material. The guard tests
    ''' Codigo_Pesquisado, but the query itself filters on frm_Materiais.txt_Codigo. The two must
    ''' agree, and Shown makes them agree by copying the header code into Codigo_Pesquisado.
    ''' </summary>
    Private Sub Localizar()

        Try

            If Codigo_Pesquisado = 0 Then Exit Sub

            Type_Cast(Me)

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."

            ' Lets the status text repaint before the blocking query runs.
            Application.DoEvents()

            Loading_Inicia(False)

            Dim Sql As String

            With TbSolicitacaoItens

                ' State 1 means the recordset is open, and ADO raises an error when Open is called
                ' on a recordset that is already open, so any earlier result is closed first.
                If .State = 1 Then .Close()

                ' CLng raises an error on a non-numeric material code, so the Catch block handles
                ' it and nothing is queried. Otherwise only a Long is concatenated into the
                ' filter.
                Sql = "SELECT * FROM DBO.SEL_MATERIAIS_AGROTOXICOS WHERE (CD_MATERIAL = " & CLng(My.Forms.frm_Materiais.txt_Codigo.Text) & ")"

                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                ' Cleared straight away, so a later call to Localizar exits at the guard unless
                ' something sets a new code.
                Codigo_Pesquisado = 0

                Sql = String.Empty

                ' RecordCount is accurate here because Load sets a client-side cursor. With no
                ' row, the form falls back to new-entry mode, and Loading_Fim is called here
                ' because Exit Sub skips the call at the end.
                If .RecordCount <= 0 Then

                    Novo(0)

                    Loading_Fim(False)

                    Exit Sub

                End If

                ' Numeric and date columns are checked with IsNumeric or IsDate, and text columns
                ' with IsDBNull. Either way, a null value leaves the control as it already was,
                ' not blanked.
                If IsNumeric(.Fields("CD_MATERIAL").Value) Then ed_Produto.Text = (.Fields("CD_MATERIAL").Value)
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = (.Fields("DT_CADASTRO").Value)
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = (.Fields("DT_ATUALIZACAO").Value)

                If Not IsDBNull(.Fields("DS_SUBCLASSIFICACAO").Value) Then txt_SubClassificacao.Text = (.Fields("DS_SUBCLASSIFICACAO").Value)
                If Not IsDBNull(.Fields("DS_CLASSE_TOXICOLOGICA").Value) Then txt_ClasseToxicologica.Text = (.Fields("DS_CLASSE_TOXICOLOGICA").Value)
                If Not IsDBNull(.Fields("DS_PRINCIPIO_ATIVO").Value) Then txt_PrincipioAtivo.Text = (.Fields("DS_PRINCIPIO_ATIVO").Value)
                If Not IsDBNull(.Fields("DS_CULTURA").Value) Then txt_Cultura.Text = (.Fields("DS_CULTURA").Value)
                If Not IsDBNull(.Fields("DS_DIAGNOSTICO").Value) Then txt_Diagnostico.Text = (.Fields("DS_DIAGNOSTICO").Value)
                If Not IsDBNull(.Fields("DS_DOSAGEM").Value) Then txt_DescDosagem.Text = (.Fields("DS_DOSAGEM").Value)
                If Not IsDBNull(.Fields("DS_EPOCA_APLICAR").Value) Then txt_Epoca.Text = (.Fields("DS_EPOCA_APLICAR").Value)
                If Not IsDBNull(.Fields("DS_EQUIPAMENTO").Value) Then txt_Equipamento.Text = (.Fields("DS_EQUIPAMENTO").Value)
                If Not IsDBNull(.Fields("DS_FITOXIDADE").Value) Then txt_Fitoxidade.Text = (.Fields("DS_FITOXIDADE").Value)
                If Not IsDBNull(.Fields("DS_CARRENCIA").Value) Then txt_Carencia.Text = (.Fields("DS_CARRENCIA").Value)
                If Not IsDBNull(.Fields("DS_INGREDIENTE_ATIVO_LIVROS").Value) Then txt_Ingredientes.Text = (.Fields("DS_INGREDIENTE_ATIVO_LIVROS").Value)
                If Not IsDBNull(.Fields("DS_FORMULACAO_LIVROS").Value) Then txt_Formulacao.Text = (.Fields("DS_FORMULACAO_LIVROS").Value)
                If Not IsDBNull(.Fields("DS_CLASSE_LIVROS").Value) Then txt_ClasseLivros.Text = (.Fields("DS_CLASSE_LIVROS").Value)
                If Not IsDBNull(.Fields("DS_CONCENTRACAO_LIVROS").Value) Then txt_Concentracao.Text = (.Fields("DS_CONCENTRACAO_LIVROS").Value)
                ' This is the only assignment that converts explicitly with ToString; the others
                ' rely on implicit conversion to the Text string.
                If Not IsDBNull(.Fields("DS_GRUPO_EMBALAGENS").Value) Then txt_Grupo_Embalagens.Text = (.Fields("DS_GRUPO_EMBALAGENS").Value).ToString
                If Not IsDBNull(.Fields("NR_CODIGO_CULTURA").Value) Then txt_CodCultura.Text = (.Fields("NR_CODIGO_CULTURA").Value)
                If Not IsDBNull(.Fields("DS_CALDA_AGUA").Value) Then txt_Calda_Agua.Text = (.Fields("DS_CALDA_AGUA").Value)
                If Not IsDBNull(.Fields("DS_MIP_MEP").Value) Then txt_mip_mep.Text = (.Fields("DS_MIP_MEP").Value)
                If IsNumeric(.Fields("NR_NUMERO_RISCO").Value) Then txt_NrRisco.Text = (.Fields("NR_NUMERO_RISCO").Value)
                If IsNumeric(.Fields("NR_NUMERO_ONU").Value) Then txt_NrONU.Text = (.Fields("NR_NUMERO_ONU").Value)
                If IsNumeric(.Fields("NR_REGISTRO_MIN_AGRICULTURA").Value) Then txt_RegMinisterio.Text = (.Fields("NR_REGISTRO_MIN_AGRICULTURA").Value)
                If IsNumeric(.Fields("NR_CERTIFICADO").Value) Then txt_Certificado.Text = (.Fields("NR_CERTIFICADO").Value)
                If IsNumeric(.Fields("NR_AREA_TRATAR").Value) Then txt_Area.Text = (.Fields("NR_AREA_TRATAR").Value)
                If IsNumeric(.Fields("NR_DOSAGEM_PRODUTO").Value) Then txt_NrDosagem.Text = (.Fields("NR_DOSAGEM_PRODUTO").Value)
                If Not IsDBNull(.Fields("DS_ORIENTACOES_MAJEO").Value) Then txt_Orientacoes_Manejo.Text = (.Fields("DS_ORIENTACOES_MAJEO").Value)
                If Not IsDBNull(.Fields("DS_OBSERVACOES").Value) Then txtObservacoes.Text = (.Fields("DS_OBSERVACOES").Value)
                If IsNumeric(.Fields("CD_AREA_TRATAR_SIGA").Value) Then txtCodigoAreaTratar.Text = (.Fields("CD_AREA_TRATAR_SIGA").Value)
                If IsNumeric(.Fields("CD_CULTURA_SIGA").Value) Then txtCodigoCultura.Text = (.Fields("CD_CULTURA_SIGA").Value)
                If IsNumeric(.Fields("CD_DIAGNOSTICO_SIGA").Value) Then txtCodigoDiagnostico.Text = (.Fields("CD_DIAGNOSTICO_SIGA").Value)
                If IsNumeric(.Fields("CD_DOSAGEM").Value) Then txtCodigoDosagem.Text = (.Fields("CD_DOSAGEM").Value)

                ' The modality code and its description are read only when the code column is not
                ' null, so a null code also leaves lbDescricaoModalidadeAplicacao untouched.
                If Not IsDBNull(.Fields("CD_MODALIDADE_APLICACAO").Value) Then

                    If IsNumeric(.Fields("CD_MODALIDADE_APLICACAO").Value) Then txtModalidade.Text = (.Fields("CD_MODALIDADE_APLICACAO").Value)

                    If Not IsDBNull(.Fields("DS_MODALIDADE").Value) Then lbDescricaoModalidadeAplicacao.Text = (.Fields("DS_MODALIDADE").Value)

                End If

                If IsNumeric(TbSolicitacaoItens.Fields("CD_AGROTOXICO_CIDASC").Value) Then txtAgrotoxicoCidasc.Text = (TbSolicitacaoItens.Fields("CD_AGROTOXICO_CIDASC").Value)

                ' This message and the ones in Novo go to an unqualified st_Status, unlike the
                ' first and last messages, which name frm_Principal.
                st_Status.Text = "Aguarde... Atualizando Relacionamentos."

                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = (.Fields("DS_LOGIN").Value)
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = (.Fields("DS_LOGINAT").Value)

            End With

            ' The header is refreshed only after a row is found. The no-row path above leaves it
            ' to the caller.
            Carrega_Dados_Cabecalho()

            ' A found record uses button state 4, whereas Novo uses state 1.
            Controla_Botoes(4)

            Loading_Fim(False)

            My.Forms.frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' The error text carries the method name, found through reflection, so the report
            ' shows which routine failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Comando 0 is the user-driven path: it may stop early or offer to save first. Comando 2 also
    ''' closes the current recordset. Any other value skips both checks and only resets the fields
    ''' and buttons.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            st_Status.Text = "Aguarde... Adicionando Novo Registro."

            Application.DoEvents()

            If Comando = 0 Then

                ' Returning here, before Type_Cast, leaves every field as it is.
                If Not btn_Novo.Enabled Then Exit Sub

                If btn_Editar.Enabled = False Then

                    ' The save prompt appears only while btn_Editar is disabled. Answering No
                    ' drops the pending values, because the reset below still runs.
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then

                        Gravar(0)

                    End If

                End If

            End If

            If Comando = 2 Then
                If TbSolicitacaoItens.State = 1 Then TbSolicitacaoItens.Close()
            End If

            ' Type_Cast, Formata_Campos and Controla_Botoes(1) run in this order, so the number
            ' formatting applies to whatever Type_Cast left in the boxes.
            Type_Cast(Me)

            Formata_Campos()

            Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Copies code, name and subgroup from the frm_Materiais controls. Shown then reads
    ''' ed_CodMaterial as the search key.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()

        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."

            Application.DoEvents()

            ed_CodMaterial.Text = My.Forms.frm_Materiais.txt_Codigo.Text

            ed_Material.Text = My.Forms.frm_Materiais.txt_Material.Text

            ed_SubGrupo.Text = My.Forms.frm_Materiais.lbl_SubGrupo.Text

            st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub Formata_Campos()

        Try

            st_Status.Text = "Aguarde... Formatando Campos."

            Application.DoEvents()

            ' A non-numeric dosage becomes 0 before CDbl, so the line below always gets a number.
            If Not IsNumeric(txt_NrDosagem.Text) Then txt_NrDosagem.Text = 0

            ' Six decimals with grouping: for example 2.5 becomes "2.500000" and 1234 becomes
            ' "1,234.000000" under a culture that uses a comma for grouping.
            txt_NrDosagem.Text = Format(CDbl(txt_NrDosagem.Text), "#,######0.000000")

            ' Area is replaced only when empty, unlike dosage, which is checked with IsNumeric.
            If String.IsNullOrEmpty(txt_Area.Text) Then txt_Area.Text = "0"

            ' Four decimals: for example 1234.5 becomes "1,234.5000".
            txt_Area.Text = Format(CDbl(txt_Area.Text), "#,####0.0000")


            st_Status.Text = "Pronto."

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "EVENTOS DO FORMULARIO"

    ''' <summary>
    ''' Closes each recordset that is open (State 1) before dropping the reference, so no cursor
    ''' stays open after the form goes.
    ''' </summary>
    Private Sub frm_Materiais_Agrotoxicos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try

            With TbSolicitacaoItens

                If .State = 1 Then .Close()

            End With

            TbSolicitacaoItens = Nothing

            With TbSolicitacao_Total

                If .State = 1 Then .Close()

            End With

            TbSolicitacao_Total = Nothing

            With TbPermissoes

                If .State = 1 Then .Close()

            End With

            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Materiais_Agrotoxicos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try

            ' Each shortcut fires only without Shift. Handled stays False, so the key is not
            ' marked as consumed. Focus moves to txt_NrRisco before Novo and Cancelar so editing
            ' starts on that field.
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                If txt_NrRisco.Enabled Then txt_NrRisco.Focus()
                Novo(0)
                Exit Sub
            End If
            If e.KeyCode = Cd_Salvar And e.Shift = False Then e.Handled = False : Gravar(0) : Exit Sub
            If e.KeyCode = Cd_Imprimir And e.Shift = False Then e.Handled = False : Relatorio() : Exit Sub
            If e.KeyCode = Cd_Editar And e.Shift = False Then e.Handled = False : Alterar() : Exit Sub
            If e.KeyCode = Cd_Excluir And e.Shift = False Then e.Handled = False : Excluir() : Exit Sub
            If e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                If txt_NrRisco.Enabled Then txt_NrRisco.Focus()
                Cancelar()
                Exit Sub
            End If
            ' Passes both the base table name and the view name that Localizar reads from.
            If e.KeyCode = Cd_InfoTab And e.Shift = False Then e.Handled = False : Informacao_Tabelas(Me, "TBL_MATERIAIS_AGROTOXICOS", "SEL_MATERIAIS_AGROTOXICOS") : Exit Sub
            If e.KeyCode = Cd_Sair And e.Shift = False Then e.Handled = False : Me.Close() : Exit Sub

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Materiais_Agrotoxicos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        Try

            Enter_Tab(Me, e)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' When opened from the register form with a code already set, Localizar runs at once. In that
    ''' case the header is filled only if a row is found, and the window is not maximized.
    ''' </summary>
    Private Sub frm_Materiais_Agrotoxicos_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try

            Select Case frm_Nome

                Case "CHAMOU_CADASTRO"

                    If Codigo_Pesquisado > 0 Then

                        Localizar()

                        Exit Sub

                    End If

            End Select

            Carrega_Dados_Cabecalho()

            ' The header text is converted implicitly to the numeric trigger that Localizar tests.
            Codigo_Pesquisado = ed_CodMaterial.Text

            Localizar()

            Me.WindowState = FormWindowState.Maximized

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Load runs before Shown, so the form starts in new-entry mode and the search in Shown then
    ''' fills it.
    ''' </summary>
    Private Sub frm_Materiais_Agrotoxicos_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try

            ' Permissions are loaded into TbPermissoes, which FormClosed closes later.
            Get_Permissao_Usuario(TbPermissoes, Me)

            Dicas_BarraMenu(Me, bar_Menu)

            Carrega_Imagens()

            Carrega_Configuracoes_Formulario(Me)

            Cria_TxtFoco(Me)

            With TbSolicitacaoItens

                .ActiveConnection = CnBanco

                ' A client-side cursor gives a real RecordCount, which the no-row test in
                ' Localizar depends on.
                .CursorLocation = CursorLocationEnum.adUseClient

            End With

            With TbSolicitacao_Total

                .ActiveConnection = CnBanco

                .CursorLocation = CursorLocationEnum.adUseClient

            End With

            Novo(0)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

End Class
