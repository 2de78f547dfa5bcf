' Searches the controls held by a container for labels whose text contains the search text in
' txt_Search, turns each matching label red and reports how many were found. A single routine
' walks sender.Controls by hand instead of recursing. It descends only a fixed set of container
' shapes (panels, flow layout panels, group boxes, tab pages and nested tab controls) to a limited
' depth, so labels placed deeper or inside other container types are never reached. All control
' access is late bound through Object variables and TypeName, and any exception is passed to
' Trata_Erros with the method name.
Imports System.Net.Mail
Imports System.Security.Cryptography
Imports ADODB
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities

Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios
Imports System.Data.SqlClient

Imports System.Reflection
Imports System.Runtime.CompilerServices

Imports System.Windows.Forms

Partial Public Module Procedures

#Region "Organização de arquivos"
        ''' <summary>
        ''' sender is treated as any object with a Controls collection; every member used on it and
        ''' its children is resolved at run time, so a sender without Controls raises an exception
        ''' that goes to the Catch block instead of failing at compile time.
        ''' </summary>
        Private Sub Seta_Key_Down_Extra(sender As Object)
            Try
                Dim Fields As Object
                Dim ctrls As Object
                Dim TabPages As Object
                Dim countFound As Long
                ' Counts every label whose text matched during this one walk; it starts at zero on
                ' each call, so the total shown at the end covers this search only.
                countFound = 0
                ' Outer level: each direct child of sender is classified by its exact runtime
                ' class name. TypeName returns the concrete class, so a control of a class derived
                ' from Label, Panel or the other types gets a different name and is skipped.
                For Each Fields In sender.Controls
                    Select Case TypeName(Fields)
                        Case "Label"
                            ' The match is case-insensitive because both sides are upper-cased
                            ' before Contains. For example, a label "Nome do Cliente" searched
                            ' with "cliente" compares "NOME DO CLIENTE" against "CLIENTE",
                            ' matches, and adds one to the count.
                            If Fields.Text.ToUpper.Contains(txt_Search.ToUpper) Then
                                countFound += 1
                                Fields.ForeColor = Color.Red
                                ' Focus is called for every match in turn, so after the walk the
                                ' focus request made last is for the last matching label visited
                                ' in this nesting order.
                                Fields.Focus()
                            End If
                        ' A panel at the top level is searched whether or not it is visible; the
                        ' Visible test is applied only to panels found inside it.
                        Case "Panel"
                            For Each ctrls In Fields.Controls
                                Select Case TypeName(ctrls)
                                    Case "Label"
                                        If ctrls.Text.ToUpper.Contains(txt_Search.ToUpper) Then
                                            countFound += 1
                                            ctrls.ForeColor = Color.Red
                                            ctrls.Focus()
                                        End If
                                    ' Second-level panels are entered only when Visible is True,
                                    ' so labels on a hidden inner panel are neither counted nor
                                    ' coloured.
                                    Case "Panel"
                                        If ctrls.Visible = True Then
                                            For Each ctrls2 In ctrls.Controls
                                                Select Case TypeName(ctrls2)
                                                    Case "Label"
                                                        If ctrls2.Text.ToUpper.Contains(txt_Search.ToUpper) Then
                                                            countFound += 1
                                                            ctrls2.ForeColor = Color.Red
                                                            ctrls2.Focus()
                                                        End If
                                                    ' Group boxes inside a second-level panel are
                                                    ' searched for labels and for visible panels, giving
                                                    ' the deepest level walked here (panel, panel, group
                                                    ' box, panel, label).
                                                    Case "GroupBox"
                                                        For Each ctrls3 In ctrls2.Controls
                                                            Select Case TypeName(ctrls3)
                                                                Case "Label"
                                                                    If ctrls3.Text.ToUpper.Contains(txt_Search.ToUpper) Then
                                                                        countFound += 1
                                                                        ctrls3.ForeColor = Color.Red
                                                                        ctrls3.Focus()
                                                                    End If
                                                                ' A panel inside the group box is again entered only
                                                                ' when visible, and only its direct labels are
                                                                ' checked.
                                                                Case "Panel"
                                                                    If ctrls3.Visible = True Then
                                                                        For Each ctrls4 In ctrls3.Controls
                                                                            Select Case TypeName(ctrls4)
                                                                                Case "Label"
                                                                                    If ctrls4.Text.ToUpper.Contains(txt_Search.ToUpper) Then
                                                                                        countFound += 1
                                                                                        ctrls4.ForeColor = Color.Red
                                                                                        ctrls4.Focus()
                                                                                    End If
                                                                            End Select
                                                                        Next
                                                                    End If
                                                            End Select
                                                        Next
                                                End Select

                                            Next
                                        End If
                                    ' Flow layout panels are searched without a visibility test.
                                    ' Their group boxes are opened one level further, but panels
                                    ' inside them are not entered.
                                    Case "FlowLayoutPanel"
                                        For Each ctrls2 In ctrls.Controls
                                            Select Case TypeName(ctrls2)
                                                Case "Label"
                                                    If ctrls2.Text.ToUpper.Contains(txt_Search.ToUpper) Then
                                                        countFound += 1
                                                        ctrls2.ForeColor = Color.Red
                                                        ctrls2.Focus()
                                                    End If
                                                Case "GroupBox"
                                                    For Each ctrls3 In ctrls2.Controls
                                                        Select Case TypeName(ctrls3)
                                                            Case "Label"
                                                                If ctrls3.Text.ToUpper.Contains(txt_Search.ToUpper) Then
                                                                    countFound += 1
                                                                    ctrls3.ForeColor = Color.Red
                                                                    ctrls3.Focus()
                                                                End If
                                                        End Select
                                                    Next
                                            End Select
                                    
                                        Next
                                    ' A group box inside a top-level panel is searched for its
                                    ' direct labels only; containers inside it are ignored.
                                    Case "GroupBox"
                                        For Each ctrls2 In ctrls.Controls
                                            Select Case TypeName(ctrls2)
                                                Case "Label"
                                                    If ctrls2.Text.ToUpper.Contains(txt_Search.ToUpper) Then
                                                        countFound += 1
                                                        ctrls2.ForeColor = Color.Red
                                                        ctrls2.Focus()
                                                    End If
                                            End Select
                                    
                                        Next
                                    ' A tab control inside a panel is walked page by page, so
                                    ' labels on pages that are not currently shown are still
                                    ' found.
                                    Case "TabControl"
                                        For Each TabPages In ctrls.Controls
                                            Select Case TypeName(TabPages)
                                                Case "TabPage"
                                                    For Each ctrls2 In TabPages.Controls

                                                        Select Case TypeName(ctrls2)
                                                            Case "Label"
                                                                If ctrls2.Text.ToUpper.Contains(txt_Search.ToUpper) Then
                                                                    countFound += 1
                                                                    ctrls2.ForeColor = Color.Red
                                                                    ' Selecting the page that holds the match brings it
                                                                    ' to the front. When several pages hold matches,
                                                                    ' each match reselects its own page, so the page of
                                                                    ' the last match visited stays selected.
                                                                    ctrls.SelectedTab = TabPages
                                                                    ctrls2.Focus()
                                                                End If
                                                            ' Handles one further tab control placed directly on
                                                            ' a tab page. A match there switches only the inner
                                                            ' control's page; the outer tab control keeps
                                                            ' whatever page it already had.
                                                            Case "TabControl"
                                                                For Each TabPages2 In ctrls2.Controls
                                                                    Select Case TypeName(TabPages2)
                                                                        Case "TabPage"
                                                                            For Each ctrls3 In TabPages2.Controls
                                                                                Select Case TypeName(ctrls3)
                                                                                    Case "Label"
                                                                                        If ctrls3.Text.ToUpper.Contains(txt_Search.ToUpper) Then
                                                                                            countFound += 1
                                                                                            ' Here the inner control's page is selected before
                                                                                            ' the colour change, but the outcome is the same as
                                                                                            ' on the other branches: the last matching page
                                                                                            ' wins.
                                                                                            ctrls2.SelectedTab = TabPages2
                                                                                            ctrls3.ForeColor = Color.Red
                                                                                            ctrls3.Focus()
                                                                                        End If

                                                                                End Select
                                                                            Next
                                                                    End Select
                                                                Next
                                                        End Select
                                                    Next
                                            End Select
                                                    
                                        Next

                                End Select
                            Next
                        ' A group box at the top level is searched for its direct labels only,
                        ' just like the group box inside a panel.
                        Case "GroupBox"
                            For Each ctrls In Fields.Controls
                                Select Case TypeName(ctrls)
                                    Case "Label"
                                        If ctrls.Text.ToUpper.Contains(txt_Search.ToUpper) Then
                                            countFound += 1
                                            ctrls.ForeColor = Color.Red
                                            ctrls.Focus()
                                        End If
                                End Select
                            Next
                        ' A tab control at the top level is walked over every page. Labels on a
                        ' page and on one nested tab control's pages are checked, and the page
                        ' holding each match is selected.
                        Case "TabControl"
                            For Each TabPages In Fields.Controls
                                Select Case TypeName(TabPages)
                                    Case "TabPage"
                                        For Each ctrls In TabPages.Controls
                                            Select Case TypeName(ctrls)
                                                Case "Label"
                                                    If ctrls.Text.ToUpper.Contains(txt_Search.ToUpper) Then
                                                        countFound += 1
                                                        ' Fields is the tab control itself, so this line
                                                        ' selects the outer page; labels reached through an
                                                        ' inner tab control select pages on that inner
                                                        ' control instead.
                                                        Fields.SelectedTab = TabPages
                                                        ctrls.ForeColor = Color.Red
                                                        ctrls.Focus()
                                                    End If
                                                   
                                                ' Nested tab controls are searched one level deep
                                                ' only; a tab control inside one of these inner
                                                ' pages is not opened.
                                                Case "TabControl"
                                                    For Each TabPages2 In ctrls.Controls
                                                        Select Case TypeName(TabPages2)
                                                            Case "TabPage"
                                                                For Each ctrls3 In TabPages2.Controls

                                                                    Select Case TypeName(ctrls3)
                                                                        Case "Label"
                                                                            If ctrls3.Text.ToUpper.Contains(txt_Search.ToUpper) Then
                                                                                countFound += 1
                                                                                ctrls.SelectedTab = TabPages2
                                                                                ctrls3.ForeColor = Color.Red
                                                                                ctrls3.Focus()
                                                                            End If
                                                                        
                                                                    End Select
                                                                Next
                                                        End Select
                                                    Next
                                            End Select
                                            
                                        Next
                                      
                                End Select
                        
                                
                            Next
                    End Select
                Next

                ' The summary reads the count built over the whole walk. For example, two matching
                ' labels produce "Foram Encontrados 2 Campos!", while zero matches produce the
                ' exclamation message instead.
                If countFound > 0 Then
                    ' The message box is modal, so the method returns only after the user closes
                    ' it; the red colour on matched labels stays in place after that.
                    MsgBox("Foram Encontrados " & countFound & " Campos!", MsgBoxStyle.Information, My.Application.Info.Title)
                Else
                    MsgBox("Nenhum Campo Localizado com seus Critérios de Pesquisa!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                End If

            Catch ex As Exception
                ' The error text joins the exception message with the name of this method from
                ' reflection, so the handler receives both the cause and where it occurred; the
                ' two remaining arguments are an empty string and Nothing.
                Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
            End Try
        End Sub

#End Region

    End Module
