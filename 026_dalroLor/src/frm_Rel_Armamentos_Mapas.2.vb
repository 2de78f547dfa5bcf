' Supports a report form: the two public properties read and write the fields layout and
' tipoRelatorio, Carrega_Imagens puts images from the main form's shared image list on the
' toolbar, and the KeyDown handler turns keys into actions. The exit key closes the form. The
' print key first clears the product filter unless it is numeric or contains a semicolon, then
' shows a wait cursor while MapaPF runs. Errors are passed to Trata_Erros with the current
' method's name.
Partial Class frm_Rel_Armamentos_Mapas
    Inherits System.Windows.Forms.Form

#Region "Variaveis"

    Public Property _layout As String
        Get
            Return layout
        End Get
        Set(value As String)
            layout = value
        End Set
    End Property

    Public Property _tipoRelatorio As String
        Get
            Return tipoRelatorio
        End Get
        Set(value As String)
            tipoRelatorio = value
        End Set
    End Property

#End Region

#Region "Rotinas Genericas"

    Private Sub Carrega_Imagens()
        Try
            ' Each index must exist in img_Menus; an out-of-range index throws, and the
            ' assignments after it are skipped.
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Executar.Image = frm_Principal.img_Menus.Images(20)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Abrir_Programa.Image = frm_Principal.img_Menus.Images(145)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Rel_Materiais_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Both keys act only when Shift is not held.
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Close()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Try
                    ' For example, "12" and "3;7" are kept, while "abc" is emptied before MapaPF
                    ' runs.
                    If Not IsNumeric(txt_Produto.Text) Then
                        If Not txt_Produto.Text.Contains(";") Then
                            txt_Produto.Text = ""
                        End If
                    End If

                    Cursor.Current = Cursors.WaitCursor
                    ' DoEvents lets the wait cursor show before MapaPF takes control.
                    Application.DoEvents()
                    MapaPF()

                    Cursor.Current = Cursors.Default
                    Application.DoEvents()
                Catch ex As Exception
                    Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
                End Try
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
