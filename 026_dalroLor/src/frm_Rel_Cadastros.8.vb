' Checks the event codes typed into the registration report's filter boxes against the database
' and shows what each code stands for in the label beside it. Keys are filtered as they are typed,
' and focus changes call ComFocus or SemFocus. On Validating, each box opens a client-side ADODB
' Recordset on the shared CnBanco connection through Abrir_RecordSet, reads the rows and closes
' it. An unknown code sets a message on frm_Principal.ErrorProvider and cancels validation, so
' focus stays in the box. The type and event boxes first load a permitted-events filter clause;
' when that clause is non-empty, only codes returned by the filtered query are accepted.
Option Explicit On
Option Infer Off
Imports Mivorio.FormBase

Imports System.IO.File
Imports System.Data.OleDb
Imports Microsoft.VisualBasic
Imports System.Net.Mail
Imports System.Windows.Forms.Application
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports ADODB
Partial Public Class frm_Rel_Cadastros
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resolves a status code to its description from TBL_STATUS_EVENTOS. It is the only lookup
    ''' here that does not apply the permitted-events filter.
    ''' </summary>
    Private Sub txt_Status_Evento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Status_Evento.Validating
        Try
            ' When the text equals Variaveis.txt_DescCampo, the handler leaves before any lookup,
            ' so the label and error icon keep their previous state.
            If txt_Status_Evento.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' Text that is not numeric, including an empty box, skips the query: the label is
            ' cleared and the error is removed, and validation passes.
            If IsNumeric(txt_Status_Evento.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação."
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' blocks the UI thread.
                System.Windows.Forms.Application.DoEvents()

                Dim Rst As Recordset = New Recordset
                Dim Sql As String
                With Rst
                    .ActiveConnection = CnBanco
                    ' A client-side cursor lets ADO report a real RecordCount, which the zero-row
                    ' test below depends on.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                ' The typed code is appended as a bare number, for example 3 gives "... WHERE
                ' CD_STATUS_EVENTOS = 3".
                Sql = "SELECT DS_STATUS_EVENTOS FROM DBO.TBL_STATUS_EVENTOS WHERE CD_STATUS_EVENTOS = " & txt_Status_Evento.Text
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                Sql = String.Empty
                ' No row means the code does not exist: the label is blanked, the error icon shows
                ' on the left of the box, and e.Cancel keeps focus in the box.
                If Rst.RecordCount = 0 Then
                    lbl_Status_Evento.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Evento, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Status_Evento.Text = Rst.Fields("DS_STATUS_EVENTOS").Value
                    ' Passing an empty message clears any error icon left by an earlier failed
                    ' validation.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Evento, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst.Close()
                Rst = Nothing
            Else
                lbl_Status_Evento.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Evento, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' Any exception is reported through Trata_Erros with the handler's name appended.
            ' Validation is not cancelled in that case, so focus can still leave the box.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Tipo_Evento_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Tipo_Evento.GotFocus
        Call ComFocus(Me, txt_Tipo_Evento, "Código do Tipo de Evento.", 1)
    End Sub
    Private Sub txt_Tipo_Evento_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Tipo_Evento.LostFocus
        Call SemFocus(Me, txt_Tipo_Evento, 1)
    End Sub
    Private Sub txt_Tipo_Evento_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo_Evento.KeyPress
        ' Each typed character is passed by its character code through Funcoes.Numeros and
        ' replaced by the character whose code that function returns.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Resolves an event type code and has three paths: a non-empty filter that returns rows, a
    ''' non-empty filter that returns no rows, or no filter at all. Only the first path can mark the
    ''' code as found in the permitted list.
    ''' </summary>
    Private Sub txt_Tipo_Evento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo_Evento.Validating
        Try
            If txt_Tipo_Evento.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Tipo_Evento.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação."
                System.Windows.Forms.Application.DoEvents()

                Dim String_Eventos_Permitidos As String
                Dim Sql As String = ""
                Dim achou As Boolean = False
                ' The filter is loaded under the key "frm_PesqPadrao", so the permitted types
                ' follow that search form's settings.
                String_Eventos_Permitidos = Funcoes.Carregar_Filtro_Eventos_Permitidos("frm_PesqPadrao")
                If Trim(String_Eventos_Permitidos) <> "" Then
                    Dim Rst As Recordset = New Recordset
                    With Rst
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With
                    ' The filter string is placed as raw SQL inside parentheses in the WHERE
                    ' clause, so it must be a complete boolean expression over SEL_TIPO_EVENTOS
                    ' columns.
                    Sql = "SELECT CD_TIPO_EVENTOS FROM DBO.SEL_TIPO_EVENTOS " &
                          "WHERE (" & String_Eventos_Permitidos & ") " &
                          "ORDER BY CD_TIPO_EVENTOS"
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                    Sql = String.Empty
                    If Rst.RecordCount > 0 Then
                        ' Every permitted code is visited, and the loop keeps going after a match,
                        ' so the description query runs once for each row that equals the typed
                        ' text.
                        While Rst.EOF = False
                            ' A match against the permitted list sets achou, and only then is the
                            ' description read from TBL_TIPO_EVENTOS.
                            If txt_Tipo_Evento.Text = Rst.Fields("CD_TIPO_EVENTOS").Value Then
                                achou = True
                                Dim Rst2 As Recordset = New Recordset
                                With Rst2
                                    .ActiveConnection = CnBanco
                                    .CursorLocation = CursorLocationEnum.adUseClient
                                End With
                                Sql = "SELECT DS_TIPO_EVENTOS FROM DBO.TBL_TIPO_EVENTOS WHERE CD_TIPO_EVENTOS = " & txt_Tipo_Evento.Text
                                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst2, Sql)
                                Sql = String.Empty
                                ' A code can be in the permitted view yet missing from
                                ' TBL_TIPO_EVENTOS; that case is flagged and cancelled here.
                                If Rst2.RecordCount = 0 Then
                                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Evento, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                                    e.Cancel = True
                                Else
                                    lbl_Tipo_Evento.Text = Rst2.Fields("DS_TIPO_EVENTOS").Value
                                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Evento, "", ErrorIconAlignment.MiddleLeft)
                                End If
                                Rst2.Close()
                                Rst2 = Nothing
                            End If
                            Rst.MoveNext()
                        End While
                    Else
                        ' The filter produced no rows, so the code is looked up directly. achou
                        ' stays False on this path, so the check after the recordset is closed
                        ' still sets the error message and cancels validation, even when a
                        ' description was found.
                        Dim Rst2 As Recordset = New Recordset
                        With Rst2
                            .ActiveConnection = CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient
                        End With
                        Sql = "SELECT DS_TIPO_EVENTOS FROM DBO.TBL_TIPO_EVENTOS WHERE CD_TIPO_EVENTOS = " & txt_Tipo_Evento.Text
                        Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst2, Sql)
                        Sql = String.Empty
                        If Rst2.RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Evento, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_Tipo_Evento.Text = Rst2.Fields("DS_TIPO_EVENTOS").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Evento, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        Rst2.Close()
                        Rst2 = Nothing
                    End If
                    Rst.Close()
                    Rst = Nothing
                    ' This catches a typed code that is absent from a non-empty permitted list. It
                    ' overwrites any cleared error with the "not found" message.
                    If achou = False Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Evento, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    End If
                Else
                    ' With no filter configured, any code that exists in TBL_TIPO_EVENTOS is
                    ' accepted.
                    Dim Rst2 As Recordset = New Recordset
                    With Rst2
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With
                    Sql = "SELECT DS_TIPO_EVENTOS FROM DBO.TBL_TIPO_EVENTOS WHERE CD_TIPO_EVENTOS = " & txt_Tipo_Evento.Text
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst2, Sql)
                    Sql = String.Empty
                    If Rst2.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Evento, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Tipo_Evento.Text = Rst2.Fields("DS_TIPO_EVENTOS").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Evento, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    Rst2.Close()
                    Rst2 = Nothing
                End If
            Else
                ' Non-numeric text clears the description and the error without cancelling
                ' validation.
                lbl_Tipo_Evento.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Evento, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Each search button stores Me.Name plus a field suffix in the shared Variaveis.frm_Nome
    ''' before it opens the search form. The value must be set before Centra_Pesquisa runs so that
    ''' the opened form sees it.
    ''' </summary>
    Private Sub btn_Tipo_Evento_Click(sender As Object, e As System.EventArgs) Handles btn_Tipo_Evento.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Tipo_Evento"
            ' The type, status and origin buttons all use the shared frm_PesqPadrao and differ
            ' only in the name string passed to it.
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Historico_Tipo_Eventos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Status_Evento_Click(sender As Object, e As System.EventArgs) Handles btn_Status_Evento.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Status_Evento"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Historico_Status_Eventos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Origem_Evento_Click(sender As Object, e As System.EventArgs) Handles btn_Origem_Evento.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Origem_Evento"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Historico_Origem_Eventos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Evento_Click(sender As Object, e As System.EventArgs) Handles btn_Evento.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Evento"
            ' Events use their own search form, frm_Pesq_Eventos, instead of frm_PesqPadrao.
            Call Centra_Pesquisa(frm_Pesq_Eventos, "frm_Historico_Eventos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Evento_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Evento.GotFocus
        Call ComFocus(Me, txt_Evento, "Código do  Evento.", 1)
    End Sub
    Private Sub txt_Evento_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Evento.KeyDown

    End Sub
    Private Sub txt_Evento_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Evento.KeyPress
        ' Applies the same Funcoes.Numeros key filter as the type box.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Evento_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Evento.LostFocus
        Call SemFocus(Me, txt_Evento, 1)
    End Sub
    ''' <summary>
    ''' Validates an event code. Unlike the status and type boxes, there is no early exit for
    ''' Variaveis.txt_DescCampo, and the label receives the code itself rather than a description.
    ''' </summary>
    Private Sub txt_Evento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Evento.Validating
        Try
            If IsNumeric(txt_Evento.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Situação."
                System.Windows.Forms.Application.DoEvents()

                Dim String_Eventos_Permitidos As String
                Dim Sql As String = ""
                Dim achou As Boolean = False
                ' The permitted-events filter for this box is loaded under the key
                ' "frm_Clientes_Eventos".
                String_Eventos_Permitidos = Funcoes.Carregar_Filtro_Eventos_Permitidos("frm_Clientes_Eventos")
                If Trim(String_Eventos_Permitidos) <> "" Then
                    Dim Rst As Recordset = New Recordset
                    With Rst
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With
                    ' The filtered query returns event codes from SEL_ENTIDADES_EVENTOS ordered by
                    ' type. The typed code is then searched for in memory instead of in the WHERE
                    ' clause.
                    Sql = "SELECT CD_EVENTO FROM DBO.SEL_ENTIDADES_EVENTOS " &
                          "WHERE (" & String_Eventos_Permitidos & ") " &
                          "ORDER BY CD_TIPO_EVENTOS"
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                    Sql = String.Empty
                    If Rst.RecordCount > 0 Then
                        While Rst.EOF = False
                            ' When the typed text matches a row, achou is set and the label shows
                            ' the matched code. The loop keeps scanning to the last row.
                            If txt_Evento.Text = Rst.Fields("CD_EVENTO").Value Then
                                achou = True
                                lbl_Evento.Text = Rst.Fields("CD_EVENTO").Value
                                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Evento, "", ErrorIconAlignment.MiddleLeft)
                            End If
                            Rst.MoveNext()
                        End While
                        ' When the list had rows but none matched, the error is set and validation
                        ' is cancelled here.
                        If achou = False Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Evento, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        End If
                    End If
                    Rst.Close()
                    Rst = Nothing
                    ' This check also covers the case where the filtered query returned no rows,
                    ' because achou is still False then. In that case the code is rejected.
                    If achou = False Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Evento, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    End If
                Else
                    ' With no filter configured, the code is checked directly against
                    ' SEL_ENTIDADES_EVENTOS.
                    Dim Rst As Recordset = New Recordset
                    With Rst
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With
                    Sql = "SELECT CD_EVENTO FROM DBO.SEL_ENTIDADES_EVENTOS WHERE CD_EVENTO = " & txt_Evento.Text
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                    Sql = String.Empty
                    If Rst.RecordCount > 0 Then
                        ' The label and the cleared error are applied only when the returned code
                        ' equals the typed text. If they differ, the label and error state are
                        ' left as they were and validation is not cancelled.
                        If txt_Evento.Text = Rst.Fields("CD_EVENTO").Value Then
                            lbl_Evento.Text = Rst.Fields("CD_EVENTO").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Evento, "", ErrorIconAlignment.MiddleLeft)
                        End If
                    Else
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Evento, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    End If
                    Rst.Close()
                    Rst = Nothing
                End If
            Else
                ' Non-numeric or empty text clears the label and the error, and validation passes.
                lbl_Evento.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Evento, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As System.EventArgs) Handles btn_Ajuda.Click

    End Sub
End Class
