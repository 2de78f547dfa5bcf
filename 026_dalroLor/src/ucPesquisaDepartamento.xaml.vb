' Lets the user pick a department by code, either against DBO.TBL_DEPARTAMENTOS or through the
' shared frm_PesqPadrao search form. The chosen code goes to Tag and its description alongside it.
' visibilityProviderProperty is a change-notifying Visibility: it is Hidden after load, a
' selection or a match, and Visible when a lookup finds no row. Leaving the code box triggers the
' lookup, Return moves focus on with a simulated Tab, and F5 or the button opens the search form.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports System.Windows
Imports System.Windows.Markup
Public Class ucPesquisaDepartamento
    Implements INotifyPropertyChanged

    Public Event Enter()
    Public WithEvents frmPesqPadrao As frm_PesqPadrao

    ''' <summary>
    ''' New Visibility() is the enum's zero value, Visible, until Loaded sets it to Hidden.
    ''' </summary>
    Private _visibilityProvider As Visibility = New Visibility()

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Sub OnPropertyChanged(prop As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(prop))
    End Sub
    Public Property visibilityProviderProperty() As Visibility
        Get
            Return _visibilityProvider
        End Get
        Set(ByVal value As Visibility)
            _visibilityProvider = value
            OnPropertyChanged("visibilityProviderProperty")
        End Set
    End Property
    ''' <summary>
    ''' Setting DataContext to the control itself lets bindings without an explicit source resolve
    ''' against its own properties, such as visibilityProviderProperty.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.DataContext = Me

    End Sub
    ''' <summary>
    ''' A selection hides the not-found indicator and stores the code in Tag, which the button
    ''' compares against to avoid querying again.
    ''' </summary>
    Public Sub frmPesqDepartamento_Selecionar(params As Dictionary(Of String, String)) Handles frmPesqPadrao.SelecionarConcluido
        Me.txtCodDepartamento.Text = params("cod")
        Me.txbDescDepartamento.Text = params("desc")
        Me.visibilityProviderProperty = Visibility.Hidden

        Me.Tag = txtCodDepartamento.Text

    End Sub

    Private Sub UserControl_Loaded(sender As Object, e As RoutedEventArgs)
        Me.frmPesqPadrao = New frm_PesqPadrao
        Me.visibilityProviderProperty = Visibility.Hidden
    End Sub

    Private Sub btnBuscarDepartamento_Click(sender As Object, e As RoutedEventArgs) Handles btnBuscarDepartamento.Click
        Try

            ' A numeric code that differs from Tag is looked up first, and on a real click (sender
            ' not Nothing) the search form then opens too. Any other text, or a code equal to Tag,
            ' opens the search form directly. frm_Nome is set before each Centra_Pesquisa call
            ' here.
            If IsNumeric(txtCodDepartamento.Text) AndAlso IIf(String.IsNullOrWhiteSpace(txtCodDepartamento.Text), 0, CInt(txtCodDepartamento.Text)) <> IIf(IsNothing(Me.Tag), 0, CInt(Me.Tag)) Then
                obterDepartamento()
                If Not sender Is Nothing Then
                    If frmPesqPadrao.IsDisposed Then
                        Me.frmPesqPadrao = New frm_PesqPadrao
                    End If
                    frm_Nome = "frm_Departamento_Funcionario"
                    Centra_Pesquisa(Me.frmPesqPadrao, "frm_Departamento_Funcionario", False, True)
                End If
            Else
                If frmPesqPadrao.IsDisposed Then
                    Me.frmPesqPadrao = New frm_PesqPadrao
                End If
                frm_Nome = "frm_Departamento_Funcionario"
                Centra_Pesquisa(Me.frmPesqPadrao, "frm_Departamento_Funcionario", False, True)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub obterDepartamento()
        Dim RcFornecedor As New ADODB.Recordset
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Departamento."
            With RcFornecedor
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim codigo As Long = 0
                ' TryParse leaves codigo at 0 when the text is not a whole number, so the query
                ' then runs with code 0 instead of throwing.
                Long.TryParse(txtCodDepartamento.Text, codigo)

                Dim SQL As String = String.Format("SELECT CD_DEPARTAMENTO, DS_DEPARTAMENTO FROM DBO.TBL_DEPARTAMENTOS WHERE CD_DEPARTAMENTO = {0}",
                    codigo)

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RcFornecedor, SQL)

                SQL = String.Empty

                ' With no match, code, description and Tag are cleared and the indicator is shown.
                ' With a match, the indicator is hidden and the typed text is replaced by the
                ' stored code.
                If .RecordCount = 0 Then
                    Me.visibilityProviderProperty = Visibility.Visible
                    Me.txbDescDepartamento.Text = ""
                    Me.txtCodDepartamento.Text = ""
                    Me.Tag = Nothing
                Else
                    Me.visibilityProviderProperty = Visibility.Hidden
                    Me.txtCodDepartamento.Text = .Fields("CD_DEPARTAMENTO").Value
                    Me.txbDescDepartamento.Text = .Fields("DS_DEPARTAMENTO").Value
                    Me.Tag = .Fields("CD_DEPARTAMENTO").Value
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
            ' Always builds a fresh search form and passes "frm_Departamento", while the button
            ' reuses an undisposed form and passes "frm_Departamento_Funcionario" after setting
            ' frm_Nome.
            frmPesqPadrao = New frm_PesqPadrao
            Centra_Pesquisa(Me.frmPesqPadrao, "frm_Departamento", False, True)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Public Sub limpar()
        txtCodDepartamento.Text = ""
        txbDescDepartamento.Text = ""
        Me.Tag = Nothing
    End Sub
#Region "Eventos Enter"

    Private Sub txtCodDepartamento_KeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs)
        If e.Key.ToString = "Return" Then
            ' Return simulates Tab through Windows Forms SendKeys, so focus moves on and LostFocus
            ' performs the lookup.
            System.Windows.Forms.SendKeys.Send("{TAB}")
        ElseIf e.Key.ToString = "F5" Then
            Call pressF5()
        End If
    End Sub


    ''' <summary>
    ''' Calls the lookup directly, without the Tag check the button uses, so every exit with text
    ''' queries again. A blank box clears Tag and the description.
    ''' </summary>
    Private Sub txtCodDepartamento_LostFocus(sender As Object, e As RoutedEventArgs)
        If Not String.IsNullOrWhiteSpace(txtCodDepartamento.Text) Then
            obterDepartamento()
        Else
            Me.Tag = Nothing
            Me.txbDescDepartamento.Text = String.Empty
        End If
    End Sub

    Private Sub txtCodDepartamento_GotFocus(sender As Object, e As RoutedEventArgs)
        If Not String.IsNullOrWhiteSpace(txtCodDepartamento.Text) Then
            ' Selecting all lets the next keystroke replace the existing code.
            txtCodDepartamento.SelectAll()
        End If
    End Sub

#End Region

End Class
