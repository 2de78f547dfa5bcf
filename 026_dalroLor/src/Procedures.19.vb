' Applies a user's saved shortcut-key labels to the items of a form's tool strip.
' Get_Configuracoes_Teclas_Atalhos_Usuario reads the shortcut rows for the current user
' (Codigo_Usuario) and the form's name through Abrir_RecordSet into one client-side ADO recordset.
' It then walks the strip's items and narrows that recordset with Filter once per control name.
' Matching items get " - " plus the stored shortcut appended to their Text (drop-down children) or
' ToolTipText (other items), after the existing value is passed through Limpa_Dica_Atalho.
Imports Microsoft.VisualBasic.ApplicationServices
Imports Mivorio.Empresarial.Repositorio
Imports ADODB
Imports System.Drawing.Text
Imports System.Linq
Imports Microsoft.Win32
Imports System.Security.Cryptography
Imports System.Net.Mail
Imports MRG.Controls.UI
Imports Mivorio.Empresarial.IntegracaoNfseNotaFacil
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.BD
Imports DirectShowLib.BDA
Imports Mivorio.Empresarial.Entities.Repositorio
Imports System.Data.SqlClient
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Management
Imports Mivorio.Empresaria.DBO
Imports Mivorio.Empresarial.Entities

Partial Public Module Procedures
    ''' <summary>
    ''' Barra is late-bound, so any object exposing Items, Count, Name and the indexers used below
    ''' is accepted; a missing member throws at run time and lands in the Catch block.
    ''' </summary>
    Private Sub Get_Configuracoes_Teclas_Atalhos_Usuario(Formulario As Form, Barra As Object)
        Dim MyRs As Recordset = Nothing
        Try
            Dim Alt As Object = Nothing,
                Item As Object = Nothing, Controle_Nome As Object = Nothing
            Dim I As Integer = 0

            ' An empty strip returns before any query runs, leaving the status bar text unchanged.
            If Barra.Items.Count = 0 Then Exit Sub

            Alt = Barra

            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Teclas Atalhos do Usuário"
            ' DoEvents lets the status label repaint before the query blocks the UI thread.
            Application.DoEvents()

            MyRs = New Recordset
            Dim SQL As String = ""

            With MyRs
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor keeps RecordCount accurate, including after each Filter
                ' assignment, which every match test below relies on.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Single quotes in the form name are doubled so the SQL literal stays valid;
            ' Codigo_Usuario is placed unquoted.
            SQL = "SELECT DS_ATALHO, DS_CONTROLE_NOME FROM DBO.TBL_CONFIGURACOES_TECLAS_ATALHO WHERE CD_CODUSUARIO = " & Codigo_Usuario & " AND DS_FORM = '" & Replace(Formulario.Name, "'", "''") & "'"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, MyRs, SQL)

            SQL = String.Empty

            ' With no rows for this user and form, no item is touched.
            If MyRs.RecordCount > 0 Then

                For I = 0 To Alt.Items.Count - 1
                    Item = Alt.Items(I)

                    Select Case TypeName(Item)
                        ' For a drop-down button only its children are labelled; the button itself
                        ' gets no hint.
                        Case "ToolStripDropDownButton"
                            With MyRs
                                For II As Integer = 0 To Alt.Items(I).DropDownItems.Count - 1
                                    Controle_Nome = Alt.Items(I).DropDownItems.Item(II).Name
                                    ' The twelve standard button names listed here are never
                                    ' annotated, whatever rows exist for them; the same list is
                                    ' repeated for top-level items.
                                    If Not (Controle_Nome = "btn_Novo" OrElse
                                        Controle_Nome = "btn_Salvar" OrElse
                                        Controle_Nome = "btn_Editar" OrElse
                                        Controle_Nome = "btn_Excluir" OrElse
                                        Controle_Nome = "btn_Pesquisar" OrElse
                                        Controle_Nome = "btn_Imprimir" OrElse
                                        Controle_Nome = "btn_Ajuda" OrElse
                                        Controle_Nome = "btn_Informacao" OrElse
                                        Controle_Nome = "btn_Sair" OrElse
                                        Controle_Nome = "btn_Cancelar" OrElse
                                        Controle_Nome = "btn_Executar" OrElse
                                        Controle_Nome = "btn_Atalhos_Menu") Then

                                        ' Each assignment replaces the previous filter, so
                                        ' RecordCount now counts only rows for this control name
                                        ' and the first visible row supplies DS_ATALHO.
                                        .Filter = "DS_CONTROLE_NOME = '" & Alt.Items(I).DropDownItems.Item(II).Name & "'"

                                        If .RecordCount > 0 Then

                                            ' Separators are skipped even when a row carries their
                                            ' name.
                                            If Not TypeName(Alt.Items(I).DropDownItems.Item(II)) = "ToolStripSeparator" Then
                                                If Not IsDBNull(.Fields("DS_ATALHO").Value) Then
                                                    ' A null or blank shortcut leaves the item's text as
                                                    ' it is.
                                                    If Not Trim(.Fields("DS_ATALHO").Value) = "" Then
                                                        Alt.Items(I).DropDownItems.Item(II).Text = Limpa_Dica_Atalho(Alt.Items(I).DropDownItems.Item(II).Text)
                                                        ' Example: a child whose text after
                                                        ' Limpa_Dica_Atalho is "Clientes", with DS_ATALHO
                                                        ' "F5", ends up as "Clientes - F5".
                                                        Alt.Items(I).DropDownItems.Item(II).Text = Alt.Items(I).DropDownItems.Item(II).Text & " - " & .Fields("DS_ATALHO").Value
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                Next
                            End With
                        Case Else
                            ' Top-level items receive the hint in ToolTipText instead of Text.
                            Controle_Nome = Alt.Items(I).Name
                            With MyRs
                                If Not (Controle_Nome = "btn_Novo" OrElse
                                    Controle_Nome = "btn_Salvar" OrElse
                                    Controle_Nome = "btn_Editar" OrElse
                                    Controle_Nome = "btn_Excluir" OrElse
                                    Controle_Nome = "btn_Pesquisar" OrElse
                                    Controle_Nome = "btn_Imprimir" OrElse
                                    Controle_Nome = "btn_Ajuda" OrElse
                                    Controle_Nome = "btn_Informacao" OrElse
                                    Controle_Nome = "btn_Sair" OrElse
                                    Controle_Nome = "btn_Cancelar" OrElse
                                    Controle_Nome = "btn_Executar" OrElse
                                    Controle_Nome = "btn_Atalhos_Menu") Then

                                    ' Same filtering as for drop-down children, keyed on the
                                    ' top-level item's own name.
                                    .Filter = "DS_CONTROLE_NOME = '" & Alt.Items(I).Name & "'"

                                    If .RecordCount > 0 Then
                                        If Not TypeName(Alt.Items(I)) = "ToolStripSeparator" Then
                                            If Not IsDBNull(.Fields("DS_ATALHO").Value) Then
                                                If Not Trim(.Fields("DS_ATALHO").Value) = "" Then
                                                    Alt.Items.Item(I).ToolTipText = Limpa_Dica_Atalho(Alt.Items.Item(I).ToolTipText)
                                                    ' Example: a tooltip "Relatório" after cleaning,
                                                    ' with DS_ATALHO "Ctrl+R", becomes "Relatório -
                                                    ' Ctrl+R".
                                                    Alt.Items.Item(I).ToolTipText = Alt.Items.Item(I).ToolTipText & " - " & .Fields("DS_ATALHO").Value
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End With
                    End Select
                Next
            End If

            ' If an exception occurs, the Catch block closes the recordset and the "Pronto."
            ' status is skipped.
            MyRs.Close()
            MyRs = Nothing

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Fechar_Recordset receives the recordset as it stands, which is still Nothing if the
            ' failure happened before it was created.
            Fechar_Recordset(MyRs)
            ' The message passed to Trata_Erros is the exception text followed by the name of this
            ' method.
            Call Trata_Erros(ex.Message & vbNewLine &
                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

End Module
