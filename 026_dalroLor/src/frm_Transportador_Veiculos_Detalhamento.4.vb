' Lets the user maintain the vehicles of one carrier. Header fields are copied from the carrier
' form, a grid lists that carrier's vehicles from a database view, and text fields hold the
' vehicle, driver, plates, ANTT and UF. Toolbar buttons do no work themselves: each one sends the
' keystroke mapped to its command through SendKeys, so the form-level KeyDown handler is the one
' place that dispatches new, save, search, print, edit, delete, cancel, table info and exit. Load
' sets permissions and the ADODB recordset, then fills the header, then the grid, then starts a
' new record. FormClosing offers to save pending edits, and FormClosed closes and releases the
' TbVeiculos and TbPermissoes recordsets.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Transportador_Veiculos_Detalhamento
    Inherits System.Windows.Forms.Form

    '------------------------------------------------------------------------------
    ' Gerador de Codigo VB.Net
    ' - Frm_Padrao_Cadastro_Detalhamento - Variaveis -
    '------------------------------------------------------------------------------

    Private Sub Novo(ByVal Comando As Byte)

        ' Prepares the form for a new record. Comando 0 is the user path, from the key or from
        ' Load: it leaves when btn_Novo is disabled, and when btn_Editar is disabled (the editing
        ' state) it offers to save first. Comando 2 closes TbVeiculos instead. Any other value
        ' skips both branches and goes straight to the reset.
        Try
            '------------------------------------------------------------------------------
            ' Gerador de Codigo VB.Net
            ' - Frm_Padrao_Cadastro_Detalhamento - Botões -
            '------------------------------------------------------------------------------

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            ' Lets the status bar repaint before the work starts; without it the "Aguarde..." text
            ' might never show.
            Application.DoEvents()

            If Comando = 0 Then

                ' The status text is reset before the early exit so the bar is not left showing
                ' "Aguarde...".
                If Not btn_Novo.Enabled Then frm_Principal.st_Status.Text = "Pronto." : Exit Sub

                ' Item de Segurança caso seja chamado o Novo em edição
                If Not btn_Editar.Enabled Then
                    ' Começa a Inclusão
                    ' Pergunta se grava antes de incluir
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                        ' Saving happens before Type_Cast and Controla_Botoes run, so the fields
                        ' still hold the data being written.
                        Gravar(0)
                    End If

                End If

            End If

            ' State 1 is ADODB's adStateOpen; the check keeps Close from being called on a
            ' recordset that is not open, which would raise an error.
            If Comando = 2 Then
                If TbVeiculos.State = 1 Then TbVeiculos.Close()
            End If

            ' Both calls run only after the optional save, so whatever they do to the controls and
            ' buttons cannot affect the data the user chose to keep.
            Type_Cast(Me)
            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

            ' - Erro:
        Catch ex As Exception
            trata_erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub Formata_Campos()

        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' Non-numeric text, including an empty box, is replaced by 0 so that Format always
            ' receives a number.
            If Not IsNumeric(txt_Quilometragem.Text) Then txt_Quilometragem.Text = 0
            ' "Standard" is the named numeric format with digit grouping and two decimal places;
            ' separators follow the current culture.
            txt_Quilometragem.Text = Format(txt_Quilometragem.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."

            ' - Erro:
        Catch ex As Exception
            trata_erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub Alinha_Header()

        Try

            ' Only the first column header is centred. AutoGenerateColumns is turned off before
            ' Carrega_Grid_Itens binds data, so the grid keeps its designer columns instead of
            ' adding one per field of the view.
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.AutoGenerateColumns = False

            ' - Erro:
        Catch ex As Exception
            trata_erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub Carrega_Totais_Itens()

        Try

            ' Called from Load after Carrega_Dados_Cabecalho, because the grid query reads the
            ' carrier code that the header step writes into ed_Entidade.
            Carrega_Grid_Itens()
            Formata_Campos()

            ' - Erro:
        Catch ex As Exception
            trata_erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub Carrega_Grid_Itens()

        Try
            ' A new DataSet and BindingSource are built on each call, so every refresh replaces
            ' the earlier results instead of merging with them.
            Dim TbDetalhe As New DataSet
            Dim Source As New BindingSource
            Dim Sql As String

            ' Val keeps only the leading numeric part of the carrier code, so "12a" becomes 12,
            ' and empty or non-numeric text becomes 0, which queries CD_TRANSPORTADOR = 0.
            Sql = "SELECT * FROM DBO.SEL_ENTIDADES_VEICULOS WHERE (CD_TRANSPORTADOR = " & Val(ed_Entidade.Text) & ") ORDER BY CD_VEICULO"

            '----------------------------------------------------------------------------
            ' Pesquisando Dados
            '----------------------------------------------------------------------------
            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            ' Loading_Inicia and Loading_Fim bracket the query; an exception in between jumps to
            ' the Catch and skips Loading_Fim.
            Loading_Inicia(False)
            ' Set_Data_Pesquisa must name the table "SEL_ENTIDADES_VEICULOS"; the DataMember line
            ' below looks the table up by that same name.
            Set_Data_Pesquisa(Sql, TbDetalhe, "SEL_ENTIDADES_VEICULOS", 0)

            Source.DataSource = TbDetalhe
            Source.DataMember = TbDetalhe.Tables("SEL_ENTIDADES_VEICULOS").TableName
            dgv_Detalhamento.DataSource = Source

            ' Restores the row selected before the refresh. Row 0 is deselected first so that only
            ' one row stays marked. If Linha_Atual is past the last row, the indexer throws and
            ' the error goes to trata_erros.
            If Linha_Atual > 0 Then
                dgv_Detalhamento.Rows(0).Selected = False
                dgv_Detalhamento.Rows(Linha_Atual).Selected = True
            End If

            Loading_Fim(False)

            Dim Descr As String = String.Empty

            st_Status.Text = "Pronto."

            ' - Erro:
        Catch ex As Exception
            trata_erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub Carrega_Dados_Cabecalho()

        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ' The header is copied from frm_Transportador's controls, so that form must already
            ' show the chosen carrier when this form loads.
            ed_Entidade.Text = frm_Transportador.lbl_Cod.Text
            lbl_Entidade.Text = frm_Transportador.txt_Entidade.Text
            ed_NrCNPJ.Text = frm_Transportador.txt_NrCNPJ.Text

            st_Status.Text = "Pronto."

            ' - Erro:
        Catch ex As Exception
            trata_erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Transportador_Veiculos_Detalhamento_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try
            '------------------------------------------------------------------------------
            ' Gerador de Codigo VB.Net
            ' - Frm_Padrao_Cadastro_Detalhamento - Validações -
            '------------------------------------------------------------------------------

            If TbVeiculos.State = 1 Then TbVeiculos.Close()
            ' Each recordset is closed only if it is open and is then set to Nothing. This runs
            ' after FormClosing has let the close go ahead.
            TbVeiculos = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            '==============================================================================================
            'FECHANDO FORMULÁRIO - COLETOR DE LIXO
            '==============================================================================================
            Libera_Form(Me)

            ' - Erro:
        Catch ex As Exception
            trata_erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Transportador_Veiculos_Detalhamento_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Try
            'Valida as permissões de Edição deste Usuário.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                ' Only users with the X_Alterar permission reach the save prompt and the
                ' error-provider check; for anyone else the close goes ahead with no question.
                If Not btn_Editar.Enabled Then

                    ' DefaultButton3 makes Cancel the default, so pressing Enter keeps the form
                    ' open rather than saving or discarding.
                    Select Case MsgBox(Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)

                        Case MsgBoxResult.Cancel
                            ' Leaves before the error-provider check, since the close is already
                            ' cancelled.
                            e.Cancel = True
                            Exit Sub

                        Case MsgBoxResult.Yes
                            Gravar(0)

                        Case MsgBoxResult.No
                            ' Choosing No discards the edit, so pending validation marks are
                            ' cleared and the check below cannot block the close.
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                ' When the parent MDI form is closing, this form is disposed right
                                ' away.
                                MyBase.Dispose()
                            End If
                    End Select

                End If

                ' After Yes, or when not editing, the close is still cancelled while any control
                ' on the form keeps a message in the shared ErrorProvider, for example txt_Veiculo
                ' left empty after Gravar.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If
            ' - Erro:
        Catch ex As Exception
            trata_erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Transportador_Veiculos_Detalhamento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            ' The Cd_* values are the mapped command keys. Buttons send these same keys, so mouse
            ' and keyboard share each branch below, and a branch acts only when Shift is not held.
            If e.KeyCode = Cd_Novo Then
                If e.Shift = 0 Then ' Tecla normal
                    ' Handled stays False, so the key is not consumed here.
                    e.Handled = False
                    Novo(0)

                    ' Focus goes to the first entry field only after Novo has reset the form.
                    If txt_Veiculo.Enabled Then txt_Veiculo.Focus()

                    Exit Sub
                End If
            End If

            If e.KeyCode = Cd_Salvar Then
                If e.Shift = 0 Then ' Tecla normal
                    e.Handled = False
                    Gravar(0)
                    Exit Sub
                End If
            End If

            If e.KeyCode = Cd_Pesquisar Then
                If e.Shift = 0 Then ' Tecla normal
                    e.Handled = False

                    ' Before opening the search, a user who may edit and is editing a record that
                    ' Verifica_Localizar finds in TBL_ENTIDADES_VEICULOS is offered a save, with
                    ' No as the default button.
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        If Not btn_Editar.Enabled Then
                            If Verifica_Localizar(lbl_Cod.Text, "TBL_ENTIDADES_VEICULOS", "CD_VEICULO", 0) Then
                                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbYes Then
                                    Gravar(0)
                                Else ' Se nao querer salvar limpe as validacoes do detalhamento...
                                    frm_Principal.ErrorProvider.Clear()
                                End If
                            End If
                        End If
                    End If

                    ' Any validation mark still present stops the search, so unsaved invalid data
                    ' is not silently dropped.
                    If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub

                    ' frm_Nome is global state read by other forms; Shown here also reads it to
                    ' decide whether to call Localizar.
                    frm_Nome = Name ' Variavel Global que armazena o nome do formulario para retorna-lo

                    ' The search form is shown first and Localizar runs after it, so it can load
                    ' whatever record the search chose.
                    Centra_Pesquisa(frm_PesqTransportador_Veiculos, "frm_Transportador_Veiculos_Detalhamento", False, False)

                    Localizar()
                    Exit Sub
                End If
            End If

            If e.KeyCode = Cd_Imprimir Then
                If e.Shift = 0 Then ' Tecla normal
                    e.Handled = False
                    Relatorio()
                    Exit Sub
                End If
            End If

            If e.KeyCode = Cd_Editar Then
                If e.Shift = 0 Then ' Tecla normal
                    e.Handled = False
                    Alterar()
                    Exit Sub
                End If
            End If

            If e.KeyCode = Cd_Excluir Then
                If e.Shift = 0 Then ' Tecla normal
                    e.Handled = False
                    Excluir()
                    Exit Sub
                End If
            End If

            If e.KeyCode = Cd_Cancelar Then
                If e.Shift = 0 Then ' Tecla normal
                    e.Handled = False
                    ' Unlike Novo, focus moves before Cancelar runs.
                    If txt_Veiculo.Enabled Then txt_Veiculo.Focus()
                    Cancelar()

                    Exit Sub
                End If
            End If

            If e.KeyCode = Cd_InfoTab Then
                If e.Shift = 0 Then ' Tecla normal
                    e.Handled = False
                    ' Passes both the table and the view name that this form uses.
                    Informacao_Tabelas(Me, "TBL_ENTIDADES_VEICULOS", "SEL_ENTIDADES_VEICULOS")
                    Exit Sub
                End If
            End If

            If e.KeyCode = Cd_Sair Then
                If e.Shift = 0 Then ' Tecla normal
                    e.Handled = False
                    ' Close raises FormClosing, so the save prompt and validation check still
                    ' apply to this key.
                    Me.Close()
                    Exit Sub
                End If
            End If

            ' - Erro:
        Catch ex As Exception
            trata_erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Transportador_Veiculos_Detalhamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try

            ' Form-level key handlers only see keys typed in child controls when the form's
            ' KeyPreview is True.
            Enter_Tab(Me, e)

            ' - Erro:
        Catch ex As Exception
            trata_erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Transportador_Veiculos_Detalhamento_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            '------------------------------------------------------------------------------
            ' Gerador de Codigo VB.Net
            ' - Frm_Padrao_Cadastro_Detalhamento - Carrega -
            '------------------------------------------------------------------------------

            Get_Permissao_Usuario(TbPermissoes, Me)

            ' Carregando dicas da Barra Menu
            Dicas_BarraMenu(Me, bar_Menu)

            ' Carrega Imagens do Formulario
            Carrega_Imagens()

            ' Carrega configurações do formulario
            Carrega_Configuracoes_Formulario(Me)

            Cria_TxtFoco(Me)

            ' The recordset uses the shared connection CnBanco with a client-side cursor. This
            ' must be set before any later code opens TbVeiculos.
            TbVeiculos.ActiveConnection = CnBanco
            TbVeiculos.CursorLocation = CursorLocationEnum.adUseClient

            ' Alinhamento do Header.
            Alinha_Header()

            ' Carrega Dados do Cabecalho.
            Carrega_Dados_Cabecalho()

            ' Must follow Carrega_Dados_Cabecalho, because the grid query filters on the carrier
            ' code copied into ed_Entidade.
            Carrega_Totais_Itens()

            ' Novo(0) returns at once if btn_Novo is disabled at this point, leaving the form in
            ' whatever state the earlier steps set.
            Novo(0)
            ' - Erro:
        Catch ex As Exception
            trata_erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Veiculo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Veiculo.GotFocus

        ' Shows the hint text for the field. The last argument is 0 here and 1 for every other
        ' field in this form.
        ComFocus(Me, txt_Veiculo, "Nome do Veículo.", 0)

    End Sub

    Private Sub txt_Veiculo_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Veiculo.KeyPress

        ' Letras returns the character to keep, and that value replaces the typed key.
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_Veiculo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Veiculo.Validating

        Try

            ' When the text equals txt_DescCampo, validation is skipped and any existing mark is
            ' left as it is.
            If txt_Veiculo.Text = txt_DescCampo Then Exit Sub
            If Trim(txt_Veiculo.Text) = "" Then
                ' Empty or blank text gets a mark in the shared ErrorProvider. e.Cancel is never
                ' set, so focus still leaves the field; the mark is what later blocks closing and
                ' searching.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "O Nome do Veículo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' An empty message removes the mark once the field has a value.
            Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "", ErrorIconAlignment.MiddleLeft)

            ' - Erro:
        Catch ex As Exception
            trata_erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Dim Cod_Tecla As String

        Try

            ' Busca_Descricao_Tecla turns the command key into a key name, and the braces form the
            ' SendKeys notation for a named key. The queued key then reaches the form's KeyDown
            ' handler.
            Cod_Tecla = Busca_Descricao_Tecla(Cd_Novo)
            SendKeys.Send("{" & Cod_Tecla & "}")

            ' - Erro:
        Catch ex As Exception
            trata_erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Dim Cod_Tecla As String

        Try

            Cod_Tecla = Busca_Descricao_Tecla(Cd_Editar)
            SendKeys.Send("{" & Cod_Tecla & "}")

            ' - Erro:
        Catch ex As Exception
            trata_erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Dim Cod_Tecla As String

        Try

            Cod_Tecla = Busca_Descricao_Tecla(Cd_Excluir)
            SendKeys.Send("{" & Cod_Tecla & "}")

            ' - Erro:
        Catch ex As Exception
            trata_erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Dim Cod_Tecla As String

        Try

            ' frm_Chamou is set only when searching through the button, not when the search key is
            ' pressed directly.
            frm_Chamou = Name
            Cod_Tecla = Busca_Descricao_Tecla(Cd_Pesquisar)
            SendKeys.Send("{" & Cod_Tecla & "}")

            ' - Erro:
        Catch ex As Exception
            trata_erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Dim Cod_Tecla As String

        Try

            Cod_Tecla = Busca_Descricao_Tecla(Cd_Imprimir)
            SendKeys.Send("{" & Cod_Tecla & "}")

            ' - Erro:
        Catch ex As Exception
            trata_erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Dim Cod_Tecla As String

        Try

            Cod_Tecla = Busca_Descricao_Tecla(Cd_Salvar)
            SendKeys.Send("{" & Cod_Tecla & "}")

            ' - Erro:
        Catch ex As Exception
            trata_erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Dim Cod_Tecla As String

        Try

            Cod_Tecla = Busca_Descricao_Tecla(Cd_Cancelar)
            SendKeys.Send("{" & Cod_Tecla & "}")

            ' - Erro:
        Catch ex As Exception
            trata_erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Dim Cod_Tecla As String

        Try

            Cod_Tecla = Busca_Descricao_Tecla(Cd_Ajuda)
            SendKeys.Send("{" & Cod_Tecla & "}")

            ' - Erro:
        Catch ex As Exception
            trata_erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Dim Cod_Tecla As String

        Try

            Cod_Tecla = Busca_Descricao_Tecla(Cd_InfoTab)
            SendKeys.Send("{" & Cod_Tecla & "}")

            ' - Erro:
        Catch ex As Exception
            trata_erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Dim Cod_Tecla As String

        Try

            Cod_Tecla = Busca_Descricao_Tecla(Cd_Sair)
            SendKeys.Send("{" & Cod_Tecla & "}")

            ' - Erro:
        Catch ex As Exception
            trata_erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Transportador_Veiculos_Detalhamento_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try
            ' When opened from the register with a positive Codigo_Pesquisado, the record is
            ' loaded and the method returns before maximizing, so in that case the window keeps
            ' its size.
            If frm_Nome = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then
                Localizar()
                Exit Sub
            End If

            WindowState = FormWindowState.Maximized
            ' - Erro:
        Catch ex As Exception
            trata_erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

#Region "       Foco / NãoFoco"

    '===============================================================================================================================
    '== Foco / NãoFoco
    '===============================================================================================================================
    Private Sub txt_Veiculo_LostFocus(sender As Object, e As EventArgs) Handles txt_Veiculo.LostFocus

        Try

            ' Undoes the focus highlight set by ComFocus when the user leaves the field.
            SemFocus(Me, txt_Veiculo, 1)

            ' - Erro:
        Catch ex As Exception
            trata_erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Motorista_GotFocus(sender As Object, e As EventArgs) Handles txt_Motorista.GotFocus

        ComFocus(Me, txt_Motorista, "Nome do Motorista.", 1)

    End Sub

    Private Sub txt_Motorista_LostFocus(sender As Object, e As EventArgs) Handles txt_Motorista.LostFocus

        SemFocus(Me, txt_Motorista, 1)

    End Sub

    Private Sub txt_Motorista_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Motorista.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub
    Private Sub txt_Placa_GotFocus(sender As Object, e As EventArgs) Handles txt_Placa.GotFocus

        ComFocus(Me, txt_Placa, "Número da Placa.", 1)

    End Sub

    Private Sub txt_Placa_LostFocus(sender As Object, e As EventArgs) Handles txt_Placa.LostFocus

        SemFocus(Me, txt_Placa, 1)

    End Sub

    Private Sub txt_Placa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Placa.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_Placa_Reboque_GotFocus(sender As Object, e As EventArgs) Handles txt_Placa_Reboque.GotFocus
        Try
            ComFocus(Me, txt_Placa_Reboque, "Número da Placa do Reboque.", 1)

            ' - Erro:
        Catch ex As Exception
            trata_erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Placa_Reboque_LostFocus(sender As Object, e As EventArgs) Handles txt_Placa_Reboque.LostFocus
        Try
            SemFocus(Me, txt_Placa_Reboque, 1)

            ' - Erro:
        Catch ex As Exception
            trata_erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Placa_Reboque_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Placa_Reboque.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_ANTT_GotFocus(sender As Object, e As EventArgs) Handles txt_ANTT.GotFocus
        Try

            ComFocus(Me, txt_ANTT, "Número de Registro na ANTT.", 1)

            ' - Erro:
        Catch ex As Exception
            trata_erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_ANTT_LostFocus(sender As Object, e As EventArgs) Handles txt_ANTT.LostFocus
        Try
            SemFocus(Me, txt_ANTT, 1)

            ' - Erro:
        Catch ex As Exception
            trata_erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_ANTT_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_ANTT.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_ANTT_Validating(sender As Object, e As CancelEventArgs) Handles txt_ANTT.Validating

    End Sub

    Private Sub txt_UFVeiculo_GotFocus(sender As Object, e As EventArgs) Handles txt_UFVeiculo.GotFocus

        ComFocus(Me, txt_UFVeiculo, "Código do Estado / UF do Veiculo.", 1)

    End Sub

    Private Sub txt_UFVeiculo_LostFocus(sender As Object, e As EventArgs) Handles txt_UFVeiculo.LostFocus

        SemFocus(Me, txt_UFVeiculo, 1)

    End Sub

    Private Sub txt_UFVeiculo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_UFVeiculo.KeyDown
        Try
            ' The field's search key acts like a click on the UF button; the KeyEventArgs is
            ' passed where EventArgs is expected.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_UFVeiculo_Click(sender, e)
            End If

            ' - Erro:
        Catch ex As Exception
            trata_erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_UFVeiculo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_UFVeiculo.KeyPress

        ' Numeros works on the character's numeric code, and the returned code is turned back into
        ' a character, so the field only takes what Numeros lets through.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

#End Region

End Class
