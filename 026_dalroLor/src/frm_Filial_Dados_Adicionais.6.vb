' Edits the additional data kept for one branch in TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS, taking
' the branch code and name from the open frm_Filial. Load prepares the form, binds
' Tb_DadosAdicionais to the shared connection, then either loads the existing row or starts a
' blank one. Field handlers pair ComFocus and SemFocus for hints and use Validating to set or
' clear messages on the shared frm_Principal.ErrorProvider. Closing reads that same provider to
' decide whether the form may close. FTP fields become required only while a save-to-FTP combo is
' at index 1, and a test button opens an ADO connection built from the SKC fields.
Imports ADODB
Imports System.Reflection

Partial Public Class frm_Filial_Dados_Adicionais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Setup runs in a fixed order. Permissions come first because FormClosing reads TbPermissoes.
    ''' The recordset gets its connection before the branch lookup. frm_Filial must already be open,
    ''' since its text boxes supply the branch code.
    ''' </summary>
    Private Sub frm_Filial_Dados_Adicionais_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The manager is built over this form, and the AcrossFirst scheme is applied to its
        ' controls before anything else runs.
        Dim Tp_DefTabOrder As nMivorio.TabOrder.TabOrderManager.TabScheme

        Dim p_tmOrder As New nMivorio.TabOrder.TabOrderManager(Me)

        Try

            '-------------------- Alimenta TabOrder/KeyDown Setting ---------------------

            Tp_DefTabOrder = nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst

            p_tmOrder.SetTabOrder(Tp_DefTabOrder)

            ' Fills TbPermissoes for this form. FormClosing later reads its X_Alterar field to
            ' decide whether to prompt at all.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            ' A server-side cursor on the shared CnBanco connection. It is set here so the
            ' recordset is ready before Localizar or Novo runs.
            With Tb_DadosAdicionais
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseServer
            End With
            Call Carrega_Configuracoes_Empresa()

            ' The code is placed unquoted into the filter below. For example, code 7 in txt_Codigo
            ' gives the criterion "CD_FILIAL = 7", so the field is expected to hold a number.
            Cod_Filial = frm_Filial.txt_Codigo.Text
            Desc_Filial = frm_Filial.txt_Filial.Text

            ' If a row already exists, Localizar loads it using Codigo_Pesquisado. A branch with
            ' no row yet gets Novo(0) instead, so the form always opens on either the stored data
            ' or a new record.
            If Busca_Count("TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS", "CD_FILIAL = " & Cod_Filial) > 0 Then

                Codigo_Pesquisado = Cod_Filial
                Call Localizar()

            Else
                Call Novo(0)
            End If


        Catch excep As Exception

            ' Any failure during setup is reported to Trata_Erros with the exception text and the
            ' method name, and is not rethrown, so the form still opens.
            Call Trata_Erros(excep.Message & ControlChars.NewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Nothing here runs unless the user has X_Alterar permission. A disabled btn_Editar is taken
    ''' to mean the record is being edited, which triggers the save prompt.
    ''' </summary>
    Private Sub frm_Filial_Dados_Adicionais_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then

                If btn_Editar.Enabled = False Then
                    ' DefaultButton3 makes Cancel the default answer. Cancel keeps the form open
                    ' and leaves at once. Yes calls Gravar(0). No discards the edit and clears the
                    ' error icons.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", (MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.YesNoCancel), My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)

                        Case MsgBoxResult.No

                            frm_Principal.ErrorProvider.Clear()
                            ' Only when the MDI parent is closing is the form disposed explicitly
                            ' on No.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                ' This runs after the prompt, and also when no edit was pending. Whatever
                ' Verifica_ErrorProvider returns for this form becomes e.Cancel, so a True result
                ' keeps the form open even after Yes or No.
                frm_Principal.ErrorProvider.Clear()
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch excep As Exception

            Call Trata_Erros(excep.Message & ControlChars.NewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Filial_Dados_Adicionais_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' Maximising is done on Shown rather than Load, so the layout set during Load is in place
        ' first.
        Me.WindowState = FormWindowState.Maximized

    End Sub

    ''' <summary>
    ''' Each text box pairs ComFocus, which passes the hint text shown while the box has focus, with
    ''' SemFocus on LostFocus.
    ''' </summary>
    Private Sub txt_Endereco_Demais_Arquivos_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Endereco_Demais_Arquivos.GotFocus

        Call ComFocus(Me, txt_Endereco_Demais_Arquivos, "Endereço FTP - Demais Arquivos.", 0)

    End Sub

    Private Sub txt_Endereco_Demais_Arquivos_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Endereco_Demais_Arquivos.LostFocus

        Call SemFocus(Me, txt_Endereco_Demais_Arquivos, 1)

    End Sub

    Private Sub txt_Endereco_CTE_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Endereco_CTE.GotFocus

        Call ComFocus(Me, txt_Endereco_CTE, "Endereço FTP - Gravar Arquivos CT-e.", 0)

    End Sub

    Private Sub txt_Endereco_CTE_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Endereco_CTE.LostFocus

        Call SemFocus(Me, txt_Endereco_CTE, 1)

    End Sub

    ''' <summary>
    ''' The CT-e FTP address is required only while cmb_Grava_CTE_FTP is at index 1, and any other
    ''' index clears the icon. e.Cancel is never set here, so focus can still leave the box and the
    ''' icon is the only effect.
    ''' </summary>
    Private Sub txt_Endereco_CTE_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Endereco_CTE.Validating

        If cmb_Grava_CTE_FTP.SelectedIndex = 1 Then

            If Trim(txt_Endereco_CTE.Text) = "" Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Endereco_CTE, "Endereço FTP - Gravar Arquivos CT-e é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            Else

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Endereco_CTE, "", ErrorIconAlignment.MiddleLeft)

            End If

        Else

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Endereco_CTE, "", ErrorIconAlignment.MiddleLeft)

        End If

    End Sub

    Private Sub txt_Endereco_NFE_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Endereco_NFE.GotFocus

        Call ComFocus(Me, txt_Endereco_NFE, "Endereço FTP - Gravar Arquivos NF-e.", 0)

    End Sub

    Private Sub txt_Endereco_NFE_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Endereco_NFE.LostFocus

        Call SemFocus(Me, txt_Endereco_NFE, 1)

    End Sub

    ''' <summary>
    ''' Same rule as the CT-e address, driven by cmb_Grava_NFE_FTP.
    ''' </summary>
    Private Sub txt_Endereco_NFE_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Endereco_NFE.Validating

        If cmb_Grava_NFE_FTP.SelectedIndex = 1 Then

            If Trim(txt_Endereco_NFE.Text) = "" Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Endereco_NFE, "Endereço FTP - Gravar Arquivos NF-e é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            Else

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Endereco_NFE, "", ErrorIconAlignment.MiddleLeft)

            End If

        Else

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Endereco_NFE, "", ErrorIconAlignment.MiddleLeft)

        End If

    End Sub

    Private Sub txt_Usuario_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Usuario.GotFocus

        Call ComFocus(Me, txt_Usuario, "Nome de Usuário do FTP.", 0)

    End Sub

    Private Sub txt_Usuario_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Usuario.LostFocus

        Call SemFocus(Me, txt_Usuario, 1)

    End Sub

    ''' <summary>
    ''' The user name is shared by both FTP targets, so it is required when either combo is at index
    ''' 1. For example, NF-e at 1 and CT-e at 0 still makes it required. Only both combos off clears
    ''' it.
    ''' </summary>
    Private Sub txt_Usuario_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Usuario.Validating

        If cmb_Grava_NFE_FTP.SelectedIndex = 1 Or cmb_Grava_CTE_FTP.SelectedIndex = 1 Then

            If Trim(txt_Usuario.Text) = "" Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Usuario, "Nome Usuário FTP - Gravar Arquivos FTP é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            Else

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Usuario, "", ErrorIconAlignment.MiddleLeft)

            End If

        Else

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Usuario, "", ErrorIconAlignment.MiddleLeft)

        End If
    End Sub

    Private Sub txt_Senha_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Senha.GotFocus

        Call ComFocus(Me, txt_Senha, "Digite a Senha do FTP.", 0)

    End Sub

    Private Sub txt_Senha_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Senha.LostFocus

        Call SemFocus(Me, txt_Senha, 1)

    End Sub

    ''' <summary>
    ''' The password follows the same either-combo rule as the user name.
    ''' </summary>
    Private Sub txt_Senha_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Senha.Validating

        If cmb_Grava_NFE_FTP.SelectedIndex = 1 Or cmb_Grava_CTE_FTP.SelectedIndex = 1 Then

            If Trim(txt_Senha.Text) = "" Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Senha, "Senha FTP - Gravar Arquivos FTP é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            Else

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Senha, "", ErrorIconAlignment.MiddleLeft)

            End If

        Else

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Senha, "", ErrorIconAlignment.MiddleLeft)

        End If

    End Sub

    Private Sub txt_RespMapas_PF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_RespMapas_PF.GotFocus

        ' Unlike the other fields in this form, this one passes 1 as the last ComFocus argument.
        Call ComFocus(Me, txt_RespMapas_PF, "Código do Responsável Prencipamento Mapas PF.", 1)

    End Sub

    Private Sub txt_RespMapas_PF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_RespMapas_PF.LostFocus

        Call SemFocus(Me, txt_RespMapas_PF, 1)

    End Sub

    ''' <summary>
    ''' The typed character's code goes through Numeros and back to a Char, and the returned code
    ''' replaces the key, which filters what can be typed into this code field.
    ''' </summary>
    Private Sub txt_RespMapas_PF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_RespMapas_PF.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_RespMapas_PF_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_RespMapas_PF.KeyDown

        Try

            ' Pressing the key stored in Cd_Campo_Pesq opens the same entity search as the button.
            ' The KeyEventArgs is passed through as the EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then

                btn_RespMapas_PF_Click(sender, e)
            End If

        Catch excep As Exception


            Call Trata_Erros(excep.Message & ControlChars.NewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_RespMapas_PF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_RespMapas_PF.Validating

        Try
            Dim Txt_Sql As String

            ' Text equal to Variaveis.txt_DescCampo is skipped without a lookup or any change to
            ' the error state.
            If txt_RespMapas_PF.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Only numeric text is looked up. Anything else, including an empty box, clears the
            ' label and the error, so the field stays optional.
            If IsNumeric(txt_RespMapas_PF.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Responsável Técnico."
                ' DoEvents lets the status text repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim Rs_Aux As New Recordset

                With Rs_Aux
                    .ActiveConnection = ConexaoBd.Cnbanco
                    .CursorLocation = CursorLocationEnum.adUseServer
                End With

                ' Only entities flagged X_FUNCIONARIO = 1 match, so a valid entity code that is
                ' not an employee is treated as not found.
                Txt_Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE " & _
                          "CD_ENTIDADE = " & txt_RespMapas_PF.Text & " AND " & _
                          "X_FUNCIONARIO = 1"


                Call Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rs_Aux, Txt_Sql)

                Txt_Sql = ""

                ' When no row is found, the error is shown and e.Cancel holds focus in the box
                ' until the code is corrected or cleared.
                If Rs_Aux.RecordCount = 0 Then

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_RespMapas_PF, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True

                Else
                    ' When a row is found, the name is shown in lbl_RespMapas_PF beside the code,
                    ' and the error is cleared.
                    lbl_RespMapas_PF.Text = Rs_Aux.Fields("DS_ENTIDADE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_RespMapas_PF, "", ErrorIconAlignment.MiddleLeft)

                End If

                ' The lookup recordset is local to this call and is closed on both the found and
                ' not-found paths.
                Rs_Aux.Close()
                Rs_Aux = Nothing

            Else
                lbl_RespMapas_PF.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_RespMapas_PF, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch excep As Exception

            Call Trata_Erros(excep.Message & ControlChars.NewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_RespMapas_PF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_RespMapas_PF.Click

        Try

            ' Stores this form's name in frm_Nome before Centra_Pesquisa opens frm_PesqEntidades
            ' with the "frm_Funcionario" argument.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Funcionario", False, False)

        Catch excep As Exception

            Call Trata_Erros(excep.Message & ControlChars.NewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_NrCLF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCLF.GotFocus

        Call ComFocus(Me, txt_NrCLF, "Número do Certificado de Licença - CLF.", 0)

    End Sub

    Private Sub txt_NrCLF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCLF.LostFocus

        Call SemFocus(Me, txt_NrCLF, 1)

    End Sub

    Private Sub txt_Grupo_Outros_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grupo_Outros.GotFocus

        Call ComFocus(Me, txt_Grupo_Outros, "Descrição Grupo Outros - IX.", 0)

    End Sub

    Private Sub txt_Grupo_Outros_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grupo_Outros.LostFocus

        Call SemFocus(Me, txt_Grupo_Outros, 1)

    End Sub

    ''' <summary>
    ''' The box is required whenever it is validated. While cmb_Grupo_IX is at index 0 it is
    ''' disabled and emptied, so in practice the rule applies only to other selections. Trim is
    ''' applied before comparing with txt_DescCampo.
    ''' </summary>
    Private Sub txt_Grupo_Outros_Validating(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Grupo_Outros.Validating

        If Trim(txt_Grupo_Outros.Text) = Variaveis.txt_DescCampo Then
            Exit Sub
        End If

        If Trim(txt_Grupo_Outros.Text) = "" Then

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo_Outros, "Descrição do Grupo IX é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        Else
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo_Outros, "", ErrorIconAlignment.MiddleLeft)

        End If

    End Sub

    Private Sub cmb_Grupo_IX_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Grupo_IX.SelectedValueChanged

        ' Index 0 disables and empties the text box and also clears its pending error, so a stale
        ' "Obrigatório" icon cannot block closing.
        If cmb_Grupo_IX.SelectedIndex = 0 Then
            txt_Grupo_Outros.Enabled = False
            txt_Grupo_Outros.Text = ""

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo_Outros, "", ErrorIconAlignment.MiddleLeft)
        Else
            txt_Grupo_Outros.Enabled = True
        End If

    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click

        ' The change history opens only when lbl_Cod holds a number, which is not the case while
        ' no record code is shown.
        If IsNumeric(lbl_Cod.Text) = True Then
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If

    End Sub

    Private Sub txt_Endereco_Entrega_Embalagem_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Endereco_Entrega_Embalagem.GotFocus
        Call ComFocus(Me, txt_Endereco_Entrega_Embalagem, "Endereço de Entrega de Embalagens.", 0)

    End Sub

    Private Sub txt_Endereco_Entrega_Embalagem_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Endereco_Entrega_Embalagem.LostFocus

        Call SemFocus(Me, txt_Endereco_Entrega_Embalagem, 1)

    End Sub

    Private Sub txt_Endereco_Entrega_Embalagem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Endereco_Entrega_Embalagem.KeyPress
        ' Each key goes through Letras with False, and the character it returns replaces the typed
        ' one.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Porta_SKC_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Porta_SKC.GotFocus
        Call ComFocus(Me, txt_Porta_SKC, "número da Porta.", 0)

    End Sub

    Private Sub txt_Porta_SKC_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Porta_SKC.KeyPress
        ' Port digits are filtered with the same Numeros round-trip as the code fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Porta_SKC_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Porta_SKC.LostFocus
        Call SemFocus(Me, txt_Porta_SKC, 1)
    End Sub

    Private Sub txt_Senha_SKC_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Senha_SKC.GotFocus
        Call ComFocus(Me, txt_Senha_SKC, "Senha.", 0)

    End Sub

    Private Sub txt_Senha_SKC_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Senha_SKC.LostFocus
        Call SemFocus(Me, txt_Senha_SKC, 1)
    End Sub

    Private Sub txt_Endereco_Servidor_SKC_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Endereco_Servidor_SKC.GotFocus

        Call ComFocus(Me, txt_Endereco_Servidor_SKC, "Endereço do Servidor.", 0)

    End Sub

    Private Sub txt_Endereco_Servidor_SKC_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Endereco_Servidor_SKC.LostFocus

        Call SemFocus(Me, txt_Endereco_Servidor_SKC, 1)
    End Sub

    Private Sub txt_Usuario_SKC_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Usuario_SKC.GotFocus
        Call ComFocus(Me, txt_Usuario_SKC, "Usuáirio", 0)

    End Sub

    Private Sub txt_Usuario_SKC_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Usuario_SKC.LostFocus

        Call SemFocus(Me, txt_Usuario_SKC, 1)
    End Sub

    Private Sub txt_Database_SKC_GotFocus(sender As Object, e As EventArgs) Handles txt_Database_SKC.GotFocus
        Call ComFocus(Me, txt_Database_SKC, "Nome do Banco de Dados", 0)
    End Sub

    Private Sub txt_DtInicialBasf_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicialBasf.GotFocus

        Call ComFocus(Me, txt_DtInicialBasf, "Data Inicial.", 0)

    End Sub

    Private Sub txt_DtInicialBasf_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicialBasf.LostFocus

        Call SemFocus(Me, txt_DtInicialBasf, 1)

    End Sub

    Private Sub txt_DtInicialBasf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicialBasf.KeyPress
        ' Keys are filtered to what Numeros allows. Format_Data then checks and formats the full
        ' text on Validating.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_DtInicialBasf_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicialBasf.Validating

        Try

            ' An empty date is accepted. Non-empty text must pass Format_Data, which receives the
            ' box itself, and a False result sets e.Cancel, keeping focus until the date is valid
            ' or cleared.
            If Trim(txt_DtInicialBasf.Text) <> "" Then

                If Not Format_Data(txt_DtInicialBasf, txt_DtInicialBasf.Text) Then

                    e.Cancel = True

                End If

            End If

        Catch excep As Exception

            Call Trata_Erros(excep.Message & ControlChars.NewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)


        End Try

    End Sub

    Private Sub txt_Database_SKC_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Database_SKC.LostFocus
        Call SemFocus(Me, txt_Database_SKC, 1)

    End Sub

    Private Sub btn_Testar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Testar.Click

        Try

            Dim Cn_Teste As ADODB.Connection
            Dim StrConexao As String

            ' Builds a SQLOLEDB connection string from the SKC fields. The server and port are
            ' joined with a comma, so "srv" and "1433" become "Data Source = srv,1433".
            StrConexao = "Provider=SQLOLEDB.1;" & _
                         "Password = " & txt_Senha_SKC.Text & ";" & _
                         "Persist Security Info = True; " & _
                         "User ID = " & txt_Usuario_SKC.Text & ";" & _
                         "Initial Catalog = " & txt_Database_SKC.Text & "; " & _
                         "Data Source = " & txt_Endereco_Servidor_SKC.Text & _
                         "," & txt_Porta_SKC.Text & ""

            Cn_Teste = New ADODB.Connection


            If Cn_Teste.State = ConnectionState.Open Then
                Cn_Teste.Close()
            End If

            Cn_Teste = New ADODB.Connection

            With Cn_Teste

                ' Both the connect and command timeouts are set to 120 seconds, so an unreachable
                ' server can leave the UI waiting up to two minutes before the error appears.
                .ConnectionTimeout = 120

                .CommandTimeout = 120

                .CursorLocation = CursorLocationEnum.adUseServer

                .ConnectionString = StrConexao

                ' Open either succeeds or throws. The connection is closed straight away, so the
                ' success message appears only after a full open-and-close. Any failure reaches
                ' Trata_Erros with the provider's message instead.
                .Open()

                ' The connection string is cleared once Open has used it.
                StrConexao = ""

                .Close()

                MsgBox("Teste de Conexão Realizado com Sucesso.", MsgBoxStyle.Information, My.Application.Info.Title)

            End With

        Catch excep As Exception

            Call Trata_Erros(excep.Message & ControlChars.NewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try




    End Sub

End Class
