' Lets the user pick a carteira by code. A numeric code is looked up in
' DBO.TBL_FINANCEIRO_CARTEIRA, while non-numeric text opens the shared frm_PesqPadrao search form,
' whose SelecionarConcluido event fills the code and description back in. Me.Tag holds the code
' last confirmed by either path, and the button handler compares the typed code against it to skip
' repeat queries. Leaving the code box or pressing the search button drives the lookup. Return
' raises Enter for the host, and F5 opens the search form.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports System.Windows
Imports System.Windows.Markup

Public Class ucPesquisaCarteira
    Implements INotifyPropertyChanged

    Public Event Enter()
    ''' <summary>
    ''' Declared WithEvents so the Handles clause below follows whichever instance is assigned; it
    ''' is created on Loaded and recreated here whenever it has been disposed.
    ''' </summary>
    Public WithEvents frmPesqPadrao As frm_PesqPadrao

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Expects the dictionary to hold both "cod" and "desc" keys. Tag takes the chosen code, so a
    ''' later button press with that same code does not query again.
    ''' </summary>
    Public Sub frmPesqPadrao_Selecionar(params As Dictionary(Of String, String)) Handles frmPesqPadrao.SelecionarConcluido
        Me.txtCodCarteira.Text = params("cod")
        Me.txbDescCarteira.Text = params("desc")

        Me.Tag = txtCodCarteira.Text

    End Sub

    Private Sub UserControl_Loaded(sender As Object, e As RoutedEventArgs)
        Me.frmPesqPadrao = New frm_PesqPadrao
    End Sub
    Private Sub btnBuscarCarteira_Click(sender As Object, e As RoutedEventArgs) Handles btnBuscarCarteira.Click
        Try

            ' Queries only when the text is numeric and differs from Tag, with an empty Tag read
            ' as 0. For example, Tag "12" with text "15" queries, while text "12" does nothing.
            ' Numeric text equal to Tag, or "0" with no Tag, takes neither branch.
            If IsNumeric(txtCodCarteira.Text) AndAlso IIf(String.IsNullOrWhiteSpace(txtCodCarteira.Text), 0, CInt(txtCodCarteira.Text)) <> IIf(IsNothing(Me.Tag), 0, CInt(Me.Tag)) Then
                obterCarteira()
            ElseIf Not IsNumeric(txtCodCarteira.Text) Then
                If frmPesqPadrao.IsDisposed Then
                    Me.frmPesqPadrao = New frm_PesqPadrao
                End If
                Centra_Pesquisa(Me.frmPesqPadrao, "frm_Carteira", False, True)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub obterCarteira()
        Dim RcFornecedor As New ADODB.Recordset
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
            With RcFornecedor
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim SQL As String = String.Format("SELECT CD_CARTEIRA, DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE (CD_CARTEIRA = {0}) ",
                    CLng(txtCodCarteira.Text))

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RcFornecedor, SQL)

                SQL = String.Empty

                ' With no match, the description shows a message and Tag is cleared, so pressing
                ' search again with the same code queries again. With a match, the code box is
                ' rewritten with the stored value and Tag follows it.
                If .RecordCount = 0 Then
                    Me.txbDescCarteira.Text = "NENHUM REGISTRO ENCONTRADO COM O CÓDIGO FORNECIDO."
                    Me.Tag = Nothing
                Else
                    Me.txtCodCarteira.Text = .Fields("CD_CARTEIRA").Value
                    Me.txbDescCarteira.Text = .Fields("DS_CARTEIRA").Value
                    Me.Tag = .Fields("CD_CARTEIRA").Value
                End If
                .Close()
            End With
            RcFornecedor = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            Fechar_Recordset(RcFornecedor)
        End Try
    End Sub
    Private Sub pressF5()
        Try
            ' F5 opens the search form only for non-numeric text; a numeric code is left for the
            ' button or the LostFocus lookup.
            If Not IsNumeric(txtCodCarteira.Text) Then

                If frmPesqPadrao.IsDisposed Then
                    Me.frmPesqPadrao = New frm_PesqPadrao
                End If
                Centra_Pesquisa(Me.frmPesqPadrao, "frm_Carteira", False, True)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Public Sub limpar()
        txtCodCarteira.Text = String.Empty
        txbDescCarteira.Text = String.Empty
        Me.Tag = Nothing
    End Sub

#Region "Eventos Enter"

    Private Sub TextBlock_KeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs)
        If e.Key.ToString = "Return" Then
            RaiseEvent Enter()
        ElseIf e.Key.ToString = "F5" Then
            Call pressF5()
        End If
    End Sub

    ''' <summary>
    ''' Leaving the box with text runs the same path as the button, with a Nothing sender. Leaving
    ''' it blank clears Tag and the description.
    ''' </summary>
    Private Sub txtCarteira_LostFocus(sender As Object, e As RoutedEventArgs)
        If Not String.IsNullOrWhiteSpace(txtCodCarteira.Text) Then

            btnBuscarCarteira_Click(Nothing, Nothing)
        Else
            Me.Tag = Nothing
            Me.txbDescCarteira.Text = String.Empty
        End If
    End Sub

#End Region

End Class
