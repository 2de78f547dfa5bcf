' Resets a form's fields to an empty state by walking its control tree to a fixed depth. Type_Cast
' visits each top-level control and picks an action by the control's runtime type name and, for
' some types, a three-letter name prefix: it blanks text, selects the first combo box item,
' unchecks boxes, drops images and takes buttons out of the tab order. TabControl, Panel, GroupBox
' and BindingNavigator containers are opened and their children treated the same way, each to its
' own depth. The shared st_Status text and txt_DescCampo are written along the way, and
' Variaveis.ErrorProvider is cleared at the end. Option Strict Off is needed because every control
' is used late-bound as Object.
Option Explicit On
Option Strict Off

Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports MRG.Controls.UI
Imports ADODB
Imports System.Drawing
Imports System.Windows.Forms


Partial Public Module Procedures

    ''' <summary>
    ''' Walks three to four fixed levels rather than recursing, so a control below the last level
    ''' checked for its branch keeps its value. For example, a text box in Form &gt; GroupBox &gt;
    ''' GroupBox &gt; GroupBox is cleared, but one in Form &gt; Panel &gt; GroupBox &gt; GroupBox is
    ''' not, because that branch resets only combo boxes at its last level.
    ''' </summary>
    Public Sub Type_Cast(ByVal F As Form)
        Try
            ' The wait cursor and the status text are set before the loop, and the code returns
            ' them to the default cursor and "Pronto." only after the loop ends.
            Cursor.Current = Cursors.WaitCursor
            st_Status.Text = "Aguarde... Limpando Campos."
            ' Pumps pending messages so the status strip repaints with the new text before the
            ' loop blocks the UI thread.
            Application.DoEvents()
            ' Declared without a type, so it is an Object and every member access below is
            ' resolved at run time.
            Dim Controle
            For Each Controle In F.Controls
                ' TypeName gives the exact runtime class name, so a control whose class inherits
                ' from Label, TextBox and so on fails this test. Left on a name shorter than three
                ' characters returns the whole name, so "lb" does not match.
                If TypeName(Controle) = "Label" And Left(Controle.Name, 3) = "lbl" Then
                    Controle.Text = ""
                End If
                ' Only text boxes whose names start with "txt" are cleared. Text boxes with other
                ' names keep their contents.
                If TypeName(Controle) = "TextBox" And Left(Controle.Name, 3) = "txt" Then
                    ' The text is copied out just before it is blanked. After the whole walk,
                    ' txt_DescCampo holds the text of the last control or status label cleared in
                    ' visit order.
                    txt_DescCampo = Controle.Text
                    Controle.Text = ""
                End If
                ' Rich text boxes are cleared whatever their names are, and only at this top
                ' level. Nested rich text boxes are not touched by any branch below.
                If TypeName(Controle) = "RichTextBox" Then
                    Controle.Text = ""
                End If
                If TypeName(Controle) = "ComboBox" AndAlso Controle.Items.Count > 0 Then
                    ' Setting SelectedIndex to 0 raises SelectedIndexChanged, so any handler
                    ' on the list runs during the reset. A list with no items is left as it
                    ' is.
                    Controle.SelectedIndex = 0
                End If
                ' Check boxes are unchecked only when they sit directly on the form. No nested
                ' branch resets a check box.
                If TypeName(Controle) = "CheckBox" Then
                    Controle.CheckState = CheckState.Unchecked
                End If
                ' Buttons are not cleared. Setting TabStop to False takes "btn" buttons out of the
                ' Tab key order, so focus moves only among the other fields.
                If TypeName(Controle) = "Button" And Left(Controle.Name, 3) = "btn" Then
                    Controle.TabStop = False
                End If
                ' Setting Image to Nothing only detaches the image from the control. The image
                ' object itself is not disposed here.
                If TypeName(Controle) = "PictureBox" Then
                    Controle.Image = Nothing
                End If
                ' A StatusStrip is checked through its Items collection, not Controls, because its
                ' labels are ToolStripItems. Only items whose names start with "lbl" are blanked,
                ' and each one passes its text through txt_DescCampo first.
                If TypeName(Controle) = "StatusStrip" Then
                    For i As Integer = 0 To Controle.Items.Count - 1
                        If Left(Controle.Items(i).Name, 3) = "lbl" Then
                            txt_DescCampo = Controle.Items(i).Text
                            Controle.Items(i).Text = ""
                        End If
                    Next
                End If
                ' A TabControl's Controls collection holds its TabPages, so the TabPage branch
                ' below handles the fields on each tab. The other branches at this level match
                ' only controls that are placed directly in the TabControl itself.
                If TypeName(Controle) = "TabControl" Then
                    For Each Ctrl In Controle.Controls
                        If TypeName(Ctrl) = "ComboBox" AndAlso Ctrl.Items.Count > 0 Then
                            Ctrl.SelectedIndex = 0
                        End If
                        If TypeName(Ctrl) = "Label" And Left(Ctrl.Name, 3) = "lbl" Then
                            Ctrl.Text = ""
                        End If
                        If TypeName(Ctrl) = "TextBox" And Left(Ctrl.Name, 3) = "txt" Then
                            txt_DescCampo = Ctrl.Text
                            Ctrl.Text = ""
                        End If
                        If TypeName(Ctrl) = "Button" And Left(Ctrl.Name, 3) = "btn" Then
                            Ctrl.TabStop = False
                        End If
                        If TypeName(Ctrl) = "PictureBox" Then
                            Ctrl.Image = Nothing
                        End If
                        If TypeName(Ctrl) = "StatusStrip" Then
                            For i As Integer = 0 To Ctrl.Items.Count - 1
                                If Left(Ctrl.Items(i).Name, 3) = "lbl" Then
                                    txt_DescCampo = Ctrl.Items(i).Text
                                    Ctrl.Items(i).Text = ""
                                End If
                            Next
                        End If
                        ' A GroupBox inside the TabControl gets the full reset for its children.
                        ' One more nested GroupBox level has only its combo boxes reset.
                        If TypeName(Ctrl) = "GroupBox" Then
                            For Each Ctr In Ctrl.Controls
                                If TypeName(Ctr) = "ComboBox" AndAlso Ctr.Items.Count > 0 Then
                                    Ctr.SelectedIndex = 0
                                End If
                                If TypeName(Ctr) = "Label" And Left(Ctr.Name, 3) = "lbl" Then
                                    Ctr.Text = ""
                                End If
                                If TypeName(Ctr) = "TextBox" And Left(Ctr.Name, 3) = "txt" Then
                                    txt_DescCampo = Ctr.Text
                                    Ctr.Text = ""
                                End If
                                If TypeName(Ctr) = "Button" And Left(Ctr.Name, 3) = "btn" Then
                                    Ctr.TabStop = False
                                End If
                                If TypeName(Ctr) = "PictureBox" Then
                                    Ctr.Image = Nothing
                                End If
                                If TypeName(Ctr) = "StatusStrip" Then
                                    For i As Integer = 0 To Ctr.Items.Count - 1
                                        If Left(Ctr.Items(i).Name, 3) = "lbl" Then
                                            txt_DescCampo = Ctr.Items(i).Text
                                            Ctr.Items(i).Text = ""
                                        End If
                                    Next
                                End If
                                ' At this deepest level only combo boxes are reset. Labels, text
                                ' boxes and images here keep their values.
                                If TypeName(Ctr) = "GroupBox" Then
                                    For Each Ctl In Ctr.Controls
                                        If TypeName(Ctl) = "ComboBox" AndAlso Ctl.Items.Count > 0 Then
                                            Ctl.SelectedIndex = 0
                                        End If
                                    Next
                                End If
                            Next
                        End If
                        'Limpa campos dos Tabs
                        If TypeName(Ctrl) = "TabPage" Then
                            ' Each tab page's direct children get the same treatment as the
                            ' TabControl's children. A GroupBox on a tab page gets one further
                            ' level in which only combo boxes are reset.
                            For Each Ctr In Ctrl.Controls
                                If TypeName(Ctr) = "ComboBox" AndAlso Ctr.Items.Count > 0 Then
                                    Ctr.SelectedIndex = 0
                                End If
                                If TypeName(Ctr) = "Label" And Left(Ctr.Name, 3) = "lbl" Then
                                    Ctr.Text = ""
                                End If
                                If TypeName(Ctr) = "TextBox" And Left(Ctr.Name, 3) = "txt" Then
                                    txt_DescCampo = Ctr.Text
                                    Ctr.Text = ""
                                End If
                                If TypeName(Ctr) = "Button" And Left(Ctr.Name, 3) = "btn" Then
                                    Ctr.TabStop = False
                                End If
                                If TypeName(Ctr) = "PictureBox" Then
                                    Ctr.Image = Nothing
                                End If
                                If TypeName(Ctr) = "StatusStrip" Then
                                    For i As Integer = 0 To Ctr.Items.Count - 1
                                        If Left(Ctr.Items(i).Name, 3) = "lbl" Then
                                            txt_DescCampo = Ctr.Items(i).Text
                                            Ctr.Items(i).Text = ""
                                        End If
                                    Next
                                End If
                                If TypeName(Ctr) = "GroupBox" Then
                                    For Each Ctl In Ctr.Controls
                                        If TypeName(Ctl) = "ComboBox" AndAlso Ctl.Items.Count > 0 Then
                                            Ctl.SelectedIndex = 0
                                        End If
                                    Next
                                End If
                            Next
                        End If
                        'Finaliza LImpeza dos Tabs
                    Next
                End If
                ' A Panel is handled like the TabControl branch, except that it has no TabPage
                ' case. A TabControl placed inside a Panel is therefore not opened.
                If TypeName(Controle) = "Panel" Then
                    For Each Ctrl In Controle.Controls
                        If TypeName(Ctrl) = "ComboBox" AndAlso Ctrl.Items.Count > 0 Then
                            Ctrl.SelectedIndex = 0
                        End If
                        If TypeName(Ctrl) = "Label" And Left(Ctrl.Name, 3) = "lbl" Then
                            Ctrl.Text = ""
                        End If
                        If TypeName(Ctrl) = "TextBox" And Left(Ctrl.Name, 3) = "txt" Then
                            txt_DescCampo = Ctrl.Text
                            Ctrl.Text = ""
                        End If
                        If TypeName(Ctrl) = "Button" And Left(Ctrl.Name, 3) = "btn" Then
                            Ctrl.TabStop = False
                        End If
                        If TypeName(Ctrl) = "PictureBox" Then
                            Ctrl.Image = Nothing
                        End If
                        If TypeName(Ctrl) = "StatusStrip" Then
                            For i As Integer = 0 To Ctrl.Items.Count - 1
                                If Left(Ctrl.Items(i).Name, 3) = "lbl" Then
                                    txt_DescCampo = Ctrl.Items(i).Text
                                    Ctrl.Items(i).Text = ""
                                End If
                            Next
                        End If
                        If TypeName(Ctrl) = "GroupBox" Then
                            For Each Ctr In Ctrl.Controls
                                If TypeName(Ctr) = "ComboBox" AndAlso Ctr.Items.Count > 0 Then
                                    Ctr.SelectedIndex = 0
                                End If
                                If TypeName(Ctr) = "Label" And Left(Ctr.Name, 3) = "lbl" Then
                                    Ctr.Text = ""
                                End If
                                If TypeName(Ctr) = "TextBox" And Left(Ctr.Name, 3) = "txt" Then
                                    txt_DescCampo = Ctr.Text
                                    Ctr.Text = ""
                                End If
                                If TypeName(Ctr) = "Button" And Left(Ctr.Name, 3) = "btn" Then
                                    Ctr.TabStop = False
                                End If
                                If TypeName(Ctr) = "PictureBox" Then
                                    Ctr.Image = Nothing
                                End If
                                If TypeName(Ctr) = "StatusStrip" Then
                                    For i As Integer = 0 To Ctr.Items.Count - 1
                                        If Left(Ctr.Items(i).Name, 3) = "lbl" Then
                                            txt_DescCampo = Ctr.Items(i).Text
                                            Ctr.Items(i).Text = ""
                                        End If
                                    Next
                                End If
                                ' As in the other branches, the third level under a Panel resets
                                ' only combo boxes.
                                If TypeName(Ctr) = "GroupBox" Then
                                    For Each Ctl In Ctr.Controls
                                        If TypeName(Ctl) = "ComboBox" AndAlso Ctl.Items.Count > 0 Then
                                            Ctl.SelectedIndex = 0
                                        End If
                                    Next
                                End If
                            Next
                        End If
                    Next
                End If

                ' A GroupBox directly on the form gets the deepest handling of all. Its third
                ' level of nested GroupBoxes also has labels, text boxes, buttons, images and
                ' status labels reset, not only combo boxes.
                If TypeName(Controle) = "GroupBox" Then
                    For Each Ctrl In Controle.Controls
                        If TypeName(Ctrl) = "ComboBox" AndAlso Ctrl.Items.Count > 0 Then
                            Ctrl.SelectedIndex = 0
                        End If
                        If TypeName(Ctrl) = "Label" And Left(Ctrl.Name, 3) = "lbl" Then
                            Ctrl.Text = ""
                        End If
                        If TypeName(Ctrl) = "TextBox" And Left(Ctrl.Name, 3) = "txt" Then
                            txt_DescCampo = Ctrl.Text
                            Ctrl.Text = ""
                        End If
                        If TypeName(Ctrl) = "Button" And Left(Ctrl.Name, 3) = "btn" Then
                            Ctrl.TabStop = False
                        End If
                        If TypeName(Ctrl) = "PictureBox" Then
                            Ctrl.Image = Nothing
                        End If
                        If TypeName(Ctrl) = "StatusStrip" Then
                            For i As Integer = 0 To Ctrl.Items.Count - 1
                                If Left(Ctrl.Items(i).Name, 3) = "lbl" Then
                                    txt_DescCampo = Ctrl.Items(i).Text
                                    Ctrl.Items(i).Text = ""
                                End If
                            Next
                        End If
                        If TypeName(Ctrl) = "GroupBox" Then
                            For Each Ctr In Ctrl.Controls
                                If TypeName(Ctr) = "ComboBox" AndAlso Ctr.Items.Count > 0 Then
                                    Ctr.SelectedIndex = 0
                                End If
                                If TypeName(Ctr) = "Label" And Left(Ctr.Name, 3) = "lbl" Then
                                    Ctr.Text = ""
                                End If
                                If TypeName(Ctr) = "TextBox" And Left(Ctr.Name, 3) = "txt" Then
                                    txt_DescCampo = Ctr.Text
                                    Ctr.Text = ""
                                End If
                                If TypeName(Ctr) = "Button" And Left(Ctr.Name, 3) = "btn" Then
                                    Ctr.TabStop = False
                                End If
                                If TypeName(Ctr) = "PictureBox" Then
                                    Ctr.Image = Nothing
                                End If
                                If TypeName(Ctr) = "StatusStrip" Then
                                    For i As Integer = 0 To Ctr.Items.Count - 1
                                        If Left(Ctr.Items(i).Name, 3) = "lbl" Then
                                            txt_DescCampo = Ctr.Items(i).Text
                                            Ctr.Items(i).Text = ""
                                        End If
                                    Next
                                End If
                                ' This innermost level repeats the full set of checks except the
                                ' GroupBox case itself. A fourth nested GroupBox is therefore
                                ' never opened.
                                If TypeName(Ctr) = "GroupBox" Then
                                    For Each Ctl In Ctr.Controls
                                        If TypeName(Ctl) = "ComboBox" AndAlso Ctl.Items.Count > 0 Then
                                            Ctl.SelectedIndex = 0
                                        End If
                                        If TypeName(Ctl) = "Label" And Left(Ctl.Name, 3) = "lbl" Then
                                            Ctl.Text = ""
                                        End If
                                        If TypeName(Ctl) = "TextBox" And Left(Ctl.Name, 3) = "txt" Then
                                            txt_DescCampo = Ctl.Text
                                            Ctl.Text = ""
                                        End If
                                        If TypeName(Ctl) = "Button" And Left(Ctl.Name, 3) = "btn" Then
                                            Ctl.TabStop = False
                                        End If
                                        If TypeName(Ctl) = "PictureBox" Then
                                            Ctl.Image = Nothing
                                        End If
                                        If TypeName(Ctl) = "StatusStrip" Then
                                            For i As Integer = 0 To Ctl.Items.Count - 1
                                                If Left(Ctl.Items(i).Name, 3) = "lbl" Then
                                                    txt_DescCampo = Ctl.Items(i).Text
                                                    Ctl.Items(i).Text = ""
                                                End If
                                            Next
                                        End If
                                    Next
                                End If
                            Next
                        End If
                    Next
                End If

                ' For a BindingNavigator, only combo boxes hosted in its tool strip are reset.
                ' They are matched by the hosted control's class name, ToolStripComboBoxControl,
                ' as found in the navigator's Controls collection.
                If TypeName(Controle) = "BindingNavigator" Then
                    For Each Ctrl In Controle.Controls
                        ' AndAlso keeps Items from being read on hosted controls of any other
                        ' type. With late binding, reading it on a control that has no Items
                        ' member would throw at run time.
                        If TypeName(Ctrl) = "ToolStripComboBoxControl" AndAlso Ctrl.Items.Count > 0 Then
                            Ctrl.SelectedIndex = 0
                        End If
                    Next
                End If
            Next
            ' Removes any validation error icons that the shared error provider is showing, so the
            ' emptied form shows no error icons.
            Variaveis.ErrorProvider.Clear()
            Controle = Nothing
            ' This line is reached only if no control threw during the walk. An exception jumps
            ' straight to the Catch block instead.
            st_Status.Text = "Pronto."
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            ' The error text gets the current method's name, read through reflection, appended
            ' after a line break. An empty string is passed as Trata_Erros' second argument.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "")
        End Try
    End Sub

End Module
