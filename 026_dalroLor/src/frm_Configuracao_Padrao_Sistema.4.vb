' Drives the form that edits the single system-wide default configuration record, which is held in
' the ADO recordset TbConfiguracao. On load, the form looks up an existing CD_CONFIGURACAO and
' either loads it with Localizar or starts a blank record through Novo. Toolbar buttons only send
' the matching shortcut key, so every action goes through the form's KeyDown handler and on to
' Gravar, Alterar, Cancelar or Close. Each numeric text box filters keystrokes on KeyPress and
' calls Formata_Campos on Validating, which normalises all the numeric boxes at once. The CT-e
' folder box checks the path's shape with a regular expression and can create the folder.
Imports System.ComponentModel
Imports nMivorio.TabOrder
Imports System.Text.RegularExpressions

Partial Public Class frm_Configuracao_Padrao_Sistema
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Normalises every numeric box on the form, not just the one being validated, so any
    ''' Validating handler can call it. Each box first falls back to zero when its text is not
    ''' numeric. The percentage boxes then get the named Standard layout and the month and hour
    ''' boxes are rounded to whole numbers. For example, an empty hour box becomes "0", and 7.6
    ''' becomes "8".
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' The zero fallback must run first, because the CType calls below would throw on
            ' non-numeric text. Assigning the integer 0 to Text stores the string "0".
            If Not IsNumeric(txt_HrExecucaoAjustes.Text) Then
                txt_HrExecucaoAjustes.Text = 0
            End If

            If Not IsNumeric(txt_HrExecucaoBackup.Text) Then
                txt_HrExecucaoBackup.Text = 0
            End If

            If Not IsNumeric(txt_HrExportacaoBasf.Text) Then
                txt_HrExportacaoBasf.Text = 0
            End If

            If Not IsNumeric(txt_HrExportacaoBayer.Text) Then
                txt_HrExportacaoBayer.Text = 0
            End If

            If Not IsNumeric(txt_HoraExecucaoAuditoria.Text) Then
                txt_HoraExecucaoAuditoria.Text = 0
            End If

            If Not IsNumeric(txt_NrCurva_ABC_A.Text) Then
                txt_NrCurva_ABC_A.Text = 0
            End If

            If Not IsNumeric(txt_NrCurva_ABC_B.Text) Then
                txt_NrCurva_ABC_B.Text = 0
            End If

            If Not IsNumeric(txt_NrCurva_ABC_C.Text) Then
                txt_NrCurva_ABC_C.Text = 0
            End If

            If Not IsNumeric(txt_Nr_Tempo_Meses_Sugestao_Compra.Text) Then
                txt_Nr_Tempo_Meses_Sugestao_Compra.Text = 0
            End If

            ' The three curve percentages keep decimals, so they use the Standard named format
            ' instead of the whole-number pattern below.
            txt_NrCurva_ABC_A.Text = Format(txt_NrCurva_ABC_A.Text, "Standard")
            txt_NrCurva_ABC_B.Text = Format(txt_NrCurva_ABC_B.Text, "Standard")
            txt_NrCurva_ABC_C.Text = Format(txt_NrCurva_ABC_C.Text, "Standard")

            ' Converting to Double before formatting with "#0" drops the fraction by rounding,
            ' which keeps months and hours as integers.
            txt_Nr_Tempo_Meses_Sugestao_Compra.Text = Format(CType(txt_Nr_Tempo_Meses_Sugestao_Compra.Text, Double), "#0")
            txt_HrExecucaoAjustes.Text = Format(CType(txt_HrExecucaoAjustes.Text, Double), "#0")
            txt_HrExecucaoBackup.Text = Format(CType(txt_HrExecucaoBackup.Text, Double), "#0")
            txt_HrExportacaoBasf.Text = Format(CType(txt_HrExportacaoBasf.Text, Double), "#0")
            txt_HrExportacaoBayer.Text = Format(CType(txt_HrExportacaoBayer.Text, Double), "#0")
            txt_HoraExecucaoAuditoria.Text = Format(CType(txt_HoraExecucaoAuditoria.Text, Double), "#0")

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Any failure is reported through Trata_Erros with the exception message and this
            ' method's name; the status text is not reset here.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the form for a new record, with Comando picking the extra step: 0 offers to save
    ''' first, 2 closes the recordset, and any other value does neither. In every case Type_Cast(Me)
    ''' and Controla_Botoes(1) then run.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                ' The save prompt appears only while btn_Editar is disabled, and Gravar(0) runs
                ' only when the user answers Yes.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                ' State 1 is the ADO open state, so Close is called only on an open recordset,
                ' which avoids an error from closing one that is already closed.
                If TbConfiguracao.State = 1 Then
                    TbConfiguracao.Close()
                End If
            End If

            Type_Cast(Me)

            Controla_Botoes(1)

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Releases the recordset before the form is released: it is closed only if open, its reference
    ''' is cleared, and then Libera_Form runs.
    ''' </summary>
    Private Sub frm_Configuracao_Padrao_Sistema_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbConfiguracao.State = 1 Then
                TbConfiguracao.Close()
            End If
            TbConfiguracao = Nothing

            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher for the form's actions, and the button click handlers below reach it by
    ''' sending the same keys. A shortcut counts only when Shift is not held, so a Shift combination
    ''' of the same key does nothing here. Handled stays False, so the key is not consumed.
    ''' </summary>
    Private Sub frm_Configuracao_Padrao_Sistema_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If (e.KeyCode = Cd_Salvar) And (e.Shift = False) Then
                e.Handled = False
                Gravar(0)
            ElseIf (e.KeyCode = Cd_Editar) And (e.Shift = False) Then
                e.Handled = False
                Alterar()
            ElseIf (e.KeyCode = Cd_Cancelar) And (e.Shift = False) Then
                e.Handled = False
                ' Moving focus away first makes the box being left raise its LostFocus and
                ' Validating events before Cancelar runs.
                If cmb_Personaliza_Atalhos_Menu.Enabled = True Then
                    cmb_Personaliza_Atalhos_Menu.Focus()
                End If
                Cancelar()
            ElseIf (e.KeyCode = Cd_InfoTab) And (e.Shift = False) Then
                e.Handled = False
                ' Passes the table name and the select name that Informacao_Tabelas reports on for
                ' this form.
                Call Informacao_Tabelas(Me, "TBL_CONFIGURACOES_PADRAO_SISTEMA", "SEL_CONFIGURACOES_PADRAO_SISTEMA")
            ElseIf (e.KeyCode = Cd_Sair) And (e.Shift = False) Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Configuracao_Padrao_Sistema_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form goes through Enter_Tab, which receives both the form and
            ' the event.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Handles opening from another screen: when the shared frm_Nome is "CHAMOU_CADASTRO" and
    ''' Codigo_Pesquisado holds a positive code, that record is loaded after the form is shown.
    ''' </summary>
    Private Sub frm_Configuracao_Padrao_Sistema_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                    End If
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The order of steps matters here. Tab order and form setup come first. Next the recordset is
    ''' bound to CnBanco with cursor location 3 (client side), because Localizar and Novo use it
    ''' afterwards. Last, the existing configuration is loaded if one is found.
    ''' </summary>
    Private Sub frm_Configuracao_Padrao_Sistema_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim tabManager = New TabOrderManager(Me)

        Try
            Dim esquemaTab = TabOrderManager.TabScheme.AcrossFirst
            tabManager.SetTabOrder(esquemaTab)

            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            TbConfiguracao.ActiveConnection = CnBanco
            TbConfiguracao.CursorLocation = 3

            Dim id_Configuracao As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Configuracao."
            Application.DoEvents()

            ' Looks for any configuration row with CD_CONFIGURACAO greater than zero and returns
            ' the code as text. For example, "1" leads to Localizar with Codigo_Pesquisado = 1,
            ' and a non-numeric result such as an empty string leads to Novo(0).
            id_Configuracao = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CONFIGURACAO", "TBL_CONFIGURACOES_PADRAO_SISTEMA", "CD_CONFIGURACAO > 0", "", "")

            If IsNumeric(id_Configuracao) Then
                Codigo_Pesquisado = id_Configuracao
                Localizar()
            Else
                Novo(0)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each toolbar button sends its shortcut key, named by Busca_Descricao_Tecla and wrapped in
    ''' braces for SendKeys, so a click takes exactly the same path as pressing the key.
    ''' </summary>
    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the change-log search only when lbl_Cod shows a numeric code, meaning a record is
    ''' loaded. This form's name goes into the shared frm_Nome first; the Shown handler above reads
    ''' the same variable.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_NrCurva_ABC_A_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCurva_ABC_A.GotFocus
        ' ComFocus receives the box and the caption text for it; SemFocus undoes it when the box
        ' loses focus.
        ComFocus(Me, txt_NrCurva_ABC_A, "Percentual Curva ABC - A.", 0)
    End Sub

    Private Sub txt_NrCurva_ABC_A_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrCurva_ABC_A.KeyPress
        ' The typed character is replaced by what NumerosD returns for its code and the box's
        ' current text, so the current content can affect which characters are accepted in these
        ' decimal boxes.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrCurva_ABC_A_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCurva_ABC_A.LostFocus
        SemFocus(Me, txt_NrCurva_ABC_A, 1)
    End Sub

    ''' <summary>
    ''' Validation is skipped when the text equals txt_DescCampo; otherwise every numeric box is
    ''' reformatted.
    ''' </summary>
    Private Sub txt_NrCurva_ABC_A_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrCurva_ABC_A.Validating
        Try
            If txt_NrCurva_ABC_A.Text = txt_DescCampo Then
                Exit Sub
            Else
                Formata_Campos()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrCurva_ABC_B_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCurva_ABC_B.GotFocus
        ComFocus(Me, txt_NrCurva_ABC_B, "Percentual Curva ABC - B.", 0)
    End Sub

    Private Sub txt_NrCurva_ABC_B_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrCurva_ABC_B.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrCurva_ABC_B_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCurva_ABC_B.LostFocus
        SemFocus(Me, txt_NrCurva_ABC_B, 1)
    End Sub

    Private Sub txt_NrCurva_ABC_B_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrCurva_ABC_B.Validating
        Try
            If txt_NrCurva_ABC_B.Text = txt_DescCampo Then
                Exit Sub
            Else
                Formata_Campos()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrCurva_ABC_C_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCurva_ABC_C.GotFocus
        ComFocus(Me, txt_NrCurva_ABC_C, "Percentual Curva ABC - C.", 0)
    End Sub

    Private Sub txt_NrCurva_ABC_C_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrCurva_ABC_C.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrCurva_ABC_C_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCurva_ABC_C.LostFocus
        SemFocus(Me, txt_NrCurva_ABC_C, 1)
    End Sub

    Private Sub txt_NrCurva_ABC_C_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrCurva_ABC_C.Validating
        Try
            If txt_NrCurva_ABC_C.Text = txt_DescCampo Then
                Exit Sub
            Else
                Formata_Campos()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Caminho_XML_NFe_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Caminho_XML_NFe.GotFocus
        ComFocus(Me, txt_Caminho_XML_NFe, "Caminho para Importar XML NF-e.", 0)
    End Sub

    Private Sub txt_Caminho_XML_NFe_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Caminho_XML_NFe.LostFocus
        SemFocus(Me, txt_Caminho_XML_NFe, 1)
    End Sub

    Private Sub txt_Nr_Tempo_Meses_Sugestao_Compra_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Nr_Tempo_Meses_Sugestao_Compra.GotFocus
        ComFocus(Me, txt_Nr_Tempo_Meses_Sugestao_Compra, "Tempo em Meses Sugestão de Compra.", 0)
    End Sub

    Private Sub txt_Nr_Tempo_Meses_Sugestao_Compra_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Nr_Tempo_Meses_Sugestao_Compra.KeyPress, txtNumeroPesquisaProduto.KeyPress
        ' This integer-only filter calls Numeros without the current text, and it also serves
        ' txtNumeroPesquisaProduto.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Nr_Tempo_Meses_Sugestao_Compra_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Nr_Tempo_Meses_Sugestao_Compra.LostFocus
        SemFocus(Me, txt_Nr_Tempo_Meses_Sugestao_Compra, 1)
    End Sub

    ''' <summary>
    ''' The month box uses the same early exit on txt_DescCampo as the percentage boxes, then calls
    ''' Formata_Campos, which rounds the value to a whole number.
    ''' </summary>
    Private Sub txt_Nr_Tempo_Meses_Sugestao_Compra_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Nr_Tempo_Meses_Sugestao_Compra.Validating
        Try
            If txt_Nr_Tempo_Meses_Sugestao_Compra.Text = txt_DescCampo Then
                Exit Sub
            Else
                Formata_Campos()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Caminho_Arquivo_NFSe_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Caminho_Arquivo_NFSe.GotFocus
        ' The NFS-e and NF-e path boxes only set and clear the focus caption; they have no
        ' validation of their own.
        ComFocus(Me, txt_Caminho_Arquivo_NFSe, "Caminho para Exportar Arquivo RPS NFS-e.", 0)
    End Sub

    Private Sub txt_Caminho_Arquivo_NFSe_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Caminho_Arquivo_NFSe.LostFocus
        SemFocus(Me, txt_Caminho_Arquivo_NFSe, 1)
    End Sub

    Private Sub txt_Caminho_CTe_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Caminho_CTe.GotFocus
        ComFocus(Me, txt_Caminho_CTe, "Caminho para Importar Arquivo CT-e.", 0)
    End Sub

    Private Sub txt_Caminho_CTe_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Caminho_CTe.LostFocus
        SemFocus(Me, txt_Caminho_CTe, 1)
    End Sub

    ''' <summary>
    ''' Checks only the shape of a folder path, not whether the folder exists. A path must start
    ''' with a drive letter and a colon, or with a UNC server and share, followed by a backslash and
    ''' segments free of the reserved characters. "C:\Dados\CTe" and "\\srv\share\x" match, while
    ''' "Dados\CTe" or a bare "C:" do not. A null input raises ArgumentNullException, which is an
    ''' ArgumentException, so it is caught and the function returns False.
    ''' </summary>
    Private Function isDirectory(ByVal input As String) As Boolean
        Dim caseInSensative As RegexOptions = RegexOptions.IgnoreCase
        Dim regExp As String = "\A(?:[a-z]:|\\\\[a-z0-9_.$\?-]+\\[a-z0-9_.$\?-]+)\\(?:[^\\/:*?""<>|\r\n]+\\)*[^\\/:*?""<>|\r\n]*\Z"
        ' IgnoreCase lets the lowercase classes accept uppercase drive letters and names; the
        ' pattern is rebuilt on each call.
        Dim strCheck As New Regex(regExp, caseInSensative)

        Try
            isDirectory = strCheck.IsMatch(input)
        Catch ex As ArgumentException
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Three outcomes: an empty box is accepted as is. A well-formed path that does not exist
    ''' prompts to create the folder, and if the user declines, the box is cleared. A non-empty,
    ''' malformed path keeps the focus in the box.
    ''' </summary>
    Private Sub txt_Caminho_CTe_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Caminho_CTe.Validating
        Try
            ' Because And does not short-circuit, isDirectory also runs on empty text, but the
            ' empty check still decides the result.
            If Not String.IsNullOrEmpty(txt_Caminho_CTe.Text) And isDirectory(txt_Caminho_CTe.Text) Then
                If Not System.IO.Directory.Exists(txt_Caminho_CTe.Text) Then
                    If MsgBox("O Diretório " & txt_Caminho_CTe.Text & " não existe!" & vbNewLine & "Deseja criar este Diretório?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        System.IO.Directory.CreateDirectory(txt_Caminho_CTe.Text)
                        MsgBox("O Diretório " & txt_Caminho_CTe.Text & " foi criado com sucesso.", vbInformation, My.Application.Info.Title)
                    Else
                        MsgBox("O Diretório " & txt_Caminho_CTe.Text & " não foi criado.", vbInformation, My.Application.Info.Title)
                        txt_Caminho_CTe.Text = ""
                    End If
                End If
            ElseIf Not String.IsNullOrEmpty(txt_Caminho_CTe.Text) Then
                ' For a malformed path, the event is cancelled so focus stays in the box.
                MsgBox("O Diretório informado não pode ser utilizado." & vbNewLine & "Verifique a informação inserida.", vbInformation, My.Application.Info.Title)
                txt_Caminho_CTe.Focus()
                e.Cancel = True
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens a folder picker that starts at the box's current path, or at the process's current
    ''' directory when the box is empty. The result of ShowDialog is not checked. If the user
    ''' cancels, SelectedPath keeps its starting value, equals PathUser, and the box stays
    ''' unchanged.
    ''' </summary>
    Private Sub txt_Caminho_CTe_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Caminho_CTe.DoubleClick
        Dim folderBrowserDialog As New FolderBrowserDialog
        Dim PathExcel As String = ""
        Dim PathUser As String = ""

        Try
            If String.IsNullOrEmpty(txt_Caminho_CTe.Text) Then
                PathUser = System.Environment.CurrentDirectory
            Else
                PathUser = txt_Caminho_CTe.Text
            End If

            folderBrowserDialog.SelectedPath = PathUser
            folderBrowserDialog.ShowDialog()

            PathExcel = folderBrowserDialog.SelectedPath
            ' The text is written only for a non-empty choice that differs from the starting
            ' folder.
            If Not String.IsNullOrEmpty(PathExcel) And PathExcel <> PathUser Then
                txt_Caminho_CTe.Text = folderBrowserDialog.SelectedPath
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            ' The dialog is disposed in Finally so it is released even when an error occurs.
            folderBrowserDialog.Dispose()
        End Try
    End Sub

    Private Sub txt_HrExportacaoBasf_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrExportacaoBasf.GotFocus
        ComFocus(Me, txt_HrExportacaoBasf, "Hora Exportação BASF.", 0)
    End Sub

    Private Sub txt_HrExportacaoBasf_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrExportacaoBasf.LostFocus
        SemFocus(Me, txt_HrExportacaoBasf, 1)
    End Sub

    Private Sub txt_HrExportacaoBasf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_HrExportacaoBasf.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Flags an hour above 23 through Provider_Erro on the main form's ErrorProvider, and clears
    ''' the flag with an empty message otherwise. For example, "25" shows the error and "7" clears
    ''' it. A blank box skips the check. The flag does not cancel validation, so focus can still
    ''' leave the box, and Formata_Campos then runs either way.
    ''' </summary>
    Private Sub txt_HrExportacaoBasf_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_HrExportacaoBasf.Validating
        Try
            If txt_HrExportacaoBasf.Text = txt_DescCampo Then
                Exit Sub
            Else
                If Trim(txt_HrExportacaoBasf.Text) <> "" Then
                    If CType(txt_HrExportacaoBasf.Text, Double) > 23 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_HrExportacaoBasf, "Hora da Exportação BASF deve ser entre 0 e 23h.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_HrExportacaoBasf, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If

                Formata_Campos()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_HrExportacaoBayer_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrExportacaoBayer.GotFocus
        ' The second export-hour box has the same focus caption and digit-only filter as the
        ' first; no range check for it appears here.
        ComFocus(Me, txt_HrExportacaoBayer, "Hora Exportação BAYER.", 0)
    End Sub

    Private Sub txt_HrExportacaoBayer_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrExportacaoBayer.LostFocus
        SemFocus(Me, txt_HrExportacaoBayer, 1)
    End Sub

    Private Sub txt_HrExportacaoBayer_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_HrExportacaoBayer.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
End Class
