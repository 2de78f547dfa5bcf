' Runs a keyboard-driven maintenance screen for PEFIN occurrence records. Toolbar clicks are
' turned into the configured shortcut keys with SendKeys, so a click follows the same path as
' pressing the key. The form's KeyDown handler dispatches each key to Novo, Gravar, Localizar,
' Relatorio, Alterar, Excluir or Cancelar. Load prepares permissions and recordsets on the shared
' connection CnBanco and starts a blank record; Shown may then load a record chosen elsewhere, and
' FormClosed releases those recordsets. The client, nature and write-off reason fields are checked
' against the database as they lose focus, which fills their labels and sets or clears the shared
' ErrorProvider. Search forms learn who called them through the global frm_Nome.
Imports System.ComponentModel

Partial Public Class frm_Financeiro_PEFIN_Ocorrencias
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Normalises the two money boxes: any text that is not numeric is replaced with 0 first, so
    ''' the "Standard" format always gets a number. The format adds thousands separators and two
    ''' decimals, so 1234.5 becomes 1,234.50 under a culture that uses a period for decimals.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            ' Lets the status bar repaint before the work starts; the same pairing appears before
            ' each database lookup below.
            Application.DoEvents()

            If Not IsNumeric(txt_VlTotalAssumido.Text) Then txt_VlTotalAssumido.Text = 0
            If Not IsNumeric(txt_Vl_Ocorrencia.Text) Then txt_Vl_Ocorrencia.Text = 0

            txt_VlTotalAssumido.Text = Format(txt_VlTotalAssumido.Text, "Standard")
            txt_Vl_Ocorrencia.Text = Format(txt_Vl_Ocorrencia.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Verif_Duplicidade()

    End Sub

    ''' <summary>
    ''' Closes each recordset only when State is 1 (adStateOpen), because ADO raises an error when
    ''' Close is called on a recordset that is not open. Each reference is then dropped, and
    ''' Libera_Form runs last, after the data objects are gone.
    ''' </summary>
    Private Sub frm_Financeiro_PEFIN_Ocorrencias_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbTitulos_AReceber.State = 1 Then TbTitulos_AReceber.Close()
            TbTitulos_AReceber = Nothing

            If TbTitulos_AReceber_Total.State = 1 Then TbTitulos_AReceber_Total.Close()
            TbTitulos_AReceber_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central command dispatcher for both real keystrokes and the keys sent by the toolbar
    ''' buttons. Each branch requires Shift not to be held, leaves e.Handled False, and exits after
    ''' one action, so a key triggers at most one command.
    ''' </summary>
    Private Sub frm_Financeiro_PEFIN_Ocorrencias_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False

                Novo(0)

                If txt_Cliente.Enabled Then txt_Cliente.Focus()

                Exit Sub
            End If
            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False

                Gravar(0)

                Exit Sub
            End If
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False

                ' When the user has the X_ALTERAR permission, the edit button is disabled and
                ' Verifica_Localizar returns True for the code in lbl_Cod, the user is asked to
                ' save before searching. Answering No discards pending validation marks instead.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then

                        If Verifica_Localizar(lbl_Cod.Text, "TBL_FINANCEIRO_PEFIN_OCORRENCIAS", "CD_PEFIN", 0) Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If

                    End If
                End If

                ' The search is abandoned while Verifica_ErrorProvider reports a problem on this
                ' form, for example when the save just attempted left a field flagged.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub

                ' Tells the search form which screen opened it; Localizar then runs after
                ' Centra_Pesquisa returns.
                frm_Nome = Me.Name

                Centra_Pesquisa(frm_PesqFinanceiro_PEFIN_Ocorrencias, "frm_Financeiro_PEFIN_Ocorrencias", False, False)

                Localizar()

                Exit Sub
            End If
            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False

                Relatorio()

                Exit Sub
            End If
            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False

                Alterar()

                Exit Sub
            End If
            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False

                Excluir()

                Exit Sub
            End If
            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False

                ' Focus moves to the code box before Cancelar runs, and only when that box is
                ' enabled.
                If txt_Codigo.Enabled Then txt_Codigo.Focus()
                Cancelar()

                Exit Sub
            End If
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False

                ' Passes both the table name and the SEL_ view name for this entity to the table
                ' information display.
                Informacao_Tabelas(Me, "TBL_FINANCEIRO_PEFIN_OCORRENCIAS", "SEL_FINANCEIRO_PEFIN_OCORRENCIAS")

                Exit Sub
            End If
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False

                Me.Close()

                Exit Sub
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_PEFIN_Ocorrencias_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' Wraps the key's description in braces, the SendKeys syntax for a named key, so the
            ' form's KeyDown handler receives Cd_Novo as if the user had typed it. All the toolbar
            ' buttons below follow this pattern.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Editar) + "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Excluir) + "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Unlike the other buttons, this one also records the caller in frm_Chamou; pressing
            ' the search key directly does not set it.
            frm_Chamou = Me.Name
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Pesquisar) + "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Imprimir) + "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Salvar) + "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Cancelar) + "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            ' The form's KeyDown handler has no branch for Cd_Ajuda, so this key is not dispatched
            ' by it.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Ajuda) + "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_InfoTab) + "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_PEFIN_Ocorrencias_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' Runs after Load, which has already called Novo(0). When the screen was opened with
            ' frm_Nome set to "CHAMOU_CADASTRO" and a positive Codigo_Pesquisado, that blank
            ' record is replaced by the searched one.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                    End If
            End Select
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_PEFIN_Ocorrencias_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Permissions are loaded first because the KeyDown handler reads
            ' TbPermissoes.Fields("X_ALTERAR") on every search key.
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)

            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            ' Client-side cursors make ADO fetch the whole result, so RecordCount is reliable for
            ' these recordsets; the lookup handlers below rely on this for the same reason.
            With TbTitulos_AReceber
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            With TbTitulos_AReceber_Total
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' The change flag is reset before Novo(0) starts the first blank record.
            X_Alterou_Valores = False

            Novo(0)

        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cliente_GotFocus(sender As Object, e As EventArgs) Handles txt_Cliente.GotFocus
        ' Shows the hint text while the field has focus; SemFocus undoes this on exit.
        ComFocus(Me, txt_Cliente, "Código do Cliente.", 1)
    End Sub

    Private Sub txt_Cliente_LostFocus(sender As Object, e As EventArgs) Handles txt_Cliente.LostFocus
        SemFocus(Me, txt_Cliente, 1)
    End Sub

    Private Sub txt_Cliente_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Cliente.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' The search key inside the field opens the same client search as the button.
                btn_Cliente_Click(sender, e)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the entity search filtered for clients. The observation message is shown only when the
    ''' search reports that a record was selected.
    ''' </summary>
    Private Sub btn_Cliente_Click(sender As Object, e As EventArgs) Handles btn_Cliente.Click
        frm_Nome = Me.Name

        Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

        If SelecionouRegistroPesquisa Then
            ExibirMensagemObservacaoEntidade(txt_Cliente.Text)
        End If
    End Sub

    Private Sub txt_Cliente_Validating(sender As Object, e As CancelEventArgs) Handles txt_Cliente.Validating
        Try
            ' Skips validation while the box holds the same text as txt_DescCampo.
            If txt_Cliente.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Cliente.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cliente."
                Application.DoEvents()

                Dim TbFantasias As New ADODB.Recordset
                Dim sSql As String

                With TbFantasias
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' Matches either the entity code or the CPF/CNPJ after LIMPAR_CNPJ_ALFANUMERICO,
                ' and only rows flagged as clients. Typing 123 finds entity 123 or an entity whose
                ' cleaned document equals '123'. IsNumeric above guarantees the text is numeric
                ' before it is placed in the query.
                sSql = "SELECT CD_ENTIDADE, DS_ENTIDADE, DS_CIDADE, DS_UF, ISNULL(NR_IE,'') AS NR_IE, NR_CPFCNPJ, DS_OBS FROM DBO.SEL_ENTIDADES " & _
                      "WHERE (CD_ENTIDADE = " & txt_Cliente.Text & " OR DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = '" & txt_Cliente.Text & "') AND X_CLIENTE = 1"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbFantasias, sSql)
                sSql = String.Empty

                ' No match flags the field and cancels validation, so focus stays in the box until
                ' a valid client is entered.
                If TbFantasias.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Nenhum Cliente com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    With TbFantasias
                        ' The box is rewritten with CD_ENTIDADE, so a document number typed by the
                        ' user is replaced by the entity code.
                        txt_Cliente.Text = .Fields("CD_ENTIDADE").Value
                        lbl_Cliente.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)

                        ExibirMensagemObservacaoEntidade(txt_Cliente.Text)
                    End With
                End If

                ' The recordset is closed in both branches; only an exception skips this.
                TbFantasias.Close()
                TbFantasias = Nothing

            Else
                ' Non-numeric or empty input flags the client as required but does not cancel, so
                ' focus can leave. The flag is still seen later by Verifica_ErrorProvider.
                lbl_Cliente.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Natureza_GotFocus(sender As Object, e As EventArgs) Handles txt_Natureza.GotFocus
        ComFocus(Me, txt_Natureza, "Código da Natureza.", 1)
    End Sub

    Private Sub txt_Natureza_LostFocus(sender As Object, e As EventArgs) Handles txt_Natureza.LostFocus
        SemFocus(Me, txt_Natureza, 1)
    End Sub

    Private Sub txt_Natureza_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Natureza.KeyPress
        ' Each typed character is replaced by whatever Numeros returns for its character code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Natureza_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Natureza.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Natureza_Click(sender, e)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Natureza_Validating(sender As Object, e As CancelEventArgs) Handles txt_Natureza.Validating
        Try
            If txt_Natureza.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Natureza.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza."
                Application.DoEvents()

                Dim TbFantasias As New ADODB.Recordset
                Dim sSql As String

                With TbFantasias
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' The label shows the description and short abbreviation joined by " / ". No match
                ' cancels validation, as for the client field.
                sSql = "SELECT DS_NATUREZA, DS_ABREVIACAO_CURTA FROM DBO.TBL_FINANCEIRO_PEFIN_NATUREZAS WHERE CD_PEFIN_NATUREZA = " & txt_Natureza.Text
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbFantasias, sSql)
                sSql = String.Empty

                If TbFantasias.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Natureza, "Nenhuma Natureza com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Natureza.Text = TbFantasias.Fields("DS_NATUREZA").Value & " / " & TbFantasias.Fields("DS_ABREVIACAO_CURTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Natureza, "", ErrorIconAlignment.MiddleLeft)
                End If

                TbFantasias.Close()
                TbFantasias = Nothing

            Else
                ' Unlike the client field, a non-numeric or empty nature clears both the label and
                ' the error, so an empty value is accepted here.
                lbl_Natureza.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Natureza, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Natureza_Click(sender As Object, e As EventArgs) Handles btn_Natureza.Click
        Try
            ' The suffix tells the shared frm_PesqPadrao which lookup was requested; the write-off
            ' reason uses "_Motivo_Baixa" on the same search form.
            frm_Nome = Me.Name & "_Natureza"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_PEFIN_Ocorrencias", False, False)
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_MotivoBaixa_GotFocus(sender As Object, e As EventArgs) Handles txt_MotivoBaixa.GotFocus
        ComFocus(Me, txt_MotivoBaixa, "Código do Motivo da Baixa.", 1)
    End Sub

    ''' <summary>
    ''' The Handles clause, not the method name, binds this to txt_MotivoBaixa.
    ''' </summary>
    Private Sub txt_FrPagto_LostFocus(sender As Object, e As EventArgs) Handles txt_MotivoBaixa.LostFocus
        SemFocus(Me, txt_MotivoBaixa, 1)
    End Sub

    Private Sub txt_MotivoBaixa_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_MotivoBaixa.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_MotivoBaixa_Click(sender, e)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_MotivoBaixa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_MotivoBaixa.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_MotivoBaixa_Validating(sender As Object, e As CancelEventArgs) Handles txt_MotivoBaixa.Validating
        Try
            If txt_MotivoBaixa.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_MotivoBaixa.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Motivo da Baixa."
                Application.DoEvents()

                Dim TbFantasias As New ADODB.Recordset
                Dim sSql As String

                With TbFantasias
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' Same lookup pattern as the nature field: a single description column, with focus
                ' kept on no match and an empty value accepted.
                sSql = "SELECT DS_MOTIVO_BAIXA FROM DBO.TBL_FINANCEIRO_PEFIN_MOTIVO_BAIXAS WHERE CD_MOTIVO_BAIXA = " & txt_MotivoBaixa.Text
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbFantasias, sSql)
                sSql = String.Empty

                If TbFantasias.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_MotivoBaixa, "Nenhum Motivo da Baixa com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_MotivoBaixa.Text = TbFantasias.Fields("DS_MOTIVO_BAIXA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_MotivoBaixa, "", ErrorIconAlignment.MiddleLeft)
                End If

                TbFantasias.Close()
                TbFantasias = Nothing

            Else
                lbl_MotivoBaixa.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_MotivoBaixa, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_MotivoBaixa_Click(sender As Object, e As EventArgs) Handles btn_MotivoBaixa.Click
        Try
            frm_Nome = Me.Name & "_Motivo_Baixa"

            Centra_Pesquisa(frm_PesqPadrao, "frm_financeiro_PEFIN_Ocorrencias", False, False)
        Catch ex As System.Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
