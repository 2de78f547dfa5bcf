' A WPF user control for choosing a document type, either by typing its code or by picking it in a
' search form, and for showing that type's description. Tag holds the last confirmed code. The
' search button handler compares the typed code with Tag to choose between a database lookup, a
' semicolon-separated multiple selection, or opening the search form. The form reports back
' through SelecionarConcluido. Leaving the code box reruns that handler with a Nothing sender to
' validate, and keys in the box raise Enter, CloseForm and BuscaLancamentos to the host.
Imports ADODB
Imports System.Windows
Imports System.Windows.Input

Public Class ucPesquisaDocumento
    Public Event Enter()
    Public Event CloseForm()
    Public Event BuscaLancamentos()

    Public WithEvents frmPesqTipoDocumento As frm_PesqTipo_Documentos

    ''' <summary>
    ''' Fills code and description from the "cod" and "desc" entries and stores the code in Tag, so
    ''' the next click sees it as confirmed and opens the form instead of querying again.
    ''' </summary>
    Public Sub frmPesqTipoDocumento_Selecionar(ByVal params As Dictionary(Of String, String)) Handles frmPesqTipoDocumento.SelecionarConcluido
        Me.txtCodDocumento.Text = params("cod")
        Me.txbDescDocumento.Text = params("desc")
        Me.Tag = Me.txtCodDocumento.Text
    End Sub

    Private Sub UserControl_Loaded(sender As Object, e As RoutedEventArgs)
        ' Later handlers recreate the form only after it has been disposed, so they depend on it
        ' having been created here.
        Me.frmPesqTipoDocumento = New frm_PesqTipo_Documentos
    End Sub

    Private Sub btnBuscarDocumento_Click(sender As Object, e As RoutedEventArgs) Handles btnBuscarDocumento.Click
        Try
            ' Example: text "12" with Tag Nothing compares 12 to 0 and runs the lookup, while Tag
            ' 12 matches and falls through to the search form.
            If IsNumeric(Me.txtCodDocumento.Text) AndAlso
                (IIf(String.IsNullOrWhiteSpace(Me.txtCodDocumento.Text), 0, CInt(Me.txtCodDocumento.Text)) <> IIf(IsNothing(Me.Tag), 0, CInt(Me.Tag))) Then
                'O códgio foi digitado / selecionado manualmente
                Me.obterDocumento()
                ' A Nothing sender marks a call from LostFocus, which only validates; a real click
                ' also opens the search form after the lookup.
                If sender IsNot Nothing Then
                    If Me.frmPesqTipoDocumento.IsDisposed Then Me.frmPesqTipoDocumento = New frm_PesqTipo_Documentos
                    dalroLor.Variaveis.frm_Nome = "frm_Documento_Bonificacao"
                    Centra_Pesquisa(Me.frmPesqTipoDocumento, "frm_Documento_Bonificacao", False, True)
                End If
            ElseIf Me.txtCodDocumento.Text.Contains(";") Then
                Me.txbDescDocumento.Text = "SELEÇÃO MÚLTIPLA"
                Me.Tag = Me.txtCodDocumento.Text
                If sender IsNot Nothing Then
                    If Me.frmPesqTipoDocumento.IsDisposed Then Me.frmPesqTipoDocumento = New frm_PesqTipo_Documentos
                    dalroLor.Variaveis.frm_Nome = "frm_Documento_Bonificacao"
                    Centra_Pesquisa(Me.frmPesqTipoDocumento, "frm_Documento_Bonificacao", False, True)
                End If
            Else
                'O código não foi forcenido manualmente, logo o form de pesquisa deverá abrir
                If Me.frmPesqTipoDocumento.IsDisposed Then Me.frmPesqTipoDocumento = New frm_PesqTipo_Documentos
                dalroLor.Variaveis.frm_Nome = "frm_Documento_Bonificacao"
                Centra_Pesquisa(Me.frmPesqTipoDocumento, "frm_Documento_Bonificacao", False, True)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub obterDocumento()
        Dim rsRegistro As New Recordset
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Documento."

            With rsRegistro
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            ' The caller has already passed the text through IsNumeric, and CInt ensures only an
            ' integer is placed in the SQL text.
            Dim vSql As String = String.Format("SELECT CD_TIPODOCUMENTO, DS_TIPODOCUMENTO FROM DBO.TBL_TIPO_DOCUMENTOS WHERE CD_TIPODOCUMENTO = {0}", CInt(Me.txtCodDocumento.Text))
            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, rsRegistro, vSql)
            vSql = String.Empty
            ' A miss clears Tag, so clicking again with the same code repeats the query.
            If rsRegistro.RecordCount = 0 Then
                Me.txbDescDocumento.Text = "NENHUM DOCUMENTO ENCONTRADO COM O CÓDIGO FORNECIDO."
                Me.Tag = Nothing
            Else
                Me.txtCodDocumento.Text = rsRegistro.Fields("CD_TIPODOCUMENTO").Value
                Me.txbDescDocumento.Text = rsRegistro.Fields("DS_TIPODOCUMENTO").Value
                Me.Tag = rsRegistro.Fields("CD_TIPODOCUMENTO").Value
            End If
            ' On success the recordset is closed and set to Nothing before the Finally block hands
            ' it to Fechar_Recordset; after an error the recordset reaches that block still open.
            rsRegistro.Close() : rsRegistro = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            Fechar_Recordset(rsRegistro)
        End Try
    End Sub

    Private Sub pressF5()
        Try
            ' F5 opens the search form whatever has been typed, without any lookup.
            If Me.frmPesqTipoDocumento.IsDisposed Then Me.frmPesqTipoDocumento = New frm_PesqTipo_Documentos
            Centra_Pesquisa(Me.frmPesqTipoDocumento, "frm_Documento_Bonificacao", False, True)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Public Sub limpar()
        Me.txtCodDocumento.Text = ""
        Me.txbDescDocumento.Text = ""
        Me.Tag = Nothing
    End Sub

    Private Sub txtCodDocumento_KeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs)
        If (e.Key.ToString() = "Return") Then
            RaiseEvent Enter()
        ElseIf e.Key.ToString() = "F5" Then
            pressF5()
        ElseIf e.Key = Key.Escape Then
            RaiseEvent CloseForm()
        ElseIf e.Key = Key.F4 Then
            RaiseEvent BuscaLancamentos()
        End If
    End Sub
    Private Sub txtCodDocumento_LostFocus(sender As Object, e As RoutedEventArgs)
        If Not String.IsNullOrWhiteSpace(Me.txtCodDocumento.Text) Then
            ' Clearing Tag first makes any numeric code look new, so the description is fetched
            ' again: Tag 12 and text 12 become 12 compared with 0.
            Me.Tag = Nothing
            btnBuscarDocumento_Click(Nothing, Nothing)
        Else
            Me.Tag = Nothing
            Me.txbDescDocumento.Text = String.Empty
        End If
    End Sub
    Private Sub txtCodDocumento_GotFocus(sender As Object, e As RoutedEventArgs)
        ' Selecting the existing code lets the next keystrokes replace it.
        If Not String.IsNullOrWhiteSpace(Me.txtCodDocumento.Text) Then Me.txtCodDocumento.SelectAll()
    End Sub
End Class
