' A WPF user control that picks an employee by code. Leaving the code box or clicking the button
' looks the code up in DBO.SEL_ENTIDADES and fills code and description. When the code is missing,
' invalid or unchanged, it opens the frm_PesqEntidades search form instead, whose
' SelecionarConcluido event fills the same fields. Tag holds the last confirmed code, and the
' button compares against it to skip repeat queries. UserControl_Loaded must run before any
' lookup, because it creates the search form that the other handlers reuse.
Imports ADODB
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports Mivorio.Empresarial.Utilitarios

Public Class ucPesquisaFuncionario
    Implements INotifyPropertyChanged

    Public Event Enter()

    Public WithEvents frmPesqEntidades As frm_PesqEntidades

    Public Sub New()
        InitializeComponent()
        ' Binding to itself lets the XAML reach visibilityProviderProperty, whose setter raises
        ' PropertyChanged.
        DataContext = Me
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Sub OnPropertyChanged(ByVal prop As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(prop))
    End Sub

    ''' <summary>
    ''' Nothing here gives the enum's zero value, Visible, until Loaded switches it to Hidden.
    ''' </summary>
    Dim _visibilityProvider As Visibility = Nothing
    Public Property visibilityProviderProperty As Visibility
        Get
            Return _visibilityProvider
        End Get
        Set(value As Visibility)
            _visibilityProvider = value
            OnPropertyChanged("visibilityProviderProperty")
        End Set
    End Property

    ''' <summary>
    ''' The getter reads only the button, while the setter enables or disables all three controls
    ''' together.
    ''' </summary>
    Public Property AtivarDesativarCampos() As Boolean
        Get
            Return btnBuscarFuncionario.IsEnabled
        End Get
        Set(ByVal value As Boolean)
            Me.btnBuscarFuncionario.IsEnabled = value
            Me.txtCodFuncionario.IsEnabled = value
            Me.txbDescFuncionario.IsEnabled = value
        End Set
    End Property

    ''' <summary>
    ''' The parameters need "cod" and "desc" keys, or the indexer throws. Storing the code in Tag
    ''' makes a later click with the same code skip the query.
    ''' </summary>
    Public Sub frmPesqEntidades_Selecionar(params As Generic.Dictionary(Of String, String)) Handles frmPesqEntidades.SelecionarConcluido
        Me.txtCodFuncionario.Text = params("cod")
        Me.txbDescFuncionario.Text = params("desc")
        visibilityProviderProperty = Visibility.Hidden

        Me.Tag = Me.txtCodFuncionario.Text
    End Sub

    Private Sub UserControl_Loaded(sender As Object, e As Windows.RoutedEventArgs)
        Me.frmPesqEntidades = New frm_PesqEntidades

        visibilityProviderProperty = Visibility.Hidden
    End Sub

    Private Sub btnBuscarFuncionario_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles btnBuscarFuncionario.Click
        Try
            ' A lookup runs only for numeric text that differs from Tag, where an empty Tag counts
            ' as 0. For example, "12" with Tag 12 goes straight to the search form, "12" with no
            ' Tag queries, and "0" with no Tag opens the form.
            If IsNumeric(txtCodFuncionario.Text) AndAlso (IIf(String.IsNullOrWhiteSpace(Me.txtCodFuncionario.Text), 0, CInt(Me.txtCodFuncionario.Text)) <> IIf(IsNothing(Me.Tag), 0, CInt(Me.Tag))) Then
                obterFuncionario()

                ' LostFocus passes Nothing as sender, so only a real click also opens the search
                ' form after the query.
                If Not sender Is Nothing Then
                    If frmPesqEntidades.IsDisposed Then frmPesqEntidades = New frm_PesqEntidades
                    Variaveis.frm_Nome = "frm_Usuario_Funcionario"
                    Procedures.Centra_Pesquisa(frmPesqEntidades, "frm_Usuario_Funcionario", False, True)
                End If
            Else
                If frmPesqEntidades.IsDisposed Then frmPesqEntidades = New frm_PesqEntidades
                Variaveis.frm_Nome = "frm_Usuario_Funcionario"
                Procedures.Centra_Pesquisa(frmPesqEntidades, "frm_Usuario_Funcionario", False, True)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The query accepts only active employees visible to Codigo_Filial. With no row, the code,
    ''' description and Tag are cleared and visibilityProviderProperty becomes Visible. With a
    ''' match, the database values replace the typed text.
    ''' </summary>
    Private Sub obterFuncionario()
        Dim rst As New Recordset
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."

            Dim stComando As String

            With rst
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' An empty or NULL branch list means every branch. Otherwise the branch must match
                ' exactly or appear in the semicolon-separated list, e.g. "1;3" matches branch 3
                ' through '%;3;%' on the list wrapped in semicolons.
                stComando = String.Format("SELECT CD_ENTIDADE, DS_ENTIDADE " &
                                          "FROM DBO.SEL_ENTIDADES " &
                                          "WHERE (CD_ENTIDADE = {0}) AND X_FUNCIONARIO = 1 AND X_ATIVO = 1 AND " &
                                          "(DS_FILIAL_ENTIDADE IS NULL OR DS_FILIAL_ENTIDADE = '' OR DS_FILIAL_ENTIDADE = '{1}' OR ';' + DS_FILIAL_ENTIDADE + ';' LIKE '%;{2};%')", CInt(Me.txtCodFuncionario.Text), Codigo_Filial, Codigo_Filial, Codigo_Filial)
                Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rst, stComando)

                stComando = String.Empty

                If .RecordCount = 0 Then
                    visibilityProviderProperty = Visibility.Visible
                    Me.txbDescFuncionario.Text = ""
                    Me.txtCodFuncionario.Text = ""
                    Me.Tag = Nothing
                Else
                    visibilityProviderProperty = Visibility.Hidden
                    Me.txtCodFuncionario.Text = .Fields("CD_ENTIDADE").Value
                    Me.txbDescFuncionario.Text = .Fields("DS_ENTIDADE").Value
                    Me.Tag = .Fields("CD_ENTIDADE").Value
                End If

                .Close()
                ' After a normal run, rst is Nothing by the time Finally runs. Fechar_Recordset
                ' gets the live recordset only when an exception skips these lines.
                rst = Nothing
            End With
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        Finally
            Fechar_Recordset(rst)
        End Try
    End Sub

    ''' <summary>
    ''' F5 opens the search only for non-numeric text, which includes an empty box.
    ''' </summary>
    Private Sub pressF5()
        Try
            If Not IsNumeric(Me.txtCodFuncionario.Text) Then
                If frmPesqEntidades.IsDisposed Then frmPesqEntidades = New frm_PesqEntidades
                Procedures.Centra_Pesquisa(frmPesqEntidades, "frm_Usuario_Funcionario", False, True)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Public Sub limpar()
        Me.txtCodFuncionario.Text = String.Empty
        Me.txbDescFuncionario.Text = String.Empty
        ' Clearing Tag means the next numeric code is always queried, even if it is the previous
        ' one.
        Me.Tag = Nothing
    End Sub

#Region "Eventos"
    Private Sub TextBlock_KeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs)
        If e.Key.ToString = "Return" Then
            ' SendKeys turns Enter into Tab so focus moves onward.
            SendKeys.Send("{TAB}")
            Exit Sub
        ElseIf e.Key.ToString = "F5" Then
            pressF5()
        End If
    End Sub

    Private Sub txtCodFuncionario_LostFocus(sender As Object, e As System.Windows.RoutedEventArgs)
        If Not String.IsNullOrWhiteSpace(Me.txtCodFuncionario.Text) Then
            ' Any non-empty text goes through the button logic, so non-numeric text still opens
            ' the search form. Empty text clears Tag and the description but leaves
            ' visibilityProviderProperty as it was.
            btnBuscarFuncionario_Click(Nothing, Nothing)
        Else
            Me.Tag = Nothing
            Me.txbDescFuncionario.Text = String.Empty
        End If
    End Sub
#End Region

End Class
