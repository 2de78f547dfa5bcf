' Collects every control nested under a root control, then resets a form's controls to a blank
' starting state. Obter_Controles walks the control tree depth-first and returns matches of type T
' in parent-before-child order. Formatar_Controles takes such a list and, for each container,
' formats its descendants again, sorted by TabIndex; every other control is cleared or reset
' according to its runtime type name. Each cleared TextBox or status label overwrites the module
' field txt_DescCampo with its previous text. Either method replaces any failure with a generic
' exception that carries only a message.
Imports System.Reflection
Imports System.Windows.Forms
Public Module Configuracao

    ''' <summary>
    ''' Holds only the text of the most recently cleared TextBox or StatusStrip label, because each
    ''' clear overwrites it.
    ''' </summary>
    Private txt_DescCampo As String


    ''' <summary>
    ''' Obter os Controles da Tela.
    ''' </summary>
    ''' <typeparam name="T"></typeparam>
    ''' <param name="searchWithin"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Obter_Controles(Of T)(ByVal searchWithin As Control) As List(Of Control)
        Try
            ' found controls
            Dim resultados As New List(Of Control)
            ' Each child is tested and then its own descendants are appended, so a form holding a
            ' Panel with two TextBoxes yields Panel, TextBox1, TextBox2.
            If searchWithin.HasChildren Then
                For Each tempControl As Control In searchWithin.Controls
                    If TypeOf tempControl Is T Then
                        resultados.Add(tempControl)
                    End If
                    resultados.AddRange(Obter_Controles(Of T)(tempControl))
                Next
            Else
                If Not searchWithin.HasChildren Then
                    For Each tempControl As Control In searchWithin.Controls
                        If TypeOf tempControl Is T Then
                            resultados.Add(tempControl)
                        End If
                        resultados.AddRange(Obter_Controles(Of T)(tempControl))
                    Next
                End If
            End If
            Return resultados
        Catch ex As Exception
            ' The caught exception is discarded, so callers see only this message.
            Throw New Exception("Erro ao Obter os Controles da Tela.")
        End Try
    End Function

    ''' <summary>
    ''' Formatar os Controles da Tela.
    ''' </summary>
    ''' <param name="ListaDeControles"></param>
    ''' <remarks></remarks>
    Public Sub Formatar_Controles(ByVal ListaDeControles As List(Of Control))
        Try
            Dim Ctrl As Control
            For Each Ctrl In ListaDeControles
                ' TypeName gives the exact runtime class name, so subclasses with other names take
                ' the leaf branch.
                If TypeName(Ctrl) = "Panel" Or TypeName(Ctrl) = "GroupBox" Or TypeName(Ctrl) = "PanelFlow" Or TypeName(Ctrl) = "TabControl" Or TypeName(Ctrl) = "TabPage" Or TypeName(Ctrl) = "FlowLayoutPanel" Then
                    ' Descendants that were already in the caller's list are formatted a second
                    ' time here. OrderBy is stable, so controls with equal TabIndex keep their
                    ' tree order.
                    Formatar_Controles(New List(Of Control)(Obter_Controles(Of Control)(Ctrl).OrderBy(Function(ctrl1) ctrl1.TabIndex)))
                Else
                    ' Late binding through CObj reaches members such as Items or RowTemplate
                    ' without a cast, and it needs Option Strict Off.
                    With CObj(Ctrl)
                        If TypeName(Ctrl) = "DataGridView" Then
                            .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("Tahoma", 8, System.Drawing.FontStyle.Regular)
                            .RowTemplate.Height = 22
                        ElseIf TypeName(Ctrl) = "Label" And .Name.ToString.Contains("lbl") Then
                            .Text = ""
                        ElseIf TypeName(Ctrl) = "TextBox" And .Name.ToString.Contains("txt") Then
                            txt_DescCampo = .Text
                            .Text = ""
                        ElseIf TypeName(Ctrl) = "RichTextBox" Then
                            .Text = ""
                        ElseIf TypeName(Ctrl) = "ComboBox" Then
                            ' Combos without items are skipped, because setting SelectedIndex to 0
                            ' on an empty list throws.
                            If .Items.Count > 0 And .Name <> "cmb_Transferencia_Cheques" Then
                                .SelectedIndex = 0
                            End If
                        ElseIf TypeName(Ctrl) = "CheckBox" Then
                            .CheckState = CheckState.Unchecked
                        ElseIf TypeName(Ctrl) = "Button" And .Name.ToString.Contains("btn") Then
                            ' Buttons leave the tab order, so Tab moves only between input fields.
                            .TabStop = False
                        ElseIf TypeName(Ctrl) = "LinkLabel" Then
                            .TabStop = False
                        ElseIf TypeName(Ctrl) = "PictureBox" Then
                            .Image = Nothing
                        ElseIf TypeName(Ctrl) = "StatusStrip" Then
                            ' Only items whose names contain "lbl" are blanked, and txt_DescCampo
                            ' ends up holding the last one's text.
                            For i As Integer = 0 To .Items.Count - 1
                                If .Items(i).Name.ToString.Contains("lbl") Then
                                    txt_DescCampo = .Items(i).Text
                                    .Items(i).Text = ""
                                End If
                            Next
                        ElseIf TypeName(Ctrl) = "BindingNavigator" Then
                            For Each item In .Controls
                                If TypeName(item) = "ToolStripComboBoxControl" AndAlso item.Items.Count > 0 Then
                                    item.selectedIndex = 0
                                End If
                            Next
                        End If
                    End With
                End If
            Next
        Catch ex As Exception
            Throw New Exception("Erro ao Formatar os Controles da Tela.")
        End Try
    End Sub
End Module
