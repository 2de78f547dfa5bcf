' Provides a WPF control for choosing an entity by code: the user types a code, and on losing
' focus or clicking the search button the code is looked up in the database, filtered by the
' current branch. If the code is not a number, the control opens a search form instead, and that
' form's completion event fills in the code and description. Tag holds the last code that was
' resolved or selected. Certain keys raise events for the hosting screen to handle.
Imports MRG.Controls.UI

Public Class ucPesquisaEntidade
    Inherits System.Windows.Controls.UserControl
    Implements System.ComponentModel.INotifyPropertyChanged

    Public Event Enter()
    Public Event CloseForm()
    Public Event BuscaLancamentos()

    ''' <summary>
    ''' Shared by all the search paths. It is recreated whenever it has been disposed, so the form
    ''' can be opened again after it closes.
    ''' </summary>
    Public WithEvents frmPesqEntidades As frm_PesqEntidades

#Region "Implementação da Interface INotifyPropertyChanged"
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
#End Region

    ''' <summary>
    ''' Expects the keys "cod" and "desc". Setting Tag to the code means a later click with the same
    ''' code does not query the database again.
    ''' </summary>
    Public Sub frmPesqEntidades_Selecionar(params As Dictionary(Of String, String)) Handles frmPesqEntidades.SelecionarConcluido
        Me.txtCodEntidade.Text = params("cod")
        Me.txbDescEntidade.Text = params("desc")
        Me.Tag = Me.txtCodEntidade.Text
    End Sub

    ''' <summary>
    ''' Creates the search form before any handler checks its IsDisposed property.
    ''' </summary>
    Private Sub UserControl_Loaded(sender As Object, e As System.Windows.RoutedEventArgs)
        frmPesqEntidades = New frm_PesqEntidades
    End Sub

    Private Sub btnBuscarEntidade_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles btnBuscarEntidade.Click
        Try
            ' Queries only when the text is numeric and differs from Tag, where a missing Tag
            ' counts as 0. For example, text "15" with Tag "12" runs the query, but text "12" with
            ' Tag "12" skips it. A null sender means the call came from LostFocus, so the first
            ' two branches then skip opening the form.
            If (IsNumeric(Me.txtCodEntidade.Text) AndAlso (IIf(String.IsNullOrWhiteSpace(Me.txtCodEntidade.Text), 0, CInt(Me.txtCodEntidade.Text)) <> IIf(IsNothing(Me.Tag), 0, CInt(Me.Tag)))) Then
                obterEntidade()

                If sender IsNot Nothing Then

                    If frmPesqEntidades.IsDisposed Then
                        frmPesqEntidades = New frm_PesqEntidades
                    End If

                    frm_Nome = "frm_Clientes"
                    Centra_Pesquisa(frmPesqEntidades, "frm_Clientes", False, True)
                End If
            ElseIf Me.txtCodEntidade.Text.Contains(";") Then
                Me.txbDescEntidade.Text = "SELEÇÃO MÚLTIPLA"
                Me.Tag = Me.txtCodEntidade.Text

                If sender IsNot Nothing Then

                    If frmPesqEntidades.IsDisposed Then
                        frmPesqEntidades = New frm_PesqEntidades
                    End If

                    frm_Nome = "frm_Clientes"
                    Centra_Pesquisa(frmPesqEntidades, "frm_Clientes", False, True)
                End If
            Else
                If frmPesqEntidades.IsDisposed Then
                    frmPesqEntidades = New frm_PesqEntidades
                End If

                frm_Nome = "frm_Clientes"
                Centra_Pesquisa(frmPesqEntidades, "frm_Clientes", False, True)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Callers reach this only with numeric text, so CInt here does not fail on letters. If nothing
    ''' is found, Tag is cleared so the next attempt queries again.
    ''' </summary>
    Private Sub obterEntidade()
        Dim rs As New ADODB.Recordset
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."

            Dim sSQL As String

            With rs
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch
                ' An entity is visible when it has no branch, exactly the current branch, or a
                ' semicolon list containing it. For example, with branch 3, "1;3" matches through
                ' '%;3'.
                sSQL = String.Format("SELECT CD_ENTIDADE, DS_ENTIDADE, VL_LIMITE, DS_OBS, NR_DDD, NR_TELEFONE FROM DBO.SEL_ENTIDADES WHERE (CD_ENTIDADE = {0}) " & _
                                     " AND (DS_FILIAL_ENTIDADE IS NULL OR DS_FILIAL_ENTIDADE = '' OR DS_FILIAL_ENTIDADE = '{1}' OR DS_FILIAL_ENTIDADE LIKE '{2};%' OR DS_FILIAL_ENTIDADE LIKE '%;{3}' OR DS_FILIAL_ENTIDADE LIKE '%;{3};%')", CInt(Me.txtCodEntidade.Text), Codigo_Filial, Codigo_Filial, Codigo_Filial)
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rs, sSQL)

                sSQL = String.Empty

                If .RecordCount = 0 Then
                    Me.txbDescEntidade.Text = "NENHUMA ENTIDADE ENCONTRADA COM O CÓDIGO FORNECIDO."
                    Me.Tag = Nothing
                Else
                    Me.txtCodEntidade.Text = .Fields("CD_ENTIDADE").Value
                    Me.txbDescEntidade.Text = .Fields("DS_ENTIDADE").Value
                    Me.Tag = .Fields("CD_ENTIDADE").Value
                End If

                .Close()
            End With

            rs = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        Finally
            ' Closes the recordset even when the query or field reads throw.
            Fechar_Recordset(rs)
        End Try
    End Sub


    Private Sub pressF5()
        Try
            If Not IsNumeric(Me.txtCodEntidade.Text) Then
                'Abre a tela de pesquisa 
                If frmPesqEntidades.IsDisposed Then
                    frmPesqEntidades = New frm_PesqEntidades
                End If
                Centra_Pesquisa(frmPesqEntidades, "frm_Clientes", False, True)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Once Tag is cleared, the next lookup compares against 0.
    ''' </summary>
    Public Sub limpar()
        Me.txtCodEntidade.Text = String.Empty
        Me.txbDescEntidade.Text = String.Empty
        Me.Tag = Nothing
    End Sub

    Private Sub TextBlock_KeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs)
        ' Return and F5 are matched by the key's name as text, while Escape and F4 use the enum.
        ' Any other key is ignored.
        If e.Key.ToString = "Return" Then
            RaiseEvent Enter()
            Exit Sub
        ElseIf e.Key.ToString = "F5" Then
            pressF5()
            Exit Sub
        ElseIf e.Key = System.Windows.Input.Key.Escape Then
            RaiseEvent CloseForm()
            Exit Sub
        ElseIf e.Key = System.Windows.Input.Key.F4 Then
            RaiseEvent BuscaLancamentos()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Tag is cleared first so the code is always compared against 0, which makes a numeric code
    ''' hit the database again. Blank text just clears the description.
    ''' </summary>
    Private Sub txtCodEntidade_LostFocus(sender As Object, e As System.Windows.RoutedEventArgs)
        If Not String.IsNullOrWhiteSpace(Me.txtCodEntidade.Text) Then
            Me.Tag = Nothing
            btnBuscarEntidade_Click(Nothing, Nothing)
        Else
            Me.Tag = Nothing
            Me.txbDescEntidade.Text = String.Empty
        End If
    End Sub

End Class
