' Handles the field events of the service-order grouping form. The form has code boxes for two
' status situations, a status and an entity, a typed client name box, an emission date box, and
' the order grid. Each code box follows one cycle: GotFocus and LostFocus pass the box to
' Procedures.ComFocus and SemFocus, KeyPress filters typed characters through Funcoes, the search
' key in KeyDown opens the matching search form, and Validating looks the code up and either fills
' the description label or cancels with an error icon. Search buttons write a caller tag into the
' shared Variaveis.frm_Nome before Centra_Pesquisa opens a search form. A click or key release in
' dgv_OS reloads the item and service grids through Verifica_Itens.
Imports System.ComponentModel
Imports Mivorio.Empresarial.UI
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos
Imports Mivorio.Empresarial.Negocios.Tabelas
Imports Mivorio.Empresarial.Negocios.Tabelas.Faturamento
Imports System.Reflection
Imports calviFen.IntegracaoContabil
Imports System.Data.SqlClient
Imports ADODB

Partial Public Class frm_Ordem_Servico_Agrupamento
    Inherits System.Windows.Forms.Form

    '---------------------------------------------------------------------------
    Private Sub txt_Status_Situacao_OS_Validating(sender As Object, e As CancelEventArgs) Handles txt_Status_Situacao_OS.Validating
        Try
            ' When the box holds the shared Variaveis.txt_DescCampo value, validation returns at
            ' once, with no query and no change to the label or error icon.
            If txt_Status_Situacao_OS.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Only numeric text is looked up. Any other text, including an empty box (IsNumeric of
            ' "" is False), clears the label and error icon and lets focus leave, so a blank code
            ' is accepted.
            If IsNumeric(txt_Status_Situacao_OS.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação."
                ' DoEvents lets the status-bar message paint before the query blocks the UI
                ' thread.
                Application.DoEvents()
                Dim rs As Recordset = New Recordset
                Dim Sql As String
                With rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount return the real row count, so the
                    ' zero test below works; a server-side forward-only cursor would report -1.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' The typed code is appended as a bare number, so text "12" yields WHERE
                    ' CD_STATUS = 12; the IsNumeric test above is the only check on the text.
                    Sql = "SELECT DS_STATUS FROM DBO.TBL_STATUS_ORDEM_SERVICO WHERE CD_STATUS = " & txt_Status_Situacao_OS.Text
                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao_OS, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in the box until a code that exists is typed or
                        ' the box is emptied.
                        e.Cancel = True
                    Else
                        ' If the query returns several rows, the label shows the description from
                        ' the first one.
                        Me.lbl_Status_Situacao_OS.Text = .Fields("DS_STATUS").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao_OS, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is closed on both branches before its reference is dropped
                    ' below.
                    .Close()
                End With

                rs = Nothing

            Else

                Me.lbl_Status_Situacao_OS.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao_OS, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            ' When an exception occurs, e.Cancel is left unset, so focus can still leave the box
            ' after the error is reported.
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' This tag is only Me.Name, while btn_Status_Situacao_Click adds "_Status_Situacao_Filtro".
    ''' Both open the same "frm_Status_Situacao" search, so the tag is what tells the two fields
    ''' apart.
    ''' </summary>
    Private Sub btn_Status_Situacao_OS_Click(sender As Object, e As EventArgs) Handles btn_Status_Situacao_OS.Click
        Try
            Variaveis.frm_Nome = Me.Name

            Call Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Status_Situacao", False, False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Status_Situacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Status_Situacao.GotFocus
        ' The description text is handed to ComFocus together with the mode value 1, the value
        ' most boxes here use.
        Call Procedures.ComFocus(Me, txt_Status_Situacao, "Código da Situação.", 1)
    End Sub
    Private Sub txt_Status_Situacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Status_Situacao.LostFocus
        Call Procedures.SemFocus(Me, txt_Status_Situacao, 1)
    End Sub
    Private Sub txt_Status_Situacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Status_Situacao.KeyDown
        Try
            ' Pressing the key whose code equals Variaveis.Cd_Campo_Pesq acts exactly like
            ' clicking the search button. The KeyEventArgs is passed on as plain EventArgs.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Status_Situacao_Click(sender, e)
            End If
            Exit Try
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Status_Situacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Status_Situacao.KeyPress
        ' The typed character code passes through Funcoes.Numeros, and the returned code replaces
        ' the keystroke, so Numeros decides what reaches the box.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Status_Situacao_Validating(sender As Object, e As CancelEventArgs) Handles txt_Status_Situacao.Validating
        Try
            ' Same placeholder check as the other lookups; the value lives in shared Variaveis
            ' state, not on this form.
            If txt_Status_Situacao.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' This mirrors the OS situation lookup and queries the same TBL_STATUS_ORDEM_SERVICO
            ' table, but it feeds lbl_Status_Situacao and has its own error icon.
            If IsNumeric(txt_Status_Situacao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação."
                Application.DoEvents()
                Dim rs As Recordset = New Recordset
                Dim Sql As String
                With rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Sql = "SELECT DS_STATUS FROM DBO.TBL_STATUS_ORDEM_SERVICO WHERE CD_STATUS = " & txt_Status_Situacao.Text
                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, Sql)
                    Sql = String.Empty
                    ' RecordCount is reliable here only because of the client-side cursor set
                    ' above.
                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        Me.lbl_Status_Situacao.Text = .Fields("DS_STATUS").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                rs = Nothing

            Else

                Me.lbl_Status_Situacao.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Situacao, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Status_Situacao_Click(sender As Object, e As EventArgs) Handles btn_Status_Situacao.Click
        Try
            ' The "_Status_Situacao_Filtro" suffix marks this field as the caller, so the shared
            ' search can tell it apart from the OS situation field.
            Variaveis.frm_Nome = Me.Name & "_Status_Situacao_Filtro"

            Call Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Status_Situacao", False, False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Cliente_Digitado_GotFocus(sender As Object, e As EventArgs) Handles txt_Cliente_Digitado.GotFocus
        ' The typed client name box only gets focus handling and a letter filter; it has no
        ' Validating lookup.
        Call Procedures.ComFocus(Me, txt_Cliente_Digitado, "Nome do Cliente Digitado.", 1)
    End Sub
    Private Sub txt_Cliente_Digitado_LostFocus(sender As Object, e As EventArgs) Handles txt_Cliente_Digitado.LostFocus
        Call Procedures.SemFocus(Me, txt_Cliente_Digitado, 1)
    End Sub
    Private Sub txt_Cliente_Digitado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cliente_Digitado.KeyPress
        ' Funcoes.Letras gets the character itself and False, not an integer code as with Numeros.
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub
    Private Sub dgv_OS_Click(sender As Object, e As EventArgs) Handles dgv_OS.Click

    End Sub
    ''' <summary>
    ''' CellContentClick fires only when a cell's content is clicked. KeyUp below covers keyboard
    ''' moves, so arrow navigation also refreshes the detail grids.
    ''' </summary>
    Private Sub dgv_OS_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_OS.CellContentClick
        Try
            ' Verifica_Itens checks for an empty grid again, so this outer guard only avoids the
            ' call.
            If dgv_OS.RowCount > 0 Then
                Verifica_Itens()
            End If
            Exit Try
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub dgv_OS_KeyUp(sender As Object, e As KeyEventArgs) Handles dgv_OS.KeyUp
        Try
            If dgv_OS.RowCount > 0 Then
                Verifica_Itens()
            End If
            Exit Try
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' With no order rows, both detail grids are emptied. Otherwise items are loaded first and then
    ''' services, both through this form's Pesquisar_Itens and Pesquisar_Servicos, which work from
    ''' the grid's current state.
    ''' </summary>
    Private Sub Verifica_Itens()
        Try
            If dgv_OS.RowCount <= 0 Then
                ' Clearing here keeps the detail grids from still showing rows of an order that is
                ' no longer listed.
                dgv_Pesquisa_Itens.Rows.Clear()
                dgv_Pesquisa_Servico.Rows.Clear()
                Exit Sub
            End If

            Pesquisar_Itens()
            Pesquisar_Servicos()
            Exit Sub
        Catch ex As Exception
            ' An error inside either search is reported here and stops the rest of the sequence.
            ' So if the item search fails, the service search is not run.
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub
    Private Sub txt_Entidade_Agrupamento_GotFocus(sender As Object, e As EventArgs) Handles txt_Entidade_Agrupamento.GotFocus
        Call Procedures.ComFocus(Me, txt_Entidade_Agrupamento, "Código da Entidade.", 1)
    End Sub
    Private Sub txt_Entidade_Agrupamento_LostFocus(sender As Object, e As EventArgs) Handles txt_Entidade_Agrupamento.LostFocus
        Call Procedures.SemFocus(Me, txt_Entidade_Agrupamento, 1)
    End Sub
    Private Sub txt_Entidade_Agrupamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Entidade_Agrupamento.KeyPress
        ' The entity box filters through Funcoes.NumerosP, while the status boxes use
        ' Funcoes.Numeros.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Entidade_Agrupamento_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Entidade_Agrupamento.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Entidade_Agrupamento_Click(sender, e)
            End If
            Exit Try
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Entidade_Agrupamento_Validating(sender As Object, e As CancelEventArgs) Handles txt_Entidade_Agrupamento.Validating
        Try
            ' Same placeholder check as the status lookups: the shared value skips the query
            ' entirely.
            If txt_Entidade_Agrupamento.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Non-numeric or empty text clears the entity label and its error icon and lets focus
            ' leave.
            If IsNumeric(txt_Entidade_Agrupamento.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()
                Dim rs As Recordset = New Recordset
                Dim Sql As String
                With rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' The entity code is matched against TBL_ENTIDADES, and only DS_ENTIDADE is
                    ' copied to the label.
                    Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Entidade_Agrupamento.Text
                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade_Agrupamento, "Nenhuma Entidade com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        ' An unknown entity code keeps focus in the box with the message set just
                        ' above.
                        e.Cancel = True
                    Else
                        Me.lbl_Entidade_Agrupamento.Text = .Fields("DS_ENTIDADE").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade_Agrupamento, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                rs = Nothing

            Else

                Me.lbl_Entidade_Agrupamento.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade_Agrupamento, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Entidade_Agrupamento_Click(sender As Object, e As EventArgs) Handles btn_Entidade_Agrupamento.Click
        Try
            ' The tag "_Entidade_Agrupamento" marks this field as the caller when
            ' frm_PesqEntidades opens with "frm_Clientes".
            Variaveis.frm_Nome = Me.Name & "_Entidade_Agrupamento"

            Call Procedures.Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Status_GotFocus(sender As Object, e As EventArgs) Handles txt_Status.GotFocus
        ' Like the other code boxes, this passes a description and mode 1 to ComFocus.
        Call Procedures.ComFocus(Me, txt_Status, "Código da Status.", 1)
    End Sub
    Private Sub txt_Status_LostFocus(sender As Object, e As EventArgs) Handles txt_Status.LostFocus
        Call Procedures.SemFocus(Me, txt_Status, 1)
    End Sub
    Private Sub txt_Status_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Status.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                ' The search key opens the general status search through btn_Status_Click.
                btn_Status_Click(sender, e)
            End If
            Exit Try
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Status_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Status.KeyPress
        ' Uses the same Numeros filter as the situation boxes.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Status_Validating(sender As Object, e As CancelEventArgs) Handles txt_Status.Validating
        Try
            If txt_Status.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' This lookup follows the same cycle but reads DBO.TBL_STATUS, not the service-order
            ' status table used by the two situation fields.
            If IsNumeric(txt_Status.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação."
                Application.DoEvents()
                Dim rs As Recordset = New Recordset
                Dim Sql As String
                With rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Sql = "SELECT DS_STATUS FROM DBO.TBL_STATUS WHERE CD_STATUS = " & txt_Status.Text
                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        ' Cancelling blocks leaving the box while the code matches no row in
                        ' TBL_STATUS.
                        e.Cancel = True
                    Else
                        Me.lbl_Status.Text = .Fields("DS_STATUS").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                rs = Nothing

            Else

                Me.lbl_Status.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Status_Click(sender As Object, e As EventArgs) Handles btn_Status.Click
        Try
            ' The tag written here is the exact text "_Staus_Filtro"; whatever reads
            ' Variaveis.frm_Nome has to match it character for character.
            Variaveis.frm_Nome = Me.Name & "_Staus_Filtro"

            Call Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Status", False, False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Dt_Emissao_GotFocus(sender As Object, e As EventArgs) Handles txt_Dt_Emissao.GotFocus
        ' The date box is the only one here that passes mode 0 to ComFocus; its LostFocus still
        ' passes 1 to SemFocus.
        Call Procedures.ComFocus(Me, txt_Dt_Emissao, "Data de Emissão.", 0)
    End Sub
    Private Sub txt_Dt_Emissao_LostFocus(sender As Object, e As EventArgs) Handles txt_Dt_Emissao.LostFocus
        Call Procedures.SemFocus(Me, txt_Dt_Emissao, 1)
    End Sub
    Private Sub txt_Dt_Emissao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Dt_Emissao.KeyPress
        ' Date digits go through the same Numeros filter as the code boxes.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_Dt_Emissao_Validating(sender As Object, e As CancelEventArgs) Handles txt_Dt_Emissao.Validating
        Try
            ' An empty or blank date passes validation. Any other text goes to Funcoes.Format_Data
            ' with the box itself, and a False result keeps focus in the box.
            If Not Trim(txt_Dt_Emissao.Text) = "" Then
                If Not Funcoes.Format_Data(txt_Dt_Emissao, txt_Dt_Emissao.Text) Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            ' When an exception occurs, the date is not cancelled, so focus can leave after the
            ' error is reported.
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '---------------------------------------------------------------------------
End Class
