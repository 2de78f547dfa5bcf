' Turns Ctrl-key presses on a form into either a search step or a toolbar shortcut. Ctrl+L runs
' Limpa_Key_Down_Extra, then Centra_Pesquisa_Sem_Maximizar, and then Seta_Key_Down_Extra only if
' the module-level txt_Search has come back non-blank. Any other Ctrl+key, when X_Usa_Atalho_Menu
' is set, scans the sender's ToolStrip and BindingNavigator controls. It clicks the first eligible
' button whose tooltip, or the first drop-down entry whose text, ends with the pressed key.
' txt_Search is the state shared between these routines, so it is cleared before and after each
' run.
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.Net.WebRequestMethods
Imports dalroLor.File
Imports Mivorio.Bibliotecas.Proc.Biblioteca_Mivorio
Imports System.Drawing.Printing
Imports FontStyle = System.Drawing.FontStyle
Imports Microsoft.VisualBasic.FileIO
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Framework.Enumeradores
Imports Mivorio.Framework.Seguranca
Imports MivorioUtilitarios = Mivorio.Empresarial.Design.Utilitarios


Partial Public Module Procedures

    ''' <summary>
    ''' sender is used late-bound, so it must expose a Controls collection, as a form does.
    ''' e.Modifiers must equal Keys.Control exactly, so Ctrl+Shift or Ctrl+Alt combinations do
    ''' nothing here.
    ''' </summary>
    Private Sub Key_Down_Extra(sender As Object, e As KeyEventArgs)
        Try
            ' The Ctrl+L check further down reads txt_Search, so it starts blank and only a value
            ' set by the called routines can count.
            txt_Search = ""
            If e.Modifiers = Keys.Control Then
                If e.KeyCode = Keys.L Then
                    Limpa_Key_Down_Extra(sender)
                    Centra_Pesquisa_Sem_Maximizar(frm_Label_Formulario)
                    ' A blank result ends the handler before Seta_Key_Down_Extra runs; the
                    ' clearing at the end is then skipped but has nothing to undo.
                    If Trim(txt_Search) = "" Then
                        Exit Sub
                    End If
                    Seta_Key_Down_Extra(sender)
                Else
                    ' With the flag off, only Ctrl+L does anything.
                    If Not X_Usa_Atalho_Menu Then
                        Exit Sub
                    End If
                    ' Any failure while scanning is swallowed here without a message, because this
                    ' inner Catch is empty. Such a failure never reaches Trata_Erros.
                    Try
                        For Each Controle As Object In sender.Controls
                            ' TypeName returns the exact runtime class name, so a subclass of
                            ' ToolStrip with its own name is not scanned. Items are visited in
                            ' collection order, and the first match wins.
                            If TypeName(Controle) = "ToolStrip" Or TypeName(Controle) = "BindingNavigator" Then
                                For i As Integer = 0 To Controle.Items.Count - 1
                                    If TypeName(Controle.Items(i)) <> "ToolStripSeparator" Then
                                        If TypeName(Controle.Items(i)) = "ToolStripButton" Then
                                            Select Case Controle.Items(i).Name
                                                ' Items with these names are never clicked by this
                                                ' scan, even when their tooltip matches the key.
                                                Case "btn_Novo", "btn_Salvar", "btn_Editar", "btn_Excluir", "btn_Pesquisar", "btn_Imprimir", "btn_Ajuda", "btn_Informacao", "btn_Sair", "btn_Cancelar", "btn_Executar", "btn_Atalhos_Menu"
                                                    GoTo Proximo1
                                            End Select
                                            ' A button with no tooltip has nothing to match
                                            ' against and is skipped.
                                            If Trim(Controle.Items(i).ToolTipText) = "" Then
                                                GoTo Proximo1
                                            End If
                                            ' Only tooltips containing "CTRL + " are candidates.
                                            ' The key must appear at the very end of the tooltip,
                                            ' so "CTRL + F5" matches F5, but "Gravar (CTRL + F5)"
                                            ' would not.
                                            If Controle.Items(i).ToolTipText.IndexOf("CTRL + ") >= 0 Then
                                                ' Pressing Ctrl alone gives the key name ControlKey.
                                                ' The handler then stops at the first candidate
                                                ' tooltip, with no click.
                                                If e.KeyCode.ToString = "ControlKey" Then
                                                    Exit Sub
                                                End If
                                                ' The length of the key's name decides how many
                                                ' trailing tooltip characters are compared.
                                                Dim Tecla_Tamanho As Long = Len(e.KeyCode.ToString)
                                                Select Case e.KeyCode.ToString
                                                    Case "D0", "D1", "D2", "D3", "D4", "D5", "D6", "D7", "D8", "D9"
                                                        ' A digit key is named "D5" (length 2), so the
                                                        ' tooltip's last character is taken and compared
                                                        ' after prefixing "D". The character before it must
                                                        ' not be a letter or digit, so "CTRL + F5" or
                                                        ' "CTRL + F10" is not taken for a digit.
                                                        If e.KeyCode.ToString = "D" & Right(Controle.Items(i).ToolTipText, Tecla_Tamanho - 1) AndAlso Not Char.IsLetterOrDigit(Left(Right(Controle.Items(i).ToolTipText, Tecla_Tamanho), 1), 0) Then
                                                            Controle.Items(i).PerformClick()
                                                            Exit Sub
                                                        End If
                                                    Case "NumPad0", "NumPad1", "NumPad2", "NumPad3", "NumPad4", "NumPad5", "NumPad6", "NumPad7", "NumPad8", "NumPad9"
                                                        ' A keypad key is named "NumPad5" (length 7).
                                                        ' Subtracting 6 leaves the single trailing digit of
                                                        ' the tooltip, with the same check on the character
                                                        ' before it.
                                                        If e.KeyCode.ToString = "NumPad" & Right(Controle.Items(i).ToolTipText, Tecla_Tamanho - 6) AndAlso Not Char.IsLetterOrDigit(Left(Right(Controle.Items(i).ToolTipText, Tecla_Tamanho - 5), 1), 0) Then
                                                            Controle.Items(i).PerformClick()
                                                            Exit Sub
                                                        End If
                                                    Case Else
                                                        ' Other keys compare their whole name with the same
                                                        ' number of trailing characters. F12 (length 3)
                                                        ' matches "CTRL + F12", because Right gives "F12".
                                                        ' Unlike the digit cases, the character before the
                                                        ' tail is not checked.
                                                        If e.KeyCode.ToString = Right(Controle.Items(i).ToolTipText, Tecla_Tamanho) Then
                                                            Controle.Items(i).PerformClick()
                                                            Exit Sub
                                                        End If
                                                End Select
                                            End If
                                        ElseIf TypeName(Controle.Items(i)) = "ToolStripDropDownButton" Then
                                            ' Only the direct entries of a drop-down button are
                                            ' searched; entries of nested submenus are not. Here
                                            ' the entry's Text plays the role the tooltip has for
                                            ' plain buttons.
                                            For j As Integer = 0 To Controle.Items(i).DropDownItems.Count - 1
                                                If TypeName(Controle.Items(i).DropDownItems.Item(j)) <> "ToolStripSeparator" Then
                                                    Select Case Controle.Items(i).DropDownItems.Item(j).Name
                                                        Case "btn_Novo", "btn_Salvar", "btn_Editar", "btn_Excluir", "btn_Pesquisar", "btn_Imprimir", "btn_Ajuda", "btn_Informacao", "btn_Sair", "btn_Cancelar", "btn_Executar", "btn_Atalhos_Menu"
                                                            GoTo Proximo2
                                                    End Select
                                                    ' An entry with blank text is skipped, as a blank
                                                    ' tooltip is above.
                                                    If Trim(Controle.Items(i).DropDownItems.Item(j).Text) = "" Then
                                                        GoTo Proximo2
                                                    End If
                                                    ' The same suffix rules as for buttons apply, with
                                                    ' the same early exit for the Ctrl key alone.
                                                    If Controle.Items(i).DropDownItems.Item(j).Text.IndexOf("CTRL + ") >= 0 Then
                                                        If e.KeyCode.ToString = "ControlKey" Then
                                                            Exit Sub
                                                        End If
                                                        Dim Tecla_Tamanho As Long = Len(e.KeyCode.ToString)
                                                        Select Case e.KeyCode.ToString
                                                            Case "D0", "D1", "D2", "D3", "D4", "D5", "D6", "D7", "D8", "D9"
                                                                If e.KeyCode.ToString = "D" & Right(Controle.Items(i).DropDownItems.Item(j).Text, Tecla_Tamanho - 1) AndAlso Not Char.IsLetterOrDigit(Left(Right(Controle.Items(i).DropDownItems.Item(j).Text, Tecla_Tamanho), 1), 0) Then
                                                                    Controle.Items(i).DropDownItems.Item(j).PerformClick()
                                                                    Exit Sub
                                                                End If
                                                            Case "NumPad0", "NumPad1", "NumPad2", "NumPad3", "NumPad4", "NumPad5", "NumPad6", "NumPad7", "NumPad8", "NumPad9"
                                                                If e.KeyCode.ToString = "NumPad" & Right(Controle.Items(i).DropDownItems.Item(j).Text, Tecla_Tamanho - 6) AndAlso Not Char.IsLetterOrDigit(Left(Right(Controle.Items(i).DropDownItems.Item(j).Text, Tecla_Tamanho - 5), 1), 0) Then
                                                                    Controle.Items(i).DropDownItems.Item(j).PerformClick()
                                                                    Exit Sub
                                                                End If
                                                            Case Else
                                                                ' PerformClick runs the entry's Click handlers as if
                                                                ' the user had chosen it, then the handler stops, so
                                                                ' at most one item fires per key press.
                                                                If e.KeyCode.ToString = Right(Controle.Items(i).DropDownItems.Item(j).Text, Tecla_Tamanho) Then
                                                                    Controle.Items(i).DropDownItems.Item(j).PerformClick()
                                                                    Exit Sub
                                                                End If
                                                        End Select
                                                    End If
                                                End If
' The GoTo jumps from the name and blank-text checks land here to move on to the next drop-down
' entry.
Proximo2:
                                            Next
                                        End If
                                    End If
' Skipped and unmatched buttons continue here with the next toolbar item.
Proximo1:
                                Next
                            End If
                        Next
                    Catch ex As Exception
                    End Try
                End If
            End If
            ' This runs only when no early exit was taken, for example after Seta_Key_Down_Extra
            ' has used the search text. Clearing it here keeps a later key press from seeing an
            ' old value.
            txt_Search = ""
        Catch ex As Exception
            ' Reflection adds this method's name to the message, so Trata_Erros shows which event
            ' handler failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Sub

End Module
